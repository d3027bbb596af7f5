Namespace Apoio
Public Class variavel

    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Text = "Receber parâmetro" & " - " & AssemblyInfo.Title
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        ' btOk has no DialogResult in the designer, unlike btCancelar, so OK is set here for the
        ' caller to check.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub variavel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txValor.Text = ""
        Me.txValor.Focus()
    End Sub

End Class
End Namespace
