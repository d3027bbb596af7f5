Imports System.Data.SqlClient

' Connections to the SQL Server stand-in that run.sh starts, through the program's own BD.Ligacao.
Public Module Bd

    Public ReadOnly PasswordSA As String = If(Environment.GetEnvironmentVariable("SA_PASSWORD"), "quaritix")
    ' The server as the program names it: the stand-in on this machine.
    Public ReadOnly Servidor As String = If(Environment.GetEnvironmentVariable("SERVIDOR_BD"), "(LOCAL)")

    Public Function Texto(ByVal baseDados As String) As String
        Return "Persist Security Info=False;User ID=sa;Password=" & PasswordSA & _
               ";Initial Catalog=" & baseDados & ";Data Source=" & Servidor
    End Function

    ' Consultar and Ligacao report their progress to the main window's status bar; without the
    ' main window they get a status bar of their own.
    Public Sub BarraDeEstado()
        Dim barra As New System.Windows.Forms.StatusBar
        Dim painel As New System.Windows.Forms.StatusBarPanel
        barra.Panels.Add(painel)
        seguros.Funcoes._neNotificarEstado = New seguros.recursos.notificarEstado(painel)
    End Sub

    Public Function Ligacao(ByVal baseDados As String) As seguros.BD.Ligacao
        BarraDeEstado()
        Dim lg As New seguros.BD.Ligacao
        lg.ligacaoString = Texto(baseDados)
        Return lg
    End Function

    ' Runs T-SQL on a database (or master) and fails the test on an error.
    Public Sub Executar(ByVal baseDados As String, ByVal sql As String)
        Using cn As New SqlConnection(Texto(baseDados))
            cn.Open()
            Using cm As New SqlCommand(sql, cn)
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Function Escalar(ByVal baseDados As String, ByVal sql As String) As Object
        Using cn As New SqlConnection(Texto(baseDados))
            cn.Open()
            Using cm As New SqlCommand(sql, cn)
                Return cm.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Sub Recriar(ByVal baseDados As String)
        Try
            Executar("master", "DROP DATABASE [" & baseDados & "]")
        Catch ex As SqlException
            ' it did not exist
        End Try
        Executar("master", "CREATE DATABASE [" & baseDados & "]")
    End Sub

End Module
