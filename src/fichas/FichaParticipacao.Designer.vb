Namespace fichas
Partial Class FichaParticipacao
    Inherits seguros.Quaritix.QuaritixForm

#Region " Código gerado pelo Windows Form Designer "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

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
    Friend WithEvents txCampo3 As System.Windows.Forms.TextBox
    Friend WithEvents txCampo2 As System.Windows.Forms.TextBox
    Friend WithEvents txCampo1 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbColaborador As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbTomador As System.Windows.Forms.Label
    Friend WithEvents txIDApolice As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txIDParticipacao As System.Windows.Forms.TextBox
    Friend WithEvents cbTipoParticipacao As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents gdDocumentos As seguros.recursos.grelhaDocumentos
    Friend WithEvents txProcesso As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cbMotivoParticipacao As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents txDtLivre3 As System.Windows.Forms.TextBox
    Friend WithEvents txDtLivre2 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txDtLivre1 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txDtParticipacao As System.Windows.Forms.TextBox
    Friend WithEvents txDtSinistro As System.Windows.Forms.TextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents dgSinistrados As seguros.recursos.grelhaSinistrados

    'O Windows Form Designer necessita do seguinte procedimento
    'Pode modificá-lo utilizando o Windows Form Designer.  
    'Não o modifique utilizando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dpDtCriacao = New System.Windows.Forms.DateTimePicker()
        Me.txIDParticipacao = New System.Windows.Forms.TextBox()
        Me.lcodigo = New System.Windows.Forms.Label()
        Me.tcTabulador = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txDtParticipacao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txDtSinistro = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.txDtLivre3 = New System.Windows.Forms.TextBox()
        Me.txDtLivre2 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txDtLivre1 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txProcesso = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cbMotivoParticipacao = New seguros.Quaritix.QuaritixComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cbTipoParticipacao = New seguros.Quaritix.QuaritixComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.cbColaborador = New seguros.Quaritix.QuaritixComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txObservacoes = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txCampo3 = New System.Windows.Forms.TextBox()
        Me.txCampo2 = New System.Windows.Forms.TextBox()
        Me.txCampo1 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgSinistrados = New seguros.recursos.grelhaSinistrados()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.gdDocumentos = New seguros.recursos.grelhaDocumentos()
        Me.btAjuda = New System.Windows.Forms.Button()
        Me.btActualizar = New System.Windows.Forms.Button()
        Me.btNovo = New System.Windows.Forms.Button()
        Me.btFechar = New System.Windows.Forms.Button()
        Me.btConfirmar = New System.Windows.Forms.Button()
        Me.cbCompanhia = New seguros.Quaritix.QuaritixComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbRamo = New seguros.Quaritix.QuaritixComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lbTomador = New System.Windows.Forms.Label()
        Me.txIDApolice = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tcTabulador.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgSinistrados, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.dpDtCriacao.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpDtCriacao.Location = New System.Drawing.Point(472, 6)
        Me.dpDtCriacao.Name = "dpDtCriacao"
        Me.dpDtCriacao.Size = New System.Drawing.Size(88, 20)
        Me.dpDtCriacao.TabIndex = 4
        '
        'txIDParticipacao
        '
        Me.txIDParticipacao.Location = New System.Drawing.Point(80, 6)
        Me.txIDParticipacao.MaxLength = 10
        Me.txIDParticipacao.Name = "txIDParticipacao"
        Me.txIDParticipacao.Size = New System.Drawing.Size(120, 20)
        Me.txIDParticipacao.TabIndex = 0
        Me.txIDParticipacao.Text = ""
        '
        'lcodigo
        '
        Me.lcodigo.Location = New System.Drawing.Point(8, 8)
        Me.lcodigo.Name = "lcodigo"
        Me.lcodigo.Size = New System.Drawing.Size(72, 16)
        Me.lcodigo.TabIndex = 25
        Me.lcodigo.Text = "Participação"
        '
        'tcTabulador
        '
        Me.tcTabulador.Controls.Add(Me.TabPage1)
        Me.tcTabulador.Controls.Add(Me.TabPage4)
        Me.tcTabulador.Controls.Add(Me.TabPage2)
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
        Me.TabPage1.Controls.Add(Me.txDtParticipacao)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.txDtSinistro)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.GroupBox8)
        Me.TabPage1.Controls.Add(Me.txProcesso)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.cbMotivoParticipacao)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.cbTipoParticipacao)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(552, 148)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Participação"
        '
        'txDtParticipacao
        '
        Me.txDtParticipacao.Location = New System.Drawing.Point(112, 112)
        Me.txDtParticipacao.MaxLength = 19
        Me.txDtParticipacao.Name = "txDtParticipacao"
        Me.txDtParticipacao.Size = New System.Drawing.Size(112, 20)
        Me.txDtParticipacao.TabIndex = 4
        Me.txDtParticipacao.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Dt.Participação"
        '
        'txDtSinistro
        '
        Me.txDtSinistro.Location = New System.Drawing.Point(112, 88)
        Me.txDtSinistro.MaxLength = 19
        Me.txDtSinistro.Name = "txDtSinistro"
        Me.txDtSinistro.Size = New System.Drawing.Size(112, 20)
        Me.txDtSinistro.TabIndex = 3
        Me.txDtSinistro.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Dt.Sinistro"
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
        Me.GroupBox8.Location = New System.Drawing.Point(368, 8)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(168, 96)
        Me.GroupBox8.TabIndex = 5
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Datas livres"
        '
        'txDtLivre3
        '
        Me.txDtLivre3.Location = New System.Drawing.Point(96, 64)
        Me.txDtLivre3.MaxLength = 10
        Me.txDtLivre3.Name = "txDtLivre3"
        Me.txDtLivre3.Size = New System.Drawing.Size(64, 20)
        Me.txDtLivre3.TabIndex = 2
        Me.txDtLivre3.Text = ""
        '
        'txDtLivre2
        '
        Me.txDtLivre2.Location = New System.Drawing.Point(96, 40)
        Me.txDtLivre2.MaxLength = 10
        Me.txDtLivre2.Name = "txDtLivre2"
        Me.txDtLivre2.Size = New System.Drawing.Size(64, 20)
        Me.txDtLivre2.TabIndex = 1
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
        Me.txDtLivre1.TabIndex = 0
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
        'txProcesso
        '
        Me.txProcesso.Location = New System.Drawing.Point(112, 64)
        Me.txProcesso.MaxLength = 50
        Me.txProcesso.Name = "txProcesso"
        Me.txProcesso.Size = New System.Drawing.Size(112, 20)
        Me.txProcesso.TabIndex = 2
        Me.txProcesso.Text = ""
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(16, 64)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(72, 23)
        Me.Label21.TabIndex = 49
        Me.Label21.Text = "Processo"
        '
        'cbMotivoParticipacao
        '
        Me.cbMotivoParticipacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMotivoParticipacao.Location = New System.Drawing.Point(112, 40)
        Me.cbMotivoParticipacao.MaxLength = 255
        Me.cbMotivoParticipacao.Name = "cbMotivoParticipacao"
        Me.cbMotivoParticipacao.pLigacao = Nothing
        Me.cbMotivoParticipacao.pMostraSoCampo2 = False
        Me.cbMotivoParticipacao.pPodeSerNulo = False
        Me.cbMotivoParticipacao.pSelectSQL = " "
        Me.cbMotivoParticipacao.pTamanhoCampo = 4
        Me.cbMotivoParticipacao.pValorInicialCampo1 = Nothing
        Me.cbMotivoParticipacao.pValorInicialCampo2 = Nothing
        Me.cbMotivoParticipacao.pWhereSQL = ""
        Me.cbMotivoParticipacao.Size = New System.Drawing.Size(234, 21)
        Me.cbMotivoParticipacao.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(16, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 16)
        Me.Label10.TabIndex = 48
        Me.Label10.Text = "Motivo"
        '
        'cbTipoParticipacao
        '
        Me.cbTipoParticipacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoParticipacao.Location = New System.Drawing.Point(112, 16)
        Me.cbTipoParticipacao.MaxLength = 255
        Me.cbTipoParticipacao.Name = "cbTipoParticipacao"
        Me.cbTipoParticipacao.pLigacao = Nothing
        Me.cbTipoParticipacao.pMostraSoCampo2 = False
        Me.cbTipoParticipacao.pPodeSerNulo = False
        Me.cbTipoParticipacao.pSelectSQL = " "
        Me.cbTipoParticipacao.pTamanhoCampo = 4
        Me.cbTipoParticipacao.pValorInicialCampo1 = Nothing
        Me.cbTipoParticipacao.pValorInicialCampo2 = Nothing
        Me.cbTipoParticipacao.pWhereSQL = ""
        Me.cbTipoParticipacao.Size = New System.Drawing.Size(234, 21)
        Me.cbTipoParticipacao.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "T.Participacao"
        '
        'TabPage4
        '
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
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgSinistrados)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(552, 148)
        Me.TabPage2.TabIndex = 9
        Me.TabPage2.Text = "Sinistrados"
        '
        'dgSinistrados
        '
        Me.dgSinistrados.CaptionVisible = False
        Me.dgSinistrados.DataMember = ""
        Me.dgSinistrados.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSinistrados.Location = New System.Drawing.Point(8, 7)
        Me.dgSinistrados.Name = "dgSinistrados"
        Me.dgSinistrados.Size = New System.Drawing.Size(536, 134)
        Me.dgSinistrados.TabIndex = 0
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
        Me.cbCompanhia.Location = New System.Drawing.Point(272, 6)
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
        Me.cbCompanhia.Size = New System.Drawing.Size(128, 21)
        Me.cbCompanhia.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(208, 8)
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
        Me.cbRamo.Location = New System.Drawing.Point(80, 32)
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
        Me.cbRamo.Size = New System.Drawing.Size(120, 21)
        Me.cbRamo.TabIndex = 2
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(208, 32)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(48, 16)
        Me.Label23.TabIndex = 40
        Me.Label23.Text = "Apólice"
        '
        'lbTomador
        '
        Me.lbTomador.Location = New System.Drawing.Point(64, 56)
        Me.lbTomador.Name = "lbTomador"
        Me.lbTomador.Size = New System.Drawing.Size(504, 16)
        Me.lbTomador.TabIndex = 41
        '
        'txIDApolice
        '
        Me.txIDApolice.Location = New System.Drawing.Point(272, 32)
        Me.txIDApolice.MaxLength = 10
        Me.txIDApolice.Name = "txIDApolice"
        Me.txIDApolice.Size = New System.Drawing.Size(128, 20)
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
        'FichaParticipacao
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(574, 280)
        Me.ContextMenu = Me.ContextMenu1
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txIDApolice)
        Me.Controls.Add(Me.lbTomador)
        Me.Controls.Add(Me.Label23)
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
        Me.Controls.Add(Me.txIDParticipacao)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FichaParticipacao"
        Me.Text = "Participação"
        Me.tcTabulador.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgSinistrados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        Me.ResumeLayout(False)

End Sub

#End Region

End Class
End Namespace
