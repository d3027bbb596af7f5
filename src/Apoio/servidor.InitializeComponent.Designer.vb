Namespace Apoio
Partial Class servidor
    Inherits seguros.Quaritix.QuaritixForm


    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(servidor))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lbCabecalho = New System.Windows.Forms.Label
        Me.lbDica = New System.Windows.Forms.Label
        Me.btCancelar = New System.Windows.Forms.Button
        Me.btSeguinte = New System.Windows.Forms.Button
        Me.btAnterior = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.plEntrada = New System.Windows.Forms.Panel
        Me.Label42 = New System.Windows.Forms.Label
        Me.rbSA = New System.Windows.Forms.RadioButton
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.rbCopias = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.rbAlteraBD = New System.Windows.Forms.RadioButton
        Me.rbCriarBD = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.plLogin = New System.Windows.Forms.Panel
        Me.btTestarLogin = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txPassword = New System.Windows.Forms.TextBox
        Me.txUtilizador = New System.Windows.Forms.TextBox
        Me.txBaseDados = New System.Windows.Forms.TextBox
        Me.txServidor = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.plVaziaDemo = New System.Windows.Forms.Panel
        Me.Label50 = New System.Windows.Forms.Label
        Me.rbApagarBD = New System.Windows.Forms.RadioButton
        Me.Label15 = New System.Windows.Forms.Label
        Me.rbBdDemo = New System.Windows.Forms.RadioButton
        Me.Label14 = New System.Windows.Forms.Label
        Me.rbBdVazia = New System.Windows.Forms.RadioButton
        Me.Label13 = New System.Windows.Forms.Label
        Me.plPlano = New System.Windows.Forms.Panel
        Me.Label41 = New System.Windows.Forms.Label
        Me.lpPastaCopia = New seguros.recursos.localizarPasta
        Me.Label40 = New System.Windows.Forms.Label
        Me.dpHoraPlano = New System.Windows.Forms.DateTimePicker
        Me.Label19 = New System.Windows.Forms.Label
        Me.txPlanoNome = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.btRemoverPlano = New System.Windows.Forms.Button
        Me.btGravarPlano = New System.Windows.Forms.Button
        Me.lbPlanos = New System.Windows.Forms.ListBox
        Me.lbTituloPlanos = New System.Windows.Forms.Label
        Me.plRestaurar = New System.Windows.Forms.Panel
        Me.Label21 = New System.Windows.Forms.Label
        Me.flRestaurar = New seguros.recursos.localizarFicheiro
        Me.Label20 = New System.Windows.Forms.Label
        Me.plFim = New System.Windows.Forms.Panel
        Me.pbTotal = New System.Windows.Forms.ProgressBar
        Me.pbTarefa = New System.Windows.Forms.ProgressBar
        Me.lbEstado = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.plCopiarRestaurar = New System.Windows.Forms.Panel
        Me.Label24 = New System.Windows.Forms.Label
        Me.rbRestaurar = New System.Windows.Forms.RadioButton
        Me.Label25 = New System.Windows.Forms.Label
        Me.rbPlano = New System.Windows.Forms.RadioButton
        Me.Label26 = New System.Windows.Forms.Label
        Me.plIntervenientes = New System.Windows.Forms.Panel
        Me.Label39 = New System.Windows.Forms.Label
        Me.txNomeColaborador = New System.Windows.Forms.TextBox
        Me.txIDColaborador = New System.Windows.Forms.TextBox
        Me.txNomeAgente = New System.Windows.Forms.TextBox
        Me.txIDAgente = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.plPastas = New System.Windows.Forms.Panel
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.lpRelatorios = New seguros.recursos.localizarPasta
        Me.lpRepositorio = New seguros.recursos.localizarPasta
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.btAjuda = New System.Windows.Forms.Button
        Me.plSA = New System.Windows.Forms.Panel
        Me.Label47 = New System.Windows.Forms.Label
        Me.txConfirmacao = New System.Windows.Forms.TextBox
        Me.txNovaPass = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.plPastaBD = New System.Windows.Forms.Panel
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.lpPastaBD = New seguros.recursos.localizarPasta
        Me.plPreEntrada = New System.Windows.Forms.Panel
        Me.rbEntrar = New System.Windows.Forms.RadioButton
        Me.rbDemoRapido = New System.Windows.Forms.RadioButton
        Me.Label51 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.plEntrada.SuspendLayout()
        Me.plLogin.SuspendLayout()
        Me.plVaziaDemo.SuspendLayout()
        Me.plPlano.SuspendLayout()
        Me.plRestaurar.SuspendLayout()
        Me.plFim.SuspendLayout()
        Me.plCopiarRestaurar.SuspendLayout()
        Me.plIntervenientes.SuspendLayout()
        Me.plPastas.SuspendLayout()
        Me.plSA.SuspendLayout()
        Me.plPastaBD.SuspendLayout()
        Me.plPreEntrada.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.lbCabecalho)
        Me.Panel1.Controls.Add(Me.lbDica)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(498, 56)
        Me.Panel1.TabIndex = 6
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(440, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'lbCabecalho
        '
        Me.lbCabecalho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCabecalho.Location = New System.Drawing.Point(16, 8)
        Me.lbCabecalho.Name = "lbCabecalho"
        Me.lbCabecalho.Size = New System.Drawing.Size(376, 16)
        Me.lbCabecalho.TabIndex = 1
        Me.lbCabecalho.Text = "Servidor de base de dados"
        '
        'lbDica
        '
        Me.lbDica.Location = New System.Drawing.Point(48, 24)
        Me.lbDica.Name = "lbDica"
        Me.lbDica.Size = New System.Drawing.Size(392, 24)
        Me.lbDica.TabIndex = 0
        Me.lbDica.Text = "Criar uma base de dados ou fazer manutenção?"
        '
        'btCancelar
        '
        Me.btCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btCancelar.Location = New System.Drawing.Point(413, 328)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.TabIndex = 10
        Me.btCancelar.Text = "Cancelar"
        '
        'btSeguinte
        '
        Me.btSeguinte.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btSeguinte.Location = New System.Drawing.Point(325, 328)
        Me.btSeguinte.Name = "btSeguinte"
        Me.btSeguinte.TabIndex = 9
        Me.btSeguinte.Text = "Seguinte >"
        '
        'btAnterior
        '
        Me.btAnterior.Enabled = False
        Me.btAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btAnterior.Location = New System.Drawing.Point(245, 328)
        Me.btAnterior.Name = "btAnterior"
        Me.btAnterior.TabIndex = 8
        Me.btAnterior.Text = "< Anterior"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel2.Location = New System.Drawing.Point(-3, 312)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(504, 1)
        Me.Panel2.TabIndex = 7
        '
        'plEntrada
        '
        Me.plEntrada.Controls.Add(Me.Label42)
        Me.plEntrada.Controls.Add(Me.rbSA)
        Me.plEntrada.Controls.Add(Me.Label16)
        Me.plEntrada.Controls.Add(Me.Label8)
        Me.plEntrada.Controls.Add(Me.rbCopias)
        Me.plEntrada.Controls.Add(Me.Label5)
        Me.plEntrada.Controls.Add(Me.Label6)
        Me.plEntrada.Controls.Add(Me.rbAlteraBD)
        Me.plEntrada.Controls.Add(Me.rbCriarBD)
        Me.plEntrada.Controls.Add(Me.Label7)
        Me.plEntrada.Location = New System.Drawing.Point(16, 64)
        Me.plEntrada.Name = "plEntrada"
        Me.plEntrada.Size = New System.Drawing.Size(464, 240)
        Me.plEntrada.TabIndex = 11
        Me.plEntrada.Visible = False
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(40, 212)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(408, 22)
        Me.Label42.TabIndex = 9
        Me.Label42.Text = "Garanta um acesso seguro ao servidor, altere a palavra-passe do utilizador 'SA'."
        '
        'rbSA
        '
        Me.rbSA.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbSA.Location = New System.Drawing.Point(24, 188)
        Me.rbSA.Name = "rbSA"
        Me.rbSA.Size = New System.Drawing.Size(400, 24)
        Me.rbSA.TabIndex = 6
        Me.rbSA.Text = "Alterar a palavra-passe do utilizador 'SA'"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(216, 48)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(232, 23)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "<- Útil para a primeira utilização"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(40, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(392, 24)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Programa ou restaure uma cópia de segurança"
        '
        'rbCopias
        '
        Me.rbCopias.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbCopias.Location = New System.Drawing.Point(24, 144)
        Me.rbCopias.Name = "rbCopias"
        Me.rbCopias.Size = New System.Drawing.Size(216, 24)
        Me.rbCopias.TabIndex = 5
        Me.rbCopias.Text = "Copias de segurança"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(40, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(416, 24)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Pode configurar a base de dados com a qual quer trabalhar (previamente criada)"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(40, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(400, 24)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Criar uma base de dados vazia ou de demonstração."
        '
        'rbAlteraBD
        '
        Me.rbAlteraBD.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbAlteraBD.Location = New System.Drawing.Point(24, 96)
        Me.rbAlteraBD.Name = "rbAlteraBD"
        Me.rbAlteraBD.Size = New System.Drawing.Size(216, 24)
        Me.rbAlteraBD.TabIndex = 2
        Me.rbAlteraBD.Text = "Alterar a base de dados de trabalho"
        '
        'rbCriarBD
        '
        Me.rbCriarBD.Checked = True
        Me.rbCriarBD.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbCriarBD.Location = New System.Drawing.Point(24, 48)
        Me.rbCriarBD.Name = "rbCriarBD"
        Me.rbCriarBD.Size = New System.Drawing.Size(192, 24)
        Me.rbCriarBD.TabIndex = 1
        Me.rbCriarBD.TabStop = True
        Me.rbCriarBD.Text = "Criar/apagar uma base de dados"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(24, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(408, 40)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Este assistente permite-lhe criar uma base de dados vazia ou de demonstração, ass" & _
            "im como gerir os planos de cópias de segurança."
        '
        'plLogin
        '
        Me.plLogin.Controls.Add(Me.btTestarLogin)
        Me.plLogin.Controls.Add(Me.Label12)
        Me.plLogin.Controls.Add(Me.Label10)
        Me.plLogin.Controls.Add(Me.Label11)
        Me.plLogin.Controls.Add(Me.Label9)
        Me.plLogin.Controls.Add(Me.txPassword)
        Me.plLogin.Controls.Add(Me.txUtilizador)
        Me.plLogin.Controls.Add(Me.txBaseDados)
        Me.plLogin.Controls.Add(Me.txServidor)
        Me.plLogin.Controls.Add(Me.Label4)
        Me.plLogin.Controls.Add(Me.Label3)
        Me.plLogin.Controls.Add(Me.Label2)
        Me.plLogin.Controls.Add(Me.Label1)
        Me.plLogin.Location = New System.Drawing.Point(16, 64)
        Me.plLogin.Name = "plLogin"
        Me.plLogin.Size = New System.Drawing.Size(464, 240)
        Me.plLogin.TabIndex = 12
        Me.plLogin.Visible = False
        '
        'btTestarLogin
        '
        Me.btTestarLogin.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btTestarLogin.Location = New System.Drawing.Point(360, 208)
        Me.btTestarLogin.Name = "btTestarLogin"
        Me.btTestarLogin.TabIndex = 19
        Me.btTestarLogin.Text = "&Testar"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(160, 168)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(296, 32)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Utilizador do MSDE previamente criado com privilégios de administração"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(160, 120)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(200, 23)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Nome da base de dados a criar/usar"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(160, 72)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(200, 23)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Servidor onde está instalado o MSDE"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(28, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(408, 24)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "Preencha correctamente a informação"
        '
        'txPassword
        '
        Me.txPassword.Location = New System.Drawing.Point(160, 208)
        Me.txPassword.MaxLength = 50
        Me.txPassword.Name = "txPassword"
        Me.txPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txPassword.Size = New System.Drawing.Size(192, 20)
        Me.txPassword.TabIndex = 3
        Me.txPassword.Text = "quaritix"
        '
        'txUtilizador
        '
        Me.txUtilizador.Location = New System.Drawing.Point(160, 144)
        Me.txUtilizador.MaxLength = 50
        Me.txUtilizador.Name = "txUtilizador"
        Me.txUtilizador.Size = New System.Drawing.Size(192, 20)
        Me.txUtilizador.TabIndex = 2
        Me.txUtilizador.Text = "sa"
        '
        'txBaseDados
        '
        Me.txBaseDados.Location = New System.Drawing.Point(160, 96)
        Me.txBaseDados.MaxLength = 50
        Me.txBaseDados.Name = "txBaseDados"
        Me.txBaseDados.Size = New System.Drawing.Size(192, 20)
        Me.txBaseDados.TabIndex = 1
        Me.txBaseDados.Text = _stNomeBDDemo
        '
        'txServidor
        '
        Me.txServidor.Location = New System.Drawing.Point(160, 48)
        Me.txServidor.MaxLength = 50
        Me.txServidor.Name = "txServidor"
        Me.txServidor.Size = New System.Drawing.Size(192, 20)
        Me.txServidor.TabIndex = 0
        Me.txServidor.Text = "(LOCAL)"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(56, 208)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Palavra-passe"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(56, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Utilizador"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(56, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Base de dados"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(56, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Servidor"
        '
        'plVaziaDemo
        '
        Me.plVaziaDemo.Controls.Add(Me.Label50)
        Me.plVaziaDemo.Controls.Add(Me.rbApagarBD)
        Me.plVaziaDemo.Controls.Add(Me.Label15)
        Me.plVaziaDemo.Controls.Add(Me.rbBdDemo)
        Me.plVaziaDemo.Controls.Add(Me.Label14)
        Me.plVaziaDemo.Controls.Add(Me.rbBdVazia)
        Me.plVaziaDemo.Controls.Add(Me.Label13)
        Me.plVaziaDemo.Location = New System.Drawing.Point(16, 64)
        Me.plVaziaDemo.Name = "plVaziaDemo"
        Me.plVaziaDemo.Size = New System.Drawing.Size(464, 240)
        Me.plVaziaDemo.TabIndex = 13
        Me.plVaziaDemo.Visible = False
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(48, 200)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(400, 32)
        Me.Label50.TabIndex = 9
        Me.Label50.Text = "Os ficheiros físicos da base de dados serão apagas e perderá toda a informação. F" & _
            "aça cópias de segurança antes de efectuar esta operação."
        '
        'rbApagarBD
        '
        Me.rbApagarBD.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbApagarBD.Location = New System.Drawing.Point(32, 176)
        Me.rbApagarBD.Name = "rbApagarBD"
        Me.rbApagarBD.Size = New System.Drawing.Size(272, 24)
        Me.rbApagarBD.TabIndex = 8
        Me.rbApagarBD.Text = "Apagar uma base de dados"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(48, 120)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(400, 40)
        Me.Label15.TabIndex = 7
        Me.Label15.Text = "A base de dados apenas irá conter tudo o que a primeira opção possibilita assim c" & _
            "omo vários registos de apólices, prémios, etc."
        '
        'rbBdDemo
        '
        Me.rbBdDemo.Checked = True
        Me.rbBdDemo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbBdDemo.Location = New System.Drawing.Point(32, 96)
        Me.rbBdDemo.Name = "rbBdDemo"
        Me.rbBdDemo.Size = New System.Drawing.Size(272, 24)
        Me.rbBdDemo.TabIndex = 6
        Me.rbBdDemo.TabStop = True
        Me.rbBdDemo.Text = "Criar uma base de dados de demonstração"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(48, 56)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(400, 40)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "A base de dados apenas irá conter um colaborador administrador, filtros e esquema" & _
            " de relatórios"
        '
        'rbBdVazia
        '
        Me.rbBdVazia.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbBdVazia.Location = New System.Drawing.Point(32, 32)
        Me.rbBdVazia.Name = "rbBdVazia"
        Me.rbBdVazia.Size = New System.Drawing.Size(272, 24)
        Me.rbBdVazia.TabIndex = 4
        Me.rbBdVazia.Text = "Criar uma base de dados vazia"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(32, 8)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(408, 24)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Pode criar uma base de dados vazia ou de demonstração"
        '
        'plPlano
        '
        Me.plPlano.Controls.Add(Me.Label41)
        Me.plPlano.Controls.Add(Me.lpPastaCopia)
        Me.plPlano.Controls.Add(Me.Label40)
        Me.plPlano.Controls.Add(Me.dpHoraPlano)
        Me.plPlano.Controls.Add(Me.Label19)
        Me.plPlano.Controls.Add(Me.txPlanoNome)
        Me.plPlano.Controls.Add(Me.Label18)
        Me.plPlano.Controls.Add(Me.Label17)
        Me.plPlano.Controls.Add(Me.btRemoverPlano)
        Me.plPlano.Controls.Add(Me.btGravarPlano)
        Me.plPlano.Controls.Add(Me.lbPlanos)
        Me.plPlano.Controls.Add(Me.lbTituloPlanos)
        Me.plPlano.Location = New System.Drawing.Point(16, 64)
        Me.plPlano.Name = "plPlano"
        Me.plPlano.Size = New System.Drawing.Size(464, 240)
        Me.plPlano.TabIndex = 14
        Me.plPlano.Visible = False
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(48, 144)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(120, 23)
        Me.Label41.TabIndex = 26
        Me.Label41.Text = "Na pasta (do servidor)"
        '
        'lpPastaCopia
        '
        Me.lpPastaCopia.Location = New System.Drawing.Point(176, 144)
        Me.lpPastaCopia.Name = "lpPastaCopia"
        Me.lpPastaCopia.pMaxCaracteres = 300
        Me.lpPastaCopia.pPasta = ""
        Me.lpPastaCopia.pTitulo = "Escolha uma pasta:"
        Me.lpPastaCopia.Size = New System.Drawing.Size(272, 23)
        Me.lpPastaCopia.TabIndex = 3
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(48, 200)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(400, 32)
        Me.Label40.TabIndex = 24
        Me.Label40.Text = "Nota: A cópia de segurança será diária. O serviço SQL Server Agent tem de estar a" & _
            "ctivo. Consulte a ajuda para mais informações."
        '
        'dpHoraPlano
        '
        Me.dpHoraPlano.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dpHoraPlano.Location = New System.Drawing.Point(176, 168)
        Me.dpHoraPlano.Name = "dpHoraPlano"
        Me.dpHoraPlano.ShowUpDown = True
        Me.dpHoraPlano.Size = New System.Drawing.Size(72, 20)
        Me.dpHoraPlano.TabIndex = 4
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(48, 168)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(128, 23)
        Me.Label19.TabIndex = 23
        Me.Label19.Text = "Ocorre todos os dias às"
        '
        'txPlanoNome
        '
        Me.txPlanoNome.Location = New System.Drawing.Point(176, 120)
        Me.txPlanoNome.MaxLength = 100
        Me.txPlanoNome.Name = "txPlanoNome"
        Me.txPlanoNome.Size = New System.Drawing.Size(272, 20)
        Me.txPlanoNome.TabIndex = 2
        Me.txPlanoNome.Text = "Cópia de segurança"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(48, 120)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(120, 23)
        Me.Label18.TabIndex = 20
        Me.Label18.Text = "Nome do plano"
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(32, 96)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(232, 23)
        Me.Label17.TabIndex = 19
        Me.Label17.Text = "Nova programação de cópia de segurança"
        '
        'btRemoverPlano
        '
        Me.btRemoverPlano.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btRemoverPlano.Location = New System.Drawing.Point(373, 48)
        Me.btRemoverPlano.Name = "btRemoverPlano"
        Me.btRemoverPlano.TabIndex = 1
        Me.btRemoverPlano.Text = "&Remover"
        '
        'btGravarPlano
        '
        Me.btGravarPlano.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btGravarPlano.Location = New System.Drawing.Point(373, 168)
        Me.btGravarPlano.Name = "btGravarPlano"
        Me.btGravarPlano.TabIndex = 5
        Me.btGravarPlano.Text = "&Criar"
        '
        'lbPlanos
        '
        Me.lbPlanos.Location = New System.Drawing.Point(32, 48)
        Me.lbPlanos.Name = "lbPlanos"
        Me.lbPlanos.Size = New System.Drawing.Size(328, 43)
        Me.lbPlanos.TabIndex = 0
        '
        'lbTituloPlanos
        '
        Me.lbTituloPlanos.Location = New System.Drawing.Point(28, 24)
        Me.lbTituloPlanos.Name = "lbTituloPlanos"
        Me.lbTituloPlanos.Size = New System.Drawing.Size(408, 20)
        Me.lbTituloPlanos.TabIndex = 15
        Me.lbTituloPlanos.Text = "Planos desta base de dados"
        '
        'plRestaurar
        '
        Me.plRestaurar.Controls.Add(Me.Label21)
        Me.plRestaurar.Controls.Add(Me.flRestaurar)
        Me.plRestaurar.Controls.Add(Me.Label20)
        Me.plRestaurar.Location = New System.Drawing.Point(16, 64)
        Me.plRestaurar.Name = "plRestaurar"
        Me.plRestaurar.Size = New System.Drawing.Size(464, 240)
        Me.plRestaurar.TabIndex = 15
        Me.plRestaurar.Visible = False
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(32, 80)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(336, 23)
        Me.Label21.TabIndex = 18
        Me.Label21.Text = "Localize o ficheiro que contém a cópia de segurança mais actual"
        '
        'flRestaurar
        '
        Me.flRestaurar.Location = New System.Drawing.Point(32, 104)
        Me.flRestaurar.Name = "flRestaurar"
        Me.flRestaurar.pFicheiro = ""
        Me.flRestaurar.pFiltro = "Todos os ficheiros|*.*"
        Me.flRestaurar.pMaxCaracteres = 300
        Me.flRestaurar.pTitulo = "Abrir ficheiro"
        Me.flRestaurar.Size = New System.Drawing.Size(336, 23)
        Me.flRestaurar.TabIndex = 17
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(28, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(408, 24)
        Me.Label20.TabIndex = 16
        Me.Label20.Text = "Restaurar base de dados"
        '
        'plFim
        '
        Me.plFim.Controls.Add(Me.pbTotal)
        Me.plFim.Controls.Add(Me.pbTarefa)
        Me.plFim.Controls.Add(Me.lbEstado)
        Me.plFim.Controls.Add(Me.Label23)
        Me.plFim.Controls.Add(Me.Label22)
        Me.plFim.Location = New System.Drawing.Point(16, 64)
        Me.plFim.Name = "plFim"
        Me.plFim.Size = New System.Drawing.Size(464, 240)
        Me.plFim.TabIndex = 16
        Me.plFim.Visible = False
        '
        'pbTotal
        '
        Me.pbTotal.Location = New System.Drawing.Point(24, 160)
        Me.pbTotal.Maximum = 9
        Me.pbTotal.Name = "pbTotal"
        Me.pbTotal.Size = New System.Drawing.Size(416, 23)
        Me.pbTotal.Step = 1
        Me.pbTotal.TabIndex = 21
        Me.pbTotal.Visible = False
        '
        'pbTarefa
        '
        Me.pbTarefa.Location = New System.Drawing.Point(24, 128)
        Me.pbTarefa.Name = "pbTarefa"
        Me.pbTarefa.Size = New System.Drawing.Size(416, 23)
        Me.pbTarefa.TabIndex = 20
        Me.pbTarefa.Visible = False
        '
        'lbEstado
        '
        Me.lbEstado.Location = New System.Drawing.Point(32, 56)
        Me.lbEstado.Name = "lbEstado"
        Me.lbEstado.Size = New System.Drawing.Size(408, 64)
        Me.lbEstado.TabIndex = 19
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(28, 208)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(408, 24)
        Me.Label23.TabIndex = 18
        Me.Label23.Text = "Seleccione Finalizar para terminar o assistênte."
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(32, 24)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(408, 24)
        Me.Label22.TabIndex = 17
        Me.Label22.Text = "O assistente irá efectuar a tarefa conforme as suas definições."
        '
        'plCopiarRestaurar
        '
        Me.plCopiarRestaurar.Controls.Add(Me.Label24)
        Me.plCopiarRestaurar.Controls.Add(Me.rbRestaurar)
        Me.plCopiarRestaurar.Controls.Add(Me.Label25)
        Me.plCopiarRestaurar.Controls.Add(Me.rbPlano)
        Me.plCopiarRestaurar.Controls.Add(Me.Label26)
        Me.plCopiarRestaurar.Location = New System.Drawing.Point(16, 64)
        Me.plCopiarRestaurar.Name = "plCopiarRestaurar"
        Me.plCopiarRestaurar.Size = New System.Drawing.Size(464, 240)
        Me.plCopiarRestaurar.TabIndex = 17
        Me.plCopiarRestaurar.Visible = False
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(40, 184)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(400, 40)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "Utilize esta funcionalidade para restaurar uma base de dados"
        '
        'rbRestaurar
        '
        Me.rbRestaurar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbRestaurar.Location = New System.Drawing.Point(24, 152)
        Me.rbRestaurar.Name = "rbRestaurar"
        Me.rbRestaurar.Size = New System.Drawing.Size(272, 24)
        Me.rbRestaurar.TabIndex = 6
        Me.rbRestaurar.Text = "Restaurar uma base de dados"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(40, 104)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(400, 40)
        Me.Label25.TabIndex = 5
        Me.Label25.Text = "Pode programar o sistema para que este efectue uma cópia de segurança a uma deter" & _
            "minada hora"
        '
        'rbPlano
        '
        Me.rbPlano.Checked = True
        Me.rbPlano.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbPlano.Location = New System.Drawing.Point(24, 72)
        Me.rbPlano.Name = "rbPlano"
        Me.rbPlano.Size = New System.Drawing.Size(272, 24)
        Me.rbPlano.TabIndex = 4
        Me.rbPlano.TabStop = True
        Me.rbPlano.Text = "Criar/remover um plano de cópia de segurança"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(28, 24)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(408, 40)
        Me.Label26.TabIndex = 1
        Me.Label26.Text = "Cópia de segurança ou restaurar base de dados"
        '
        'plIntervenientes
        '
        Me.plIntervenientes.Controls.Add(Me.Label39)
        Me.plIntervenientes.Controls.Add(Me.txNomeColaborador)
        Me.plIntervenientes.Controls.Add(Me.txIDColaborador)
        Me.plIntervenientes.Controls.Add(Me.txNomeAgente)
        Me.plIntervenientes.Controls.Add(Me.txIDAgente)
        Me.plIntervenientes.Controls.Add(Me.Label33)
        Me.plIntervenientes.Controls.Add(Me.Label32)
        Me.plIntervenientes.Controls.Add(Me.Label31)
        Me.plIntervenientes.Controls.Add(Me.Label30)
        Me.plIntervenientes.Controls.Add(Me.Label29)
        Me.plIntervenientes.Controls.Add(Me.Label28)
        Me.plIntervenientes.Controls.Add(Me.Label27)
        Me.plIntervenientes.Location = New System.Drawing.Point(16, 64)
        Me.plIntervenientes.Name = "plIntervenientes"
        Me.plIntervenientes.Size = New System.Drawing.Size(464, 240)
        Me.plIntervenientes.TabIndex = 18
        Me.plIntervenientes.Visible = False
        '
        'Label39
        '
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(48, 200)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(384, 32)
        Me.Label39.TabIndex = 7
        Me.Label39.Text = "Nota: A palavra-passe ficará em branco, poderá altera-la no menu Configurações|Op" & _
            "ções|Alterar palavra-passe"
        '
        'txNomeColaborador
        '
        Me.txNomeColaborador.Location = New System.Drawing.Point(152, 176)
        Me.txNomeColaborador.MaxLength = 100
        Me.txNomeColaborador.Name = "txNomeColaborador"
        Me.txNomeColaborador.Size = New System.Drawing.Size(288, 20)
        Me.txNomeColaborador.TabIndex = 3
        Me.txNomeColaborador.Text = "Administrador"
        '
        'txIDColaborador
        '
        Me.txIDColaborador.Location = New System.Drawing.Point(152, 152)
        Me.txIDColaborador.MaxLength = 10
        Me.txIDColaborador.Name = "txIDColaborador"
        Me.txIDColaborador.Size = New System.Drawing.Size(80, 20)
        Me.txIDColaborador.TabIndex = 2
        Me.txIDColaborador.Text = "ADM"
        '
        'txNomeAgente
        '
        Me.txNomeAgente.Location = New System.Drawing.Point(152, 104)
        Me.txNomeAgente.MaxLength = 100
        Me.txNomeAgente.Name = "txNomeAgente"
        Me.txNomeAgente.Size = New System.Drawing.Size(288, 20)
        Me.txNomeAgente.TabIndex = 1
        Me.txNomeAgente.Text = "Agente inicial"
        '
        'txIDAgente
        '
        Me.txIDAgente.Location = New System.Drawing.Point(152, 80)
        Me.txIDAgente.MaxLength = 10
        Me.txIDAgente.Name = "txIDAgente"
        Me.txIDAgente.Size = New System.Drawing.Size(80, 20)
        Me.txIDAgente.TabIndex = 0
        Me.txIDAgente.Text = "A1"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(48, 176)
        Me.Label33.Name = "Label33"
        Me.Label33.TabIndex = 6
        Me.Label33.Text = "Nome"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(48, 152)
        Me.Label32.Name = "Label32"
        Me.Label32.TabIndex = 5
        Me.Label32.Text = "Código"
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(32, 128)
        Me.Label31.Name = "Label31"
        Me.Label31.TabIndex = 4
        Me.Label31.Text = "Colaborador"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(48, 104)
        Me.Label30.Name = "Label30"
        Me.Label30.TabIndex = 3
        Me.Label30.Text = "Nome"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(48, 80)
        Me.Label29.Name = "Label29"
        Me.Label29.TabIndex = 2
        Me.Label29.Text = "Código"
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(32, 56)
        Me.Label28.Name = "Label28"
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "Agente"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(32, 8)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(408, 48)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "Para criar uma base de dados vazia, será criado uma agente e um colaborador para " & _
            "que possa entrar na aplicação e começar a trabalhar. Pode completar as suas info" & _
            "rmações no menu Configurações|Intervenientes."
        '
        'plPastas
        '
        Me.plPastas.Controls.Add(Me.Label38)
        Me.plPastas.Controls.Add(Me.Label37)
        Me.plPastas.Controls.Add(Me.lpRelatorios)
        Me.plPastas.Controls.Add(Me.lpRepositorio)
        Me.plPastas.Controls.Add(Me.Label36)
        Me.plPastas.Controls.Add(Me.Label35)
        Me.plPastas.Controls.Add(Me.Label34)
        Me.plPastas.Location = New System.Drawing.Point(16, 64)
        Me.plPastas.Name = "plPastas"
        Me.plPastas.Size = New System.Drawing.Size(464, 240)
        Me.plPastas.TabIndex = 19
        Me.plPastas.Visible = False
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(144, 192)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(280, 32)
        Me.Label38.TabIndex = 6
        Me.Label38.Text = "Se trabalhar em rede, terá de partilhar esta pasta e indicar o caminho de rede. E" & _
            "x.: \\computador\pasta"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(144, 128)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(280, 32)
        Me.Label37.TabIndex = 5
        Me.Label37.Text = "Se trabalhar em rede, terá de partilhar esta pasta e indicar o caminho de rede. E" & _
            "x.: \\computador\pasta"
        '
        'lpRelatorios
        '
        Me.lpRelatorios.Location = New System.Drawing.Point(144, 168)
        Me.lpRelatorios.Name = "lpRelatorios"
        Me.lpRelatorios.pMaxCaracteres = 300
        Me.lpRelatorios.pPasta = ""
        Me.lpRelatorios.pTitulo = "Escolha uma pasta:"
        Me.lpRelatorios.Size = New System.Drawing.Size(248, 23)
        Me.lpRelatorios.TabIndex = 4
        '
        'lpRepositorio
        '
        Me.lpRepositorio.Location = New System.Drawing.Point(144, 104)
        Me.lpRepositorio.Name = "lpRepositorio"
        Me.lpRepositorio.pMaxCaracteres = 1000
        Me.lpRepositorio.pPasta = ""
        Me.lpRepositorio.pTitulo = "Escolha uma pasta:"
        Me.lpRepositorio.Size = New System.Drawing.Size(248, 23)
        Me.lpRepositorio.TabIndex = 3
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(40, 104)
        Me.Label36.Name = "Label36"
        Me.Label36.TabIndex = 2
        Me.Label36.Text = "Repositório"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(40, 168)
        Me.Label35.Name = "Label35"
        Me.Label35.TabIndex = 1
        Me.Label35.Text = "Relatórios"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(40, 24)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(400, 48)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Defina a Defina a localização do repositório (pasta onde serão guardados todos os" & _
            " ficheiros anexados por si a um registo) e dos relatórios (documentos de impress" & _
            "ão)."
        '
        'btAjuda
        '
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btAjuda.Location = New System.Drawing.Point(8, 328)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 7
        Me.btAjuda.Text = "&Ajuda"
        '
        'plSA
        '
        Me.plSA.Controls.Add(Me.Label47)
        Me.plSA.Controls.Add(Me.txConfirmacao)
        Me.plSA.Controls.Add(Me.txNovaPass)
        Me.plSA.Controls.Add(Me.Label46)
        Me.plSA.Controls.Add(Me.Label45)
        Me.plSA.Controls.Add(Me.Label44)
        Me.plSA.Controls.Add(Me.Label43)
        Me.plSA.Location = New System.Drawing.Point(16, 64)
        Me.plSA.Name = "plSA"
        Me.plSA.Size = New System.Drawing.Size(464, 240)
        Me.plSA.TabIndex = 20
        Me.plSA.Visible = False
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(32, 200)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(416, 23)
        Me.Label47.TabIndex = 6
        Me.Label47.Text = "Nota: Será actualizada a informação de autenticação com a nova palavra-passe."
        '
        'txConfirmacao
        '
        Me.txConfirmacao.Location = New System.Drawing.Point(144, 160)
        Me.txConfirmacao.MaxLength = 20
        Me.txConfirmacao.Name = "txConfirmacao"
        Me.txConfirmacao.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txConfirmacao.Size = New System.Drawing.Size(144, 20)
        Me.txConfirmacao.TabIndex = 5
        Me.txConfirmacao.Text = ""
        '
        'txNovaPass
        '
        Me.txNovaPass.Location = New System.Drawing.Point(144, 136)
        Me.txNovaPass.MaxLength = 20
        Me.txNovaPass.Name = "txNovaPass"
        Me.txNovaPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txNovaPass.Size = New System.Drawing.Size(144, 20)
        Me.txNovaPass.TabIndex = 4
        Me.txNovaPass.Text = ""
        '
        'Label46
        '
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(32, 112)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(272, 23)
        Me.Label46.TabIndex = 3
        Me.Label46.Text = "Será alterada a palavra-passe do utilizador 'SA'"
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(32, 136)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(112, 23)
        Me.Label45.TabIndex = 2
        Me.Label45.Text = "Nova palavra-passe"
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(32, 160)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(112, 23)
        Me.Label44.TabIndex = 1
        Me.Label44.Text = "Confirmação"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(32, 24)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(392, 72)
        Me.Label43.TabIndex = 0
        Me.Label43.Text = "Quando é instalado o MSDE através do CD de instalação da aplicação, a palavra-pas" & _
            "se de atribuído ao utilizador SA é 'quaritix'. É aconselhavel alterar esta palavra-" & _
            "passe periodicamente, uma vez que é o utilizador de administração por excelência" & _
            " do servidor e outras aplicações podem aceder ao mesmo sabendo esta palavra-passe."
        '
        'plPastaBD
        '
        Me.plPastaBD.Controls.Add(Me.Label49)
        Me.plPastaBD.Controls.Add(Me.Label48)
        Me.plPastaBD.Controls.Add(Me.lpPastaBD)
        Me.plPastaBD.Location = New System.Drawing.Point(16, 64)
        Me.plPastaBD.Name = "plPastaBD"
        Me.plPastaBD.Size = New System.Drawing.Size(464, 240)
        Me.plPastaBD.TabIndex = 21
        Me.plPastaBD.Visible = False
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(24, 24)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(336, 23)
        Me.Label49.TabIndex = 29
        Me.Label49.Text = "Escolha a pasta (no servidor) onde será criada a base de dados."
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(24, 64)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(120, 23)
        Me.Label48.TabIndex = 28
        Me.Label48.Text = "Na pasta (do servidor)"
        '
        'lpPastaBD
        '
        Me.lpPastaBD.Location = New System.Drawing.Point(152, 64)
        Me.lpPastaBD.Name = "lpPastaBD"
        Me.lpPastaBD.pMaxCaracteres = 300
        Me.lpPastaBD.pPasta = ""
        Me.lpPastaBD.pTitulo = "Escolha uma pasta:"
        Me.lpPastaBD.Size = New System.Drawing.Size(272, 23)
        Me.lpPastaBD.TabIndex = 27
        '
        'plPreEntrada
        '
        Me.plPreEntrada.Controls.Add(Me.rbEntrar)
        Me.plPreEntrada.Controls.Add(Me.rbDemoRapido)
        Me.plPreEntrada.Controls.Add(Me.Label51)
        Me.plPreEntrada.Location = New System.Drawing.Point(16, 64)
        Me.plPreEntrada.Name = "plPreEntrada"
        Me.plPreEntrada.Size = New System.Drawing.Size(464, 240)
        Me.plPreEntrada.TabIndex = 22
        '
        'rbEntrar
        '
        Me.rbEntrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbEntrar.Location = New System.Drawing.Point(24, 160)
        Me.rbEntrar.Name = "rbEntrar"
        Me.rbEntrar.Size = New System.Drawing.Size(408, 40)
        Me.rbEntrar.TabIndex = 3
        Me.rbEntrar.Text = "Pretendo fazer a manutenção do servidor ou definir outras opções pormenorizadament" & _
            "e."
        '
        'rbDemoRapido
        '
        Me.rbDemoRapido.Checked = True
        Me.rbDemoRapido.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbDemoRapido.Location = New System.Drawing.Point(24, 72)
        Me.rbDemoRapido.Name = "rbDemoRapido"
        Me.rbDemoRapido.Size = New System.Drawing.Size(408, 64)
        Me.rbDemoRapido.TabIndex = 2
        Me.rbDemoRapido.TabStop = True
        Me.rbDemoRapido.Text = "Quero criar uma base de dados de demonstração rapidamente para poder apreciar o fu" & _
            "ncionamento da aplicação. Da próxima vez que entrar na aplicação, a palavra-pass" & _
            "e de entrada será nula (vazia), bastará pressionar o botão 'Confirmar'."
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(24, 16)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(408, 40)
        Me.Label51.TabIndex = 1
        Me.Label51.Text = "Este assistente permite-lhe criar uma base de dados vazia ou de demonstração, ass" & _
            "im como gerir os planos de cópias de segurança."
        '
        'servidor
        '
        Me.AcceptButton = Me.btSeguinte
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btCancelar
        Me.ClientSize = New System.Drawing.Size(498, 360)
        Me.ControlBox = False
        Me.Controls.Add(Me.plPreEntrada)
        Me.Controls.Add(Me.plFim)
        Me.Controls.Add(Me.plVaziaDemo)
        Me.Controls.Add(Me.plSA)
        Me.Controls.Add(Me.plPlano)
        Me.Controls.Add(Me.plLogin)
        Me.Controls.Add(Me.plIntervenientes)
        Me.Controls.Add(Me.plEntrada)
        Me.Controls.Add(Me.plCopiarRestaurar)
        Me.Controls.Add(Me.plPastaBD)
        Me.Controls.Add(Me.plRestaurar)
        Me.Controls.Add(Me.btAjuda)
        Me.Controls.Add(Me.plPastas)
        Me.Controls.Add(Me.btCancelar)
        Me.Controls.Add(Me.btSeguinte)
        Me.Controls.Add(Me.btAnterior)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "servidor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Servidor de base de dados"
        Me.Panel1.ResumeLayout(False)
        Me.plEntrada.ResumeLayout(False)
        Me.plLogin.ResumeLayout(False)
        Me.plVaziaDemo.ResumeLayout(False)
        Me.plPlano.ResumeLayout(False)
        Me.plRestaurar.ResumeLayout(False)
        Me.plFim.ResumeLayout(False)
        Me.plCopiarRestaurar.ResumeLayout(False)
        Me.plIntervenientes.ResumeLayout(False)
        Me.plPastas.ResumeLayout(False)
        Me.plSA.ResumeLayout(False)
        Me.plPastaBD.ResumeLayout(False)
        Me.plPreEntrada.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
