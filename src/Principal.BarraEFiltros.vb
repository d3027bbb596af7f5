' Handles the main form's login confirmation, toolbar and menu dispatch, "new record" commands,
' the tips and about windows, and the filter tree pane. Login checks the collaborator's password
' through _pmPermissoes, reads the agent's repository folder and IRS value from the agentes table,
' saves the choice in the local registry and starts the agenda timer. The filter tree is built
' from the filtros table with one group node per window type. Each context-menu action (delete,
' initial, schedule, restore) changes that table and then reloads the tree through
' miActualizar_Click and LerFiltros. Database steps follow one pattern: pLigacao.abrir, a
' BD.Consultar call, then pLigacao.fechar on both paths, with mostraErro on failure.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text

Partial Public Class Principal
    Inherits System.Windows.Forms.Form

#Region "Ajuda, Sobre"
    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click

        ' SelectedIndex is -1 when a list has nothing selected, so both an agent and a
        ' collaborator must be picked; Or evaluates both sides, which does no harm here.
        If ltAgente.SelectedIndex < 0 Or ltColaborador.SelectedIndex < 0 Then
            MessageBox.Show("Tem de escolher um Agente e um Colaborador", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' The collaborator's pValor1 and the typed password go to mLogIn; on failure
            ' _pmPermissoes.pTentativas decides whether the application closes.
            If _pmPermissoes.mLogIn(CType(ltColaborador.SelectedItem, Quaritix.ListaElemento).pValor1, txPass.Text) = False Then
                MessageBox.Show("Acesso recusado!", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' The program exits only when the counter reads exactly 3 after this failed
                ' attempt; the counter is kept by _pmPermissoes and is not changed in this file.
                If _pmPermissoes.pTentativas = 3 Then
                    menuSair_Click(sender, e)
                End If
            Else
                ' _stIDAgente is the agent key used by the agentes query below, by the registry
                ' save and by miNovos_Click when it builds a company receipt, so it must be set
                ' before any of those run.
                _stIDAgente = CType(ltAgente.SelectedItem, Quaritix.ListaElemento).pValor1
                Agente.Text = CType(ltAgente.SelectedItem, Quaritix.ListaElemento).pValor2

                Utilizador.Text = _pmPermissoes.pColaboradorNome
                Dim lgRegistry As recursos.RegistryLocal
                ' If the connection cannot be opened, the status texts already show the new agent
                ' and user, but the agent data, registry save and timer start are skipped.
                If pLigacao.abrir = False Then Exit Sub

                Dim ssql = "SELECT repositorio, irs FROM agentes WHERE IDAgente = @IDAgente"
                Dim cmd As New SqlCommand(ssql, pLigacao.conexao)
                cmd.Parameters.AddWithValue("@IDAgente", _stIDAgente)

                Dim lgConsulta As New BD.Consultar
                Dim dr As SqlDataReader


                ' dr receives its reader from executarReader; the reader is only usable when that
                ' call returns True.
                If lgConsulta.executarReader(dr, cmd) = True Then

                    ' Only the first row is read; if the agent has no row, pPastaRepositorio and
                    ' _dbIRS keep their previous values. GetDouble throws if irs is NULL or not a
                    ' float column.
                    If dr.Read Then
                        pPastaRepositorio = dr.Item("repositorio").ToString
                        _dbIRS = dr.GetDouble(dr.GetOrdinal("irs"))
                    End If

                Else
                    pLigacao.fechar()
                    lgConsulta.mostraErro(True)
                    Exit Sub
                End If

                pLigacao.fechar()

                ' Every registry write in this file opens the key with True and every read with
                ' False; values stay pending until mGravaEFecha.
                lgRegistry = New recursos.RegistryLocal
                If lgRegistry.mAbrirChave(True) = False Then Exit Sub
                lgRegistry.mEscreverValor("UltimoAgente", _stIDAgente)
                lgRegistry.mEscreverValor("UltimoColaborador", _pmPermissoes.pIDColaborador)
                lgRegistry.mGravaEFecha()

                ' Activa timer
                _afAgendaFiltros.mRelogio(Nothing, Nothing)
                ' The handler is called directly once so the agenda check runs at login instead of
                ' waiting for the first timer tick.
                _afAgendaFiltros.pTimer.Start()

                If Me.lkBaseDados.Visible Then
                    Me.lkBaseDados.Visible = False
                End If

                ' The password box is cleared only after a successful login; a refused password
                ' stays in the box.
                txPass.Text = String.Empty

            End If
        End If

    End Sub
#End Region

#Region "Barra de ferramentas"

    ''' <summary>
    ''' Each toolbar button reuses a menu handler by passing the matching menu item as sender, so
    ''' the handler's own sender comparison picks the action.
    ''' </summary>
    Private Sub tbFerramentas_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbFerramentas.ButtonClick

        If e.Button Is tbFiltros Then
            Me.miApoios_Click(Me.miFiltros, Nothing)
        ElseIf e.Button Is tbDicas Then
            Me.miApoios_Click(Me.miDicas, Nothing)
        ElseIf e.Button Is tbNovos Then
            ' tbNovos.Tag holds the last "new" menu item used (set by miNovos_Click); until one is
            ' used, the button opens a new insured party.
            If tbNovos.Tag Is Nothing Then
                ' Abre um novo segurado
                Me.miNovos_Click(Me.miNovoSegurado, Nothing)
            Else
                Me.miNovos_Click(tbNovos.Tag, Nothing)
            End If
        ElseIf e.Button Is tbAgenda Then
            Me.miAgenda_Click(Me.miAgendaFiltros, Nothing)
        ElseIf e.Button Is tbFolhaCaixa Then
            Me.menuFolhaCaixa_Click(Nothing, Nothing)
        ElseIf e.Button Is tbSegurados Then
            Me.Menus_Click(Me.menuEntidades, Nothing)
        ElseIf e.Button Is tbCadastro Then
            Me.MenuCadastro_Click(Nothing, Nothing)
        ElseIf e.Button Is tbApolices Then
            Me.Menus_Click(Me.menuApolicesFicha, Nothing)
        ElseIf e.Button Is tbPremios Then
            Me.Menus_Click(Me.menuPremios, Nothing)
        ElseIf e.Button Is tbEstornos Then
            Me.Menus_Click(Me.menuEstornos, Nothing)
        ElseIf e.Button Is tbSinistros Then
            Me.Menus_Click(Me.menuSinistros, Nothing)
        ElseIf e.Button Is tbParticipacoes Then
            Me.Menus_Click(Me.menuParticipacoes, Nothing)
        ElseIf e.Button Is tbCaixa Then
            Me.Menus_Click(Me.menuCaixa, Nothing)
        ElseIf e.Button Is tbPrestacao Then
            Me.Menus_Click(Me.menuPrestacao, Nothing)
        ElseIf e.Button Is tbReciboCompanhia Then
            Me.Menus_Click(Me.menuReciboCompanhia, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Toggles one of three aids (toolbar, filter pane, tips window); each menu item's Checked
    ''' state is the record of whether its aid is on.
    ''' </summary>
    Private Sub miApoios_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miBarra.Click, miFiltros.Click, miDicas.Click

        Dim inFiltroW As Integer

        If sender Is Me.miBarra Then
            Me.tbFerramentas.Visible = Not Me.tbFerramentas.Visible
            Me.miBarra.Checked = Me.tbFerramentas.Visible
        ElseIf sender Is Me.miFiltros Then

            Dim lgRegistry As New recursos.RegistryLocal
            If Me.miFiltros.Checked Then
                ' Desliga filtros
                Me.slSeparador.Visible = False
                Me.plFiltros.Visible = False

                Me.tbFiltros.Pushed = False
                Me.miFiltros.Checked = False

                ' The pane width is saved only when the pane is hidden, so the width restored next
                ' time is the one it had at the last close.
                If lgRegistry.mAbrirChave(True) = True Then
                    lgRegistry.mEscreverValor("FiltrosW", Me.plFiltros.Width)
                    lgRegistry.mGravaEFecha()
                End If

            Else

                ' Liga filtros
                inFiltroW = 0
                If lgRegistry.mAbrirChave(False) = True Then
                    ' A missing or non-numeric FiltrosW leaves inFiltroW at 0.
                    If IsNumeric(lgRegistry.mLerValor("FiltrosW")) Then inFiltroW = CInt(lgRegistry.mLerValor("FiltrosW"))
                End If
                lgRegistry.mFecharChave()

                ' If the tree cannot be loaded, the pane stays hidden and the menu stays
                ' unchecked, so the next click tries again.
                If Me.LerFiltros = False Then
                    Exit Sub
                End If

                ' Widths of 50 or less, including 0 when nothing was saved, keep the designer
                ' width; a saved 220 makes the pane 220 wide, a saved 30 is ignored.
                If inFiltroW > 50 Then Me.plFiltros.Width = inFiltroW

                Me.slSeparador.Visible = True
                Me.plFiltros.Visible = True

                Me.tbFiltros.Pushed = True
                Me.miFiltros.Checked = True

                Apoio.Dicas.mTexto("Utilize o botão direito do rato para manipular um filtro." & vbCrLf & _
                "Se agendar um filtro, será avisado de tempo a tempo se este origina registos. Defina o intervalo em configurações." & vbCrLf & _
                "Um filtro inicial indica que este será executado sempre que entrar na secção do mesmo.")
            End If

        ElseIf sender Is Me.miDicas Then

            ' _fmDicas is assigned only in the branch below, so this close relies on the tips
            ' window having been opened earlier by this handler.
            If Me.miDicas.Checked Then
                ' Desliga a ajuda
                _fmDicas.Close()
                Me.tbDicas.Pushed = False
                Me.miDicas.Checked = False
            Else
                ' Liga a ajuda
                Dim inX As Integer = 0
                Dim inY As Integer = 0
                Dim inW As Integer = 0
                Dim inH As Integer = 0

                Dim lgRegistry As New recursos.RegistryLocal
                If lgRegistry.mAbrirChave(False) = True Then
                    ' Each saved value falls back to 0 when absent or not numeric, and 0 means
                    ' "use the default" in the checks below.
                    If IsNumeric(lgRegistry.mLerValor("DicasX")) = True Then _
                        inX = CInt(lgRegistry.mLerValor("DicasX"))
                    If IsNumeric(lgRegistry.mLerValor("DicasY")) = True Then _
                        inY = CInt(lgRegistry.mLerValor("DicasY"))
                    If IsNumeric(lgRegistry.mLerValor("DicasW")) = True Then _
                        inW = CInt(lgRegistry.mLerValor("DicasW"))
                    If IsNumeric(lgRegistry.mLerValor("DicasH")) = True Then _
                        inH = CInt(lgRegistry.mLerValor("DicasH"))

                End If
                lgRegistry.mFecharChave()

                _fmDicas = New Apoio.Dicas()
                With _fmDicas
                    ' The saved size is applied only when both width and height are positive;
                    ' otherwise the tips window keeps its designer size.
                    If inW > 0 And inH > 0 Then
                        .Width = inW
                        .Height = inH
                    End If
                    ' The saved position is used only when both X and Y are above 0, so a window
                    ' saved at X = 0 falls back to the default placement.
                    If inX > 0 And inY > 0 Then
                        .Location = New Point(inX, inY)
                    Else
                        ' Default placement is 40 pixels in from the right edge of the main form,
                        ' 120 down; a 1024-wide form and a 300-wide window give (684, 120).
                        .Location = New Point((Me.Width - 40) - (_fmDicas.Width), 120)
                    End If
                    ' Owning the window by the main form keeps it above that form and minimises it
                    ' along with it.
                    .Owner = Me
                    .Show()
                End With

                Me.tbDicas.Pushed = True
                Me.miDicas.Checked = True
            End If
        End If

    End Sub

#End Region

#Region "Menus Novos ..."
    Private Sub miNovos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    miNovoParticipacao.Click, miNovoDevolucao.Click, _
    miNovoSegurado.Click, miNovoSinistrado.Click, miNovoProposta.Click, miNovoApolice.Click, _
    miNovoPremio.Click, miNovoEstorno.Click, miNovoSinistro.Click, miNovoCaixa.Click, miNovoPrestacaoContas.Click, miNovoReciboCompanhia.Click, miNovoCobPremio.Click, _
    miNovoCobEstorno.Click, miNovoCobSinistro.Click

        Dim jjJanela As Form
        ' Only the first maximised MDI child found is restored to normal, then the loop stops.
        For Each jjJanela In Me.MdiChildren
            If jjJanela.WindowState = FormWindowState.Maximized Then
                jjJanela.WindowState = FormWindowState.Normal
                Exit For
            End If
        Next

        ' Each branch opens a blank record window through its ArmazemIDs class, then stores the
        ' menu item, tooltip and image in tbNovos so the toolbar button repeats this kind of
        ' record.
        If sender Is Me.miNovoApolice Then
            ArmazemIDs.IDsApolices.mFicha(Nothing, Me, False)
            With Me.tbNovos
                .Tag = Me.miNovoApolice
                .ToolTipText = "Nova apólice"
                .ImageIndex = 16
            End With
        ElseIf sender Is Me.miNovoCaixa Then
            ArmazemIDs.IDsCaixa.mFicha(Nothing, Me, False)
            With Me.tbNovos
                .Tag = Me.miNovoCaixa
                .ToolTipText = "Nova caixa"
                .ImageIndex = 17
            End With

        ElseIf sender Is Me.miNovoCobEstorno Then
            ' Collections and cancellations use a shared ficha that takes a JanelasTipos value to
            ' pick the kind, plus two empty strings.
            ArmazemIDs.IDsCobrancasRecibos.mFicha(Nothing, Me, JanelasTipos.CobrancaEstornos, False, "", "")
            With Me.tbNovos
                .Tag = Me.miNovoCobEstorno
                .ToolTipText = "Nova cobrança estorno"
                .ImageIndex = 20
            End With
        ElseIf sender Is Me.miNovoCobPremio Then
            ArmazemIDs.IDsCobrancasRecibos.mFicha(Nothing, Me, JanelasTipos.CobrancaPremios, False, "", "")
            With Me.tbNovos
                .Tag = Me.miNovoCobPremio
                .ToolTipText = "Nova cobrança prémio"
                .ImageIndex = 23
            End With
        ElseIf sender Is Me.miNovoCobSinistro Then
            ArmazemIDs.IDsCobrancasRecibos.mFicha(Nothing, Me, JanelasTipos.CobrancaSinistros, False, "", "")
            With Me.tbNovos
                .Tag = Me.miNovoCobSinistro
                .ToolTipText = "Nova cobrança sinistro"
                .ImageIndex = 29
            End With

        ElseIf sender Is Me.miNovoEstorno Then
            ArmazemIDs.IDsEstornos.mFicha(Nothing, Me, False)
            With Me.tbNovos
                .Tag = Me.miNovoEstorno
                .ToolTipText = "Novo estorno"
                .ImageIndex = 19
            End With

        ElseIf sender Is Me.miNovoPremio Then
            ArmazemIDs.IDsPremios.mFicha(Nothing, Me, False)
            With Me.tbNovos
                .Tag = Me.miNovoPremio
                .ToolTipText = "Novo prémio"
                .ImageIndex = 22
            End With
        ElseIf sender Is Me.miNovoPrestacaoContas Then
            ArmazemIDs.IDsPrestacoes.mFicha(Nothing, Me, False)
            With Me.tbNovos
                .Tag = Me.miNovoPrestacaoContas
                .ToolTipText = "Nova prestação de contas"
                .ImageIndex = 24
            End With
        ElseIf sender Is Me.miNovoProposta Then
            ArmazemIDs.IDsPropostas.mFicha(Nothing, Me, False)
            With Me.tbNovos
                .Tag = Me.miNovoProposta
                .ToolTipText = "Nova proposta"
                .ImageIndex = 25
            End With
        ElseIf sender Is Me.miNovoReciboCompanhia Then
            ' A company receipt needs an ID object built from the current _stIDAgente and 0, so it
            ' depends on a completed login.
            Dim lgIDsRCobranca As New ArmazemIDs.IDsRecibosCompanhia(_stIDAgente, 0)
            ArmazemIDs.IDsRecibosCompanhia.mFicha(lgIDsRCobranca, Me, False, "", "")
            With Me.tbNovos
                .Tag = Me.miNovoReciboCompanhia
                .ToolTipText = "Novo recibo para companhia"
                .ImageIndex = 26
            End With
        ElseIf sender Is Me.miNovoSegurado Then
            ArmazemIDs.IDsEntidades.mFicha(Nothing, Me, False)
            With Me.tbNovos
                .Tag = Me.miNovoSegurado
                .ToolTipText = "Novo tomador/segurado"
                .ImageIndex = 15
            End With
        ElseIf sender Is Me.miNovoSinistrado Then
            ArmazemIDs.IDsSinistrados.mFicha(Nothing, Me, False)
            With Me.tbNovos
                .Tag = Me.miNovoSinistrado
                .ToolTipText = "Novo sinistrado"
                .ImageIndex = 27
            End With
        ElseIf sender Is Me.miNovoSinistro Then
            ArmazemIDs.IDsSinistros.mFicha(Nothing, Me, False)
            With Me.tbNovos
                .Tag = Me.miNovoSinistro
                .ToolTipText = "Novo sinistro"
                .ImageIndex = 28
            End With
        ElseIf sender Is Me.miNovoParticipacao Then
            ArmazemIDs.IDsParticipacoes.mFicha(Nothing, Me, False)
            With Me.tbNovos
                .Tag = Me.miNovoParticipacao
                .ToolTipText = "Nova participação"
                .ImageIndex = 21
            End With
        ElseIf sender Is Me.miNovoDevolucao Then
            ArmazemIDs.IDsDevolucoes.mFicha(Nothing, Me, JanelasTipos.DevolucoesApolices, False, "", "")
            With Me.tbNovos
                .Tag = Me.miNovoDevolucao
                .ToolTipText = "Nova devolução/rescisão"
                .ImageIndex = 18
            End With
        End If

    End Sub

#End Region

#Region "Sobre"
    Private Sub menuSobre_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuSobre.Click

        Dim frSobre As New Apoio.Sobre
        frSobre.Owner = Me
        ' ShowDialog blocks the main form until the about window closes.
        frSobre.ShowDialog()
    End Sub

#End Region

#Region "Ajuda"
    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        abrirAjuda(Me, "ComoIniciar")
    End Sub

#End Region

#Region "Filtros"

#Region "Carrega filtros para o treeview"

    ''' <summary>
    ''' Builds a two-level tree: one group node per janela with ID 0, and under it one node per
    ''' filter. Returns False if the connection or query fails; the old tree is then left as it was,
    ''' because Clear runs only after the query succeeds.
    ''' </summary>
    Private Function LerFiltros() As Boolean
        Dim ssql As String = "SELECT IDFiltro, nome, janela, inicial, alarme, sistema FROM filtros ORDER BY janela, nome"
        Dim cmd As New SqlCommand(ssql, pLigacao.conexao)
        Dim ds As New DataSet
        Dim dr As SqlDataReader

        Dim lgConsulta As BD.Consultar
        Dim inAux As Integer


        If Not pLigacao.abrir() Then
            Return False
        End If

        lgConsulta = New BD.Consultar
        If lgConsulta.executarReader(dr, cmd) = False Then
            pLigacao.fechar()
            lgConsulta.mostraErro(True)
            Return False
        End If

        Me.tvFiltros.Nodes.Clear()
        ' define cursor a ampulheta
        Dim cr As System.Windows.Forms.Cursor

        cr = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        ' For each row, top-level nodes are searched for a matching pJanela; rows with janela 3,
        ' 3, 5 create group 3, reuse it, then create group 5.
        While dr.Read()
            inAux = -1
            For Each lgNo As recursos.NoFiltro In Me.tvFiltros.Nodes
                If lgNo.pJanela = CInt(dr.Item("janela")) Then
                    inAux = lgNo.Index
                    Exit For
                End If
            Next

            If inAux < 0 Then
                ' Group nodes get ID 0 and all flags False; ID 0 is how the context-menu handlers
                ' tell a group from a real filter.
                inAux = Me.tvFiltros.Nodes.Add(New recursos.NoFiltro(0, CType(dr.Item("janela"), JanelasTipos), False, False, Janelas.JanelasTiposDescricao(CType(dr.Item("janela"), JanelasTipos)), False))
            End If

            ' GetBoolean throws if inicial, alarme or sistema is NULL for a row.
            Me.tvFiltros.Nodes.Item(inAux).Nodes.Add(New recursos.NoFiltro(CLng(dr.Item("IDFiltro")), CType(dr.Item("janela"), JanelasTipos), dr.GetBoolean(dr.GetOrdinal("Inicial")), dr.GetBoolean(dr.GetOrdinal("alarme")), dr.Item("nome").ToString, dr.GetBoolean(dr.GetOrdinal("sistema"))))

        End While
        pLigacao.fechar()
        ' Sorting by node text reorders groups by description rather than by janela number; on
        ' later reloads Sorted is already True, which is why the loop uses node Index and the
        ' index returned by Add instead of insertion order.
        Me.tvFiltros.Sorted = True


        ' retoma cursor anterior
        Cursor.Current = cr

        Return True
    End Function
#End Region

#Region "Apaga filtro"
    ''' <summary>
    ''' Returns True only when the delete succeeds; if the connection fails to open or the command
    ''' fails, it returns the default False, and only the command failure shows an error.
    ''' </summary>
    Public Shared Function mApagarFiltro(ByVal lgIDFiltroAux As Long, ByVal lgLigacaoAux As BD.Ligacao) As Boolean

        If lgLigacaoAux.abrir Then

            Dim cmd As New SqlCommand("", lgLigacaoAux.conexao)
            Dim lgConsulta As New BD.Consultar

            cmd.CommandText = "DELETE FROM filtros WHERE IDFiltro = " & lgIDFiltroAux
            If lgConsulta.executarReader(cmd) = False Then
                lgLigacaoAux.fechar()
                lgConsulta.mostraErro(True)
            Else
                lgLigacaoAux.fechar()
                Return True
            End If
        End If

    End Function
#End Region

#Region "Agendar filtro"
    ''' <summary>
    ''' blAgendaAux is the filter's current state and the update writes its opposite: False sets
    ''' alarme = 1 (scheduled), True sets alarme = 0. Returns True only on success.
    ''' </summary>
    Public Shared Function mAgendarFiltro(ByVal lgIDFiltroAux As Long, ByVal lgLigacaoAux As BD.Ligacao, ByVal blAgendaAux As Boolean) As Boolean

        If lgLigacaoAux.abrir Then

            Dim cmd As New SqlCommand("", lgLigacaoAux.conexao)
            Dim lgConsulta As New BD.Consultar

            If blAgendaAux = False Then
                cmd.CommandText = "UPDATE filtros SET alarme = 1 WHERE (IDFiltro = " & lgIDFiltroAux & ")"
            Else
                cmd.CommandText = "UPDATE filtros SET alarme = 0 WHERE (IDFiltro = " & lgIDFiltroAux & ")"
            End If
            If lgConsulta.executarReader(cmd) = False Then
                lgLigacaoAux.fechar()
                lgConsulta.mostraErro(True)
            Else
                lgLigacaoAux.fechar()
                Return True
            End If
        End If

    End Function
#End Region

#Region "Eventos do treeview de filtros"
    ''' <summary>
    ''' Handles open, open in a new window, double-click and edit. The new-window argument is True
    ''' only for miAbrirNovaJanela, and the last argument is False only for miEditarFiltro.
    ''' </summary>
    Private Sub miAbrir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miAbrir.Click, miAbrirNovaJanela.Click, tvFiltros.DoubleClick, miEditarFiltro.Click

        If tvFiltros.SelectedNode Is Nothing Then Exit Sub

        ' Abre o filtro,
        Dim lgMDI As Lista

        With CType(Me.tvFiltros.SelectedNode, recursos.NoFiltro)
            ' Group nodes (ID 0) have no filter to open.
            If .pIDFiltro = 0 Then Exit Sub
            lgMDI = Janelas.procuraCriaJanela(.pJanela, sender Is Me.miAbrirNovaJanela, .pIDFiltro, Me, sender Is Me.miEditarFiltro = False)
        End With


        ' When editing, the returned list window is switched to its filter tab; lgMDI is checked
        ' because procuraCriaJanela may return Nothing.
        If sender Is Me.miEditarFiltro And IsNothing(lgMDI) = False Then
            lgMDI.tbPrincipal.SelectedTab = lgMDI.tbFiltro
        End If

    End Sub

    Private Sub miApagar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miApagar.Click
        If Me.tvFiltros.SelectedNode Is Nothing Then Exit Sub

        ' Apaga um filtro,
        Dim lgIDFiltro As Long
        Dim lgSistema As String = ""

        With CType(Me.tvFiltros.SelectedNode, recursos.NoFiltro)
            lgIDFiltro = .pIDFiltro

            If lgIDFiltro = 0 Then Exit Sub


            If .pSistema = True Then
                lgSistema = " É um filtro de sistema"
            End If
        End With

        ' The question defaults to No (Button2), and system filters get an extra warning sentence
        ' appended.
        If MessageBox.Show("Quer mesmo apagar o filtro """ & Me.tvFiltros.SelectedNode.Text & _
         """?" & lgSistema, _
         AssemblyInfo.Title, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, _
         System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        If mApagarFiltro(lgIDFiltro, pLigacao) = True Then
            Me.miActualizar_Click(Nothing, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Keeps at most one initial filter per window type. Making a filter initial runs two updates
    ''' in one batch: all filters of that janela are cleared, then this one is set; if the filter is
    ''' already initial, only its flag is cleared.
    ''' </summary>
    Private Sub miInicial_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miInicial.Click
        If Me.tvFiltros.SelectedNode Is Nothing Then Exit Sub

        ' Torna um filtro incial ou não,
        Dim lgIDFiltro As Long
        Dim lgIDJanela As Long
        Dim lgInicial As Boolean

        With CType(Me.tvFiltros.SelectedNode, recursos.NoFiltro)
            lgIDFiltro = .pIDFiltro
            lgIDJanela = .pJanela
            lgInicial = .pInicial

        End With

        If lgIDFiltro = 0 Then Exit Sub

        If pLigacao.abrir = False Then Exit Sub
        Dim cmd As New SqlCommand("", pLigacao.conexao)
        ' ADO.NET requires the command to carry the pending transaction of its connection, so ta
        ' is assigned to cmd before it runs.
        Dim ta As SqlTransaction = pLigacao.conexao.BeginTransaction()
        cmd.Transaction = ta


        Dim lgConsulta As New BD.Consultar

        If lgInicial = False Then
            ' Example: window 4 has filter 10 as initial; choosing filter 12 sets inicial = 0 on
            ' every window-4 row, then inicial = 1 on row 12.
            cmd.CommandText = "UPDATE filtros SET inicial = 0 WHERE (janela = " & lgIDJanela & ") " & _
            "UPDATE filtros SET inicial = 1 WHERE (IDFiltro = " & lgIDFiltro & ")"
        Else
            cmd.CommandText = "UPDATE filtros SET inicial = 0 WHERE (IDFiltro = " & lgIDFiltro & ")"
        End If

        If lgConsulta.executarReader(cmd) = False Then
            ' On failure the transaction is rolled back, so the clearing update cannot stay
            ' applied without the setting update.
            ta.Rollback()
            pLigacao.fechar()
            lgConsulta.mostraErro(True)
            Exit Sub
        End If

        ta.Commit()
        pLigacao.fechar()

        Me.miActualizar_Click(Nothing, Nothing)

    End Sub

    Private Sub miAgendar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miAgendar.Click
        If Me.tvFiltros.SelectedNode Is Nothing Then Exit Sub

        ' Agendar filtro
        Dim lgIDFiltro As Long
        Dim lgAgenda As Boolean

        With CType(Me.tvFiltros.SelectedNode, recursos.NoFiltro)
            lgIDFiltro = .pIDFiltro
            lgAgenda = .pAgendar
        End With

        If lgIDFiltro = 0 Then Exit Sub

        ' The current pAgendar is passed so mAgendarFiltro writes the opposite, toggling the
        ' schedule.
        If mAgendarFiltro(lgIDFiltro, pLigacao, lgAgenda) = True Then
            Me.miActualizar_Click(Nothing, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Runs on MouseDown despite its name. A right click selects the node under the pointer so the
    ''' context-menu actions act on it; clicks on empty space change nothing.
    ''' </summary>
    Private Sub tvFiltros_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvFiltros.MouseDown
        Dim p As New System.Drawing.Point(e.X, e.Y)
        Dim lgNo As recursos.NoFiltro
        Dim tn As TreeNode

        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub

        tn = Me.tvFiltros.GetNodeAt(p)

        If tn Is Nothing Then Exit Sub
        Me.tvFiltros.SelectedNode = tn
        lgNo = CType(tn, recursos.NoFiltro)

        ' Every filter action is hidden on group nodes (ID 0), leaving only the entries that do
        ' not need a filter.
        Me.miAbrir.Visible = (lgNo.pIDFiltro <> 0)
        Me.miEditarFiltro.Visible = Me.miAbrir.Visible
        Me.miAbrirNovaJanela.Visible = Me.miAbrir.Visible
        Me.miSeparaAbrir.Visible = Me.miAbrir.Visible
        Me.miSeparaActualizar.Visible = Me.miAbrir.Visible
        Me.miInicial.Visible = Me.miAbrir.Visible
        Me.miAgendar.Visible = Me.miAbrir.Visible
        Me.miInicial.Visible = Me.miAbrir.Visible
        Me.miSeparaApagar.Visible = Me.miAbrir.Visible
        Me.miApagar.Visible = Me.miAbrir.Visible

        ' The captions reflect the node's current state, since miInicial and miAgendar toggle it.
        If lgNo.pInicial = False Then
            Me.miInicial.Text = "Definir como &inicial"
        Else
            Me.miInicial.Text = "Retirar como &inicial"
        End If

        If lgNo.pAgendar = False Then
            Me.miAgendar.Text = "Incluir na a&genda"
        Else
            Me.miAgendar.Text = "Retirar da a&genda"
        End If

    End Sub
    Private Sub miActualizar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miActualizar.Click
        ' The Boolean result is ignored; a failed reload keeps the previous tree.
        Me.LerFiltros()
    End Sub
    Private Sub miExpandeFiltros_Click(ByVal sender As Object, ByVal e As EventArgs) Handles miExpandeFiltros.Click, miRecolheFiltros.Click
        If sender Is Me.miExpandeFiltros Then
            Me.tvFiltros.ExpandAll()
        Else
            Me.tvFiltros.CollapseAll()
        End If
    End Sub

#End Region

#Region "Restaura relatórios"
    Private Sub miRestaurarRelatorios_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miRestaurarRelatorios.Click

        Dim fmRelatorios As New Apoio.retaurarRelatorios
        ' The dialog is given the form's shared connection rather than opening its own.
        fmRelatorios.pLigacao = pLigacao
        fmRelatorios.ShowDialog()

    End Sub

    ''' <summary>
    ''' Replaces the system filters by running script\filtros.sql from the application folder as a
    ''' single batch, after a confirmation that defaults to No.
    ''' </summary>
    Private Sub miRestaurarFiltros_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miRestaurarFiltros.Click

        If MessageBox.Show("Os filtros criados pelo sistema irão ser restaurados. Quer mesmo continuar?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub

        If ExisteFicheiro(Application.StartupPath & "\script\filtros.sql") = False Then
            MessageBox.Show("O ficheiro " & Application.StartupPath & "\script\filtros.sql não existe", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim lgFichStream As New FileStream(Application.StartupPath & "\script\filtros.sql", FileMode.Open, FileAccess.Read, FileShare.Read)
        ' Encoding.Default reads the script with the system's ANSI code page, so it must be saved
        ' in that encoding.
        Dim lgStreamReader As New StreamReader(lgFichStream, Encoding.Default)
        lgStreamReader.BaseStream.Seek(0, SeekOrigin.Begin)

        Dim lgStringTexto As String
        lgStringTexto = lgStreamReader.ReadToEnd()

        lgStreamReader.Close()
        lgFichStream.Close()


        ' The DELETE is prepended so it runs in the same batch before the script's statements;
        ' filters with sistema = 0 are not touched by it.
        lgStringTexto = "DELETE FROM filtros WHERE (sistema = 1)" & vbCrLf & vbCrLf & lgStringTexto

        Dim ssql = lgStringTexto
        Dim cmd As New SqlCommand(ssql, pLigacao.conexao)

        Dim lgConsulta As New BD.Consultar


        If pLigacao.abrir = False Then Exit Sub

        ' The batch runs with no transaction, so a failure partway leaves the statements already
        ' executed in effect.
        If lgConsulta.executarReader(cmd) = False Then
            pLigacao.fechar()
            lgConsulta.mostraErro(True)
            Exit Sub
        End If
        pLigacao.fechar()
        ' The tree is reloaded only when the batch succeeds.
        miActualizar_Click(Nothing, Nothing)
    End Sub
#End Region

#End Region

End Class
