' A dialog that confirms a typed accountability number (prestação) belongs to the agent, company
' and direct/normal kind passed to the constructor. The constructor stores these filters, and the
' OK click checks the number, opens the shared connection and runs a parameterised query. It
' closes the connection before comparing the returned ID with the typed text, and sets
' DialogResult to OK only on a match.
Imports System.windows.forms
Imports seguros.BD
Imports System.Data.SqlClient

Namespace Apoio
Public Class EscolherPrestacoes
    Inherits Quaritix.QuaritixForm

    Private _stAgente, _stCompanhia As String
    Private _blDirectos As Boolean

    Public Sub New(ByVal stAgenteAux As String, ByVal stCompanhiaAux As String, ByVal blDirectosAux As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        _stAgente = stAgenteAux
        _stCompanhia = stCompanhiaAux
        _blDirectos = blDirectosAux
        ' The label tells the user which receipt kind the lookup is limited to.
        lbTipo.Text = IIf(_blDirectos, "Directos", "Normais")

    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        If Not IsNumeric(txIDPrestacao.Text) Then
            MessageBox.Show(txIDPrestacao.Text & " não é uma prestação de contas", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If Not pLigacao.abrir() Then Exit Sub
        Dim cmmd As New SqlCommand("SELECT IDPrestacao FROM prestacao WHERE IDAgente = @IDAgente AND IDCompanhia = @IDCompanhia" & _
                            " AND directos = @directos AND IDPrestacao = @IDPrestacao ORDER BY IDPrestacao", pLigacao.conexao)
        ' A Nothing agent or company is sent as an empty string, so the parameter still carries a
        ' value.
        cmmd.Parameters.AddWithValue("@IDAgente", If(_stAgente, String.Empty))
        cmmd.Parameters.AddWithValue("@IDCompanhia", If(_stCompanhia, String.Empty))
        ' The boolean flag is stored as 1 or 0 in the directos column.
        cmmd.Parameters.AddWithValue("@directos", IIf(_blDirectos, 1, 0))
        cmmd.Parameters.AddWithValue("@IDPrestacao", txIDPrestacao.Text)
        Dim resultado As New Consultar
        Dim idPrestacao
        ' On failure the connection is closed before the error is shown, so it is never left open.
        If Not resultado.executarReader(cmmd, idPrestacao) Then
            pLigacao.fechar()
            resultado.mostraErro(True)
            Exit Sub
        End If
        pLigacao.fechar()
        ' The comparison is textual, so the returned ID must match the typed text exactly, or the
        ' user is told the accountability is missing or of the other kind.
        If CStr(idPrestacao) <> txIDPrestacao.Text Then
            MessageBox.Show("Prestações de contas " & txIDPrestacao.Text & " não existe ou não é do tipo recibos " & IIf(_blDirectos, "directos", "normais"), AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub
End Class
End Namespace
