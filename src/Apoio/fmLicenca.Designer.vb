Namespace Apoio
Partial Class fmLicenca
    Inherits System.Windows.Forms.Form

#Region "Código gerado pelo Windows Form Designer "

    Public Sub New()
        MyBase.New()

        'Chamada necessária para o Windows Form Designer.
        InitializeComponent()

        'Adicionado após a chamada de InitializeComponent()
        rbAplicacao.Text = "Aplicação " + AssemblyInfo.Title
    End Sub

    'Form substitui o Dispose para limpar a lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTA: Os procedimentos abaixo são exigidos pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txCodigo As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txLicenca As System.Windows.Forms.TextBox
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents btPedirLicenca As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btLegalizar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lkQuaritix As System.Windows.Forms.LinkLabel
    Friend WithEvents rbAnalises As System.Windows.Forms.RadioButton
    Friend WithEvents rbAplicacao As System.Windows.Forms.RadioButton
    Friend WithEvents rbImportacao As System.Windows.Forms.RadioButton
    Friend WithEvents btAjuda As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lkQuaritix = New System.Windows.Forms.LinkLabel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.btPedirLicenca = New System.Windows.Forms.Button
        Me.txCodigo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.rbAnalises = New System.Windows.Forms.RadioButton
        Me.rbImportacao = New System.Windows.Forms.RadioButton
        Me.rbAplicacao = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.txLicenca = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btFechar = New System.Windows.Forms.Button
        Me.btLegalizar = New System.Windows.Forms.Button
        Me.btAjuda = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lkQuaritix)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btPedirLicenca)
        Me.GroupBox1.Controls.Add(Me.txCodigo)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(368, 144)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Peça a sua licença à Quaritix fornecendo a seguinte informação"
        '
        'lkQuaritix
        '
        Me.lkQuaritix.Location = New System.Drawing.Point(48, 112)
        Me.lkQuaritix.Name = "lkQuaritix"
        Me.lkQuaritix.Size = New System.Drawing.Size(96, 23)
        Me.lkQuaritix.TabIndex = 2
        Me.lkQuaritix.TabStop = True
        Me.lkQuaritix.Text = "www.quaritix.pt"
        Me.lkQuaritix.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(48, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(304, 48)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Para legalizar a aplicação, envie o código gerado em cima para a Quaritix por e-mai" & _
            "l utilizando o botão seguinte, ou carta postal. Caso contrario, ficará em versão" & _
            " de demonstração."
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 32)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "1."
        '
        'btPedirLicenca
        '
        Me.btPedirLicenca.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btPedirLicenca.Location = New System.Drawing.Point(256, 112)
        Me.btPedirLicenca.Name = "btPedirLicenca"
        Me.btPedirLicenca.Size = New System.Drawing.Size(96, 23)
        Me.btPedirLicenca.TabIndex = 1
        Me.btPedirLicenca.Text = "&Pedir por e-mail"
        '
        'txCodigo
        '
        Me.txCodigo.Location = New System.Drawing.Point(152, 24)
        Me.txCodigo.MaxLength = 12
        Me.txCodigo.Name = "txCodigo"
        Me.txCodigo.Size = New System.Drawing.Size(200, 20)
        Me.txCodigo.TabIndex = 0
        Me.txCodigo.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(48, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Código gerado"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.rbAnalises)
        Me.GroupBox2.Controls.Add(Me.rbImportacao)
        Me.GroupBox2.Controls.Add(Me.rbAplicacao)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txLicenca)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(8, 160)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(368, 192)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Legalizar o Quaritix Seguros Profissional"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(56, 160)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(208, 23)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Para legalizar, utilize o botão 'Legalizar'"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 32)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "2."
        '
        'rbAnalises
        '
        Me.rbAnalises.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAnalises.Location = New System.Drawing.Point(64, 128)
        Me.rbAnalises.Name = "rbAnalises"
        Me.rbAnalises.Size = New System.Drawing.Size(136, 24)
        Me.rbAnalises.TabIndex = 3
        Me.rbAnalises.Text = "Módulo de análises"
        '
        'rbImportacao
        '
        Me.rbImportacao.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbImportacao.Location = New System.Drawing.Point(64, 104)
        Me.rbImportacao.Name = "rbImportacao"
        Me.rbImportacao.Size = New System.Drawing.Size(280, 24)
        Me.rbImportacao.TabIndex = 2
        Me.rbImportacao.Text = "Módulo de importação directa da companhia"
        '
        'rbAplicacao
        '
        Me.rbAplicacao.Checked = True
        Me.rbAplicacao.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbAplicacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAplicacao.Location = New System.Drawing.Point(64, 80)
        Me.rbAplicacao.Name = "rbAplicacao"
        Me.rbAplicacao.Size = New System.Drawing.Size(280, 24)
        Me.rbAplicacao.TabIndex = 1
        Me.rbAplicacao.TabStop = True
        Me.rbAplicacao.Text = "Aplicação"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(48, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(208, 23)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Com a licença fornecida quero legalizar:"
        '
        'txLicenca
        '
        Me.txLicenca.Location = New System.Drawing.Point(152, 24)
        Me.txLicenca.MaxLength = 40
        Me.txLicenca.Name = "txLicenca"
        Me.txLicenca.Size = New System.Drawing.Size(200, 20)
        Me.txLicenca.TabIndex = 0
        Me.txLicenca.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(48, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Licença"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btFechar
        '
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(304, 360)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 4
        Me.btFechar.Text = "&Fechar"
        '
        'btLegalizar
        '
        Me.btLegalizar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btLegalizar.Location = New System.Drawing.Point(144, 360)
        Me.btLegalizar.Name = "btLegalizar"
        Me.btLegalizar.TabIndex = 2
        Me.btLegalizar.Text = "&Legalizar"
        '
        'btAjuda
        '
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(224, 360)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 3
        Me.btAjuda.Text = "&Ajuda"
        '
        'fmLicenca
        '
        Me.AcceptButton = Me.btLegalizar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(386, 388)
        Me.Controls.Add(Me.btAjuda)
        Me.Controls.Add(Me.btLegalizar)
        Me.Controls.Add(Me.btFechar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fmLicenca"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Licenca"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
