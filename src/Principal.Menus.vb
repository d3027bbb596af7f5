' The main MDI window of the program: it reads the database settings, runs the session start,
' sends menu clicks to child windows and turns menus on or off after login. The constructor reads
' server, database, user and password from the local registry. It builds the connection string on
' the shared Ligacao and stores itself, the licence, the agenda filters and the permissions object
' in Funcoes fields. Load checks that connection and then calls menuIniciarSessao_Click, which
' closes child windows, logs off and fills the agent and collaborator lists. When the permissions
' object raises eAlteracaoLogin, AlteracaoLogin sets which menus are enabled, first from the login
' flag and then from each permission.
Imports Microsoft.Win32
Imports System.Environment

Imports seguros.Quaritix
Imports seguros.BD

Imports seguros.recursos


Partial Public Class Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Single connection object for the whole form. It gets its connection string in the
    ''' constructor and is handed to the licence, the permissions object and every child form opened
    ''' here. The constructor sets it to Nothing when the registry key cannot be read, and Load then
    ''' closes the window.
    ''' </summary>
    Private _lgLigacao As New seguros.BD.Ligacao
    ''' <summary>
    ''' True only when the server, database and user read from the registry are all non-empty.
    ''' menuIniciarSessao_Click refuses to start a session while this is False.
    ''' </summary>
    Private _blConfiguracaoOk As Boolean = False
    ''' <summary>
    ''' Reloaded from the "NovasJanelas" registry value at every session start. A value of 1 gives
    ''' True, any other number gives False, and a missing or non-numeric value keeps the previous
    ''' setting.
    ''' </summary>
    Private _blNovasJanelas As Boolean = False

    Public Property pLigacao() As seguros.BD.Ligacao
        Get
            Return _lgLigacao
        End Get
        Set(ByVal Value As seguros.BD.Ligacao)
            _lgLigacao = Value
        End Set
    End Property
    Public Property pNovasJanelas() As Boolean
        Get
            Return _blNovasJanelas
        End Get
        Set(ByVal Value As Boolean)
            _blNovasJanelas = Value
        End Set
    End Property

    ''' <summary>
    ''' The steps run in a fixed order. The Funcoes fields and the licence are created first, then
    ''' the registry settings are read, then the connection string is built. The agenda filters take
    ''' a copy of that string, so the string must be complete before they are created.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Text = AssemblyInfo.Title

        ' Publishes this form and the status callback through shared Funcoes fields, so code
        ' outside this class can reach the main window.
        Funcoes._fmPrincipal = Me
        Funcoes._neNotificarEstado = New seguros.recursos.notificarEstado(Estado)
        Funcoes._lcLicenca = New seguros.recursos.Licenca(pLigacao, lbDemonstracao, lbDemoErro)

        Dim rrRegisto As New seguros.recursos.RegistryLocal
        ' If the key cannot be opened for reading, the constructor stops here. The connection
        ' string, agenda filters and permissions object are then never created, and Principal_Load
        ' closes the window because pLigacao is Nothing.
        If Not rrRegisto.mAbrirChave(False) Then
            pLigacao = Nothing
            Exit Sub
        End If

        Funcoes._stServidorBD = rrRegisto.mLerValor("ServidorBD")
        Funcoes._stBaseDadosBD = rrRegisto.mLerValor("BaseDadosBD")
        Funcoes._stUtilizadorBD = rrRegisto.mLerValor("UtilizadorBD")
        ' The stored password value goes through desencriptar before it is placed in the
        ' connection string.
        Funcoes._stPasswordBD = desencriptar(rrRegisto.mLerValor("PasswordBD"))
        rrRegisto.mFecharChave()

        ' A second instance opens the key for writing to record the executable path. If that key
        ' cannot be opened, the path is simply not saved.
        rrRegisto = New seguros.recursos.RegistryLocal
        If rrRegisto.mAbrirChave(True) Then
            rrRegisto.mEscreverValor("CaminhoApp", Application.ExecutablePath)
            rrRegisto.mGravaEFecha()
        End If

        ' The password is the only setting allowed to be empty. For example, server "SRV1",
        ' database "" and user "sa" give False, so no session can start until the database form is
        ' used.
        _blConfiguracaoOk = _
            (Funcoes._stServidorBD <> "") And (Funcoes._stBaseDadosBD <> "") And (Funcoes._stUtilizadorBD <> "")

        ' The string is built even when the configuration is incomplete, so some parts may be
        ' empty. Server "SRV1", database "Seg" and user "sa" give "...User
        ' ID=sa;Password=...;Initial Catalog=Seg;Data Source=SRV1".
        pLigacao.ligacaoString = _
            "Persist Security Info=False;" & _
            "User ID=" & Funcoes._stUtilizadorBD & ";" & _
            "Password=" & Funcoes._stPasswordBD & ";" & _
            "Initial Catalog=" & Funcoes._stBaseDadosBD & ";" & _
            "Data Source=" & Funcoes._stServidorBD

        Funcoes._afAgendaFiltros = New seguros.recursos.AgendaFiltros(pLigacao.ligacaoString)

        ' The permissions object shares the same Ligacao. Its eAlteracaoLogin event, hooked just
        ' below, drives AlteracaoLogin.
        Funcoes._pmPermissoes = New BD.Permissoes
        Funcoes._pmPermissoes.pLigacao = pLigacao

        ' The logo picture is made from the form's own icon, so the two always match.
        pcLogo.Image = Me.Icon.ToBitmap()

        ToolTip1.SetToolTip(pcLogo, AssemblyInfo.Title)

        'colocar aqui os eventos de outras classes normais
        AddHandler Funcoes._pmPermissoes.eAlteracaoLogin, AddressOf AlteracaoLogin
    End Sub


    'Janelas(formularios)
    Private Sub fecharForms()
        ' Before the children are closed, miApoios_Click is called with miFiltros as the sender,
        ' but only when that item is checked.
        Dim frForm As Form

        If miFiltros.Checked Then miApoios_Click(miFiltros, Nothing)

        ' MdiChildren returns an array, so closing forms inside the loop does not disturb the
        ' iteration.
        For Each frForm In Me.MdiChildren
            frForm.Close()
        Next
    End Sub

    'parametros
    Private Sub preencherLista(ByVal ltListaAux As ListBox, ByVal drDRAux As SqlClient.SqlDataReader, ByVal stChaveSeleccionarAux As String)
        ' Fills the list from a reader. Column 0 is the key, column 1 is the text, and each row is
        ' wrapped in a ListaElemento. The row whose key equals stChaveSeleccionarAux is selected,
        ' and if keys repeat the last match wins. If no key matches, the first row is selected.
        Dim inSeleccionado As Integer = -1
        Dim inIndice As Integer = -1

        ltListaAux.Items.Clear()

        ' A reader that is Nothing leaves the list empty with nothing selected.
        If drDRAux Is Nothing Then Exit Sub

        Do While drDRAux.Read()
            inIndice = ltListaAux.Items.Add(New Quaritix.ListaElemento(drDRAux.Item(0).ToString(), drDRAux.Item(1).ToString(), True))

            If drDRAux.Item(0).ToString() = stChaveSeleccionarAux Then
                inSeleccionado = inIndice
            End If
        Loop

        ' Example: keys "3", "7", "9" with "7" wanted select index 1, and with "5" wanted they
        ' select index 0. An empty list keeps inSeleccionado at -1, so SelectedIndex is set to -1
        ' and nothing is selected.
        If ltListaAux.Items.Count > 0 And inSeleccionado < 0 Then
            ltListaAux.SelectedIndex = 0
        Else
            ltListaAux.SelectedIndex = inSeleccionado
        End If
    End Sub


    'menu
    Private Sub menuSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSair.Click, btSair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Turns the clicked menu item into a JanelasTipos value. Opening or refreshing the window is
    ''' left to Janelas.procuraCriaJanela. A new item must be added both to the Handles clause and
    ''' to this If chain, or it falls into the Else branch and does nothing.
    ''' </summary>
    Private Sub Menus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles menuEntidades.Click, menuCredores.Click, menuSinistrados.Click, menuPropostasFicha.Click, menuApolicesFicha.Click, menuAgentes.Click, menuRamos.Click, menuCompanhias.Click, _
        menuPremios.Click, menuEstornos.Click, menuSinistros.Click, MenuCobrancasPremios.Click, MenuCobrancasEstornos.Click, MenuCobrancasSinistros.Click, menuPrestacao.Click, menuCaixa.Click, _
        MenuPropostasReprovacoes.Click, MenuApolicesRescisoes.Click, MenuRecibosDevolucoes.Click, MenuEstornosDevolucoes.Click, MenuSinistrosDevolucoes.Click, menuPropostasAprovacoes.Click, _
        menuParticipacoes.Click, menuReciboCompanhia.Click, miAuditoria.Click, _
        menuColaboradores.Click, menuGrupos.Click, _
        miContactosEntidades.Click, miContactosCredores.Click, miContactosSinistrados.Click, miContactosCompanhias.Click, _
        miCertificadosPropostas.Click, miCertificadosApolices.Click, miSinistradosParticipacoes.Click
        Dim tpJanela As JanelasTipos

        If sender Is menuEntidades Then
            tpJanela = JanelasTipos.Entidades
        ElseIf sender Is menuCredores Then
            tpJanela = JanelasTipos.Credores
        ElseIf sender Is menuAgentes Then
            tpJanela = JanelasTipos.Agentes
        ElseIf sender Is menuRamos Then
            tpJanela = JanelasTipos.Ramos
        ElseIf sender Is menuCompanhias Then
            tpJanela = JanelasTipos.Companhias
        ElseIf sender Is menuPropostasFicha Then
            tpJanela = JanelasTipos.Propostas
        ElseIf sender Is menuApolicesFicha Then
            tpJanela = JanelasTipos.Apolices
        ElseIf sender Is menuPremios Then
            tpJanela = JanelasTipos.Premios
        ElseIf sender Is menuEstornos Then
            tpJanela = JanelasTipos.Estornos
        ElseIf sender Is menuSinistros Then
            tpJanela = JanelasTipos.Sinistros
        ElseIf sender Is MenuCobrancasPremios Then
            tpJanela = JanelasTipos.CobrancaPremios
        ElseIf sender Is MenuCobrancasEstornos Then
            tpJanela = JanelasTipos.CobrancaEstornos
        ElseIf sender Is MenuCobrancasSinistros Then
            tpJanela = JanelasTipos.CobrancaSinistros
        ElseIf sender Is menuPrestacao Then
            tpJanela = JanelasTipos.Prestacoes
        ElseIf sender Is menuSinistrados Then
            tpJanela = JanelasTipos.Sinistrados
        ElseIf sender Is menuCaixa Then
            tpJanela = JanelasTipos.Caixa
        ElseIf sender Is MenuPropostasReprovacoes Then
            tpJanela = JanelasTipos.DevolucoesPropostas
        ElseIf sender Is MenuApolicesRescisoes Then
            tpJanela = JanelasTipos.DevolucoesApolices
        ElseIf sender Is MenuRecibosDevolucoes Then
            tpJanela = JanelasTipos.DevolucoesPremios
        ElseIf sender Is MenuEstornosDevolucoes Then
            tpJanela = JanelasTipos.DevolucoesEstornos
        ElseIf sender Is MenuSinistrosDevolucoes Then
            tpJanela = JanelasTipos.DevolvucoesSinistros
        ElseIf sender Is menuPropostasAprovacoes Then
            tpJanela = JanelasTipos.AprovarProposta
        ElseIf sender Is menuParticipacoes Then
            tpJanela = JanelasTipos.Participacoes
        ElseIf sender Is menuReciboCompanhia Then
            tpJanela = JanelasTipos.RecibosCompanhia
        ElseIf sender Is miAuditoria Then
            tpJanela = JanelasTipos.AuditoriaAccoes
        ElseIf sender Is menuColaboradores Then
            tpJanela = JanelasTipos.Colaboradores
        ElseIf sender Is menuGrupos Then
            tpJanela = JanelasTipos.Grupos
        ElseIf sender Is miContactosEntidades Then
            tpJanela = JanelasTipos.ContactosEntidades
        ElseIf sender Is miContactosCredores Then
            tpJanela = JanelasTipos.ContactosCredores
        ElseIf sender Is miContactosSinistrados Then
            tpJanela = JanelasTipos.ContactosSinistrados
        ElseIf sender Is miContactosCompanhias Then
            tpJanela = JanelasTipos.ContactosCompanhias
        ElseIf sender Is miCertificadosPropostas Then
            tpJanela = JanelasTipos.CertificadosPropostas
        ElseIf sender Is miCertificadosApolices Then
            tpJanela = JanelasTipos.CertificadosApolices
        ElseIf sender Is miSinistradosParticipacoes Then
            tpJanela = JanelasTipos.SinistradosParticipacoes
        Else
            ' A sender with no matching branch opens nothing.
            Exit Sub
        End If

        'Se existir a janela é enviada lá para dentro a informação de refrescar, caso contrario abre uma nova 
        Janelas.procuraCriaJanela(tpJanela, False, 0, Me, True)
    End Sub

    ''' <summary>
    ''' The licensing menu and the licence request item both open the same legalisation form.
    ''' </summary>
    Private Sub MenuLegalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLegalizar.Click, miPedirLicenca.Click
        recursos.Licenca.mAbrirLegalizarForm()
    End Sub

    Private Sub MenuConfigGerais_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuConfigGerais.Click
        Dim flParametros As New Apoio.fmConfiguracoes
        flParametros.Owner = Me

        ' When mChamar fails, the error is shown and the dialog is never displayed.
        If Not flParametros.mChamar() Then
            flParametros.mMostraErro(True)
            Exit Sub
        End If

        flParametros.ShowDialog()
    End Sub

    Private Sub MenuPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPassword.Click
        Dim flPass As New Apoio.AlterarPass
        flPass.ShowDialog()
    End Sub
    Private Sub MenuBaseDados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuBaseDados.Click, lkBaseDados.Click
        ' The session panel is hidden before the server form opens as a modal dialog.
        ' menuIniciarSessao_Click also reaches this method when the configuration is invalid.
        plSessao.Visible = False
        Dim flSerBD As New Apoio.servidor
        flSerBD.ShowDialog()
    End Sub

    ''' <summary>
    ''' All four layout items share this handler. ArrangeIcons only lines up minimised children.
    ''' </summary>
    Private Sub MenuAlinhaJanelas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAlinhaH.Click, MenuAlinhaV.Click, MenuAlinhaC.Click, MenuAlinhaR.Click
        If sender Is MenuAlinhaH Then
            LayoutMdi(MdiLayout.TileHorizontal)
        ElseIf sender Is MenuAlinhaV Then
            LayoutMdi(MdiLayout.TileVertical)
        ElseIf sender Is MenuAlinhaC Then
            LayoutMdi(MdiLayout.Cascade)
        ElseIf sender Is MenuAlinhaR Then
            LayoutMdi(MdiLayout.ArrangeIcons)
        End If
    End Sub
    Private Sub MenuFecharTudo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFecharTudo.Click
        fecharForms()
    End Sub

    Private Sub menuTabelas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuTabelas.Click
        ' Same reuse pattern as the other single-window menus. formAberto returns the child of
        ' this type if it is open, and that child is brought to the front; otherwise a new one is
        ' created.
        Dim flTabelas As fichas.Tabelas = Funcoes.formAberto(Me, JanelasTipos.Tabelas, False)

        If Not flTabelas Is Nothing Then
            flTabelas.BringToFront()
        Else
            flTabelas = New fichas.Tabelas

            With flTabelas
                .MdiParent = Me
                .pJanela = JanelasTipos.Tabelas
                .pLigacao = pLigacao
                ' The first child of the first root node is selected before the error check. This
                ' requires a tree that already holds a root with at least one child node.
                .tvEscolha.SelectedNode = .tvEscolha.Nodes(0).Nodes(0)

                ' A form that reports errors is disposed without ever being shown.
                If Not .pSemErros Then
                    .Dispose()
                Else
                    .Show()
                End If
            End With
        End If
    End Sub

    Private Sub menuFolhaCaixa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuFolhaCaixa.Click
        Dim flCaixa As FolhaCaixa

        ' Viewing the cash sheet needs the cobrancasV permission, the same one that AlteracaoLogin
        ' uses to enable this menu.
        If Not _pmPermissoes.mPermissao(PermissoesTipos.cobrancasV) Then
            MessageBox.Show("Não tem permissões para tal", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        flCaixa = Funcoes.formAberto(Me, JanelasTipos.FolhaCaixa, False)

        If Not flCaixa Is Nothing Then
            flCaixa.BringToFront()
        Else
            flCaixa = New FolhaCaixa

            With flCaixa
                .MdiParent = Me
                .pJanela = JanelasTipos.FolhaCaixa
                .pLigacao = pLigacao

                ' The sheet date starts at the current time before mChamarFolha loads it. If
                ' loading fails, the form is disposed instead of shown.
                .dtDtFolhaCaixa.Value = Now

                If Not .mChamarFolha() Then
                    flCaixa.Dispose()
                Else
                    .Show()
                    ' The tip for this window type is shown only after the form is visible.
                    Apoio.Dicas.mTexto(JanelasTipos.FolhaCaixa)
                End If
            End With
        End If
    End Sub

    Private Sub MenuCadastro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCadastro.Click
        Cadastro.sAbrirForm(Nothing)
    End Sub

    Private Sub miAgenda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        miAgendaFiltros.Click, miAgendaActiva.Click, miAgendaAvisado.Click, miAgendaFiltrosMenu.Click
        ' The two filter items open the agenda form. The other two items flip flags on the shared
        ' AgendaFiltros object, so each click reverses the last state.
        If sender Is miAgendaFiltros Or sender Is miAgendaFiltrosMenu Then
            seguros.recursos.AgendaFiltros.mAbrirAgendaForm(True)
        ElseIf sender Is miAgendaActiva Then
            Funcoes._afAgendaFiltros.pExecutarAgenda = Not (Funcoes._afAgendaFiltros.pExecutarAgenda)
        ElseIf sender Is miAgendaAvisado Then
            Funcoes._afAgendaFiltros.pMostrarAviso = Not (Funcoes._afAgendaFiltros.pMostrarAviso)
        End If
    End Sub

    Private Sub miAjudasNET_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miQuaritix.Click, miQuaritixSeguros.Click, miMail.Click, pcQuaritix.Click, lkQuaritix.Click, miSugestoes.Click, miSuporte.Click, miActualizacoes.Click, miActualizacoes2.Click, pcLogo.Click
        Dim processo As Process
        Dim stAbrir As String

        ' Each sender maps to a fixed web or mail address. A sender that is not in the list
        ' returns without starting anything.
        If sender Is miQuaritixSeguros Or sender Is pcLogo Then
            stAbrir = "http://www.fornecedor.example/?L=produto"
        ElseIf sender Is miQuaritix Or sender Is pcQuaritix Or sender Is lkQuaritix Then
            stAbrir = "http://www.fornecedor.example"
        ElseIf sender Is miMail Then
            stAbrir = "mailto:produto@fornecedor.example"
        ElseIf sender Is miActualizacoes Or sender Is miActualizacoes2 Then
            stAbrir = "http://www.fornecedor.example/?L=produto_actualizacao"
        ElseIf sender Is miSugestoes Then
            stAbrir = "http://www.fornecedor.example/?L=produto_sugestoes"
        ElseIf sender Is miSuporte Then
            stAbrir = "http://www.fornecedor.example/?L=produto_suporte"
        Else
            Exit Sub
        End If

        processo = New Process()
        With processo.StartInfo
            ' UseShellExecute lets the shell choose the browser or mail client from the form of
            ' the address. The working directory is set to the root of the current drive.
            .WorkingDirectory = "\"
            .UseShellExecute = True

            .FileName = stAbrir
        End With
        ' Any failure to launch, such as no program being registered for the address, is reported
        ' in a message box instead of being raised.
        Try
            processo.Start()
        Catch erro As Exception
            MessageBox.Show(erro.Message, AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub miAnaliseConjunta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAnaliseConjunta.Click
        Dim flAnalise As fichas.AnaliseConjunta

        ' Joint analysis needs all five view permissions, and one missing permission blocks it.
        ' Because Or does not short-circuit, mPermissao is called for all five.
        If Not _pmPermissoes.mPermissao(PermissoesTipos.apolicesV) Or _
            Not _pmPermissoes.mPermissao(PermissoesTipos.premiosV) Or _
            Not _pmPermissoes.mPermissao(PermissoesTipos.estornosV) Or _
            Not _pmPermissoes.mPermissao(PermissoesTipos.sinistrosV) Or _
            Not _pmPermissoes.mPermissao(PermissoesTipos.cobrancasV) Then
            MessageBox.Show("Não tem permissões para tal", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        flAnalise = Funcoes.formAberto(Me, JanelasTipos.AnaliseConjunta, False)

        If Not flAnalise Is Nothing Then
            flAnalise.BringToFront()
        Else
            flAnalise = New fichas.AnaliseConjunta

            With flAnalise
                .MdiParent = Me
                .pJanela = JanelasTipos.AnaliseConjunta
                .pLigacao = pLigacao

                ' configuracoes runs before Show. Unlike the cash sheet and import windows, its
                ' outcome is not checked.
                .configuracoes()

                .Show()

                Apoio.Dicas.mTexto(JanelasTipos.AnaliseConjunta)
            End With
        End If
    End Sub

    Private Sub miImportacaoCompanhia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miImportacaoCompanhia.Click
        Dim flImportarCompanhia As Utilitarios.ImportarCompanhia

        ' Import needs creation rights on all seven areas. AlteracaoLogin also enables this menu
        ' only for administrators.
        If Not _pmPermissoes.mPermissao(PermissoesTipos.apolicesC) Or _
            Not _pmPermissoes.mPermissao(PermissoesTipos.premiosC) Or _
            Not _pmPermissoes.mPermissao(PermissoesTipos.estornosC) Or _
            Not _pmPermissoes.mPermissao(PermissoesTipos.sinistrosC) Or _
            Not _pmPermissoes.mPermissao(PermissoesTipos.entidadesC) Or _
            Not _pmPermissoes.mPermissao(PermissoesTipos.credoresC) Or _
            Not _pmPermissoes.mPermissao(PermissoesTipos.sinistradosC) Then
            MessageBox.Show("Não tem permissões para tal", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        flImportarCompanhia = Funcoes.formAberto(Me, JanelasTipos.ImportacaoCompanhia, False)

        If Not flImportarCompanhia Is Nothing Then
            flImportarCompanhia.BringToFront()
        Else
            flImportarCompanhia = New Utilitarios.ImportarCompanhia

            With flImportarCompanhia
                .MdiParent = Me
                .pJanela = JanelasTipos.ImportacaoCompanhia
                .pLigacao = pLigacao


                ' If the import models cannot be read, the form is disposed and never shown.
                If Not .mLerModelos() Then
                    .Dispose()
                Else
                    .Show()
                    Apoio.Dicas.mTexto(JanelasTipos.ImportacaoCompanhia)
                End If
            End With
        End If
    End Sub


    'Ajuda
    Private Sub menuTopicos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuTopicos.Click
        Funcoes.abrirAjuda(Me)
    End Sub


    ''' <summary>
    ''' Opens the SQL window as a modal dialog owned by this form, using the shared connection.
    ''' AlteracaoLogin enables this item only for administrators.
    ''' </summary>
    Private Sub miExecutarSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miExecutarSQL.Click
        Dim flExecutarSQL As New Apoio.ExecutarSQL
        flExecutarSQL.pLigacao = pLigacao
        flExecutarSQL.Owner = Me
        flExecutarSQL.ShowDialog()
    End Sub

    'Carregar a Janela -> mostparametros
    Private Sub Principal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim rgRegistry As recursos.RegistryLocal
        Dim blMostrar As Boolean = True

        ' The connection is Nothing when the constructor could not read the registry key. The
        ' window closes before any session work starts.
        If pLigacao Is Nothing Then
            Close()
            Exit Sub
        End If

        ' A connection that reports errors also closes the main window at startup.
        If Not pLigacao.pSemErros Then
            Close()
            Exit Sub
        End If

        rgRegistry = New recursos.RegistryLocal
        If rgRegistry.mAbrirChave(False) Then
            ' "MostrarDicas" set to 1 shows the tips and any other number hides them. A missing or
            ' non-numeric value keeps the default, which is to show them.
            If IsNumeric(rgRegistry.mLerValor("MostrarDicas")) Then
                blMostrar = IIf(CInt(rgRegistry.mLerValor("MostrarDicas")) = 1, True, False)
            End If
        End If
        rgRegistry.mFecharChave()

        If blMostrar Then
            miApoios_Click(miDicas, Nothing)
        End If

        ' The session start is run through the same handler the menu item uses.
        menuIniciarSessao_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Starts a new session. It runs the licence check once, closes every child window, logs off
    ''' any active user and checks the configuration. It then loads the agents and active
    ''' collaborators into the login lists, preselecting the ones last stored in the registry.
    ''' </summary>
    Private Sub menuIniciarSessao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuIniciarSessao.Click
        Dim blPesquisou As Boolean
        Dim drUltimoAgente As SqlClient.SqlDataReader
        Dim stSQL As String
        Dim cmDBComando As SqlClient.SqlCommand
        Dim rrRegistry As recursos.RegistryLocal
        Dim stAgente As String = ""
        Dim stColaborador As String = ""

        ' The licence is checked right away on the first call only. After the timer starts, later
        ' calls skip this block.
        If Not Funcoes._lcLicenca.pTimer.Enabled Then
            Funcoes._lcLicenca.mVerificaLicenca(Nothing, Nothing)
            Funcoes._lcLicenca.pTimer.Start()
        End If

        'Fechar janelas caso estejam abertas
        fecharForms()

        'Fechar caso haja alguma sessão activa
        Funcoes._pmPermissoes.mLogOff(True)

        ' With incomplete settings, the session menu is disabled, the database link is shown and
        ' the server form is opened directly.
        If Not _blConfiguracaoOk Then
            menuIniciarSessao.Enabled = False
            lkBaseDados.Visible = True
            MessageBox.Show("Configurações inválidas!" & Chr(13) & Chr(10) & _
                "Vai ser aberto um formulário localizado em ""Configurações|Opções|Base de dados"" para configurar o servidor!", _
                AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            MenuBaseDados_Click(Nothing, Nothing)
            Exit Sub
        End If

        plSessao.Visible = True

        Funcoes._stIDAgente = Nothing

        Agente.Text = ""
        Utilizador.Text = ""

        stSQL = "SELECT IDAgente, nome FROM agentes " & _
                 "ORDER BY nome"

        ' One command object is created on the shared connection before it is opened. It is reused
        ' for the second query by changing CommandText.
        cmDBComando = New SqlClient.SqlCommand(stSQL, pLigacao.conexao)

        rrRegistry = New recursos.RegistryLocal
        If rrRegistry.mAbrirChave(False) Then
            ' The last agent and collaborator keys from the registry are used as the preselected
            ' entries in preencherLista.
            stAgente = rrRegistry.mLerValor("UltimoAgente")
            stColaborador = rrRegistry.mLerValor("UltimoColaborador")

            If IsNumeric(rrRegistry.mLerValor("NovasJanelas")) Then
                _blNovasJanelas = IIf(CInt(rrRegistry.mLerValor("NovasJanelas")) = 1, True, False)
            End If
        End If
        rrRegistry.mFecharChave()

        ' If the connection cannot open, only the database link is shown. The lists stay as they
        ' were.
        If Not pLigacao.abrir Then
            lkBaseDados.Visible = True
            Exit Sub
        End If

        Dim cmdDB As New seguros.BD.Consultar

        drUltimoAgente = Nothing
        ' executarReader hands the reader back through its first argument. On failure the
        ' connection is closed and the error is shown.
        blPesquisou = cmdDB.executarReader(drUltimoAgente, cmDBComando)
        If Not blPesquisou Then
            pLigacao.fechar()
            cmdDB.mostraErro(True)
            Exit Sub
        End If

        preencherLista(ltAgente, drUltimoAgente, stAgente)

        ' The first reader must be closed before the same connection runs the second query,
        ' because a SqlConnection without multiple active result sets allows only one open reader.
        drUltimoAgente.Close()

        ' Only collaborators marked active can log in.
        cmDBComando.CommandText = "SELECT IDColaborador, nome FROM colaboradores WHERE (activo = 1) ORDER BY nome"

        blPesquisou = cmdDB.executarReader(drUltimoAgente, cmDBComando)
        If Not blPesquisou Then
            pLigacao.fechar()
            cmdDB.mostraErro(True)
            Exit Sub
        End If

        preencherLista(ltColaborador, drUltimoAgente, stColaborador)

        pLigacao.fechar()

        Apoio.Dicas.mTexto("Escolha o Agente e identifique-se. A palavra-passe de inicio é vazia!" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "Se a sua palavra-passe é vazia, prima apenas ""Confirmar""")

        ' The confirm button is enabled only after both lists have loaded without error.
        btConfirmar.Enabled = True
        txPass.Focus()

    End Sub

    ''' <summary>
    ''' Runs when the login state changes. First every menu is set from the login flag, the agenda
    ''' warning form is closed, shared values are reset and the agenda timer is stopped. On logout
    ''' the method ends there. On login it applies the registry preferences and then overrides the
    ''' menus one by one from the permissions.
    ''' </summary>
    Private Sub AlteracaoLogin(ByVal blLoginAux As Boolean)
        Dim rrRegistry As seguros.recursos.RegistryLocal
        Dim blMostrarFiltros As Boolean

        'colocar campos activos 
        menuEntidade.Enabled = blLoginAux
        menuProducao.Enabled = blLoginAux
        menuAnalise.Enabled = blLoginAux
        menuRamos.Enabled = blLoginAux

        MenuPassword.Enabled = blLoginAux

        miAgenda.Enabled = blLoginAux
        miRestaurarFiltros.Enabled = blLoginAux
        miRestaurarRelatorios.Enabled = blLoginAux

        ' An open agenda warning form is closed on both login and logout.
        If Not IsNothing(Funcoes._afAgendaFiltros.pFormAviso) Then
            Funcoes._afAgendaFiltros.pFormAviso.Close()
        End If

        miImportacaoCompanhia.Enabled = blLoginAux
        MenuIntervenientes.Enabled = blLoginAux


        menuRamos.Enabled = blLoginAux
        menuTabelas.Enabled = blLoginAux
        MenuConfigGerais.Enabled = blLoginAux

        miExecutarSQL.Enabled = blLoginAux

        tbFerramentas.Enabled = blLoginAux

        miFiltros.Enabled = blLoginAux
        miDicas.Enabled = blLoginAux
        miBarra.Enabled = blLoginAux

        ' The toolbar is made visible in both cases. After a login, the "BarraFerramentas"
        ' registry value may hide it again.
        tbFerramentas.Visible = True
        miBarra.Checked = tbFerramentas.Visible

        ' The repository folder and the IRS value are cleared on every login change, so nothing
        ' carries over from the previous user.
        Funcoes.pPastaRepositorio = String.Empty
        Funcoes._dbIRS = 0

        Funcoes._afAgendaFiltros.pTimer.Stop()

        ' Logout stops here, so the menus stay disabled as set above.
        If Not blLoginAux Then Exit Sub

        rrRegistry = New seguros.recursos.RegistryLocal
        blMostrarFiltros = True

        If rrRegistry.mAbrirChave(False) Then
            ' A value of 1 shows the toolbar and any other number hides it. A missing or
            ' non-numeric value leaves it visible.
            If IsNumeric(rrRegistry.mLerValor("BarraFerramentas")) Then
                tbFerramentas.Visible = IIf(CInt(rrRegistry.mLerValor("BarraFerramentas")) = 1, True, False)
            End If

            miBarra.Checked = tbFerramentas.Visible

            If IsNumeric(rrRegistry.mLerValor("MostrarFiltros")) Then
                blMostrarFiltros = IIf(CInt(rrRegistry.mLerValor("MostrarFiltros")) = 1, True, False)
            End If

        End If

        rrRegistry.mFecharChave()

        ' Filters are shown by default, unless "MostrarFiltros" holds a number other than 1.
        If blMostrarFiltros Then
            miApoios_Click(miFiltros, Nothing)
        End If
        'verificar permissões
        menuEntidades.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.entidadesV)
        menuCredores.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.credoresV)
        menuSinistrados.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.sinistradosV)
        menuPropostas.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.propostasV)
        menuApolices.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.apolicesV)
        menuPremios.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.premiosV)
        menuEstornos.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.estornosV)
        menuSinistros.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.sinistrosV)
        MenuCobrancasEstornos.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.cobrancasV)
        MenuCobrancasPremios.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.cobrancasV)
        MenuCobrancasSinistros.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.cobrancasV)
        menuCaixa.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.cobrancasV)
        menuFolhaCaixa.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.cobrancasV)
        menuParticipacoes.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.participacoesV)
        menuPrestacao.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.prestacoesV)
        menuReciboCompanhia.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.recibosCompanhiasV)

        ' The register menu needs all five production menus enabled. For example, a user with
        ' every view permission except sinistrosV gets it disabled.
        MenuCadastro.Enabled = menuPropostas.Enabled And menuApolices.Enabled And menuPremios.Enabled And _
            menuEstornos.Enabled And menuSinistros.Enabled

        menuAgentes.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.agentesV)
        menuCompanhias.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.companhiasV)
        menuColaboradores.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.colaboradoresV)

        menuTabelas.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.configuracoesV)
        menuRamos.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.ramosV)

        MenuConfigGerais.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.configuracoesV)

        ' Interveners, import, restoring filters and reports, and running SQL depend only on
        ' administrator status, not on individual permissions.
        MenuIntervenientes.Enabled = _pmPermissoes.pAdministrador()

        miImportacaoCompanhia.Enabled = _pmPermissoes.pAdministrador()
        miRestaurarFiltros.Enabled = _pmPermissoes.pAdministrador()
        miRestaurarRelatorios.Enabled = _pmPermissoes.pAdministrador()

        miExecutarSQL.Enabled = _pmPermissoes.pAdministrador()

        'APENAS PARA IMITAR O BOTAO
        miNovoSegurado.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.entidadesC)
        miNovoSinistrado.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.sinistradosC)
        miNovoProposta.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.propostasC)
        miNovoApolice.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.apolicesC)
        miNovoPremio.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.premiosC)
        miNovoEstorno.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.estornosC)
        miNovoCobPremio.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.cobrancasC)
        miNovoCobEstorno.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.cobrancasC)
        miNovoCobSinistro.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.cobrancasC)
        miNovoCaixa.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.cobrancasC)

        miNovoPrestacaoContas.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.prestacoesC)
        miNovoReciboCompanhia.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.recibosCompanhiasC)
        miNovoParticipacao.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.participacoesC)

        ' The login panel is hidden only after a successful login has applied all the permissions.
        plSessao.Visible = False
    End Sub

    Private Sub lbDemonstracao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbDemonstracao.Click
        ' Clicking the demonstration label behaves the same as the licensing menu.
        MenuLegalizar_Click(sender, e)
    End Sub

    Private Sub lbDemoErro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbDemoErro.Click
        ' Shows the error held by the licence's pHASP object.
        _lcLicenca.pHASP.mostraErro(False)
    End Sub
End Class
