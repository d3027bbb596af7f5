Namespace fichas
Partial Class Caixa
    Inherits seguros.Quaritix.QuaritixForm

    'Descartar substituições de formulário para limpar a lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents tcTabulador As System.Windows.Forms.TabControl
    Friend WithEvents btAjuda As System.Windows.Forms.Button
    Friend WithEvents btActualizar As System.Windows.Forms.Button
    Friend WithEvents btNovo As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents btConfirmar As System.Windows.Forms.Button
    Friend WithEvents lcodigo As System.Windows.Forms.Label
    Friend WithEvents cbCompanhia As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txObservacoes As System.Windows.Forms.TextBox
    Friend WithEvents tbOutros As System.Windows.Forms.TabPage
    Friend WithEvents tbRecibos As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txCampo3 As System.Windows.Forms.TextBox
    Friend WithEvents txCampo2 As System.Windows.Forms.TextBox
    Friend WithEvents txCampo1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbColaborador As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txDescricao As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txNumeroDoc As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txCredito As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents txDebito As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents txDtDoc As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chDirecto As System.Windows.Forms.CheckBox
    Friend WithEvents chPrestacao As System.Windows.Forms.CheckBox
    Friend WithEvents chAparecePrestacao As System.Windows.Forms.CheckBox
    Friend WithEvents cbTipoCaixa As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents cbIDCaixa As System.Windows.Forms.ComboBox
    Friend WithEvents chIrs As System.Windows.Forms.CheckBox
    Friend WithEvents lbArquivado As System.Windows.Forms.Label
    Friend WithEvents dpDtCaixa As System.Windows.Forms.DateTimePicker
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents gdDocumentos As seguros.recursos.grelhaDocumentos

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.dpDtCaixa = New System.Windows.Forms.DateTimePicker
        Me.lcodigo = New System.Windows.Forms.Label
        Me.tcTabulador = New System.Windows.Forms.TabControl
        Me.tbRecibos = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.chIrs = New System.Windows.Forms.CheckBox
        Me.chDirecto = New System.Windows.Forms.CheckBox
        Me.chPrestacao = New System.Windows.Forms.CheckBox
        Me.chAparecePrestacao = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txCredito = New seguros.Quaritix.QuaritixTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txDebito = New seguros.Quaritix.QuaritixTextBox
        Me.txDtDoc = New System.Windows.Forms.TextBox
        Me.txNumeroDoc = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbTipoCaixa = New seguros.Quaritix.QuaritixComboBox
        Me.txDescricao = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.tbOutros = New System.Windows.Forms.TabPage
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbColaborador = New seguros.Quaritix.QuaritixComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txCampo3 = New System.Windows.Forms.TextBox
        Me.txCampo2 = New System.Windows.Forms.TextBox
        Me.txCampo1 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txObservacoes = New System.Windows.Forms.TextBox
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.gdDocumentos = New seguros.recursos.grelhaDocumentos
        Me.btAjuda = New System.Windows.Forms.Button
        Me.btActualizar = New System.Windows.Forms.Button
        Me.btNovo = New System.Windows.Forms.Button
        Me.btFechar = New System.Windows.Forms.Button
        Me.btConfirmar = New System.Windows.Forms.Button
        Me.cbCompanhia = New seguros.Quaritix.QuaritixComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbIDCaixa = New System.Windows.Forms.ComboBox
        Me.lbArquivado = New System.Windows.Forms.Label
        Me.tcTabulador.SuspendLayout()
        Me.tbRecibos.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tbOutros.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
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
        'dpDtCaixa
        '
        Me.dpDtCaixa.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpDtCaixa.Location = New System.Drawing.Point(88, 16)
        Me.dpDtCaixa.Name = "dpDtCaixa"
        Me.dpDtCaixa.Size = New System.Drawing.Size(88, 20)
        Me.dpDtCaixa.TabIndex = 0
        '
        'lcodigo
        '
        Me.lcodigo.Location = New System.Drawing.Point(344, 10)
        Me.lcodigo.Name = "lcodigo"
        Me.lcodigo.Size = New System.Drawing.Size(56, 16)
        Me.lcodigo.TabIndex = 25
        Me.lcodigo.Text = "Caixa"
        '
        'tcTabulador
        '
        Me.tcTabulador.Controls.Add(Me.tbRecibos)
        Me.tcTabulador.Controls.Add(Me.tbOutros)
        Me.tcTabulador.Controls.Add(Me.TabPage1)
        Me.tcTabulador.Location = New System.Drawing.Point(8, 40)
        Me.tcTabulador.Name = "tcTabulador"
        Me.tcTabulador.SelectedIndex = 0
        Me.tcTabulador.Size = New System.Drawing.Size(560, 232)
        Me.tcTabulador.TabIndex = 3
        '
        'tbRecibos
        '
        Me.tbRecibos.Controls.Add(Me.GroupBox5)
        Me.tbRecibos.Controls.Add(Me.GroupBox4)
        Me.tbRecibos.Controls.Add(Me.GroupBox3)
        Me.tbRecibos.Location = New System.Drawing.Point(4, 22)
        Me.tbRecibos.Name = "tbRecibos"
        Me.tbRecibos.Size = New System.Drawing.Size(552, 206)
        Me.tbRecibos.TabIndex = 3
        Me.tbRecibos.Text = "Descrição e movimento"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chIrs)
        Me.GroupBox5.Controls.Add(Me.chDirecto)
        Me.GroupBox5.Controls.Add(Me.chPrestacao)
        Me.GroupBox5.Controls.Add(Me.chAparecePrestacao)
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox5.Location = New System.Drawing.Point(8, 136)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(536, 64)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Prestação de contas"
        '
        'chIrs
        '
        Me.chIrs.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chIrs.Location = New System.Drawing.Point(312, 40)
        Me.chIrs.Name = "chIrs"
        Me.chIrs.Size = New System.Drawing.Size(104, 16)
        Me.chIrs.TabIndex = 3
        Me.chIrs.Text = "Incluir IRS"
        '
        'chDirecto
        '
        Me.chDirecto.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chDirecto.Location = New System.Drawing.Point(312, 16)
        Me.chDirecto.Name = "chDirecto"
        Me.chDirecto.Size = New System.Drawing.Size(176, 16)
        Me.chDirecto.TabIndex = 2
        Me.chDirecto.Text = "Prestação de recibos directos"
        '
        'chPrestacao
        '
        Me.chPrestacao.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chPrestacao.Location = New System.Drawing.Point(16, 40)
        Me.chPrestacao.Name = "chPrestacao"
        Me.chPrestacao.Size = New System.Drawing.Size(224, 16)
        Me.chPrestacao.TabIndex = 1
        Me.chPrestacao.Text = "Incluir na próxima prestação de contas"
        '
        'chAparecePrestacao
        '
        Me.chAparecePrestacao.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chAparecePrestacao.Location = New System.Drawing.Point(16, 16)
        Me.chAparecePrestacao.Name = "chAparecePrestacao"
        Me.chAparecePrestacao.Size = New System.Drawing.Size(192, 16)
        Me.chAparecePrestacao.TabIndex = 0
        Me.chAparecePrestacao.Text = "Aparece na prestação de contas"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.txCredito)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.txDebito)
        Me.GroupBox4.Controls.Add(Me.txDtDoc)
        Me.GroupBox4.Controls.Add(Me.txNumeroDoc)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(312, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(232, 120)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Documento e valores"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 76
        Me.Label7.Text = "Crédito"
        '
        'txCredito
        '
        Me.txCredito.Location = New System.Drawing.Point(88, 92)
        Me.txCredito.MaxLength = 15
        Me.txCredito.Name = "txCredito"
        Me.txCredito.pFormato = "N"
        Me.txCredito.Size = New System.Drawing.Size(136, 20)
        Me.txCredito.TabIndex = 3
        Me.txCredito.Text = ""
        Me.txCredito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 74
        Me.Label1.Text = "Débito"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "Dt.Documento"
        '
        'txDebito
        '
        Me.txDebito.Location = New System.Drawing.Point(88, 68)
        Me.txDebito.MaxLength = 15
        Me.txDebito.Name = "txDebito"
        Me.txDebito.pFormato = "N"
        Me.txDebito.Size = New System.Drawing.Size(136, 20)
        Me.txDebito.TabIndex = 2
        Me.txDebito.Text = ""
        Me.txDebito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txDtDoc
        '
        Me.txDtDoc.Location = New System.Drawing.Point(88, 44)
        Me.txDtDoc.MaxLength = 10
        Me.txDtDoc.Name = "txDtDoc"
        Me.txDtDoc.Size = New System.Drawing.Size(64, 20)
        Me.txDtDoc.TabIndex = 1
        Me.txDtDoc.Text = ""
        '
        'txNumeroDoc
        '
        Me.txNumeroDoc.Location = New System.Drawing.Point(88, 20)
        Me.txNumeroDoc.MaxLength = 50
        Me.txNumeroDoc.Name = "txNumeroDoc"
        Me.txNumeroDoc.Size = New System.Drawing.Size(136, 20)
        Me.txNumeroDoc.TabIndex = 0
        Me.txNumeroDoc.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 16)
        Me.Label5.TabIndex = 72
        Me.Label5.Text = "Nº.Doc"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.cbTipoCaixa)
        Me.GroupBox3.Controls.Add(Me.txDescricao)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.dpDtCaixa)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(296, 120)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Movimento"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 16)
        Me.Label10.TabIndex = 83
        Me.Label10.Text = "Dt.Caixa"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 81
        Me.Label3.Text = "T.Caixa"
        '
        'cbTipoCaixa
        '
        Me.cbTipoCaixa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoCaixa.Location = New System.Drawing.Point(88, 44)
        Me.cbTipoCaixa.MaxLength = 255
        Me.cbTipoCaixa.Name = "cbTipoCaixa"
        Me.cbTipoCaixa.pLigacao = Nothing
        Me.cbTipoCaixa.pMostraSoCampo2 = False
        Me.cbTipoCaixa.pPodeSerNulo = False
        Me.cbTipoCaixa.pSelectSQL = " "
        Me.cbTipoCaixa.pTamanhoCampo = 4
        Me.cbTipoCaixa.pValorInicialCampo1 = Nothing
        Me.cbTipoCaixa.pValorInicialCampo2 = Nothing
        Me.cbTipoCaixa.pWhereSQL = ""
        Me.cbTipoCaixa.Size = New System.Drawing.Size(200, 21)
        Me.cbTipoCaixa.TabIndex = 1
        '
        'txDescricao
        '
        Me.txDescricao.Location = New System.Drawing.Point(88, 68)
        Me.txDescricao.MaxLength = 100
        Me.txDescricao.Multiline = True
        Me.txDescricao.Name = "txDescricao"
        Me.txDescricao.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txDescricao.Size = New System.Drawing.Size(200, 41)
        Me.txDescricao.TabIndex = 2
        Me.txDescricao.Text = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 68)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 16)
        Me.Label9.TabIndex = 79
        Me.Label9.Text = "Descrição"
        '
        'tbOutros
        '
        Me.tbOutros.ContextMenu = Me.ContextMenu1
        Me.tbOutros.Controls.Add(Me.Label8)
        Me.tbOutros.Controls.Add(Me.cbColaborador)
        Me.tbOutros.Controls.Add(Me.GroupBox2)
        Me.tbOutros.Controls.Add(Me.GroupBox1)
        Me.tbOutros.Location = New System.Drawing.Point(4, 22)
        Me.tbOutros.Name = "tbOutros"
        Me.tbOutros.Size = New System.Drawing.Size(552, 206)
        Me.tbOutros.TabIndex = 0
        Me.tbOutros.Text = "Outros"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(288, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 63
        Me.Label8.Text = "Colaborador"
        '
        'cbColaborador
        '
        Me.cbColaborador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColaborador.Location = New System.Drawing.Point(368, 112)
        Me.cbColaborador.MaxLength = 255
        Me.cbColaborador.Name = "cbColaborador"
        Me.cbColaborador.pLigacao = Nothing
        Me.cbColaborador.pMostraSoCampo2 = False
        Me.cbColaborador.pPodeSerNulo = False
        Me.cbColaborador.pSelectSQL = " "
        Me.cbColaborador.pTamanhoCampo = 4
        Me.cbColaborador.pValorInicialCampo1 = Nothing
        Me.cbColaborador.pValorInicialCampo2 = Nothing
        Me.cbColaborador.pWhereSQL = ""
        Me.cbColaborador.Size = New System.Drawing.Size(168, 21)
        Me.cbColaborador.TabIndex = 62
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
        Me.GroupBox2.TabIndex = 50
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
        Me.Label13.Location = New System.Drawing.Point(8, 64)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 16)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Campo 3"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 16)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Campo 2"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 16)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Campo 1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txObservacoes)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(264, 192)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Observações"
        '
        'txObservacoes
        '
        Me.txObservacoes.Location = New System.Drawing.Point(8, 16)
        Me.txObservacoes.MaxLength = 200
        Me.txObservacoes.Multiline = True
        Me.txObservacoes.Name = "txObservacoes"
        Me.txObservacoes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txObservacoes.Size = New System.Drawing.Size(248, 168)
        Me.txObservacoes.TabIndex = 16
        Me.txObservacoes.Text = ""
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.gdDocumentos)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(552, 206)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.Text = "Documentos"
        '
        'gdDocumentos
        '
        Me.gdDocumentos.Location = New System.Drawing.Point(8, 8)
        Me.gdDocumentos.Name = "gdDocumentos"
        Me.gdDocumentos.Size = New System.Drawing.Size(536, 192)
        Me.gdDocumentos.TabIndex = 1
        '
        'btAjuda
        '
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(412, 280)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 32
        Me.btAjuda.Text = "A&juda"
        '
        'btActualizar
        '
        Me.btActualizar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btActualizar.Location = New System.Drawing.Point(332, 280)
        Me.btActualizar.Name = "btActualizar"
        Me.btActualizar.TabIndex = 29
        Me.btActualizar.Text = "&Actualizar"
        '
        'btNovo
        '
        Me.btNovo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btNovo.Location = New System.Drawing.Point(252, 280)
        Me.btNovo.Name = "btNovo"
        Me.btNovo.TabIndex = 28
        Me.btNovo.Text = "&Novo"
        '
        'btFechar
        '
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(492, 280)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 33
        Me.btFechar.Text = "&Fechar"
        '
        'btConfirmar
        '
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(172, 280)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 27
        Me.btConfirmar.Text = "&Confirmar"
        '
        'cbCompanhia
        '
        Me.cbCompanhia.Location = New System.Drawing.Point(72, 8)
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
        Me.cbCompanhia.Size = New System.Drawing.Size(240, 21)
        Me.cbCompanhia.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Companhia"
        '
        'cbIDCaixa
        '
        Me.cbIDCaixa.Items.AddRange(New Object() {"Nova"})
        Me.cbIDCaixa.Location = New System.Drawing.Point(408, 8)
        Me.cbIDCaixa.MaxLength = 12
        Me.cbIDCaixa.Name = "cbIDCaixa"
        Me.cbIDCaixa.Size = New System.Drawing.Size(72, 21)
        Me.cbIDCaixa.TabIndex = 1
        '
        'lbArquivado
        '
        Me.lbArquivado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbArquivado.ForeColor = System.Drawing.Color.Red
        Me.lbArquivado.Location = New System.Drawing.Point(8, 282)
        Me.lbArquivado.Name = "lbArquivado"
        Me.lbArquivado.Size = New System.Drawing.Size(72, 16)
        Me.lbArquivado.TabIndex = 39
        Me.lbArquivado.Text = "Arquivado"
        '
        'Caixa
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(574, 312)
        Me.ContextMenu = Me.ContextMenu1
        Me.Controls.Add(Me.lbArquivado)
        Me.Controls.Add(Me.cbIDCaixa)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cbCompanhia)
        Me.Controls.Add(Me.tcTabulador)
        Me.Controls.Add(Me.btAjuda)
        Me.Controls.Add(Me.btActualizar)
        Me.Controls.Add(Me.btNovo)
        Me.Controls.Add(Me.btFechar)
        Me.Controls.Add(Me.btConfirmar)
        Me.Controls.Add(Me.lcodigo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Caixa"
        Me.Text = "Ficha de Caixa"
        Me.tcTabulador.ResumeLayout(False)
        Me.tbRecibos.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.tbOutros.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
