' A dialog that runs whatever SQL text the user typed against the shared connection. It asks for
' confirmation first, then closes the connection and reports either success or the error.
Imports System.Data.SqlClient
Imports seguros.BD

Namespace Apoio
Public Class ExecutarSQL
    Inherits Quaritix.QuaritixForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btExecutar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExecutar.Click
        ' No is the default button, so pressing Enter does not run the command.
        If MessageBox.Show("Quer mesmo executar o comando SQL?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
        Dim cmmd As New SqlCommand(txSQL.Text, pLigacao.conexao)
        If Not pLigacao.abrir() Then Exit Sub

        Dim resultado As New Consultar
        ' The connection is closed on both paths before any message is shown.
        If Not resultado.executarReader(cmmd) Then
            pLigacao.fechar()
            resultado.mostraErro(True)
            Exit Sub
        End If
        pLigacao.fechar()
        MessageBox.Show("O comando foi executado com sucesso", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
End Class
End Namespace
