' Stand-in for SQL Server (part): the rewrites inside expressions (functions, TOP, variables,
' date arithmetic, string concatenation, the rows of a trigger), the types, and what the
' translation reads from MariaDB's information_schema.
Imports MySqlConnector

Friend Module TraducaoExpr

    ' Words that end an operand of "+" (everything else that is a word is a column or a function).
    Private ReadOnly Fronteiras As String() = {"SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "AS", "ON", "THEN", "ELSE", "WHEN",
        "END", "IS", "NULL", "LIKE", "IN", "BETWEEN", "ORDER", "GROUP", "BY", "HAVING", "SET", "VALUES", "INTO", "JOIN", "INNER",
        "OUTER", "CROSS", "UNION", "ALL", "DISTINCT", "TOP", "EXISTS", "RETURN", "IF", "WHILE", "BEGIN", "PRINT", "INSERT",
        "UPDATE", "DELETE", "DECLARE", "ASC", "DESC", "ESCAPE", "COLLATE", "EXEC", "EXECUTE", "OUTPUT", "CASE", "LEFT", "RIGHT", "FULL"}

    Private ReadOnly FuncoesTexto As String() = {"CONCAT", "LEFT", "RIGHT", "SUBSTRING", "UPPER", "LOWER", "LTRIM", "RTRIM",
        "REPLACE", "STR", "SPACE", "REPLICATE", "CHAR", "NCHAR", "REVERSE", "QUOTENAME", "DATENAME"}

    ' ---- string concatenation: a + b where one side is text -> CONCAT(a, b) ----

    Friend Function Concatenar(ByVal nos As List(Of No), ByVal ctx As Contexto) As List(Of No)
        Dim r As New List(Of No)
        For Each n As No In nos
            r.Add(If(n.Tipo = "g", Grupo(Concatenar(n.Filhos, ctx), n.Esp), n))
        Next
        If Not r.Exists(Function(x) Sinal(x, "+")) Then Return r
        Dim saida As New List(Of No), ops As New List(Of List(Of No)), cur As New List(Of No)
        Dim i As Integer = 0
        While i < r.Count
            Dim n As No = r(i)
            If Sinal(n, "+") Then
                ops.Add(cur) : cur = New List(Of No)
            ElseIf Palavra(n, "CASE") AndAlso cur.Count = 0 Then
                Dim fim As Integer = FimCase(r, i)
                cur.AddRange(r.GetRange(i, fim - i + 1)) : i = fim
            ElseIf Operando(r, i) Then
                cur.Add(n)
            Else
                Fechar(ops, cur, saida, ctx) : saida.Add(n)
            End If
            i += 1
        End While
        Fechar(ops, cur, saida, ctx)
        Return saida
    End Function

    Private Function FimCase(ByVal r As List(Of No), ByVal i As Integer) As Integer
        Dim nivel As Integer = 0
        For k As Integer = i To r.Count - 1
            If Palavra(r(k), "CASE") Then nivel += 1
            If Palavra(r(k), "END") Then nivel -= 1 : If nivel = 0 Then Return k
        Next
        Return r.Count - 1
    End Function

    Private Function Operando(ByVal r As List(Of No), ByVal i As Integer) As Boolean
        Dim n As No = r(i)
        Select Case n.Tipo
            Case "v", "s", "n", "q", "g" : Return True
            Case "p" : Return n.Texto = "." OrElse n.Texto = "*" OrElse n.Texto = "/" OrElse n.Texto = "%"
            Case "w" : Return Not Palavra(n, Fronteiras) OrElse (Palavra(n, "LEFT", "RIGHT") AndAlso Ve(r, i + 1)?.Tipo = "g")
        End Select
        Return False
    End Function

    Private Sub Fechar(ByVal ops As List(Of List(Of No)), ByRef cur As List(Of No), ByVal saida As List(Of No), ByVal ctx As Contexto)
        ops.Add(cur)
        If ops.Count > 1 AndAlso ops.TrueForAll(Function(o) o.Count > 0) AndAlso
           (ops.Exists(Function(o) o.Count = 1 AndAlso o(0).Tipo = "s") OrElse ops.Exists(Function(o) ETexto(o, ctx))) Then
            Dim filhos As New List(Of No)
            For k As Integer = 0 To ops.Count - 1
                If k > 0 Then filhos.Add(New No("p", ",", False))
                filhos.AddRange(ops(k))
            Next
            saida.Add(New No("w", "CONCAT", ops(0)(0).Esp)) : saida.Add(Grupo(filhos, False))
            filhos(0) = New No(filhos(0).Tipo, filhos(0).Texto, False) With {.Filhos = filhos(0).Filhos}
        Else
            For k As Integer = 0 To ops.Count - 1
                If k > 0 Then saida.Add(New No("p", "+", True))
                saida.AddRange(ops(k))
            Next
        End If
        ops.Clear() : cur = New List(Of No)
    End Sub

    ' Is this operand text? A string, a text variable or column, or a function that gives text.
    Private Function ETexto(ByVal o As List(Of No), ByVal ctx As Contexto) As Boolean
        Dim n As No = o(0)
        If o.Count = 1 Then
            Select Case n.Tipo
                Case "s" : Return True
                Case "g" : Return n.Filhos.Count > 0 AndAlso (Palavra(n.Filhos(0), "CONCAT") OrElse ETexto(n.Filhos, ctx))
                Case "v" : Return ctx.Tipos.ContainsKey(n.Texto) AndAlso TipoTexto(ctx.Tipos(n.Texto))
                Case "w", "q" : Return Esquema.TipoColuna(ctx, Nothing, n.Texto) = "s"
            End Select
            Return False
        End If
        If o.Count = 3 AndAlso Sinal(o(1), ".") AndAlso o(2).Tipo <> "g" Then Return Esquema.TipoColuna(ctx, o(0).Texto, o(2).Texto) = "s"
        If o.Count = 2 AndAlso n.Tipo = "w" AndAlso o(1).Tipo = "g" Then
            If Palavra(n, FuncoesTexto) Then Return True
            Dim a As List(Of List(Of No)) = Dividir(o(1).Filhos, ",")
            If a.Count = 0 Then Return False
            If Palavra(n, "ISNULL", "COALESCE", "IFNULL", "NULLIF") Then Return ETexto(a(0), ctx)
            If Palavra(n, "CONVERT") Then Return TipoTexto(a(0)(0).Texto)
            If Palavra(n, "CAST") Then
                Dim k As Integer = o(1).Filhos.FindLastIndex(Function(x) Palavra(x, "AS"))
                Return k >= 0 AndAlso k + 1 < o(1).Filhos.Count AndAlso TipoTexto(o(1).Filhos(k + 1).Texto)
            End If
        End If
        If Palavra(n, "CASE") Then
            For k As Integer = 1 To o.Count - 1
                If Palavra(o(k - 1), "THEN", "ELSE") AndAlso o(k).Tipo = "s" Then Return True
            Next
        End If
        Return False
    End Function

    Friend Function TipoTexto(ByVal t As String) As Boolean
        Return Array.IndexOf({"char", "varchar", "nchar", "nvarchar", "text", "ntext", "sysname", "uniqueidentifier"}, t.ToLowerInvariant()) >= 0
    End Function

    Private Function TipoData(ByVal t As String) As Boolean
        Return Array.IndexOf({"datetime", "smalldatetime", "date", "datetime2"}, t.ToLowerInvariant()) >= 0
    End Function

    ' ---- the rest of an expression ----

    Friend Function Expr(ByVal nos As List(Of No), ByVal ctx As Contexto) As List(Of No)
        Dim r As New List(Of No)
        Dim limite As String = Nothing
        Dim i As Integer = 0
        While i < nos.Count
            Dim n As No = nos(i), a As No = Ve(nos, i + 1)
            If (n.Tipo = "w" OrElse n.Tipo = "q") AndAlso String.Equals(n.Texto, "dbo", StringComparison.OrdinalIgnoreCase) AndAlso Sinal(a, ".") AndAlso i + 2 < nos.Count Then
                nos(i + 2).Esp = n.Esp : i += 2 : Continue While
            End If
            ' date + n, date - n (T-SQL counts days) -> date + INTERVAL n DAY
            Dim k As Integer = If(a?.Tipo = "g", 2, 1)
            Dim op As No = Ve(nos, i + k), num As No = Ve(nos, i + k + 1)
            If (Sinal(op, "+") OrElse Sinal(op, "-")) AndAlso num IsNot Nothing AndAlso (num.Tipo = "n" OrElse (num.Tipo = "v" AndAlso Not VarData(num, ctx))) AndAlso
               EData(nos, i, k, ctx) Then
                r.AddRange(Expr(nos.GetRange(i, k), ctx))
                r.Add(Pronto(op.Texto & " INTERVAL " & Sql(Expr(New List(Of No) From {num}, ctx)) & " DAY", True))
                i += k + 2 : Continue While
            End If
            Select Case n.Tipo
                Case "g" : r.Add(Grupo(Expr(n.Filhos, ctx), n.Esp))
                Case "v" : r.Add(Pronto(Variavel(n.Texto, ctx), n.Esp))
                Case "w"
                    If Palavra(n, "SELECT") Then
                        r.Add(n) : i += 1
                        If Palavra(Ve(nos, i), "DISTINCT") Then r.Add(nos(i)) : i += 1
                        If Palavra(Ve(nos, i), "TOP") AndAlso i + 1 < nos.Count Then
                            Dim t As No = nos(i + 1)
                            Dim v As String = Sql(Expr(If(t.Tipo = "g", t.Filhos, New List(Of No) From {t}), ctx))
                            i += 2
                            ' With TOP n PERCENT, limite stays unset, so no LIMIT is added and
                            ' every row comes back; SQL Server returns only that percentage of the
                            ' rows.
                            If Palavra(Ve(nos, i), "PERCENT") Then i += 1 Else limite = v
                            ' WITH TIES is dropped, so the LIMIT cuts rows that tie with the last
                            ' one; SQL Server returns those extra tied rows.
                            If Palavra(Ve(nos, i), "WITH") AndAlso Palavra(Ve(nos, i + 1), "TIES") Then i += 2
                        End If
                        Continue While
                    End If
                    If Palavra(n, "LIKE") AndAlso a?.Tipo = "s" AndAlso a.Texto.Contains("[") Then
                        r.Add(New No("w", "REGEXP", n.Esp)) : r.Add(New No("s", Regex(a.Texto), True)) : i += 2 : Continue While
                    End If
                    If a?.Tipo = "g" Then
                        Dim f As String = Funcao(n.Texto, a, ctx)
                        If f IsNot Nothing Then r.Add(Pronto(f, n.Esp)) : i += 2 : Continue While
                    End If
                    If ctx.Modo = 3 AndAlso Palavra(n, "inserted", "deleted") AndAlso Not Sinal(a, ".") AndAlso
                       (Palavra(Ve(nos, i - 1), "FROM", "JOIN") OrElse Sinal(Ve(nos, i - 1), ",")) Then
                        Dim temAlias As Boolean = Palavra(a, "AS") OrElse (a IsNot Nothing AndAlso (a.Tipo = "w" OrElse a.Tipo = "q") AndAlso
                            Not Palavra(a, "ON", "WHERE", "INNER", "LEFT", "RIGHT", "JOIN", "CROSS", "FULL", "OUTER", "GROUP", "ORDER", "HAVING", "UNION", "SET", "WITH"))
                        r.Add(Pronto(LinhaTrigger(n.Texto, ctx) & If(temAlias, "", " AS " & n.Texto.ToLowerInvariant()), n.Esp))
                    ElseIf n.Texto.StartsWith("#") Then
                        r.Add(New No("w", "tmp_" & n.Texto.TrimStart("#"c), n.Esp))
                    Else
                        r.Add(n)
                    End If
                Case Else : r.Add(n)
            End Select
            i += 1
        End While
        If limite IsNot Nothing Then r.Add(Pronto("LIMIT " & limite, True))
        Return r
    End Function

    ' A LIKE pattern with [..] classes as a regular expression ('%[^0-9]%' -> '^.*[^0-9].*$').
    Private Function Regex(ByVal lit As String) As String
        Dim sb As New System.Text.StringBuilder("'^")
        Dim classe As Boolean = False
        For Each c As Char In lit.Substring(1, lit.Length - 2).Replace("''", "'")
            If classe Then
                sb.Append(c) : classe = c <> "]"c
            ElseIf c = "["c Then
                sb.Append(c) : classe = True
            ElseIf c = "%"c Then
                sb.Append(".*")
            ElseIf c = "_"c Then
                sb.Append("."c)
            ElseIf ".^$*+?(){}|\".IndexOf(c) >= 0 Then
                sb.Append("[").Append(c).Append("]")
            Else
                sb.Append(If(c = "'"c, "''", c.ToString()))
            End If
        Next
        Return sb.Append("$'").ToString()
    End Function

    Private Function VarData(ByVal n As No, ByVal ctx As Contexto) As Boolean
        Return ctx.Tipos.ContainsKey(n.Texto) AndAlso TipoData(ctx.Tipos(n.Texto))
    End Function

    ' Is nos(i) (k nodes) a date: GETDATE(), DATEADD(..), CAST(.. AS DATETIME), MAX/MIN of a date
    ' column, a date variable, or a date column (its type read from the database)?
    Private Function EData(ByVal nos As List(Of No), ByVal i As Integer, ByVal k As Integer, ByVal ctx As Contexto) As Boolean
        Dim n As No = nos(i)
        If k = 2 AndAlso n.Tipo = "w" Then
            If Palavra(n, "GETDATE", "GETUTCDATE", "SYSDATETIME", "DATEADD") Then Return True
            Dim f As List(Of No) = nos(i + 1).Filhos
            If Palavra(n, "CAST") Then Return f.Count > 0 AndAlso TipoData(f(f.Count - 1).Texto)
            If Palavra(n, "CONVERT") Then Return f.Count > 0 AndAlso TipoData(f(0).Texto)
            If Palavra(n, "MAX", "MIN") Then
                If f.Count = 1 Then Return Esquema.TipoColuna(ctx, Nothing, f(0).Texto) = "d"
                If f.Count = 3 AndAlso Sinal(f(1), ".") Then Return Esquema.TipoColuna(ctx, f(0).Texto, f(2).Texto) = "d"
            End If
            Return False
        End If
        If k <> 1 Then Return False
        If n.Tipo = "v" Then Return VarData(n, ctx)
        If n.Tipo <> "w" AndAlso n.Tipo <> "q" Then Return False
        Return Esquema.TipoColuna(ctx, If(Sinal(Ve(nos, i - 1), "."), Ve(nos, i - 2)?.Texto, Nothing), n.Texto) = "d"
    End Function

    ' @x -> p_x / v_x in a body; a batch keeps @x (a user variable, or a parameter that MySqlConnector binds).
    Friend Function Variavel(ByVal v As String, ByVal ctx As Contexto) As String
        Select Case v.ToUpperInvariant()
            Case "@@IDENTITY" : Return "LAST_INSERT_ID()"
            Case "@@ROWCOUNT" : Return "ROW_COUNT()"
            ' @@ERROR and @@TRANCOUNT become the fixed value 0 here, whereas SQL Server gives the
            ' error number of the last statement and the count of open transactions.
            Case "@@ERROR", "@@TRANCOUNT" : Return "0"
            Case "@@VERSION" : Return "VERSION()"
            Case "@@SPID" : Return "CONNECTION_ID()"
        End Select
        Dim m As String = Nothing
        If ctx.Vars.TryGetValue(v, m) Then Return m
        Return v
    End Function

    ' The trigger's current row as the table "inserted" or "deleted": NEW/OLD for each column, or no
    ' row where the event has none.
    Private Function LinhaTrigger(ByVal nome As String, ByVal ctx As Contexto) As String
        Dim vazio As Boolean = If(Palavra(New No("w", nome, False), "inserted"), ctx.Evento = "DELETE", ctx.Evento = "INSERT")
        Dim pre As String = If(Palavra(New No("w", nome, False), "inserted"), "NEW.", "OLD.")
        Dim cols As New List(Of String)
        For Each c As String In ctx.Colunas
            cols.Add(If(vazio, "NULL", pre & "`" & c & "`") & " AS `" & c & "`")
        Next
        Return "(SELECT " & String.Join(", ", cols) & If(vazio, " FROM DUAL WHERE 1 = 0", "") & ")"
    End Function

    ' A T-SQL function call (name + its group) in MariaDB's words, or Nothing when it is the same.
    Private Function Funcao(ByVal nome As String, ByVal g As No, ByVal ctx As Contexto) As String
        Dim a As List(Of List(Of No)) = Dividir(g.Filhos, ",")
        Dim t As Func(Of Integer, String) = Function(k) Sql(Expr(a(k), ctx))
        Dim todos As Func(Of String) = Function() Sql(Expr(g.Filhos, ctx))
        Select Case nome.ToUpperInvariant()
            Case "ISNULL" : Return "IFNULL(" & todos() & ")"
            Case "GETDATE", "SYSDATETIME" : Return "NOW(3)"
            Case "GETUTCDATE" : Return "UTC_TIMESTAMP(3)"
            Case "NEWID" : Return "UUID()"
            ' The argument of IDENT_CURRENT is ignored, and both names give this connection's last
            ' insert id; SQL Server's IDENT_CURRENT returns the last identity made for the named
            ' table in any session.
            Case "SCOPE_IDENTITY", "IDENT_CURRENT" : Return "LAST_INSERT_ID()"
            Case "DB_NAME" : Return "DATABASE()"
            Case "SUSER_SNAME", "USER_NAME", "SUSER_NAME" : Return "CURRENT_USER()"
            Case "LEN" : Return "CHAR_LENGTH(RTRIM(" & todos() & "))"
            Case "DATALENGTH" : Return "LENGTH(" & todos() & ")"
            Case "CHARINDEX" : Return "LOCATE(" & todos() & ")"
            Case "REPLICATE" : Return "REPEAT(" & todos() & ")"
            Case "IIF" : Return "IF(" & todos() & ")"
            Case "STR" : Return "CAST(" & t(0) & " AS CHAR)"
            ' Only optionally signed plain decimals with surrounding spaces count as numeric here;
            ' SQL Server's ISNUMERIC also returns 1 for forms such as exponent notation ('1e5') or
            ' currency symbols.
            Case "ISNUMERIC" : Return "IFNULL(" & t(0) & " REGEXP '^ *[-+]?([0-9]+[.]?[0-9]*|[.][0-9]+) *$', 0)"
            Case "DATEADD" : Return "DATE_ADD(" & t(2) & ", INTERVAL (" & t(1) & ") " & Unidade(a(0)) & ")"
            Case "DATEDIFF"
                Select Case Unidade(a(0))
                    Case "DAY" : Return "DATEDIFF(" & t(2) & ", " & t(1) & ")"
                    Case "MONTH" : Return "PERIOD_DIFF(EXTRACT(YEAR_MONTH FROM " & t(2) & "), EXTRACT(YEAR_MONTH FROM " & t(1) & "))"
                    Case "YEAR" : Return "(YEAR(" & t(2) & ") - YEAR(" & t(1) & "))"
                End Select
                ' TIMESTAMPDIFF counts whole elapsed units, whereas SQL Server's DATEDIFF counts
                ' unit boundaries crossed: from 10:59 to 11:00 in HOUR gives 0 here and 1 in SQL
                ' Server. DAY, MONTH and YEAR are handled above with forms that count boundaries.
                Return "TIMESTAMPDIFF(" & Unidade(a(0)) & ", " & t(1) & ", " & t(2) & ")"
            Case "DATEPART"
                Select Case a(0)(0).Texto.ToLowerInvariant()
                    Case "weekday", "dw" : Return "DAYOFWEEK(" & t(1) & ")"
                    Case "dayofyear", "dy", "y" : Return "DAYOFYEAR(" & t(1) & ")"
                End Select
                Return "EXTRACT(" & Unidade(a(0)) & " FROM " & t(1) & ")"
            Case "CAST"
                Dim f As List(Of No) = g.Filhos
                Dim k As Integer = f.FindLastIndex(Function(x) Palavra(x, "AS"))
                If k < 0 Then Return Nothing
                Dim e As List(Of No) = f.GetRange(0, k)
                ' CAST(FLOOR(CAST(d AS FLOAT)) AS DATETIME): the date part of d
                If TipoData(Ve(f, k + 1).Texto) AndAlso e.Count = 2 AndAlso Palavra(e(0), "FLOOR") AndAlso e(1).Tipo = "g" AndAlso
                   e(1).Filhos.Count = 2 AndAlso Palavra(e(1).Filhos(0), "CAST") AndAlso e(1).Filhos(1).Tipo = "g" Then
                    Dim d As List(Of No) = e(1).Filhos(1).Filhos
                    Dim kd As Integer = d.FindLastIndex(Function(x) Palavra(x, "AS"))
                    If kd > 0 AndAlso Palavra(Ve(d, kd + 1), "FLOAT", "REAL") Then
                        Return "CAST(DATE(" & Sql(Expr(d.GetRange(0, kd), ctx)) & ") AS DATETIME)"
                    End If
                End If
                Return "CAST(" & Sql(Expr(e, ctx)) & " AS " & TipoCast(f, k + 1) & ")"
            Case "CONVERT"
                If a.Count < 2 Then Return Nothing
                If a.Count > 2 AndAlso TipoTexto(a(0)(0).Texto) Then
                    Dim formato As String = Nothing
                    Select Case a(2)(0).Texto
                        Case "103" : formato = "%d/%m/%Y"
                        Case "104" : formato = "%d.%m.%Y"
                        Case "105" : formato = "%d-%m-%Y"
                        Case "108" : formato = "%H:%i:%s"
                        Case "112" : formato = "%Y%m%d"
                        Case "23" : formato = "%Y-%m-%d"
                        Case "120", "20" : formato = "%Y-%m-%d %H:%i:%s"
                    End Select
                    If formato IsNot Nothing Then Return "DATE_FORMAT(" & t(1) & ", '" & formato & "')"
                End If
                ' A style number that is not in the list above is ignored, and the value is cast
                ' with MariaDB's default format; SQL Server formats it by that style.
                Return "CAST(" & t(1) & " AS " & TipoCast(a(0), 0) & ")"
            Case "UPDATE"
                ' IF UPDATE(col) in a trigger: did the statement change the column?
                If ctx.Modo <> 3 Then Return Nothing
                If ctx.Evento = "INSERT" Then Return "TRUE"
                If ctx.Evento = "DELETE" Then Return "FALSE"
                ' In an UPDATE trigger this is true only when the value changed, and NULL to NULL
                ' counts as unchanged through <=>. SQL Server's UPDATE(col) is true whenever the
                ' statement assigned the column, even to the same value.
                Return "NOT (NEW." & Sql(g.Filhos) & " <=> OLD." & Sql(g.Filhos) & ")"
        End Select
        Return Nothing
    End Function

    Private Function Unidade(ByVal p As List(Of No)) As String
        Select Case p(0).Texto.ToLowerInvariant().Trim("'"c)
            Case "day", "dd", "d", "dayofyear", "dy", "y", "weekday", "dw", "w" : Return "DAY"
            Case "month", "mm", "m" : Return "MONTH"
            Case "year", "yy", "yyyy" : Return "YEAR"
            Case "hour", "hh" : Return "HOUR"
            Case "minute", "mi", "n" : Return "MINUTE"
            Case "second", "ss", "s" : Return "SECOND"
            Case "week", "wk", "ww" : Return "WEEK"
            Case "quarter", "qq", "q" : Return "QUARTER"
        End Select
        Throw New NaoSuportado("unidade de data " & p(0).Texto)
    End Function

    ' ---- types ----

    ' A T-SQL type (nos(k) and maybe a group with its size) as a MariaDB column/variable type.
    Friend Function TipoSQL(ByVal nos As List(Of No), ByVal k As Integer) As String
        Dim g As No = Ve(nos, k + 1)
        Dim tam As String = If(g?.Tipo = "g", Sql(g.Filhos), Nothing)
        Dim n As Integer = 0
        Dim temN As Boolean = tam IsNot Nothing AndAlso Integer.TryParse(tam, n)
        Select Case nos(k).Texto.ToLowerInvariant()
            Case "bit" : Return "TINYINT(1)"
            Case "tinyint" : Return "TINYINT UNSIGNED"
            Case "smallint", "int", "bigint" : Return nos(k).Texto.ToUpperInvariant()
            Case "integer" : Return "INT"
            Case "float" : Return If(temN AndAlso n <= 24, "FLOAT", "DOUBLE")
            Case "real" : Return "FLOAT"
            Case "money" : Return "DECIMAL(19,4)"
            Case "smallmoney" : Return "DECIMAL(10,4)"
            Case "decimal", "numeric" : Return "DECIMAL(" & If(tam, "18,0") & ")"
            ' datetime2 keeps three fractional digits here, while SQL Server's datetime2 defaults
            ' to seven.
            Case "datetime", "smalldatetime", "datetime2" : Return "DATETIME(3)"
            Case "date" : Return "DATE"
            Case "time" : Return "TIME(3)"
            Case "char", "nchar" : Return If(temN AndAlso n > 255, "VARCHAR(" & n & ")", "CHAR(" & If(temN, n, 1) & ")")
            Case "varchar", "nvarchar"
                If tam IsNot Nothing AndAlso Not temN Then Return "LONGTEXT"
                Return If(n > 1000, "MEDIUMTEXT", "VARCHAR(" & If(temN, n, 1) & ")")
            Case "text", "ntext" : Return "LONGTEXT"
            Case "image" : Return "LONGBLOB"
            Case "varbinary", "binary" : Return If(temN, "VARBINARY(" & n & ")", "LONGBLOB")
            Case "uniqueidentifier" : Return "CHAR(36)"
            Case "sysname" : Return "VARCHAR(128)"
        End Select
        Throw New NaoSuportado("tipo " & nos(k).Texto)
    End Function

    ' The same for CAST/CONVERT.
    Private Function TipoCast(ByVal nos As List(Of No), ByVal k As Integer) As String
        Dim g As No = Ve(nos, k + 1)
        Select Case nos(k).Texto.ToLowerInvariant()
            Case "bigint", "int", "smallint", "tinyint", "integer" : Return "SIGNED"
            Case "bit" : Return "UNSIGNED"
            Case "float", "real" : Return "DOUBLE"
            Case "char", "varchar", "nchar", "nvarchar", "text", "ntext", "sysname"
                Dim n As Integer
                If g?.Tipo = "g" AndAlso Integer.TryParse(Sql(g.Filhos), n) Then Return "CHAR(" & n & ")"
                Return "CHAR"
        End Select
        Return TipoSQL(nos, k)
    End Function

