' Stand-in for SQL Server (part): turns the T-SQL of one batch into MariaDB statements, for the
' subset written at the top of Servidor.vb. A tokenizer, a tree of parentheses, a reader of
' statements and targeted rewrites (TraducaoExpr.vb: expressions; TraducaoDDL.vb: tables and
' the objects CREATE PROCEDURE/FUNCTION/TRIGGER/VIEW); not a full SQL parser.
Imports MySqlConnector

Public Module Traducao

    ' Returns the MariaDB statements, in order, that do what the T-SQL batch does. The connection is
    ' open on the batch's database, for looking up what the translation needs. Something outside the
    ' subset gives one statement that fails with a message saying what.
    Public Function Converter(ByVal lote As String, ByVal ligacao As MySqlConnection) As List(Of String)
        Dim ctx As New Contexto With {.Lig = ligacao}
        Try
            Dim nos As List(Of No) = Arvore(Lexico(lote))
            Esquema.NovoLote(nos)
            Dim obj As List(Of String) = CriarObjecto(nos, ctx)
            If obj IsNot Nothing Then Return obj
            Dim r As New List(Of String)
            Dim instrs As List(Of Passo) = LerTodas(nos)
            If nos.Exists(Function(n) Palavra(n, "RETURN")) Then
                ' RETURN ends the whole batch: it all becomes one block
                instrs = New List(Of Passo) From {New Passo With {.Tipo = "B", .Filhos = instrs}}
            End If
            For Each i As Passo In instrs
                If i.Tipo = "S" Then
                    r.AddRange(Instrucao(i.Nos, ctx))
                Else
                    ' Control flow outside a procedure: MariaDB runs it as an anonymous block, with
                    ' the batch's variables as user variables (@name), so they outlive the block.
                    ctx.Rotulo = "lote"
                    Dim corpo As New List(Of String)
                    Gerar(i, ctx, corpo)
                    r.Add("BEGIN NOT ATOMIC lote: BEGIN " & String.Join(" ", corpo) & " END; END")
                End If
            Next
            Return r
        Catch ex As Exception
            Dim m As String = If(TypeOf ex Is NaoSuportado, ex.Message, "Erro na tradução do T-SQL: " & ex.Message)
            If m.Length > 120 Then m = m.Substring(0, 120)
            ' Any failure to translate becomes a SIGNAL with SQLSTATE 45000 and a message cut to
            ' 120 characters, so the client only gets the error when that statement runs. SQL
            ' Server rejects a batch with a syntax error before running it, with its own error
            ' number.
            Return New List(Of String) From {"SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = " & Literal(m)}
        End Try
    End Function

    ' ---- tokens and the tree of parentheses ----

    Friend Class No
        Public Tipo As String        ' w word, v @variable, s 'string', n number, q [name], p sign, g (group), r MariaDB text
        Public Texto As String
        Public Esp As Boolean        ' whitespace before it
        Public Filhos As List(Of No) ' the contents of a group
        Public Sub New(ByVal t As String, ByVal x As String, ByVal e As Boolean)
            Tipo = t : Texto = x : Esp = e
        End Sub
    End Class

    Friend Class NaoSuportado
        Inherits Exception
        Public Sub New(ByVal o As String)
            MyBase.New("T-SQL fora do subconjunto do substituto: " & o)
        End Sub
    End Class

    Friend Function Lexico(ByVal s As String) As List(Of No)
        Dim r As New List(Of No)
        Dim i As Integer = 0, esp As Boolean = False
        While i < s.Length
            Dim c As Char = s(i)
            Dim j As Integer = i + 1
            If Char.IsWhiteSpace(c) Then
                esp = True : i += 1 : Continue While
            ElseIf c = "-"c AndAlso j < s.Length AndAlso s(j) = "-"c Then
                While i < s.Length AndAlso s(i) <> ControlChars.Lf
                    i += 1
                End While
                esp = True : Continue While
            ElseIf c = "/"c AndAlso j < s.Length AndAlso s(j) = "*"c Then
                Dim nivel As Integer = 0
                Do
                    If String.CompareOrdinal(s, i, "/*", 0, 2) = 0 Then
                        nivel += 1 : i += 2
                    ElseIf String.CompareOrdinal(s, i, "*/", 0, 2) = 0 Then
                        nivel -= 1 : i += 2
                    Else
                        i += 1
                    End If
                Loop While nivel > 0 AndAlso i < s.Length
                esp = True : Continue While
            End If
            Dim tipo As String = "p", x As String
            If (c = "N"c OrElse c = "n"c) AndAlso j < s.Length AndAlso s(j) = "'"c Then
                i += 1 : c = "'"c : j += 1
            End If
            If c = "'"c Then
                While j < s.Length
                    If s(j) = "'"c Then
                        If j + 1 < s.Length AndAlso s(j + 1) = "'"c Then j += 1 Else Exit While
                    End If
                    j += 1
                End While
                j = Math.Min(j + 1, s.Length)
                tipo = "s" : x = s.Substring(i, j - i)
            ElseIf c = "["c OrElse c = """"c Then
                ' Double quotes always delimit a name here, as with QUOTED_IDENTIFIER ON, while
                ' SQL Server with that option OFF reads them as strings. A name also ends at the
                ' first closing delimiter, so SQL Server's doubled ]] for a ] inside a name is not
                ' honoured.
                j = s.IndexOf(If(c = "["c, "]"c, """"c), j)
                If j < 0 Then j = s.Length
                tipo = "q" : x = s.Substring(i + 1, j - i - 1) : j += 1
            Else
                If c = "@"c OrElse Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                    tipo = If(c = "@"c, "v", "w")
                    While j < s.Length AndAlso (Char.IsLetterOrDigit(s(j)) OrElse "_@#$".IndexOf(s(j)) >= 0)
                        j += 1
                    End While
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso j < s.Length AndAlso Char.IsDigit(s(j))) Then
                    tipo = "n"
                    While j < s.Length AndAlso (Char.IsLetterOrDigit(s(j)) OrElse s(j) = "."c)
                        j += 1
                    End While
                ElseIf j < s.Length AndAlso Array.IndexOf({"<>", "<=", ">=", "!=", "!<", "!>"}, s.Substring(i, 2)) >= 0 Then
                    j += 1
                End If
                x = s.Substring(i, j - i)
            End If
            r.Add(New No(tipo, x, esp))
            esp = False : i = j
        End While
        Return r
    End Function

    Friend Function Arvore(ByVal toks As List(Of No)) As List(Of No)
        Dim pilha As New Stack(Of List(Of No))
        Dim cur As New List(Of No)
        For Each t As No In toks
            If Sinal(t, "(") Then
                Dim g As New No("g", "", t.Esp) With {.Filhos = New List(Of No)}
                cur.Add(g) : pilha.Push(cur) : cur = g.Filhos
            ElseIf Sinal(t, ")") AndAlso pilha.Count > 0 Then
                cur = pilha.Pop()
            Else
                cur.Add(t)
            End If
        Next
        While pilha.Count > 0
            cur = pilha.Pop()
        End While
        Return cur
    End Function

    ' MariaDB text of a list of nodes. Strings get their backslashes doubled (T-SQL has no escapes),
    ' [names] become `names`, and no space is left between a function's name and its "(".
    Friend Function Sql(ByVal nos As IEnumerable(Of No)) As String
        Dim sb As New System.Text.StringBuilder
        Dim ant As No = Nothing
        For Each n As No In nos
            Dim junto As Boolean = n.Tipo = "g" AndAlso ant IsNot Nothing AndAlso ant.Tipo = "w" AndAlso
                Not Palavra(ant, "AS", "IN", "ON", "AND", "OR", "NOT", "THEN", "ELSE", "WHEN", "FROM", "WHERE", "EXISTS", "VALUES", "JOIN", "SELECT", "BY", "KEY", "TABLE", "INTO", "RETURN")
            If sb.Length > 0 AndAlso n.Esp AndAlso Not junto Then sb.Append(" "c)
            Select Case n.Tipo
                Case "g" : sb.Append("(").Append(Sql(n.Filhos)).Append(")")
                Case "s" : sb.Append(n.Texto.Replace("\", "\\"))
                Case "q" : sb.Append("`").Append(n.Texto.Replace("`", "``")).Append("`")
                Case Else : sb.Append(n.Texto)
            End Select
            ant = n
        Next
        Return sb.ToString()
    End Function

    Friend Function Literal(ByVal s As String) As String
        Return "'" & s.Replace("\", "\\").Replace("'", "''") & "'"
    End Function

    Friend Function Palavra(ByVal n As No, ByVal ParamArray k As String()) As Boolean
        If n Is Nothing OrElse n.Tipo <> "w" Then Return False
        For Each x As String In k
            If String.Equals(x, n.Texto, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Friend Function Sinal(ByVal n As No, ByVal x As String) As Boolean
        Return n IsNot Nothing AndAlso n.Tipo = "p" AndAlso n.Texto = x
    End Function

    Friend Function Ve(ByVal nos As List(Of No), ByVal i As Integer) As No
        If i >= 0 AndAlso i < nos.Count Then Return nos(i)
        Return Nothing
    End Function

    Friend Function Pronto(ByVal x As String, ByVal esp As Boolean) As No
        Return New No("r", x, esp)
    End Function

    Friend Function Grupo(ByVal filhos As List(Of No), ByVal esp As Boolean) As No
        Return New No("g", "", esp) With {.Filhos = filhos}
    End Function

    ' Splits at the given sign outside parentheses.
    Friend Function Dividir(ByVal nos As IEnumerable(Of No), ByVal sep As String) As List(Of List(Of No))
        Dim r As New List(Of List(Of No)) From {New List(Of No)}
        For Each n As No In nos
            If Sinal(n, sep) Then r.Add(New List(Of No)) Else r(r.Count - 1).Add(n)
        Next
        If r.Count = 1 AndAlso r(0).Count = 0 Then r.Clear()
        Return r
    End Function

    Friend Function Indice(ByVal nos As List(Of No), ByVal desde As Integer, ByVal ParamArray k As String()) As Integer
        For i As Integer = desde To nos.Count - 1
            If Palavra(nos(i), k) Then Return i
        Next
        Return -1
    End Function

    ' ---- statements ----

    Friend Class Passo
        Public Tipo As String                 ' S simple, IF, WHILE, B block
        Public Nos As List(Of No)             ' the statement, or the condition
        Public Corpo, Senao As Passo
        Public Filhos As New List(Of Passo)
    End Class

    Private ReadOnly Comecos As String() = {"SELECT", "INSERT", "UPDATE", "DELETE", "SET", "DECLARE", "IF", "WHILE", "BEGIN",
        "END", "ELSE", "RETURN", "EXEC", "EXECUTE", "CREATE", "ALTER", "DROP", "TRUNCATE", "PRINT", "BREAK", "CONTINUE",
        "RAISERROR", "COMMIT", "ROLLBACK", "USE", "OPEN", "FETCH", "CLOSE", "DEALLOCATE", "GOTO", "WAITFOR", "MERGE"}

    Friend Function LerTodas(ByVal nos As List(Of No)) As List(Of Passo)
        Dim l As New LeitorPassos(nos), r As New List(Of Passo)
        Do
            Dim i As Passo = l.Ler()
            If i Is Nothing Then Return r
            r.Add(i)
        Loop
    End Function

    ' Reads statements: a statement ends at ";" or where the next one starts (a statement keyword
    ' outside parentheses and CASE, that does not continue this one).
    Friend Class LeitorPassos
        Private ReadOnly nos As List(Of No)
        Private pos As Integer

        Public Sub New(ByVal n As List(Of No))
            nos = n
        End Sub

        Private Sub Saltar()
            While pos < nos.Count AndAlso Sinal(nos(pos), ";")
                pos += 1
            End While
        End Sub

        Public Function Ler() As Passo
            Saltar()
            If pos >= nos.Count Then Return Nothing
            Dim n As No = nos(pos)
            If Palavra(n, "BEGIN") AndAlso Not Palavra(Ve(nos, pos + 1), "TRAN", "TRANSACTION", "DISTRIBUTED", "TRY", "CATCH") Then
                pos += 1
                Dim b As New Passo With {.Tipo = "B"}
                Do
                    Saltar()
                    If pos >= nos.Count Then Exit Do
                    If Palavra(nos(pos), "END") Then pos += 1 : Exit Do
                    b.Filhos.Add(Ler())
                Loop
                Return b
            End If
            If Palavra(n, "IF", "WHILE") Then
                pos += 1
                Dim c As New Passo With {.Tipo = n.Texto.ToUpperInvariant(), .Nos = Condicao()}
                c.Corpo = Ler()
                If c.Tipo = "IF" Then
                    Saltar()
                    If Palavra(Ve(nos, pos), "ELSE") Then
                        pos += 1 : c.Senao = Ler()
                    End If
                End If
                Return c
            End If
            Return New Passo With {.Tipo = "S", .Nos = Simples()}
        End Function

        Private Function Condicao() As List(Of No)
            Dim r As New List(Of No), casos As Integer = 0
            While pos < nos.Count
                Dim n As No = nos(pos)
                If Palavra(n, "CASE") Then
                    casos += 1
                ElseIf casos > 0 AndAlso Palavra(n, "END") Then
                    casos -= 1
                ElseIf casos = 0 AndAlso Palavra(n, Comecos) AndAlso Not (Palavra(n, "UPDATE") AndAlso Ve(nos, pos + 1)?.Tipo = "g") Then
                    Exit While
                End If
                r.Add(n) : pos += 1
            End While
            Return r
        End Function

        Private Function Simples() As List(Of No)
            Dim r As New List(Of No) From {nos(pos)}
            Dim primeiro As String = nos(pos).Texto.ToUpperInvariant()
            Dim casos As Integer = 0, visto As Boolean = False
            pos += 1
            While pos < nos.Count
                Dim n As No = nos(pos), ant As No = r(r.Count - 1)
                If Sinal(n, ";") Then pos += 1 : Exit While
                If Palavra(n, "CASE") Then
                    casos += 1
                ElseIf casos > 0 AndAlso Palavra(n, "END") Then
                    casos -= 1
                ElseIf casos = 0 AndAlso Palavra(n, Comecos) Then
                    Dim segue As Boolean =
                        (Palavra(n, "SELECT") AndAlso Palavra(ant, "UNION", "ALL", "EXCEPT", "INTERSECT", "FOR")) OrElse
                        (primeiro = "INSERT" AndAlso Not visto AndAlso Palavra(n, "SELECT", "EXEC", "EXECUTE")) OrElse
                        (primeiro = "UPDATE" AndAlso Not visto AndAlso Palavra(n, "SET")) OrElse
                        (Palavra(ant, "ON") AndAlso Palavra(n, "DELETE", "UPDATE")) OrElse
                        (primeiro = "ALTER" AndAlso (Palavra(n, "SET") OrElse (Palavra(n, "ALTER") AndAlso Palavra(Ve(nos, pos + 1), "COLUMN")) OrElse
                            (Palavra(n, "DROP") AndAlso Palavra(Ve(nos, pos + 1), "COLUMN", "CONSTRAINT")))) OrElse
                        (Palavra(n, "IF") AndAlso Palavra(ant, "TABLE", "VIEW", "PROCEDURE", "PROC", "FUNCTION", "TRIGGER", "INDEX"))
                    If Not segue Then Exit While
                End If
                If Palavra(n, "VALUES", "SELECT", "EXEC", "EXECUTE", "SET") Then visto = True
                r.Add(n) : pos += 1
            End While
            Return r
        End Function
    End Class

    ' What the translation of one batch or object knows.
    Friend Class Contexto
        Public Lig As MySqlConnection
        Public Modo As Integer                ' 0 batch, 1 procedure, 2 function, 3 trigger
        Public Rotulo As String               ' label that RETURN leaves
        Public Evento As String               ' trigger: INSERT, UPDATE or DELETE
        Public Colunas As List(Of String)     ' trigger: the table's columns
        Public Vars As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)  ' @x -> p_x / v_x
        Public Tipos As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) ' @x -> T-SQL type
        Public Lacos As New Stack(Of String)
        Public NLacos As Integer
    End Class

    ' Control flow into MariaDB's stored-program syntax; every statement ends with ";".
    Friend Sub Gerar(ByVal i As Passo, ByVal ctx As Contexto, ByVal saida As List(Of String))
        If i Is Nothing Then Return
        Select Case i.Tipo
            Case "S"
                For Each s As String In Instrucao(i.Nos, ctx)
                    saida.Add(s & ";")
                Next
            Case "B"
                For Each f As Passo In i.Filhos
                    Gerar(f, ctx, saida)
                Next
            Case "IF"
                Dim a As New List(Of String), b As New List(Of String)
                Gerar(i.Corpo, ctx, a)
                Gerar(i.Senao, ctx, b)
                If a.Count = 0 Then a.Add("DO 0;")
                saida.Add("IF " & Traduz(i.Nos, ctx) & " THEN " & String.Join(" ", a) &
                          If(b.Count > 0, " ELSE " & String.Join(" ", b), "") & " END IF;")
            Case "WHILE"
                ctx.NLacos += 1
                Dim rot As String = "laco" & ctx.NLacos
                Dim a As New List(Of String)
                Dim cond As String = Traduz(i.Nos, ctx)
                ctx.Lacos.Push(rot)
                Gerar(i.Corpo, ctx, a)
                ctx.Lacos.Pop()
                If a.Count = 0 Then a.Add("DO 0;")
                saida.Add(rot & ": WHILE " & cond & " DO " & String.Join(" ", a) & " END WHILE " & rot & ";")
        End Select
    End Sub

    ' The DECLAREs of a procedure, function or trigger body: MariaDB wants them at the start.
    Friend Sub Recolher(ByVal i As Passo, ByVal ctx As Contexto, ByVal decl As List(Of String))
        If i Is Nothing Then Return
        If i.Tipo = "S" AndAlso Palavra(i.Nos(0), "DECLARE") Then
            For Each d As List(Of No) In Dividir(i.Nos.Skip(1), ",")
                If d.Count < 2 OrElse d(0).Tipo <> "v" Then Throw New NaoSuportado("DECLARE " & Sql(d))
                Dim k As Integer = If(Palavra(d(1), "AS"), 2, 1)
                ' DECLARE of a table variable or a cursor is refused here, though SQL Server
                ' supports both.
                If Palavra(Ve(d, k), "TABLE", "CURSOR") Then Throw New NaoSuportado("DECLARE .. " & d(k).Texto)
                Dim nome As String = "v_" & d(0).Texto.Substring(1)
                ctx.Vars(d(0).Texto) = nome
                ctx.Tipos(d(0).Texto) = d(k).Texto
                decl.Add("DECLARE " & nome & " " & TipoSQL(d, k) & ";")
            Next
        End If
        For Each f As Passo In i.Filhos
            Recolher(f, ctx, decl)
        Next
        Recolher(i.Corpo, ctx, decl)
        Recolher(i.Senao, ctx, decl)
    End Sub

    ' Expressions of a statement: concatenation first (it needs the original names), then the rest.
    Friend Function Traduz(ByVal nos As IEnumerable(Of No), ByVal ctx As Contexto) As String
        Return Sql(Expr(Concatenar(nos.ToList(), ctx), ctx))
    End Function

    Private Function Um(ByVal s As String) As List(Of String)
        Return New List(Of String) From {s}
    End Function

    ' One simple statement into zero or more MariaDB statements (without ";").
    Friend Function Instrucao(ByVal nos As List(Of No), ByVal ctx As Contexto) As List(Of String)
        Dim nada As New List(Of String)
        Select Case If(nos(0).Tipo = "w", nos(0).Texto.ToUpperInvariant(), "")
            Case "SELECT" : Return Selecionar(nos, ctx)
            Case "UPDATE" : Return Um(Traduz(ActualizarDe(nos), ctx))
            Case "DELETE" : Return Um(Traduz(ApagarDe(nos), ctx))
            Case "SET" : Return Atribuir(nos, ctx)
            Case "DECLARE" : Return Declarar(nos, ctx)
            Case "EXEC", "EXECUTE" : Return Chamar(nos, ctx)
            Case "CREATE" : Return Um(CriarInstr(nos, ctx))
            Case "ALTER" : Return AlterarTabela(nos, ctx)
            ' PRINT sends nothing to the client here, whereas SQL Server returns its text as an
            ' INFO message.
            Case "PRINT" : Return nada
            Case "RETURN"
                If ctx.Modo = 2 Then Return Um("RETURN " & Traduz(nos.Skip(1), ctx))
                ' A procedure's RETURN value is dropped here, whereas SQL Server hands it to the
                ' caller as the return status.
                If ctx.Rotulo IsNot Nothing Then Return Um("LEAVE " & ctx.Rotulo)
                Return nada
            Case "BREAK", "CONTINUE"
                If ctx.Lacos.Count = 0 Then Throw New NaoSuportado(nos(0).Texto & " fora de WHILE")
                Return Um(If(Palavra(nos(0), "BREAK"), "LEAVE ", "ITERATE ") & ctx.Lacos.Peek())
            Case "RAISERROR"
                Dim a As List(Of List(Of No)) = Dividir(If(nos(1).Tipo = "g", nos(1).Filhos, nos.Skip(1).ToList()), ",")
                ' Only the message argument is used, and severity and state are ignored, so every
                ' RAISERROR becomes an error. SQL Server treats severity 10 or lower as an
                ' informational message that does not stop the batch, and it fills printf-style
                ' arguments into the message.
                Return Um("SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = " & Traduz(a(0), ctx))
            ' BEGIN TRY and BEGIN CATCH are refused here, though SQL Server runs them.
            Case "BEGIN", "COMMIT", "ROLLBACK"
                ' Inside a procedure the caller's transaction is kept (MariaDB would commit it).
                If Palavra(Ve(nos, 1), "TRY", "CATCH") Then Throw New NaoSuportado("BEGIN TRY/CATCH")
                If ctx.Modo = 3 AndAlso Palavra(nos(0), "ROLLBACK") Then
                    Return Um("SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'A transacção foi cancelada pelo trigger.'")
                End If
                If ctx.Modo <> 0 Then Return nada
                Return Um(If(Palavra(nos(0), "BEGIN"), "START TRANSACTION", nos(0).Texto.ToUpperInvariant()))
            Case "DROP"
                If Palavra(Ve(nos, 1), "PROC") Then nos(1).Texto = "PROCEDURE"
                Return Um(Traduz(nos, ctx))
            Case "INSERT"
                ' INSERT .. EXEC is refused here, though SQL Server supports it.
                If Indice(nos, 1, "EXEC", "EXECUTE") >= 0 Then Throw New NaoSuportado("INSERT .. EXEC")
                Return Um(Traduz(nos, ctx))
            Case "OPEN", "FETCH", "CLOSE", "DEALLOCATE", "GOTO", "WAITFOR", "MERGE"
                ' Cursors, GOTO, WAITFOR and MERGE are all refused, although SQL Server runs each
                ' of them.
                Throw New NaoSuportado(nos(0).Texto)
        End Select
        Return Um(Traduz(nos, ctx))
    End Function

    ' SELECT @a = x [, @b = y] [FROM ..]: SET a = x without FROM; with FROM, SET a = (SELECT TOP 1 x ..)
    ' or SELECT TOP 1 x, y INTO a, b FROM .. (T-SQL keeps one of the rows too). SELECT name = x
    ' becomes x AS name. A trigger returns no rows, so its plain SELECTs are dropped.
    Private Function Selecionar(ByVal nos As List(Of No), ByVal ctx As Contexto) As List(Of String)
        Dim j As Integer = 1
        If Palavra(Ve(nos, j), "DISTINCT", "ALL") Then j += 1
        Dim temTop As Boolean = Palavra(Ve(nos, j), "TOP")
        If temTop Then j += If(Palavra(Ve(nos, j + 2), "PERCENT"), 3, 2)
        Dim fim As Integer = Indice(nos, j, "FROM", "INTO", "WHERE", "UNION", "ORDER", "GROUP")
        If fim < 0 Then fim = nos.Count
        Dim itens As List(Of List(Of No)) = Dividir(nos.GetRange(j, fim - j), ",")
        Dim atribui As Boolean = itens.Count > 0 AndAlso itens(0).Count > 2 AndAlso itens(0)(0).Tipo = "v" AndAlso
            Not itens(0)(0).Texto.StartsWith("@@") AndAlso Sinal(itens(0)(1), "=")
        If Not atribui Then
            If ctx.Modo = 3 Then Return New List(Of String)
            Dim r As New List(Of No)(nos.GetRange(0, j))
            For k As Integer = 0 To itens.Count - 1
                Dim it As List(Of No) = itens(k)
                If k > 0 Then r.Add(New No("p", ",", False))
                If it.Count > 2 AndAlso (it(0).Tipo = "w" OrElse it(0).Tipo = "q") AndAlso Sinal(it(1), "=") Then
                    r.AddRange(it.Skip(2)) : r.Add(New No("w", "AS", True)) : r.Add(it(0))
                Else
                    r.AddRange(it)
                End If
            Next
            r.AddRange(nos.Skip(fim))
            Return Um(Traduz(r, ctx))
        End If
        Dim vars As New List(Of String), exprs As New List(Of List(Of No))
        For Each it As List(Of No) In itens
            vars.Add(Variavel(it(0).Texto, ctx))
            exprs.Add(it.Skip(2).ToList())
        Next
        If fim = nos.Count Then
            Dim sets As New List(Of String)
            For k As Integer = 0 To vars.Count - 1
                sets.Add(vars(k) & " = " & Traduz(exprs(k), ctx))
            Next
            Return Um("SET " & String.Join(", ", sets))
        End If
        Dim c As New List(Of No)(nos.GetRange(0, If(temTop, j, 1)))
        If Not temTop Then c.Add(New No("w", "TOP", True)) : c.Add(New No("n", "1", True))
        If vars.Count = 1 Then
            c.AddRange(exprs(0)) : c.AddRange(nos.Skip(fim))
            Dim v As String = Traduz({Grupo(c, True)}, ctx)
            If Agrega(exprs(0)) AndAlso Indice(nos, fim, "GROUP") < 0 Then Return Um("SET " & vars(0) & " = " & v)
            ' no row leaves the variable as it was
            Dim e As New List(Of No) From {New No("w", "SELECT", False), New No("n", "1", True)}
            e.AddRange(nos.Skip(fim))
            Return Um("SET " & vars(0) & " = IF(EXISTS" & Traduz({Grupo(e, False)}, ctx) & ", " & v & ", " & vars(0) & ")")
        End If
        For k As Integer = 0 To exprs.Count - 1
            If k > 0 Then c.Add(New No("p", ",", False))
            c.AddRange(exprs(k))
        Next
        c.Add(Pronto("INTO " & String.Join(", ", vars), True))
        c.AddRange(nos.Skip(fim))
        Return Um(Traduz(c, ctx))
    End Function

    ' Does the expression hold an aggregate (then SELECT gives one row even when none match)?
    Private Function Agrega(ByVal nos As List(Of No)) As Boolean
        For i As Integer = 0 To nos.Count - 1
            If Palavra(nos(i), "COUNT", "SUM", "MAX", "MIN", "AVG") AndAlso Ve(nos, i + 1)?.Tipo = "g" Then Return True
            If nos(i).Tipo = "g" AndAlso Agrega(nos(i).Filhos) Then Return True
        Next
        Return False
    End Function

    ' SET @v = x, SET @v += x; the session options (NOCOUNT, IDENTITY_INSERT, ANSI_NULLS ..) have no
    ' MariaDB counterpart needed here and are dropped.
    Private Function Atribuir(ByVal nos As List(Of No), ByVal ctx As Contexto) As List(Of String)
        If Ve(nos, 1)?.Tipo = "v" Then
            Dim v As String = Variavel(nos(1).Texto, ctx)
            If Sinal(Ve(nos, 3), "=") AndAlso "+-*/".Contains(nos(2).Texto) Then
                Return Um("SET " & v & " = " & v & " " & nos(2).Texto & " (" & Traduz(nos.Skip(4), ctx) & ")")
            End If
            Return Um("SET " & v & " = " & Traduz(nos.Skip(3), ctx))
        End If
        If Palavra(Ve(nos, 1), "TRANSACTION") Then Return Um(Traduz(nos, ctx))
        Return New List(Of String)
    End Function

    ' DECLARE: in a batch the variables are user variables, set to NULL or their start value; in a
    ' body they were declared at the start (Recolher) and only the start values remain here.
    Private Function Declarar(ByVal nos As List(Of No), ByVal ctx As Contexto) As List(Of String)
        Dim sets As New List(Of String)
        For Each d As List(Of No) In Dividir(nos.Skip(1), ",")
            If d.Count < 2 OrElse d(0).Tipo <> "v" Then Throw New NaoSuportado("DECLARE " & Sql(d))
            Dim k As Integer = If(Palavra(d(1), "AS"), 2, 1)
            If Palavra(Ve(d, k), "TABLE", "CURSOR") Then Throw New NaoSuportado("DECLARE .. " & d(k).Texto)
            ctx.Tipos(d(0).Texto) = d(k).Texto
            Dim ig As Integer = d.FindIndex(Function(x) Sinal(x, "="))
            Dim v As String = If(ig > 0, Traduz(d.Skip(ig + 1), ctx), Nothing)
            If ctx.Modo = 0 Then
                sets.Add(d(0).Texto & " = " & If(v, "NULL"))
            ElseIf v IsNot Nothing Then
                sets.Add(Variavel(d(0).Texto, ctx) & " = " & v)
            End If
        Next
        If sets.Count = 0 Then Return New List(Of String)
        Return Um("SET " & String.Join(", ", sets))
    End Function

    ' EXEC [@r =] p a, @x = b [OUTPUT] -> CALL p(..) with the arguments in the order of the
    ' procedure's parameters (p_<name>) and NULL for those left out.
    Private Function Chamar(ByVal nos As List(Of No), ByVal ctx As Contexto) As List(Of String)
        Dim j As Integer = 1
        Dim retorno As String = Nothing
        If Ve(nos, 1)?.Tipo = "v" AndAlso Sinal(Ve(nos, 2), "=") Then retorno = nos(1).Texto : j = 3
        ' EXEC of a string or of a variable holding the procedure name is refused here, unlike in
        ' SQL Server.
        If Ve(nos, j) Is Nothing OrElse (nos(j).Tipo <> "w" AndAlso nos(j).Tipo <> "q") Then Throw New NaoSuportado("EXEC de texto")
        If String.Equals(nos(j).Texto, "dbo", StringComparison.OrdinalIgnoreCase) AndAlso Sinal(Ve(nos, j + 1), ".") Then j += 2
        Dim nome As String = nos(j).Texto
        Dim params As List(Of String) = Esquema.Parametros(ctx, nome)
        Dim valores As New List(Of String)
        Dim args As List(Of List(Of No)) = Dividir(nos.Skip(j + 1), ",")
        For k As Integer = 0 To args.Count - 1
            Dim a As List(Of No) = args(k)
            If a.Count > 1 AndAlso Palavra(a(a.Count - 1), "OUTPUT", "OUT") Then a.RemoveAt(a.Count - 1)
            Dim lugar As Integer = k
            If a.Count > 2 AndAlso a(0).Tipo = "v" AndAlso Sinal(a(1), "=") Then
                lugar = params.FindIndex(Function(p) String.Equals(p, "p_" & a(0).Texto.Substring(1), StringComparison.OrdinalIgnoreCase))
                If lugar < 0 Then
                    If params.Count > 0 Then Throw New NaoSuportado("EXEC " & nome & ": não tem o parâmetro " & a(0).Texto)
                    lugar = k
                End If
                a = a.Skip(2).ToList()
            End If
            While valores.Count <= lugar
                valores.Add("NULL")
            End While
            ' DEFAULT passes NULL here, as does an argument left out, while SQL Server uses the
            ' parameter's declared default.
            valores(lugar) = If(Palavra(a(0), "DEFAULT"), "NULL", Traduz(a, ctx))
        Next
        While valores.Count < params.Count
            valores.Add("NULL")
        End While
        Dim r As List(Of String) = Um("CALL " & nome & "(" & String.Join(", ", valores) & ")")
        ' The EXEC @r = form always gets 0 here, whereas SQL Server sets @r to the procedure's own
        ' return status.
        If retorno IsNot Nothing Then r.Add("SET " & Variavel(retorno, ctx) & " = 0")
        Return r
    End Function

    ' UPDATE t SET a = x FROM t JOIN u ON .. WHERE .. -> UPDATE t JOIN u ON .. SET t.a = x WHERE ..
    Private Function ActualizarDe(ByVal nos As List(Of No)) As List(Of No)
        Dim iSet As Integer = Indice(nos, 1, "SET")
        Dim iFrom As Integer = If(iSet < 0, -1, Indice(nos, iSet, "FROM"))
        If iFrom < 0 Then Return nos
        Dim iWhere As Integer = Indice(nos, iFrom, "WHERE")
        If iWhere < 0 Then iWhere = nos.Count
        Dim alvo As List(Of No) = nos.GetRange(1, iSet - 1)
        Dim nome As String = alvo(alvo.Count - 1).Texto
        Dim de As List(Of No) = nos.GetRange(iFrom + 1, iWhere - iFrom - 1)
        Dim r As New List(Of No) From {nos(0)}
        Dim presente As Boolean = False, tipo As String = alvo(alvo.Count - 1).Tipo
        For k As Integer = 0 To de.Count - 1
            If (de(k).Tipo = "w" OrElse de(k).Tipo = "q") AndAlso String.Equals(de(k).Texto, nome, StringComparison.OrdinalIgnoreCase) AndAlso
               Not Sinal(Ve(de, k - 1), ".") AndAlso Not Sinal(Ve(de, k + 1), ".") Then
                presente = True
                ' UPDATE t .. FROM t x: the columns are x's
                Dim a As No = If(Palavra(Ve(de, k + 1), "AS"), Ve(de, k + 2), Ve(de, k + 1))
                If a IsNot Nothing AndAlso (a.Tipo = "q" OrElse (a.Tipo = "w" AndAlso Not Palavra(a, "ON", "INNER", "LEFT", "RIGHT", "JOIN", "CROSS", "FULL", "OUTER", "WHERE"))) Then
                    nome = a.Texto : tipo = a.Tipo
                End If
            End If
        Next
        If Not presente Then
            r.AddRange(alvo) : r.Add(New No("p", ",", False))
        End If
        r.AddRange(de)
        r.Add(nos(iSet))
        Dim itens As List(Of List(Of No)) = Dividir(nos.GetRange(iSet + 1, iFrom - iSet - 1), ",")
        For k As Integer = 0 To itens.Count - 1
            Dim it As List(Of No) = itens(k)
            If k > 0 Then r.Add(New No("p", ",", False))
            If it.Count > 1 AndAlso Sinal(it(1), "=") Then
                r.Add(Pronto(Sql({New No(tipo, nome, False)}) & ".", True))
                it(0).Esp = False
            End If
            r.AddRange(it)
        Next
        r.AddRange(nos.Skip(iWhere))
        Return r
    End Function

    ' DELETE t WHERE .. -> DELETE FROM t WHERE ..; DELETE FROM t FROM t JOIN .. -> DELETE t FROM t JOIN ..
    Private Function ApagarDe(ByVal nos As List(Of No)) As List(Of No)
        Dim r As New List(Of No)(nos)
        If Palavra(Ve(r, 1), "FROM") Then
            If Indice(r, 3, "FROM") > 0 Then r.RemoveAt(1)
        ElseIf Indice(r, 2, "FROM") < 0 Then
            r.Insert(1, New No("w", "FROM", True))
        End If
        Return r
    End Function

End Module
