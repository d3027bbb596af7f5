Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports seguros.Funcoes
Imports seguros.StdSt

Partial Public Class Principal
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Principal))
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.Agente = New System.Windows.Forms.StatusBarPanel
        Me.Utilizador = New System.Windows.Forms.StatusBarPanel
        Me.Estado = New System.Windows.Forms.StatusBarPanel
        Me.MenuPrincipal = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.menuIniciarSessao = New System.Windows.Forms.MenuItem
        Me.menuSair = New System.Windows.Forms.MenuItem
        Me.menuEntidade = New System.Windows.Forms.MenuItem
        Me.menuEntidades = New System.Windows.Forms.MenuItem
        Me.menuCredores = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.menuSinistrados = New System.Windows.Forms.MenuItem
        Me.miSinistradosParticipacoes = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.miContactosEntidades = New System.Windows.Forms.MenuItem
        Me.miContactosCredores = New System.Windows.Forms.MenuItem
        Me.miContactosSinistrados = New System.Windows.Forms.MenuItem
        Me.miContactosCompanhias = New System.Windows.Forms.MenuItem
        Me.menuProducao = New System.Windows.Forms.MenuItem
        Me.menuPropostas = New System.Windows.Forms.MenuItem
        Me.menuPropostasFicha = New System.Windows.Forms.MenuItem
        Me.menuPropostasAprovacoes = New System.Windows.Forms.MenuItem
        Me.MenuPropostasReprovacoes = New System.Windows.Forms.MenuItem
        Me.miCertificadosPropostas = New System.Windows.Forms.MenuItem
        Me.menuApolices = New System.Windows.Forms.MenuItem
        Me.menuApolicesFicha = New System.Windows.Forms.MenuItem
        Me.MenuApolicesRescisoes = New System.Windows.Forms.MenuItem
        Me.miCertificadosApolices = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.menuPremios = New System.Windows.Forms.MenuItem
        Me.menuEstornos = New System.Windows.Forms.MenuItem
        Me.menuSinistros = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuCobrancasPremios = New System.Windows.Forms.MenuItem
        Me.MenuCobrancasEstornos = New System.Windows.Forms.MenuItem
        Me.MenuCobrancasSinistros = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuRecibosDevolucoes = New System.Windows.Forms.MenuItem
        Me.MenuEstornosDevolucoes = New System.Windows.Forms.MenuItem
        Me.MenuSinistrosDevolucoes = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.menuCaixa = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.menuParticipacoes = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.menuPrestacao = New System.Windows.Forms.MenuItem
        Me.menuReciboCompanhia = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.miImportacaoCompanhia = New System.Windows.Forms.MenuItem
        Me.menuAnalise = New System.Windows.Forms.MenuItem
        Me.MenuCadastro = New System.Windows.Forms.MenuItem
        Me.miFiltros = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.menuFolhaCaixa = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.miAnaliseConjunta = New System.Windows.Forms.MenuItem
        Me.miAgenda = New System.Windows.Forms.MenuItem
        Me.miAgendaFiltros = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.miAgendaActiva = New System.Windows.Forms.MenuItem
        Me.miAgendaAvisado = New System.Windows.Forms.MenuItem
        Me.menuConfiguracoes = New System.Windows.Forms.MenuItem
        Me.MenuIntervenientes = New System.Windows.Forms.MenuItem
        Me.menuAgentes = New System.Windows.Forms.MenuItem
        Me.menuCompanhias = New System.Windows.Forms.MenuItem
        Me.menuColaboradores = New System.Windows.Forms.MenuItem
        Me.MenuItem34 = New System.Windows.Forms.MenuItem
        Me.menuGrupos = New System.Windows.Forms.MenuItem
        Me.miAuditoria = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.menuRamos = New System.Windows.Forms.MenuItem
        Me.menuTabelas = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.menuOpcoes = New System.Windows.Forms.MenuItem
        Me.MenuConfigGerais = New System.Windows.Forms.MenuItem
        Me.MenuPassword = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuLegalizar = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuBaseDados = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.miRestaurarFiltros = New System.Windows.Forms.MenuItem
        Me.miRestaurarRelatorios = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuAlinhaH = New System.Windows.Forms.MenuItem
        Me.MenuAlinhaV = New System.Windows.Forms.MenuItem
        Me.MenuAlinhaC = New System.Windows.Forms.MenuItem
        Me.MenuItem33 = New System.Windows.Forms.MenuItem
        Me.miDicas = New System.Windows.Forms.MenuItem
        Me.miBarra = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuAlinhaR = New System.Windows.Forms.MenuItem
        Me.MenuFecharTudo = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.menuTopicos = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.miQuaritix = New System.Windows.Forms.MenuItem
        Me.miQuaritixSeguros = New System.Windows.Forms.MenuItem
        Me.miActualizacoes = New System.Windows.Forms.MenuItem
        Me.miSugestoes = New System.Windows.Forms.MenuItem
        Me.miSuporte = New System.Windows.Forms.MenuItem
        Me.miMail = New System.Windows.Forms.MenuItem
        Me.miPedirLicenca = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.miActualizacoes2 = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.menuSobre = New System.Windows.Forms.MenuItem
        Me.plSessao = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lkQuaritix = New System.Windows.Forms.LinkLabel
        Me.lkBaseDados = New System.Windows.Forms.LinkLabel
        Me.btAjuda = New System.Windows.Forms.Button
        Me.btSair = New System.Windows.Forms.Button
        Me.btConfirmar = New System.Windows.Forms.Button
        Me.txPass = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ltColaborador = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ltAgente = New System.Windows.Forms.ListBox
        Me.pcLogo = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.pcQuaritix = New System.Windows.Forms.PictureBox
        Me.tbFerramentas = New System.Windows.Forms.ToolBar
        Me.tbFiltros = New System.Windows.Forms.ToolBarButton
        Me.tbAgenda = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.tbNovos = New System.Windows.Forms.ToolBarButton
        Me.cmNovosRegistos = New System.Windows.Forms.ContextMenu
        Me.miNovoSegurado = New System.Windows.Forms.MenuItem
        Me.miNovoSinistrado = New System.Windows.Forms.MenuItem
        Me.MenuItem36 = New System.Windows.Forms.MenuItem
        Me.miNovoProposta = New System.Windows.Forms.MenuItem
        Me.miNovoApolice = New System.Windows.Forms.MenuItem
        Me.MenuItem45 = New System.Windows.Forms.MenuItem
        Me.MenuItem39 = New System.Windows.Forms.MenuItem
        Me.miNovoPremio = New System.Windows.Forms.MenuItem
        Me.miNovoEstorno = New System.Windows.Forms.MenuItem
        Me.miNovoSinistro = New System.Windows.Forms.MenuItem
        Me.MenuItem38 = New System.Windows.Forms.MenuItem
        Me.miNovoCobPremio = New System.Windows.Forms.MenuItem
        Me.miNovoCobEstorno = New System.Windows.Forms.MenuItem
        Me.miNovoCobSinistro = New System.Windows.Forms.MenuItem
        Me.miNovoParticipacao = New System.Windows.Forms.MenuItem
        Me.MenuItem37 = New System.Windows.Forms.MenuItem
        Me.miNovoCaixa = New System.Windows.Forms.MenuItem
        Me.MenuItem47 = New System.Windows.Forms.MenuItem
        Me.miNovoDevolucao = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.miNovoPrestacaoContas = New System.Windows.Forms.MenuItem
        Me.miNovoReciboCompanhia = New System.Windows.Forms.MenuItem
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.tbSegurados = New System.Windows.Forms.ToolBarButton
        Me.tbCadastro = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
        Me.tbApolices = New System.Windows.Forms.ToolBarButton
        Me.tbPremios = New System.Windows.Forms.ToolBarButton
        Me.tbEstornos = New System.Windows.Forms.ToolBarButton
        Me.tbSinistros = New System.Windows.Forms.ToolBarButton
        Me.tbParticipacoes = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.tbCaixa = New System.Windows.Forms.ToolBarButton
        Me.tbFolhaCaixa = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton
        Me.tbPrestacao = New System.Windows.Forms.ToolBarButton
        Me.tbReciboCompanhia = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.tbDicas = New System.Windows.Forms.ToolBarButton
        Me.ilIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.lbDemonstracao = New System.Windows.Forms.Label
        Me.plFiltros = New System.Windows.Forms.Panel
        Me.tvFiltros = New System.Windows.Forms.TreeView
        Me.cmFiltros = New System.Windows.Forms.ContextMenu
        Me.miAbrir = New System.Windows.Forms.MenuItem
        Me.miAbrirNovaJanela = New System.Windows.Forms.MenuItem
        Me.miEditarFiltro = New System.Windows.Forms.MenuItem
        Me.miSeparaAbrir = New System.Windows.Forms.MenuItem
        Me.miActualizar = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.miExpandeFiltros = New System.Windows.Forms.MenuItem
        Me.miRecolheFiltros = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.miAgendaFiltrosMenu = New System.Windows.Forms.MenuItem
        Me.miSeparaActualizar = New System.Windows.Forms.MenuItem
        Me.miInicial = New System.Windows.Forms.MenuItem
        Me.miAgendar = New System.Windows.Forms.MenuItem
        Me.miSeparaApagar = New System.Windows.Forms.MenuItem
        Me.miApagar = New System.Windows.Forms.MenuItem
        Me.imIconsFiltros = New System.Windows.Forms.ImageList(Me.components)
        Me.slSeparador = New System.Windows.Forms.Splitter
        Me.lbDemoErro = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.miExecutarSQL = New System.Windows.Forms.MenuItem
        CType(Me.Agente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Utilizador, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Estado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.plSessao.SuspendLayout()
        Me.plFiltros.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 396)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.Agente, Me.Utilizador, Me.Estado})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(656, 22)
        Me.StatusBar1.TabIndex = 0
        '
        'Agente
        '
        Me.Agente.Width = 200
        '
        'Utilizador
        '
        Me.Utilizador.Width = 200
        '
        'Estado
        '
        Me.Estado.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.Estado.Text = "Pronto"
        Me.Estado.Width = 240
        '
        'MenuPrincipal
        '
        Me.MenuPrincipal.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.menuEntidade, Me.menuProducao, Me.menuAnalise, Me.miAgenda, Me.menuConfiguracoes, Me.MenuItem2, Me.MenuItem25})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuIniciarSessao, Me.menuSair})
        Me.MenuItem1.Text = "&Acção"
        '
        'menuIniciarSessao
        '
        Me.menuIniciarSessao.Index = 0
        Me.menuIniciarSessao.Text = "&Iniciar sessão"
        '
        'menuSair
        '
        Me.menuSair.Index = 1
        Me.menuSair.Text = "Sai&r"
        '
        'menuEntidade
        '
        Me.menuEntidade.Index = 1
        Me.menuEntidade.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuEntidades, Me.menuCredores, Me.MenuItem19, Me.MenuItem17})
        Me.menuEntidade.Text = "&Entidades"
        '
        'menuEntidades
        '
        Me.menuEntidades.Index = 0
        Me.menuEntidades.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftS
        Me.menuEntidades.Text = "&Tomadores/Segurados"
        '
        'menuCredores
        '
        Me.menuCredores.Index = 1
        Me.menuCredores.Text = "&Credores"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 2
        Me.MenuItem19.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuSinistrados, Me.miSinistradosParticipacoes})
        Me.MenuItem19.Text = "S&inistrados"
        '
        'menuSinistrados
        '
        Me.menuSinistrados.Index = 0
        Me.menuSinistrados.Text = "&Listagem/Ficha Sinistrado"
        '
        'miSinistradosParticipacoes
        '
        Me.miSinistradosParticipacoes.Index = 1
        Me.miSinistradosParticipacoes.Text = "&Sinistrados em participações"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 3
        Me.MenuItem17.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miContactosEntidades, Me.miContactosCredores, Me.miContactosSinistrados, Me.miContactosCompanhias})
        Me.MenuItem17.Text = "C&ontactos de"
        '
        'miContactosEntidades
        '
        Me.miContactosEntidades.Index = 0
        Me.miContactosEntidades.Text = "&Tomadores/Segurados"
        '
        'miContactosCredores
        '
        Me.miContactosCredores.Index = 1
        Me.miContactosCredores.Text = "&Credores"
        '
        'miContactosSinistrados
        '
        Me.miContactosSinistrados.Index = 2
        Me.miContactosSinistrados.Text = "S&inistrados"
        '
        'miContactosCompanhias
        '
        Me.miContactosCompanhias.Index = 3
        Me.miContactosCompanhias.Text = "C&onmpanhias"
        '
        'menuProducao
        '
        Me.menuProducao.Index = 2
        Me.menuProducao.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuPropostas, Me.menuApolices, Me.MenuItem6, Me.MenuItem7, Me.MenuItem18, Me.MenuItem5, Me.MenuItem10, Me.menuCaixa, Me.MenuItem20, Me.menuParticipacoes, Me.MenuItem12, Me.menuPrestacao, Me.menuReciboCompanhia, Me.MenuItem27, Me.miImportacaoCompanhia})
        Me.menuProducao.Text = "&Produção"
        '
        'menuPropostas
        '
        Me.menuPropostas.Index = 0
        Me.menuPropostas.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuPropostasFicha, Me.menuPropostasAprovacoes, Me.MenuPropostasReprovacoes, Me.miCertificadosPropostas})
        Me.menuPropostas.Text = "&Propostas"
        '
        'menuPropostasFicha
        '
        Me.menuPropostasFicha.Index = 0
        Me.menuPropostasFicha.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftP
        Me.menuPropostasFicha.Text = "&Listagem/Ficha Proposta"
        '
        'menuPropostasAprovacoes
        '
        Me.menuPropostasAprovacoes.Index = 1
        Me.menuPropostasAprovacoes.Text = "&Aprovadas/Convertidas"
        '
        'MenuPropostasReprovacoes
        '
        Me.MenuPropostasReprovacoes.Index = 2
        Me.MenuPropostasReprovacoes.Text = "&Reprovadas"
        '
        'miCertificadosPropostas
        '
        Me.miCertificadosPropostas.Index = 3
        Me.miCertificadosPropostas.Text = "&Certificados"
        '
        'menuApolices
        '
        Me.menuApolices.Index = 1
        Me.menuApolices.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuApolicesFicha, Me.MenuApolicesRescisoes, Me.miCertificadosApolices})
        Me.menuApolices.Text = "&Apólices"
        '
        'menuApolicesFicha
        '
        Me.menuApolicesFicha.Index = 0
        Me.menuApolicesFicha.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftA
        Me.menuApolicesFicha.Text = "&Listagem/Ficha Apólice"
        '
        'MenuApolicesRescisoes
        '
        Me.MenuApolicesRescisoes.Index = 1
        Me.MenuApolicesRescisoes.Text = "&Rescisões"
        '
        'miCertificadosApolices
        '
        Me.miCertificadosApolices.Index = 2
        Me.miCertificadosApolices.Text = "&Certificados"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 2
        Me.MenuItem6.Text = "-"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 3
        Me.MenuItem7.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuPremios, Me.menuEstornos, Me.menuSinistros})
        Me.MenuItem7.Text = "&Recibos"
        '
        'menuPremios
        '
        Me.menuPremios.Index = 0
        Me.menuPremios.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.menuPremios.Text = "&Prémios"
        '
        'menuEstornos
        '
        Me.menuEstornos.Index = 1
        Me.menuEstornos.Shortcut = System.Windows.Forms.Shortcut.CtrlE
        Me.menuEstornos.Text = "&Estornos"
        '
        'menuSinistros
        '
        Me.menuSinistros.Index = 2
        Me.menuSinistros.Text = "&Sinistros"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 4
        Me.MenuItem18.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuCobrancasPremios, Me.MenuCobrancasEstornos, Me.MenuCobrancasSinistros})
        Me.MenuItem18.Text = "C&obranças"
        '
        'MenuCobrancasPremios
        '
        Me.MenuCobrancasPremios.Index = 0
        Me.MenuCobrancasPremios.Text = "&Prémios"
        '
        'MenuCobrancasEstornos
        '
        Me.MenuCobrancasEstornos.Index = 1
        Me.MenuCobrancasEstornos.Text = "&Estornos"
        '
        'MenuCobrancasSinistros
        '
        Me.MenuCobrancasSinistros.Index = 2
        Me.MenuCobrancasSinistros.Text = "&Sinistros"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 5
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuRecibosDevolucoes, Me.MenuEstornosDevolucoes, Me.MenuSinistrosDevolucoes})
        Me.MenuItem5.Text = "&Devoluções"
        '
        'MenuRecibosDevolucoes
        '
        Me.MenuRecibosDevolucoes.Index = 0
        Me.MenuRecibosDevolucoes.Text = "&Prémios"
        '
        'MenuEstornosDevolucoes
        '
        Me.MenuEstornosDevolucoes.Index = 1
        Me.MenuEstornosDevolucoes.Text = "&Estornos"
        '
        'MenuSinistrosDevolucoes
        '
        Me.MenuSinistrosDevolucoes.Index = 2
        Me.MenuSinistrosDevolucoes.Text = "&Sinistros"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 6
        Me.MenuItem10.Text = "-"
        '
        'menuCaixa
        '
        Me.menuCaixa.Index = 7
        Me.menuCaixa.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftC
        Me.menuCaixa.Text = "&Caixa"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 8
        Me.MenuItem20.Text = "-"
        '
        'menuParticipacoes
        '
        Me.menuParticipacoes.Index = 9
        Me.menuParticipacoes.Text = "Par&ticipações"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 10
        Me.MenuItem12.Text = "-"
        '
        'menuPrestacao
        '
        Me.menuPrestacao.Index = 11
        Me.menuPrestacao.Text = "Pres&tação de contas"
        '
        'menuReciboCompanhia
        '
        Me.menuReciboCompanhia.Index = 12
        Me.menuReciboCompanhia.Text = "Recib&o para Companhia"
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 13
        Me.MenuItem27.Text = "-"
        '
        'miImportacaoCompanhia
        '
        Me.miImportacaoCompanhia.Index = 14
        Me.miImportacaoCompanhia.Text = "Importação da &companhia"
        '
        'menuAnalise
        '
        Me.menuAnalise.Index = 3
        Me.menuAnalise.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuCadastro, Me.miFiltros, Me.MenuItem14, Me.menuFolhaCaixa, Me.MenuItem16, Me.miAnaliseConjunta})
        Me.menuAnalise.Text = "Análise"
        '
        'MenuCadastro
        '
        Me.MenuCadastro.Index = 0
        Me.MenuCadastro.Shortcut = System.Windows.Forms.Shortcut.F3
        Me.MenuCadastro.Text = "Ca&dastro completo"
        '
        'miFiltros
        '
        Me.miFiltros.Index = 1
        Me.miFiltros.Shortcut = System.Windows.Forms.Shortcut.F7
        Me.miFiltros.Text = "F&iltros"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 2
        Me.MenuItem14.Text = "-"
        '
        'menuFolhaCaixa
        '
        Me.menuFolhaCaixa.Index = 3
        Me.menuFolhaCaixa.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF
        Me.menuFolhaCaixa.Text = "&Folha de caixa"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 4
        Me.MenuItem16.Text = "-"
        '
        'miAnaliseConjunta
        '
        Me.miAnaliseConjunta.Index = 5
        Me.miAnaliseConjunta.Text = "Análise &conjunta"
        '
        'miAgenda
        '
        Me.miAgenda.Index = 4
        Me.miAgenda.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAgendaFiltros, Me.MenuItem13, Me.miAgendaActiva, Me.miAgendaAvisado})
        Me.miAgenda.Text = "A&genda"
        '
        'miAgendaFiltros
        '
        Me.miAgendaFiltros.Index = 0
        Me.miAgendaFiltros.Text = "&Ver agenda"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 1
        Me.MenuItem13.Text = "-"
        '
        'miAgendaActiva
        '
        Me.miAgendaActiva.Checked = True
        Me.miAgendaActiva.Index = 2
        Me.miAgendaActiva.Text = "Agenda a&ctiva"
        '
        'miAgendaAvisado
        '
        Me.miAgendaAvisado.Checked = True
        Me.miAgendaAvisado.Index = 3
        Me.miAgendaAvisado.Text = "&Quer ser avisado"
        '
        'menuConfiguracoes
        '
        Me.menuConfiguracoes.Index = 5
        Me.menuConfiguracoes.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuIntervenientes, Me.MenuItem8, Me.menuRamos, Me.menuTabelas, Me.MenuItem23, Me.menuOpcoes})
        Me.menuConfiguracoes.Text = "&Configurações"
        '
        'MenuIntervenientes
        '
        Me.MenuIntervenientes.Index = 0
        Me.MenuIntervenientes.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuAgentes, Me.menuCompanhias, Me.menuColaboradores, Me.MenuItem34, Me.menuGrupos, Me.miAuditoria})
        Me.MenuIntervenientes.Text = "&Intervenientes"
        '
        'menuAgentes
        '
        Me.menuAgentes.Index = 0
        Me.menuAgentes.Text = "&Agentes"
        '
        'menuCompanhias
        '
        Me.menuCompanhias.Index = 1
        Me.menuCompanhias.Text = "&Companhias"
        '
        'menuColaboradores
        '
        Me.menuColaboradores.Index = 2
        Me.menuColaboradores.Text = "C&olaboradores"
        '
        'MenuItem34
        '
        Me.MenuItem34.Index = 3
        Me.MenuItem34.Text = "-"
        '
        'menuGrupos
        '
        Me.menuGrupos.Index = 4
        Me.menuGrupos.Text = "&Grupos/permissões"
        '
        'miAuditoria
        '
        Me.miAuditoria.Index = 5
        Me.miAuditoria.Text = "A&uditoria"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 1
        Me.MenuItem8.Text = "-"
        '
        'menuRamos
        '
        Me.menuRamos.Index = 2
        Me.menuRamos.Text = "&Ramos"
        '
        'menuTabelas
        '
        Me.menuTabelas.Index = 3
        Me.menuTabelas.Text = "&Tabelas"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 4
        Me.MenuItem23.Text = "-"
        '
        'menuOpcoes
        '
        Me.menuOpcoes.Index = 5
        Me.menuOpcoes.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuConfigGerais, Me.MenuPassword, Me.MenuItem4, Me.MenuLegalizar, Me.MenuItem11, Me.MenuBaseDados, Me.miExecutarSQL, Me.MenuItem29, Me.miRestaurarFiltros, Me.miRestaurarRelatorios})
        Me.menuOpcoes.Text = "&Opções"
        '
        'MenuConfigGerais
        '
        Me.MenuConfigGerais.Index = 0
        Me.MenuConfigGerais.Text = "&Gerais..."
        '
        'MenuPassword
        '
        Me.MenuPassword.Index = 1
        Me.MenuPassword.Text = "&Alterar palavra-passe"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        Me.MenuItem4.Text = "-"
        '
        'MenuLegalizar
        '
        Me.MenuLegalizar.Index = 3
        Me.MenuLegalizar.Text = "&Legalizar"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 4
        Me.MenuItem11.Text = "-"
        '
        'MenuBaseDados
        '
        Me.MenuBaseDados.Index = 5
        Me.MenuBaseDados.Text = "&Base de dados"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 7
        Me.MenuItem29.Text = "-"
        '
        'miRestaurarFiltros
        '
        Me.miRestaurarFiltros.Index = 8
        Me.miRestaurarFiltros.Text = "Restaurar &filtros"
        '
        'miRestaurarRelatorios
        '
        Me.miRestaurarRelatorios.Index = 9
        Me.miRestaurarRelatorios.Text = "Restaurar &relatórios"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 6
        Me.MenuItem2.MdiList = True
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3, Me.MenuItem33, Me.miDicas, Me.miBarra, Me.MenuItem9, Me.MenuAlinhaR, Me.MenuFecharTudo})
        Me.MenuItem2.Text = "&Janelas"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 0
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuAlinhaH, Me.MenuAlinhaV, Me.MenuAlinhaC})
        Me.MenuItem3.Text = "&Alinhar"
        '
        'MenuAlinhaH
        '
        Me.MenuAlinhaH.Index = 0
        Me.MenuAlinhaH.Text = "&Horizontal"
        '
        'MenuAlinhaV
        '
        Me.MenuAlinhaV.Index = 1
        Me.MenuAlinhaV.Text = "&Vertical"
        '
        'MenuAlinhaC
        '
        Me.MenuAlinhaC.Index = 2
        Me.MenuAlinhaC.Text = "&Cascata"
        '
        'MenuItem33
        '
        Me.MenuItem33.Index = 1
        Me.MenuItem33.Text = "-"
        '
        'miDicas
        '
        Me.miDicas.Index = 2
        Me.miDicas.Text = "&Dicas"
        '
        'miBarra
        '
        Me.miBarra.Index = 3
        Me.miBarra.Text = "&Barra de ferramentas"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 4
        Me.MenuItem9.Text = "-"
        '
        'MenuAlinhaR
        '
        Me.MenuAlinhaR.Index = 5
        Me.MenuAlinhaR.Text = "&Reorganizar ícones"
        '
        'MenuFecharTudo
        '
        Me.MenuFecharTudo.Index = 6
        Me.MenuFecharTudo.Text = "&Fechar tudo"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 7
        Me.MenuItem25.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuTopicos, Me.MenuItem26, Me.miPedirLicenca, Me.MenuItem15, Me.miActualizacoes2, Me.MenuItem30, Me.menuSobre})
        Me.MenuItem25.Text = "&Ajuda"
        '
        'menuTopicos
        '
        Me.menuTopicos.Index = 0
        Me.menuTopicos.Text = "&Tópicos"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 1
        Me.MenuItem26.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miQuaritix, Me.miQuaritixSeguros, Me.miActualizacoes, Me.miSugestoes, Me.miSuporte, Me.miMail})
        Me.MenuItem26.Text = "&Internet"
        '
        'miQuaritix
        '
        Me.miQuaritix.Index = 0
        Me.miQuaritix.Text = "&Fornecedor.example"
        '
        'miQuaritixSeguros
        '
        Me.miQuaritixSeguros.Index = 1
        Me.miQuaritixSeguros.Text = "Quaritix Seguros &Profissional"
        '
        'miActualizacoes
        '
        Me.miActualizacoes.Index = 2
        Me.miActualizacoes.Text = "&Actualizações"
        '
        'miSugestoes
        '
        Me.miSugestoes.Index = 3
        Me.miSugestoes.Text = "S&ugestões"
        '
        'miSuporte
        '
        Me.miSuporte.Index = 4
        Me.miSuporte.Text = "Sup&orte on-line"
        '
        'miMail
        '
        Me.miMail.Index = 5
        Me.miMail.Text = "suporte@fornecedor.example"
        '
        'miPedirLicenca
        '
        Me.miPedirLicenca.Index = 2
        Me.miPedirLicenca.Text = "Pedir &licença"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 3
        Me.MenuItem15.Text = "-"
        '
        'miActualizacoes2
        '
        Me.miActualizacoes2.Index = 4
        Me.miActualizacoes2.Text = "&Actualizações"
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 5
        Me.MenuItem30.Text = "-"
        '
        'menuSobre
        '
        Me.menuSobre.Index = 6
        Me.menuSobre.Text = "S&obre"
        '
        'plSessao
        '
        Me.plSessao.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.plSessao.Controls.Add(Me.Label7)
        Me.plSessao.Controls.Add(Me.Label6)
        Me.plSessao.Controls.Add(Me.Label5)
        Me.plSessao.Controls.Add(Me.lkQuaritix)
        Me.plSessao.Controls.Add(Me.lkBaseDados)
        Me.plSessao.Controls.Add(Me.btAjuda)
        Me.plSessao.Controls.Add(Me.btSair)
        Me.plSessao.Controls.Add(Me.btConfirmar)
        Me.plSessao.Controls.Add(Me.txPass)
        Me.plSessao.Controls.Add(Me.Label4)
        Me.plSessao.Controls.Add(Me.Label3)
        Me.plSessao.Controls.Add(Me.ltColaborador)
        Me.plSessao.Controls.Add(Me.Label2)
        Me.plSessao.Controls.Add(Me.ltAgente)
        Me.plSessao.Controls.Add(Me.pcLogo)
        Me.plSessao.Controls.Add(Me.Label1)
        Me.plSessao.Controls.Add(Me.pcQuaritix)
        Me.plSessao.Location = New System.Drawing.Point(8, 56)
        Me.plSessao.Name = "plSessao"
        Me.plSessao.Size = New System.Drawing.Size(640, 328)
        Me.plSessao.TabIndex = 0
        Me.plSessao.Visible = False
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(224, 232)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 32)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "3."
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(224, 128)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 32)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "2."
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(224, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 32)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "1."
        '
        'lkQuaritix
        '
        Me.lkQuaritix.Location = New System.Drawing.Point(24, 176)
        Me.lkQuaritix.Name = "lkQuaritix"
        Me.lkQuaritix.Size = New System.Drawing.Size(96, 23)
        Me.lkQuaritix.TabIndex = 7
        Me.lkQuaritix.TabStop = True
        Me.lkQuaritix.Text = "www.fornecedor.example"
        Me.lkQuaritix.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lkBaseDados
        '
        Me.lkBaseDados.Location = New System.Drawing.Point(16, 224)
        Me.lkBaseDados.Name = "lkBaseDados"
        Me.lkBaseDados.Size = New System.Drawing.Size(152, 72)
        Me.lkBaseDados.TabIndex = 6
        Me.lkBaseDados.TabStop = True
        Me.lkBaseDados.Text = "Tudo indica que tem problemas de configurações. Configure aqui a base de dados para poder começar a trabalhar."
        Me.lkBaseDados.Visible = False
        '
        'btAjuda
        '
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(448, 272)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 2
        Me.btAjuda.Text = "&Ajuda"
        '
        'btSair
        '
        Me.btSair.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btSair.Location = New System.Drawing.Point(528, 272)
        Me.btSair.Name = "btSair"
        Me.btSair.TabIndex = 3
        Me.btSair.Text = "&Sair"
        '
        'btConfirmar
        '
        Me.btConfirmar.Enabled = False
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(368, 272)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 1
        Me.btConfirmar.Text = "&Confirmar"
        '
        'txPass
        '
        Me.txPass.Location = New System.Drawing.Point(264, 240)
        Me.txPass.MaxLength = 10
        Me.txPass.Name = "txPass"
        Me.txPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txPass.Size = New System.Drawing.Size(256, 20)
        Me.txPass.TabIndex = 0
        Me.txPass.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(264, 224)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Palavra-passe"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(264, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Colaborador"
        '
        'ltColaborador
        '
        Me.ltColaborador.Location = New System.Drawing.Point(264, 128)
        Me.ltColaborador.Name = "ltColaborador"
        Me.ltColaborador.Size = New System.Drawing.Size(336, 82)
        Me.ltColaborador.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(264, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Agente"
        '
        'ltAgente
        '
        Me.ltAgente.BackColor = System.Drawing.SystemColors.Window
        Me.ltAgente.Location = New System.Drawing.Point(264, 48)
        Me.ltAgente.Name = "ltAgente"
        Me.ltAgente.Size = New System.Drawing.Size(336, 56)
        Me.ltAgente.TabIndex = 4
        '
        'pcLogo
        '
        Me.pcLogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pcLogo.Location = New System.Drawing.Point(56, 72)
        Me.pcLogo.Name = "pcLogo"
        Me.pcLogo.Size = New System.Drawing.Size(32, 32)
        Me.pcLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pcLogo.TabIndex = 1
        Me.pcLogo.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(280, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bem-vindo(a) ao Quaritix Seguros Profissional"
        '
        'pcQuaritix
        '
        Me.pcQuaritix.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pcQuaritix.Image = CType(resources.GetObject("pcQuaritix.Image"), System.Drawing.Image)
        Me.pcQuaritix.Location = New System.Drawing.Point(24, 144)
        Me.pcQuaritix.Name = "pcQuaritix"
        Me.pcQuaritix.Size = New System.Drawing.Size(100, 26)
        Me.pcQuaritix.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pcQuaritix.TabIndex = 8
        Me.pcQuaritix.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pcQuaritix, "www.fornecedor.example")
        '
        'tbFerramentas
        '
        Me.tbFerramentas.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbFerramentas.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbFiltros, Me.tbAgenda, Me.ToolBarButton1, Me.tbNovos, Me.ToolBarButton2, Me.tbSegurados, Me.tbCadastro, Me.ToolBarButton5, Me.tbApolices, Me.tbPremios, Me.tbEstornos, Me.tbSinistros, Me.tbParticipacoes, Me.ToolBarButton4, Me.tbCaixa, Me.tbFolhaCaixa, Me.ToolBarButton6, Me.tbPrestacao, Me.tbReciboCompanhia, Me.ToolBarButton3, Me.tbDicas})
        Me.tbFerramentas.ButtonSize = New System.Drawing.Size(39, 36)
        Me.tbFerramentas.DropDownArrows = True
        Me.tbFerramentas.ImageList = Me.ilIcons
        Me.tbFerramentas.Location = New System.Drawing.Point(0, 0)
        Me.tbFerramentas.Name = "tbFerramentas"
        Me.tbFerramentas.ShowToolTips = True
        Me.tbFerramentas.Size = New System.Drawing.Size(656, 44)
        Me.tbFerramentas.TabIndex = 4
        Me.tbFerramentas.Wrappable = False
        '
        'tbFiltros
        '
        Me.tbFiltros.ImageIndex = 0
        Me.tbFiltros.ToolTipText = "Filtros"
        '
        'tbAgenda
        '
        Me.tbAgenda.ImageIndex = 6
        Me.tbAgenda.ToolTipText = "Agenda"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbNovos
        '
        Me.tbNovos.DropDownMenu = Me.cmNovosRegistos
        Me.tbNovos.ImageIndex = 15
        Me.tbNovos.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.tbNovos.ToolTipText = "Novo tomador/segurado"
        '
        'cmNovosRegistos
        '
        Me.cmNovosRegistos.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miNovoSegurado, Me.miNovoSinistrado, Me.MenuItem36, Me.miNovoProposta, Me.miNovoApolice, Me.MenuItem45, Me.MenuItem39, Me.MenuItem38, Me.miNovoParticipacao, Me.MenuItem37, Me.miNovoCaixa, Me.MenuItem47, Me.miNovoDevolucao, Me.MenuItem21, Me.miNovoPrestacaoContas, Me.miNovoReciboCompanhia})
        '
        'miNovoSegurado
        '
        Me.miNovoSegurado.Index = 0
        Me.miNovoSegurado.Text = "Tomador/Segurado"
        '
        'miNovoSinistrado
        '
        Me.miNovoSinistrado.Index = 1
        Me.miNovoSinistrado.Text = "Sinistrado"
        '
        'MenuItem36
        '
        Me.MenuItem36.Index = 2
        Me.MenuItem36.Text = "-"
        '
        'miNovoProposta
        '
        Me.miNovoProposta.Index = 3
        Me.miNovoProposta.Text = "Proposta"
        '
        'miNovoApolice
        '
        Me.miNovoApolice.Index = 4
        Me.miNovoApolice.Text = "Apólice"
        '
        'MenuItem45
        '
        Me.MenuItem45.Index = 5
        Me.MenuItem45.Text = "-"
        '
        'MenuItem39
        '
        Me.MenuItem39.Index = 6
        Me.MenuItem39.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miNovoPremio, Me.miNovoEstorno, Me.miNovoSinistro})
        Me.MenuItem39.Text = "Recibo"
        '
        'miNovoPremio
        '
        Me.miNovoPremio.Index = 0
        Me.miNovoPremio.Text = "Prémio"
        '
        'miNovoEstorno
        '
        Me.miNovoEstorno.Index = 1
        Me.miNovoEstorno.Text = "Estorno"
        '
        'miNovoSinistro
        '
        Me.miNovoSinistro.Index = 2
        Me.miNovoSinistro.Text = "Sinistro"
        '
        'MenuItem38
        '
        Me.MenuItem38.Index = 7
        Me.MenuItem38.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miNovoCobPremio, Me.miNovoCobEstorno, Me.miNovoCobSinistro})
        Me.MenuItem38.Text = "Cobrança"
        '
        'miNovoCobPremio
        '
        Me.miNovoCobPremio.Index = 0
        Me.miNovoCobPremio.Text = "Prémio"
        '
        'miNovoCobEstorno
        '
        Me.miNovoCobEstorno.Index = 1
        Me.miNovoCobEstorno.Text = "Estorno"
        '
        'miNovoCobSinistro
        '
        Me.miNovoCobSinistro.Index = 2
        Me.miNovoCobSinistro.Text = "Sinistro"
        '
        'miNovoParticipacao
        '
        Me.miNovoParticipacao.Index = 8
        Me.miNovoParticipacao.Text = "Participação"
        '
        'MenuItem37
        '
        Me.MenuItem37.Index = 9
        Me.MenuItem37.Text = "-"
        '
        'miNovoCaixa
        '
        Me.miNovoCaixa.Index = 10
        Me.miNovoCaixa.Text = "Caixa"
        '
        'MenuItem47
        '
        Me.MenuItem47.Index = 11
        Me.MenuItem47.Text = "-"
        '
        'miNovoDevolucao
        '
        Me.miNovoDevolucao.Index = 12
        Me.miNovoDevolucao.Text = "Devoluções/Rescisões"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 13
        Me.MenuItem21.Text = "-"
        '
        'miNovoPrestacaoContas
        '
        Me.miNovoPrestacaoContas.Index = 14
        Me.miNovoPrestacaoContas.Text = "Prestação de contas"
        '
        'miNovoReciboCompanhia
        '
        Me.miNovoReciboCompanhia.Index = 15
        Me.miNovoReciboCompanhia.Text = "Recibo para companhia"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbSegurados
        '
        Me.tbSegurados.ImageIndex = 3
        Me.tbSegurados.ToolTipText = "Tomadores/Segurados"
        '
        'tbCadastro
        '
        Me.tbCadastro.ImageIndex = 13
        Me.tbCadastro.ToolTipText = "Cadastro completo"
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbApolices
        '
        Me.tbApolices.ImageIndex = 7
        Me.tbApolices.ToolTipText = "Apólices"
        '
        'tbPremios
        '
        Me.tbPremios.ImageIndex = 8
        Me.tbPremios.ToolTipText = "Prémios"
        '
        'tbEstornos
        '
        Me.tbEstornos.ImageIndex = 9
        Me.tbEstornos.ToolTipText = "Estornos"
        '
        'tbSinistros
        '
        Me.tbSinistros.ImageIndex = 10
        Me.tbSinistros.ToolTipText = "Sinistros"
        '
        'tbParticipacoes
        '
        Me.tbParticipacoes.ImageIndex = 14
        Me.tbParticipacoes.ToolTipText = "Participações"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbCaixa
        '
        Me.tbCaixa.ImageIndex = 11
        Me.tbCaixa.ToolTipText = "Caixa"
        '
        'tbFolhaCaixa
        '
        Me.tbFolhaCaixa.ImageIndex = 12
        Me.tbFolhaCaixa.ToolTipText = "Folha de caixa"
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbPrestacao
        '
        Me.tbPrestacao.ImageIndex = 5
        Me.tbPrestacao.ToolTipText = "Prestações de contas"
        '
        'tbReciboCompanhia
        '
        Me.tbReciboCompanhia.ImageIndex = 4
        Me.tbReciboCompanhia.ToolTipText = "Recibos para a companhia"
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbDicas
        '
        Me.tbDicas.ImageIndex = 2
        Me.tbDicas.ToolTipText = "Dicas"
        '
        'ilIcons
        '
        Me.ilIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ilIcons.ImageSize = New System.Drawing.Size(32, 32)
        Me.ilIcons.ImageStream = CType(resources.GetObject("ilIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'lbDemonstracao
        '
        Me.lbDemonstracao.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDemonstracao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDemonstracao.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbDemonstracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDemonstracao.ForeColor = System.Drawing.Color.Red
        Me.lbDemonstracao.Location = New System.Drawing.Point(400, 48)
        Me.lbDemonstracao.Name = "lbDemonstracao"
        Me.lbDemonstracao.Size = New System.Drawing.Size(248, 23)
        Me.lbDemonstracao.TabIndex = 6
        Me.lbDemonstracao.Text = "Em demonstação, clique para legalizar"
        Me.lbDemonstracao.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbDemonstracao.Visible = False
        '
        'plFiltros
        '
        Me.plFiltros.Controls.Add(Me.tvFiltros)
        Me.plFiltros.Dock = System.Windows.Forms.DockStyle.Left
        Me.plFiltros.Location = New System.Drawing.Point(0, 44)
        Me.plFiltros.Name = "plFiltros"
        Me.plFiltros.Size = New System.Drawing.Size(184, 352)
        Me.plFiltros.TabIndex = 8
        Me.plFiltros.Visible = False
        '
        'tvFiltros
        '
        Me.tvFiltros.ContextMenu = Me.cmFiltros
        Me.tvFiltros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvFiltros.HideSelection = False
        Me.tvFiltros.ImageList = Me.imIconsFiltros
        Me.tvFiltros.Location = New System.Drawing.Point(0, 0)
        Me.tvFiltros.Name = "tvFiltros"
        Me.tvFiltros.Size = New System.Drawing.Size(184, 352)
        Me.tvFiltros.TabIndex = 1
        '
        'cmFiltros
        '
        Me.cmFiltros.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAbrir, Me.miAbrirNovaJanela, Me.miEditarFiltro, Me.miSeparaAbrir, Me.miActualizar, Me.MenuItem22, Me.miExpandeFiltros, Me.miRecolheFiltros, Me.MenuItem24, Me.miAgendaFiltrosMenu, Me.miSeparaActualizar, Me.miInicial, Me.miAgendar, Me.miSeparaApagar, Me.miApagar})
        '
        'miAbrir
        '
        Me.miAbrir.DefaultItem = True
        Me.miAbrir.Index = 0
        Me.miAbrir.Text = "&Abrir"
        '
        'miAbrirNovaJanela
        '
        Me.miAbrirNovaJanela.Index = 1
        Me.miAbrirNovaJanela.Text = "Abrir numa &nova janela"
        '
        'miEditarFiltro
        '
        Me.miEditarFiltro.Index = 2
        Me.miEditarFiltro.Text = "&Editar"
        '
        'miSeparaAbrir
        '
        Me.miSeparaAbrir.Index = 3
        Me.miSeparaAbrir.Text = "-"
        '
        'miActualizar
        '
        Me.miActualizar.Index = 4
        Me.miActualizar.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.miActualizar.Text = "A&ctualizar"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 5
        Me.MenuItem22.Text = "-"
        '
        'miExpandeFiltros
        '
        Me.miExpandeFiltros.Index = 6
        Me.miExpandeFiltros.Text = "&Expande todos"
        '
        'miRecolheFiltros
        '
        Me.miRecolheFiltros.Index = 7
        Me.miRecolheFiltros.Text = "&Recolhe todos"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 8
        Me.MenuItem24.Text = "-"
        '
        'miAgendaFiltrosMenu
        '
        Me.miAgendaFiltrosMenu.Index = 9
        Me.miAgendaFiltrosMenu.Text = "A&genda de filtros"
        '
        'miSeparaActualizar
        '
        Me.miSeparaActualizar.Index = 10
        Me.miSeparaActualizar.Text = "-"
        '
        'miInicial
        '
        Me.miInicial.Index = 11
        Me.miInicial.Text = "&Definir/anular como inicial"
        '
        'miAgendar
        '
        Me.miAgendar.Index = 12
        Me.miAgendar.Text = "A&gendar"
        '
        'miSeparaApagar
        '
        Me.miSeparaApagar.Index = 13
        Me.miSeparaApagar.Text = "-"
        '
        'miApagar
        '
        Me.miApagar.Index = 14
        Me.miApagar.Shortcut = System.Windows.Forms.Shortcut.Del
        Me.miApagar.Text = "A&pagar"
        '
        'imIconsFiltros
        '
        Me.imIconsFiltros.ImageSize = New System.Drawing.Size(16, 16)
        Me.imIconsFiltros.ImageStream = CType(resources.GetObject("imIconsFiltros.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imIconsFiltros.TransparentColor = System.Drawing.Color.Transparent
        '
        'slSeparador
        '
        Me.slSeparador.Location = New System.Drawing.Point(184, 44)
        Me.slSeparador.Name = "slSeparador"
        Me.slSeparador.Size = New System.Drawing.Size(3, 352)
        Me.slSeparador.TabIndex = 9
        Me.slSeparador.TabStop = False
        Me.slSeparador.Visible = False
        '
        'lbDemoErro
        '
        Me.lbDemoErro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbDemoErro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDemoErro.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbDemoErro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDemoErro.ForeColor = System.Drawing.Color.Red
        Me.lbDemoErro.Location = New System.Drawing.Point(380, 48)
        Me.lbDemoErro.Name = "lbDemoErro"
        Me.lbDemoErro.Size = New System.Drawing.Size(16, 23)
        Me.lbDemoErro.TabIndex = 11
        Me.lbDemoErro.Text = "?"
        Me.lbDemoErro.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lbDemoErro, "Ver o erro da licença")
        Me.lbDemoErro.Visible = False
        '
        'miExecutarSQL
        '
        Me.miExecutarSQL.Index = 6
        Me.miExecutarSQL.Text = "&Executar SQL"
        '
        'Principal
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(656, 418)
        Me.Controls.Add(Me.lbDemoErro)
        Me.Controls.Add(Me.slSeparador)
        Me.Controls.Add(Me.plFiltros)
        Me.Controls.Add(Me.lbDemonstracao)
        Me.Controls.Add(Me.tbFerramentas)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.plSessao)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Menu = Me.MenuPrincipal
        Me.MinimumSize = New System.Drawing.Size(664, 448)
        Me.Name = "Principal"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Agente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Utilizador, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Estado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.plSessao.ResumeLayout(False)
        Me.plFiltros.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
