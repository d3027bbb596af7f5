' Restores the system reports by running an SQL script from the application's script folder
' against the shared connection. The constructor sets a default folder on lpRelatorios. The
' confirm click checks that folder, asks the user, and reads the whole script. It then wraps the
' script in one transaction behind a delete of the system rows and puts the chosen folder into the
' script. Finally it runs the batch and closes the form with OK only if execution succeeds.
Imports seguros.Quaritix
Imports seguros.BD
Imports seguros.recursos.Funcoes
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Namespace Apoio
Public Class retaurarRelatorios

    ''' <summary>
    ''' The default folder is the relatorios subfolder of the application's startup directory; the
    ''' user may change it before confirming.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        lpRelatorios.pPasta = Application.StartupPath & "\relatorios\"
    End Sub

    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        ' Trim makes a folder of only spaces count as empty.
        If lpRelatorios.pPasta.Trim() = "" Then
            MessageBox.Show("Tem de preencher a pasta.", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' Button2 (No) is the default, so pressing Enter cancels the restore.
        If MessageBox.Show("Os relatórios criados pelo sistema irão ser restaurados. Quer mesmo continuar?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Return
        End If

        If Not ExisteFicheiro(Application.StartupPath & "\script\relatorios.sql") Then
            MessageBox.Show("O ficheiro " & Application.StartupPath & "\script\relatorios.sql não existe", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Dim comando As SqlCommand
        Dim strComando As String
        Dim consulta As Consultar

        Dim Fstream As FileStream = New FileStream(Application.StartupPath & "\script\relatorios.sql", FileMode.Open, FileAccess.Read, FileShare.Read)
        Dim SRead As StreamReader = New StreamReader(Fstream, System.Text.Encoding.Default)
        SRead.BaseStream.Seek(0, SeekOrigin.Begin)
        strComando = SRead.ReadToEnd()
        SRead.Close()
        Fstream.Close()

        ' The system reports are deleted and the script recreates them, all in one batch and one
        ' transaction, so the script must re-insert every report flagged sistema = 1.
        strComando = "SET XACT_ABORT ON" & vbCrLf & "BEGIN TRANSACTION" & vbCrLf & "DELETE FROM relatorios WHERE (sistema = 1)" & vbCrLf & vbCrLf & strComando & vbCrLf & "COMMIT TRANSACTION"

        'substituir a linha do caminho
        strComando = Replace(strComando, "@caminho='C:\'", "@caminho='" & Replace(lpRelatorios.pPasta, "'", "''") & "'")

        ' The folder replaces the exact text @caminho='C:\' with single quotes doubled, so O'Brien
        ' becomes O''Brien and the SQL literal stays valid.
        comando = New SqlCommand(strComando, pLigacao.conexao)

        consulta = New Consultar

        If Not pLigacao.abrir() Then
            Return
        End If

        ' With XACT_ABORT ON, a failing statement rolls back the whole transaction, including the
        ' delete.
        If Not consulta.executarReader(comando) Then
            pLigacao.fechar()
            consulta.mostraErro(True)
            Return
        End If
        pLigacao.fechar()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
End Namespace
