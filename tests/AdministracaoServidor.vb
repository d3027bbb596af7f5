Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms
Imports Xunit

' The server wizard's administration of the server and its databases, and
' "Executar SQL".
Public Class AdministracaoServidor

    ' The login panel of the wizard, reached by the entry chosen on its second panel (and, for
    ' the backups, on the third).
    Private Shared Sub Login(ByVal s As seguros.Apoio.servidor, ByVal entrada As RadioButton, ByVal baseDados As String, _
                             Optional ByVal password As String = Nothing, Optional ByVal copias As RadioButton = Nothing)
        ' Each btSeguinte click moves the wizard one panel on, so the radio for a panel must be
        ' checked before the click that leaves it. Moving these steps out of order would submit
        ' the wrong choice.
        s.rbEntrar.Checked = True
        s.btSeguinte.PerformClick()
        entrada.Checked = True
        s.btSeguinte.PerformClick()
        ' Only the backup entry has a third panel to choose from, so this extra step runs only
        ' when copias is given.
        If copias IsNot Nothing Then
            copias.Checked = True
            s.btSeguinte.PerformClick()
        End If
        s.txServidor.Text = Bd.Servidor
        s.txBaseDados.Text = baseDados
        s.txUtilizador.Text = "SA"
        ' If falls back to Bd.PasswordSA only when password is Nothing. An empty string is kept as
        ' typed.
        s.txPassword.Text = If(password, Bd.PasswordSA)
    End Sub

    ' Whether a new login reaches the database (pooled connections are left out).
    Private Shared Function Existe(ByVal baseDados As String) As Boolean
        ' Without clearing the pools, a connection opened earlier could answer even after the
        ' database was dropped or the SA password changed. Clearing them makes the check a real
        ' new login.
        SqlConnection.ClearAllPools()
        Try
            Bd.Escalar(baseDados, "SELECT 1")
            Return True
        Catch ex As SqlException
            Return False
        End Try
    End Function

    Private Shared Function Ler(ByVal nome As String) As String
        Dim rg As New seguros.recursos.RegistryLocal
        rg.mAbrirChave(False)
        Return CStr(rg.mLerValor(nome))
    End Function

    <Fact>
    Public Sub AlteraABaseDeTrabalhoEOArranqueSeguinteUsaA()
        Programa.Configurar(Programa.BaseTestes)
        ' The stored database name and password differ from what the wizard is given. This makes
        ' the wizard warn that the name changed before it writes the new settings.
        Registo.Escrever("BaseDadosBD", "outra")
        Registo.Escrever("PasswordBD", "")
        Dim avisos As List(Of String) = Programa.Assistente(
            Sub(s)
                ' Both tests run in one wizard session. The first, with a wrong password, must
                ' show the server's "Login failed" text, and the second uses the right password.
                Login(s, s.rbAlteraBD, Programa.BaseTestes, "errada")
                s.btTestarLogin.PerformClick()
                s.txPassword.Text = Bd.PasswordSA
                s.btTestarLogin.PerformClick()
            End Sub)
        Assert.Contains(avisos, Function(a) a.StartsWith("Erro: ") AndAlso a.Contains("Login failed"))
        Assert.Contains("A ligação ao servidor é possível", avisos)
        Assert.Contains(avisos, Function(a) a.StartsWith("Escolheu um nome da base de dados diferente"))
        Assert.Contains(avisos, Function(a) a.StartsWith("As definições do servidor foram actualizadas"))

        ' The next start reads them and lists the database's agents and collaborators.
        Dim agentes As Integer, colaboradores As Integer
        ' A new main form reads the settings the wizard just wrote. DoEvents runs the messages
        ' queued by showing it before the two lists are counted.
        Ui.Correr(Sub()
                      Dim p As New seguros.Principal
                      p.Show()
                      Application.DoEvents()
                      agentes = p.ltAgente.Items.Count
                      colaboradores = p.ltColaborador.Items.Count
                      p.Close()
                  End Sub)
        ' These fields hold what the start read, not the "outra" and empty values written before
        ' the wizard ran.
        Assert.Equal(Programa.BaseTestes, seguros.Funcoes._stBaseDadosBD)
        Assert.Equal(Bd.PasswordSA, seguros.Funcoes._stPasswordBD)
        Assert.True(agentes > 0 AndAlso colaboradores > 0)
    End Sub

    <Fact>
    Public Sub ApagaUmaBaseDeDadosMesmoComLigacoesAbertas()
        Const nome As String = "testes_w_apagar"
        Bd.Recriar(nome)
        ' This connection stays open across the drop, to show the wizard removes a database that
        ' still has sessions.
        Dim aberta As New SqlConnection(Bd.Texto(nome))
        aberta.Open()
        Dim avisos As List(Of String) = Programa.Assistente(
            Sub(s)
                ' The create/delete entry logs in with no database name. The delete choice and the
                ' database to drop come on the next panel.
                Login(s, s.rbCriarBD, "")
                s.rbApagarBD.Checked = True
                s.btSeguinte.PerformClick()
                s.txBaseDados.Text = nome
            End Sub)
        Assert.Contains("Quer mesmo apagar a base de dados " & nome & "?", avisos)
        Assert.Contains("A base de dados " & nome & " foi apagada com sucesso", avisos)
        Assert.False(Existe(nome))
        ' The server cut the session opened before the drop, so using it now throws.
        Assert.Throws(Of SqlException)(Sub() Call New SqlCommand("SELECT 1", aberta).ExecuteScalar())

        ' A database that is not there: the server's error is shown and nothing is said to be done.
        avisos = Programa.Assistente(
            Sub(s)
                ' The same steps again, now on a database that no longer exists.
                Login(s, s.rbCriarBD, "")
                s.rbApagarBD.Checked = True
                s.btSeguinte.PerformClick()
                s.txBaseDados.Text = nome
            End Sub)
        ' The server's error must name the missing database.
        Assert.Contains(avisos, Function(a) a.StartsWith("Erro: ") AndAlso a.Contains(nome))
        Assert.DoesNotContain(avisos, Function(a) a.Contains("apagada com sucesso"))
    End Sub

    ' The login's password is changed by the wizard, then put back through it.
    <Fact>
    Public Sub AlteraAPalavraPasseDoSA()
        Const nova As String = "w1-nova pass"
        ' Each call runs its own wizard session and returns that session's messages.
        Dim alterar = Function(actual As String, novaPass As String, confirmacao As String) Programa.Assistente(
            Sub(s)
                Login(s, s.rbSA, Programa.BaseTestes, actual)
                s.btSeguinte.PerformClick()
                s.txNovaPass.Text = novaPass
                s.txConfirmacao.Text = confirmacao
            End Sub)

        ' A confirmation that differs by one character is refused. Master still answering shows
        ' the SA password was left as it was.
        Dim avisos As List(Of String) = alterar(Bd.PasswordSA, nova, nova & "x")
        Assert.Contains("Tem de verificar a palavra-passe", avisos)
        Assert.True(Existe("master"))

        avisos = alterar(Bd.PasswordSA, nova, nova)
        Dim guardada As String = seguros.Funcoes.desencriptar(Ler("PasswordBD"))
        ' The Finally puts the original password back even when an assert fails, so the later
        ' tests can still log in.
        Try
            Assert.Contains(avisos, Function(a) a.StartsWith("As definições do servidor foram actualizadas"))
            Assert.Equal(nova, guardada)
            ' Master always exists, so a failed login here can only mean the credentials Bd uses
            ' are now refused.
            Assert.False(Existe("master"))
        Finally
            avisos = alterar(nova, Bd.PasswordSA, Bd.PasswordSA)
        End Try
        Assert.Contains(avisos, Function(a) a.StartsWith("As definições do servidor foram actualizadas"))
        Assert.True(Existe("master"))
        Assert.Equal("SA", Ler("UtilizadorBD"))
    End Sub

    ' The backup plan's job runs at the time the wizard gives it, a few seconds from now; its
    ' file is then restored over the database changed since, which gets back what it had.
    <Fact>
    Public Sub PlanoDiarioFazACopiaQueSeRestaura()
        Const nome As String = "testes_w_copia"
        Programa.Criar(nome, True)
        Dim plano As String = "Cópia de segurança da BD " & nome
        ' Any plan or job left by an earlier run is removed first, so the wizard starts with an
        ' empty plan list.
        Bd.Executar("msdb", "DELETE FROM sysjobs WHERE name = N'Cópia de segurança diária para " & plano & "'" & vbNewLine & _
                            "DELETE FROM sysdbmaintplans WHERE plan_name = N'" & plano & "'")
        Dim pasta As String = Path.Combine(Application.StartupPath, "copia")
        ' Removing the folder ensures the poll below can only find this run's backup file.
        If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
        Dim planos As New List(Of String)
        ' This snapshot of the names is what the restore must bring back.
        Dim nomes As String = NomesEntidades(nome)

        Dim avisos As List(Of String) = Programa.Assistente(
            Sub(s)
                Login(s, s.rbCopias, nome, copias:=s.rbPlano)
                s.btSeguinte.PerformClick()
                Assert.Equal(plano, s.txPlanoNome.Text)
                Assert.Equal(0, s.lbPlanos.Items.Count)
                s.dpHoraPlano.Value = Now.AddSeconds(3)
                ' The first click saves the plan. The second, with the same name, is refused with
                ' "já existe" and leaves one plan in the list.
                s.btGravarPlano.PerformClick()
                s.btGravarPlano.PerformClick()
                ' The list's texts are copied while the wizard is open, so they can be checked
                ' after it ends.
                planos.AddRange(s.lbPlanos.Items.Cast(Of Object).Select(Function(i) i.ToString))
            End Sub)
        Assert.Contains("O plano " & plano & " já existe", avisos)
        Assert.Equal(1, planos.Count)

        ' The job's backup, written into the folder the wizard chose (and complete).
        Dim copia As String = Nothing
        ' Polls up to 120 times, 500 ms apart (about 60 seconds), for the job's file.
        For i As Integer = 1 To 120
            copia = If(Directory.Exists(pasta), Directory.GetFiles(pasta, nome & "_db_*.BAK").FirstOrDefault, Nothing)
            If copia IsNot Nothing Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Assert.NotNull(copia)
        Dim tamanho As Long = -1
        ' The size starts at -1, so the loop runs at least once. It exits only when two reads one
        ' second apart give the same length, taken as the job having finished writing.
        While tamanho <> New FileInfo(copia).Length
            tamanho = New FileInfo(copia).Length
            Threading.Thread.Sleep(1000)
        End While

        ' The connection pooled before the job still serves (the job's run cut no session).
        Bd.Executar(nome, "UPDATE entidades SET nome = N'mudado'" & vbNewLine & "CREATE TABLE depois_da_copia (n int)")
        avisos = Programa.Assistente(
            Sub(s)
                Login(s, s.rbCopias, nome, copias:=s.rbRestaurar)
                s.btSeguinte.PerformClick()
                s.flRestaurar.pFicheiro = copia
            End Sub)
        Assert.Contains("Tem a certeza que quer restaurar a base de dados " & nome & "?", avisos)
        Assert.Contains("As base de dados foi restaurada com sucesso", avisos)
        ' New connections are needed to see the restored database rather than pooled sessions.
        SqlConnection.ClearAllPools()
        Assert.Equal(nomes, NomesEntidades(nome))
        Assert.Throws(Of SqlException)(Sub() Bd.Escalar(nome, "SELECT COUNT(*) FROM depois_da_copia"))
        Assert.True(CInt(Bd.Escalar(nome, "SELECT COUNT(*) FROM v_documentosCobrado")) >= 0)

        ' The plan is removed, with its job.
        avisos = Programa.Assistente(
            Sub(s)
                Login(s, s.rbCopias, nome, copias:=s.rbPlano)
                s.btSeguinte.PerformClick()
                ' Removing with nothing selected must only warn. The plan is selected and then
                ' removed.
                s.btRemoverPlano.PerformClick()
                s.lbPlanos.SelectedIndex = 0
                s.btRemoverPlano.PerformClick()
                planos.Clear()
                planos.AddRange(s.lbPlanos.Items.Cast(Of Object).Select(Function(i) i.ToString))
            End Sub)
        Assert.Contains("Tem de seleccionar um plano na lista", avisos)
        Assert.Contains("Quer mesmo apagar o plano " & plano & "?", avisos)
        Assert.Empty(planos)
        ' The job name ends with the plan name, so a suffix match finds it.
        Assert.Equal(0, CInt(Bd.Escalar("msdb", "SELECT COUNT(*) FROM sysjobs WHERE name LIKE N'%" & plano & "'")))
    End Sub

    ' A file that is not there is refused by the wizard; one that is not a backup by the server,
    ' and the database stays as it was.
    <Fact>
    Public Sub RestauroDeUmFicheiroQueNaoServe()
        Const nome As String = "testes_w_restauro"
        Bd.Recriar(nome)
        Bd.Executar(nome, "CREATE TABLE t (n int)" & vbNewLine & "INSERT INTO t VALUES (1)")
        Dim ficheiro As String = Path.Combine(Path.GetTempPath, "nao_e_copia.BAK")
        ' The file must not exist for the first step, which the wizard refuses while staying on
        ' its restore panel.
        File.Delete(ficheiro)
        Dim restaurar = Function() Programa.Assistente(
            Sub(s)
                Login(s, s.rbCopias, nome, copias:=s.rbRestaurar)
                s.btSeguinte.PerformClick()
                s.flRestaurar.pFicheiro = ficheiro
                s.btSeguinte.PerformClick()
                Assert.True(s.plRestaurar.Visible)
                ' The file is written only after that refusal, so the session then offers the
                ' server a plain text file that it rejects.
                File.WriteAllText(ficheiro, "Lista de compras: pão, leite")
            End Sub)

        Dim avisos As List(Of String) = restaurar()
        Assert.Contains("O ficheiro não existe", avisos)
        Assert.Contains(avisos, Function(a) a.StartsWith("Erro: "))
        Assert.DoesNotContain(avisos, Function(a) a.Contains("restaurada com sucesso"))
        SqlConnection.ClearAllPools()
        ' The row inserted before is still there, so the failed restore left the database alone.
        Assert.Equal(1, CInt(Bd.Escalar(nome, "SELECT COUNT(*) FROM t")))
    End Sub

    ' Each batch typed is run on the working database and its result or error shown.
    <Fact>
    Public Sub ExecutarSQLCorreOLoteNaBaseDeTrabalho()
        ' The first batch must succeed. The second names a missing table to produce an error.
        Dim lotes As New Queue(Of String)({"CREATE TABLE execucao_sql (n int)" & vbNewLine & "INSERT INTO execucao_sql VALUES (42)", _
                                           "INSERT INTO tabela_que_nao_ha VALUES (1)"})
        Dim erros As New List(Of String)
        ' Clicking Executar shows modal boxes that pump messages, so the timer can fire again
        ' mid-handler. The flag stops a nested tick from dequeuing another batch.
        Dim ocupado As Boolean
        Programa.Sessao(Sub(p)
                            Ui.Vigiar(Sub(f)
                                          If ocupado OrElse Not TypeOf f Is seguros.Apoio.ExecutarSQL Then Exit Sub
                                          ocupado = True
                                          Dim e As seguros.Apoio.ExecutarSQL = CType(f, seguros.Apoio.ExecutarSQL)
                                          ' Closing the window once the queue is empty lets the
                                          ' session end.
                                          If lotes.Count = 0 Then
                                              f.Close()
                                          Else
                                              e.txSQL.Text = lotes.Dequeue
                                              e.btExecutar.PerformClick()
                                          End If
                                          ocupado = False
                                      End Sub)
                            p.miExecutarSQL.PerformClick()
                        End Sub, erros, resposta:=DialogResult.Yes)
        Try
            ' Each batch is confirmed first. Only the first reports success, and the last message
            ' is the server's error naming the table.
            Assert.Equal({"Quer mesmo executar o comando SQL?", "O comando foi executado com sucesso", "Quer mesmo executar o comando SQL?"}, erros.Take(3))
            Assert.Contains("tabela_que_nao_ha", erros.Last)
            Assert.Equal(42, CInt(Bd.Escalar(Programa.BaseTestes, "SELECT n FROM execucao_sql")))
        Finally
            ' The table lives in the shared test database, so it is dropped even when an assert
            ' fails.
            Bd.Executar(Programa.BaseTestes, "DROP TABLE execucao_sql")
        End Try
    End Sub

    Private Shared Function NomesEntidades(ByVal baseDados As String) As String
        Dim l As New List(Of String)
        Using cn As New SqlConnection(Bd.Texto(baseDados))
            cn.Open()
            Using rd As SqlDataReader = New SqlCommand("SELECT nome FROM entidades ORDER BY IDEntidade", cn).ExecuteReader
                While rd.Read
                    l.Add(rd.GetString(0))
                End While
            End Using
        End Using
        ' Names are joined in IDEntidade order, so one string comparison checks both the values
        ' and their order. An empty table gives an empty string.
        Return String.Join("|", l)
    End Function

End Class
