Imports System.Data.SqlClient
Imports Xunit

' The SQL Server stand-in, through the program's BD.Ligacao and BD.Consultar.
Public Class ServidorSql
    ''' <summary>
    ''' The name of the test database that Bd recreates, fills and queries.
    ''' </summary>
    Public Const Nome As String = "testes_tds"

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own Ligacao and runs after
    ''' the constructor has rebuilt the data.
    ''' </summary>
    Private ReadOnly _lg As seguros.BD.Ligacao = Bd.Ligacao(Nome)

    ' Every test starts from the same small database.
    Public Sub New()
        Bd.Recriar(Nome)
        ' Rows: SF owns products 1 (10.5) and 2 (20, inactive), and XX owns product 3 (30, with no
        ' creation date).
        Bd.Executar(Nome, "CREATE TABLE produtos (IDAgente nvarchar(10) NOT NULL, IDProduto bigint NOT NULL, nome nvarchar(50) NULL, " & _
                          "valor float NULL, dtCriacao datetime NULL, activo bit NOT NULL, " & _
                          "CONSTRAINT PK_produtos PRIMARY KEY (IDAgente, IDProduto))")
        Bd.Executar(Nome, "INSERT INTO produtos VALUES ('SF', 1, N'Automóvel', 10.5, '2026-01-02', 1)" & vbNewLine & _
                          "INSERT INTO produtos VALUES ('SF', 2, N'Casa', 20, '2026-02-03', 0)" & vbNewLine & _
                          "INSERT INTO produtos VALUES ('XX', 3, N'Vida', 30, NULL, 1)")
        ' For @PIDAgente SF, the procedure returns products 1 and 2, then a count of all rows (3,
        ' across every agent), and sets @Ptotal to 10.5 + 20 = 30.5.
        Bd.Executar(Nome, "CREATE PROCEDURE produtos_select @PIDAgente nvarchar(10), @Ptotal float OUTPUT AS" & vbNewLine & _
                          "SELECT IDProduto, nome FROM produtos WHERE IDAgente = @PIDAgente ORDER BY IDProduto" & vbNewLine & _
                          "SELECT COUNT(*) AS quantos FROM produtos" & vbNewLine & _
                          "SET @Ptotal = (SELECT SUM(valor) FROM produtos WHERE IDAgente = @PIDAgente)")
    End Sub

    ''' <summary>
    ''' Commands are bound to the test's connection. Tests that read through it open it with abrir
    ''' first, while SqlDataAdapter opens and closes a closed connection by itself when filling.
    ''' </summary>
    Private Function Comando(ByVal sql As String) As SqlCommand
        Return New SqlCommand(sql, _lg.conexao)
    End Function

    <Fact>
    Public Sub LeituraEscalarEContagem()
        Dim cons As New seguros.BD.Consultar
        Assert.True(_lg.abrir())
        ' For SF, the descending order makes product 2 the single row: Casa, 20, inactive.
        Dim cm As SqlCommand = Comando("SELECT TOP 1 nome, valor, dtCriacao, activo FROM produtos WHERE IDAgente = @PIDAgente ORDER BY IDProduto DESC")
        cm.Parameters.Add(seguros.Funcoes.criarParametro("PIDAgente", SqlDbType.NVarChar, "SF"))
        Dim dr As SqlDataReader = Nothing
        Assert.True(cons.executarReader(dr, cm))
        Assert.True(dr.Read())
        Assert.Equal("Casa", dr.GetString(0))
        Assert.Equal(20.0, dr.GetDouble(1))
        Assert.Equal(New Date(2026, 2, 3), dr.GetDateTime(2))
        Assert.False(dr.GetBoolean(3))
        Assert.False(dr.Read())
        dr.Close()

        Dim total As Object = Nothing
        ' This overload hands the scalar back through total.
        Assert.True(cons.executarReader(Comando("SELECT COUNT(*) FROM produtos"), total))
        Assert.Equal(3, CInt(total))

        cm = Comando("UPDATE produtos SET valor = valor + 1 WHERE IDAgente = 'SF'")
        ' The UPDATE touches the two SF rows, which pRegistosAfectos reports.
        Assert.True(cons.executarReader(cm))
        Assert.Equal(2, cons.pRegistosAfectos)

        ' A statement that changes nothing is the program's "record no longer exists".
        cons.pMostraRegistosAfectos = True
        Assert.True(cons.executarReader(Comando("DELETE FROM produtos WHERE IDProduto = 99")))
        Assert.False(cons.pSemErros)
        _lg.fechar()
    End Sub

    <Fact>
    Public Sub ProcedimentoComSaidaEDoisResultados()
        Dim cm As SqlCommand = Comando("produtos_select")
        cm.CommandType = CommandType.StoredProcedure
        cm.Parameters.Add(seguros.Funcoes.criarParametro("PIDAgente", SqlDbType.NVarChar, "SF"))
        cm.Parameters.Add("@Ptotal", SqlDbType.Float).Direction = ParameterDirection.Output
        Dim ds As New DataSet
        Assert.True(New seguros.BD.Consultar().fillDA(New SqlDataAdapter(cm), ds))
        ' The two SELECTs give two tables, and the output parameter is read after the fill has
        ' consumed every result.
        Assert.Equal(2, ds.Tables.Count)
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.Equal("Automóvel", ds.Tables(0).Rows(0)("nome"))
        Assert.Equal(3, CInt(ds.Tables(1).Rows(0)("quantos")))
        Assert.Equal(30.5, CDbl(cm.Parameters("@Ptotal").Value))
    End Sub

    <Fact>
    Public Sub ActualizacaoPeloCommandBuilder()
        Dim da As New SqlDataAdapter(Comando("SELECT * FROM produtos WHERE IDAgente = 'XX'"))
        ' The builder derives the INSERT and UPDATE from this single-table SELECT, which relies on
        ' the table's primary key.
        Dim cb As New SqlCommandBuilder(da)
        Dim ds As New DataSet
        Dim cons As New seguros.BD.Consultar
        Assert.True(cons.fillDA(da, ds, "produtos"))
        ds.Tables("produtos").Rows(0)("nome") = "Vida e saúde"
        Dim nova As DataRow = ds.Tables("produtos").NewRow
        ' valor and dtCriacao stay null, which those columns allow; activo is NOT NULL, so it is
        ' set.
        nova("IDAgente") = "XX" : nova("IDProduto") = 4 : nova("nome") = "Acidentes" : nova("activo") = False
        ds.Tables("produtos").Rows.Add(nova)
        ' GetChanges passes only the edited row and the added row.
        Assert.True(cons.updateDA(da, ds.GetChanges, ds, "produtos"))
        Assert.Equal("Vida e saúde", Bd.Escalar(Nome, "SELECT nome FROM produtos WHERE IDProduto = 3"))
        Assert.Equal("Acidentes", Bd.Escalar(Nome, "SELECT nome FROM produtos WHERE IDProduto = 4"))
    End Sub

    <Fact>
    Public Sub TransaccaoDesfeitaEErro()
        Assert.True(_lg.abrir())
        Dim tr As SqlTransaction = _lg.conexao.BeginTransaction
        Dim cm As SqlCommand = Comando("DELETE FROM produtos")
        ' SqlClient requires a command on a connection with a pending transaction to carry that
        ' transaction.
        cm.Transaction = tr
        Dim cons As New seguros.BD.Consultar
        Assert.True(cons.executarReader(cm))
        tr.Rollback()
        ' After the rollback all three rows are back, even though executarReader reported success.
        Assert.Equal(3, CInt(Bd.Escalar(Nome, "SELECT COUNT(*) FROM produtos")))

        ' A failing statement leaves the program's error state, with the server's message.
        Assert.False(cons.executarReader(Comando("SELECT nada FROM tabela_que_nao_existe")))
        Assert.False(cons.pSemErros)
        Assert.Contains("tabela_que_nao_existe", cons.pUltimaExcepcao)
        _lg.fechar()
    End Sub

End Class
