' Stand-in for SQL Server: not the real server. A small console program that speaks TDS 7.4 to the
' program's System.Data.SqlClient on 127.0.0.1 and hands every statement on to MariaDB through
' MySqlConnector. Logins are MariaDB accounts; "Initial Catalog" is the MariaDB database.
'
' The T-SQL subset that src/script/ keeps to, and that Traducao*.vb turns into MariaDB's
' ---------------------------------------------------------------------------------------
' Batches
'   * A script file is one batch. Statements may end with ";" or not; a new statement starts at a
'     statement keyword (SELECT, INSERT, UPDATE, DELETE, SET, DECLARE, IF, WHILE, BEGIN, END, ELSE,
'     RETURN, EXEC/EXECUTE, CREATE, ALTER, DROP, TRUNCATE, PRINT, RAISERROR, COMMIT, ROLLBACK)
'     outside parentheses and CASE..END. Comments: -- and /* */.
'   * Names: plain or [bracketed]; a "dbo." prefix is dropped. Strings '..' and N'..', with ''
'     inside; a backslash is an ordinary character (the session must not set NO_BACKSLASH_ESCAPES).
'     Table names are matched without regard to case.
' Types (T-SQL -> MariaDB)
'   bit -> TINYINT(1); tinyint -> TINYINT UNSIGNED; smallint, int, bigint as they are;
'   float -> DOUBLE; real -> FLOAT; money -> DECIMAL(19,4); smallmoney -> DECIMAL(10,4);
'   decimal(p,s)/numeric(p,s) as they are; datetime, smalldatetime, datetime2 -> DATETIME(3);
'   date; nvarchar(n)/varchar(n) -> VARCHAR(n) (MEDIUMTEXT above 1000); nchar(n)/char(n) -> CHAR(n);
'   ntext, text, nvarchar(max), varchar(max) -> LONGTEXT; uniqueidentifier -> CHAR(36); image -> LONGBLOB.
' Tables
'   CREATE TABLE t (col type [IDENTITY[(seed,1)]] [NULL | NOT NULL] [CONSTRAINT n] [DEFAULT (expr)]
'                   [PRIMARY KEY], ... [, CONSTRAINT name PRIMARY KEY|UNIQUE [CLUSTERED] (c1, ...)]
'                   [, FOREIGN KEY (c) REFERENCES u (c)]) [ON [PRIMARY]]
'   An IDENTITY column becomes AUTO_INCREMENT (with a KEY of its own when the primary key does not
'   start with it). DEFAULT (getdate()) becomes DEFAULT (NOW(3)), DEFAULT ((0)) DEFAULT 0.
'   ALTER TABLE t [WITH NOCHECK] ADD <column or constraint>, ... | ADD CONSTRAINT d DEFAULT (x) FOR c |
'   ADD CONSTRAINT f FOREIGN KEY (c1, ...) REFERENCES u (c1, ...) [ON DELETE CASCADE] [ON UPDATE CASCADE]
'   (InnoDB; a refused delete or insert is error 547, and a cascade fires no trigger) |
'   ALTER COLUMN c type; CREATE [UNIQUE] [NONCLUSTERED] INDEX i ON t (c, ...); DROP TABLE/VIEW/PROC.
'   SET IDENTITY_INSERT t ON|OFF, SET NOCOUNT and the other SET options are dropped (MariaDB
'   takes explicit values for an AUTO_INCREMENT column anyway).
' Expressions (anywhere)
'   ISNULL, COALESCE, NULLIF, GETDATE(), GETUTCDATE(), DATEADD(part, n, d), DATEDIFF(part, a, b),
'   DATEPART(part, d), YEAR, MONTH, DAY (part: year, quarter, month, week, day, hour, minute, second
'   and their abbreviations), CAST(x AS type), CONVERT(type, x [, 103|104|105|108|112|120|23]),
'   CASE, IIF, UPPER, LOWER, LEN, LEFT, RIGHT, SUBSTRING, LTRIM, RTRIM, REPLACE, CHARINDEX,
'   REPLICATE, STR, ISNUMERIC, NEWID(), aggregates, [NOT] EXISTS, IN, LIKE (also with [..] classes,
'   as REGEXP), SELECT [DISTINCT] TOP n (-> LIMIT n at the end of that SELECT; TOP 100 PERCENT is
'   dropped), SELECT name = expr (an alias), @@IDENTITY/SCOPE_IDENTITY() (-> LAST_INSERT_ID()),
'   @@ROWCOUNT (-> ROW_COUNT(), which counts DML only), dbo.f(..) of a function of the scripts,
'   CAST(FLOOR(CAST(d AS FLOAT)) AS DATETIME) (the date part of d).
'   "+" joins strings (-> CONCAT) when one side is a string literal, a text variable or parameter,
'   a text column (its type is read from the database), or a function that gives text; otherwise
'   it adds. A date plus or minus a number adds days: GETDATE(), DATEADD(..), CAST(.. AS DATETIME),
'   MAX/MIN(date column), a datetime variable or a date column, +/- a number or variable.
' Views
'   CREATE VIEW v [(cols)] AS SELECT ...   (joins, GROUP BY, HAVING, UNION [ALL], subqueries)
' Functions
'   CREATE FUNCTION dbo.f (@a type, ...) RETURNS type AS BEGIN <statements> RETURN expr END
'   (scalar only; its parameters become p_<name>).
' Procedures
'   CREATE PROC[EDURE] p [(]@a type [= default] [OUTPUT], ...[)] AS [BEGIN] <statements> [END]
'   Statements: DECLARE @v type [= x] [, ...], SET @v = expr, SET @v += expr,
'   SELECT @v = expr [, @w = expr] [FROM ...] (a row that is not found leaves them unchanged),
'   IF cond <statement or BEGIN..END> [ELSE ...], IF [NOT] EXISTS (SELECT ..), WHILE cond BEGIN .. END
'   with BREAK/CONTINUE, RETURN [n], INSERT/UPDATE/DELETE/SELECT (a SELECT that assigns no variable
'   returns a result set to the caller), UPDATE t SET .. FROM t [x] JOIN .. WHERE ..,
'   DELETE [FROM] t WHERE .., DELETE t FROM t JOIN .., EXEC p @a = x, @b = @v OUTPUT / EXEC p x, y,
'   RAISERROR('text', 16, 1) (-> SIGNAL). No SET NOCOUNT: MariaDB reports the row count of the
'   last statement that ran (SELECT @a=.., @b=.. FROM .. counts as one row).
'   BEGIN TRAN/COMMIT/ROLLBACK inside a procedure are dropped: it runs in the caller's transaction.
'   In MariaDB the procedure keeps its name; its parameters keep their order and are named
'   p_<name without @>, IN for plain ones and INOUT for OUTPUT ones; variables become v_<name>.
'   The replacement calls it by name, gives NULL for a parameter the caller leaves out (a default
'   that is not NULL is then applied in the body), and sends the INOUT values back.
' Triggers
'   CREATE TRIGGER tr ON t FOR|AFTER INSERT|UPDATE|DELETE [, ...] AS <statements as in procedures>:
'   one MariaDB AFTER ... FOR EACH ROW trigger per event (tr, or tr_insert/tr_update/tr_delete),
'   where "inserted" and "deleted" (after FROM, JOIN or ",") are the current row (NEW/OLD, or no row)
'   and IF UPDATE(col) compares NEW and OLD. MariaDB limits: a trigger may not change its own table,
'   nor a table that the statement firing it reads; a trigger's SELECT without variables is dropped;
'   ROLLBACK in a trigger fails the statement.
' Top-level batches (cconteudo.sql + conteudo.sql, filtros.sql, relatorios.sql, program SQL)
'   Every statement of the procedures' list; the variables are MariaDB user variables (@v, set to
'   NULL by DECLARE); an IF/WHILE/BEGIN..END runs as BEGIN NOT ATOMIC .. END, and a batch with
'   RETURN runs as one such block. #temp tables become TEMPORARY tables tmp_<name>.
' Not supported (the batch fails with a message): cursors, table variables, TRY/CATCH, EXEC of a
' string, INSERT .. EXEC, table-valued functions, computed columns, INSTEAD OF triggers, GOTO,
' MERGE. Anything outside this list is not promised.

Imports System.Configuration
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Module Servidor
    ' Settings (App.config, appSettings): Porta, MariaDBServidor, MariaDBPorta, MariaDBSocket.
    Public MariaDBServidor As String
    Public MariaDBPorta As Integer
    Public MariaDBSocket As String

    Public Sub Main()
        Dim cfg = ConfigurationManager.AppSettings
        Dim porta As Integer = CInt(If(cfg("Porta"), "1433"))
        MariaDBServidor = If(cfg("MariaDBServidor"), "127.0.0.1")
        MariaDBPorta = CInt(If(cfg("MariaDBPorta"), "3306"))
        MariaDBSocket = If(cfg("MariaDBSocket"), "/run/mysqld/mysqld.sock")
        Dim escuta As New TcpListener(IPAddress.Loopback, porta)
        escuta.Start()
        Console.WriteLine("SqlServer: à escuta em 127.0.0.1:" & porta & ", MariaDB em " & MariaDBServidor & ":" & MariaDBPorta)
        Dim agenda As New Thread(AddressOf Admin.Agenda) With {.IsBackground = True}
        agenda.Start()
        Do
            Dim cliente As TcpClient = escuta.AcceptTcpClient()
            cliente.NoDelay = True
            Dim s As New Sessao(cliente)
            Dim t As New Thread(AddressOf s.Correr) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub
End Module
