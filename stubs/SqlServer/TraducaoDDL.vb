' Stand-in for SQL Server (part): the DDL of the scripts. CREATE TABLE/INDEX and ALTER TABLE with
' T-SQL types and IDENTITY; CREATE PROCEDURE/FUNCTION/TRIGGER/VIEW, which T-SQL makes the whole batch.

Friend Module TraducaoDDL

    ' A batch that is a CREATE [OR ALTER] / ALTER of a procedure, function, trigger or view, or Nothing.
    Friend Function CriarObjecto(ByVal nos As List(Of No), ByVal ctx As Contexto) As List(Of String)
        If Not Palavra(Ve(nos, 0), "CREATE", "ALTER") Then Return Nothing
        Dim j As Integer = If(Palavra(Ve(nos, 1), "OR"), 3, 1)
        If Not Palavra(Ve(nos, j), "PROCEDURE", "PROC", "FUNCTION", "TRIGGER", "VIEW") Then Return Nothing
        Dim tipo As String = nos(j).Texto.ToUpperInvariant()
        j += 1
        Dim nome As String = LerNome(nos, j)
        ' Every kind is emitted as CREATE OR REPLACE, whether the batch said CREATE or ALTER, so
        ' creating an existing object or altering a missing one succeeds here, while SQL Server
        ' raises an error for both.
        Select Case tipo
            Case "VIEW"
                Dim k As Integer = Indice(nos, j, "AS")
                Dim cols As String = If(nos(j).Tipo = "g", " " & Sql({nos(j)}), "")
                Return New List(Of String) From {"CREATE OR REPLACE VIEW " & nome & cols & " AS " & String.Join("; ", Instrucao(nos.Skip(k + 1).ToList(), ctx))}
            Case "PROCEDURE", "PROC"
                Dim k As Integer = Indice(nos, j, "AS")
                If k < 0 Then Throw New NaoSuportado("CREATE PROCEDURE sem AS")
                Dim ps As List(Of No) = nos.GetRange(j, k - j)
                If ps.Count = 1 AndAlso ps(0).Tipo = "g" Then ps = ps(0).Filhos
                Dim w As Integer = Indice(ps, 0, "WITH")
                If w >= 0 Then ps = ps.GetRange(0, w)
                ctx.Modo = 1 : ctx.Rotulo = "proc"
                Dim omissao As New List(Of String)
                Dim defs As List(Of String) = Parametros(ps, ctx, omissao, True)
                Return New List(Of String) From {"CREATE OR REPLACE PROCEDURE " & nome & "(" & String.Join(", ", defs) & ") proc: BEGIN " &
                                                 Corpo(nos.Skip(k + 1).ToList(), ctx, omissao) & " END"}
            Case "FUNCTION"
                If nos(j).Tipo <> "g" OrElse Not Palavra(Ve(nos, j + 1), "RETURNS") Then Throw New NaoSuportado("CREATE FUNCTION " & nome)
                ' Table-valued functions, inline or multi-statement, are refused here, though SQL
                ' Server accepts both kinds.
                If Palavra(Ve(nos, j + 2), "TABLE") OrElse nos(j + 2).Tipo = "v" Then Throw New NaoSuportado("funções de tabela")
                ctx.Modo = 2
                Dim omissao As New List(Of String)
                Dim defs As List(Of String) = Parametros(nos(j).Filhos, ctx, omissao, False)
                Dim retorno As String = TipoSQL(nos, j + 2)
                Dim k As Integer = j + If(Ve(nos, j + 3)?.Tipo = "g", 4, 3)
                Dim b As Integer = Indice(nos, k, "AS", "BEGIN")
                If Palavra(Ve(nos, b), "AS") Then b += 1
                Return New List(Of String) From {"CREATE OR REPLACE FUNCTION " & nome & "(" & String.Join(", ", defs) & ") RETURNS " & retorno &
                                                 " BEGIN " & Corpo(nos.Skip(b).ToList(), ctx, omissao) & " END"}
            Case Else
                Return Trigger(nos, j, nome, ctx)
        End Select
    End Function

    ' [dbo.]name at nos(j); j moves past it.
    Private Function LerNome(ByVal nos As List(Of No), ByRef j As Integer) As String
        If String.Equals(nos(j).Texto, "dbo", StringComparison.OrdinalIgnoreCase) AndAlso Sinal(Ve(nos, j + 1), ".") Then j += 2
        j += 1
        Return Sql({New No(nos(j - 1).Tipo, nos(j - 1).Texto, False)})
    End Function

    ' @a type [= default] [OUTPUT], ... -> IN|INOUT p_a TYPE; a default that is not NULL is applied
    ' in the body when the caller gives NULL (the replacement passes NULL for what is left out).
    Private Function Parametros(ByVal ps As List(Of No), ByVal ctx As Contexto, ByVal omissao As List(Of String), ByVal proc As Boolean) As List(Of String)
        Dim defs As New List(Of String)
        For Each p As List(Of No) In Dividir(ps, ",")
            If p(0).Tipo <> "v" Then Throw New NaoSuportado("parâmetro " & Sql(p))
            Dim nomeP As String = "p_" & p(0).Texto.Substring(1)
            Dim k As Integer = If(Palavra(p(1), "AS"), 2, 1)
            ctx.Vars(p(0).Texto) = nomeP
            ctx.Tipos(p(0).Texto) = p(k).Texto
            Dim saida As Boolean = p.Exists(Function(x) Palavra(x, "OUTPUT", "OUT"))
            defs.Add(If(proc, If(saida, "INOUT ", "IN "), "") & nomeP & " " & TipoSQL(p, k))
            Dim ig As Integer = p.FindIndex(Function(x) Sinal(x, "="))
            If ig > 0 Then
                Dim v As List(Of No) = p.Skip(ig + 1).TakeWhile(Function(x) Not Palavra(x, "OUTPUT", "OUT", "READONLY")).ToList()
                If Not (v.Count = 1 AndAlso Palavra(v(0), "NULL")) Then
                    ' Because the default is applied whenever the parameter is NULL, a caller who
                    ' passes NULL explicitly also gets the default, whereas SQL Server keeps an
                    ' explicit NULL and uses the default only for an omitted argument.
                    omissao.Add("IF " & nomeP & " IS NULL THEN SET " & nomeP & " = " & Traduz(v, ctx) & "; END IF;")
                End If
            End If
        Next
        Return defs
    End Function

    ' The statements of a body: its DECLAREs first, then the defaults, then the rest.
    Private Function Corpo(ByVal nos As List(Of No), ByVal ctx As Contexto, ByVal omissao As List(Of String)) As String
        Dim instrs As List(Of Passo) = LerTodas(nos)
        Dim r As New List(Of String)
        For Each i As Passo In instrs
            Recolher(i, ctx, r)
        Next
        r.AddRange(omissao)
        For Each i As Passo In instrs
            Gerar(i, ctx, r)
        Next
        Return String.Join(" ", r)
    End Function

    ' CREATE TRIGGER tr ON t FOR|AFTER INSERT, UPDATE, DELETE AS body: one MariaDB row trigger per
    ' event (tr, or tr_insert/tr_update/tr_delete), where inserted/deleted are the row's NEW/OLD.
    Private Function Trigger(ByVal nos As List(Of No), ByVal j As Integer, ByVal nome As String, ByVal ctx As Contexto) As List(Of String)
        If Not Palavra(Ve(nos, j), "ON") Then Throw New NaoSuportado("CREATE TRIGGER sem ON")
        j += 1
        Dim tabela As String = LerNome(nos, j)
        ' INSTEAD OF triggers are rejected here, though SQL Server supports them on tables and
        ' views.
        If Palavra(Ve(nos, j), "INSTEAD") Then Throw New NaoSuportado("INSTEAD OF")
        Dim k As Integer = Indice(nos, j, "AS")
        If k < 0 Then Throw New NaoSuportado("CREATE TRIGGER sem AS")
        Dim eventos As New List(Of String)
        For x As Integer = j To k - 1
            If Palavra(nos(x), "INSERT", "UPDATE", "DELETE") Then eventos.Add(nos(x).Texto.ToUpperInvariant())
        Next
        ctx.Colunas = Esquema.Colunas(ctx, tabela.Trim("`"c))
        If ctx.Colunas.Count = 0 Then Throw New NaoSuportado("trigger numa tabela que não existe: " & tabela)
        Dim r As New List(Of String)
        For Each ev As String In eventos
            ctx.Modo = 3 : ctx.Rotulo = "trg" : ctx.Evento = ev
            ctx.Vars.Clear() : ctx.Tipos.Clear()
            Dim n As String = If(eventos.Count = 1, nome, nome.TrimEnd("`"c) & "_" & ev.ToLowerInvariant() & If(nome.EndsWith("`"), "`", ""))
            ' These are row triggers: a statement touching three rows fires the body three times,
            ' and one touching no rows fires it not at all, whereas a SQL Server trigger runs once
            ' per statement, even for zero rows, with inserted/deleted holding every affected row.
            r.Add("CREATE OR REPLACE TRIGGER " & n & " AFTER " & ev & " ON " & tabela & " FOR EACH ROW trg: BEGIN " &
                  Corpo(nos.Skip(k + 1).ToList(), ctx, New List(Of String)) & " END")
        Next
        Return r
    End Function

    ' CREATE TABLE / CREATE INDEX inside a batch; anything else CREATE goes as it is.
    Friend Function CriarInstr(ByVal nos As List(Of No), ByVal ctx As Contexto) As String
        Dim gi As Integer = nos.FindIndex(Function(x) x.Tipo = "g")
        If Palavra(Ve(nos, 1), "TABLE") AndAlso gi > 2 Then
            Dim nomeT As List(Of No) = nos.GetRange(2, gi - 2)
            Dim temp As Boolean = nomeT(nomeT.Count - 1).Texto.StartsWith("#")
            Dim ident As String = Nothing, semente As String = Nothing, chave As String = Nothing
            Dim defs As New List(Of String)
            For Each d As List(Of No) In Dividir(nos(gi).Filhos, ",")
                defs.Add(Definicao(d, ctx, ident, semente, chave))
            Next
            If ident IsNot Nothing AndAlso Not String.Equals(ident, chave, StringComparison.OrdinalIgnoreCase) Then defs.Add("KEY (`" & ident & "`)")
            Return "CREATE " & If(temp, "TEMPORARY ", "") & "TABLE " & Sql(Expr(nomeT, ctx)) & " (" & String.Join(", ", defs) & ")" &
                If(semente IsNot Nothing AndAlso semente <> "1", " AUTO_INCREMENT=" & semente, "")
        End If
        Dim ii As Integer = Indice(nos, 1, "INDEX")
        If ii > 0 Then
            Dim r As New List(Of No)
            Dim g As Boolean = False
            For k As Integer = 0 To nos.Count - 1
                If Palavra(nos(k), "CLUSTERED", "NONCLUSTERED") Then Continue For
                If g AndAlso (Palavra(nos(k), "WITH", "ON") OrElse Palavra(Ve(nos, k - 1), "WITH", "ON")) Then Continue For
                If nos(k).Tipo = "g" AndAlso k > ii Then g = True
                r.Add(nos(k))
            Next
            Return Sql(Expr(r, ctx))
        End If
        Return Traduz(nos, ctx)
    End Function

    ' ALTER TABLE t [WITH CHECK|NOCHECK] ADD def, .. | ALTER COLUMN c type ..; CHECK/NOCHECK
    ' CONSTRAINT is dropped.
    Friend Function AlterarTabela(ByVal nos As List(Of No), ByVal ctx As Contexto) As List(Of String)
        Dim r As New List(Of String)
        If Not Palavra(Ve(nos, 1), "TABLE") Then r.Add(Traduz(nos, ctx)) : Return r
        Dim j As Integer = Indice(nos, 2, "ADD", "ALTER", "WITH", "CHECK", "NOCHECK", "DROP")
        If j < 0 Then r.Add(Traduz(nos, ctx)) : Return r
        Dim cab As String = "ALTER TABLE " & Sql(Expr(nos.GetRange(2, j - 2), ctx))
        If Palavra(nos(j), "WITH") Then j += 2
        If Palavra(nos(j), "CHECK", "NOCHECK") Then Return r
        If Palavra(nos(j), "ADD") Then
            Dim ident As String = Nothing, semente As String = Nothing, chave As String = Nothing
            Dim defs As New List(Of String)
            For Each d As List(Of No) In Dividir(nos.Skip(j + 1), ",")
                Dim f As Integer = Indice(d, 0, "FOR")
                If Palavra(d(0), "CONSTRAINT") AndAlso Palavra(Ve(d, 2), "DEFAULT") AndAlso f > 0 Then
                    ' ADD CONSTRAINT DF DEFAULT (x) FOR col
                    defs.Add("ALTER COLUMN " & Sql({d(f + 1)}) & " SET DEFAULT " & ValorOmissao(d.GetRange(3, f - 3), ctx))
                Else
                    defs.Add("ADD " & Definicao(d, ctx, ident, semente, chave))
                End If
            Next
            If ident IsNot Nothing AndAlso Not String.Equals(ident, chave, StringComparison.OrdinalIgnoreCase) Then defs.Add("ADD KEY (`" & ident & "`)")
            r.Add(cab & " " & String.Join(", ", defs))
        ElseIf Palavra(nos(j), "ALTER") AndAlso Palavra(Ve(nos, j + 1), "COLUMN") Then
            r.Add(cab & " MODIFY COLUMN " & Definicao(nos.Skip(j + 2).ToList(), ctx, Nothing, Nothing, Nothing))
        Else
            r.Add(cab & " " & Traduz(nos.Skip(j), ctx))
        End If
        Return r
    End Function

    ' One column or table constraint of CREATE TABLE / ALTER TABLE ADD.
    Private Function Definicao(ByVal d As List(Of No), ByVal ctx As Contexto, ByRef ident As String, ByRef semente As String, ByRef chave As String) As String
        Dim partes As New List(Of String)
        Dim k As Integer
        Dim restricao As Boolean = Palavra(d(0), "CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX", "KEY")
        If restricao Then
            k = 0
        Else
            ' A computed column (name AS expression) is refused here, though SQL Server accepts it
            ' in CREATE TABLE and ALTER TABLE ADD.
            If Palavra(Ve(d, 1), "AS") Then Throw New NaoSuportado("colunas calculadas")
            partes.Add(Sql({New No(d(0).Tipo, d(0).Texto, False)}))
            partes.Add(TipoSQL(d, 1))
            k = If(Ve(d, 2)?.Tipo = "g", 3, 2)
        End If
        While k < d.Count
            Dim n As No = d(k)
            If Palavra(n, "IDENTITY") Then
                partes.Add("AUTO_INCREMENT") : ident = d(0).Texto
                If Ve(d, k + 1)?.Tipo = "g" Then
                    k += 1
                    ' Only the seed of IDENTITY(seed, increment) is kept; the increment is
                    ' dropped, so IDENTITY(1, 5) numbers rows 1, 2, 3 rather than 1, 6, 11 as SQL
                    ' Server would.
                    semente = Sql(Dividir(d(k).Filhos, ",")(0))
                End If
            ElseIf Palavra(n, "CONSTRAINT") AndAlso Not restricao Then
                k += 1
            ElseIf Palavra(n, "DEFAULT") Then
                Dim v As New List(Of No)
                k += 1
                If Sinal(Ve(d, k), "-") Then v.Add(d(k)) : k += 1
                v.Add(d(k))
                If d(k).Tipo = "w" AndAlso Ve(d, k + 1)?.Tipo = "g" Then k += 1 : v.Add(d(k))
                partes.Add("DEFAULT " & ValorOmissao(v, ctx))
            ElseIf Palavra(n, "PRIMARY") Then
                If restricao Then
                    Dim g As No = d.Find(Function(x) x.Tipo = "g")
                    If g IsNot Nothing AndAlso g.Filhos.Count > 0 Then chave = g.Filhos(0).Texto
                    partes.Add("PRIMARY")
                Else
                    chave = d(0).Texto : partes.Add("PRIMARY KEY") : k += 1
                End If
            ElseIf Palavra(n, "CLUSTERED", "NONCLUSTERED", "ROWGUIDCOL") Then
            ElseIf Palavra(n, "COLLATE") Then
                ' The collation name is skipped and the column takes the table's default
                ' collation, unlike SQL Server, which applies the COLLATE given.
                k += 1
            ElseIf Palavra(n, "NOT") AndAlso Palavra(Ve(d, k + 1), "FOR") Then
                k += 2
            ElseIf Palavra(n, "WITH") Then
                k += If(Ve(d, k + 1)?.Tipo = "g", 1, 3)
            ElseIf Palavra(n, "ON") AndAlso Not Palavra(Ve(d, k + 1), "DELETE", "UPDATE") Then
                k += 1
            Else
                partes.Add(Sql(Expr(New List(Of No) From {n}, ctx)))
            End If
            k += 1
        End While
        Return String.Join(" ", partes)
    End Function

    ' DEFAULT ((0)) -> 0, (getdate()) -> (NOW(3)), N'x' -> 'x'.
    Private Function ValorOmissao(ByVal v As List(Of No), ByVal ctx As Contexto) As String
        While v.Count = 1 AndAlso v(0).Tipo = "g"
            v = v(0).Filhos
        End While
        Dim e As String = Sql(Expr(v, ctx))
        Dim literal As Boolean = (v.Count = 1 AndAlso (v(0).Tipo = "n" OrElse v(0).Tipo = "s" OrElse Palavra(v(0), "NULL"))) OrElse
            (v.Count = 2 AndAlso Sinal(v(0), "-") AndAlso v(1).Tipo = "n")
        Return If(literal, e, "(" & e & ")")
    End Function

End Module
