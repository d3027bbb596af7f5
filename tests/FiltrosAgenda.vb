Imports System.Windows.Forms
Imports Xunit
Imports seguros.recursos
Imports Op = seguros.recursos.filtroUso.Operadores

' The filters of the list windows, the filters panel and the agenda, run
' as the user runs them from the main window, the list's Filtro tab and the agenda window.
Public Class FiltrosAgenda
    Implements IDisposable

    ' Each test starts on the demonstration database and leaves it so for the next class.
    Public Sub New()
        ' xUnit builds a new instance of the class for every Fact, so this reset runs before each
        ' test and no test sees another's saved filters, schedules or deletions.
        Programa.NovaBaseTestes()
    End Sub

    ''' <summary>
    ''' Dispose runs after every Fact, so the last test here also leaves the base reset for
    ''' whichever class runs next.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Programa.NovaBaseTestes()
    End Sub

#Region "Ajudas"

    ' The list window the last action brought forward.
    Private Shared Function Lista(ByVal p As seguros.Principal) As seguros.Lista
        ' CType throws InvalidCastException when the active child is another form, such as the
        ' agenda window, and gives Nothing when no child is open; callers read it again after
        ' every action that may open a window.
        Return CType(p.ActiveMdiChild, seguros.Lista)
    End Function

    ' The field of the window's library that the grid's field combo shows under this name.
    Private Shared Function Campo(ByVal l As seguros.Lista, ByVal nome As String) As Integer
        ' Linear search by display name: the first row with that name wins, so two library fields
        ' sharing a name would always resolve to the first one's IDCampo.
        For Each r As seguros.dsApoio.BibliotecaRow In l.pFiltro.pDsApoio.Tables("Biblioteca").Rows
            If r.nome = nome Then Return r.IDCampo
        Next
        ' Failing here names the missing field, so a renamed library entry breaks the test at the
        ' line that used it.
        Throw New ArgumentException("O campo " & nome & " não está na biblioteca")
    End Function

    ' A condition line, as the user fills a new row of the filter grid.
    Private Shared Sub Linha(ByVal l As seguros.Lista, ByVal nome As String, ByVal op As Op, ByVal texto As String, _
                             Optional ByVal ordem As filtroUso.Ordenacoes = filtroUso.Ordenacoes.SemOrdenacao, Optional ByVal ou As Boolean = False)
        ' Rows go straight into the Filtro table of pDsApoio; this is the same table the tests
        ' later count and read back.
        Dim t As DataTable = l.pFiltro.pDsApoio.Tables("Filtro")
        Dim r As DataRow = t.NewRow
        r("IDCampo") = Campo(l, nome)
        r("IDOperador") = op
        ' Nothing leaves texto unset, which is what the operators that take no value (Nulo,
        ' NaoNulo, SemOperacao) are given.
        If texto IsNot Nothing Then r("texto") = texto
        r("IDOrdem") = ordem
        ' ou = True makes this line an alternative to the one before it; FiltroRegras relies on
        ' this for the Faro/Braga pair.
        r("ou") = ou
        t.Rows.Add(r)
    End Sub

    ' Novo filtro, the lines, the name and Guardar on the list's Filtro tab.
    Private Shared Sub Gravar(ByVal l As seguros.Lista, ByVal nome As String, ByVal linhas As Action)
        ' The Filtro tab is selected first, and Novo filtro clears any earlier lines, so the lines
        ' added next are the only ones in the filter.
        l.tbPrincipal.SelectedTab = l.tbFiltro
        l.btNovoFiltro.PerformClick()
        ' The lines are added after Novo filtro; added before it, they would be cleared.
        linhas()
        ' The name is set before Guardar, because saving without a name is refused with "O filtro
        ' tem de ter um nome".
        l.txNomeFiltro.Text = nome
        l.btGuardarfiltro.PerformClick()
    End Sub

    ' A Premios filter with two records (R-10001, R-20001), saved from a new Premios list.
    Private Shared Sub GravarFiltroPremios(ByVal p As seguros.Principal, ByVal nome As String)
        ' Opens a new Premios list, which becomes the active child, so every Lista(p) below points
        ' at it.
        p.menuPremios.PerformClick()
        Gravar(Lista(p), nome, Sub()
                                   ' With the demonstration data, the two lines together give two
                                   ' records, R-10001 and R-20001, which later tests expect by
                                   ' count and by key.
                                   Linha(Lista(p), "Arquivado", Op.Igual, "Não")
                                   Linha(Lista(p), "Prémio Total", Op.Menor, "500")
                               End Sub)
        ' Closing the list and refreshing the panel is what makes the new filter's node appear;
        ' before the refresh, No returns Nothing for it.
        Lista(p).Close()
        p.miActualizar.PerformClick()
    End Sub

    ' The panel's node of the saved filter with this name.
    Private Shared Function No(ByVal p As seguros.Principal, ByVal nome As String) As NoFiltro
        ' The panel has two levels: group nodes at the top and filter nodes under them. Each child
        ' is cast to NoFiltro, so a child of another type would throw here.
        For Each g As TreeNode In p.tvFiltros.Nodes
            For Each n As NoFiltro In g.Nodes
                If n.Text = nome Then Return n
            Next
        Next
        ' Nothing means no node has that name; the tests use this to check that a filter is absent
        ' or deleted.
        Return Nothing
    End Function

    ' Right-clicks the node (which selects it and names the menu's items for it) and clicks the
    ' item; returns the text the item showed.
    Private Shared Function Menu(ByVal p As seguros.Principal, ByVal nome As String, ByVal item As MenuItem) As String
        Dim n As NoFiltro = No(p, nome)
        ' EnsureVisible expands the node's group and scrolls to it, so Bounds gives the on-screen
        ' position used for the click below.
        n.EnsureVisible()
        ' OnMouseDown is protected, so reflection calls it with a right-button event two pixels
        ' inside the node. The panel's own handler then selects the node and sets the menu items'
        ' texts for it.
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(p.tvFiltros, {New MouseEventArgs(MouseButtons.Right, 1, n.Bounds.X + 2, n.Bounds.Y + 2, 0)})
        ' The text is read before the click, because clicking a toggle item such as
        ' Definir/Retirar changes what it shows next time.
        Dim texto As String = item.Text
        item.PerformClick()
        ' DoEvents lets the window messages queued by the click run before the caller reads the
        ' result.
        Application.DoEvents()
        Return texto
    End Function

    ' The keys of the listed records (totals rows carry none).
    Private Shared Function Chaves(Of T)(ByVal lv As ListView, ByVal chave As Func(Of T, String)) As List(Of String)
        ' Rows with no pIDs, such as totals, are skipped. Each remaining pIDs is cast to T, so
        ' calling this with the wrong IDs type throws InvalidCastException.
        Return lv.Items.Cast(Of seguros.Quaritix.ListViewElemento).Where(Function(i) i.pIDs IsNot Nothing) _
            .Select(Function(i) chave(CType(i.pIDs, T))).ToList
    End Function

    Private Shared Function Premios(ByVal lv As ListView) As List(Of String)
        ' Keys of a Premios list in the order shown, so the order of the result is part of what
        ' the tests assert.
        Return Chaves(Of seguros.ArmazemIDs.IDsPremios)(lv, Function(i) i.pIDPremio)
    End Function

    Private Shared Function Entidades(ByVal lv As ListView) As List(Of String)
        ' Keys of an Entidades list; FiltroRegras sorts them before comparing.
        Return Chaves(Of seguros.ArmazemIDs.IDsEntidades)(lv, Function(i) i.pIDEntidade)
    End Function

    ' Answers the parameter window (variavel) with valor, keeping what it asked.
    Private Shared Sub Responder(ByVal perguntas As List(Of String), ByVal valor As String)
        ' The callback is handed to Ui.Vigiar and acts only on a visible variavel form. Every
        ' question in the test gets the same valor.
        Ui.Vigiar(Sub(f)
                      If TypeOf f Is seguros.Apoio.variavel AndAlso f.Visible Then
                          Dim v As seguros.Apoio.variavel = CType(f, seguros.Apoio.variavel)
                          ' Records field, operation and description joined by " | " before
                          ' answering, so the test can check what was asked and how many times.
                          perguntas.Add(v.lbCampo.Text & " | " & v.lbOperacao.Text & " | " & v.lbDescricao.Text)
                          v.txValor.Text = valor
                          v.btOk.PerformClick()
                      End If
                  End Sub)
    End Sub

#End Region

    ' A filter of each kind of condition, saved, run, and read back through filtros_select.
    <Fact>
    Public Sub FiltroConstruidoGuardadoEExecutado()
        Dim erros As New List(Of String), perguntas As New List(Of String)
        Dim encontrados, relidos As List(Of String)
        Dim titulo As String = "", linhasRelidas As New List(Of String)
        Programa.Sessao(Sub(p)
                            ' The answer is registered before any step that can ask for a
                            ' parameter; the "?" line below asks both when filtering and when the
                            ' filter is reopened.
                            Responder(perguntas, "a")
                            p.menuPremios.PerformClick()
                            Dim l As seguros.Lista = Lista(p)
                            Gravar(l, "Prémios antigos por tomador", Sub()
                                                                       ' The leading "?" makes the line a parameter: the
                                                                       ' question shows "Parte do nome" without the "?",
                                                                       ' and the value typed in (here "a") is used for the
                                                                       ' search.
                                                                       Linha(l, "Tomador - nome", Op.Contem, "?Parte do nome")
                                                                       ' Descendente on Prémio Total is what orders the
                                                                       ' results by premium, highest first.
                                                                       Linha(l, "Prémio Total", Op.MaiorIgual, "100", filtroUso.Ordenacoes.Descendente)
                                                                       Linha(l, "Dt.Criação", Op.MenorIgual, "Hoje - 6")
                                                                       Linha(l, "Arquivado", Op.Igual, "Não")
                                                                       ' Nulo takes no value, so texto stays unset.
                                                                       Linha(l, "Dt.Devolução", Op.Nulo, Nothing)
                                                                   End Sub)
                            ' Filtrar runs the filter without saving it again, so the parameter is
                            ' asked for the first time here.
                            l.btFiltrar.PerformClick()
                            encontrados = Premios(l.lvLista)
                            titulo = l.lbTitulo.Text
                            ' Read back: the filter opened from the panel in a new window.
                            p.miActualizar.PerformClick()
                            ' Opening in a new window runs the saved filter again, so the
                            ' parameter is asked a second time and the list shows the same
                            ' records.
                            Menu(p, "Prémios antigos por tomador", p.miAbrirNovaJanela)
                            relidos = Premios(Lista(p).lvLista)
                            ' The lines are read from the new window's own filter table, so they
                            ' show the stored filter, not the grid of the first window.
                            For Each r As seguros.dsApoio.FiltroRow In Lista(p).pFiltro.pDsApoio.Tables("Filtro").Rows
                                linhasRelidas.Add(r.IDCampo & " " & r.IDOperador & " " & r.texto & " " & r.IDOrdem)
                            Next
                        End Sub, erros)

        Assert.Empty(erros)
        ' Two identical questions, one from Filtrar and one from opening the filter in a new
        ' window.
        Assert.Equal({"Tomador - nome | Contém | Parte do nome", "Tomador - nome | Contém | Parte do nome"}, perguntas)
        ' Non-archived, at least 100, created 6 or more days ago, a name with "a": by premium, descending.
        Assert.Equal({"R-10001", "R-20001"}, encontrados)
        ' The title is the filter name, three spaces, and the record count.
        Assert.Equal("Prémios antigos por tomador   2 registo(s)", titulo)
        Assert.Equal(encontrados, relidos)
        ' Each entry is IDCampo, IDOperador, texto and IDOrdem. The lines come back in the order
        ' they were entered, the parameter line reads back with "a" as its text, and the Nulo line
        ' has empty text, hence the double space.
        Assert.Equal({"8 3 a 0", "14 6 100 2", "5 8 Hoje - 6 0", "26 1 Não 0", "30 9  0"}, linhasRelidas)
    End Sub

    ' The filter's rules: "ou" between lines, "começa por" against "contém", IS NOT NULL, an invalid
    ' number refused, a name required to save, and a saved filter saved again keeps its own id.
    <Fact>
    Public Sub FiltroRegras()
        Dim erros As New List(Of String)
        Dim ou, comeca, contem, naoNulo, invalido As List(Of String)
        Dim erroInvalido As String = "", erroNome As String = ""
        Dim idAntes, idDepois As Long
        Dim linhasDepois As Integer
        Programa.Sessao(Sub(p)
                            p.menuEntidades.PerformClick()
                            Dim l As seguros.Lista = Lista(p)
                            ' correr starts a new, unsaved filter each time, so conditions never
                            ' build up across runs. The keys are sorted, so the asserts don't
                            ' depend on the list's own order.
                            Dim correr = Function(linhas As Action) As List(Of String)
                                             l.tbPrincipal.SelectedTab = l.tbFiltro
                                             l.btNovoFiltro.PerformClick()
                                             linhas()
                                             l.txNomeFiltro.Text = "Regra"
                                             l.btFiltrar.PerformClick()
                                             Return Entidades(l.lvLista).OrderBy(Function(c) c).ToList
                                         End Function
                            ou = correr(Sub()
                                            Linha(l, "Localidade", Op.Igual, "Faro")
                                            ' The second Localidade line is marked ou, so the
                                            ' result is the union of both towns (2 and 4) rather
                                            ' than an empty intersection.
                                            Linha(l, "Localidade", Op.Igual, "Braga", , True)
                                        End Sub)
                            ' ComecaPor matches only names starting with "ma" (2), while Contem
                            ' also finds "ma" inside a name (1 and 2).
                            comeca = correr(Sub() Linha(l, "Nome", Op.ComecaPor, "ma"))
                            contem = correr(Sub() Linha(l, "Nome", Op.Contem, "ma"))
                            naoNulo = correr(Sub() Linha(l, "Dt.Nascimento", Op.NaoNulo, Nothing))
                            ' A text that is not a number on Contribuinte is refused with "Filtro
                            ' com condições inválidas", and the list still shows what the previous
                            ' run showed; hence the Equal with naoNulo.
                            invalido = correr(Sub() Linha(l, "Contribuinte", Op.Igual, "abc"))
                            ' The refusal message is taken out of erros and erros is cleared, so
                            ' the final Assert.Empty checks only the messages that came after.
                            erroInvalido = String.Join(" ", erros) : erros.Clear()
                            ' Guardar without a name, then with one, then again after removing a line.
                            l.tbPrincipal.SelectedTab = l.tbFiltro
                            l.btNovoFiltro.PerformClick()
                            Linha(l, "Nome", Op.Contem, "a")
                            ' A line with SemOperacao and no value is added so there is a second
                            ' line to delete below.
                            Linha(l, "Localidade", Op.SemOperacao, Nothing)
                            l.btGuardarfiltro.PerformClick()
                            ' The first Guardar had no name, so the only message is the one asking
                            ' for a name, and nothing is saved.
                            erroNome = String.Join(" ", erros) : erros.Clear()
                            l.txNomeFiltro.Text = "Regras gravadas"
                            l.btGuardarfiltro.PerformClick()
                            ' A successful save gives the filter a non-zero pIDFiltro.
                            idAntes = l.pFiltro.pIDFiltro
                            ' Row 1 is the second line (the SemOperacao one), so Apaga linha
                            ' removes it and leaves the Nome line.
                            l.dgFiltro.CurrentRowIndex = 1
                            l.btApagaLinha.PerformClick()
                            ' Saving a filter that already has an id keeps the same id, so the
                            ' same filter is rewritten instead of a new one being added.
                            l.btGuardarfiltro.PerformClick()
                            idDepois = l.pFiltro.pIDFiltro
                            ' mLerFiltro reloads the lines from the base, so the count of 1 proves
                            ' the deleted line is gone from storage, not just from the grid.
                            l.pFiltro.mLerFiltro(idDepois)
                            linhasDepois = l.pFiltro.pDsApoio.Tables("Filtro").Rows.Count
                        End Sub, erros)

        Assert.Empty(erros)
        Assert.Equal({"2", "4"}, ou)
        Assert.Equal({"2"}, comeca)
        Assert.Equal({"1", "2"}, contem)
        Assert.Equal({"1", "2", "4"}, naoNulo)
        Assert.Contains("Filtro com condições inválidas", erroInvalido)
        Assert.Equal(naoNulo, invalido)
        Assert.Equal("O filtro tem de ter um nome", erroNome)
        Assert.NotEqual(0, idAntes)
        Assert.Equal(idAntes, idDepois)
        Assert.Equal(1, linhasDepois)
    End Sub

    ' The filters panel opens a saved filter, opens it in a new window, edits it, refreshes,
    ' expands and collapses, and keeps its width while hidden.
    <Fact>
    Public Sub PainelDeFiltros()
        Dim erros As New List(Of String)
        Dim noNovo As NoFiltro = Nothing, noAntes As NoFiltro = Nothing
        Dim aberto, editado As String, separador As Integer, janelas As Integer
        Dim expandido, recolhido As Boolean, larguraGuardada As String = "", largura As Integer
        ' Finally removes the stored FiltrosW width even when the session fails, so later tests
        ' don't start with a 300-pixel panel.
        Try
            Programa.Sessao(Sub(p)
                                ' Read before saving: the node must not exist yet, so the node
                                ' found next is the one GravarFiltroPremios created.
                                noAntes = No(p, "Prémios baratos")
                                GravarFiltroPremios(p, "Prémios baratos")
                                noNovo = No(p, "Prémios baratos")
                                Menu(p, "Prémios baratos", p.miAbrir)
                                aberto = Lista(p).lbTitulo.Text & " " & String.Join(",", Premios(Lista(p).lvLista))
                                ' Editar opens the filter on the list's Filtro tab; the tab index
                                ' read below is 1.
                                Menu(p, "Prémios baratos", p.miEditarFiltro)
                                editado = Lista(p).lbTitulo.Text
                                separador = Lista(p).tbPrincipal.SelectedIndex
                                ' Opening in a new window leaves the earlier Premios list open,
                                ' which gives two Premios windows.
                                Menu(p, "Prémios baratos", p.miAbrirNovaJanela)
                                janelas = p.MdiChildren.OfType(Of seguros.Lista).Count(Function(f) f.pJanela = seguros.JanelasTipos.Premios)
                                p.miExpandeFiltros.PerformClick()
                                expandido = p.tvFiltros.Nodes.Cast(Of TreeNode).All(Function(n) n.IsExpanded)
                                p.miRecolheFiltros.PerformClick()
                                recolhido = p.tvFiltros.Nodes.Cast(Of TreeNode).All(Function(n) Not n.IsExpanded)
                                ' The user drags the splitter, hides the panel, and shows it again.
                                p.plFiltros.Width = 300
                                ' Hiding the panel writes its current width (300) to FiltrosW; the
                                ' registry is read back before the panel is shown again.
                                p.miFiltros.PerformClick()
                                Dim rg As New RegistryLocal
                                rg.mAbrirChave(False)
                                larguraGuardada = CStr(rg.mLerValor("FiltrosW")) & " " & p.plFiltros.Visible
                                rg.mFecharChave()
                                ' The width is changed while the panel is hidden, so getting 300
                                ' back after showing it proves the stored width is applied, not
                                ' the current one.
                                p.plFiltros.Width = 120
                                p.miFiltros.PerformClick()
                                largura = p.plFiltros.Width
                            End Sub, erros)
        Finally
            Registo.Apagar("FiltrosW")
        End Try

        Assert.Empty(erros)
        Assert.Null(noAntes)
        Assert.Equal(seguros.JanelasTipos.Premios, noNovo.pJanela)
        Assert.Equal("Prémios baratos   2 registo(s) R-10001,R-20001", aberto)
        Assert.Equal("Prémios baratos", editado)
        Assert.Equal(1, separador)
        Assert.Equal(2, janelas)
        Assert.True(expandido)
        Assert.True(recolhido)
        Assert.Equal("300 False", larguraGuardada)
        Assert.Equal(300, largura)
    End Sub

    ' "Definir como inicial" makes the filter the one the list opens with, and clears it on
    ' the window's other filters; "Retirar como inicial" leaves the window without one.
    <Fact>
    Public Sub FiltroInicial()
        Dim erros As New List(Of String)
        Dim textos As New List(Of String), abreCom, abreSem As String, sistemaInicial, proprioInicial, retirado As Boolean
        Programa.Sessao(Sub(p)
                            GravarFiltroPremios(p, "Prémios baratos")
                            ' Menu returns the item text from before the click; "&" marks the
                            ' access key.
                            textos.Add(Menu(p, "Prémios baratos", p.miInicial))
                            proprioInicial = No(p, "Prémios baratos").pInicial
                            ' Setting one filter as initial clears the flag on the window's other
                            ' filters, including the system filter "Prémios não arquivados".
                            sistemaInicial = No(p, "Prémios não arquivados").pInicial
                            ' A new Premios list now opens already filtered, with that filter's
                            ' title and count.
                            p.menuPremios.PerformClick()
                            abreCom = Lista(p).lbTitulo.Text
                            Lista(p).Close()
                            ' The same item now reads "Retirar como &inicial", and clicking it
                            ' clears the flag.
                            textos.Add(Menu(p, "Prémios baratos", p.miInicial))
                            retirado = No(p, "Prémios baratos").pInicial
                            p.menuPremios.PerformClick()
                            ' With no initial filter left, the list opens under its default
                            ' "Registos dos últimos 20 dias" title.
                            abreSem = Lista(p).lbTitulo.Text
                        End Sub, erros)

        Assert.Empty(erros)
        Assert.Equal({"Definir como &inicial", "Retirar como &inicial"}, textos)
        Assert.True(proprioInicial)
        Assert.False(sistemaInicial)
        Assert.Equal("Prémios baratos   2 registo(s)", abreCom)
        Assert.False(retirado)
        Assert.StartsWith("Registos dos últimos 20 dias", abreSem)
    End Sub

    ' "Incluir na agenda" and "Retirar da agenda" switch the schedule; Apagar asks first
    ' (No keeps the filter), warns when the filter is a system one and takes the filter's lines.
    <Fact>
    Public Sub AgendarEApagarFiltro()
        Dim erros As New List(Of String), avisos As New List(Of String), textos As New List(Of String)
        Dim agendado, retirado As Boolean, ficouComNao, apagado, sistemaApagado As Boolean
        ' In this session every question is answered No, and the texts of the message boxes shown
        ' are collected in avisos.
        Programa.Sessao(Sub(p)
                            GravarFiltroPremios(p, "Prémios baratos")
                            ' The first click schedules the filter and the second removes it; each
                            ' click's text is recorded before it acts.
                            textos.Add(Menu(p, "Prémios baratos", p.miAgendar))
                            agendado = No(p, "Prémios baratos").pAgendar
                            textos.Add(Menu(p, "Prémios baratos", p.miAgendar))
                            retirado = No(p, "Prémios baratos").pAgendar
                            ' Answered No, the delete question is shown but the filter stays, so
                            ' avisos holds exactly that one question.
                            Menu(p, "Prémios baratos", p.miApagar)
                            ficouComNao = No(p, "Prémios baratos") IsNot Nothing
                        End Sub, avisos, resposta:=DialogResult.No)
        ' Counted between the sessions, before anything is deleted, so it proves both filters had
        ' lines to lose.
        Dim linhas As Object = Bd.Escalar(Programa.BaseTestes, "SELECT COUNT(*) FROM filtrosConteudo c INNER JOIN filtros f ON c.IDFiltro = f.IDFiltro WHERE f.nome IN ('Prémios baratos', 'Prémios não arquivados')")
        ' This session answers Yes, so both deletions go ahead, and the messages go to erros.
        Programa.Sessao(Sub(p)
                            Menu(p, "Prémios baratos", p.miApagar)
                            apagado = No(p, "Prémios baratos") Is Nothing
                            ' Deleting a system filter adds "É um filtro de sistema" to the
                            ' question, but a Yes still deletes it.
                            Menu(p, "Prémios não arquivados", p.miApagar)
                            sistemaApagado = No(p, "Prémios não arquivados") Is Nothing
                        End Sub, erros, resposta:=DialogResult.Yes)

        Assert.Equal({"Incluir na a&genda", "Retirar da a&genda"}, textos)
        Assert.True(agendado)
        Assert.False(retirado)
        Assert.Equal({"Quer mesmo apagar o filtro ""Prémios baratos""?"}, avisos)
        Assert.True(ficouComNao)
        Assert.True(apagado)
        Assert.True(sistemaApagado)
        ' The deleted filters' lines went with them.
        Assert.True(CInt(linhas) > 1)
        ' No filtrosConteudo row may be left whose filter no longer exists.
        Assert.Equal(0, CInt(Bd.Escalar(Programa.BaseTestes, "SELECT COUNT(*) FROM filtrosConteudo WHERE IDFiltro NOT IN (SELECT IDFiltro FROM filtros)")))
        Assert.Equal({"Quer mesmo apagar o filtro ""Prémios baratos""?", _
                      "Quer mesmo apagar o filtro ""Prémios não arquivados""? É um filtro de sistema"}, erros)
    End Sub

    ' The agenda window's rows: filter, section, records.
    Private Shared Function Agenda(ByVal p As seguros.Principal) As fmAgenda
        ' FirstOrDefault gives Nothing when no agenda window is open;
        ' AgendaRecusaFiltroComParametro relies on this.
        Return p.MdiChildren.OfType(Of fmAgenda).FirstOrDefault
    End Function

    Private Shared Function Linhas(ByVal a As fmAgenda) As List(Of String)
        ' Each row becomes its subitem texts joined by " | ": filter name, section and record
        ' count.
        Return a.lvLista.Items.Cast(Of ListViewItem).Select(Function(i) String.Join(" | ", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(c) c.Text))).ToList
    End Function

    Private Shared Sub Seleccionar(ByVal a As fmAgenda, ByVal nome As String)
        ' The selection is cleared first, so the agenda buttons act on exactly one filter; First
        ' throws if no row has that name.
        a.lvLista.SelectedItems.Clear()
        a.lvLista.Items.Cast(Of ListViewItem).First(Function(i) i.Text = nome).Selected = True
    End Sub

    ' The agenda lists the scheduled filters that have records, with their counts; Abrir
    ' opens the filtered list, Actualizar counts again, "Retirar da agenda" and Apagar act on the
    ' selected filter.
    <Fact>
    Public Sub AgendaDeFiltros()
        Dim erros As New List(Of String)
        Dim primeira, recontada, depoisDeRetirar, depoisDeApagar As List(Of String), aberto As String = ""
        Dim retiradoDaAgenda, apagado As Boolean
        Programa.Sessao(Sub(p)
                            GravarFiltroPremios(p, "Prémios baratos")
                            Menu(p, "Prémios baratos", p.miAgendar)
                            ' This filter is scheduled but finds no records, so it is missing from
                            ' the agenda's first list.
                            Menu(p, "Sinistros para a próxima prestação de contas", p.miAgendar)
                            p.miAgendaFiltros.PerformClick()
                            Dim a As fmAgenda = Agenda(p)
                            primeira = Linhas(a)
                            Seleccionar(a, "Prémios baratos")
                            a.btAbrir.PerformClick()
                            aberto = Lista(p).lbTitulo.Text
                            ' Scheduling a filter while the agenda is open doesn't change the
                            ' agenda until Actualizar counts again.
                            Menu(p, "Prémios para a próxima prestação de contas", p.miAgendar)
                            a.btActualizar.PerformClick()
                            recontada = Linhas(a)
                            Seleccionar(a, "Prémios para a próxima prestação de contas")
                            ' btAgenda takes the selected filter out of the agenda after a
                            ' question giving the number of selected rows.
                            a.btAgenda.PerformClick()
                            depoisDeRetirar = Linhas(a)
                            Seleccionar(a, "Prémios baratos")
                            a.btApagar.PerformClick()
                            depoisDeApagar = Linhas(a)
                            ' The panel is refreshed so the nodes reflect what the agenda changed,
                            ' both the schedule flag and the deletion.
                            p.miActualizar.PerformClick()
                            retiradoDaAgenda = Not No(p, "Prémios para a próxima prestação de contas").pAgendar
                            apagado = No(p, "Prémios baratos") Is Nothing
                        End Sub, erros, resposta:=DialogResult.Yes)

        ' Both agenda actions ask first, each counting the one selected row, and resposta Yes lets
        ' both go ahead.
        Assert.Equal({"Quer mesmo retirar da agenda 1 registos?", "Quer mesmo apagar 1 registos?"}, erros)
        Assert.Equal({"Prémios baratos | Prémios | 2"}, primeira)
        Assert.Equal("Prémios baratos   2 registo(s)", aberto)
        ' After the recount, the newly scheduled filter comes first and the earlier one keeps its
        ' count of 2.
        Assert.Equal({"Prémios para a próxima prestação de contas | Prémios | 1", "Prémios baratos | Prémios | 2"}, recontada)
        Assert.Equal({"Prémios baratos | Prémios | 2"}, depoisDeRetirar)
        Assert.Empty(depoisDeApagar)
        Assert.True(retiradoDaAgenda)
        Assert.True(apagado)
    End Sub

    ' At sign-in the agenda counts the scheduled filters and shows the notice; its tick boxes
    ' and the Agenda menu switch the check and the notices; the timer runs every TempoFiltros
    ' minutes (at least 10), and AgendaInicial = 0 starts with the check off.
    <Fact>
    Public Sub AvisoDaAgenda()
        Dim erros As New List(Of String)
        Dim avisoAoEntrar, agendaPelaFrase, avisoAposReligar, semAvisoNoTick, contouDepois As Boolean
        Dim intervalo As Integer, relogio As Boolean, menus As String = "", contagemDesligada As Integer
        Dim activaSemAgendaInicial, avisoSemAgendaInicial As Boolean
        ' OnTick is protected; reflection calls it to run the timer's handler at once instead of
        ' waiting for the interval.
        Dim tick As Reflection.MethodInfo = GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Try
            Programa.Sessao(Sub(p)
                                GravarFiltroPremios(p, "Prémios baratos")
                                Menu(p, "Prémios baratos", p.miAgendar)
                            End Sub, erros)
            ' Written before the next session starts, so the agenda reads it at sign-in: 5 is
            ' below the 10-minute minimum, so the interval becomes 10 × 60000 = 600000 ms.
            Registo.Escrever("TempoFiltros", "5")
            Programa.Sessao(Sub(p)
                                Dim ag As AgendaFiltros = seguros.Funcoes._afAgendaFiltros
                                avisoAoEntrar = ag.pFormAviso IsNot Nothing AndAlso ag.pFormAviso.Visible
                                intervalo = ag.pTimer.Interval
                                relogio = ag.pTimer.Enabled
                                Dim aviso As seguros.Apoio.AvisoAgenda = ag.pFormAviso
                                ' Clicking the notice's first link opens the agenda window.
                                Arranque.Invocar(aviso.lkFrase, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(aviso.lkFrase.Links(0)))
                                agendaPelaFrase = Agenda(p) IsNot Nothing
                                ' Unticking both boxes on the notice also unticks the matching
                                ' Agenda menu items, which read "False False".
                                aviso.chContinuarAvisado.Checked = False
                                aviso.chAgendaActiva.Checked = False
                                menus = p.miAgendaAvisado.Checked & " " & p.miAgendaActiva.Checked
                                aviso.Close()
                                ' Switched off, a tick counts nothing, even with one more scheduled filter.
                                Menu(p, "Prémios para a próxima prestação de contas", p.miAgendar)
                                ' With the check off, the tick leaves pDtFiltros with the single
                                ' row from sign-in, although a second filter is now scheduled.
                                tick.Invoke(ag.pTimer, {EventArgs.Empty})
                                contagemDesligada = ag.pDtFiltros.Rows.Count
                                ' Switched on from the menu, it counts again, and without notices.
                                p.miAgendaActiva.PerformClick()
                                tick.Invoke(ag.pTimer, {EventArgs.Empty})
                                contouDepois = ag.pDtFiltros.Rows.Count = 2
                                semAvisoNoTick = ag.pFormAviso Is Nothing
                                ' Turning notices back on makes the next tick create the notice.
                                p.miAgendaAvisado.PerformClick()
                                tick.Invoke(ag.pTimer, {EventArgs.Empty})
                                avisoAposReligar = ag.pFormAviso IsNot Nothing
                            End Sub, erros)
            ' With AgendaInicial = 0, the next sign-in starts with the check off and no notice.
            Registo.Escrever("AgendaInicial", "0")
            Programa.Sessao(Sub(p)
                                activaSemAgendaInicial = p.miAgendaActiva.Checked
                                avisoSemAgendaInicial = seguros.Funcoes._afAgendaFiltros.pFormAviso IsNot Nothing
                            End Sub, erros)
        Finally
            ' Both values are removed even on failure, so the default agenda settings hold for
            ' later tests.
            Registo.Apagar("TempoFiltros", "AgendaInicial")
        End Try

        Assert.Empty(erros)
        Assert.True(avisoAoEntrar)
        Assert.Equal(10 * 60000, intervalo)
        Assert.True(relogio)
        Assert.True(agendaPelaFrase)
        Assert.Equal("False False", menus)
        Assert.Equal(1, contagemDesligada)
        Assert.True(contouDepois)
        Assert.True(semAvisoNoTick)
        Assert.True(avisoAposReligar)
        Assert.False(activaSemAgendaInicial)
        Assert.False(avisoSemAgendaInicial)
    End Sub

    ' A scheduled filter that asks for a value ("?...") cannot be counted by the agenda,
    ' which says so instead of opening.
    <Fact>
    Public Sub AgendaRecusaFiltroComParametro()
        Dim erros As New List(Of String), aberta As Boolean
        Programa.Sessao(Sub(p)
                            ' A filter whose lines ask for a value is scheduled, so the agenda
                            ' cannot count it.
                            Menu(p, "Tomadores/segurados - procurar pelo nome", p.miAgendar)
                            p.miAgendaFiltros.PerformClick()
                            aberta = Agenda(p) IsNot Nothing
                        End Sub, erros)

        Assert.False(aberta)
        ' The single message is the error box's title, text and buttons joined by " | ", and the
        ' agenda window is never opened.
        Assert.Equal({"Erro: Existe pelo menos um filtro com parâmetros | Os filtros para agenda não podem conter parâmetros | Ver detalhe | Fechar"}, erros)
    End Sub

    ' "Restaurar filtros" puts back the system filters (a deleted one included) from
    ' script/filtros.sql and keeps the user's own.
    <Fact>
    Public Sub RestaurarFiltros()
        Dim erros As New List(Of String)
        Dim apagado, restaurado, mantido As Boolean, sistema As Integer
        Programa.Sessao(Sub(p)
                            GravarFiltroPremios(p, "Prémios baratos")
                            ' resposta Yes answers both the delete question and, later, the
                            ' restore question, which is why erros holds two messages.
                            Menu(p, "Prémios não arquivados", p.miApagar)
                            apagado = No(p, "Prémios não arquivados") Is Nothing
                            p.miRestaurarFiltros.PerformClick()
                            ' The restored system filter comes back flagged as the initial filter.
                            restaurado = No(p, "Prémios não arquivados") IsNot Nothing AndAlso No(p, "Prémios não arquivados").pInicial
                            mantido = No(p, "Prémios baratos") IsNot Nothing
                            ' Counts the system-flagged nodes in every group after the restore;
                            ' the filter saved by the user is kept but not counted.
                            sistema = p.tvFiltros.Nodes.Cast(Of TreeNode).Sum(Function(g) g.Nodes.Cast(Of NoFiltro).Count(Function(n) n.pSistema))
                        End Sub, erros, resposta:=DialogResult.Yes)

        Assert.Equal(2, erros.Count)
        ' The restore question is the second message, after the delete question.
        Assert.Equal("Os filtros criados pelo sistema irão ser restaurados. Quer mesmo continuar?", erros(1))
        Assert.True(apagado)
        Assert.True(restaurado)
        Assert.True(mantido)
        Assert.Equal(45, sistema)
    End Sub

End Class
