Imports System.Windows.Forms
Imports Xunit

' Letters from a list through the letters wizard (mailMerge) and Word's mail merge.
Public Class Cartas
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this holds the TEMP value from before that
    ''' test's Pasta call, and Dispose puts it back afterwards.
    ''' </summary>
    Private ReadOnly _temp As String = Environment.GetEnvironmentVariable("TEMP")

    Public Sub Dispose() Implements IDisposable.Dispose
        ' If TEMP was unset, _temp is Nothing, and setting Nothing removes the variable again
        ' rather than leaving the tests' folder in place.
        Environment.SetEnvironmentVariable("TEMP", _temp)
    End Sub

    ' The wizard and Word write into the folder that TEMP names: one of the tests' own, emptied.
    Private Shared Function Pasta() As String
        Dim temp As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "temp_cartas")
        ' Deleting recursively first means files left by an earlier test can't satisfy this test's
        ' counts.
        If IO.Directory.Exists(temp) Then IO.Directory.Delete(temp, True)
        IO.Directory.CreateDirectory(temp)
        Environment.SetEnvironmentVariable("TEMP", temp)
        ' Only the temp folder is created here; the returned "Word" subfolder path is where the
        ' tests expect output to appear.
        Return IO.Path.Combine(temp, "Word")
    End Function

    ''' <summary>
    ''' This is resolved against the test binaries' folder, like Pasta's folder, so it doesn't
    ''' depend on the working directory.
    ''' </summary>
    Private Shared ReadOnly Modelo As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "modelos", "carta.doc")

    ' The Tomadores/segurados list filtered to the two in Lisboa or Braga; "Fazer carta" opens the
    ' wizard, which preencher fills from its own message loop, pressing Seguinte until it closes.
    Private Shared Sub Carta(ByVal preencher As Action(Of seguros.Apoio.mailMerge), ByVal erros As List(Of String))
        Programa.Sessao(Sub(p)
                            p.menuEntidades.PerformClick()
                            Dim l As seguros.Lista = p.MdiChildren.OfType(Of seguros.Lista).First
                            l.tbPrincipal.SelectedTab = l.tbFiltro
                            ' Select returns an array, and (0) takes the first match; with no
                            ' "Localidade" row this throws before any filter is added.
                            Dim localidade As DataRow = l.pFiltro.pDsApoio.Tables("Biblioteca").Select("nome = 'Localidade'")(0)
                            ' The two filter rows use the same field and differ only in the value
                            ' and the last column.
                            l.pFiltro.pDsApoio.Tables("Filtro").Rows.Add(localidade("IDCampo"), 1, "Lisboa", 0, False)
                            l.pFiltro.pDsApoio.Tables("Filtro").Rows.Add(localidade("IDCampo"), 1, "Braga", 0, True)
                            l.btFiltrar.PerformClick()
                            ' This guards the letter assertions: each test expects exactly two
                            ' outputs, one per remaining row.
                            Assert.Equal(2, l.lvLista.Items.Count)
                            ' This flag makes the watcher act on the first visible mailMerge only;
                            ' later notifications for the same or another wizard are ignored.
                            Dim feito As Boolean
                            Ui.Vigiar(Sub(f)
                                          Dim m As seguros.Apoio.mailMerge = TryCast(f, seguros.Apoio.mailMerge)
                                          If m Is Nothing OrElse Not m.Visible OrElse feito Then Return
                                          feito = True
                                          ' BeginInvoke queues the filling onto the wizard's
                                          ' message loop, so it runs after the watcher's
                                          ' notification returns rather than inside it.
                                          m.BeginInvoke(New MethodInvoker(Sub()
                                                                              preencher(m)
                                                                              ' There are at most five Seguinte clicks, and the
                                                                              ' loop stops as soon as the wizard closes or hides.
                                                                              ' If it closes after the third click, the other two
                                                                              ' are skipped.
                                                                              For i As Integer = 1 To 5
                                                                                  If m.IsDisposed OrElse Not m.Visible Then Exit For
                                                                                  m.btSeguinte.PerformClick()
                                                                              Next
                                                                              ' A wizard still open after five clicks is closed so
                                                                              ' that btCarta's click can finish.
                                                                              If Not m.IsDisposed Then m.Close()
                                                                          End Sub))
                                      End Sub)
                            ' The watcher was registered above, so it is already in place when
                            ' this click opens the wizard.
                            l.btCarta.PerformClick()
                        End Sub, erros)
    End Sub

    <Fact>
    Public Sub FundirDoisRegistosDaListaNumModelo()
        Dim saida As String = Pasta()
        Dim erros As New List(Of String)
        Carta(Sub(m)
                  m.rbCriarMailMerge.Checked = True
                  m.lfFicheiroModelo.pFicheiro = Modelo
                  m.cbDestino.SelectedIndex = 0
              End Sub, erros)
        Assert.Empty(erros)
        Dim cartas As String() = IO.Directory.GetFiles(saida, "carta-*.txt")
        Assert.Single(cartas)
        ' Chr(12) is a form feed, so splitting on it yields one piece per merged record; two
        ' pieces means both filtered rows were merged.
        Dim texto As String() = IO.File.ReadAllText(cartas(0)).Split(Chr(12))
        Assert.Equal(2, texto.Length)
        Assert.Contains("Exmo(a). Senhor(a) João Manuel Silva,", texto(0))
        Assert.Contains("Rua das Flores, 15 - 2.º Esq." & vbLf & "1200-192 Lisboa" & vbLf, texto(0))
        Assert.Contains("Exmo(a). Senhor(a) Maria Teresa Santos,", texto(1))
        ' The data source the wizard wrote for Word is gone.
        Assert.Empty(IO.Directory.GetFiles(IO.Path.GetDirectoryName(saida), "SSEGD*.tmp"))
    End Sub

    <Fact>
    Public Sub EnviarPorCorreioElectronicoComOCampoEAssuntoEscolhidos()
        Dim saida As String = Pasta()
        Dim erros As New List(Of String)
        Carta(Sub(m)
                  m.lfFicheiroModelo.pFicheiro = Modelo
                  ' Index 2 is the destination that yields .eml files here, while index 0 in the
                  ' first test yields one merged .txt.
                  m.cbDestino.SelectedIndex = 2
                  m.cbCampoEmail.Text = "email"
                  m.txAssunto.Text = "Seguros"
                  m.chAnexo.Checked = True
              End Sub, erros)
        Assert.Empty(erros)
        ' Ordering by full text sorts by the To line, so joao comes before maria whatever the file
        ' names are.
        Dim mensagens As List(Of String) = IO.Directory.GetFiles(saida, "carta-*.eml").Select(Function(f) IO.File.ReadAllText(f)).OrderBy(Function(t) t).ToList
        Assert.Equal(2, mensagens.Count)
        Assert.StartsWith("To: joao.silva@correio.example" & vbCrLf & "Subject: Seguros" & vbCrLf, mensagens(0))
        Assert.StartsWith("To: maria.santos@correio.example" & vbCrLf & "Subject: Seguros" & vbCrLf, mensagens(1))
        Assert.Contains("Content-Disposition: attachment; filename=""carta.txt""", mensagens(0))
        ' The part after the blank line that ends the headers is taken up to the first '-'. The
        ' base64 alphabet has no '-', so the cut falls at the MIME boundary line.
        Dim anexo As String = mensagens(0).Split({"Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf}, StringSplitOptions.None)(1).Split("-"c)(0)
        Assert.Contains("Exmo(a). Senhor(a) João Manuel Silva,", Text.Encoding.UTF8.GetString(Convert.FromBase64String(anexo)))
    End Sub

    ' The other two choices: a new template gets a marker for every field of the list; editing asks
    ' for a template that exists.
    <Fact>
    Public Sub CriarModeloNovoEEditarSoUmQueExista()
        Dim saida As String = Pasta()
        Dim erros As New List(Of String)
        Carta(Sub(m)
                  m.rbCriarModelo.Checked = True
                  m.rbCriarModeloDocumento.Checked = True
              End Sub, erros)
        Dim novos As String() = IO.Directory.GetFiles(saida, "Documento-*.txt")
        Assert.Single(novos)
        Dim marcas As String = IO.File.ReadAllText(novos(0))
        ' The vbCrLf after each marker checks that every field's marker sits on its own line.
        Assert.Contains("<<Nome>>" & vbCrLf, marcas)
        Assert.Contains("<<CódPostal>>" & vbCrLf, marcas)
        Assert.Contains("<<email>>" & vbCrLf, marcas)
        Carta(Sub(m)
                  m.rbCriarModelo.Checked = True
                  m.rbEditarModeloDocumento.Checked = True
                  m.lfFicheiroEditarModelo.pFicheiro = Modelo & ".falta"
              End Sub, erros)
        ' The shared erros list also holds anything from the first run. Distinct is used because
        ' the same message may be recorded more than once while Seguinte is clicked repeatedly.
        Assert.Equal({"Tem de escolher um ficheiro válido!"}, erros.Distinct.ToArray)
        ' Only the template from the first run is left, so the failed edit wrote nothing into the
        ' folder.
        Assert.Single(IO.Directory.GetFiles(saida))
    End Sub

End Class
