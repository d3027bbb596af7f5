Namespace fichas
Partial Class FichaApolice
    Inherits seguros.Quaritix.QuaritixForm

    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dpDtCriacao As System.Windows.Forms.DateTimePicker
    Friend WithEvents txIDApolice As System.Windows.Forms.TextBox
    Friend WithEvents lcodigo As System.Windows.Forms.Label
    Friend WithEvents tbConteudo As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents cbDuracao As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chAcertarPeriodo As System.Windows.Forms.CheckBox
    Friend WithEvents txAcertoVencimento As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txDtAlterar As System.Windows.Forms.TextBox
    Friend WithEvents txDtTermo As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txDtInicio As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbSegurado As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbCredor As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents cbEntidade As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents gcCaracteristicas As seguros.recursos.grelhaCaracteristicas
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents gcOutros As seguros.recursos.grelhaCaracteristicas
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents btMoradaCobranca As System.Windows.Forms.Button
    Friend WithEvents txDtLivre As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txMoradaPagamento As System.Windows.Forms.TextBox
    Friend WithEvents txCodPostalPagamento As System.Windows.Forms.TextBox
    Friend WithEvents txLocalidadePagamento As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txDetalhesPagamento As System.Windows.Forms.TextBox
    Friend WithEvents cbPagamento As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents cbColaborador As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txObservacoes As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txCampo3 As System.Windows.Forms.TextBox
    Friend WithEvents txCampo2 As System.Windows.Forms.TextBox
    Friend WithEvents txCampo1 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents dgCertificados As seguros.recursos.grelhaCertificados
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents gdDocumentos As seguros.recursos.grelhaDocumentos
    Friend WithEvents btAjuda As System.Windows.Forms.Button
    Friend WithEvents btActualizar As System.Windows.Forms.Button
    Friend WithEvents btNovo As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents btConfirmar As System.Windows.Forms.Button
    Friend WithEvents cbCompanhia As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbRamo As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents btRescindir As System.Windows.Forms.Button
    Friend WithEvents lbArquivado As System.Windows.Forms.Label
    Friend WithEvents btCopiar As System.Windows.Forms.Button

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.Label4 = New System.Windows.Forms.Label
        Me.dpDtCriacao = New System.Windows.Forms.DateTimePicker
        Me.txIDApolice = New System.Windows.Forms.TextBox
        Me.lcodigo = New System.Windows.Forms.Label
        Me.tbConteudo = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cbDuracao = New seguros.Quaritix.QuaritixComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chAcertarPeriodo = New System.Windows.Forms.CheckBox
        Me.txAcertoVencimento = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txDtAlterar = New System.Windows.Forms.TextBox
        Me.txDtTermo = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txDtInicio = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cbSegurado = New seguros.Quaritix.QuaritixComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbCredor = New seguros.Quaritix.QuaritixComboBox
        Me.cbEntidade = New seguros.Quaritix.QuaritixComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.gcCaracteristicas = New seguros.recursos.grelhaCaracteristicas
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.gcOutros = New seguros.recursos.grelhaCaracteristicas
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.btMoradaCobranca = New System.Windows.Forms.Button
        Me.txDtLivre = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.txMoradaPagamento = New System.Windows.Forms.TextBox
        Me.txCodPostalPagamento = New System.Windows.Forms.TextBox
        Me.txLocalidadePagamento = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.txDetalhesPagamento = New System.Windows.Forms.TextBox
        Me.cbPagamento = New seguros.Quaritix.QuaritixComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.cbColaborador = New seguros.Quaritix.QuaritixComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txObservacoes = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txCampo3 = New System.Windows.Forms.TextBox
        Me.txCampo2 = New System.Windows.Forms.TextBox
        Me.txCampo1 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.dgCertificados = New seguros.recursos.grelhaCertificados
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.gdDocumentos = New seguros.recursos.grelhaDocumentos
        Me.btAjuda = New System.Windows.Forms.Button
        Me.btActualizar = New System.Windows.Forms.Button
        Me.btNovo = New System.Windows.Forms.Button
        Me.btFechar = New System.Windows.Forms.Button
        Me.btConfirmar = New System.Windows.Forms.Button
        Me.cbCompanhia = New seguros.Quaritix.QuaritixComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.cbRamo = New seguros.Quaritix.QuaritixComboBox
        Me.btRescindir = New System.Windows.Forms.Button
        Me.lbArquivado = New System.Windows.Forms.Label
        Me.btCopiar = New System.Windows.Forms.Button
        Me.tbConteudo.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        CType(Me.dgCertificados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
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
        Me.dpDtCriacao.Location = New System.Drawing.Point(472, 6)
        Me.dpDtCriacao.Name = "dpDtCriacao"
        Me.dpDtCriacao.Size = New System.Drawing.Size(88, 20)
        Me.dpDtCriacao.TabIndex = 3
        '
        'txIDApolice
        '
        Me.txIDApolice.Location = New System.Drawing.Point(72, 6)
        Me.txIDApolice.MaxLength = 10
        Me.txIDApolice.Name = "txIDApolice"
        Me.txIDApolice.Size = New System.Drawing.Size(80, 20)
        Me.txIDApolice.TabIndex = 0
        Me.txIDApolice.Text = ""
        '
        'lcodigo
        '
        Me.lcodigo.Location = New System.Drawing.Point(8, 8)
        Me.lcodigo.Name = "lcodigo"
        Me.lcodigo.Size = New System.Drawing.Size(64, 16)
        Me.lcodigo.TabIndex = 25
        Me.lcodigo.Text = "Apólice"
        '
        'tbConteudo
        '
        Me.tbConteudo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tbConteudo.Controls.Add(Me.TabPage1)
        Me.tbConteudo.Controls.Add(Me.TabPage2)
        Me.tbConteudo.Controls.Add(Me.TabPage3)
        Me.tbConteudo.Controls.Add(Me.TabPage5)
        Me.tbConteudo.Controls.Add(Me.TabPage4)
        Me.tbConteudo.Controls.Add(Me.TabPage6)
        Me.tbConteudo.Controls.Add(Me.TabPage7)
        Me.tbConteudo.Location = New System.Drawing.Point(8, 64)
        Me.tbConteudo.Name = "tbConteudo"
        Me.tbConteudo.SelectedIndex = 0
        Me.tbConteudo.Size = New System.Drawing.Size(560, 184)
        Me.tbConteudo.TabIndex = 5
        '
        'TabPage1
        '
        Me.TabPage1.ContextMenu = Me.ContextMenu1
        Me.TabPage1.Controls.Add(Me.cbDuracao)
        Me.TabPage1.Controls.Add(Me.Label20)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(552, 158)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Identificação"
        '
        'cbDuracao
        '
        Me.cbDuracao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDuracao.Location = New System.Drawing.Point(88, 120)
        Me.cbDuracao.MaxLength = 255
        Me.cbDuracao.Name = "cbDuracao"
        Me.cbDuracao.pLigacao = Nothing
        Me.cbDuracao.pMostraSoCampo2 = False
        Me.cbDuracao.pPodeSerNulo = False
        Me.cbDuracao.pSelectSQL = " "
        Me.cbDuracao.pTamanhoCampo = 4
        Me.cbDuracao.pValorInicialCampo1 = Nothing
        Me.cbDuracao.pValorInicialCampo2 = Nothing
        Me.cbDuracao.pWhereSQL = ""
        Me.cbDuracao.Size = New System.Drawing.Size(232, 21)
        Me.cbDuracao.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(16, 120)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(72, 24)
        Me.Label20.TabIndex = 39
        Me.Label20.Text = "Duração"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chAcertarPeriodo)
        Me.GroupBox2.Controls.Add(Me.txAcertoVencimento)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txDtAlterar)
        Me.GroupBox2.Controls.Add(Me.txDtTermo)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.txDtInicio)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(336, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(208, 144)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Datas"
        '
        'chAcertarPeriodo
        '
        Me.chAcertarPeriodo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chAcertarPeriodo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chAcertarPeriodo.Location = New System.Drawing.Point(8, 112)
        Me.chAcertarPeriodo.Name = "chAcertarPeriodo"
        Me.chAcertarPeriodo.Size = New System.Drawing.Size(152, 24)
        Me.chAcertarPeriodo.TabIndex = 4
        Me.chAcertarPeriodo.Text = "Acertar venc.c/período?"
        '
        'txAcertoVencimento
        '
        Me.txAcertoVencimento.Location = New System.Drawing.Point(144, 88)
        Me.txAcertoVencimento.MaxLength = 4
        Me.txAcertoVencimento.Name = "txAcertoVencimento"
        Me.txAcertoVencimento.Size = New System.Drawing.Size(56, 20)
        Me.txAcertoVencimento.TabIndex = 3
        Me.txAcertoVencimento.Text = ""
        Me.txAcertoVencimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 24)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Acerto vencimento (dias)"
        '
        'txDtAlterar
        '
        Me.txDtAlterar.Location = New System.Drawing.Point(88, 64)
        Me.txDtAlterar.MaxLength = 19
        Me.txDtAlterar.Name = "txDtAlterar"
        Me.txDtAlterar.Size = New System.Drawing.Size(112, 20)
        Me.txDtAlterar.TabIndex = 2
        Me.txDtAlterar.Text = ""
        '
        'txDtTermo
        '
        Me.txDtTermo.Location = New System.Drawing.Point(88, 40)
        Me.txDtTermo.MaxLength = 19
        Me.txDtTermo.Name = "txDtTermo"
        Me.txDtTermo.Size = New System.Drawing.Size(112, 20)
        Me.txDtTermo.TabIndex = 1
        Me.txDtTermo.Text = ""
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 64)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 16)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "Dt.Alteração"
        '
        'txDtInicio
        '
        Me.txDtInicio.Location = New System.Drawing.Point(88, 16)
        Me.txDtInicio.MaxLength = 19
        Me.txDtInicio.Name = "txDtInicio"
        Me.txDtInicio.Size = New System.Drawing.Size(112, 20)
        Me.txDtInicio.TabIndex = 0
        Me.txDtInicio.Text = ""
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 16)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Dt.Inicio"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 40)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 16)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Dt.Termo"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbSegurado)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cbCredor)
        Me.GroupBox1.Controls.Add(Me.cbEntidade)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 96)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Entidades"
        '
        'cbSegurado
        '
        Me.cbSegurado.Location = New System.Drawing.Point(80, 40)
        Me.cbSegurado.MaxLength = 255
        Me.cbSegurado.Name = "cbSegurado"
        Me.cbSegurado.pLigacao = Nothing
        Me.cbSegurado.pMostraSoCampo2 = False
        Me.cbSegurado.pPodeSerNulo = False
        Me.cbSegurado.pSelectSQL = " "
        Me.cbSegurado.pTamanhoCampo = 4
        Me.cbSegurado.pValorInicialCampo1 = Nothing
        Me.cbSegurado.pValorInicialCampo2 = Nothing
        Me.cbSegurado.pWhereSQL = ""
        Me.cbSegurado.Size = New System.Drawing.Size(232, 21)
        Me.cbSegurado.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Segurado"
        '
        'cbCredor
        '
        Me.cbCredor.Location = New System.Drawing.Point(80, 64)
        Me.cbCredor.MaxLength = 255
        Me.cbCredor.Name = "cbCredor"
        Me.cbCredor.pLigacao = Nothing
        Me.cbCredor.pMostraSoCampo2 = False
        Me.cbCredor.pPodeSerNulo = False
        Me.cbCredor.pSelectSQL = " "
        Me.cbCredor.pTamanhoCampo = 4
        Me.cbCredor.pValorInicialCampo1 = Nothing
        Me.cbCredor.pValorInicialCampo2 = Nothing
        Me.cbCredor.pWhereSQL = ""
        Me.cbCredor.Size = New System.Drawing.Size(232, 21)
        Me.cbCredor.TabIndex = 2
        '
        'cbEntidade
        '
        Me.cbEntidade.Location = New System.Drawing.Point(80, 16)
        Me.cbEntidade.MaxLength = 255
        Me.cbEntidade.Name = "cbEntidade"
        Me.cbEntidade.pLigacao = Nothing
        Me.cbEntidade.pMostraSoCampo2 = False
        Me.cbEntidade.pPodeSerNulo = False
        Me.cbEntidade.pSelectSQL = " "
        Me.cbEntidade.pTamanhoCampo = 4
        Me.cbEntidade.pValorInicialCampo1 = Nothing
        Me.cbEntidade.pValorInicialCampo2 = Nothing
        Me.cbEntidade.pWhereSQL = ""
        Me.cbEntidade.Size = New System.Drawing.Size(232, 21)
        Me.cbEntidade.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Tomador"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Credor"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.gcCaracteristicas)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(552, 158)
        Me.TabPage2.TabIndex = 3
        Me.TabPage2.Text = "Características"
        '
        'gcCaracteristicas
        '
        Me.gcCaracteristicas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gcCaracteristicas.Location = New System.Drawing.Point(8, 8)
        Me.gcCaracteristicas.Name = "gcCaracteristicas"
        Me.gcCaracteristicas.Size = New System.Drawing.Size(536, 144)
        Me.gcCaracteristicas.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.gcOutros)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(552, 158)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Text = "Outros"
        '
        'gcOutros
        '
        Me.gcOutros.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gcOutros.Location = New System.Drawing.Point(8, 8)
        Me.gcOutros.Name = "gcOutros"
        Me.gcOutros.Size = New System.Drawing.Size(536, 144)
        Me.gcOutros.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.btMoradaCobranca)
        Me.TabPage5.Controls.Add(Me.txDtLivre)
        Me.TabPage5.Controls.Add(Me.Label21)
        Me.TabPage5.Controls.Add(Me.GroupBox6)
        Me.TabPage5.Controls.Add(Me.GroupBox5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(552, 158)
        Me.TabPage5.TabIndex = 6
        Me.TabPage5.Text = "Formas de Pagamento"
        '
        'btMoradaCobranca
        '
        Me.btMoradaCobranca.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btMoradaCobranca.Location = New System.Drawing.Point(16, 6)
        Me.btMoradaCobranca.Name = "btMoradaCobranca"
        Me.btMoradaCobranca.Size = New System.Drawing.Size(120, 23)
        Me.btMoradaCobranca.TabIndex = 0
        Me.btMoradaCobranca.Text = "Morada de cobrança"
        '
        'txDtLivre
        '
        Me.txDtLivre.Location = New System.Drawing.Point(80, 114)
        Me.txDtLivre.MaxLength = 10
        Me.txDtLivre.Name = "txDtLivre"
        Me.txDtLivre.Size = New System.Drawing.Size(64, 20)
        Me.txDtLivre.TabIndex = 2
        Me.txDtLivre.Text = ""
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(16, 116)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(48, 16)
        Me.Label21.TabIndex = 41
        Me.Label21.Text = "Dt.Livre"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txMoradaPagamento)
        Me.GroupBox6.Controls.Add(Me.txCodPostalPagamento)
        Me.GroupBox6.Controls.Add(Me.txLocalidadePagamento)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.Label26)
        Me.GroupBox6.Controls.Add(Me.Label23)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(256, 102)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Morada de cobrança"
        '
        'txMoradaPagamento
        '
        Me.txMoradaPagamento.Location = New System.Drawing.Point(72, 24)
        Me.txMoradaPagamento.MaxLength = 100
        Me.txMoradaPagamento.Name = "txMoradaPagamento"
        Me.txMoradaPagamento.Size = New System.Drawing.Size(176, 20)
        Me.txMoradaPagamento.TabIndex = 0
        Me.txMoradaPagamento.Text = ""
        '
        'txCodPostalPagamento
        '
        Me.txCodPostalPagamento.Location = New System.Drawing.Point(72, 72)
        Me.txCodPostalPagamento.MaxLength = 50
        Me.txCodPostalPagamento.Name = "txCodPostalPagamento"
        Me.txCodPostalPagamento.Size = New System.Drawing.Size(176, 20)
        Me.txCodPostalPagamento.TabIndex = 2
        Me.txCodPostalPagamento.Text = ""
        '
        'txLocalidadePagamento
        '
        Me.txLocalidadePagamento.Location = New System.Drawing.Point(72, 48)
        Me.txLocalidadePagamento.MaxLength = 50
        Me.txLocalidadePagamento.Name = "txLocalidadePagamento"
        Me.txLocalidadePagamento.Size = New System.Drawing.Size(176, 20)
        Me.txLocalidadePagamento.TabIndex = 1
        Me.txLocalidadePagamento.Text = ""
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(8, 72)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(64, 23)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "Cod.Postal"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(8, 48)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(64, 23)
        Me.Label26.TabIndex = 1
        Me.Label26.Text = "Localidade"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 24)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(64, 23)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "Morada"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label25)
        Me.GroupBox5.Controls.Add(Me.txDetalhesPagamento)
        Me.GroupBox5.Controls.Add(Me.cbPagamento)
        Me.GroupBox5.Controls.Add(Me.Label24)
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox5.Location = New System.Drawing.Point(272, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(272, 128)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Forma de pagamento"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(8, 48)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(72, 16)
        Me.Label25.TabIndex = 44
        Me.Label25.Text = "Detalhes"
        '
        'txDetalhesPagamento
        '
        Me.txDetalhesPagamento.Location = New System.Drawing.Point(88, 48)
        Me.txDetalhesPagamento.MaxLength = 1000
        Me.txDetalhesPagamento.Multiline = True
        Me.txDetalhesPagamento.Name = "txDetalhesPagamento"
        Me.txDetalhesPagamento.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txDetalhesPagamento.Size = New System.Drawing.Size(176, 72)
        Me.txDetalhesPagamento.TabIndex = 1
        Me.txDetalhesPagamento.Text = ""
        '
        'cbPagamento
        '
        Me.cbPagamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPagamento.Location = New System.Drawing.Point(88, 24)
        Me.cbPagamento.MaxLength = 255
        Me.cbPagamento.Name = "cbPagamento"
        Me.cbPagamento.pLigacao = Nothing
        Me.cbPagamento.pMostraSoCampo2 = False
        Me.cbPagamento.pPodeSerNulo = False
        Me.cbPagamento.pSelectSQL = " "
        Me.cbPagamento.pTamanhoCampo = 4
        Me.cbPagamento.pValorInicialCampo1 = Nothing
        Me.cbPagamento.pValorInicialCampo2 = Nothing
        Me.cbPagamento.pWhereSQL = ""
        Me.cbPagamento.Size = New System.Drawing.Size(176, 21)
        Me.cbPagamento.TabIndex = 0
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(8, 24)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(72, 16)
        Me.Label24.TabIndex = 41
        Me.Label24.Text = "T.Pagamento"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.cbColaborador)
        Me.TabPage4.Controls.Add(Me.Label22)
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(552, 158)
        Me.TabPage4.TabIndex = 5
        Me.TabPage4.Text = "Observações"
        '
        'cbColaborador
        '
        Me.cbColaborador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColaborador.Location = New System.Drawing.Point(120, 112)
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
        Me.cbColaborador.Size = New System.Drawing.Size(256, 21)
        Me.cbColaborador.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(16, 112)
        Me.Label22.Name = "Label22"
        Me.Label22.TabIndex = 3
        Me.Label22.Text = "Colaborador"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txObservacoes)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(264, 96)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Observações"
        '
        'txObservacoes
        '
        Me.txObservacoes.Location = New System.Drawing.Point(8, 16)
        Me.txObservacoes.MaxLength = 500
        Me.txObservacoes.Multiline = True
        Me.txObservacoes.Name = "txObservacoes"
        Me.txObservacoes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txObservacoes.Size = New System.Drawing.Size(248, 72)
        Me.txObservacoes.TabIndex = 0
        Me.txObservacoes.Text = ""
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txCampo3)
        Me.GroupBox3.Controls.Add(Me.txCampo2)
        Me.GroupBox3.Controls.Add(Me.txCampo1)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(280, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(264, 96)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Compos auxiliares"
        '
        'txCampo3
        '
        Me.txCampo3.Location = New System.Drawing.Point(88, 64)
        Me.txCampo3.MaxLength = 20
        Me.txCampo3.Name = "txCampo3"
        Me.txCampo3.Size = New System.Drawing.Size(168, 20)
        Me.txCampo3.TabIndex = 2
        Me.txCampo3.Text = ""
        '
        'txCampo2
        '
        Me.txCampo2.Location = New System.Drawing.Point(88, 40)
        Me.txCampo2.MaxLength = 20
        Me.txCampo2.Name = "txCampo2"
        Me.txCampo2.Size = New System.Drawing.Size(168, 20)
        Me.txCampo2.TabIndex = 1
        Me.txCampo2.Text = ""
        '
        'txCampo1
        '
        Me.txCampo1.Location = New System.Drawing.Point(88, 16)
        Me.txCampo1.MaxLength = 20
        Me.txCampo1.Name = "txCampo1"
        Me.txCampo1.Size = New System.Drawing.Size(168, 20)
        Me.txCampo1.TabIndex = 0
        Me.txCampo1.Text = ""
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(16, 64)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 16)
        Me.Label14.TabIndex = 11
        Me.Label14.Text = "Campo 3"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(16, 40)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(72, 16)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "Campo 2"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(16, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 16)
        Me.Label16.TabIndex = 9
        Me.Label16.Text = "Campo 1"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.dgCertificados)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(552, 158)
        Me.TabPage6.TabIndex = 7
        Me.TabPage6.Text = "Certificados"
        '
        'dgCertificados
        '
        Me.dgCertificados.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgCertificados.CaptionVisible = False
        Me.dgCertificados.DataMember = ""
        Me.dgCertificados.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgCertificados.Location = New System.Drawing.Point(8, 8)
        Me.dgCertificados.Name = "dgCertificados"
        Me.dgCertificados.Size = New System.Drawing.Size(536, 144)
        Me.dgCertificados.TabIndex = 0
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.gdDocumentos)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(552, 158)
        Me.TabPage7.TabIndex = 8
        Me.TabPage7.Text = "Documentos"
        '
        'gdDocumentos
        '
        Me.gdDocumentos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gdDocumentos.Location = New System.Drawing.Point(8, 8)
        Me.gdDocumentos.Name = "gdDocumentos"
        Me.gdDocumentos.Size = New System.Drawing.Size(536, 144)
        Me.gdDocumentos.TabIndex = 0
        '
        'btAjuda
        '
        Me.btAjuda.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(412, 256)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 32
        Me.btAjuda.Text = "A&juda"
        '
        'btActualizar
        '
        Me.btActualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btActualizar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btActualizar.Location = New System.Drawing.Point(332, 256)
        Me.btActualizar.Name = "btActualizar"
        Me.btActualizar.TabIndex = 29
        Me.btActualizar.Text = "&Actualizar"
        '
        'btNovo
        '
        Me.btNovo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btNovo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btNovo.Location = New System.Drawing.Point(252, 256)
        Me.btNovo.Name = "btNovo"
        Me.btNovo.TabIndex = 28
        Me.btNovo.Text = "&Novo"
        '
        'btFechar
        '
        Me.btFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(492, 256)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 33
        Me.btFechar.Text = "&Fechar"
        '
        'btConfirmar
        '
        Me.btConfirmar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(172, 256)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 27
        Me.btConfirmar.Text = "&Confirmar"
        '
        'cbCompanhia
        '
        Me.cbCompanhia.Location = New System.Drawing.Point(222, 6)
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
        Me.cbCompanhia.Size = New System.Drawing.Size(172, 21)
        Me.cbCompanhia.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(158, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Companhia"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 16)
        Me.Label11.TabIndex = 37
        Me.Label11.Text = "Ramo"
        '
        'cbRamo
        '
        Me.cbRamo.Location = New System.Drawing.Point(72, 32)
        Me.cbRamo.MaxLength = 255
        Me.cbRamo.Name = "cbRamo"
        Me.cbRamo.pLigacao = Nothing
        Me.cbRamo.pMostraSoCampo2 = False
        Me.cbRamo.pPodeSerNulo = False
        Me.cbRamo.pSelectSQL = " "
        Me.cbRamo.pTamanhoCampo = 4
        Me.cbRamo.pValorInicialCampo1 = Nothing
        Me.cbRamo.pValorInicialCampo2 = Nothing
        Me.cbRamo.pWhereSQL = ""
        Me.cbRamo.Size = New System.Drawing.Size(322, 21)
        Me.cbRamo.TabIndex = 2
        '
        'btRescindir
        '
        Me.btRescindir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btRescindir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btRescindir.Location = New System.Drawing.Point(484, 32)
        Me.btRescindir.Name = "btRescindir"
        Me.btRescindir.TabIndex = 4
        Me.btRescindir.Text = "&Rescindir"
        '
        'lbArquivado
        '
        Me.lbArquivado.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbArquivado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbArquivado.ForeColor = System.Drawing.Color.Red
        Me.lbArquivado.Location = New System.Drawing.Point(8, 256)
        Me.lbArquivado.Name = "lbArquivado"
        Me.lbArquivado.Size = New System.Drawing.Size(72, 16)
        Me.lbArquivado.TabIndex = 38
        Me.lbArquivado.Text = "Arquivado"
        '
        'btCopiar
        '
        Me.btCopiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCopiar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCopiar.Location = New System.Drawing.Point(404, 32)
        Me.btCopiar.Name = "btCopiar"
        Me.btCopiar.TabIndex = 39
        Me.btCopiar.Text = "&Transforma"
        '
        'FichaApolice
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(574, 288)
        Me.ContextMenu = Me.ContextMenu1
        Me.Controls.Add(Me.btCopiar)
        Me.Controls.Add(Me.lbArquivado)
        Me.Controls.Add(Me.btRescindir)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cbRamo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cbCompanhia)
        Me.Controls.Add(Me.tbConteudo)
        Me.Controls.Add(Me.btAjuda)
        Me.Controls.Add(Me.btActualizar)
        Me.Controls.Add(Me.btNovo)
        Me.Controls.Add(Me.btFechar)
        Me.Controls.Add(Me.btConfirmar)
        Me.Controls.Add(Me.lcodigo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dpDtCriacao)
        Me.Controls.Add(Me.txIDApolice)
        Me.MinimumSize = New System.Drawing.Size(582, 322)
        Me.Name = "FichaApolice"
        Me.Text = "Apólice"
        Me.tbConteudo.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        CType(Me.dgCertificados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
