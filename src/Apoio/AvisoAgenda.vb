' Notice shown when agenda filters returned results: its check boxes write straight into the
' shared _afAgendaFiltros settings, the link opens the agenda form, and closing clears pFormAviso
' in that same object.
Namespace Apoio
Public Class AvisoAgenda

    Public Sub New()
        MyBase.New()

        'Chamada necessária ao Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub AvisoAgenda_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        pcIcon.Image = System.Drawing.SystemIcons.Information.ToBitmap
        ' Chr(13) & Chr(10) splits the hint into two lines.
        Dicas.mTexto("Clique na frase para visualizar quais os filtro que retornaram resultados" & Chr(13) & Chr(10) & _
                "Se desactivar a caixa ""Quero continuar a ser avisado"", não receberá mais este aviso durante a sessão.")
    End Sub

    Private Sub chContinuarAvisado_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chContinuarAvisado.CheckedChanged
        ' Unchecking turns off further notices for the session, as the hint says.
        _afAgendaFiltros.pMostrarAviso = chContinuarAvisado.Checked
    End Sub

    Private Sub chAgendaActiva_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chAgendaActiva.CheckedChanged
        _afAgendaFiltros.pExecutarAgenda = chAgendaActiva.Checked
    End Sub

    Private Sub lkFrase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkFrase.LinkClicked
        recursos.AgendaFiltros.mAbrirAgendaForm(False)
    End Sub

    Private Sub AvisoAgenda_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Drops the reference _afAgendaFiltros keeps to this form, so it does not point at a
        ' closed form.
        _afAgendaFiltros.pFormAviso = Nothing
    End Sub
End Class
End Namespace
