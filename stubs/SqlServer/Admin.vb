' Stand-in for SQL Server (part): the server commands of the database wizard (master) and the
' maintenance plans of msdb, done for real on MariaDB.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading
Imports MySqlConnector

Public Module Admin
    Private Const Nome As String = "(\[(?:[^\]]|\]\])+\]|[\w$#@]+)"
    Private Const Parenteses As String = "\((?:'(?:[^']|'')*'|[^')])*\)"
    ''' <summary>
    ''' The ON and LOG ON file lists are matched only to be passed over. The database is made with
    ''' no files at those paths, whereas SQL Server puts its data and log files where each FILENAME
    ''' says.
    ''' </summary>
    Private ReadOnly ReCriar As New Regex("\G\s*CREATE\s+DATABASE\s+" & Nome & "(?:\s+ON\s*" & Parenteses & "(?:\s*,\s*" & Parenteses & ")*)?(?:\s+LOG\s+ON\s*" & Parenteses & "(?:\s*,\s*" & Parenteses & ")*)?\s*;?", RegexOptions.IgnoreCase)
    Private ReadOnly ReExclusivo As New Regex("\G\s*ALTER\s+DATABASE\s+" & Nome & "\s+SET\s+SINGLE_USER(?:\s+WITH\s+ROLLBACK\s+(?:IMMEDIATE|AFTER\s+\d+(?:\s+SECONDS)?))?\s*;?", RegexOptions.IgnoreCase)
    Private ReadOnly ReApagar As New Regex("\G\s*DROP\s+DATABASE\s+" & Nome & "\s*;?", RegexOptions.IgnoreCase)
    ''' <summary>
    ''' No WITH clause, such as REPLACE or MOVE, is matched here. A RESTORE that carries one makes
    ''' Comando return False, whereas SQL Server accepts those options.
    ''' </summary>
    Private ReadOnly ReRestaurar As New Regex("\G\s*RESTORE\s+DATABASE\s+" & Nome & "\s+FROM\s+DISK\s*=\s*N?'((?:[^']|'')*)'\s*;?", RegexOptions.IgnoreCase)
    Private ReadOnly ReToken As New Regex("--[^\n]*|/\*[\s\S]*?\*/|N?'(?:[^']|'')*'|@@?\w+|[\w.\[\]$#]+|\S")

    ' The batch, when it is made only of CREATE/ALTER .. SINGLE_USER/DROP/RESTORE DATABASE (or is an
    ' msdb batch of EXECUTEs), is done here and True is returned.
    Public Function Comando(s As Sessao, texto As String, pars As IEnumerable(Of Parametro)) As Boolean
        If String.Equals(s.BaseDados, "msdb", StringComparison.OrdinalIgnoreCase) AndAlso Regex.IsMatch(texto, "^\s*(DECLARE|EXEC)", RegexOptions.IgnoreCase) Then
            Dim vars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            If pars IsNot Nothing Then
                For Each p As Parametro In pars
                    vars(p.Nome.Trim()) = p.Valor
                Next
            End If
            Interpretar(s.Ligacao, texto, vars)
            s.Pendente(0, 0, 0)
            Return True
        End If
        Dim passos As New List(Of Match)
        Dim pos As Integer = 0
        Do While pos < texto.Length AndAlso texto.Substring(pos).Trim() <> ""
            Dim m As Match = Nothing
            For Each re As Regex In {ReCriar, ReExclusivo, ReApagar, ReRestaurar}
                m = re.Match(texto, pos)
                If m.Success Then Exit For
            Next
            If Not m.Success Then Return False
            passos.Add(m) : pos = m.Index + m.Length
        Loop
        If passos.Count = 0 Then Return False
        For Each m As Match In passos
            Dim bd As String = m.Groups(1).Value
            If bd.StartsWith("[") Then bd = bd.Substring(1, bd.Length - 2).Replace("]]", "]")
            Dim verbo As String = m.Value.TrimStart().Substring(0, 4).ToUpperInvariant()
            Select Case verbo
                Case "CREA" : Executar(s.Ligacao, "CREATE DATABASE " & Id(bd) & " CHARACTER SET utf8mb4")
                Case "ALTE" : Exclusivo(s, bd)
                Case "DROP" : Executar(s.Ligacao, "DROP DATABASE " & Id(bd))
                Case "REST" : If Not Restaurar(s, bd, m.Groups(2).Value.Replace("''", "'")) Then Return True
            End Select
            s.Pendente(0, 0, 0)
        Next
        Return True
    End Function

    Private Function Id(nome As String) As String
        Return "`" & nome.Replace("`", "``") & "`"
    End Function

    Private Function Lit(texto As String) As String
        Return "'" & texto.Replace("\", "\\").Replace("'", "''") & "'"
    End Function

    Private Function Executar(c As MySqlConnection, sql As String, ParamArray pars As Object()) As Integer
        Using cmd As New MySqlCommand(sql, c)
            For i As Integer = 0 To pars.Length - 1
                cmd.Parameters.AddWithValue("@" & i, If(pars(i), DBNull.Value))
            Next
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Private Function Lista(c As MySqlConnection, sql As String, ParamArray pars As Object()) As List(Of Object)
        Dim r As New List(Of Object)
        Using cmd As New MySqlCommand(sql, c)
            For i As Integer = 0 To pars.Length - 1
                cmd.Parameters.AddWithValue("@" & i, pars(i))
            Next
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    r.Add(rd.GetValue(0))
                End While
            End Using
        End Using
        Return r
    End Function

    ' SET SINGLE_USER WITH ROLLBACK IMMEDIATE: this server's other sessions on the database are
    ' ended, and so are MariaDB's.
    Private Sub Exclusivo(s As Sessao, bd As String)
        ' Unlike SQL Server, the database is not left in single-user mode. The other connections
        ' are ended once, and new ones can open right after.
        For Each o As Sessao In Sessao.Todas()
            If o IsNot s AndAlso String.Equals(o.BaseDados, bd, StringComparison.OrdinalIgnoreCase) Then o.Cortar()
        Next
        For Each id As Object In Lista(s.Ligacao, "SELECT ID FROM information_schema.PROCESSLIST WHERE DB = @0 AND ID <> CONNECTION_ID()", bd)
            Try
                Executar(s.Ligacao, "KILL CONNECTION " & CLng(id))
            Catch ex As MySqlException
            End Try
        Next
    End Sub

    ' sp_password @old, @new, @loginame: the login's password at every host it exists for.
    Public Sub SpPassword(s As Sessao, pars As List(Of Parametro))
        ' @old is never read, so the password changes without the current one being checked. SQL
        ' Server's sp_password requires the old password when a login without ALTER ANY LOGIN
        ' changes its own.
        Dim valor = Function(n As String) pars.Where(Function(p) String.Equals(p.Nome.Trim(), n, StringComparison.OrdinalIgnoreCase)).Select(Function(p) p.Valor).FirstOrDefault()
        Dim login As String = If(TypeOf valor("@loginame") Is String, CStr(valor("@loginame")), s.Utilizador).ToLowerInvariant()
        Dim nova As Object = valor("@new")
        Dim hosts = Lista(s.Ligacao, "SELECT Host FROM mysql.user WHERE User = @0", login)
        If hosts.Count = 0 Then s.ErroSql(15007, "'" & login & "' is not a valid login or you do not have permission.") : Return
        For Each h As Object In hosts
            Executar(s.Ligacao, "ALTER USER " & Lit(login) & "@" & Lit(CStr(h)) & " IDENTIFIED BY @0", If(TypeOf nova Is String, nova, ""))
        Next
        If login = s.Utilizador AndAlso TypeOf nova Is String Then s.Password = CStr(nova)
    End Sub

    ' ---- RESTORE and backup files (mariadb-dump's SQL) ----

    Private Function Caminho(windows As String) As String
        Return windows.Replace("\", "/")
    End Function

    Private Function Restaurar(s As Sessao, bd As String, ficheiro As String) As Boolean
        Dim f As String = Caminho(ficheiro)
        If Not File.Exists(f) Then
            s.ErroSql(3201, "Cannot open backup device '" & ficheiro & "'. Operating system error 2(The system cannot find the file specified.).")
            Return False
        End If
        ' Only a backup of this server (mariadb-dump's, which names itself in its first lines) is
        ' restored; anything else leaves the database as it is.
        If Not File.ReadLines(f).Take(2).Any(Function(l) l.StartsWith("-- MariaDB dump")) Then
            s.ErroSql(3241, "The media family on device '" & ficheiro & "' is incorrectly formed. SQL Server cannot process this media family. RESTORE DATABASE is terminating abnormally.")
            Return False
        End If
        Executar(s.Ligacao, "DROP DATABASE IF EXISTS " & Id(bd))
        Executar(s.Ligacao, "CREATE DATABASE " & Id(bd) & " CHARACTER SET utf8mb4")
        Dim erro As String = Ferramenta("mariadb", "--protocol=TCP -h " & MariaDBServidor & " -P " & MariaDBPorta & " -u """ & s.Utilizador & """ " & Id(bd).Replace("`", """"), s.Password, f, Nothing)
        If erro IsNot Nothing Then
            s.ErroSql(3013, "RESTORE DATABASE is terminating abnormally. " & erro)
            Return False
        End If
        Return True
    End Function

    ' Runs mariadb or mariadb-dump; returns Nothing, or the error text. With no password the tool
    ' runs as this program's user on MariaDB's local socket.
    Private Function Ferramenta(exe As String, args As String, password As String, entrada As String, saida As String) As String
        Dim psi As New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardError = True,
                                                         .RedirectStandardInput = entrada IsNot Nothing}
        If password IsNot Nothing Then psi.EnvironmentVariables("MYSQL_PWD") = password
        Using p As Process = Process.Start(psi)
            Dim erros = p.StandardError.ReadToEndAsync()
            If entrada IsNot Nothing Then
                Using f As FileStream = File.OpenRead(entrada)
                    f.CopyTo(p.StandardInput.BaseStream)
                End Using
                p.StandardInput.Close()
            End If
            p.WaitForExit()
            If p.ExitCode = 0 Then Return Nothing
            Return erros.Result.Trim()
        End Using
    End Function

    ' xp_sqlmaint -BkUpDB: a dump of each database of the plan into the folder; one copy is kept.
    Private Sub Copia(c As MySqlConnection, parametros As String)
        ' Switches other than -PlanID, -BkUpDB and -BkExt, -DelBkUps among them, are not read.
        ' Each older dump of the database in the folder is deleted. The file holds mariadb-dump's
        ' SQL under the given extension, not SQL Server backup media.
        Dim plano As String = Regex.Match(parametros, "-PlanID\s+([\w-]+)", RegexOptions.IgnoreCase).Groups(1).Value
        Dim pasta As String = Caminho(Regex.Match(parametros, "-BkUpDB\s+""([^""]*)""", RegexOptions.IgnoreCase).Groups(1).Value)
        Dim ext As String = Regex.Match(parametros, "-BkExt\s+""([^""]*)""", RegexOptions.IgnoreCase).Groups(1).Value
        If ext = "" Then ext = "BAK"
        Directory.CreateDirectory(pasta)
        For Each bd As Object In Lista(c, "SELECT database_name FROM msdb.sysdbmaintplan_databases WHERE plan_id = @0", plano)
            Dim nomeBd As String = CStr(bd)
            Dim ficheiro As String = Path.Combine(pasta, nomeBd & "_db_" & DateTime.Now.ToString("yyyyMMddHHmm") & "." & ext)
            Dim erro As String = Ferramenta("mariadb-dump", "--socket=""" & MariaDBSocket & """ --single-transaction --routines --triggers --result-file=""" & ficheiro & """ " & Id(nomeBd).Replace("`", """"), Nothing, Nothing, Nothing)
            If erro IsNot Nothing Then Throw New Exception("Cópia de " & nomeBd & " falhou: " & erro)
            For Each velho As String In Directory.GetFiles(pasta, nomeBd & "_db_*." & ext)
                If velho <> ficheiro Then File.Delete(velho)
            Next
        Next
    End Sub

    ' ---- msdb ----

    Public Sub CriarMsdb(c As MySqlConnection)
        Executar(c, "CREATE DATABASE IF NOT EXISTS msdb CHARACTER SET utf8mb4;" &
            "CREATE TABLE IF NOT EXISTS msdb.sysdbmaintplans (plan_id CHAR(36) NOT NULL PRIMARY KEY, plan_name VARCHAR(128) NOT NULL, date_created DATETIME, owner VARCHAR(128));" &
            "CREATE TABLE IF NOT EXISTS msdb.sysdbmaintplan_databases (plan_id CHAR(36) NOT NULL, database_name VARCHAR(128) NOT NULL, PRIMARY KEY (plan_id, database_name));" &
            "CREATE TABLE IF NOT EXISTS msdb.sysdbmaintplan_jobs (plan_id CHAR(36) NOT NULL, job_id CHAR(36) NOT NULL, PRIMARY KEY (plan_id, job_id));" &
            "CREATE TABLE IF NOT EXISTS msdb.sysjobs (job_id CHAR(36) NOT NULL PRIMARY KEY, name VARCHAR(128), enabled TINYINT(1) NOT NULL DEFAULT 1, " &
            "owner VARCHAR(128), command TEXT, next_run DATETIME NULL)")
    End Sub

    ' The msdb procedures of the wizard, and xp_sqlmaint (a job's step). pars are (name or "", value);
    ' OUTPUT values are written back into pars. Returns False for a name that is not one of them.
    Public Function ProcMsdb(c As MySqlConnection, proc As String, pars As List(Of KeyValuePair(Of String, Object))) As Boolean
        ' sp_update_job and sp_add_jobserver are accepted and change nothing here. In SQL Server
        ' Agent they alter the job and assign it to a server.
        Dim posicoes As New Dictionary(Of String, String()) From {
            {"sp_add_maintenance_plan", {"@plan_name", "@plan_id"}}, {"sp_add_maintenance_plan_db", {"@plan_id", "@db_name"}},
            {"sp_add_maintenance_plan_job", {"@plan_id", "@job_id"}}, {"sp_delete_maintenance_plan", {"@plan_id"}},
            {"sp_add_job", {"@job_name"}}, {"sp_add_jobstep", {}}, {"sp_update_job", {}}, {"sp_add_jobschedule", {}},
            {"sp_add_jobserver", {}}, {"sp_delete_job", {"@job_id", "@job_name"}}, {"xp_sqlmaint", {"@parametros"}}}
        If Not posicoes.ContainsKey(proc) Then Return False
        Dim a As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For i As Integer = 0 To pars.Count - 1
            Dim n As String = If(pars(i).Key <> "", pars(i).Key.Trim(), If(i < posicoes(proc).Length, posicoes(proc)(i), "@" & i))
            a(n) = If(pars(i).Value, DBNull.Value)
            pars(i) = New KeyValuePair(Of String, Object)(n, pars(i).Value)
        Next
        Dim v = Function(n As String) If(a.ContainsKey(n), a(n), DBNull.Value)
        Dim novo As String = Guid.NewGuid().ToString()
        Select Case proc
            Case "sp_add_maintenance_plan"
                Executar(c, "INSERT INTO msdb.sysdbmaintplans (plan_id, plan_name, date_created, owner) VALUES (@0, @1, NOW(), CURRENT_USER())", novo, v("@plan_name"))
                a("@plan_id") = novo
            Case "sp_add_maintenance_plan_db"
                Executar(c, "INSERT INTO msdb.sysdbmaintplan_databases (plan_id, database_name) VALUES (@0, @1)", v("@plan_id"), v("@db_name"))
            Case "sp_add_maintenance_plan_job"
                Executar(c, "INSERT INTO msdb.sysdbmaintplan_jobs (plan_id, job_id) VALUES (@0, @1)", v("@plan_id"), v("@job_id"))
            Case "sp_add_job"
                Executar(c, "INSERT INTO msdb.sysjobs (job_id, name, enabled, owner) VALUES (@0, @1, COALESCE(@2, 1), @3)", novo, v("@job_name"), v("@enabled"), v("@owner_login_name"))
                a("@job_id") = novo
            ' Each step replaces the job's one command, so a job given several steps keeps only
            ' the last one added. SQL Server Agent keeps every step.
            Case "sp_add_jobstep"
                Executar(c, "UPDATE msdb.sysjobs SET command = @0 WHERE job_id = @1", v("@command"), v("@job_id"))
            ' @freq_type, @freq_interval and the other frequency arguments are ignored, whereas
            ' SQL Server Agent honours them.
            Case "sp_add_jobschedule"
                ' Daily at active_start_time (HHMMSS); the first run is the next such moment.
                Dim hora As Integer = If(TypeOf v("@active_start_time") Is DBNull, 0, CInt(v("@active_start_time")))
                Dim proxima As DateTime = DateTime.Today.Add(New TimeSpan(hora \ 10000, (hora \ 100) Mod 100, hora Mod 100))
                If proxima <= DateTime.Now Then proxima = proxima.AddDays(1)
                Executar(c, "UPDATE msdb.sysjobs SET next_run = @0 WHERE job_id = @1", proxima, v("@job_id"))
            Case "sp_delete_job"
                Executar(c, "DELETE FROM msdb.sysjobs WHERE job_id = @0 OR name = @1", v("@job_id"), v("@job_name"))
                Executar(c, "DELETE FROM msdb.sysdbmaintplan_jobs WHERE job_id = @0", v("@job_id"))
            Case "sp_delete_maintenance_plan"
                For Each t As String In {"sysdbmaintplan_jobs", "sysdbmaintplan_databases", "sysdbmaintplans"}
                    Executar(c, "DELETE FROM msdb." & t & " WHERE plan_id = @0", v("@plan_id"))
                Next
            Case "xp_sqlmaint"
                Copia(c, CStr(v("@parametros")))
        End Select
        For i As Integer = 0 To pars.Count - 1
            pars(i) = New KeyValuePair(Of String, Object)(pars(i).Key, a(pars(i).Key))
        Next
        Return True
    End Function

    ' A T-SQL batch of DECLARE, SET/SELECT @v = expression and EXEC[UTE] [@r =] procedure args
    ' (the wizard's plan batch and a job's step). Expressions: strings, numbers, variables, NULL,
    ' + and REPLACE(a, b, c).
    Public Sub Interpretar(c As MySqlConnection, texto As String, vars As Dictionary(Of String, Object))
        ' Any statement, operator or function outside this subset throws a plain exception with no
        ' SQL Server error number, where SQL Server would run it.
        Dim t As List(Of String) = ReToken.Matches(texto).Cast(Of Match).Select(Function(m) m.Value).Where(Function(x) Not x.StartsWith("--") AndAlso Not x.StartsWith("/*")).ToList()
        Dim i As Integer = 0
        Dim inicio = Function(k As Integer) k < t.Count AndAlso {"DECLARE", "SET", "SELECT", "EXEC", "EXECUTE"}.Contains(t(k).ToUpperInvariant())
        Dim expressao As Func(Of Object) = Nothing
        Dim termo As Func(Of Object) =
            Function()
                Dim x As String = t(i) : i += 1
                If x.StartsWith("'") OrElse x.StartsWith("N'") OrElse x.StartsWith("n'") Then Return x.Substring(x.IndexOf("'"c) + 1, x.Length - x.IndexOf("'"c) - 2).Replace("''", "'")
                If x.StartsWith("@") Then Return If(vars.ContainsKey(x), vars(x), DBNull.Value)
                If x.ToUpperInvariant() = "NULL" Then Return DBNull.Value
                Dim numero As Long
                If Long.TryParse(x, numero) Then Return numero
                If x.ToUpperInvariant() = "REPLACE" AndAlso t(i) = "(" Then
                    i += 1 : Dim a As Object = expressao() : i += 1 : Dim b As Object = expressao() : i += 1 : Dim d As Object = expressao() : i += 1
                    If TypeOf a Is DBNull OrElse TypeOf b Is DBNull OrElse TypeOf d Is DBNull Then Return DBNull.Value
                    Return CStr(a).Replace(CStr(b), CStr(d))
                End If
                Throw New Exception("Incorrect syntax near '" & x & "'.")
            End Function
        expressao = Function()
                        Dim v As Object = termo()
                        While i < t.Count AndAlso t(i) = "+"
                            i += 1
                            Dim w As Object = termo()
                            If TypeOf v Is DBNull OrElse TypeOf w Is DBNull Then
                                v = DBNull.Value
                            ElseIf TypeOf v Is Long AndAlso TypeOf w Is Long Then
                                v = CLng(v) + CLng(w)
                            Else
                                v = CStr(v) & CStr(w)
                            End If
                        End While
                        Return v
                    End Function
        While i < t.Count
            Dim kw As String = t(i).ToUpperInvariant()
            i += 1
            Select Case kw
                Case ";"
                Case "DECLARE"
                    Do
                        vars(t(i)) = DBNull.Value : i += 1
                        While i < t.Count AndAlso Not inicio(i) AndAlso t(i) <> ","
                            i += 1
                        End While
                        If i < t.Count AndAlso t(i) = "," Then i += 1 Else Exit Do
                    Loop
                Case "SET", "SELECT"
                    Do
                        Dim nomeVar As String = t(i) : i += 2
                        vars(nomeVar) = expressao()
                        If i < t.Count AndAlso t(i) = "," Then i += 1 Else Exit Do
                    Loop
                Case "EXEC", "EXECUTE"
                    If t(i).StartsWith("@") AndAlso t(i + 1) = "=" Then i += 2
                    Dim proc As String = Sessao.NomeSimples(t(i)).ToLowerInvariant() : i += 1
                    Dim args As New List(Of KeyValuePair(Of String, Object)), destinos As New List(Of String)
                    While i < t.Count AndAlso Not inicio(i)
                        Dim nomeArg As String = ""
                        If t(i).StartsWith("@") AndAlso i + 1 < t.Count AndAlso t(i + 1) = "=" Then nomeArg = t(i) : i += 2
                        Dim primeiro As String = t(i)
                        args.Add(New KeyValuePair(Of String, Object)(nomeArg, expressao()))
                        Dim saida As Boolean = i < t.Count AndAlso t(i).ToUpperInvariant() = "OUTPUT"
                        If saida Then i += 1
                        destinos.Add(If(saida AndAlso primeiro.StartsWith("@"), primeiro, Nothing))
                        If i < t.Count AndAlso t(i) = "," Then i += 1 Else Exit While
                    End While
                    If Not ProcMsdb(c, proc, args) Then Throw New Exception("Could not find stored procedure '" & proc & "'.")
                    For k As Integer = 0 To args.Count - 1
                        If destinos(k) IsNot Nothing Then vars(destinos(k)) = args(k).Value
                    Next
                Case Else
                    Throw New Exception("Incorrect syntax near '" & t(i - 1) & "'.")
            End Select
        End While
    End Sub

    ' Runs the msdb jobs when their time comes (daily), on MariaDB's local socket as this program's user.
    Public Sub Agenda()
        Do
            Thread.Sleep(5000)
            Try
                ' The owner stored with each job is not used for the connection. SQL Server Agent
                ' runs a T-SQL step in the context of the job's owner.
                Dim cs As New MySqlConnectionStringBuilder With {.Server = MariaDBSocket, .ConnectionProtocol = MySqlConnectionProtocol.UnixSocket,
                                                                 .UserID = Environment.UserName, .Pooling = False, .SslMode = MySqlSslMode.None}
                Using c As New MySqlConnection(cs.ConnectionString)
                    c.Open()
                    Dim trabalhos As New List(Of String())
                    Using cmd As New MySqlCommand("SELECT job_id, command FROM msdb.sysjobs WHERE enabled = 1 AND command IS NOT NULL AND next_run <= NOW()", c)
                        Using rd = cmd.ExecuteReader()
                            While rd.Read()
                                trabalhos.Add(New String() {rd.GetValue(0).ToString(), rd.GetString(1)})
                            End While
                        End Using
                    End Using
                    For Each j As String() In trabalhos
                        Executar(c, "UPDATE msdb.sysjobs SET next_run = TIMESTAMP(CURDATE() + INTERVAL 1 DAY, TIME(next_run)) WHERE job_id = @0", j(0))
                        Try
                            Interpretar(c, j(1), New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase))
                            Console.WriteLine("SqlServer: trabalho " & j(0) & " feito")
                        Catch ex As Exception
                            Console.Error.WriteLine("SqlServer: trabalho " & j(0) & ": " & ex.Message)
                        End Try
                    Next
                End Using
            Catch ex As MySqlException
                ' MariaDB not up yet, or no msdb: nothing to run.
            End Try
        Loop
    End Sub
End Module
