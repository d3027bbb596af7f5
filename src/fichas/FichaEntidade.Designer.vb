Namespace fichas

Partial Class FichaEntidade
    Inherits seguros.Quaritix.QuaritixForm

#Region "Windows Form Designer generated code"

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dpDtCriacao As System.Windows.Forms.DateTimePicker
    Friend WithEvents txIDEntidade As System.Windows.Forms.TextBox
    Friend WithEvents tcTabulador As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txMail As System.Windows.Forms.TextBox
    Friend WithEvents txWww As System.Windows.Forms.TextBox
    Friend WithEvents txFax As System.Windows.Forms.TextBox
    Friend WithEvents txTelemovel As System.Windows.Forms.TextBox
    Friend WithEvents txTelefone As System.Windows.Forms.TextBox
    Friend WithEvents txCodPostal As System.Windows.Forms.TextBox
    Friend WithEvents txLocalidade As System.Windows.Forms.TextBox
    Friend WithEvents txMorada As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txPColectiva As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txCampo3 As System.Windows.Forms.TextBox
    Friend WithEvents txCampo2 As System.Windows.Forms.TextBox
    Friend WithEvents txCampo1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txObservacoes As System.Windows.Forms.TextBox
    Friend WithEvents btAjuda As System.Windows.Forms.Button
    Friend WithEvents btActualizar As System.Windows.Forms.Button
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents btNovo As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents btConfirmar As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txCae As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cbTipoEntidade As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txBi As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txLocalBi As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents txCartaCiclo As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txCartaAuto As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cbActividade As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents chBIVitalicio As System.Windows.Forms.CheckBox
    Friend WithEvents txCatA As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txCatB As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txCatC As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txCatD As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txCatE As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TxDtCartaCiclo As System.Windows.Forms.TextBox
    Friend WithEvents txDtValidadeBi As System.Windows.Forms.TextBox
    Friend WithEvents txDtBi As System.Windows.Forms.TextBox
    Friend WithEvents txDtNascimento As System.Windows.Forms.TextBox
    Friend WithEvents txNome As System.Windows.Forms.TextBox
    Friend WithEvents lcodigo As System.Windows.Forms.Label
    Friend WithEvents dgContactos As seguros.recursos.grelhaContactos
    Friend WithEvents gdDocumentos As seguros.recursos.grelhaDocumentos
    Friend WithEvents btMaximo As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btVazio As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FichaEntidade))
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dpDtCriacao = New System.Windows.Forms.DateTimePicker()
        Me.txNome = New System.Windows.Forms.TextBox()
        Me.txIDEntidade = New System.Windows.Forms.TextBox()
        Me.lcodigo = New System.Windows.Forms.Label()
        Me.tcTabulador = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txMail = New System.Windows.Forms.TextBox()
        Me.txWww = New System.Windows.Forms.TextBox()
        Me.txFax = New System.Windows.Forms.TextBox()
        Me.txTelemovel = New System.Windows.Forms.TextBox()
        Me.txTelefone = New System.Windows.Forms.TextBox()
        Me.txCodPostal = New System.Windows.Forms.TextBox()
        Me.txLocalidade = New System.Windows.Forms.TextBox()
        Me.txMorada = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txDtNascimento = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txDtBi = New System.Windows.Forms.TextBox()
        Me.txDtValidadeBi = New System.Windows.Forms.TextBox()
        Me.chBIVitalicio = New System.Windows.Forms.CheckBox()
        Me.txLocalBi = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txBi = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cbActividade = New seguros.Quaritix.QuaritixComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cbTipoEntidade = New seguros.Quaritix.QuaritixComboBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txCae = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txContribuinte = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txPColectiva = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txCampo3 = New System.Windows.Forms.TextBox()
        Me.txCampo2 = New System.Windows.Forms.TextBox()
        Me.txCampo1 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txObservacoes = New System.Windows.Forms.TextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txCatE = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txCatD = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txCatC = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txCatB = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txCatA = New System.Windows.Forms.TextBox()
        Me.txCartaAuto = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TxDtCartaCiclo = New System.Windows.Forms.TextBox()
        Me.txCartaCiclo = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgContactos = New seguros.recursos.grelhaContactos()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.gdDocumentos = New seguros.recursos.grelhaDocumentos()
        Me.btAjuda = New System.Windows.Forms.Button()
        Me.btActualizar = New System.Windows.Forms.Button()
        Me.btNovo = New System.Windows.Forms.Button()
        Me.btFechar = New System.Windows.Forms.Button()
        Me.btConfirmar = New System.Windows.Forms.Button()
        Me.btMaximo = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btVazio = New System.Windows.Forms.Button()
        Me.tcTabulador.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgContactos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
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
        Me.Label4.Location = New System.Drawing.Point(408, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Dt.Criação"
        '
        'dpDtCriacao
        '
        Me.dpDtCriacao.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dpDtCriacao.Location = New System.Drawing.Point(472, 8)
        Me.dpDtCriacao.Name = "dpDtCriacao"
        Me.dpDtCriacao.Size = New System.Drawing.Size(88, 20)
        Me.dpDtCriacao.TabIndex = 4
        '
        'txNome
        '
        Me.txNome.Location = New System.Drawing.Point(184, 8)
        Me.txNome.MaxLength = 100
        Me.txNome.Name = "txNome"
        Me.txNome.Size = New System.Drawing.Size(216, 20)
        Me.txNome.TabIndex = 3
        Me.txNome.Text = ""
        '
        'txIDEntidade
        '
        Me.txIDEntidade.Location = New System.Drawing.Point(80, 8)
        Me.txIDEntidade.MaxLength = 10
        Me.txIDEntidade.Name = "txIDEntidade"
        Me.txIDEntidade.Size = New System.Drawing.Size(56, 20)
        Me.txIDEntidade.TabIndex = 0
        Me.txIDEntidade.Text = ""
        '
        'lcodigo
        '
        Me.lcodigo.Location = New System.Drawing.Point(8, 10)
        Me.lcodigo.Name = "lcodigo"
        Me.lcodigo.Size = New System.Drawing.Size(64, 16)
        Me.lcodigo.TabIndex = 25
        Me.lcodigo.Text = "Tom./Seg."
        '
        'tcTabulador
        '
        Me.tcTabulador.Controls.Add(Me.TabPage1)
        Me.tcTabulador.Controls.Add(Me.TabPage4)
        Me.tcTabulador.Controls.Add(Me.TabPage3)
        Me.tcTabulador.Controls.Add(Me.TabPage5)
        Me.tcTabulador.Controls.Add(Me.TabPage2)
        Me.tcTabulador.Controls.Add(Me.TabPage6)
        Me.tcTabulador.Location = New System.Drawing.Point(8, 40)
        Me.tcTabulador.Name = "tcTabulador"
        Me.tcTabulador.SelectedIndex = 0
        Me.tcTabulador.Size = New System.Drawing.Size(560, 192)
        Me.tcTabulador.TabIndex = 5
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txMail)
        Me.TabPage1.Controls.Add(Me.txWww)
        Me.TabPage1.Controls.Add(Me.txFax)
        Me.TabPage1.Controls.Add(Me.txTelemovel)
        Me.TabPage1.Controls.Add(Me.txTelefone)
        Me.TabPage1.Controls.Add(Me.txCodPostal)
        Me.TabPage1.Controls.Add(Me.txLocalidade)
        Me.TabPage1.Controls.Add(Me.txMorada)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(552, 166)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Morada e contactos"
        '
        'txMail
        '
        Me.txMail.Location = New System.Drawing.Point(80, 136)
        Me.txMail.MaxLength = 100
        Me.txMail.Name = "txMail"
        Me.txMail.Size = New System.Drawing.Size(456, 20)
        Me.txMail.TabIndex = 7
        Me.txMail.Text = ""
        '
        'txWww
        '
        Me.txWww.Location = New System.Drawing.Point(80, 112)
        Me.txWww.MaxLength = 100
        Me.txWww.Name = "txWww"
        Me.txWww.Size = New System.Drawing.Size(456, 20)
        Me.txWww.TabIndex = 6
        Me.txWww.Text = ""
        '
        'txFax
        '
        Me.txFax.Location = New System.Drawing.Point(424, 88)
        Me.txFax.MaxLength = 20
        Me.txFax.Name = "txFax"
        Me.txFax.Size = New System.Drawing.Size(112, 20)
        Me.txFax.TabIndex = 5
        Me.txFax.Text = ""
        '
        'txTelemovel
        '
        Me.txTelemovel.Location = New System.Drawing.Point(256, 88)
        Me.txTelemovel.MaxLength = 20
        Me.txTelemovel.Name = "txTelemovel"
        Me.txTelemovel.Size = New System.Drawing.Size(112, 20)
        Me.txTelemovel.TabIndex = 4
        Me.txTelemovel.Text = ""
        '
        'txTelefone
        '
        Me.txTelefone.Location = New System.Drawing.Point(80, 88)
        Me.txTelefone.MaxLength = 20
        Me.txTelefone.Name = "txTelefone"
        Me.txTelefone.Size = New System.Drawing.Size(112, 20)
        Me.txTelefone.TabIndex = 3
        Me.txTelefone.Text = ""
        '
        'txCodPostal
        '
        Me.txCodPostal.Location = New System.Drawing.Point(80, 64)
        Me.txCodPostal.MaxLength = 50
        Me.txCodPostal.Name = "txCodPostal"
        Me.txCodPostal.Size = New System.Drawing.Size(456, 20)
        Me.txCodPostal.TabIndex = 2
        Me.txCodPostal.Text = ""
        '
        'txLocalidade
        '
        Me.txLocalidade.Location = New System.Drawing.Point(80, 40)
        Me.txLocalidade.MaxLength = 50
        Me.txLocalidade.Name = "txLocalidade"
        Me.txLocalidade.Size = New System.Drawing.Size(456, 20)
        Me.txLocalidade.TabIndex = 1
        Me.txLocalidade.Text = ""
        '
        'txMorada
        '
        Me.txMorada.Location = New System.Drawing.Point(80, 16)
        Me.txMorada.MaxLength = 100
        Me.txMorada.Name = "txMorada"
        Me.txMorada.Size = New System.Drawing.Size(456, 20)
        Me.txMorada.TabIndex = 0
        Me.txMorada.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 136)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 23)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "e-mail"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 112)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 23)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "Internet"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(378, 90)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 16)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Fax"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(194, 90)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Telmóvel"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 88)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 23)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Telefone"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 23)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Cód.Postal"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 23)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Localidade"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 23)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Morada"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox6)
        Me.TabPage4.Controls.Add(Me.GroupBox5)
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(552, 166)
        Me.TabPage4.TabIndex = 4
        Me.TabPage4.Text = "Identificação"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txDtNascimento)
        Me.GroupBox6.Controls.Add(Me.Label23)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(8, 96)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(280, 64)
        Me.GroupBox6.TabIndex = 26
        Me.GroupBox6.TabStop = False
        '
        'txDtNascimento
        '
        Me.txDtNascimento.Location = New System.Drawing.Point(200, 24)
        Me.txDtNascimento.MaxLength = 10
        Me.txDtNascimento.Name = "txDtNascimento"
        Me.txDtNascimento.Size = New System.Drawing.Size(64, 20)
        Me.txDtNascimento.TabIndex = 36
        Me.txDtNascimento.Text = ""
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 26)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 16)
        Me.Label23.TabIndex = 25
        Me.Label23.Text = "Dt.Nascimento"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txDtBi)
        Me.GroupBox5.Controls.Add(Me.txDtValidadeBi)
        Me.GroupBox5.Controls.Add(Me.chBIVitalicio)
        Me.GroupBox5.Controls.Add(Me.txLocalBi)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.txBi)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox5.Location = New System.Drawing.Point(296, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(248, 152)
        Me.GroupBox5.TabIndex = 25
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Bilhete de Identidade"
        '
        'txDtBi
        '
        Me.txDtBi.Location = New System.Drawing.Point(168, 96)
        Me.txDtBi.MaxLength = 10
        Me.txDtBi.Name = "txDtBi"
        Me.txDtBi.Size = New System.Drawing.Size(64, 20)
        Me.txDtBi.TabIndex = 3
        Me.txDtBi.Text = ""
        '
        'txDtValidadeBi
        '
        Me.txDtValidadeBi.Location = New System.Drawing.Point(168, 48)
        Me.txDtValidadeBi.MaxLength = 10
        Me.txDtValidadeBi.Name = "txDtValidadeBi"
        Me.txDtValidadeBi.Size = New System.Drawing.Size(64, 20)
        Me.txDtValidadeBi.TabIndex = 1
        Me.txDtValidadeBi.Text = ""
        '
        'chBIVitalicio
        '
        Me.chBIVitalicio.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chBIVitalicio.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chBIVitalicio.Location = New System.Drawing.Point(8, 70)
        Me.chBIVitalicio.Name = "chBIVitalicio"
        Me.chBIVitalicio.TabIndex = 2
        Me.chBIVitalicio.Text = "Vitalicio?"
        '
        'txLocalBi
        '
        Me.txLocalBi.Location = New System.Drawing.Point(96, 120)
        Me.txLocalBi.MaxLength = 20
        Me.txLocalBi.Name = "txLocalBi"
        Me.txLocalBi.Size = New System.Drawing.Size(136, 20)
        Me.txLocalBi.TabIndex = 4
        Me.txLocalBi.Text = ""
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 120)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(88, 23)
        Me.Label21.TabIndex = 14
        Me.Label21.Text = "Local"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 96)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(88, 23)
        Me.Label20.TabIndex = 13
        Me.Label20.Text = "Dt.Emissão"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(8, 48)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(88, 23)
        Me.Label19.TabIndex = 12
        Me.Label19.Text = "Dt.Validade"
        '
        'txBi
        '
        Me.txBi.Location = New System.Drawing.Point(96, 24)
        Me.txBi.MaxLength = 12
        Me.txBi.Name = "txBi"
        Me.txBi.Size = New System.Drawing.Size(136, 20)
        Me.txBi.TabIndex = 0
        Me.txBi.Text = ""
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 24)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(88, 23)
        Me.Label18.TabIndex = 11
        Me.Label18.Text = "Número"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.cbActividade)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.cbTipoEntidade)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(280, 80)
        Me.GroupBox4.TabIndex = 24
        Me.GroupBox4.TabStop = False
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 48)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(72, 23)
        Me.Label17.TabIndex = 27
        Me.Label17.Text = "Actividade"
        '
        'cbActividade
        '
        Me.cbActividade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbActividade.Location = New System.Drawing.Point(80, 48)
        Me.cbActividade.MaxLength = 255
        Me.cbActividade.Name = "cbActividade"
        Me.cbActividade.pLigacao = Nothing
        Me.cbActividade.pMostraSoCampo2 = False
        Me.cbActividade.pPodeSerNulo = False
        Me.cbActividade.pSelectSQL = " "
        Me.cbActividade.pTamanhoCampo = 4
        Me.cbActividade.pValorInicialCampo1 = Nothing
        Me.cbActividade.pValorInicialCampo2 = Nothing
        Me.cbActividade.pWhereSQL = ""
        Me.cbActividade.Size = New System.Drawing.Size(192, 21)
        Me.cbActividade.TabIndex = 26
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 24)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 23)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "T.Entidade"
        '
        'cbTipoEntidade
        '
        Me.cbTipoEntidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoEntidade.Location = New System.Drawing.Point(80, 24)
        Me.cbTipoEntidade.MaxLength = 255
        Me.cbTipoEntidade.Name = "cbTipoEntidade"
        Me.cbTipoEntidade.pLigacao = Nothing
        Me.cbTipoEntidade.pMostraSoCampo2 = False
        Me.cbTipoEntidade.pPodeSerNulo = False
        Me.cbTipoEntidade.pSelectSQL = " "
        Me.cbTipoEntidade.pTamanhoCampo = 4
        Me.cbTipoEntidade.pValorInicialCampo1 = Nothing
        Me.cbTipoEntidade.pValorInicialCampo2 = Nothing
        Me.cbTipoEntidade.pWhereSQL = ""
        Me.cbTipoEntidade.Size = New System.Drawing.Size(192, 21)
        Me.cbTipoEntidade.TabIndex = 24
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(552, 166)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Outros"
        Me.TabPage3.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txCae)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txContribuinte)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.txPColectiva)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(536, 48)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'txCae
        '
        Me.txCae.Location = New System.Drawing.Point(256, 16)
        Me.txCae.MaxLength = 12
        Me.txCae.Name = "txCae"
        Me.txCae.Size = New System.Drawing.Size(84, 20)
        Me.txCae.TabIndex = 1
        Me.txCae.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(184, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "CAE"
        '
        'txContribuinte
        '
        Me.txContribuinte.Location = New System.Drawing.Point(432, 16)
        Me.txContribuinte.MaxLength = 12
        Me.txContribuinte.Name = "txContribuinte"
        Me.txContribuinte.Size = New System.Drawing.Size(88, 20)
        Me.txContribuinte.TabIndex = 2
        Me.txContribuinte.Text = ""
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(352, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(72, 16)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = "Contribuinte"
        '
        'txPColectiva
        '
        Me.txPColectiva.Location = New System.Drawing.Point(80, 16)
        Me.txPColectiva.MaxLength = 12
        Me.txPColectiva.Name = "txPColectiva"
        Me.txPColectiva.Size = New System.Drawing.Size(88, 20)
        Me.txPColectiva.TabIndex = 0
        Me.txPColectiva.Text = ""
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 16)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "P.Colectiva"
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
        Me.GroupBox2.Location = New System.Drawing.Point(280, 64)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(264, 96)
        Me.GroupBox2.TabIndex = 2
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
        Me.Label13.Size = New System.Drawing.Size(64, 23)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Campo 3"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(16, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 23)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Campo 2"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(16, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 23)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Campo 1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txObservacoes)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 64)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(264, 96)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Observações"
        '
        'txObservacoes
        '
        Me.txObservacoes.Location = New System.Drawing.Point(8, 16)
        Me.txObservacoes.MaxLength = 500
        Me.txObservacoes.Multiline = True
        Me.txObservacoes.Name = "txObservacoes"
        Me.txObservacoes.Size = New System.Drawing.Size(248, 72)
        Me.txObservacoes.TabIndex = 3
        Me.txObservacoes.Text = ""
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox8)
        Me.TabPage5.Controls.Add(Me.GroupBox7)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(552, 166)
        Me.TabPage5.TabIndex = 5
        Me.TabPage5.Text = "Cartas de condução"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label30)
        Me.GroupBox8.Controls.Add(Me.txCatE)
        Me.GroupBox8.Controls.Add(Me.Label29)
        Me.GroupBox8.Controls.Add(Me.txCatD)
        Me.GroupBox8.Controls.Add(Me.Label28)
        Me.GroupBox8.Controls.Add(Me.txCatC)
        Me.GroupBox8.Controls.Add(Me.Label27)
        Me.GroupBox8.Controls.Add(Me.txCatB)
        Me.GroupBox8.Controls.Add(Me.Label22)
        Me.GroupBox8.Controls.Add(Me.txCatA)
        Me.GroupBox8.Controls.Add(Me.txCartaAuto)
        Me.GroupBox8.Controls.Add(Me.Label26)
        Me.GroupBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox8.Location = New System.Drawing.Point(8, 64)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(536, 96)
        Me.GroupBox8.TabIndex = 1
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Carta de automóvel"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(376, 40)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(80, 23)
        Me.Label30.TabIndex = 40
        Me.Label30.Text = "Dt.Cat.E"
        '
        'txCatE
        '
        Me.txCatE.Location = New System.Drawing.Point(456, 40)
        Me.txCatE.MaxLength = 10
        Me.txCatE.Name = "txCatE"
        Me.txCatE.Size = New System.Drawing.Size(64, 20)
        Me.txCatE.TabIndex = 39
        Me.txCatE.Text = ""
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(376, 16)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 23)
        Me.Label29.TabIndex = 38
        Me.Label29.Text = "Dt.Cat.D"
        '
        'txCatD
        '
        Me.txCatD.Location = New System.Drawing.Point(456, 16)
        Me.txCatD.MaxLength = 10
        Me.txCatD.Name = "txCatD"
        Me.txCatD.Size = New System.Drawing.Size(64, 20)
        Me.txCatD.TabIndex = 37
        Me.txCatD.Text = ""
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(216, 64)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(72, 23)
        Me.Label28.TabIndex = 36
        Me.Label28.Text = "Dt.Cat.C"
        '
        'txCatC
        '
        Me.txCatC.Location = New System.Drawing.Point(296, 64)
        Me.txCatC.MaxLength = 10
        Me.txCatC.Name = "txCatC"
        Me.txCatC.Size = New System.Drawing.Size(64, 20)
        Me.txCatC.TabIndex = 35
        Me.txCatC.Text = ""
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(216, 40)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(72, 23)
        Me.Label27.TabIndex = 34
        Me.Label27.Text = "Dt.Cat.B"
        '
        'txCatB
        '
        Me.txCatB.Location = New System.Drawing.Point(296, 40)
        Me.txCatB.MaxLength = 10
        Me.txCatB.Name = "txCatB"
        Me.txCatB.Size = New System.Drawing.Size(64, 20)
        Me.txCatB.TabIndex = 33
        Me.txCatB.Text = ""
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(216, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(72, 23)
        Me.Label22.TabIndex = 32
        Me.Label22.Text = "Dt.Cat.A"
        '
        'txCatA
        '
        Me.txCatA.Location = New System.Drawing.Point(296, 16)
        Me.txCatA.MaxLength = 10
        Me.txCatA.Name = "txCatA"
        Me.txCatA.Size = New System.Drawing.Size(64, 20)
        Me.txCatA.TabIndex = 31
        Me.txCatA.Text = ""
        '
        'txCartaAuto
        '
        Me.txCartaAuto.Location = New System.Drawing.Point(96, 16)
        Me.txCartaAuto.MaxLength = 20
        Me.txCartaAuto.Name = "txCartaAuto"
        Me.txCartaAuto.Size = New System.Drawing.Size(112, 20)
        Me.txCartaAuto.TabIndex = 30
        Me.txCartaAuto.Text = ""
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(8, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(80, 23)
        Me.Label26.TabIndex = 29
        Me.Label26.Text = "Número"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label25)
        Me.GroupBox7.Controls.Add(Me.TxDtCartaCiclo)
        Me.GroupBox7.Controls.Add(Me.txCartaCiclo)
        Me.GroupBox7.Controls.Add(Me.Label24)
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox7.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(536, 48)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Carta de ciclomotor"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(216, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(72, 16)
        Me.Label25.TabIndex = 34
        Me.Label25.Text = "Dt.Exame"
        '
        'TxDtCartaCiclo
        '
        Me.TxDtCartaCiclo.Location = New System.Drawing.Point(296, 14)
        Me.TxDtCartaCiclo.MaxLength = 10
        Me.TxDtCartaCiclo.Name = "TxDtCartaCiclo"
        Me.TxDtCartaCiclo.Size = New System.Drawing.Size(64, 20)
        Me.TxDtCartaCiclo.TabIndex = 33
        Me.TxDtCartaCiclo.Text = ""
        '
        'txCartaCiclo
        '
        Me.txCartaCiclo.Location = New System.Drawing.Point(96, 16)
        Me.txCartaCiclo.MaxLength = 20
        Me.txCartaCiclo.Name = "txCartaCiclo"
        Me.txCartaCiclo.Size = New System.Drawing.Size(112, 20)
        Me.txCartaCiclo.TabIndex = 28
        Me.txCartaCiclo.Text = ""
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(8, 16)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(72, 16)
        Me.Label24.TabIndex = 27
        Me.Label24.Text = "Número"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgContactos)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(552, 166)
        Me.TabPage2.TabIndex = 3
        Me.TabPage2.Text = "Contactos"
        '
        'dgContactos
        '
        Me.dgContactos.CaptionVisible = False
        Me.dgContactos.DataMember = ""
        Me.dgContactos.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgContactos.Location = New System.Drawing.Point(8, 7)
        Me.dgContactos.Name = "dgContactos"
        Me.dgContactos.Size = New System.Drawing.Size(536, 152)
        Me.dgContactos.TabIndex = 21
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.gdDocumentos)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(552, 166)
        Me.TabPage6.TabIndex = 6
        Me.TabPage6.Text = "Documentos"
        '
        'gdDocumentos
        '
        Me.gdDocumentos.Location = New System.Drawing.Point(8, 7)
        Me.gdDocumentos.Name = "gdDocumentos"
        Me.gdDocumentos.Size = New System.Drawing.Size(536, 152)
        Me.gdDocumentos.TabIndex = 0
        '
        'btAjuda
        '
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(412, 240)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 9
        Me.btAjuda.Text = "A&juda"
        '
        'btActualizar
        '
        Me.btActualizar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btActualizar.Location = New System.Drawing.Point(332, 240)
        Me.btActualizar.Name = "btActualizar"
        Me.btActualizar.TabIndex = 8
        Me.btActualizar.Text = "&Actualizar"
        '
        'btNovo
        '
        Me.btNovo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btNovo.Location = New System.Drawing.Point(252, 240)
        Me.btNovo.Name = "btNovo"
        Me.btNovo.TabIndex = 7
        Me.btNovo.Text = "&Novo"
        '
        'btFechar
        '
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(492, 240)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 10
        Me.btFechar.Text = "&Fechar"
        '
        'btConfirmar
        '
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(172, 240)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 6
        Me.btConfirmar.Text = "&Confirmar"
        '
        'btMaximo
        '
        Me.btMaximo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btMaximo.Image = CType(resources.GetObject("btMaximo.Image"), System.Drawing.Image)
        Me.btMaximo.Location = New System.Drawing.Point(136, 7)
        Me.btMaximo.Name = "btMaximo"
        Me.btMaximo.Size = New System.Drawing.Size(23, 23)
        Me.btMaximo.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btMaximo, "Encontra o máximo")
        '
        'btVazio
        '
        Me.btVazio.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btVazio.Image = CType(resources.GetObject("btVazio.Image"), System.Drawing.Image)
        Me.btVazio.Location = New System.Drawing.Point(160, 7)
        Me.btVazio.Name = "btVazio"
        Me.btVazio.Size = New System.Drawing.Size(23, 23)
        Me.btVazio.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btVazio, "Encontra um número vazio")
        '
        'FichaEntidade
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(574, 268)
        Me.ContextMenu = Me.ContextMenu1
        Me.Controls.Add(Me.btVazio)
        Me.Controls.Add(Me.btMaximo)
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
        Me.Controls.Add(Me.txIDEntidade)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FichaEntidade"
        Me.Text = "Entidade"
        Me.tcTabulador.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgContactos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

End Namespace
