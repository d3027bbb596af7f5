Imports System.Windows.Forms

' The program as its user runs it: the server wizard, and a session signed in on a database that
' the wizard created.
Public Module Programa

    ' The wizard's quick demonstration database, and the demonstration database the job tests run
    ' on (the setting BD_TESTES names it), created once per run through the wizard's detailed path.
    Public ReadOnly BaseDemo As String = seguros.Apoio.servidor._stNomeBD
    Public ReadOnly BaseTestes As String = If(Environment.GetEnvironmentVariable("BD_TESTES"), "testes_demo")
    Private _testesCriada As Boolean

    ' Runs the server wizard: escolher sets the panels' choices, then "Seguinte" is pressed until it
    ' reads "Finalizar" and once more. Message boxes are answered with resposta and their texts kept.
    Public Function Assistente(ByVal escolher As Action(Of seguros.Apoio.servidor), _
                               Optional ByVal resposta As DialogResult = DialogResult.Yes) As List(Of String)
        Dim avisos As New List(Of String)
        Ui.Correr(Sub()
                      Ui.Vigiar(Sub(f)
                                    If Ui.EMensagem(f) Then
                                        avisos.Add(Ui.Mensagem(f))
                                        Ui.Responder(f, If(f.Controls.OfType(Of Button).Count > 1, resposta, DialogResult.OK))
                                    ElseIf f.GetType.Name = "Erro" Then
                                        avisos.Add("Erro: " & String.Join(" | ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                        f.Close()
                                    End If
                                End Sub)
                      Bd.BarraDeEstado()
                      Dim s As New seguros.Apoio.servidor
                      s.Show()
                      escolher(s)
                      For passo As Integer = 1 To 12
                          If s.IsDisposed OrElse Not s.Visible Then Exit For
                          Dim fim As Boolean = s.btSeguinte.Text = "Finalizar"
                          s.btSeguinte.PerformClick()
                          Application.DoEvents()
                          If fim Then Exit For
                      Next
                      If Not s.IsDisposed Then s.Close()
                  End Sub, 300)
        Return avisos
    End Function

    Public Sub Apagar(ByVal baseDados As String)
        Try
            Bd.Executar("master", "DROP DATABASE [" & baseDados & "]")
        Catch ex As SqlClient.SqlException
        End Try
    End Sub

    ' Creates a database through the wizard's "Criar/apagar uma base de dados" path, empty or with
    ' the demonstration rows, under the given name.
    Public Function Criar(ByVal baseDados As String, ByVal demo As Boolean, Optional ByVal intervenientes As Action(Of seguros.Apoio.servidor) = Nothing) As List(Of String)
        Apagar(baseDados)
        Return Assistente(Sub(s)
                              s.rbEntrar.Checked = True
                              s.btSeguinte.PerformClick()
                              s.rbCriarBD.Checked = True
                              s.btSeguinte.PerformClick()
                              s.rbBdVazia.Checked = Not demo
                              s.rbBdDemo.Checked = demo
                              s.btSeguinte.PerformClick()
                              s.txServidor.Text = Bd.Servidor
                              s.txBaseDados.Text = baseDados
                              s.txUtilizador.Text = "SA"
                              s.txPassword.Text = Bd.PasswordSA
                              If intervenientes IsNot Nothing Then intervenientes(s)
                          End Sub)
    End Function

    ' A new demonstration database for the job tests (each class that changes data may ask again).
    Public Sub NovaBaseTestes()
        Criar(BaseTestes, True)
        _testesCriada = True
    End Sub

    ' Points the program's settings at the database, as the wizard leaves them.
    Public Sub Configurar(ByVal baseDados As String)
        If Not _testesCriada AndAlso baseDados = BaseTestes Then NovaBaseTestes()
        Registo.Escrever("ServidorBD", Bd.Servidor)
        Registo.Escrever("BaseDadosBD", baseDados)
        Registo.Escrever("UtilizadorBD", "SA")
        Registo.Escrever("PasswordBD", seguros.Funcoes.encriptar(Bd.PasswordSA))
        Registo.Escrever("MostrarDicas", "0")
    End Sub

    ' Starts the program as Sub Main does, signs in with the agent, collaborator and password
    ' given, runs cenario and closes the program. Errors the program shows are kept in erros;
    ' message boxes are answered with resposta.
    Public Sub Sessao(ByVal cenario As Action(Of seguros.Principal), ByVal erros As List(Of String), _
                      Optional ByVal agente As String = "SF", Optional ByVal colaborador As String = "ADM", _
                      Optional ByVal password As String = "", Optional ByVal resposta As DialogResult = DialogResult.OK)
        Configurar(BaseTestes)
        Ui.Correr(Sub()
                      Ui.Vigiar(Sub(f)
                                    If Ui.EMensagem(f) Then
                                        erros.Add(Ui.Mensagem(f))
                                        Ui.Responder(f, resposta)
                                    ElseIf f.GetType.Name = "Erro" Then
                                        erros.Add("Erro: " & String.Join(" | ", Textos(f)))
                                        f.Close()
                                    End If
                                End Sub)
                      Dim p As New seguros.Principal
                      p.Show()
                      Application.DoEvents()
                      Escolher(p.ltAgente, agente)
                      Escolher(p.ltColaborador, colaborador)
                      p.txPass.Text = password
                      p.btConfirmar.PerformClick()
                      Application.DoEvents()
                      cenario(p)
                      p.Close()
                  End Sub, 300)
    End Sub

    ' Selects the list entry whose value is valor.
    Public Sub Escolher(ByVal lista As ListBox, ByVal valor As String)
        For i As Integer = 0 To lista.Items.Count - 1
            If CStr(CType(lista.Items(i), seguros.Quaritix.ListaElemento).pValor1) = valor Then lista.SelectedIndex = i
        Next
    End Sub

    ' Selects the rows of a list whose keys are among ids, as the user's clicks do; the others are
    ' left unselected.
    Public Sub Seleccionar(ByVal lista As ListView, ByVal ParamArray ids() As String)
        For Each it As ListViewItem In lista.Items
            Dim chave As Object = CType(it, seguros.Quaritix.ListViewElemento).pIDs
            it.Selected = chave IsNot Nothing AndAlso ids.Contains(CStr(CallByName(chave, "pIDs", CallType.Get)))
        Next
    End Sub

    ' Opens a list through its menu (a list already open is brought forward and refreshed) and,
    ' when keys are given, selects those rows.
    Public Function AbrirLista(ByVal p As seguros.Principal, ByVal menu As MenuItem, ByVal ParamArray ids() As String) As seguros.Lista
        menu.PerformClick()
        Application.DoEvents()
        Dim lt As seguros.Lista = CType(p.ActiveMdiChild, seguros.Lista)
        If ids.Length > 0 Then Seleccionar(lt.lvLista, ids)
        Return lt
    End Function

    ' Every text shown in a form and its children.
    Public Function Textos(ByVal c As Control) As List(Of String)
        Dim l As New List(Of String)
        For Each filho As Control In c.Controls
            If filho.Text <> "" Then l.Add(filho.Text)
            l.AddRange(Textos(filho))
        Next
        Return l
    End Function

End Module
