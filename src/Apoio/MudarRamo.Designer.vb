Namespace Apoio
Partial Class MudarRamo
    Inherits seguros.Quaritix.QuaritixForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rbDuplicar As System.Windows.Forms.RadioButton
    Friend WithEvents rbAlterar As System.Windows.Forms.RadioButton
    Friend WithEvents txIDRamo As System.Windows.Forms.TextBox
    Friend WithEvents rbCopiarCompanhia As System.Windows.Forms.RadioButton
    Friend WithEvents grCompanhia As System.Windows.Forms.GroupBox
    Friend WithEvents cbCompanhia As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rbDuplicarAlterar As System.Windows.Forms.RadioButton
    Friend WithEvents grDuplicar As System.Windows.Forms.GroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btOk = New System.Windows.Forms.Button
        Me.btCancelar = New System.Windows.Forms.Button
        Me.txIDRamo = New System.Windows.Forms.TextBox
        Me.rbDuplicar = New System.Windows.Forms.RadioButton
        Me.rbAlterar = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.rbCopiarCompanhia = New System.Windows.Forms.RadioButton
        Me.grCompanhia = New System.Windows.Forms.GroupBox
        Me.cbCompanhia = New seguros.Quaritix.QuaritixComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.grDuplicar = New System.Windows.Forms.GroupBox
        Me.rbDuplicarAlterar = New System.Windows.Forms.RadioButton
        Me.grCompanhia.SuspendLayout()
        Me.grDuplicar.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(48, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Escolha a opção que pretende efectuar"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(48, 272)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 23)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Novo código"
        '
        'btOk
        '
        Me.btOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btOk.Location = New System.Drawing.Point(277, 432)
        Me.btOk.Name = "btOk"
        Me.btOk.TabIndex = 4
        Me.btOk.Text = "&Confirmar"
        '
        'btCancelar
        '
        Me.btCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancelar.Location = New System.Drawing.Point(357, 432)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.TabIndex = 5
        Me.btCancelar.Text = "C&ancelar"
        '
        'txIDRamo
        '
        Me.txIDRamo.Location = New System.Drawing.Point(168, 272)
        Me.txIDRamo.MaxLength = 10
        Me.txIDRamo.Name = "txIDRamo"
        Me.txIDRamo.Size = New System.Drawing.Size(160, 20)
        Me.txIDRamo.TabIndex = 2
        Me.txIDRamo.Text = ""
        Me.txIDRamo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'rbDuplicar
        '
        Me.rbDuplicar.Checked = True
        Me.rbDuplicar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbDuplicar.Location = New System.Drawing.Point(48, 56)
        Me.rbDuplicar.Name = "rbDuplicar"
        Me.rbDuplicar.Size = New System.Drawing.Size(160, 24)
        Me.rbDuplicar.TabIndex = 0
        Me.rbDuplicar.TabStop = True
        Me.rbDuplicar.Text = "Quero duplicar este ramo"
        '
        'rbAlterar
        '
        Me.rbAlterar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAlterar.Location = New System.Drawing.Point(48, 80)
        Me.rbAlterar.Name = "rbAlterar"
        Me.rbAlterar.Size = New System.Drawing.Size(256, 24)
        Me.rbAlterar.TabIndex = 1
        Me.rbAlterar.Text = "Quero alterar o código deste ramo"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(48, 136)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(368, 72)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "De acordo com uma das opções escolhidas em cima, digite o novo código do ramo. Po" & _
        "r exemplo: se escolher a primeira opção, o sistema irá copiar o ramo para um nov" & _
        "o com o código que escreve em baixo. Se escolher a segunda, o sistema vai apenas" & _
        " alterar o ramo existente com o novo código."
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 32)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "1."
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 32)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "2."
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(48, 208)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(368, 48)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Nota: A segunda opção altera o código do ramo existente assim como os seus regist" & _
        "os dependentes, tais como: prémios, estornos, sinistros, participações, etc."
        '
        'rbCopiarCompanhia
        '
        Me.rbCopiarCompanhia.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbCopiarCompanhia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbCopiarCompanhia.Location = New System.Drawing.Point(24, 316)
        Me.rbCopiarCompanhia.Name = "rbCopiarCompanhia"
        Me.rbCopiarCompanhia.Size = New System.Drawing.Size(248, 24)
        Me.rbCopiarCompanhia.TabIndex = 2
        Me.rbCopiarCompanhia.Text = "Copiar este ramo para outra companhia"
        '
        'grCompanhia
        '
        Me.grCompanhia.Controls.Add(Me.cbCompanhia)
        Me.grCompanhia.Controls.Add(Me.Label8)
        Me.grCompanhia.Controls.Add(Me.Label7)
        Me.grCompanhia.Enabled = False
        Me.grCompanhia.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grCompanhia.Location = New System.Drawing.Point(8, 320)
        Me.grCompanhia.Name = "grCompanhia"
        Me.grCompanhia.Size = New System.Drawing.Size(424, 100)
        Me.grCompanhia.TabIndex = 3
        Me.grCompanhia.TabStop = False
        '
        'cbCompanhia
        '
        Me.cbCompanhia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCompanhia.Location = New System.Drawing.Point(176, 72)
        Me.cbCompanhia.MaxLength = 255
        Me.cbCompanhia.Name = "cbCompanhia"
        Me.cbCompanhia.pLigacao = Nothing
        Me.cbCompanhia.pMostraSoCampo2 = False
        Me.cbCompanhia.pPodeSerNulo = False
        Me.cbCompanhia.pSelectSQL = " "
        Me.cbCompanhia.pTamanhoCampo = 4
        Me.cbCompanhia.pValorInicialCampo1 = Nothing
        Me.cbCompanhia.pValorInicialCampo2 = Nothing
        Me.cbCompanhia.pWhereSQL = ""
        Me.cbCompanhia.Size = New System.Drawing.Size(168, 21)
        Me.cbCompanhia.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(48, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Companhia"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(48, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(360, 40)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Pode copiar esta apólice para outra companhia. Escolha a companhia para a qual qu" & _
        "er copiar a apólice. Nota: Esta não será apagada na companhia original, o ramo d" & _
        "a mesma tem de estar criado."
        '
        'grDuplicar
        '
        Me.grDuplicar.Controls.Add(Me.rbDuplicar)
        Me.grDuplicar.Controls.Add(Me.rbAlterar)
        Me.grDuplicar.Controls.Add(Me.Label2)
        Me.grDuplicar.Controls.Add(Me.Label4)
        Me.grDuplicar.Controls.Add(Me.Label5)
        Me.grDuplicar.Controls.Add(Me.Label6)
        Me.grDuplicar.Controls.Add(Me.Label1)
        Me.grDuplicar.Controls.Add(Me.Label3)
        Me.grDuplicar.Controls.Add(Me.txIDRamo)
        Me.grDuplicar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grDuplicar.Location = New System.Drawing.Point(8, 8)
        Me.grDuplicar.Name = "grDuplicar"
        Me.grDuplicar.Size = New System.Drawing.Size(424, 304)
        Me.grDuplicar.TabIndex = 1
        Me.grDuplicar.TabStop = False
        '
        'rbDuplicarAlterar
        '
        Me.rbDuplicarAlterar.Checked = True
        Me.rbDuplicarAlterar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbDuplicarAlterar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDuplicarAlterar.Location = New System.Drawing.Point(24, 0)
        Me.rbDuplicarAlterar.Name = "rbDuplicarAlterar"
        Me.rbDuplicarAlterar.Size = New System.Drawing.Size(208, 28)
        Me.rbDuplicarAlterar.TabIndex = 0
        Me.rbDuplicarAlterar.TabStop = True
        Me.rbDuplicarAlterar.Text = "Duplicar ou alterar identificador"
        '
        'MudarRamo
        '
        Me.AcceptButton = Me.btOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btCancelar
        Me.ClientSize = New System.Drawing.Size(442, 460)
        Me.Controls.Add(Me.rbDuplicarAlterar)
        Me.Controls.Add(Me.grDuplicar)
        Me.Controls.Add(Me.rbCopiarCompanhia)
        Me.Controls.Add(Me.grCompanhia)
        Me.Controls.Add(Me.btCancelar)
        Me.Controls.Add(Me.btOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MudarRamo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Duplicar/alterar ramo"
        Me.grCompanhia.ResumeLayout(False)
        Me.grDuplicar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
