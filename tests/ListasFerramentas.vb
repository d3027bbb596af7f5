Imports System.Windows.Forms
Imports Xunit

' The joint analysis, and the tools of the list windows (export as text, search and sort,
' "Deste ... quero ver", delete), run from the main window's menus.
Public Class ListasFerramentas
    Implements IDisposable

    ' Each test starts on the demonstration database and leaves it so for the next class.
    Public Sub New()
        ' xUnit makes a new instance of the class for each test, so this reset runs before every
        ' test, not once for the class.
        Programa.NovaBaseTestes()
    End Sub

    ''' <summary>
    ''' xUnit disposes the instance after each test, including one that failed partway, so the next
    ''' test still finds the demonstration data.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Programa.NovaBaseTestes()
    End Sub

#Region "Ajudas"

    ''' <summary>
    ''' Casts the main window's active MDI child to a list window. With no active child the result
    ''' is Nothing, and any other kind of child throws, so callers use it right after a menu or
    ''' button opens a list.
    ''' </summary>
    Private Shared Function Lista(ByVal p As seguros.Principal) As seguros.Lista
        Return CType(p.ActiveMdiChild, seguros.Lista)
    End Function

    ' The texts of each listed row, its cells joined by "|".
    Private Shared Function Linhas(ByVal lv As ListView) As List(Of String)
        ' SubItems includes the item's own text as its first cell, so a row with three columns
        ' becomes "a|b|c". The export tests swap the "|" for the list separator and compare that
        ' with the file.
        Return lv.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(c) c.Text))).ToList
    End Function

    ''' <summary>
    ''' Reads the cell at index i of every row in display order, so after a sort it shows the new
    ''' order. Index 0 is the item's own text, and an index past a row's cells throws.
    ''' </summary>
    Private Shared Function Coluna(ByVal lv As ListView, ByVal i As Integer) As List(Of String)
        Return lv.Items.Cast(Of ListViewItem).Select(Function(l) l.SubItems(i).Text).ToList
    End Function

    ''' <summary>
    ''' Returns the first-cell text of the selected rows, which is how the search tests see which
    ''' row a search selected.
    ''' </summary>
    Private Shared Function Seleccionados(ByVal lv As ListView) As List(Of String)
        Return lv.SelectedItems.Cast(Of ListViewItem).Select(Function(l) l.Text).ToList
    End Function

    ''' <summary>
    ''' The selection is cleared first, so only rows whose first-cell text is among the given texts
    ''' end up selected. Every matching row is selected, and a text that matches no row selects
    ''' nothing without error.
    ''' </summary>
    Private Shared Sub Seleccionar(ByVal lv As ListView, ByVal ParamArray textos() As String)
        lv.SelectedItems.Clear()
        For Each i As ListViewItem In lv.Items
            If textos.Contains(i.Text) Then i.Selected = True
        Next
    End Sub

    ' Types text into a search combo, presses F2 as the user does, picks the entry with that key
    ' and leaves the combo.
    Private Shared Sub Escolher(ByVal cb As seguros.Quaritix.QuaritixComboBox, ByVal texto As String, ByVal chave As String)
        ' The text is set before F2 is raised, which is the order a user follows.
        cb.Text = texto
        Evento(cb, "OnKeyUp", New KeyEventArgs(Keys.F2))
        ' Scans the combo's entries as they stand after F2 and selects the one whose pValor1
        ' equals the key. If several match, the last one wins; if none match, the selection is
        ' left as it was.
        For i As Integer = 0 To cb.Items.Count - 1
            If CStr(CType(cb.Items(i), seguros.Quaritix.ListaElemento).pValor1) = chave Then cb.SelectedIndex = i
        Next
        ' The drop-down is closed before OnLeave is raised, which is the state a user leaves the
        ' combo in.
        cb.DroppedDown = False
        Evento(cb, "OnLeave", EventArgs.Empty)
    End Sub

    ' Raises a control's event as Windows Forms does for a key, a click or focus.
    Private Shared Sub Evento(ByVal c As Object, ByVal metodo As String, ByVal e As EventArgs)
        ' Looks up the non-public instance method by name, with a parameter list matching the
        ' argument's runtime type (OnKeyUp takes a KeyEventArgs), and invokes it. A name that
        ' matches nothing makes GetMethod return Nothing, and the Invoke call then throws
        ' NullReferenceException.
        c.GetType.GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(c, {e})
    End Sub

    ' Answers the save dialog with the file name, as the user types it and presses Save.
    Private Shared Sub GuardarComo(ByVal ficheiro As String)
        ' The handler is passed before the click that opens the dialog, because the dialog is
        ' modal and the test's next line only runs after it closes.
        Ui.Vigiar(Sub(f)
                      ' The dialog window is recognised by its full type name, a type nested in
                      ' CommonDialog, and only while it is visible.
                      If f.GetType.FullName = "System.Windows.Forms.CommonDialog+DialogForm" AndAlso f.Visible Then
                          ' The file-name box is the first ComboBox of exactly that type whose
                          ' text is still empty, so subclasses and filled boxes are skipped. First
                          ' throws if no such box exists.
                          f.Controls.OfType(Of ComboBox).Where(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.Text = "").First.Text = ficheiro
                          ' The Save button is found by its caption, so this depends on the dialog
                          ' showing that English text.
                          f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                      End If
                  End Sub)
    End Sub

#End Region

    ' Company, ramo and policy reach the report chooser of the joint analysis as a selection
    ' formula, with the fields it names.
    <Fact>
    Public Sub AnaliseConjuntaLevaSeleccaoAoRelatorio()
        Dim erros As New List(Of String), relatorios As New List(Of String)
        Dim formula As String = "", campos As New List(Of String)
        ' The list passed after the scenario collects the messages the program shows during the
        ' session, which is why the assertions read it afterwards.
        Programa.Sessao(Sub(p)
                            ' When the report chooser appears, the handler records the report
                            ' names it offers and cancels, so no report is produced and the
                            ' scenario goes on.
                            Ui.Vigiar(Sub(f)
                                          If TypeOf f Is seguros.Apoio.relatorios AndAlso f.Visible Then
                                              relatorios.AddRange(CType(f, seguros.Apoio.relatorios).lvLista.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                              CType(f, seguros.Apoio.relatorios).btCancelar.PerformClick()
                                          End If
                                      End Sub)
                            p.miAnaliseConjunta.PerformClick()
                            Dim a As seguros.fichas.AnaliseConjunta = CType(p.ActiveMdiChild, seguros.fichas.AnaliseConjunta)
                            ' The keys ATL and AUT are what the formula later shows for
                            ' companhias.IDCompanhia and ramos.IDRamo. The typed texts only drive
                            ' the search.
                            Escolher(a.cbCompanhia, "atl", "ATL")
                            Escolher(a.cbRamo, "auto", "AUT")
                            a.txIDApolice.Text = "AU-1001"
                            a.btImprimir.PerformClick()
                            ' What the chooser was handed (AnaliseConjunta keeps it in private fields).
                            Dim t As Type = GetType(seguros.fichas.AnaliseConjunta)
                            ' The private field is read by name through reflection. A renamed
                            ' field makes GetField return Nothing, and the test then fails with a
                            ' null reference.
                            formula = CStr(t.GetField("_stWhereCrystal", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(a))
                            ' The field holds an ArrayList, so each entry is cast to String. The
                            ' expected order matches the order of the formula's clauses.
                            campos.AddRange(CType(t.GetField("_arCamposNoWhere", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(a), ArrayList).Cast(Of String))
                        End Sub, erros)

        Assert.Empty(erros)
        ' Exactly one name, recorded by the handler, shows that the chooser opened once and
        ' offered only the joint analysis.
        Assert.Equal({"Análise conjunta"}, relatorios)
        ' The agent clause IDAgente = 'SF' comes first, although the test never set it. SF is also
        ' the agent of the rows the delete test inserts. The other three clauses are joined by "
        ' AND " in the order company, ramo, policy.
        Assert.Equal("{apolices.IDAgente} = 'SF' AND {companhias.IDCompanhia} = 'ATL' AND {ramos.IDRamo} = 'AUT' AND {apolices.IDApolice} = 'AU-1001'", formula)
        Assert.Equal({"apolices.IDAgente", "companhias.IDCompanhia", "ramos.IDRamo", "apolices.IDApolice"}, campos)
    End Sub

    ' The joint analysis's rules: without the "a" licence module the extended filters (tomador,
    ' dates) are refused; a policy needs company and ramo and must exist; a bad date is named.
    <Fact>
    Public Sub AnaliseConjuntaRecusas()
        Dim erros As New List(Of String), chooser As Integer
        Dim porPasso As New List(Of String)
        Programa.Sessao(Sub(p)
                            Ui.Vigiar(Sub(f)
                                          If TypeOf f Is seguros.Apoio.relatorios AndAlso f.Visible Then
                                              chooser += 1
                                              CType(f, seguros.Apoio.relatorios).btCancelar.PerformClick()
                                          End If
                                      End Sub)
                            p.miAnaliseConjunta.PerformClick()
                            Dim a As seguros.fichas.AnaliseConjunta = CType(p.ActiveMdiChild, seguros.fichas.AnaliseConjunta)
                            ' Each step applies its change, clicks Print and stores all messages
                            ' from that click as one string. It then clears erros, so the next
                            ' step sees only its own messages. The form's fields are kept between
                            ' steps, so each step builds on the state the previous one left.
                            Dim passo = Sub(accao As Action)
                                            accao()
                                            a.btImprimir.PerformClick()
                                            porPasso.Add(String.Join(" ", erros))
                                            erros.Clear()
                                        End Sub
                            ' Step 0: a tomador alone is an extended filter.
                            passo(Sub() Escolher(a.cbTomador, "silva", "1"))
                            passo(Sub()
                                      ' Step 1: the tomador is emptied and today's date is set, in
                                      ' the culture's short format. A date is still an extended
                                      ' filter.
                                      Escolher(a.cbTomador, "", "")
                                      a.txDtInicio.Text = Today.ToShortDateString
                                  End Sub)
                            ' Step 2: day 32 and month 13 are invalid in both day-month and
                            ' month-day order, so the date is refused in any culture.
                            passo(Sub() a.txDtInicio.Text = "32/13/2026")
                            passo(Sub()
                                      ' Step 3: the date is emptied so only the policy rule
                                      ' applies. Company and ramo have not been chosen at this
                                      ' point.
                                      a.txDtInicio.Text = ""
                                      a.txIDApolice.Text = "AU-1001"
                                  End Sub)
                            passo(Sub()
                                      ' Step 4: company and ramo now satisfy the pairing rule,
                                      ' which leaves only the policy's existence. AU-9999 is
                                      ' refused, while AU-1001 is accepted in the first test.
                                      Escolher(a.cbCompanhia, "atl", "ATL")
                                      Escolher(a.cbRamo, "auto", "AUT")
                                      a.txIDApolice.Text = "AU-9999"
                                  End Sub)
                        End Sub, erros)

        ' Only the start and end of the licence message are asserted, so any text between them
        ' passes.
        For Each aviso As String In {porPasso(0), porPasso(1)}
            Assert.StartsWith("Não tem permissões para executar este modulo.", aviso)
            Assert.EndsWith("No entanto, a titulo de demonstração, preencha apenas a Companhia e/ou o Ramo.", aviso)
        Next
        ' For the bad date, only the prefix and the field name Dt.Inicio are asserted.
        Assert.StartsWith("Erro: Existe informação incorrecta. | ", porPasso(2))
        Assert.Contains("Dt.Inicio", porPasso(2))
        ' Each message arrives with its parts already joined by " | ": the title, a detail line,
        ' then the two button captions.
        Assert.Equal("Erro: Existe informação incorrecta. | - Se preencheu uma apólice, tem de escolher uma companhia e um ramo | Ver detalhe | Fechar", porPasso(3))
        Assert.Equal("Erro: Existe informação incorrecta. | - A apólice não existe | Ver detalhe | Fechar", porPasso(4))
        ' Every one of the five clicks was refused, so none of them reached the report chooser.
        Assert.Equal(0, chooser)
    End Sub

    ' "Exportar como texto" writes the list's columns and rows, separated by the system list
    ' separator, to the file chosen in the save dialog.
    <Fact>
    Public Sub ExportarListaComoTexto()
        Dim erros As New List(Of String)
        Dim ficheiro As String = IO.Path.Combine(IO.Path.GetTempPath, "seguros-exportar-lista.txt")
        Dim esperado As New List(Of String)
        ' Deleting first means the later read sees only this run's output. File.Delete does
        ' nothing when the file is absent.
        IO.File.Delete(ficheiro)
        Programa.Sessao(Sub(p)
                            GuardarComo(ficheiro)
                            p.menuEntidades.PerformClick()
                            Dim lv As ListView = Lista(p).lvLista
                            ' The separator comes from the current culture, for example ";" in
                            ' Portuguese cultures and "," in en-US, so the expected text is built
                            ' the same way the export builds it.
                            Dim sep As String = Application.CurrentCulture.TextInfo.ListSeparator
                            ' The expected file starts with a header line of the column captions.
                            esperado.Add(String.Join(sep, lv.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text)))
                            esperado.AddRange(Linhas(lv).Select(Function(l) l.Replace("|", sep)))
                            Lista(p).miExportarTexto.PerformClick()
                        End Sub, erros)

        Assert.Empty(erros)
        ' Five lines: the header plus the four tomadores that the delete test also lists.
        Assert.Equal(5, esperado.Count)
        ' The whole file is compared line by line, so an extra line or a different separator fails
        ' the test.
        Assert.Equal(esperado, IO.File.ReadAllLines(ficheiro))
        IO.File.Delete(ficheiro)
    End Sub

    ' Export from the tomador's full file (Cadastro): the section's list is exported the same way,
    ' its totals rows included.
    <Fact>
    Public Sub ExportarDoCadastro()
        Dim erros As New List(Of String), seccao As New List(Of String)
        Dim ficheiro As String = IO.Path.Combine(IO.Path.GetTempPath, "seguros-exportar-cadastro.txt")
        IO.File.Delete(ficheiro)
        Programa.Sessao(Sub(p)
                            GuardarComo(ficheiro)
                            p.menuEntidades.PerformClick()
                            Seleccionar(Lista(p).lvLista, "João Manuel Silva")
                            Lista(p).miCadastro.PerformClick()
                            Dim c As seguros.Cadastro = CType(p.ActiveMdiChild, seguros.Cadastro)
                            ' Selects the first child of the Recibos node. Single throws unless
                            ' exactly one top-level node has that text.
                            c.tvSeccoes.SelectedNode = c.tvSeccoes.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Recibos").Nodes(0)
                            ' The rows are captured before the export, so the file can be compared
                            ' with what the section showed.
                            seccao = Linhas(c.lvLista)
                            c.miExportarTexto.PerformClick()
                        End Sub, erros)

        Assert.Empty(erros)
        Dim sep As String = Application.CurrentCulture.TextInfo.ListSeparator
        ' Four rows with the last starting with "Totais" show that the totals row belongs to the
        ' list, and so it is exported too.
        Assert.Equal(4, seccao.Count)
        Assert.StartsWith("Totais", seccao(3))
        ' Skip(1) drops the header line, so only the rows are compared here.
        Assert.Equal(seccao.Select(Function(l) l.Replace("|", sep)), IO.File.ReadAllLines(ficheiro).Skip(1))
        IO.File.Delete(ficheiro)
    End Sub

    ' The search box finds the first row holding the text (in one column or in all, with the
    ' button or Enter) and says so when none does; a header click sorts by that column, and a second
    ' click reverses it.
    <Fact>
    Public Sub ProcurarEOrdenarNaLista()
        Dim erros As New List(Of String)
        Dim naLocalidade, emTodas, naoEncontrado As List(Of String), porLocalidade, aoContrario As List(Of String)
        Programa.Sessao(Sub(p)
                            p.menuEntidades.PerformClick()
                            Dim l As seguros.Lista = Lista(p)
                            l.cbCampoProcura.SelectedItem = "Localidade"
                            ' "AVE" in upper case finds a row, and of the localidades only Aveiro
                            ' contains it. This shows the search ignores case.
                            l.txTextoProcura.Text = "AVE"
                            l.btProcurar.PerformClick()
                            naLocalidade = Seleccionados(l.lvLista)
                            l.cbCampoProcura.SelectedItem = "<Todos>"
                            l.txTextoProcura.Text = "santos@"
                            ' Enter in the search box starts the same search as the button.
                            Evento(l.txTextoProcura, "OnKeyUp", New KeyEventArgs(Keys.Enter))
                            emTodas = Seleccionados(l.lvLista)
                            l.cbCampoProcura.SelectedItem = "Nome"
                            ' Faro is a localidade and not part of any name, so a search in Nome
                            ' finds nothing. The program reports "Texto não encontrado" and the
                            ' previous selection stays, as the later asserts check.
                            l.txTextoProcura.Text = "Faro"
                            l.btProcurar.PerformClick()
                            naoEncontrado = Seleccionados(l.lvLista)
                            ' Column 2 holds the localidades, as the sorted values show. The first
                            ' click sorts them in ascending order.
                            Evento(l.lvLista, "OnColumnClick", New ColumnClickEventArgs(2))
                            porLocalidade = Coluna(l.lvLista, 2)
                            Evento(l.lvLista, "OnColumnClick", New ColumnClickEventArgs(2))
                            aoContrario = Coluna(l.lvLista, 2)
                        End Sub, erros)

        Assert.Equal({"Padaria Central, Lda."}, naLocalidade)
        Assert.Equal({"Maria Teresa Santos"}, emTodas)
        Assert.Equal(emTodas, naoEncontrado)
        ' The failed search is the only message shown in the whole session.
        Assert.Equal({"Texto não encontrado"}, erros)
        Assert.Equal({"Aveiro", "Braga", "Faro", "Lisboa"}, porLocalidade)
        Assert.Equal({"Lisboa", "Faro", "Braga", "Aveiro"}, aoContrario)
    End Sub

    ' "Deste ... quero ver" opens, for each kind the menu offers, the related list filtered by
    ' the selected record's keys and named after it; with nothing selected it asks for a record.
    <Fact>
    Public Sub DesteQueroVer()
        Dim erros As New List(Of String), abertas As New List(Of String), semSeleccao As String = ""
        Programa.Sessao(Sub(p)
                            ' Each list menu is paired with the key of one demonstration record.
                            ' The expected lines follow the order of these pairs.
                            Dim registos As New Dictionary(Of MenuItem, String) From { _
                                {p.menuEntidades, "1"}, {p.menuCredores, "BN"}, {p.menuSinistrados, "2"}, _
                                {p.menuPropostasFicha, "P-3003"}, {p.menuApolicesFicha, "AU-1001"}, {p.menuParticipacoes, "PA-1001"}, _
                                {p.menuPremios, "R-10001"}, {p.menuEstornos, "E-10001"}, {p.menuSinistros, "S-10001"}}
                            For Each m As MenuItem In registos.Keys
                                m.PerformClick()
                                Dim l As seguros.Lista = Lista(p)
                                ' The record whose key (the last part of its IDs) is the one given.
                                Dim registo As ListViewItem = l.lvLista.Items.Cast(Of seguros.Quaritix.ListViewElemento).First(Function(i) CStr(CObj(i.pIDs).pIDs).EndsWith("|" & registos(m)))
                                For Each mi As MenuItem In l.miRelacoes.MenuItems
                                    ' Hidden items, separators and the Cadastro item are skipped,
                                    ' so only relation items that open a filtered list are
                                    ' clicked.
                                    If Not mi.Visible OrElse mi.Text = "-" OrElse mi Is l.miCadastro Then Continue For
                                    ' The selection is set afresh before each click, so every
                                    ' relation acts on exactly this one record.
                                    l.lvLista.SelectedItems.Clear()
                                    registo.Selected = True
                                    mi.PerformClick()
                                    Dim alvo As seguros.Lista = Lista(p)
                                    ' The parameters of the new list's SQL command, as name=value
                                    ' pairs such as @IDEntidade=1, show which keys filtered it.
                                    Dim chaves As IEnumerable(Of String) = alvo.pFiltro.pSQLComand.Parameters.Cast(Of SqlClient.SqlParameter).Select(Function(c) c.ParameterName & "=" & CStr(c.Value))
                                    ' The & marks a menu accelerator and is removed from the
                                    ' caption. Each line holds the caption, window kind, title and
                                    ' parameters.
                                    abertas.Add(mi.Text.Replace("&", "") & ": " & alvo.pJanela.ToString & " | " & alvo.lbTitulo.Text & " | " & String.Join(" ", chaves))
                                    ' Closing the target and reactivating the source makes
                                    ' Lista(p) return the source list again for the next relation.
                                    alvo.Close()
                                    l.Activate()
                                Next
                                l.Close()
                            Next
                            ' With no row selected, Prémios from the policies list opens nothing.
                            ' Its message is the only one of the session.
                            p.menuApolicesFicha.PerformClick()
                            Lista(p).lvLista.SelectedItems.Clear()
                            Lista(p).miPremios.PerformClick()
                            semSeleccao = String.Join(" ", erros)
                        End Sub, erros)

        Assert.Equal("Tem de seleccionar um registo", semSeleccao)
        ' A policy filters by IDRamo, IDCompanhia and IDApolice. Records under a policy add their
        ' own key; for example, PA-1001 adds @IDParticipacao.
        Assert.Equal({ _
            "Propostas: Propostas | Propostas de 1   1 registo(s) | @IDEntidade=1", _
            "Apóllices: Apolices | Apólices de 1   2 registo(s) | @IDEntidade=1", _
            "Prémios: Premios | Prémios de 1   2 registo(s) | @IDEntidade=1", _
            "Estornos: Estornos | Estornos de 1   1 registo(s) | @IDEntidade=1", _
            "Sinistros: Sinistros | Sinistros de 1   1 registo(s) | @IDEntidade=1", _
            "Participações: Participacoes | Participações de 1   1 registo(s) | @IDEntidade=1", _
            "Contactos: ContactosEntidades | Contactos de 1   0 registo(s) | @IDEntidade=1", _
            "Propostas: Propostas | Propostas de BN   1 registo(s) | @Credor=BN", _
            "Apóllices: Apolices | Apólices de BN   1 registo(s) | @Credor=BN", _
            "Contactos: ContactosCredores | Contactos de BN   0 registo(s) | @IDCredor=BN", _
            "Contactos: ContactosSinistrados | Contactos de 2   0 registo(s) | @IDSinistrado=2", _
            "Cetificados: CertificadosPropostas | Certificados de P-3003   0 registo(s) | @IDRamo=ATR @IDCompanhia=HOR @IDProposta=P-3003", _
            "Prémios: Premios | Prémios de AU-1001   1 registo(s) | @IDRamo=AUT @IDCompanhia=ATL @IDApolice=AU-1001", _
            "Estornos: Estornos | Estornos de AU-1001   1 registo(s) | @IDRamo=AUT @IDCompanhia=ATL @IDApolice=AU-1001", _
            "Sinistros: Sinistros | Sinistros de AU-1001   1 registo(s) | @IDRamo=AUT @IDCompanhia=ATL @IDApolice=AU-1001", _
            "Participações: Participacoes | Participações de AU-1001   1 registo(s) | @IDRamo=AUT @IDCompanhia=ATL @IDApolice=AU-1001", _
            "Cetificados: CertificadosApolices | Certificados de AU-1001   0 registo(s) | @IDRamo=AUT @IDCompanhia=ATL @IDApolice=AU-1001", _
            "Sinistros: Sinistros | Sinistros de PA-1001   1 registo(s) | @IDRamo=AUT @IDCompanhia=ATL @IDApolice=AU-1001 @IDParticipacao=PA-1001", _
            "Sinistrados: SinistradosParticipacoes | Contactos de PA-1001   1 registo(s) | @IDRamo=AUT @IDCompanhia=ATL @IDApolice=AU-1001 @IDParticipacao=PA-1001", _
            "Cobranças: CobrancaPremios | Cobranças de R-10001   1 registo(s) | @IDRamo=AUT @IDCompanhia=ATL @IDApolice=AU-1001 @IDRecibo=R-10001", _
            "Cobranças: CobrancaEstornos | Cobranças de E-10001   1 registo(s) | @IDRamo=AUT @IDCompanhia=ATL @IDApolice=AU-1001 @IDEstorno=E-10001", _
            "Cobranças: CobrancaSinistros | Cobranças de S-10001   1 registo(s) | @IDRamo=AUT @IDCompanhia=ATL @IDApolice=AU-1001 @IDSinistro=S-10001"}, abertas)
    End Sub

    ' Apagar deletes the selected records after a confirmation, one DELETE each (built by the
    ' record's IDs, a procedure for collaborators), each one audited; a record that another names
    ' is refused with the program's message and keeps its own rows, one deleted takes its contacts
    ' and documents with it; a record already gone is counted and reported; No deletes nothing;
    ' contact lists cannot delete.
    <Fact>
    Public Sub ApagarRegistosSeleccionados()
        Dim erros As New List(Of String), perguntas As New List(Of String)
        Dim tomadores, colaboradores, auditoria, tomadoresComNao As List(Of String), contactosApagam As Boolean
        ' Set up as the collaborator card saves it: the administrator logs his actions, and
        ' there is a second collaborator to delete; a tomador with only a contact and a document,
        ' and a sinistrado that no claim notice names.
        Bd.Executar(Programa.BaseTestes, "UPDATE colaboradores SET registarAccoes = 1 WHERE IDColaborador = 'ADM'")
        Bd.Executar(Programa.BaseTestes, "INSERT INTO colaboradores (IDColaborador, nome, activo, administrador, registarAccoes) VALUES ('TST', 'Colaborador de teste', 1, 0, 0)")
        Bd.Executar(Programa.BaseTestes, "INSERT INTO entidades (IDAgente, IDEntidade, nome) VALUES ('SF', '5', 'Tomador sem contratos')")
        Bd.Executar(Programa.BaseTestes, "INSERT INTO entidadesContactos (IDAgente, IDEntidade, IDContacto, nome) VALUES ('SF', '5', '1', 'Contacto')")
        Bd.Executar(Programa.BaseTestes, "INSERT INTO entidadesDocumentos (IDAgente, IDEntidade, IDDocumento, nome) VALUES ('SF', '5', '1', 'Documento')")
        Bd.Executar(Programa.BaseTestes, "INSERT INTO sinistrados (IDAgente, IDSinistrado, nome) VALUES ('SF', '3', 'Sinistrado sem participações')")
        ' Every confirmation in this session is answered Yes, and every question or message goes
        ' into perguntas.
        Programa.Sessao(Sub(p)
                            p.menuEntidades.PerformClick()
                            Seleccionar(Lista(p).lvLista, "Padaria Central, Lda.")
                            ' The confirmation comes before the refusal, which is why the refusal
                            ' is perguntas(1).
                            Lista(p).btApagar.PerformClick()
                            Seleccionar(Lista(p).lvLista, "Tomador sem contratos")
                            ' Tomador 5 has only a contact and a document, so its delete succeeds
                            ' and those rows go with it.
                            Lista(p).btApagar.PerformClick()
                            tomadores = Coluna(Lista(p).lvLista, 0)
                            p.menuColaboradores.PerformClick()
                            ' The list is refreshed before the selection so that it holds the
                            ' collaborator inserted above.
                            Lista(p).btActualizar.PerformClick()
                            Seleccionar(Lista(p).lvLista, "Colaborador de teste")
                            Lista(p).btApagar.PerformClick()
                            colaboradores = Coluna(Lista(p).lvLista, 0)
                            ' Two lists of sinistrados: the second still shows the one deleted from the first.
                            p.menuSinistrados.PerformClick()
                            Dim primeira As seguros.Lista = Lista(p)
                            ' The "Sinistrados por nome" filter is searched among the children of
                            ' every top-level node.
                            p.tvFiltros.SelectedNode = p.tvFiltros.Nodes.Cast(Of TreeNode).SelectMany(Function(g) g.Nodes.Cast(Of TreeNode)).First(Function(n) n.Text = "Sinistrados por nome")
                            p.miAbrirNovaJanela.PerformClick()
                            Dim segunda As seguros.Lista = Lista(p)
                            Seleccionar(primeira.lvLista, "Sinistrado sem participações")
                            ' The first delete removes sinistrado 3. The second list still shows
                            ' it, so its delete finds nothing to remove and produces the "não
                            ' foram apagados" message.
                            primeira.btApagar.PerformClick()
                            Seleccionar(segunda.lvLista, "Sinistrado sem participações")
                            segunda.btApagar.PerformClick()
                            p.miAuditoria.PerformClick()
                            auditoria = Linhas(Lista(p).lvLista)
                            p.miContactosEntidades.PerformClick()
                            ' Or evaluates both sides, so either control being enabled would make
                            ' this True.
                            contactosApagam = Lista(p).btApagar.Enabled Or Lista(p).miApagar.Enabled
                        End Sub, perguntas, resposta:=DialogResult.Yes)
        ' The second session answers No to the confirmation.
        Programa.Sessao(Sub(p)
                            p.menuEntidades.PerformClick()
                            Seleccionar(Lista(p).lvLista, "João Manuel Silva")
                            Lista(p).btApagar.PerformClick()
                            tomadoresComNao = Coluna(Lista(p).lvLista, 0)
                        End Sub, erros, resposta:=DialogResult.No)

        ' Seven entries: five confirmations (Padaria, tomador 5, TST and the two sinistrado
        ' deletes), the Padaria refusal and the "não foram apagados" message.
        Assert.Equal(7, perguntas.Count)
        Assert.StartsWith("Erro: Operação cancelada.Poderá existir conflito com outras secções. | Cannot delete or update a parent row", perguntas(1))
        ' The indexed Where leaves out position 1, the refusal already checked above.
        Assert.Equal({"Quer mesmo apagar 1 registos?", "Quer mesmo apagar 1 registos?", "Quer mesmo apagar 1 registos?", "Quer mesmo apagar 1 registos?", "Quer mesmo apagar 1 registos?", _
                      "Erro: 1 registos não foram apagados | Podem não existirem | Ver detalhe | Fechar"}, perguntas.Where(Function(t, i) i <> 1))
        Dim todos As String() = {"Carlos Alberto Ferreira", "João Manuel Silva", "Maria Teresa Santos", "Padaria Central, Lda."}
        Assert.Equal(todos, tomadores)
        Dim conta As Func(Of String, Integer) = Function(tabela) CInt(Bd.Escalar(Programa.BaseTestes, "SELECT COUNT(*) FROM " & tabela))
        ' Entity 3 still has its policy and contact, and entity 5 has no contact or document left.
        Assert.Equal({1, 1, 0, 0}, {conta("apolices WHERE IDEntidade = '3'"), conta("entidadesContactos WHERE IDEntidade = '3'"), _
                                    conta("entidadesContactos WHERE IDEntidade = '5'"), conta("entidadesDocumentos WHERE IDEntidade = '5'")})
        Assert.Equal({"Administrador"}, colaboradores)
        Assert.Equal(5, auditoria.Count)
        Assert.False(contactosApagam)
        Assert.Equal({"Quer mesmo apagar 1 registos?"}, erros)
        ' After No, João Manuel Silva is still listed, and the confirmation was the only message.
        Assert.Equal(todos, tomadoresComNao)
    End Sub

End Class
