' Stand-in for SQL Server (part): one client session. It answers the TDS requests and runs each
' statement on the session's own MariaDB connection (MySqlConnector).
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports MySqlConnector

' A parameter of an RPC request (sp_executesql or a procedure called by name).
Public Class Parametro
    Public Nome As String
    Public Saida As Boolean
    Public Tipo As TdsTipo
    Public Valor As Object

    Public Sub New(nome As String, valor As Object)
        Me.Nome = nome : Me.Valor = valor
    End Sub
End Class

Public Class Sessao
    Private Shared ReadOnly _sessoes As New List(Of Sessao)
    Private ReadOnly _socket As TcpClient
    Private _canal As Canal
    Private _w As Escritor
    Public Ligacao As MySqlConnection
    Private _transaccao As MySqlTransaction
    Private _descritor As Long
    Public Utilizador As String
    Public Password As String
    Private _bdLogin As String
    ' The database as the client knows it ("master", "msdb" or a MariaDB database).
    Public BaseDados As String
    ' The last DONE token is held back until it is known whether more tokens follow (MORE bit).
    Private _pendente As Boolean, _pToken, _pEstado, _pComando As Integer, _pLinhas As Long
    Private _emProc As Boolean
    Private _falhou As Boolean

    Public Sub New(socket As TcpClient)
        _socket = socket
        SyncLock _sessoes
            _sessoes.Add(Me)
        End SyncLock
    End Sub

    Public Shared Function Todas() As List(Of Sessao)
        SyncLock _sessoes
            Return New List(Of Sessao)(_sessoes)
        End SyncLock
    End Function

    ' Ends the session from another thread (ALTER DATABASE .. SET SINGLE_USER).
    Public Sub Cortar()
        Try
            _socket.Close()
        Catch
        End Try
    End Sub

    Public Sub Correr()
        Try
            _canal = New Canal(_socket.GetStream())
            _w = _canal.Saida
            Do
                Dim tipo As Byte, reiniciar As Boolean
                Dim msg As Byte() = _canal.Ler(tipo, reiniciar)
                If msg Is Nothing Then Exit Do
                If reiniciar AndAlso Ligacao IsNot Nothing Then Repor()
                Select Case tipo
                    Case &H12 : PreLogin()
                    Case &H10 : If Not Login(msg) Then Exit Do
                    Case &H1 : Lote(msg)
                    Case &H3 : Rpc(msg)
                    Case &HE : TransMgr(msg)
                End Select
            Loop
        Catch ex As Exception
            If Not (TypeOf ex Is IO.IOException OrElse TypeOf ex Is ObjectDisposedException) Then Console.Error.WriteLine(ex)
        Finally
            SyncLock _sessoes
                _sessoes.Remove(Me)
            End SyncLock
            Try
                If Ligacao IsNot Nothing Then Ligacao.Dispose()
            Catch
            End Try
            Cortar()
        End Try
    End Sub

    ' ---- Login ----

    Private Sub PreLogin()
        ' The reply is the same fixed byte string whatever the client's PRELOGIN carried, since
        ' the message is not read at all; SQL Server reads the client's options, such as
        ' encryption, and answers according to them.
        _w.Bytes(New Byte() {0, 0, &H1A, 0, 6, 1, 0, &H20, 0, 1, 2, 0, &H21, 0, 1, 3, 0, &H22, 0, 0, 4, 0, &H22, 0, 1, &HFF,
                             &HB, 0, &HC, &H38, 0, 0, 2, 0, 0})
        _canal.Enviar(True)
    End Sub

    Private Function Login(msg As Byte()) As Boolean
        Dim texto = Function(pos As Integer) Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, pos), BitConverter.ToUInt16(msg, pos + 2) * 2)
        _canal.TamanhoPacote = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(msg, 8)))
        ' SQL Server logins ignore case; MariaDB's user names do not.
        Utilizador = texto(40).ToLowerInvariant()
        Dim cifra As Integer = BitConverter.ToUInt16(msg, 44), n As Integer = BitConverter.ToUInt16(msg, 46) * 2
        Dim pw(n - 1) As Byte
        For i As Integer = 0 To n - 1
            Dim b As Integer = msg(cifra + i) Xor &HA5
            pw(i) = CByte(((b >> 4) Or (b << 4)) And 255)
        Next
        Password = Encoding.Unicode.GetString(pw)
        BaseDados = texto(68)
        If BaseDados = "" Then BaseDados = "master"
        _bdLogin = BaseDados
        Try
            Ligacao = NovaLigacao(Utilizador, Password, BaseDados)
        Catch ex As MySqlException
            If ex.Number = 1049 OrElse ex.Number = 1044 Then
                Erro(_w, 4060, 11, "Cannot open database """ & BaseDados & """ requested by the login. The login failed.")
            Else
                Erro(_w, 18456, 14, "Login failed for user '" & Utilizador & "'." & If(ex.Number = 1045, "", " " & ex.Message))
            End If
            Done(_w, &HFD, DoneErro, 0, 0)
            _canal.Enviar(True)
            Return False
        End Try
        EnvChangeTexto(_w, 1, BaseDados, "master")
        EnvChange(_w, 7, ColacaoServidor, New Byte() {})
        LoginAck(_w)
        EnvChangeTexto(_w, 4, _canal.TamanhoPacote.ToString(), _canal.TamanhoPacote.ToString())
        Done(_w, &HFD, 0, 0, 0)
        _canal.Enviar(True)
        Return True
    End Function

    ' Opens a MariaDB connection for a login; master has no default database, msdb is made on demand.
    Private Shared Function NovaLigacao(utilizador As String, password As String, bd As String) As MySqlConnection
        Dim cs As New MySqlConnectionStringBuilder With {
            .Server = MariaDBServidor, .Port = CUInt(MariaDBPorta), .UserID = utilizador, .Password = password,
            .AllowUserVariables = True, .SslMode = MySqlSslMode.None, .Pooling = False, .IgnoreCommandTransaction = True,
            .ConvertZeroDateTime = True, .DefaultCommandTimeout = 0, .AllowPublicKeyRetrieval = True}
        If Not EhSistema(bd) Then cs.Database = bd
        Dim c As New MySqlConnection(cs.ConnectionString)
        c.Open()
        If String.Equals(bd, "msdb", StringComparison.OrdinalIgnoreCase) Then
            Try
                Admin.CriarMsdb(c)
                c.ChangeDatabase("msdb")
            Catch
                c.Dispose()
                Throw
            End Try
        End If
        Return c
    End Function

    Private Shared Function EhSistema(bd As String) As Boolean
        Return String.Equals(bd, "master", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(bd, "msdb", StringComparison.OrdinalIgnoreCase)
    End Function

    ' RESETCONNECTION: a pooled connection is reused; roll back and go back to the login database.
    Private Sub Repor()
        Try
            If _transaccao IsNot Nothing Then _transaccao.Rollback()
        Catch
        End Try
        _transaccao = Nothing
        Try
            Ligacao.ResetConnectionAsync().GetAwaiter().GetResult()
            If Not String.Equals(BaseDados, _bdLogin, StringComparison.OrdinalIgnoreCase) AndAlso Not EhSistema(_bdLogin) Then Ligacao.ChangeDatabase(_bdLogin)
            BaseDados = _bdLogin
        Catch ex As Exception
            Console.Error.WriteLine("Repor: " & ex.Message)
        End Try
    End Sub

    ' ---- Token stream helpers ----

    Private Sub Antes()
        If _pendente Then Done(_w, _pToken, _pEstado Or DoneMais, _pComando, _pLinhas) : _pendente = False
    End Sub

    Public Sub Pendente(estado As Integer, comando As Integer, linhas As Long)
        Antes()
        _pendente = True : _pToken = If(_emProc, &HFF, &HFD) : _pEstado = estado : _pComando = comando : _pLinhas = linhas
    End Sub

    ' An error as SQL Server reports it: ERROR of class 16, and a DONE with the error bit.
    Public Sub ErroSql(numero As Integer, mensagem As String)
        Antes()
        ' The class is always 16 here, whereas SQL Server's class depends on the error; a
        ' duplicate key (2627), for one, comes with class 14.
        Erro(_w, numero, 16, mensagem)
        _falhou = True
        Pendente(DoneErro, 0, 0)
    End Sub

    Private Sub Falha(ex As Exception)
        Dim numero As Integer = 50000
        If TypeOf ex Is MySqlException Then
            numero = CType(ex, MySqlException).Number
            ' Where SQL Server has an obvious number of its own.
            Select Case numero
                Case 1062 : numero = 2627
                Case 1146 : numero = 208
                Case 1054 : numero = 207
                Case 1007 : numero = 1801
                Case 1008 : numero = 3701
                Case 1049 : numero = 911
                Case 1305 : numero = 2812
                Case 1451, 1452 : numero = 547
            End Select
        End If
        ErroSql(numero, ex.Message)
    End Sub

    Private Sub FimLote()
        If _pendente Then
            Done(_w, _pToken, _pEstado, _pComando, _pLinhas)
        Else
            Done(_w, &HFD, 0, 0, 0)
        End If
        _pendente = False
        _canal.Enviar(True)
    End Sub

    ' ---- Requests ----

    Private Sub Lote(msg As Byte())
        Dim inicio As Integer = BitConverter.ToInt32(msg, 0)
        _emProc = False : _falhou = False
        Try
            Executar(Encoding.Unicode.GetString(msg, inicio, msg.Length - inicio), Nothing)
        Catch ex As Exception
            Falha(ex)
        End Try
        FimLote()
    End Sub

    Private Sub Rpc(msg As Byte())
        Dim r As New Leitor(msg, BitConverter.ToInt32(msg, 0))
        Dim n As Integer = r.U16()
        ' Of the TDS well-known procedure IDs only 10 (sp_executesql) gets a name; any other, such
        ' as sp_prepare or sp_execute, becomes "?" and fails as an unknown procedure, where SQL
        ' Server would run it.
        Dim nome As String = If(n = &HFFFF, If(r.U16() = 10, "sp_executesql", "?"), r.Texto(n))
        r.U16()
        Dim pars As New List(Of Parametro)
        _emProc = True : _falhou = False
        Try
            ' Reading stops at the batch separator (0xFF, or 0x80 in older TDS), so only the first
            ' RPC of a multi-RPC request runs; SQL Server runs each one in turn.
            While Not r.Fim AndAlso r.Dados(r.Pos) <> &HFF AndAlso r.Dados(r.Pos) <> &H80
                Dim p As New Parametro(r.Texto(r.B()), Nothing)
                p.Saida = (r.B() And 1) <> 0
                p.Tipo = LerTipo(r)
                p.Valor = LerValor(r, p.Tipo)
                pars.Add(p)
            End While
            Dim simples As String = NomeSimples(nome).ToLowerInvariant()
            If simples = "sp_executesql" Then
                ' The parameter declaration string in pars(1) is skipped unread, so the declared
                ' types are neither checked nor applied as SQL Server does them.
                Executar(CStr(pars(0).Valor), pars.Skip(2))
            ElseIf simples = "sp_password" Then
                Admin.SpPassword(Me, pars)
            ElseIf Admin.ProcMsdb(Ligacao, simples, pars.Select(Function(p) New KeyValuePair(Of String, Object)(p.Nome, p.Valor)).ToList()) Then
            Else
                Procedimento(nome, pars)
            End If
        Catch ex As Exception
            Falha(ex)
        End Try
        ' The statement tokens, then the return status, OUTPUT values and the DONEPROC.
        Antes()
        ' The return status is always 0, whereas SQL Server sends the procedure's RETURN value
        ' here.
        ReturnStatus(_w, 0)
        If Not _falhou Then
            For i As Integer = 0 To pars.Count - 1
                If pars(i).Saida Then ReturnValue(_w, i, pars(i).Nome, TipoDeSaida(pars(i).Tipo), pars(i).Valor)
            Next
        End If
        Done(_w, &HFE, If(_falhou, DoneErro, 0), &HE0, 0)
        _canal.Enviar(True)
    End Sub

    Private Sub TransMgr(msg As Byte())
        Dim r As New Leitor(msg, BitConverter.ToInt32(msg, 0))
        Dim pedido As Integer = r.U16()
        _emProc = False : _falhou = False
        Try
            Dim antigo As Byte() = BitConverter.GetBytes(_descritor)
            ' Only begin (5), commit (7) and rollback (8) are handled; a save point (9), promotion
            ' or DTC request ends with a plain DONE and no effect, unlike SQL Server.
            Select Case pedido
                Case 5
                    ' In TDS, level 0 means "keep the current level", but here it gives READ
                    ' COMMITTED; level 5 (snapshot) falls back to REPEATABLE READ.
                    Dim niveis As IsolationLevel() = {IsolationLevel.ReadCommitted, IsolationLevel.ReadUncommitted, IsolationLevel.ReadCommitted,
                                                      IsolationLevel.RepeatableRead, IsolationLevel.Serializable, IsolationLevel.RepeatableRead}
                    Dim iso As Integer = r.B()
                    _transaccao = Ligacao.BeginTransaction(niveis(If(iso < niveis.Length, iso, 0)))
                    _descritor += 1
                    EnvChange(_w, 8, BitConverter.GetBytes(_descritor), New Byte() {})
                Case 7, 8
                    If _transaccao IsNot Nothing Then
                        Dim t As MySqlTransaction = _transaccao
                        _transaccao = Nothing
                        If pedido = 7 Then t.Commit() Else t.Rollback()
                    End If
                    EnvChange(_w, If(pedido = 7, 9, 10), New Byte() {}, antigo)
            End Select
        Catch ex As Exception
            Falha(ex)
        End Try
        FimLote()
    End Sub

    Public Shared Function NomeSimples(nome As String) As String
        Dim partes As String() = nome.Split("."c)
        Return partes(partes.Length - 1).Trim().Trim("["c, "]"c)
    End Function

    ' ---- Running statements ----

    ' One batch (or sp_executesql statement): SqlClient's own SET prefixes are taken off, then the
    ' translator's statements run in order.
    Private Sub Executar(texto As String, pars As IEnumerable(Of Parametro))
        Dim semLinhas As Boolean = False, navegacao As Boolean = False
        Dim m As Match = Regex.Match(texto, "^\s*(SET\s+(FMTONLY|NO_BROWSETABLE)\s+(ON|OFF)\s*;\s*)+", RegexOptions.IgnoreCase)
        If m.Success Then
            For Each s As Match In Regex.Matches(m.Value, "(FMTONLY|NO_BROWSETABLE)\s+(ON|OFF)", RegexOptions.IgnoreCase)
                Dim ligado As Boolean = s.Groups(2).Value.ToUpperInvariant() = "ON"
                If s.Groups(1).Value.ToUpperInvariant() = "FMTONLY" Then semLinhas = ligado Else navegacao = ligado
            Next
            texto = texto.Substring(m.Length)
            texto = Regex.Replace(texto, "(\s*SET\s+(FMTONLY|NO_BROWSETABLE)\s+(ON|OFF)\s*;?)+\s*$", "", RegexOptions.IgnoreCase)
        End If
        If Admin.Comando(Me, texto, pars) Then Return
        For Each st As String In Traducao.Converter(texto, Ligacao)
            If String.IsNullOrWhiteSpace(st) Then Continue For
            If semLinhas Then
                ' FMTONLY ON: metadata only, so a SELECT runs with LIMIT 0 and anything else not at all.
                If Not Regex.IsMatch(st, "^\s*\(?\s*SELECT\b", RegexOptions.IgnoreCase) Then Continue For
                Dim limite As Match = Regex.Match(st, "\bLIMIT\s+\d+(\s*(,|OFFSET)\s*\d+)?\s*;?\s*$", RegexOptions.IgnoreCase)
                st = If(limite.Success, st.Substring(0, limite.Index), st.TrimEnd().TrimEnd(";"c) & vbLf) & "LIMIT 0"
            End If
            Correr(st, pars, navegacao)
        Next
    End Sub

    ' Runs one MariaDB statement and streams its result sets and row count.
    Public Sub Correr(st As String, pars As IEnumerable(Of Parametro), navegacao As Boolean)
        Using cmd As New MySqlCommand(st, Ligacao, _transaccao)
            cmd.CommandTimeout = 0
            If pars IsNot Nothing Then
                For Each p As Parametro In pars
                    cmd.Parameters.AddWithValue(p.Nome.Trim(), p.Valor)
                Next
            End If
            Using rd As MySqlDataReader = cmd.ExecuteReader()
                Do
                    If rd.FieldCount > 0 Then Resultado(rd, navegacao)
                Loop While rd.NextResult()
                Dim n As Integer = rd.RecordsAffected
                If n >= 0 Then
                    Dim verbo As String = Regex.Match(st, "^\s*(\w+)").Groups(1).Value.ToUpperInvariant()
                    Pendente(DoneContagem, If(verbo = "INSERT", CmdInsert, If(verbo = "DELETE", CmdDelete, CmdUpdate)), n)
                End If
            End Using
        End Using
    End Sub

    Private Sub Resultado(rd As MySqlDataReader, navegacao As Boolean)
        Dim cols = rd.GetColumnSchema()
        Dim n As Integer = rd.FieldCount
        Dim tipos(n - 1) As TdsTipo
        Dim tabelas As New List(Of String)
        For i As Integer = 0 To n - 1
            tipos(i) = TipoDaColuna(rd.GetFieldType(i), If(cols(i).ColumnSize, 0), If(cols(i).NumericPrecision, 0), If(cols(i).NumericScale, 0))
            Dim t As String = cols(i).BaseTableName
            If Not String.IsNullOrEmpty(t) AndAlso Not tabelas.Contains(t, StringComparer.OrdinalIgnoreCase) Then tabelas.Add(t)
        Next
        Antes()
        _w.B(&H81) : _w.U16(n)
        For i As Integer = 0 To n - 1
            ' NOT NULL columns go as such (FillSchema makes the key a primary key only then), in the
            ' fixed wire form where the type has one; all others are nullable (tds.md pitfall 1).
            Dim flags As Integer = 1
            If cols(i).AllowDBNull.HasValue AndAlso Not cols(i).AllowDBNull.Value Then
                flags = 0
                tipos(i).Fixo = CodigoFixo(tipos(i)) <> 0
            End If
            If Not String.IsNullOrEmpty(cols(i).BaseTableName) Then flags = flags Or 8
            If cols(i).IsAutoIncrement.GetValueOrDefault() Then flags = flags Or &H10
            _w.I32(0) : _w.U16(flags) : EscreverTipo(_w, tipos(i)) : _w.BVarchar(cols(i).ColumnName)
        Next
        If navegacao Then
            ' Browse mode: base tables (TABNAME) and, per column, its table, key flag and base name (COLINFO).
            Dim c As New Escritor
            For Each t As String In tabelas
                c.B(1) : c.USVarchar(t)
            Next
            _w.ComTamanho(&HA4, c)
            c = New Escritor
            For i As Integer = 0 To n - 1
                Dim t As String = cols(i).BaseTableName
                Dim num As Integer = If(String.IsNullOrEmpty(t), 0, tabelas.FindIndex(Function(x) String.Equals(x, t, StringComparison.OrdinalIgnoreCase)) + 1)
                Dim baseNome As String = If(cols(i).BaseColumnName, "")
                Dim estado As Integer = If(num = 0, 4, 0) Or If(cols(i).IsKey.GetValueOrDefault() AndAlso num > 0, 8, 0)
                Dim outroNome As Boolean = num > 0 AndAlso baseNome <> "" AndAlso baseNome <> cols(i).ColumnName
                c.B(i + 1) : c.B(num) : c.B(estado Or If(outroNome, &H20, 0))
                If outroNome Then c.BVarchar(baseNome)
            Next
            _w.ComTamanho(&HA5, c)
        End If
        Dim linhas As Long = 0
        Dim valores(n - 1) As Object
        While rd.Read()
            rd.GetValues(valores)
            _w.B(&HD1)
            For i As Integer = 0 To n - 1
                EscreverValor(_w, tipos(i), valores(i))
            Next
            linhas += 1
            If _w.Buf.Length > _canal.TamanhoPacote Then _canal.Enviar(False)
        End While
        Pendente(DoneContagem, CmdSelect, linhas)
    End Sub

    ' A procedure called by name: MariaDB's procedure of the same name, parameters p_<name>
    ' (IN, or INOUT for OUTPUT ones), found in information_schema.
    Private Sub Procedimento(nome As String, pars As List(Of Parametro))
        Dim simples As String = NomeSimples(nome)
        Dim lista As New List(Of String())
        Dim existe As Boolean = False
        Using cmd As New MySqlCommand("SELECT p.PARAMETER_NAME, p.PARAMETER_MODE FROM information_schema.ROUTINES r " &
                                      "LEFT JOIN information_schema.PARAMETERS p ON p.SPECIFIC_SCHEMA = r.ROUTINE_SCHEMA AND p.SPECIFIC_NAME = r.ROUTINE_NAME " &
                                      "AND p.ROUTINE_TYPE = 'PROCEDURE' AND p.ORDINAL_POSITION > 0 " &
                                      "WHERE r.ROUTINE_SCHEMA = DATABASE() AND r.ROUTINE_NAME = @n AND r.ROUTINE_TYPE = 'PROCEDURE' ORDER BY p.ORDINAL_POSITION", Ligacao, _transaccao)
            cmd.Parameters.AddWithValue("@n", simples)
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    existe = True
                    If Not rd.IsDBNull(0) Then lista.Add(New String() {rd.GetString(0), rd.GetString(1)})
                End While
            End Using
        End Using
        If Not existe Then ErroSql(2812, "Could not find stored procedure '" & nome & "'.") : Return
        Dim args As New List(Of String), atribuicoes As New List(Of String)
        Dim valores As New List(Of Parametro)
        Dim saidas As New List(Of KeyValuePair(Of Parametro, String))
        For i As Integer = 0 To lista.Count - 1
            Dim pn As String = lista(i)(0)
            ' Parameters are matched by name only, so one sent by position with no name gets NULL,
            ' and a name the procedure lacks is dropped silently; SQL Server binds by position and
            ' rejects an unknown name.
            Dim rp As Parametro = pars.FirstOrDefault(Function(x) String.Equals("p_" & x.Nome.Trim().TrimStart("@"c), pn, StringComparison.OrdinalIgnoreCase))
            Dim a As String = "@__a" & i
            valores.Add(New Parametro(a, If(rp Is Nothing, DBNull.Value, rp.Valor)))
            If lista(i)(1) = "IN" Then
                args.Add(a)
            Else
                Dim v As String = "@__o" & i
                atribuicoes.Add(v & " = " & a)
                args.Add(v)
                If rp IsNot Nothing Then saidas.Add(New KeyValuePair(Of Parametro, String)(rp, v))
            End If
        Next
        Dim texto As String = If(atribuicoes.Count > 0, "SET " & String.Join(", ", atribuicoes) & "; ", "") &
                              "CALL `" & simples.Replace("`", "``") & "`(" & String.Join(", ", args) & ")"
        Correr(texto, valores, False)
        If saidas.Count = 0 Then Return
        Using cmd As New MySqlCommand("SELECT " & String.Join(", ", saidas.Select(Function(s) s.Value)), Ligacao, _transaccao)
            Using rd = cmd.ExecuteReader()
                rd.Read()
                For i As Integer = 0 To saidas.Count - 1
                    saidas(i).Key.Valor = rd.GetValue(i)
                Next
            End Using
        End Using
    End Sub
End Class
