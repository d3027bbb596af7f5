Namespace fichas
Partial Class FichaSinistro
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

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
    Friend WithEvents lcodigo As System.Windows.Forms.Label
    Friend WithEvents cbCompanhia As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbRamo As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txObservacoes As System.Windows.Forms.TextBox
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents btDevolver As System.Windows.Forms.Button
    Friend WithEvents txCampo3 As System.Windows.Forms.TextBox
    Friend WithEvents txCampo2 As System.Windows.Forms.TextBox
    Friend WithEvents txCampo1 As System.Windows.Forms.TextBox
    Friend WithEvents lbArquivado As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chPrestacao As System.Windows.Forms.CheckBox
    Friend WithEvents txComissaoAngariacao As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents txComissaoCobranca As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents txComissaoCorretagem As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents txPremioTotal As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents txPremioComercial As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents txPremioSimples As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents txDtLivre3 As System.Windows.Forms.TextBox
    Friend WithEvents txDtLivre2 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txDtLivre1 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cbColaborador As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbTomador As System.Windows.Forms.Label
    Friend WithEvents lbTotalComissoes As seguros.Quaritix.QuaritixLabel
    Friend WithEvents btCobrar As System.Windows.Forms.Button
    Friend WithEvents txIDApolice As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txIDSinistro As System.Windows.Forms.TextBox
    Friend WithEvents cbTipoSinistro As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents cbMotivoSinistro As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txDtLimitePagamento As System.Windows.Forms.TextBox
    Friend WithEvents txDtFimPeriodo As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txDtInicioPeriodo As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txIDParticipacao As System.Windows.Forms.TextBox
    Friend WithEvents chDirecto As System.Windows.Forms.CheckBox
    Friend WithEvents gdDocumentos As seguros.recursos.grelhaDocumentos
    Friend WithEvents btFichaParticipacao As System.Windows.Forms.Button
    Friend WithEvents btListaParticipacoes As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txCodBarras As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FichaSinistro))
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.Label4 = New System.Windows.Forms.Label
        Me.dpDtCriacao = New System.Windows.Forms.DateTimePicker
        Me.txIDSinistro = New System.Windows.Forms.TextBox
        Me.lcodigo = New System.Windows.Forms.Label
        Me.tcTabulador = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lbTotalComissoes = New seguros.Quaritix.QuaritixLabel
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.txPremioTotal = New seguros.Quaritix.QuaritixTextBox
        Me.txPremioComercial = New seguros.Quaritix.QuaritixTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txPremioSimples = New seguros.Quaritix.QuaritixTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txComissaoCorretagem = New seguros.Quaritix.QuaritixTextBox
        Me.txComissaoCobranca = New seguros.Quaritix.QuaritixTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txComissaoAngariacao = New seguros.Quaritix.QuaritixTextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.chPrestacao = New System.Windows.Forms.CheckBox
        Me.cbTipoSinistro = New seguros.Quaritix.QuaritixComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.txCodBarras = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.btListaParticipacoes = New System.Windows.Forms.Button
        Me.btFichaParticipacao = New System.Windows.Forms.Button
        Me.txIDParticipacao = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txDtLimitePagamento = New System.Windows.Forms.TextBox
        Me.txDtFimPeriodo = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txDtInicioPeriodo = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.cbMotivoSinistro = New seguros.Quaritix.QuaritixComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.txDtLivre3 = New System.Windows.Forms.TextBox
        Me.txDtLivre2 = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txDtLivre1 = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.chDirecto = New System.Windows.Forms.CheckBox
        Me.cbColaborador = New seguros.Quaritix.QuaritixComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txObservacoes = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txCampo3 = New System.Windows.Forms.TextBox
        Me.txCampo2 = New System.Windows.Forms.TextBox
        Me.txCampo1 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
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
        Me.btDevolver = New System.Windows.Forms.Button
        Me.lbArquivado = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.lbTomador = New System.Windows.Forms.Label
        Me.btCobrar = New System.Windows.Forms.Button
        Me.txIDApolice = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tcTabulador.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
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
        Me.Label4.Location = New System.Drawing.Point(408, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Dt.Criação"
        '
        'dpDtCriacao
        '
        Me.dpDtCriacao.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dpDtCriacao.Location = New System.Drawing.Point(472, 6)
        Me.dpDtCriacao.Name = "dpDtCriacao"
        Me.dpDtCriacao.Size = New System.Drawing.Size(88, 20)
        Me.dpDtCriacao.TabIndex = 4
        '
        'txIDSinistro
        '
        Me.txIDSinistro.Location = New System.Drawing.Point(56, 6)
        Me.txIDSinistro.MaxLength = 10
        Me.txIDSinistro.Name = "txIDSinistro"
        Me.txIDSinistro.Size = New System.Drawing.Size(128, 20)
        Me.txIDSinistro.TabIndex = 0
        Me.txIDSinistro.Text = ""
        '
        'lcodigo
        '
        Me.lcodigo.Location = New System.Drawing.Point(8, 8)
        Me.lcodigo.Name = "lcodigo"
        Me.lcodigo.Size = New System.Drawing.Size(48, 16)
        Me.lcodigo.TabIndex = 25
        Me.lcodigo.Text = "Sinistro"
        '
        'tcTabulador
        '
        Me.tcTabulador.Controls.Add(Me.TabPage1)
        Me.tcTabulador.Controls.Add(Me.TabPage2)
        Me.tcTabulador.Controls.Add(Me.TabPage4)
        Me.tcTabulador.Controls.Add(Me.TabPage7)
        Me.tcTabulador.Location = New System.Drawing.Point(8, 72)
        Me.tcTabulador.Name = "tcTabulador"
        Me.tcTabulador.SelectedIndex = 0
        Me.tcTabulador.Size = New System.Drawing.Size(560, 174)
        Me.tcTabulador.TabIndex = 6
        '
        'TabPage1
        '
        Me.TabPage1.ContextMenu = Me.ContextMenu1
        Me.TabPage1.Controls.Add(Me.lbTotalComissoes)
        Me.TabPage1.Controls.Add(Me.GroupBox7)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.chPrestacao)
        Me.TabPage1.Controls.Add(Me.cbTipoSinistro)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(552, 148)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Valores"
        '
        'lbTotalComissoes
        '
        Me.lbTotalComissoes.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbTotalComissoes.Location = New System.Drawing.Point(376, 126)
        Me.lbTotalComissoes.Name = "lbTotalComissoes"
        Me.lbTotalComissoes.pFormato = "N"
        Me.lbTotalComissoes.Size = New System.Drawing.Size(160, 16)
        Me.lbTotalComissoes.TabIndex = 42
        Me.lbTotalComissoes.Text = "0,00"
        Me.lbTotalComissoes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txPremioTotal)
        Me.GroupBox7.Controls.Add(Me.txPremioComercial)
        Me.GroupBox7.Controls.Add(Me.Label1)
        Me.GroupBox7.Controls.Add(Me.txPremioSimples)
        Me.GroupBox7.Controls.Add(Me.Label3)
        Me.GroupBox7.Controls.Add(Me.Label5)
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox7.Location = New System.Drawing.Point(8, 38)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(264, 96)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Prémios"
        '
        'txPremioTotal
        '
        Me.txPremioTotal.Location = New System.Drawing.Point(96, 64)
        Me.txPremioTotal.MaxLength = 10
        Me.txPremioTotal.Name = "txPremioTotal"
        Me.txPremioTotal.pFormato = "N"
        Me.txPremioTotal.Size = New System.Drawing.Size(160, 20)
        Me.txPremioTotal.TabIndex = 20
        Me.txPremioTotal.Text = ""
        Me.txPremioTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txPremioComercial
        '
        Me.txPremioComercial.Location = New System.Drawing.Point(96, 40)
        Me.txPremioComercial.MaxLength = 10
        Me.txPremioComercial.Name = "txPremioComercial"
        Me.txPremioComercial.pFormato = "N"
        Me.txPremioComercial.Size = New System.Drawing.Size(160, 20)
        Me.txPremioComercial.TabIndex = 19
        Me.txPremioComercial.Text = ""
        Me.txPremioComercial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Total"
        '
        'txPremioSimples
        '
        Me.txPremioSimples.Location = New System.Drawing.Point(96, 16)
        Me.txPremioSimples.MaxLength = 10
        Me.txPremioSimples.Name = "txPremioSimples"
        Me.txPremioSimples.pFormato = "N"
        Me.txPremioSimples.Size = New System.Drawing.Size(160, 20)
        Me.txPremioSimples.TabIndex = 17
        Me.txPremioSimples.Text = ""
        Me.txPremioSimples.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 16)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Simples"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Comercial"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txComissaoCorretagem)
        Me.GroupBox1.Controls.Add(Me.txComissaoCobranca)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txComissaoAngariacao)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(280, 38)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(264, 96)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Comissões"
        '
        'txComissaoCorretagem
        '
        Me.txComissaoCorretagem.Location = New System.Drawing.Point(96, 64)
        Me.txComissaoCorretagem.MaxLength = 10
        Me.txComissaoCorretagem.Name = "txComissaoCorretagem"
        Me.txComissaoCorretagem.pFormato = "N"
        Me.txComissaoCorretagem.Size = New System.Drawing.Size(160, 20)
        Me.txComissaoCorretagem.TabIndex = 20
        Me.txComissaoCorretagem.Text = ""
        Me.txComissaoCorretagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txComissaoCobranca
        '
        Me.txComissaoCobranca.Location = New System.Drawing.Point(96, 40)
        Me.txComissaoCobranca.MaxLength = 10
        Me.txComissaoCobranca.Name = "txComissaoCobranca"
        Me.txComissaoCobranca.pFormato = "N"
        Me.txComissaoCobranca.Size = New System.Drawing.Size(160, 20)
        Me.txComissaoCobranca.TabIndex = 19
        Me.txComissaoCobranca.Text = ""
        Me.txComissaoCobranca.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Corretagem"
        '
        'txComissaoAngariacao
        '
        Me.txComissaoAngariacao.Location = New System.Drawing.Point(96, 16)
        Me.txComissaoAngariacao.MaxLength = 10
        Me.txComissaoAngariacao.Name = "txComissaoAngariacao"
        Me.txComissaoAngariacao.pFormato = "N"
        Me.txComissaoAngariacao.Size = New System.Drawing.Size(160, 20)
        Me.txComissaoAngariacao.TabIndex = 17
        Me.txComissaoAngariacao.Text = ""
        Me.txComissaoAngariacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 16)
        Me.Label18.TabIndex = 15
        Me.Label18.Text = "Angariação"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(8, 40)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 16)
        Me.Label19.TabIndex = 14
        Me.Label19.Text = "Cobrança"
        '
        'chPrestacao
        '
        Me.chPrestacao.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chPrestacao.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chPrestacao.Location = New System.Drawing.Point(312, 13)
        Me.chPrestacao.Name = "chPrestacao"
        Me.chPrestacao.Size = New System.Drawing.Size(224, 16)
        Me.chPrestacao.TabIndex = 3
        Me.chPrestacao.Text = "Incluir na próxima prestação de contas"
        '
        'cbTipoSinistro
        '
        Me.cbTipoSinistro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoSinistro.Location = New System.Drawing.Point(80, 11)
        Me.cbTipoSinistro.MaxLength = 255
        Me.cbTipoSinistro.Name = "cbTipoSinistro"
        Me.cbTipoSinistro.pLigacao = Nothing
        Me.cbTipoSinistro.pMostraSoCampo2 = False
        Me.cbTipoSinistro.pPodeSerNulo = False
        Me.cbTipoSinistro.pSelectSQL = " "
        Me.cbTipoSinistro.pTamanhoCampo = 4
        Me.cbTipoSinistro.pValorInicialCampo1 = Nothing
        Me.cbTipoSinistro.pValorInicialCampo2 = Nothing
        Me.cbTipoSinistro.pWhereSQL = ""
        Me.cbTipoSinistro.Size = New System.Drawing.Size(192, 21)
        Me.cbTipoSinistro.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "T.Sinistro"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txCodBarras)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Controls.Add(Me.btListaParticipacoes)
        Me.TabPage2.Controls.Add(Me.btFichaParticipacao)
        Me.TabPage2.Controls.Add(Me.txIDParticipacao)
        Me.TabPage2.Controls.Add(Me.Label22)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.cbMotivoSinistro)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.GroupBox8)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(552, 148)
        Me.TabPage2.TabIndex = 3
        Me.TabPage2.Text = "Datas e outros"
        '
        'txCodBarras
        '
        Me.txCodBarras.Location = New System.Drawing.Point(432, 16)
        Me.txCodBarras.MaxLength = 25
        Me.txCodBarras.Name = "txCodBarras"
        Me.txCodBarras.TabIndex = 3
        Me.txCodBarras.Text = ""
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(360, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(64, 23)
        Me.Label21.TabIndex = 49
        Me.Label21.Text = "Cód.barras"
        '
        'btListaParticipacoes
        '
        Me.btListaParticipacoes.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btListaParticipacoes.Image = CType(resources.GetObject("btListaParticipacoes.Image"), System.Drawing.Image)
        Me.btListaParticipacoes.Location = New System.Drawing.Point(508, 64)
        Me.btListaParticipacoes.Name = "btListaParticipacoes"
        Me.btListaParticipacoes.Size = New System.Drawing.Size(23, 23)
        Me.btListaParticipacoes.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btListaParticipacoes, "Lista de participações")
        '
        'btFichaParticipacao
        '
        Me.btFichaParticipacao.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btFichaParticipacao.Image = CType(resources.GetObject("btFichaParticipacao.Image"), System.Drawing.Image)
        Me.btFichaParticipacao.Location = New System.Drawing.Point(480, 64)
        Me.btFichaParticipacao.Name = "btFichaParticipacao"
        Me.btFichaParticipacao.Size = New System.Drawing.Size(23, 23)
        Me.btFichaParticipacao.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btFichaParticipacao, "Ver ficha da participação")
        '
        'txIDParticipacao
        '
        Me.txIDParticipacao.Location = New System.Drawing.Point(432, 40)
        Me.txIDParticipacao.MaxLength = 10
        Me.txIDParticipacao.Name = "txIDParticipacao"
        Me.txIDParticipacao.TabIndex = 4
        Me.txIDParticipacao.Text = ""
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(360, 40)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(72, 23)
        Me.Label22.TabIndex = 45
        Me.Label22.Text = "Participação"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txDtLimitePagamento)
        Me.GroupBox2.Controls.Add(Me.txDtFimPeriodo)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.txDtInicioPeriodo)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(8, 46)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(168, 96)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Inicio e fim do periodo"
        '
        'txDtLimitePagamento
        '
        Me.txDtLimitePagamento.Location = New System.Drawing.Point(96, 64)
        Me.txDtLimitePagamento.MaxLength = 10
        Me.txDtLimitePagamento.Name = "txDtLimitePagamento"
        Me.txDtLimitePagamento.Size = New System.Drawing.Size(64, 20)
        Me.txDtLimitePagamento.TabIndex = 21
        Me.txDtLimitePagamento.Text = ""
        '
        'txDtFimPeriodo
        '
        Me.txDtFimPeriodo.Location = New System.Drawing.Point(96, 40)
        Me.txDtFimPeriodo.MaxLength = 10
        Me.txDtFimPeriodo.Name = "txDtFimPeriodo"
        Me.txDtFimPeriodo.Size = New System.Drawing.Size(64, 20)
        Me.txDtFimPeriodo.TabIndex = 20
        Me.txDtFimPeriodo.Text = ""
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 64)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 16)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "Dt.Limite pag."
        '
        'txDtInicioPeriodo
        '
        Me.txDtInicioPeriodo.Location = New System.Drawing.Point(96, 16)
        Me.txDtInicioPeriodo.MaxLength = 10
        Me.txDtInicioPeriodo.Name = "txDtInicioPeriodo"
        Me.txDtInicioPeriodo.Size = New System.Drawing.Size(64, 20)
        Me.txDtInicioPeriodo.TabIndex = 17
        Me.txDtInicioPeriodo.Text = ""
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
        Me.Label13.Text = "Dt.Fim"
        '
        'cbMotivoSinistro
        '
        Me.cbMotivoSinistro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMotivoSinistro.Location = New System.Drawing.Point(96, 16)
        Me.cbMotivoSinistro.MaxLength = 255
        Me.cbMotivoSinistro.Name = "cbMotivoSinistro"
        Me.cbMotivoSinistro.pLigacao = Nothing
        Me.cbMotivoSinistro.pMostraSoCampo2 = False
        Me.cbMotivoSinistro.pPodeSerNulo = False
        Me.cbMotivoSinistro.pSelectSQL = " "
        Me.cbMotivoSinistro.pTamanhoCampo = 4
        Me.cbMotivoSinistro.pValorInicialCampo1 = Nothing
        Me.cbMotivoSinistro.pValorInicialCampo2 = Nothing
        Me.cbMotivoSinistro.pWhereSQL = ""
        Me.cbMotivoSinistro.Size = New System.Drawing.Size(248, 21)
        Me.cbMotivoSinistro.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 16)
        Me.Label10.TabIndex = 43
        Me.Label10.Text = "Motivo"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.txDtLivre3)
        Me.GroupBox8.Controls.Add(Me.txDtLivre2)
        Me.GroupBox8.Controls.Add(Me.Label20)
        Me.GroupBox8.Controls.Add(Me.txDtLivre1)
        Me.GroupBox8.Controls.Add(Me.Label26)
        Me.GroupBox8.Controls.Add(Me.Label27)
        Me.GroupBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox8.Location = New System.Drawing.Point(184, 46)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(168, 96)
        Me.GroupBox8.TabIndex = 2
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Datas livres"
        '
        'txDtLivre3
        '
        Me.txDtLivre3.Location = New System.Drawing.Point(96, 64)
        Me.txDtLivre3.MaxLength = 10
        Me.txDtLivre3.Name = "txDtLivre3"
        Me.txDtLivre3.Size = New System.Drawing.Size(64, 20)
        Me.txDtLivre3.TabIndex = 21
        Me.txDtLivre3.Text = ""
        '
        'txDtLivre2
        '
        Me.txDtLivre2.Location = New System.Drawing.Point(96, 40)
        Me.txDtLivre2.MaxLength = 10
        Me.txDtLivre2.Name = "txDtLivre2"
        Me.txDtLivre2.Size = New System.Drawing.Size(64, 20)
        Me.txDtLivre2.TabIndex = 20
        Me.txDtLivre2.Text = ""
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 64)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(80, 16)
        Me.Label20.TabIndex = 18
        Me.Label20.Text = "Dt.Livre 3"
        '
        'txDtLivre1
        '
        Me.txDtLivre1.Location = New System.Drawing.Point(96, 16)
        Me.txDtLivre1.MaxLength = 10
        Me.txDtLivre1.Name = "txDtLivre1"
        Me.txDtLivre1.Size = New System.Drawing.Size(64, 20)
        Me.txDtLivre1.TabIndex = 17
        Me.txDtLivre1.Text = ""
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(8, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(80, 16)
        Me.Label26.TabIndex = 15
        Me.Label26.Text = "Dt.Livre 1"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(8, 40)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, 16)
        Me.Label27.TabIndex = 14
        Me.Label27.Text = "Dt.Livre 2"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.chDirecto)
        Me.TabPage4.Controls.Add(Me.cbColaborador)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(552, 148)
        Me.TabPage4.TabIndex = 5
        Me.TabPage4.Text = "Observações"
        '
        'chDirecto
        '
        Me.chDirecto.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chDirecto.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chDirecto.Location = New System.Drawing.Point(432, 112)
        Me.chDirecto.Name = "chDirecto"
        Me.chDirecto.TabIndex = 44
        Me.chDirecto.Text = "Recibo directo?"
        '
        'cbColaborador
        '
        Me.cbColaborador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColaborador.Location = New System.Drawing.Point(88, 112)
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
        Me.cbColaborador.Size = New System.Drawing.Size(288, 21)
        Me.cbColaborador.TabIndex = 42
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "Colaborador"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txObservacoes)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(264, 96)
        Me.GroupBox4.TabIndex = 1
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
        Me.txObservacoes.TabIndex = 3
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
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.gdDocumentos)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(552, 148)
        Me.TabPage7.TabIndex = 8
        Me.TabPage7.Text = "Documentos"
        '
        'gdDocumentos
        '
        Me.gdDocumentos.Location = New System.Drawing.Point(8, 8)
        Me.gdDocumentos.Name = "gdDocumentos"
        Me.gdDocumentos.Size = New System.Drawing.Size(536, 134)
        Me.gdDocumentos.TabIndex = 0
        '
        'btAjuda
        '
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(412, 252)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 32
        Me.btAjuda.Text = "A&juda"
        '
        'btActualizar
        '
        Me.btActualizar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btActualizar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btActualizar.Location = New System.Drawing.Point(332, 252)
        Me.btActualizar.Name = "btActualizar"
        Me.btActualizar.TabIndex = 29
        Me.btActualizar.Text = "&Actualizar"
        '
        'btNovo
        '
        Me.btNovo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btNovo.Location = New System.Drawing.Point(252, 252)
        Me.btNovo.Name = "btNovo"
        Me.btNovo.TabIndex = 28
        Me.btNovo.Text = "&Novo"
        '
        'btFechar
        '
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(492, 252)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 33
        Me.btFechar.Text = "&Fechar"
        '
        'btConfirmar
        '
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(172, 252)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 27
        Me.btConfirmar.Text = "&Confirmar"
        '
        'cbCompanhia
        '
        Me.cbCompanhia.Location = New System.Drawing.Point(248, 6)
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
        Me.cbCompanhia.Size = New System.Drawing.Size(144, 21)
        Me.cbCompanhia.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(184, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Companhia"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 16)
        Me.Label11.TabIndex = 37
        Me.Label11.Text = "Ramo"
        '
        'cbRamo
        '
        Me.cbRamo.Location = New System.Drawing.Point(56, 32)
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
        Me.cbRamo.Size = New System.Drawing.Size(128, 21)
        Me.cbRamo.TabIndex = 2
        '
        'btDevolver
        '
        Me.btDevolver.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btDevolver.Location = New System.Drawing.Point(484, 32)
        Me.btDevolver.Name = "btDevolver"
        Me.btDevolver.TabIndex = 5
        Me.btDevolver.Text = "&Devolver"
        '
        'lbArquivado
        '
        Me.lbArquivado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbArquivado.ForeColor = System.Drawing.Color.Red
        Me.lbArquivado.Location = New System.Drawing.Point(8, 256)
        Me.lbArquivado.Name = "lbArquivado"
        Me.lbArquivado.Size = New System.Drawing.Size(72, 16)
        Me.lbArquivado.TabIndex = 38
        Me.lbArquivado.Text = "Arquivado"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(184, 32)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(48, 16)
        Me.Label23.TabIndex = 40
        Me.Label23.Text = "Apólice"
        '
        'lbTomador
        '
        Me.lbTomador.Location = New System.Drawing.Point(64, 56)
        Me.lbTomador.Name = "lbTomador"
        Me.lbTomador.Size = New System.Drawing.Size(496, 16)
        Me.lbTomador.TabIndex = 41
        '
        'btCobrar
        '
        Me.btCobrar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCobrar.Location = New System.Drawing.Point(406, 32)
        Me.btCobrar.Name = "btCobrar"
        Me.btCobrar.TabIndex = 4
        Me.btCobrar.Text = "&Cobrar"
        '
        'txIDApolice
        '
        Me.txIDApolice.Location = New System.Drawing.Point(248, 32)
        Me.txIDApolice.MaxLength = 10
        Me.txIDApolice.Name = "txIDApolice"
        Me.txIDApolice.Size = New System.Drawing.Size(144, 20)
        Me.txIDApolice.TabIndex = 3
        Me.txIDApolice.Text = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.TabIndex = 42
        Me.Label9.Text = "Tomador:"
        '
        'FichaSinistro
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(574, 280)
        Me.ContextMenu = Me.ContextMenu1
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txIDApolice)
        Me.Controls.Add(Me.btCobrar)
        Me.Controls.Add(Me.lbArquivado)
        Me.Controls.Add(Me.lbTomador)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.btDevolver)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cbRamo)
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
        Me.Controls.Add(Me.txIDSinistro)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FichaSinistro"
        Me.Text = "Recibo sinistro"
        Me.tcTabulador.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