End Module

' What the translation reads from the database: column types (cached per database, dropped after a
' batch with DDL), a table's columns, a procedure's parameters.
Friend Module Esquema

    Private ReadOnly cache As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
    Private limpar As Boolean

    Friend Sub NovoLote(ByVal nos As List(Of No))
        SyncLock cache
            If limpar Then cache.Clear() : limpar = False
            If nos.Exists(Function(n) Palavra(n, "CREATE", "ALTER", "DROP")) Then cache.Clear() : limpar = True
        End SyncLock
    End Sub

    ' "s" text, "d" date, "n" other, "?" differs between tables, "" unknown.
    Friend Function TipoColuna(ByVal ctx As Contexto, ByVal tabela As String, ByVal coluna As String) As String
        Dim d As Dictionary(Of String, String) = Nothing
        SyncLock cache
            If Not cache.TryGetValue(ctx.Lig.Database, d) Then
                d = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Using cmd As New MySqlCommand("SELECT TABLE_NAME, COLUMN_NAME, DATA_TYPE FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE()", ctx.Lig)
                    Using rd As MySqlDataReader = cmd.ExecuteReader()
                        While rd.Read()
                            Dim t As String = rd.GetString(2).ToLowerInvariant()
                            Dim tipo As String = If(t.Contains("char") OrElse t.Contains("text"), "s", If(t.StartsWith("date") OrElse t = "timestamp", "d", "n"))
                            d(rd.GetString(0) & "." & rd.GetString(1)) = tipo
                            Dim ja As String = Nothing
                            d(rd.GetString(1)) = If(d.TryGetValue(rd.GetString(1), ja) AndAlso ja <> tipo, "?", tipo)
                        End While
                    End Using
                End Using
                cache(ctx.Lig.Database) = d
            End If
        End SyncLock
        Dim r As String = Nothing
        If tabela IsNot Nothing AndAlso d.TryGetValue(tabela & "." & coluna, r) Then Return r
        If d.TryGetValue(coluna, r) Then Return r
        Return ""
    End Function

    Friend Function Colunas(ByVal ctx As Contexto, ByVal tabela As String) As List(Of String)
        Return Ler(ctx, "SELECT COLUMN_NAME FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @n ORDER BY ORDINAL_POSITION", tabela)
    End Function

    Friend Function Parametros(ByVal ctx As Contexto, ByVal proc As String) As List(Of String)
        Return Ler(ctx, "SELECT PARAMETER_NAME FROM information_schema.PARAMETERS WHERE SPECIFIC_SCHEMA = DATABASE() AND SPECIFIC_NAME = @n AND ROUTINE_TYPE = 'PROCEDURE' ORDER BY ORDINAL_POSITION", proc)
    End Function

    Private Function Ler(ByVal ctx As Contexto, ByVal sql As String, ByVal nome As String) As List(Of String)
        Dim r As New List(Of String)
        Using cmd As New MySqlCommand(sql, ctx.Lig)
            cmd.Parameters.AddWithValue("@n", nome)
            Using rd As MySqlDataReader = cmd.ExecuteReader()
                While rd.Read()
                    r.Add(rd.GetString(0))
                End While
            End Using
        End Using
        Return r
    End Function

End Module
