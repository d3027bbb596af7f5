' Licence activation form: it shows a code generated by Funcoes.encriptarSerial and checks a typed
' licence by decrypting it and comparing it with that code plus a suffix for the chosen option. On
' a match it stores the licence text in the registry under a value named after that option, then
' ends the application. The request button reuses the link handler to open a pre-filled mail.
Namespace Apoio
Public Class fmLicenca
    Inherits System.Windows.Forms.Form

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub Licenca_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This is the code the user sends when requesting a licence, and the same value
        ' btLegalizar_Click compares against.
        txCodigo.Text = Funcoes.encriptarSerial()
    End Sub

    Private Sub btLegalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLegalizar.Click
        Dim Reg As recursos.RegistryLocal
        Dim codigo, licenca, chave As String

        codigo = Funcoes.encriptarSerial()
        licenca = Funcoes.desencriptar(txLicenca.Text)
        ' The suffix depends on the option: with code "X", import expects "Xi", analyses expects
        ' "Xa", and the application option expects plain "X".
        If rbImportacao.Checked Then
            codigo &= "i"
        ElseIf rbAnalises.Checked Then
            codigo &= "a"
        End If
        ' Or does not short-circuit, so all three tests run; empty text or a failed decryption is
        ' rejected whatever the comparison gives.
        If txLicenca.Text = "" Or licenca = "" Or licenca <> codigo Then
            Erro.mMostrar("Licença", "Licença inválida", _
                "Contacte a Quaritix em www.quaritix.pt", _
                Erro.IconCaixa.Erro)
            Exit Sub
        End If

        Reg = New seguros.recursos.RegistryLocal
        ' If the key cannot be opened, the method returns silently and nothing is stored.
        If Reg.mAbrirChave(True) = False Then Exit Sub
        ' The value name follows the same option choice as the suffix, and the typed text is
        ' stored, not the decrypted one.
        If rbAplicacao.Checked Then
            chave = "Licenca"
        ElseIf rbImportacao.Checked Then
            chave = "i"
        Else
            chave = "a"
        End If
        Reg.mEscreverValor(chave, txLicenca.Text)
        Reg.mGravaEFecha()
        Windows.Forms.MessageBox.Show("O " & AssemblyInfo.Title & " foi legalizado com sucesso" & vbCrLf & "A aplicação terminará.", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Windows.Forms.Application.Exit()
    End Sub

    Private Sub lkQuaritix_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkQuaritix.LinkClicked
        Dim strDestino As String
        Dim prc As Process

        ' Any other sender, including Me from btPedirLicenca_Click, builds a mail message carrying
        ' the displayed code.
        If sender Is lkQuaritix Then
            strDestino = "http://www.quaritix.pt"
        Else
            strDestino = "mailto:sinfoseguros@quaritix.pt?subject=Pedido de licença para o " & AssemblyInfo.Title & _
                    "&body=Venho por este meio pedir a licença para o " & AssemblyInfo.Title & _
                    ". " & vbCrLf & "O código gerado é: " & txCodigo.Text & _
                    ". " & vbCrLf & "Agradeço o envio do mesmo para este e-mail o mais breve possível."
        End If

        prc = New Process
        With prc
            With .StartInfo
                .WorkingDirectory = "\"
                ' Shell execution makes the default handler open the URL or mail link.
                .UseShellExecute = True
                .FileName = strDestino
            End With
            Try
                .Start()
            Catch ex As Exception
                MessageBox.Show(ex.Message, AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End With
    End Sub

    Private Sub btPedirLicenca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPedirLicenca.Click
        ' Passing Me forces the mail branch, and e is never read.
        lkQuaritix_LinkClicked(Me, Nothing)
    End Sub

    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        Funcoes.abrirAjuda(Me, "licencaCodigo")
    End Sub
End Class
End Namespace
