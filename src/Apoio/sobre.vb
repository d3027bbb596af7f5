' Shows an about dialog that fills its caption, icon and labels from assembly metadata and the
' owner form's icon on load. It also opens web pages, a mail link or a local terms file when a
' link or picture is clicked. Picture clicks are forwarded to the link handler, which picks a
' target by identity checks on the sender.
Namespace Apoio
Public Class Sobre

    Private Sub Sobre_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "Sobre " & AssemblyInfo.Title
            ' Needs Owner to be set before the form is shown; otherwise the exception is caught
            ' and shown in a message box.
            Me.Icon = Me.Owner.Icon

            Me.pcIcon.Image = Me.Owner.Icon.ToBitmap()
            Me.lbNome.Text = AssemblyInfo.Title
            Me.lbVersao.Text = String.Format("Versão {0}", AssemblyInfo.Version)
            Me.lbCopyRigth.Text = AssemblyInfo.Copyright
            Me.lbDescricao.Text = AssemblyInfo.Description
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub links_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
     Handles lkTermos.LinkClicked, lkQuaritix.LinkClicked, lkMail.LinkClicked
        Dim wWebSite As String
        ' pcIcon is not in the Handles list and reaches this branch only through imagens_Click.
        If sender Is Me.pcIcon Then
            wWebSite = "http://www.vendor.example/?L=produto"

        ElseIf sender Is Me.pcQuaritix Or sender Is Me.lkQuaritix Then
            wWebSite = "http://www.vendor.example"

        ElseIf sender Is Me.lkMail Then
            wWebSite = "mailto:suporte@vendor.example"

        ElseIf sender Is Me.lkTermos Then
            wWebSite = System.Windows.Forms.Application.StartupPath & "\Condicoes.txt"

        Else
            ' Senders not listed above open nothing.
            Exit Sub
        End If

        Dim oWebSite As New System.Diagnostics.Process

        With oWebSite.StartInfo
            .WorkingDirectory = "\"
            ' Shell execution lets the system open web addresses, mail links and the text file
            ' with their associated programs.
            .UseShellExecute = True
            .FileName = wWebSite
        End With

        Try
            oWebSite.Start()

        Catch exc As Exception
            MessageBox.Show(exc.Message, AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Disposing in Finally releases the Process object whether or not Start succeeded; a
            ' launched program keeps running.
            oWebSite.Dispose()
        End Try

    End Sub

    Private Sub imagens_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pcQuaritix.Click, pcIcon.Click
        ' Nothing is passed for the event args because the handler reads only the sender.
        links_LinkClicked(sender, Nothing)
    End Sub

End Class
End Namespace
