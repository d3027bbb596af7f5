Imports System.Windows.Forms
Imports Xunit
Imports seguros.ArmazemIDs
Imports seguros.fichas

' Tomadores, credores, sinistrados and their contacts and documents, the contact lists,
' the full client file, and the configuration registers (agentes, companhias, ramos, the ramo
' transformations and the auxiliary tables), run through the program's menus, lists and cards.
Public Class Intervenientes
    Implements IClassFixture(Of Intervenientes.BaseNova)

    ' These tests change the demonstration rows, so the class starts on a new database and leaves
    ' a new one behind.
    Public Class BaseNova
        Implements IDisposable
        ''' <summary>
        ''' xUnit builds this fixture once, before the first test of the class runs, so every test
        ''' here starts from the database that Programa.NovaBaseTestes makes.
        ''' </summary>
        Public Sub New()
            Programa.NovaBaseTestes()
        End Sub
        ''' <summary>
        ''' xUnit calls Dispose once, after the last test of the class, so the rows these tests
        ''' added or deleted never reach the test classes that run later.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Programa.NovaBaseTestes()
        End Sub
    End Class

    ''' <summary>
    ''' The folder name carries Programa.BaseTestes, so runs against different test bases do not
    ''' share files. The tests create this folder and its subfolders themselves before they write to
    ''' them.
    ''' </summary>
    Private Shared ReadOnly Pasta As String = IO.Path.Combine(IO.Path.GetTempPath, "intervenientes_" & Programa.BaseTestes)

    ''' <summary>
    ''' Runs one scalar query on the test base and returns the result as text. Convert.ToString
    ''' gives "" for Nothing and for DBNull, so a missing row and a NULL read the same. Counts come
    ''' back as text such as "0" or "2", and the tests compare them with strings.
    ''' </summary>
    Private Shared Function Valor(ByVal sql As String) As String
        Return Convert.ToString(Bd.Escalar(Programa.BaseTestes, sql))
    End Function

    ' The child window of the given type that the program opened last.
    Private Shared Function Filho(Of T As Form)(ByVal p As seguros.Principal) As T
        ' DoEvents lets the window opened by the preceding click or menu finish loading before
        ' MdiChildren is read. LastOrDefault takes the newest child of type T, and Nothing when
        ' none is open.
        Application.DoEvents()
        Return p.MdiChildren.OfType(Of T).LastOrDefault
    End Function

    ' Types into a key field and moves on to the next field, whose Leave looks the key up.
    Private Shared Sub Chave(ByVal caixa As TextBox, ByVal seguinte As Control, ByVal valor As String)
        ' The key box must hold the focus before the text changes. Only then does moving the focus
        ' to the next field raise its Leave event, which runs the lookup. DoEvents lets the focus
        ' change and the lookup finish before the caller reads the card.
        caixa.Focus()
        caixa.Text = valor
        seguinte.Focus()
        Application.DoEvents()
    End Sub

    ' Brings forward the tabs that hold a control, as the user does before using it.
    Private Shared Sub Mostrar(ByVal controlo As Control)
        ' Starts at the parent and climbs to the top. Each TabPage found on the way becomes the
        ' selected page of its TabControl, so nested tabs are brought forward from the inside out.
        ' PerformClick only raises Click on a button that can be selected, and a button on a
        ' hidden page cannot.
        Dim c As Control = controlo.Parent
        Do While c IsNot Nothing
            If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
            c = c.Parent
        Loop
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Every button the tests press through Clicar may sit on a tab page, so Mostrar runs first.
    ''' DoEvents afterwards lets the click's follow-up work (messages, reloads) run before the next
    ''' assertion.
    ''' </summary>
    Private Shared Sub Clicar(ByVal b As Button)
        Mostrar(b)
        b.PerformClick()
        Application.DoEvents()
    End Sub

    ' A key released on a control, as its KeyUp handlers see it (F2 searches a combo, Enter confirms).
    Private Shared Sub Tecla(ByVal c As Control, ByVal k As Keys)
        ' OnKeyUp is protected, so it is called through reflection on Control. The control's KeyUp
        ' handlers then run as they would after a real key press, and no window needs the keyboard
        ' focus.
        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New KeyEventArgs(k)})
        Application.DoEvents()
    End Sub

    ' Types part of a name into a searching combo, presses F2 and takes the first match.
    Private Shared Sub Procurar(ByVal cb As seguros.Quaritix.QuaritixComboBox, ByVal texto As String)
        ' If F2 finds no match, the combo has no items and setting SelectedIndex to 0 throws
        ' ArgumentOutOfRangeException. A wrong search text therefore fails the test at this point.
        cb.Text = texto
        Tecla(cb, Keys.F2)
        cb.SelectedIndex = 0
    End Sub

    ' A new row in a detail grid, with column/value pairs.
    Private Shared Sub Linha(ByVal grelha As DataGrid, ByVal ParamArray valores() As String)
        ' The grid must be bound to a DataTable. The arguments alternate column name and value:
        ' valores(0) names a column and valores(1) is its value. For example, ("IDContacto", "1",
        ' "nome", "X") fills two columns and leaves the others at their defaults. An odd number of
        ' arguments fails on the last name. The DataRow converts each text to its column's type,
        ' so a date column receives a Date. The row is added as Added, which the card's save sees
        ' as new.
        Dim t As DataTable = CType(grelha.DataSource, DataTable)
        Dim r As DataRow = t.NewRow
        For i As Integer = 0 To valores.Length - 1 Step 2
            r(valores(i)) = valores(i + 1)
        Next
        t.Rows.Add(r)
    End Sub

    ''' <summary>
    ''' The collection is live and keeps rows marked with Delete until their changes are accepted.
    ''' Deleting row 0 therefore leaves the other rows at their old indexes.
    ''' </summary>
    Private Shared Function Linhas(ByVal grelha As DataGrid) As DataRowCollection
        Return CType(grelha.DataSource, DataTable).Rows
    End Function

    ' Answers the open-file and folder dialogs as the user does: the file's path typed and Open
    ' (or Save), or the folder chosen and OK. Stop the returned timer after the click.
    Private Shared Function Dialogo(ByVal caminho As String) As Timer
        ' The watcher stays active until the caller stops it, so it must start before the click
        ' that opens the dialog. That click does not return until the dialog closes. The dialogs
        ' are handled as managed forms of a class named DialogForm.
        Return Ui.Vigiar(Sub(f)
                             ' Other forms are ignored, and so is a dialog that is not yet
                             ' visible. A later call from the watcher catches the dialog once it
                             ' shows.
                             If f.GetType.Name <> "DialogForm" OrElse Not f.Visible Then Exit Sub
                             ' The dialog object that owns the window is the first private
                             ' instance field whose type derives from CommonDialog. Its type
                             ' decides between a folder and a file.
                             Dim dono As Object = f.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                                 .First(Function(c) GetType(CommonDialog).IsAssignableFrom(c.FieldType)).GetValue(f)
                             If TypeOf dono Is FolderBrowserDialog Then
                                 ' The folder case writes the private selectedPath field and then
                                 ' presses the form's accept button, so the folder tree is never
                                 ' used and the dialog returns the given path.
                                 GetType(FolderBrowserDialog).GetField("selectedPath", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(dono, caminho)
                                 CType(f.AcceptButton, Button).PerformClick()
                             Else
                                 ' The file-name box is the combo whose exact type is ComboBox and
                                 ' whose style is DropDown. Subclasses and drop-down lists are
                                 ' passed over. The button is found by its caption, so the match
                                 ' depends on the captions Open and Save.
                                 f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = caminho
                                 f.Controls.OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                             End If
                         End Sub)
    End Function

    ' Runs each action in turn on the modal form of type T when it is up and nothing covers it.
    Private Shared Function Responder(Of T As Form)(ByVal accoes As Queue(Of Action(Of T))) As Timer
        ' At most one action runs per call from the watcher. The queue belongs to the test, so
        ' steps can be added while the watcher runs, and a step must be queued before the click
        ' that opens the modal form. Once the queue is empty, the form is left alone.
        Return Ui.Vigiar(Sub(f)
                             If Not TypeOf f Is T OrElse Not f.Visible OrElse accoes.Count = 0 Then Exit Sub
                             ' While a message box that Ui.EMensagem accepts, or a form named
                             ' Erro, is open, the next step waits. A step therefore never runs
                             ' behind a message. Once the message is answered, the next call
                             ' continues.
                             If Application.OpenForms.Cast(Of Form).Any(Function(o) Ui.EMensagem(o) OrElse o.GetType.Name = "Erro") Then Exit Sub
                             ' The step leaves the queue before it runs. A call from the watcher
                             ' during the step's own modal message then sees the next step, and
                             ' this step does not run twice.
                             accoes.Dequeue()(CType(f, T))
                         End Sub)
    End Function

    ''' <summary>
    ''' Flattens the tree depth-first with each parent before its children. The tests search this
    ''' list by FullPath or keep only the leaves.
    ''' </summary>
    Private Shared Function Todos(ByVal nos As TreeNodeCollection) As List(Of TreeNode)
        Dim l As New List(Of TreeNode)
        For Each n As TreeNode In nos
            l.Add(n)
            l.AddRange(Todos(n.Nodes))
        Next
        Return l
    End Function

    ' Fills a party's card (key, name, one contact, one document) and confirms it.
    Private Shared Sub Parte(ByVal txID As TextBox, ByVal txNome As TextBox, ByVal contactos As DataGrid, _
                             ByVal documentos As seguros.recursos.grelhaDocumentos, ByVal btConfirmar As Button, _
                             ByVal id As String, ByVal nome As String)
        ' The key goes in first because the lookup on leaving the key box can replace the card's
        ' fields. The name typed afterwards then stays.
        Chave(txID, txNome, id)
        txNome.Text = nome
        ' Each party gets contact "1" and document "D1". The tests look for those codes in the
        ' database and in the reopened cards.
        Linha(contactos, "IDContacto", "1", "nome", "Contacto de " & nome, "telefone", "210000000")
        ' The date is given as year-month-day text. The DataRow stores it as a Date, which the
        ' reopened card shows.
        Linha(documentos.dgGrelha, "IDDocumento", "D1", "nome", "Documento de " & nome, "dtDocumento", "2026-03-04")
        Clicar(btConfirmar)
    End Sub

    '---------------------------------------------------------------------------------------------
    ' Tomadores/segurados

    <Fact>
    Public Sub TomadorNovoGravadoComContactosEDocumentosEReaberto()
        ' The session gathers the texts of the messages it shows into erros. An empty list at the
        ' end means the program showed no message.
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            Dim lt As seguros.Lista = AbrirLista(p, p.menuEntidades)
                            ' The count is taken before the save, so the refreshed list must hold
                            ' exactly one more item.
                            Dim antes As Integer = lt.lvLista.Items.Count
                            lt.btNovo.PerformClick()
                            Dim f As FichaEntidade = Filho(Of FichaEntidade)(p)
                            ' The key is entered before the taxpayer number, so its lookup runs
                            ' first. Parte enters the same key again, and the reopened card still
                            ' shows the number, so that second lookup leaves the typed value in
                            ' place.
                            Chave(f.txIDEntidade, f.txNome, "10")
                            f.txContribuinte.Text = "234567890"
                            Parte(f.txIDEntidade, f.txNome, f.dgContactos, f.gdDocumentos, f.btConfirmar, "10", "Sofia Marques")
                            ' Saved, the card is cleared for the next one.
                            Assert.Equal("", f.txIDEntidade.Text)
                            ' Saved rows are keyed by agent and entity. In the list, an item's key
                            ' joins the two with "|", as in "SF|10".
                            Assert.Equal("Sofia Marques", Valor("SELECT nome FROM entidades WHERE IDAgente = 'SF' AND IDEntidade = '10'"))
                            Assert.Equal("Contacto de Sofia Marques|210000000", Valor("SELECT CONCAT(nome, '|', telefone) FROM entidadesContactos WHERE IDEntidade = '10' AND IDContacto = '1'"))
                            Assert.Equal("Documento de Sofia Marques", Valor("SELECT nome FROM entidadesDocumentos WHERE IDEntidade = '10' AND IDDocumento = 'D1'"))

                            ' The saved record only shows after Actualizar, and then it can be
                            ' selected by its joined key and opened through Propriedades.
                            lt.btActualizar.PerformClick()
                            Assert.Equal(antes + 1, lt.lvLista.Items.Count)
                            Seleccionar(lt.lvLista, "SF|10")
                            lt.btPropriedades.PerformClick()
                            f = Filho(Of FichaEntidade)(p)
                            Assert.Equal("Sofia Marques", f.txNome.Text)
                            Assert.Equal("234567890", f.txContribuinte.Text)
                            Assert.Equal("Contacto de Sofia Marques", Linhas(f.dgContactos)(0)("nome"))
                            ' The document date comes back from the database as a Date, not as the
                            ' text that was typed.
                            Assert.Equal(New Date(2026, 3, 4), Linhas(f.gdDocumentos.dgGrelha)(0)("dtDocumento"))

                            ' Typing another key loads that record and its contacts.
                            Chave(f.txIDEntidade, f.txNome, "3")
                            ' Record 3 is one of the demonstration tomadores. It has one contact
                            ' and no documents.
                            Assert.Equal("Padaria Central, Lda.", f.txNome.Text)
                            Assert.Equal("Rosa Almeida", Linhas(f.dgContactos)(0)("nome"))
                            Assert.Equal(0, Linhas(f.gdDocumentos.dgGrelha).Count)
                        End Sub, erros)
        Assert.Empty(erros)
    End Sub

    <Fact>
    Public Sub FichaDoTomadorValidaEDesfazTudoQuandoUmDetalheFalha()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            ' The new-segurado menu opens an empty card in adding mode.
                            p.miNovoSegurado.PerformClick()
                            Dim f As FichaEntidade = Filho(Of FichaEntidade)(p)
                            Chave(f.txIDEntidade, f.txNome, "11")
                            f.txNome.Text = "Tomador onze"
                            ' A text taxpayer number, an impossible date, a date field holding
                            ' text, and a contact without a code are all given at once. One click
                            ' gives one message that names all four faults, so validation reports
                            ' every fault rather than stopping at the first.
                            f.txContribuinte.Text = "abc"
                            f.txDtNascimento.Text = "31/02/1990"
                            f.txDtBi.Text = "abc"
                            Linha(f.dgContactos, "nome", "Sem código")
                            Clicar(f.btConfirmar)
                            Assert.Equal(1, erros.Count)
                            Assert.Contains("Contribuinte", erros(0))
                            Assert.Contains("Dt.Nascimento", erros(0))
                            Assert.Contains("Dt.BI", erros(0))
                            Assert.Contains("Contactos", erros(0))

                            ' A detail row the database refuses undoes the card's INSERT too.
                            f.txContribuinte.Text = "123"
                            f.txDtNascimento.Text = ""
                            f.txDtBi.Text = ""
                            ' Both contact rows now carry code 1. The second insert breaks the
                            ' key, and the database's duplicate-key text reaches the user. The
                            ' card's own row is then removed too (COUNT 0), and the card stays in
                            ' adding mode, so a second confirm inserts it again.
                            Linhas(f.dgContactos)(0)("IDContacto") = "1"
                            Linha(f.dgContactos, "IDContacto", "1", "nome", "Código repetido")
                            Clicar(f.btConfirmar)
                            Assert.Equal(2, erros.Count)
                            Assert.Contains("Duplicate entry", erros(1))
                            Assert.Equal("0", Valor("SELECT COUNT(*) FROM entidades WHERE IDEntidade = '11'"))
                            Assert.Equal(seguros.ModoEdicao.Adicionar, f.pModo)

                            ' With codes 1 and 2, the card and both contacts are saved in one
                            ' confirm.
                            Linhas(f.dgContactos)(1)("IDContacto") = "2"
                            Clicar(f.btConfirmar)
                            Assert.Equal("2", Valor("SELECT COUNT(*) FROM entidadesContactos WHERE IDEntidade = '11'"))

                            ' Editing: one contact deleted, the other changed.
                            Chave(f.txIDEntidade, f.txNome, "11")
                            Linhas(f.dgContactos)(0).Delete()
                            Linhas(f.dgContactos)(1)("telefone") = "229999999"
                            Clicar(f.btConfirmar)
                        End Sub, erros)
        ' The edit adds no third message, so the two earlier messages are all there are.
        Assert.Equal(2, erros.Count)
        Assert.Equal("2|229999999", Valor("SELECT GROUP_CONCAT(CONCAT(IDContacto, '|', telefone)) FROM entidadesContactos WHERE IDEntidade = '11'"))
    End Sub

    <Fact>
    Public Sub EncontraOMaximoEUmNumeroVazio()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            p.miNovoSegurado.PerformClick()
                            Dim f As FichaEntidade = Filho(Of FichaEntidade)(p)
                            ' Numeric keys compare as numbers (12 > 4); "A7" is not numeric.
                            For Each id As String In {"12", "A7"}
                                Chave(f.txIDEntidade, f.txNome, id)
                                f.txNome.Text = "Tomador " & id
                                Clicar(f.btConfirmar)
                            Next
                            ' Máximo takes the greatest numeric key and adds one: 12 + 1 = 13.
                            ' "A7" plays no part. The card then holds that key in adding mode,
                            ' both in the box and in pIDEntidade.
                            Clicar(f.btMaximo)
                            Assert.Equal("13", f.txIDEntidade.Text)
                            Assert.Equal("13", f.pIDEntidade)
                            Assert.Equal(seguros.ModoEdicao.Adicionar, f.pModo)
                            ' The demonstration keys are 1 to 4, so 5 is the first gap.
                            Clicar(f.btVazio)
                            ' Vazio also clears the other fields, so the name typed for the last
                            ' save is gone.
                            Assert.Equal("5", f.txIDEntidade.Text)
                            Assert.Equal("", f.txNome.Text)
                        End Sub, erros)
        Assert.Empty(erros)
    End Sub

    <Fact>
    Public Sub DocumentosNoRepositorioDoAgente()
        ' origem holds the files to import, and destino receives the export.
        Dim origem As String = IO.Path.Combine(Pasta, "origem")
        Dim destino As String = IO.Path.Combine(Pasta, "destino")
        IO.Directory.CreateDirectory(origem)
        IO.Directory.CreateDirectory(destino)
        IO.File.WriteAllText(IO.Path.Combine(origem, "carta.txt"), "carta")
        IO.File.WriteAllText(IO.Path.Combine(origem, "foto.txt"), "foto")
        ' The earlier export is deleted so that the read at the end proves this run's export.
        ' File.Delete does not fail on a missing file once the folder exists.
        IO.File.Delete(IO.Path.Combine(destino, "foto.txt"))
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            ' The build makes this folder beside the program; the tests run beside the runner.
                            Dim repositorio As String = seguros.Funcoes.pPastaRepositorio.Replace("\", "/")
                            IO.Directory.CreateDirectory(repositorio)
                            ' Files left over from earlier runs are removed, so the Exists checks
                            ' only reflect what this test does.
                            IO.File.Delete(repositorio & "carta.txt")
                            IO.File.Delete(repositorio & "foto.txt")
                            AbrirLista(p, p.menuEntidades, "SF|4").btPropriedades.PerformClick()
                            Dim f As FichaEntidade = Filho(Of FichaEntidade)(p)
                            Dim g As seguros.recursos.grelhaDocumentos = f.gdDocumentos
                            ' A document row without a file, so Abrir has nothing to open and
                            ' shows a message.
                            Linha(g.dgGrelha, "IDDocumento", "D1", "nome", "Apólice")
                            Clicar(g.btAbrir)
                            ' The message is the only one so far, and the list must equal it
                            ' exactly.
                            Assert.Equal({"Não existe ficheiro para abrir"}, erros)

                            ' Import asks for a file. Only the file name goes into nomeFicheiro,
                            ' and the file itself is copied into the agent's repository.
                            Dim tm As Timer = Dialogo(IO.Path.Combine(origem, "carta.txt"))
                            Clicar(g.btImportar)
                            tm.Stop()
                            Assert.Equal("carta.txt", Linhas(g.dgGrelha)(0)("nomeFicheiro"))
                            Assert.True(IO.File.Exists(repositorio & "carta.txt"))

                            ' Importing another file replaces the first, after a question.
                            tm = Dialogo(IO.Path.Combine(origem, "foto.txt"))
                            Clicar(g.btImportar)
                            tm.Stop()
                            Assert.StartsWith("Já tem um ficheiro importado", erros.Last)
                            Assert.Equal("foto.txt", Linhas(g.dgGrelha)(0)("nomeFicheiro"))
                            Assert.False(IO.File.Exists(repositorio & "carta.txt"))

                            ' Export asks for a folder and copies the row's file into it. Its
                            ' content proves that the file copied was the one imported second.
                            tm = Dialogo(destino)
                            Clicar(g.btExportar)
                            tm.Stop()
                            Assert.Equal("foto", IO.File.ReadAllText(IO.Path.Combine(destino, "foto.txt")))

                            ' Apagar removes the file from the repository and clears the row's
                            ' file name. The export that follows then has nothing to copy.
                            Clicar(g.btApagar)
                            Assert.False(IO.File.Exists(repositorio & "foto.txt"))
                            Assert.Equal("", Linhas(g.dgGrelha)(0)("nomeFicheiro"))
                            Clicar(g.btExportar)
                            Assert.Equal("Não existe ficheiro para exportar", erros.Last)

                            ' A name with no file behind it makes Abrir report that the file does
                            ' not exist.
                            Linhas(g.dgGrelha)(0)("nomeFicheiro") = "falta.txt"
                            Clicar(g.btAbrir)
                            Assert.StartsWith("Erro: O ficheiro falta.txt não existe", erros.Last)
                            ' The name is cleared before the save, so the stored row has an empty
                            ' file name, as the final query expects.
                            Linhas(g.dgGrelha)(0)("nomeFicheiro") = ""
                            Clicar(f.btConfirmar)
                        End Sub, erros, resposta:=DialogResult.Yes)
        ' The four messages: nothing to open, the replace question, nothing to export, and the
        ' missing file.
        Assert.Equal(4, erros.Count)
        Assert.Equal("Apólice|", Valor("SELECT CONCAT(nome, '|', nomeFicheiro) FROM entidadesDocumentos WHERE IDEntidade = '4'"))
    End Sub

    '---------------------------------------------------------------------------------------------
    ' Credores, sinistrados

    <Fact>
    Public Sub CredorNovoComContactosEDocumentos()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            ' An existing credor is opened first. Novo then clears the card so a
                            ' new one can be entered.
                            AbrirLista(p, p.menuCredores, "SF|BN").btPropriedades.PerformClick()
                            Dim f As FichaCredor = Filho(Of FichaCredor)(p)
                            Assert.Equal("Banco do Norte, S.A.", f.txNome.Text)
                            Clicar(f.btNovo)
                            Parte(f.txIDCredor, f.txNome, f.dgContactos, f.gdDocumentos, f.btConfirmar, "CG", "Caixa Geral")
                            ' Entering the saved key again loads the credor with its contact and
                            ' its document from the database.
                            Chave(f.txIDCredor, f.txNome, "CG")
                            Assert.Equal("Caixa Geral", f.txNome.Text)
                            Assert.Equal("Contacto de Caixa Geral", Linhas(f.dgContactos)(0)("nome"))
                            Assert.Equal("Documento de Caixa Geral", Linhas(f.gdDocumentos.dgGrelha)(0)("nome"))
                        End Sub, erros)
        Assert.Empty(erros)
        ' Exactly one contact and one document are saved for the new credor.
        Assert.Equal("1|1", Valor("SELECT CONCAT((SELECT COUNT(*) FROM credoresContactos WHERE IDCredor = 'CG'), '|', (SELECT COUNT(*) FROM credoresDocumentos WHERE IDCredor = 'CG'))"))
    End Sub

    <Fact>
    Public Sub SinistradoNovoComContactosEDocumentos()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            ' The new-sinistrado menu opens an empty card. After the save, the
                            ' record is reopened through the sinistrados list by its joined key.
                            p.miNovoSinistrado.PerformClick()
                            Dim f As FichaSinistrado = Filho(Of FichaSinistrado)(p)
                            Parte(f.txIDSinistrado, f.txNome, f.dgContactos, f.gdDocumentos, f.btConfirmar, "3", "Paulo Reis")
                            AbrirLista(p, p.menuSinistrados, "SF|3").btPropriedades.PerformClick()
                            f = Filho(Of FichaSinistrado)(p)
                            Assert.Equal("Paulo Reis", f.txNome.Text)
                            Assert.Equal("Contacto de Paulo Reis", Linhas(f.dgContactos)(0)("nome"))
                            Assert.Equal("Documento de Paulo Reis", Linhas(f.gdDocumentos.dgGrelha)(0)("nome"))
                        End Sub, erros)
        Assert.Empty(erros)
        Assert.Equal("1|1", Valor("SELECT CONCAT((SELECT COUNT(*) FROM sinistradosContactos WHERE IDSinistrado = '3'), '|', (SELECT COUNT(*) FROM sinistradosDocumentos WHERE IDSinistrado = '3'))"))
    End Sub

    '---------------------------------------------------------------------------------------------
    ' Contact lists

    <Fact>
    Public Sub ListasDeContactosAbremAFichaDoDono()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            ' Each contact menu is paired with its table. Every list must show as
                            ' many items as its table has rows, and each keeps Apagar disabled.
                            Dim menus As New Dictionary(Of MenuItem, String) From {
                                {p.miContactosEntidades, "entidadesContactos"}, {p.miContactosCredores, "credoresContactos"},
                                {p.miContactosSinistrados, "sinistradosContactos"}, {p.miContactosCompanhias, "companhiasContactos"}}
                            For Each m As KeyValuePair(Of MenuItem, String) In menus
                                Dim lt As seguros.Lista = AbrirLista(p, m.Key)
                                Assert.Equal(Valor("SELECT COUNT(*) FROM " & m.Value), CStr(lt.lvLista.Items.Count))
                                Assert.False(lt.btApagar.Enabled)
                            Next
                            ' Propriedades on a contact opens the card of the contact's owner, not
                            ' a card for the contact.
                            AbrirLista(p, p.miContactosEntidades, "SF|3").btPropriedades.PerformClick()
                            Assert.Equal("3", Filho(Of FichaEntidade)(p).pIDEntidade)
                            AbrirLista(p, p.miContactosCompanhias, "SF|ATL").btPropriedades.PerformClick()
                            Assert.Equal("Atlântico Companhia de Seguros, S.A.", Filho(Of FichaCompanhia)(p).txNome.Text)

                            ' "Deste tomador quero ver > Contactos" from the tomadores list.
                            AbrirLista(p, p.menuEntidades, "SF|3").miContactos.PerformClick()
                            Application.DoEvents()
                            Dim lc As seguros.Lista = CType(p.ActiveMdiChild, seguros.Lista)
                            Assert.Equal(seguros.JanelasTipos.ContactosEntidades, lc.pJanela)
                            Assert.Equal("Contactos de 3", lc.txNomeFiltro.Text)
                            Assert.Equal(1, lc.lvLista.Items.Count)
                        End Sub, erros)
        Assert.Empty(erros)
    End Sub

    '---------------------------------------------------------------------------------------------
    ' Full client file

    <Fact>
    Public Sub CadastroCompletoComTotaisESeccoes()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            ' Cadastro from the tomadores list opens on the selected tomador.
                            ' txTomador shows the key, four spaces and the name.
                            AbrirLista(p, p.menuEntidades, "SF|1").miCadastro.PerformClick()
                            Dim c As seguros.Cadastro = Filho(Of seguros.Cadastro)(p)
                            Assert.Equal("1    João Manuel Silva", c.txTomador.Text)
                            Assert.True(c.plConta.Visible)
                            ' Prémios sums the premioTotal of the tomador's recibos. The
                            ' estornos-and-sinistros box adds the two matching sums.
                            Assert.Equal(CDbl(Valor("SELECT SUM(premioTotal) FROM recibos WHERE IDEntidade = '1'")), CDbl(c.txPremios.Text))
                            Assert.Equal(CDbl(Valor("SELECT SUM(premioTotal) FROM estornos WHERE IDEntidade = '1'")) + _
                                         CDbl(Valor("SELECT SUM(premioTotal) FROM sinistros WHERE IDEntidade = '1'")), CDbl(c.txEstornosSin.Text))
                            ' Débito is prémios less paid prémios, crédito is estornos and
                            ' sinistros less what was paid of them, and saldo is débito less
                            ' crédito. With made-up figures 500 − 300 = 200 and 80 − 30 = 50, the
                            ' saldo is 150.
                            Assert.Equal(CDbl(c.txPremios.Text) - CDbl(c.txPagPremios.Text), CDbl(c.txDebito.Text))
                            Assert.Equal(CDbl(c.txEstornosSin.Text) - CDbl(c.txPagEstornosSin.Text), CDbl(c.txCredito.Text))
                            Assert.Equal(CDbl(c.txDebito.Text) - CDbl(c.txCredito.Text), CDbl(c.txSaldo.Text))

                            ' Each tree path is paired with the FROM part of a count query.
                            ' Cobranças are counted through their recibos, joined on the five key
                            ' columns, because the IDEntidade filter applies to the joined rows.
                            Dim seccoes As New Dictionary(Of String, String) From {
                                {"Contratos\Propostas", "propostas"}, {"Contratos\Apólices", "apolices"},
                                {"Recibos\Prémios", "recibos"}, {"Recibos\Estornos", "estornos"}, {"Recibos\Sinistros", "sinistros"},
                                {"Cobranças\Prémios", "recibosCobrancas INNER JOIN recibos USING (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo)"},
                                {"Outros\Participações", "participacoes"}, {"Outros\Contactos", "entidadesContactos"}}
                            For Each s As KeyValuePair(Of String, String) In seccoes
                                ' Nodes are found by FullPath, whose parts the tree joins with
                                ' "\". DoEvents lets the selection fill the list before the title
                                ' is read. The title ends with three spaces, the count and "
                                ' registo(s)".
                                c.tvSeccoes.SelectedNode = Todos(c.tvSeccoes.Nodes).First(Function(n) n.FullPath = s.Key)
                                Application.DoEvents()
                                Assert.True(c.lvLista.Visible)
                                Assert.EndsWith("   " & Valor("SELECT COUNT(*) FROM " & s.Value & " WHERE IDEntidade = '1'") & " registo(s)", c.lbTitulo.Text)
                            Next
                            ' The second top node shows the information panel in place of the
                            ' list.
                            c.tvSeccoes.SelectedNode = c.tvSeccoes.Nodes(1)
                            Assert.True(c.plInformacao.Visible)
                            Assert.Equal("Rua das Flores, 15 - 2.º Esq.", c.txMorada.Text)
                        End Sub, erros)
        Assert.Empty(erros)
    End Sub

    <Fact>
    Public Sub AccoesNasSeccoesDoCadastro()
        ' The export file is deleted first, so the Contains check reads this run's output.
        Dim ficheiro As String = IO.Path.Combine(Pasta, "cadastro.txt")
        IO.Directory.CreateDirectory(Pasta)
        IO.File.Delete(ficheiro)
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            p.MenuCadastro.PerformClick()
                            Dim c As seguros.Cadastro = Filho(Of seguros.Cadastro)(p)
                            ' F2 fills the combo with the tomadores that match the typed text,
                            ' here exactly one. Enter then loads the chosen tomador into the file.
                            c.cbTomador.Text = "Padaria"
                            Tecla(c.cbTomador, Keys.F2)
                            Assert.Equal(1, c.cbTomador.Items.Count)
                            c.cbTomador.SelectedIndex = 0
                            Tecla(c.cbTomador, Keys.Enter)
                            Assert.StartsWith("3    Padaria Central, Lda.", c.txTomador.Text)
                            Dim no As Func(Of String, TreeNode) = Function(t) Todos(c.tvSeccoes.Nodes).First(Function(n) n.FullPath = t)
                            ' The policy code is read from the database, so the test does not
                            ' depend on how the demonstration rows are numbered.
                            Dim apolice As String = Valor("SELECT IDApolice FROM apolices WHERE IDEntidade = '3'")

                            ' Related list of the selected policy.
                            c.tvSeccoes.SelectedNode = no("Contratos\Apólices")
                            ' With the first policy selected, Prémios opens a list filtered on
                            ' that policy.
                            c.lvLista.Items(0).Selected = True
                            c.miPremios.PerformClick()
                            Dim lt As seguros.Lista = Filho(Of seguros.Lista)(p)
                            Assert.Equal("Prémios de " & apolice, lt.txNomeFiltro.Text)
                            ' Only items carrying pIDs are counted, so items without pIDs do not
                            ' count as records.
                            Assert.Equal(Valor("SELECT COUNT(*) FROM recibos WHERE IDApolice = '" & apolice & "'"), CStr(lt.lvLista.Items.Cast(Of ListViewItem).Count(Function(i) CType(i, seguros.Quaritix.ListViewElemento).pIDs IsNot Nothing)))

                            ' The new list took the front, so the file is brought forward again
                            ' before its own menus and buttons are used.
                            c.BringToFront()
                            c.tvSeccoes.SelectedNode = no("Recibos\Prémios")
                            Dim recibo As String = Valor("SELECT IDRecibo FROM recibos WHERE IDEntidade = '3'")
                            ' Enter in the search box selects the matching item. Its pIDs is then
                            ' read as IDsPremios to check the selected recibo.
                            c.txTextoProcura.Text = recibo
                            Tecla(c.txTextoProcura, Keys.Enter)
                            Assert.Equal(recibo, CType(CType(c.lvLista.SelectedItems(0), seguros.Quaritix.ListViewElemento).pIDs, IDsPremios).pIDPremio)
                            c.btPropriedades.PerformClick()
                            Assert.Equal(recibo, Filho(Of FichaPremio)(p).txIDRecibo.Text)

                            c.BringToFront()
                            ' The export's save dialog is answered with the file path, and the
                            ' file written must contain the selected recibo.
                            Dim tm As Timer = Dialogo(ficheiro)
                            c.miExportarTexto.PerformClick()
                            tm.Stop()
                            Assert.Contains(recibo, IO.File.ReadAllText(ficheiro))

                            ' Letter and print open their dialogs on this section.
                            Dim dialogos As New List(Of String)
                            ' Both buttons open their dialog modally. The watcher records each
                            ' title and closes the dialog, so each click returns, and the list
                            ' order shows which button opened which dialog.
                            tm = Ui.Vigiar(Sub(f)
                                               If (TypeOf f Is seguros.Apoio.mailMerge OrElse TypeOf f Is seguros.Apoio.relatorios) AndAlso f.Visible Then
                                                   dialogos.Add(f.Text)
                                                   f.Close()
                                               End If
                                           End Sub)
                            c.btCarta.PerformClick()
                            c.btImprimir.PerformClick()
                            tm.Stop()
                            Assert.Equal({"Elaborar documento - Seguros", "Relatórios - Cadastro completo"}, dialogos)

                            ' Apagar in the Prémios section asks for confirmation, which is the
                            ' only message of this test. After the Yes, the account panel shows
                            ' again with prémios at zero, and the tomador has no recibos left.
                            c.btApagar.PerformClick()
                            Assert.Equal("Quer mesmo apagar 1 registos?", erros.Single)
                            Assert.True(c.plConta.Visible)
                            Assert.Equal(0.0, CDbl(c.txPremios.Text))
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Equal("0", Valor("SELECT COUNT(*) FROM recibos WHERE IDEntidade = '3'"))
    End Sub

    '---------------------------------------------------------------------------------------------
    ' Agentes, companhias, ramos

    <Fact>
    Public Sub AgenteComPastaDoRepositorioEIRS()
        Dim nova As String = IO.Path.Combine(Pasta, "documentos")
        IO.Directory.CreateDirectory(nova)
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            Dim lt As seguros.Lista = AbrirLista(p, p.menuAgentes)
                            ' The first agente in the list is the signed-in one, SF.
                            lt.lvLista.Items(0).Selected = True
                            lt.btPropriedades.PerformClick()
                            Dim f As FichaAgente = Filho(Of FichaAgente)(p)
                            Assert.Equal("SF", f.txIDAgente.Text)
                            ' The folder dialog is answered with nova, and the card stores the
                            ' folder with a trailing "\".
                            Dim tm As Timer = Dialogo(nova)
                            Clicar(f.btLocalizar)
                            tm.Stop()
                            Assert.Equal(nova & "\", f.txRepositorio.Text)
                            f.txIRS.Text = "21.5"
                            Clicar(f.btConfirmar)
                            ' The signed-in agent's folder and rate follow at once.
                            Assert.Equal(nova & "\", seguros.Funcoes.pPastaRepositorio)
                            Assert.Equal(21.5, seguros.Funcoes._dbIRS)

                            ' A new agent saved without a repository folder is refused with one
                            ' message that names the field, and no row is written.
                            Chave(f.txIDAgente, f.txNome, "AG2")
                            f.txNome.Text = "Agência dois"
                            Clicar(f.btConfirmar)
                            Assert.Contains("Repositório de documentos", erros.Single)
                        End Sub, erros)
        Assert.Equal(nova & "\|21.5", Valor("SELECT CONCAT(repositorio, '|', irs) FROM agentes WHERE IDAgente = 'SF'"))
        Assert.Equal("0", Valor("SELECT COUNT(*) FROM agentes WHERE IDAgente = 'AG2'"))
    End Sub

    <Fact>
    Public Sub CompanhiaComContactos()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            AbrirLista(p, p.menuCompanhias, "SF|ATL").btPropriedades.PerformClick()
                            Dim f As FichaCompanhia = Filho(Of FichaCompanhia)(p)
                            ' The company's stored contact is already in the grid. The contact
                            ' added with code 2 is saved next to it, as the final query shows in
                            ' code order.
                            Assert.Equal("Paula Mendes", Linhas(f.dgContactos)(0)("nome"))
                            Linha(f.dgContactos, "IDContacto", "2", "nome", "Pedro Lima")
                            Clicar(f.btConfirmar)

                            ' On a new company, the agent is chosen first, by searching its combo,
                            ' and then the key and names are filled in.
                            Clicar(f.btNovo)
                            Procurar(f.cbAgente, "Quaritix")
                            Chave(f.txIDCompanhia, f.txNome, "NOV")
                            f.txNome.Text = "Nova Seguros, S.A."
                            f.txNomeAbreviado.Text = "Nova"
                            Linha(f.dgContactos, "IDContacto", "1", "nome", "Ana Nova")
                            Clicar(f.btConfirmar)
                        End Sub, erros)
        Assert.Empty(erros)
        Assert.Equal("Paula Mendes,Pedro Lima", Valor("SELECT GROUP_CONCAT(nome ORDER BY IDContacto) FROM companhiasContactos WHERE IDCompanhia = 'ATL'"))
        ' Company and contact are joined on agent and company, so the new contact must belong to
        ' the new company under the chosen agent.
        Assert.Equal("Nova|Ana Nova", Valor("SELECT CONCAT(c.nomeAbreviado, '|', k.nome) FROM companhias c JOIN companhiasContactos k USING (IDAgente, IDCompanhia) WHERE c.IDCompanhia = 'NOV'"))
    End Sub

    <Fact>
    Public Sub RamoComCaracteristicas()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            Dim lt As seguros.Lista = AbrirLista(p, p.menuRamos)
                            lt.btNovo.PerformClick()
                            Dim f As FichaRamo = Filho(Of FichaRamo)(p)
                            ' The company is chosen before the key, so the key's lookup sees the
                            ' chosen company.
                            Procurar(f.cbCompanhia, "Horiz")
                            Chave(f.txIDRamo, f.txNome, "RC")
                            f.txNome.Text = "Responsabilidade civil"
                            ' A text value for the stamp duty, which the first confirm must
                            ' refuse.
                            f.txImpostoSelo.Text = "x"
                            ' The characteristics grid has three columns, filled here in the order
                            ' of each row's values.
                            Dim g As DataTable = CType(f.gcCaracteristicas.dgGrelha.DataSource, DataTable)
                            g.Rows.Add("Franquia?", "250", "por sinistro")
                            g.Rows.Add("Capital?", "50000", "")
                            g.Rows.Add("Apagar", "", "")
                            ' The grid's own buttons: the third line deleted, the first moved down.
                            Mostrar(f.gcCaracteristicas.dgGrelha)
                            ' CurrentRowIndex sets the row that the grid's buttons act on. After
                            ' the third row goes and the first moves down, the order is Capital
                            ' then Franquia.
                            f.gcCaracteristicas.dgGrelha.CurrentRowIndex = 2
                            Clicar(f.gcCaracteristicas.btApagaLinha)
                            f.gcCaracteristicas.dgGrelha.CurrentRowIndex = 0
                            Clicar(f.gcCaracteristicas.btSetaBaixo)
                            Clicar(f.btConfirmar)
                            ' The refused save gives one message naming the stamp duty. After the
                            ' value is corrected, the second confirm saves.
                            Assert.Contains("imposto de selo", erros.Single)
                            f.txImpostoSelo.Text = "5"
                            Clicar(f.btConfirmar)
                            ' The first two columns are saved one per field, with the grid's rows
                            ' joined by CRLF: descricao1 holds "Capital?" and "Franquia?",
                            ' descricao2 holds "50000" and "250", and impostoSelo is 5.
                            Assert.Equal("Capital?" & vbCrLf & "Franquia?|50000" & vbCrLf & "250|5", _
                                         Valor("SELECT CONCAT(descricao1, '|', descricao2, '|', impostoSelo) FROM ramos WHERE IDCompanhia = 'HOR' AND IDRamo = 'RC'"))

                            lt.btActualizar.PerformClick()
                            Seleccionar(lt.lvLista, "SF|HOR|RC")
                            lt.btPropriedades.PerformClick()
                            f = Filho(Of FichaRamo)(p)
                            Assert.Equal("Responsabilidade civil", f.txNome.Text)
                            g = CType(f.gcCaracteristicas.dgGrelha.DataSource, DataTable)
                            ' The reopened grid rebuilds the rows in their saved order, with the
                            ' third column's text in place as well.
                            Assert.Equal({"Capital?", "50000", ""}, g.Rows(0).ItemArray)
                            Assert.Equal({"Franquia?", "250", "por sinistro"}, g.Rows(1).ItemArray)
                        End Sub, erros)
        Assert.Single(erros)
    End Sub

    '---------------------------------------------------------------------------------------------
    ' Ramo transformations

    <Fact>
    Public Sub RamoCopiadoDuplicadoERenumerado()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            Dim lt As seguros.Lista = AbrirLista(p, p.menuRamos, "SF|ATL|MRH")
                            lt.btPropriedades.PerformClick()
                            Dim f As FichaRamo = Filho(Of FichaRamo)(p)
                            ' The steps answer the MudarRamo dialog one at a time. Each is queued
                            ' before the click that opens the dialog, because the click blocks
                            ' until the dialog closes.
                            Dim passos As New Queue(Of Action(Of seguros.Apoio.MudarRamo))
                            Dim tm As Timer = Responder(passos)

                            ' To another company, then duplicated under a new code.
                            passos.Enqueue(Sub(m)
                                               m.rbCopiarCompanhia.Checked = True
                                               ' The target company is the item whose pValor1 is
                                               ' "HOR". If none matched, FindIndex would give -1
                                               ' and leave no company selected.
                                               m.cbCompanhia.SelectedIndex = m.cbCompanhia.Items.Cast(Of seguros.Quaritix.ListaElemento).ToList.FindIndex(Function(i) CStr(i.pValor1) = "HOR")
                                               m.btOk.PerformClick()
                                           End Sub)
                            Clicar(f.btCopiar)
                            ' Duplicating takes three steps. An OK without a code gives the
                            ' missing-code message. AUT is refused by the database as a duplicate.
                            ' MR2 is saved. The dialog stays open after each refusal, so the next
                            ' step answers it.
                            passos.Enqueue(Sub(m)
                                               m.rbDuplicarAlterar.Checked = True : m.rbDuplicar.Checked = True
                                               m.btOk.PerformClick()
                                           End Sub)
                            passos.Enqueue(Sub(m)
                                               m.txIDRamo.Text = "AUT"
                                               m.btOk.PerformClick()
                                           End Sub)
                            passos.Enqueue(Sub(m)
                                               m.txIDRamo.Text = "MR2"
                                               m.btOk.PerformClick()
                                           End Sub)
                            Clicar(f.btCopiar)
                            Assert.Equal(2, erros.Count)
                            Assert.Equal("Tem de preencher o Novo código", erros(0))
                            Assert.Contains("Duplicate entry", erros(1))

                            ' The duplicate gets a new code; the demonstration policies stay on MRH.
                            lt.btActualizar.PerformClick()
                            Seleccionar(lt.lvLista, "SF|ATL|MR2")
                            lt.btPropriedades.PerformClick()
                            passos.Enqueue(Sub(m)
                                               m.rbDuplicarAlterar.Checked = True : m.rbAlterar.Checked = True
                                               m.txIDRamo.Text = "MR3"
                                               m.btOk.PerformClick()
                                           End Sub)
                            Clicar(f.btCopiar)
                            ' After Novo, no ramo is chosen, so Copiar shows a message without
                            ' opening the dialog, and no step is consumed.
                            Clicar(f.btNovo)
                            Clicar(f.btCopiar)
                            tm.Stop()
                            Assert.Equal("Tem de escolher um ramo já criado", erros.Last)
                        End Sub, erros)
        ' The three messages: the missing code, the duplicate, and the missing ramo. The name was
        ' carried to the renamed copy.
        Assert.Equal(3, erros.Count)
        Assert.Equal("ATL/MR3,ATL/MRH,HOR/MRH", Valor("SELECT GROUP_CONCAT(CONCAT(IDCompanhia, '/', IDRamo) ORDER BY IDCompanhia, IDRamo) FROM ramos WHERE IDRamo LIKE 'MR%'"))
        Assert.Equal("Multirriscos Habitação", Valor("SELECT nome FROM ramos WHERE IDCompanhia = 'ATL' AND IDRamo = 'MR3'"))
    End Sub

    '---------------------------------------------------------------------------------------------
    ' Auxiliary tables

    Private Shared ReadOnly TabelasAuxiliares As String() = {
        "caixasTipos", "cobrancasTipos", "colaboradoresTipos", "credoresTipos", "entidadesTipos", "estornosTipos",
        "recibosTipos", "sinistrosTipos", "sinistradosTipos", "participacoesTipos", "motivosAprovacoes",
        "motivosDevolucoes", "motivosEstornos", "motivosReprovacoes", "motivosRescisoes", "motivosSinistros",
        "motivosParticipacoes", "duracoes", "pagamentos", "actividades"}

    <Fact>
    Public Sub CadaTabelaAuxiliarEditadaEGravada()
        Dim erros As New List(Of String)
        Dim vistas As New List(Of String)
        Programa.Sessao(Sub(p)
                            p.menuTabelas.PerformClick()
                            Dim t As Tabelas = Filho(Of Tabelas)(p)
                            ' Only the leaves show a table. The grid's caption must equal the node
                            ' path, and its row count must match the table.
                            For Each n As TreeNode In Todos(t.tvEscolha.Nodes).Where(Function(x) x.Nodes.Count = 0)
                                t.tvEscolha.SelectedNode = n
                                Application.DoEvents()
                                Dim dt As DataTable = CType(t.dgGrelha.DataSource, DataTable)
                                Assert.Equal(n.FullPath, t.dgGrelha.CaptionText)
                                Assert.Equal(Valor("SELECT COUNT(*) FROM " & dt.TableName), CStr(dt.Rows.Count))
                                vistas.Add(dt.TableName)
                                Dim r As DataRow = dt.NewRow
                                ' Column 0 is each table's key. Moving to the next leaf with a new
                                ' row asks whether to save, and resposta Yes saves it.
                                r(0) = "ZZ"
                                r("nome") = "Novo em " & n.FullPath
                                dt.Rows.Add(r)
                            Next
                            ' The last one is saved by Confirmar, which closes the window.
                            t.btConfirmar.PerformClick()
                            Assert.True(t.IsDisposed)
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Equal(TabelasAuxiliares, vistas.ToArray, StringComparer.OrdinalIgnoreCase)
        ' Twenty leaves make nineteen moves, so the question is asked nineteen times. The last
        ' table is saved by Confirmar, which asks nothing.
        Assert.Equal(Enumerable.Repeat("Fez alterações. Pretende gravar?", 19), erros)
        For Each tabela As String In TabelasAuxiliares
            Assert.StartsWith("Novo em ", Valor("SELECT nome FROM " & tabela & " WHERE nome LIKE 'Novo em %'"))
        Next
        ' The new durações row has mesesIntervalo 0, though the test never set it.
        Assert.Equal("0", Valor("SELECT mesesIntervalo FROM duracoes WHERE nome LIKE 'Novo em %'"))
    End Sub

    <Fact>
    Public Sub LinhaInvalidaNaoSeGravaEAlteracoesRecusadasPerdemSe()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            p.menuTabelas.PerformClick()
                            Dim t As Tabelas = Filho(Of Tabelas)(p)
                            ' The window opens on the first table, caixasTipos. A row with a key
                            ' and no name is invalid, so Confirmar refuses it and the window stays
                            ' open.
                            Dim dt As DataTable = CType(t.dgGrelha.DataSource, DataTable)
                            Dim r As DataRow = dt.NewRow
                            r(0) = "SN"
                            dt.Rows.Add(r)
                            t.btConfirmar.PerformClick()
                            Assert.False(t.IsDisposed)
                            Assert.StartsWith("Erro: Existem linhas invalidas", erros.Single)

                            ' Once the row is valid, moving to another node asks to save.
                            ' Answering No drops the change, and the grid still moves to the
                            ' second type table.
                            r("nome") = "Sem gravar"
                            t.tvEscolha.SelectedNode = t.tvEscolha.Nodes(0).Nodes(1)
                            Application.DoEvents()
                            Assert.Equal("Fez alterações. Pretende gravar?", erros.Last)
                            Assert.Equal("Tipos\Cobranças", t.dgGrelha.CaptionText)
                        End Sub, erros, resposta:=DialogResult.No)
        ' The refused row never reached the database.
        Assert.Equal("0", Valor("SELECT COUNT(*) FROM caixasTipos WHERE IDTipoCaixa = 'SN'"))
    End Sub

End Class
