Imports System.Windows.Forms
Imports Xunit

' Printing through the report chooser into the report window, the maintenance of the
' report definitions and the restore of the system reports.
Public Class Relatorios

    ''' <summary>
    ''' Clicking the entities menu opens the list in the main window. The first Lista among the MDI
    ''' children is taken, and First throws when the click opened none.
    ''' </summary>
    Private Shared Function ListaEntidades(ByVal p As seguros.Principal) As seguros.Lista
        p.menuEntidades.PerformClick()
        Return p.MdiChildren.OfType(Of seguros.Lista).First
    End Function

    ' Adds a condition row on the list's Filtro tab, as the filter grid does, for the field named nome.
    Private Shared Sub Condicao(ByVal l As seguros.Lista, ByVal nome As String, ByVal operador As Integer, ByVal texto As String, Optional ByVal ou As Boolean = False)
        l.tbPrincipal.SelectedTab = l.tbFiltro
        ' The field's IDCampo is looked up by its name in the Biblioteca table, and indexing with
        ' (0) throws when no field has that name.
        Dim campo As DataRow = l.pFiltro.pDsApoio.Tables("Biblioteca").Select("nome = '" & nome & "'")(0)
        ' The row holds the field id, the operator code, the text, 0 and the OR flag. In the first
        ' test, operator 3 with "Silva" becomes {entidades.nome} LIKE '*Silva*', and operator 1
        ' with "Lisboa" and ou set becomes OR {entidades.localidade} ='Lisboa'.
        l.pFiltro.pDsApoio.Tables("Filtro").Rows.Add(campo("IDCampo"), operador, texto, 0, ou)
    End Sub

    ' Presses imprimir and answers the report chooser it opens: selects the report named nome and
    ' presses the button or menu item that botao gives.
    Private Shared Sub Imprimir(ByVal imprimir As Button, ByVal nome As String, ByVal botao As Func(Of seguros.Apoio.relatorios, Object))
        ' The chooser is answered from a Windows Forms timer, whose ticks run only while the
        ' thread pumps messages. They can run during PerformClick only if the click enters a
        ' nested loop, such as a modal dialog's. So the watcher is started before the click and
        ' stopped as soon as the click returns.
        Dim tm As Timer = Ui.Vigiar(Sub(f)
                                        Dim r As seguros.Apoio.relatorios = TryCast(f, seguros.Apoio.relatorios)
                                        ' Each tick sees every open form, including the main
                                        ' window and the list, and a tick may come before the
                                        ' chooser is shown; those cases are passed over.
                                        If r Is Nothing OrElse Not r.Visible Then Return
                                        Seleccionar(r, nome)
                                        ' botao yields Object because it may give a Button
                                        ' (btImprimir) or a MenuItem (miImprimirNovaJanela); any
                                        ' other type makes the CType fail.
                                        Dim b As Object = botao(r)
                                        If TypeOf b Is Button Then CType(b, Button).PerformClick() Else CType(b, MenuItem).PerformClick()
                                    End Sub)
        imprimir.PerformClick()
        ' Stopping here keeps this watcher from answering the chooser of the next Imprimir call,
        ' which starts its own watcher.
        tm.Stop()
    End Sub

    ''' <summary>
    ''' Every item is set, not only the match, so any earlier selection is cleared. Items with the
    ''' text nome end selected, and none do when no text matches.
    ''' </summary>
    Private Shared Sub Seleccionar(ByVal r As seguros.Apoio.relatorios, ByVal nome As String)
        For Each it As ListViewItem In r.lvLista.Items
            it.Selected = it.Text = nome
        Next
    End Sub

    ' The report windows open in the main window: caption and what the viewer shows.
    Private Shared Function Janelas(ByVal p As seguros.Principal) As List(Of String)
        ' Gives one string per Impressao window: its caption, a line feed, then the viewer's text,
        ' where the tests find the report file, the database and the selection formula.
        Return p.MdiChildren.OfType(Of seguros.Impressao).Select(Function(f) f.Text & vbLf & f.crvRelatorio.Text).ToList
    End Function

    <Fact>
    Public Sub ImprimirDaListaComFiltroDeDuasCondicoes()
        Dim erros As New List(Of String)
        Dim janelas1, janelas2, janelas3 As List(Of String)
        ' The session runs with resposta set to Yes. erros gathers the message texts seen in it,
        ' and error messages among them begin with Erro.
        Programa.Sessao(Sub(p)
                            Dim l As seguros.Lista = ListaEntidades(p)
                            Condicao(l, "Nome", 3, "Silva")
                            Condicao(l, "Localidade", 1, "Lisboa", True)
                            ' Filtrar is pressed before printing, so the two conditions are
                            ' applied to the list before its report is asked for.
                            l.btFiltrar.PerformClick()
                            Imprimir(l.btImprimir, "Tomadores/segurados", Function(r) r.btImprimir)
                            ' The windows are counted after each print: after the first Imprimir,
                            ' after the second, and after the one through miImprimirNovaJanela.
                            janelas1 = Janelas(p)
                            Imprimir(l.btImprimir, "Tomadores/segurados", Function(r) r.btImprimir)
                            janelas2 = Janelas(p)
                            Imprimir(l.btImprimir, "Tomadores/segurados", Function(r) r.miImprimirNovaJanela)
                            janelas3 = Janelas(p)
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.DoesNotContain(erros, Function(e) e.StartsWith("Erro"))
        Assert.Equal(1, janelas1.Count)
        Assert.StartsWith("Tomadores/segurados" & vbLf & "Relatório: ", janelas1(0))
        Assert.Contains("entidades.rpt", janelas1(0))
        Assert.Contains("Base de dados: " & Programa.BaseTestes, janelas1(0))
        ' The selection brackets the two conditions joined by OR and adds the restriction to agent
        ' SF with AND.
        Assert.Contains("Selecção: ({entidades.nome} LIKE '*Silva*' OR {entidades.localidade} ='Lisboa') AND {entidades.IDAgente} ='SF'", janelas1(0))
        ' Imprimir again reuses the report window; "Imprimir em nova janela" opens another.
        Assert.Equal(1, janelas2.Count)
        Assert.Equal(2, janelas3.Count)
    End Sub

    ' The file of a report must exist, and must hold every field the filter has conditions on.
    <Fact>
    Public Sub ImprimirRecusaFicheiroEmFaltaECamposQueORelatorioNaoTem()
        ' Two report definitions are inserted straight into the table before the session. One
        ' names a file that doesn't exist; the other names cadastro.rpt, which, per the second
        ' error checked below, lacks the field of the Nome condition.
        Programa.Configurar(Programa.BaseTestes)
        Dim pasta As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "relatorios")
        ' Deleting by name first keeps reruns from adding duplicate rows.
        Bd.Executar(Programa.BaseTestes, "DELETE FROM relatorios WHERE nome IN (N'Sem ficheiro', N'Só as chaves')")
        Bd.Executar(Programa.BaseTestes, "INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema) VALUES " &
                    "(NULL, N'Sem ficheiro', N'" & pasta & "/naoExiste.rpt', N'', 1, 0, 0, 0)")
        Bd.Executar(Programa.BaseTestes, "INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema) VALUES " &
                    "(NULL, N'Só as chaves', N'" & pasta & "/cadastro.rpt', N'', 1, 0, 0, 0)")
        Dim erros As New List(Of String)
        Dim semFicheiro, semCampos As Integer
        Programa.Sessao(Sub(p)
                            Dim l As seguros.Lista = ListaEntidades(p)
                            Condicao(l, "Nome", 3, "Silva")
                            l.btFiltrar.PerformClick()
                            Imprimir(l.btImprimir, "Sem ficheiro", Function(r) r.btImprimir)
                            ' A refused print opens no report window, so both counts stay 0 and
                            ' only the error messages show what happened.
                            semFicheiro = Janelas(p).Count
                            Imprimir(l.btImprimir, "Só as chaves", Function(r) r.btImprimir)
                            semCampos = Janelas(p).Count
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Equal(0, semFicheiro)
        Assert.Contains(erros, Function(e) e.StartsWith("Erro") AndAlso e.Contains("naoExiste.rpt não encontrado."))
        Assert.Equal(0, semCampos)
        Assert.Contains(erros, Function(e) e.StartsWith("Erro") AndAlso e.Contains("Escolheu campos do filtro que não existem no relatório."))
    End Sub

    ' Novo, Propriedades and Apagar in the chooser's Configurar menu; a system report stays.
    <Fact>
    Public Sub ManterDefinicoesDeRelatorios()
        Programa.Configurar(Programa.BaseTestes)
        ' Lista curta is removed first so that the Novo step creates it from nothing.
        Bd.Executar(Programa.BaseTestes, "DELETE FROM relatorios WHERE nome = N'Lista curta'")
        Dim erros As New List(Of String)
        Dim ficheiro As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "relatorios") & "/cadastro.rpt"
        Dim depoisNovo, depoisPropriedades, depoisApagar As New List(Of String)
        Dim lido As String = ""
        Dim feito As Boolean
        Programa.Sessao(Sub(p)
                            Dim l As seguros.Lista = ListaEntidades(p)
                            ' One watcher serves both the definition dialog and the chooser. An
                            ' empty name marks the dialog opened by Novo, which is filled in. A
                            ' filled name marks the one opened by Propriedades: its values go to
                            ' lido before the description is changed to Alterada, so lido reads
                            ' "Lista curta|Chaves do tomador|" followed by the file path.
                            Ui.Vigiar(Sub(f)
                                          Dim n As seguros.Apoio.relatoriosNovo = TryCast(f, seguros.Apoio.relatoriosNovo)
                                          If n IsNot Nothing AndAlso n.Visible Then
                                              If n.txNome.Text = "" Then
                                                  n.txNome.Text = "Lista curta"
                                                  n.txDescricao.Text = "Chaves do tomador"
                                                  n.lfFicheiro.pFicheiro = ficheiro
                                              Else
                                                  lido = n.txNome.Text & "|" & n.txDescricao.Text & "|" & n.lfFicheiro.pFicheiro
                                                  n.txDescricao.Text = "Alterada"
                                              End If
                                              n.btConfirmar.PerformClick()
                                          End If
                                          Dim r As seguros.Apoio.relatorios = TryCast(f, seguros.Apoio.relatorios)
                                          ' The chooser stays visible across many ticks, so feito
                                          ' lets the script below be queued only once.
                                          If r Is Nothing OrElse Not r.Visible OrElse feito Then Return
                                          feito = True
                                          ' Later, from the chooser's own message loop: the dialogs these open have loops of their own.
                                          r.BeginInvoke(New MethodInvoker(Sub()
                                              r.miNovo.PerformClick()
                                              ' Each snapshot reads the name and description
                                              ' (SubItems(1)) of every definition after the step.
                                              depoisNovo.AddRange(r.lvLista.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & i.SubItems(1).Text))
                                              Seleccionar(r, "Lista curta")
                                              r.miPropriedades.PerformClick()
                                              depoisPropriedades.AddRange(r.lvLista.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "|" & i.SubItems(1).Text))
                                              Seleccionar(r, "Lista curta")
                                              r.miApagar.PerformClick()
                                              ' Tomadores/segurados is a system report. Its Apagar
                                              ' is refused with the message checked below, and it
                                              ' stays in the list.
                                              Seleccionar(r, "Tomadores/segurados")
                                              r.miApagar.PerformClick()
                                              depoisApagar.AddRange(r.lvLista.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                              ' Cancelar closes the chooser, which lets the
                                              ' btImprimir click below return and the session end.
                                              r.btCancelar.PerformClick()
                                          End Sub))
                                      End Sub)
                            ' Everything above happens while this click runs, and the chooser it
                            ' opens is driven entirely from the watcher.
                            l.btImprimir.PerformClick()
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Contains("Lista curta|Chaves do tomador", depoisNovo)
        Assert.Equal("Lista curta|Chaves do tomador|" & ficheiro, lido)
        Assert.Contains("Lista curta|Alterada", depoisPropriedades)
        Assert.Contains("Não pode apagar um relatório de sistema", erros)
        Assert.DoesNotContain("Lista curta", depoisApagar)
        Assert.Contains("Tomadores/segurados", depoisApagar)
    End Sub

    ' The system reports come back from script/relatorios.sql with the chosen folder; the
    ' user's own reports stay.
    <Fact>
    Public Sub RestaurarRelatoriosDeSistema()
        ' Setup: the Credores report and the user's report are deleted, every system row gets the
        ' file x, and a user report with file x is added. The restore must bring back all 40
        ' system rows under the chosen folder and leave Meu relatório in place.
        Programa.Configurar(Programa.BaseTestes)
        Bd.Executar(Programa.BaseTestes, "DELETE FROM relatorios WHERE nome IN (N'Credores', N'Meu relatório')")
        Bd.Executar(Programa.BaseTestes, "UPDATE relatorios SET ficheiro = N'x' WHERE sistema = 1")
        Bd.Executar(Programa.BaseTestes, "INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema) VALUES (N'SF', N'Meu relatório', N'x', N'', 2, 0, 0, 0)")
        ' The folder ends with a backslash, so a restored path is the folder followed directly by
        ' the file name, for example pasta & "credores.rpt".
        Dim pasta As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "relatorios") & "\"
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            Ui.Vigiar(Sub(f)
                                          Dim r As seguros.Apoio.retaurarRelatorios = TryCast(f, seguros.Apoio.retaurarRelatorios)
                                          ' Once pPasta holds the folder, later ticks return here,
                                          ' so the folder is set and confirm is queued only once.
                                          ' Confirm is queued rather than clicked within the tick,
                                          ' so any message it raises runs from the dialog's loop
                                          ' instead of inside the timer handler.
                                          If r Is Nothing OrElse Not r.Visible OrElse r.lpRelatorios.pPasta = pasta Then Return
                                          r.lpRelatorios.pPasta = pasta
                                          r.BeginInvoke(New MethodInvoker(AddressOf r.btConfirmar.PerformClick))
                                      End Sub)
                            Assert.True(p.miRestaurarRelatorios.Enabled)
                            p.miRestaurarRelatorios.PerformClick()
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Contains("Os relatórios criados pelo sistema irão ser restaurados. Quer mesmo continuar?", erros)
        Assert.Equal(40L, CLng(Bd.Escalar(Programa.BaseTestes, "SELECT COUNT(*) FROM relatorios WHERE sistema = 1")))
        ' LEFT over the folder's length checks that every system row's file starts with the chosen
        ' folder.
        Assert.Equal(40L, CLng(Bd.Escalar(Programa.BaseTestes, "SELECT COUNT(*) FROM relatorios WHERE sistema = 1 AND LEFT(ficheiro, " & pasta.Length & ") = N'" & pasta & "'")))
        Assert.Equal(pasta & "credores.rpt", Bd.Escalar(Programa.BaseTestes, "SELECT ficheiro FROM relatorios WHERE nome = N'Credores'"))
        Assert.Equal(1L, CLng(Bd.Escalar(Programa.BaseTestes, "SELECT COUNT(*) FROM relatorios WHERE nome = N'Meu relatório'")))
    End Sub

End Class
