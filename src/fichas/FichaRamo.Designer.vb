Namespace fichas
Partial Class FichaRamo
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
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dpDtCriacao As System.Windows.Forms.DateTimePicker
    Friend WithEvents tcTabulador As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btAjuda As System.Windows.Forms.Button
    Friend WithEvents btActualizar As System.Windows.Forms.Button
    Friend WithEvents btNovo As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents btConfirmar As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txNome As System.Windows.Forms.TextBox
    Friend WithEvents lcodigo As System.Windows.Forms.Label
    Friend WithEvents cbCompanhia As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txCampo3 As System.Windows.Forms.TextBox
    Friend WithEvents txCampo2 As System.Windows.Forms.TextBox
    Friend WithEvents txCampo1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txImpostoSelo As System.Windows.Forms.TextBox
    Friend WithEvents txDescricao As System.Windows.Forms.TextBox
    Friend WithEvents txIDRamo As System.Windows.Forms.TextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents btCopiar As System.Windows.Forms.Button
    Friend WithEvents gcCaracteristicas As seguros.recursos.grelhaCaracteristicas
    Friend WithEvents gcOutros As seguros.recursos.grelhaCaracteristicas

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.Label4 = New System.Windows.Forms.Label
        Me.dpDtCriacao = New System.Windows.Forms.DateTimePicker
        Me.txNome = New System.Windows.Forms.TextBox
        Me.txIDRamo = New System.Windows.Forms.TextBox
        Me.lcodigo = New System.Windows.Forms.Label
        Me.tcTabulador = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txDescricao = New System.Windows.Forms.TextBox
        Me.txImpostoSelo = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txCampo3 = New System.Windows.Forms.TextBox
        Me.txCampo2 = New System.Windows.Forms.TextBox
        Me.txCampo1 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.gcCaracteristicas = New seguros.recursos.grelhaCaracteristicas
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.gcOutros = New seguros.recursos.grelhaCaracteristicas
        Me.btAjuda = New System.Windows.Forms.Button
        Me.btActualizar = New System.Windows.Forms.Button
        Me.btNovo = New System.Windows.Forms.Button
        Me.btFechar = New System.Windows.Forms.Button
        Me.btConfirmar = New System.Windows.Forms.Button
        Me.cbCompanhia = New seguros.Quaritix.QuaritixComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.btCopiar = New System.Windows.Forms.Button
        Me.tcTabulador.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Último &Utilizador"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(408, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Dt.Criação"
        '
        'dpDtCriacao
        '
        Me.dpDtCriacao.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dpDtCriacao.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpDtCriacao.Location = New System.Drawing.Point(472, 8)
        Me.dpDtCriacao.Name = "dpDtCriacao"
        Me.dpDtCriacao.Size = New System.Drawing.Size(88, 20)
        Me.dpDtCriacao.TabIndex = 3
        '
        'txNome
        '
        Me.txNome.Location = New System.Drawing.Point(136, 32)
        Me.txNome.MaxLength = 100
        Me.txNome.Name = "txNome"
        Me.txNome.Size = New System.Drawing.Size(264, 20)
        Me.txNome.TabIndex = 2
        Me.txNome.Text = ""
        '
        'txIDRamo
        '
        Me.txIDRamo.Location = New System.Drawing.Point(80, 32)
        Me.txIDRamo.MaxLength = 10
        Me.txIDRamo.Name = "txIDRamo"
        Me.txIDRamo.Size = New System.Drawing.Size(56, 20)
        Me.txIDRamo.TabIndex = 1
        Me.txIDRamo.Text = ""
        '
        'lcodigo
        '
        Me.lcodigo.Location = New System.Drawing.Point(8, 32)
        Me.lcodigo.Name = "lcodigo"
        Me.lcodigo.Size = New System.Drawing.Size(64, 16)
        Me.lcodigo.TabIndex = 25
        Me.lcodigo.Text = "Ramo"
        '
        'tcTabulador
        '
        Me.tcTabulador.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcTabulador.Controls.Add(Me.TabPage1)
        Me.tcTabulador.Controls.Add(Me.TabPage2)
        Me.tcTabulador.Controls.Add(Me.TabPage3)
        Me.tcTabulador.Location = New System.Drawing.Point(8, 64)
        Me.tcTabulador.Name = "tcTabulador"
        Me.tcTabulador.SelectedIndex = 0
        Me.tcTabulador.Size = New System.Drawing.Size(560, 168)
        Me.tcTabulador.TabIndex = 4
        '
        'TabPage1
        '
        Me.TabPage1.ContextMenu = Me.ContextMenu1
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(552, 142)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Identificação"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txDescricao)
        Me.GroupBox1.Controls.Add(Me.txImpostoSelo)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(264, 96)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'txDescricao
        '
        Me.txDescricao.Location = New System.Drawing.Point(88, 40)
        Me.txDescricao.MaxLength = 200
        Me.txDescricao.Name = "txDescricao"
        Me.txDescricao.Size = New System.Drawing.Size(160, 20)
        Me.txDescricao.TabIndex = 17
        Me.txDescricao.Text = ""
        '
        'txImpostoSelo
        '
        Me.txImpostoSelo.Location = New System.Drawing.Point(88, 16)
        Me.txImpostoSelo.MaxLength = 20
        Me.txImpostoSelo.Name = "txImpostoSelo"
        Me.txImpostoSelo.Size = New System.Drawing.Size(160, 20)
        Me.txImpostoSelo.TabIndex = 16
        Me.txImpostoSelo.Text = ""
        Me.txImpostoSelo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Imp.Selo %"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Descrição"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txCampo3)
        Me.GroupBox2.Controls.Add(Me.txCampo2)
        Me.GroupBox2.Controls.Add(Me.txCampo1)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(280, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(264, 96)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Compos auxiliares"
        '
        'txCampo3
        '
        Me.txCampo3.Location = New System.Drawing.Point(88, 64)
        Me.txCampo3.MaxLength = 20
        Me.txCampo3.Name = "txCampo3"
        Me.txCampo3.Size = New System.Drawing.Size(168, 20)
        Me.txCampo3.TabIndex = 6
        Me.txCampo3.Text = ""
        '
        'txCampo2
        '
        Me.txCampo2.Location = New System.Drawing.Point(88, 40)
        Me.txCampo2.MaxLength = 20
        Me.txCampo2.Name = "txCampo2"
        Me.txCampo2.Size = New System.Drawing.Size(168, 20)
        Me.txCampo2.TabIndex = 5
        Me.txCampo2.Text = ""
        '
        'txCampo1
        '
        Me.txCampo1.Location = New System.Drawing.Point(88, 16)
        Me.txCampo1.MaxLength = 20
        Me.txCampo1.Name = "txCampo1"
        Me.txCampo1.Size = New System.Drawing.Size(168, 20)
        Me.txCampo1.TabIndex = 4
        Me.txCampo1.Text = ""
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(16, 64)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 16)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Campo 3"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(16, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 16)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Campo 2"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(16, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 16)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Campo 1"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.gcCaracteristicas)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(552, 142)
        Me.TabPage2.TabIndex = 3
        Me.TabPage2.Text = "Planos de seguro"
        '
        'gcCaracteristicas
        '
        Me.gcCaracteristicas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcCaracteristicas.Location = New System.Drawing.Point(8, 8)
        Me.gcCaracteristicas.Name = "gcCaracteristicas"
        Me.gcCaracteristicas.Size = New System.Drawing.Size(536, 128)
        Me.gcCaracteristicas.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.gcOutros)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(552, 142)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Text = "Outros"
        '
        'gcOutros
        '
        Me.gcOutros.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcOutros.Location = New System.Drawing.Point(8, 8)
        Me.gcOutros.Name = "gcOutros"
        Me.gcOutros.Size = New System.Drawing.Size(536, 128)
        Me.gcOutros.TabIndex = 0
        '
        'btAjuda
        '
        Me.btAjuda.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(412, 240)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 32
        Me.btAjuda.Text = "A&juda"
        '
        'btActualizar
        '
        Me.btActualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btActualizar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btActualizar.Location = New System.Drawing.Point(332, 240)
        Me.btActualizar.Name = "btActualizar"
        Me.btActualizar.TabIndex = 29
        Me.btActualizar.Text = "&Actualizar"
        '
        'btNovo
        '
        Me.btNovo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btNovo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btNovo.Location = New System.Drawing.Point(252, 240)
        Me.btNovo.Name = "btNovo"
        Me.btNovo.TabIndex = 28
        Me.btNovo.Text = "&Novo"
        '
        'btFechar
        '
        Me.btFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(492, 240)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 33
        Me.btFechar.Text = "&Fechar"
        '
        'btConfirmar
        '
        Me.btConfirmar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(172, 240)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 27
        Me.btConfirmar.Text = "&Confirmar"
        '
        'cbCompanhia
        '
        Me.cbCompanhia.Location = New System.Drawing.Point(80, 8)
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
        Me.cbCompanhia.Size = New System.Drawing.Size(320, 21)
        Me.cbCompanhia.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Companhia"
        '
        'btCopiar
        '
        Me.btCopiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCopiar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCopiar.Location = New System.Drawing.Point(485, 32)
        Me.btCopiar.Name = "btCopiar"
        Me.btCopiar.TabIndex = 40
        Me.btCopiar.Text = "&Transforma"
        '
        'FichaRamo
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(574, 268)
        Me.ContextMenu = Me.ContextMenu1
        Me.Controls.Add(Me.btCopiar)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cbCompanhia)
        Me.Controls.Add(Me.tcTabulador)
        Me.Controls.Add(Me.btAjuda)
        Me.Controls.Add(Me.btActualizar)
        Me.Controls.Add(Me.btNovo)
        Me.Controls.Add(Me.btFechar)
        Me.Controls.Add(Me.btConfirmar)
        Me.Controls.Add(Me.lcodigo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dpDtCriacao)
        Me.Controls.Add(Me.txNome)
        Me.Controls.Add(Me.txIDRamo)
        Me.Name = "FichaRamo"
        Me.Text = "Ramo"
        Me.tcTabulador.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
