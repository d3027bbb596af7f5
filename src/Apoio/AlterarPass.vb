' Form that changes the password kept in the shared _pmPermissoes object, checking the old one and
' the confirmation first, and closing with OK only once saving succeeds.
Namespace Apoio
Public Class AlterarPass

    Public Sub New()
        MyBase.New()

        'Chamada necessária ao Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click

        If txAntiga.Text <> _pmPermissoes.pPass Then
            MessageBox.Show("A palavra-passe antiga está errada!", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If txNova.Text <> txConfirmacao.Text Then
            MessageBox.Show("A nova palavra-passe não está bem confirmada!", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' pPass is set before mGravarPass runs; if that returns False the old text is put back, so
        ' pPass is not left holding an unsaved password.
        _pmPermissoes.pPass = txNova.Text

        If Not _pmPermissoes.mGravarPass() Then
            _pmPermissoes.pPass = txAntiga.Text
            _pmPermissoes.mostraErro(True)
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub
End Class
End Namespace
