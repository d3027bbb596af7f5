Namespace Apoio
Partial Class servidor
    Inherits seguros.Quaritix.QuaritixForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Const _stTermina As String = vbCrLf & "A aplicação terminará."
    Private Const _stNomeBDDemo As String = "QuaritixSeguros"
    Public Shared _stNomeBD As String = "QuaritixSeguros"

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbCabecalho As System.Windows.Forms.Label
    Friend WithEvents lbDica As System.Windows.Forms.Label
    Friend WithEvents btSeguinte As System.Windows.Forms.Button
    Friend WithEvents btAnterior As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rbAlteraBD As System.Windows.Forms.RadioButton
    Friend WithEvents rbCriarBD As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents rbCopias As System.Windows.Forms.RadioButton
    Friend WithEvents txPassword As System.Windows.Forms.TextBox
    Friend WithEvents txUtilizador As System.Windows.Forms.TextBox
    Friend WithEvents txBaseDados As System.Windows.Forms.TextBox
    Friend WithEvents txServidor As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents plVaziaDemo As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents rbBdVazia As System.Windows.Forms.RadioButton
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents rbBdDemo As System.Windows.Forms.RadioButton
    Friend WithEvents plPlano As System.Windows.Forms.Panel
    Friend WithEvents lbPlanos As System.Windows.Forms.ListBox
    Friend WithEvents btGravarPlano As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lpRelatorios As seguros.recursos.localizarPasta
    Friend WithEvents btRemoverPlano As System.Windows.Forms.Button
    Friend WithEvents txPlanoNome As System.Windows.Forms.TextBox
    Friend WithEvents txIDColaborador As System.Windows.Forms.TextBox
    Friend WithEvents txConfirmacao As System.Windows.Forms.TextBox
    Friend WithEvents dpHoraPlano As System.Windows.Forms.DateTimePicker
    Friend WithEvents plRestaurar As System.Windows.Forms.Panel
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents pbTotal As System.Windows.Forms.ProgressBar
    Friend WithEvents pbTarefa As System.Windows.Forms.ProgressBar
    Friend WithEvents rbApagarBD As System.Windows.Forms.RadioButton
    Friend WithEvents plFim As System.Windows.Forms.Panel
    Friend WithEvents plCopiarRestaurar As System.Windows.Forms.Panel
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents rbRestaurar As System.Windows.Forms.RadioButton
    Friend WithEvents rbPlano As System.Windows.Forms.RadioButton
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents plEntrada As System.Windows.Forms.Panel
    Friend WithEvents btAjuda As System.Windows.Forms.Button
    Friend WithEvents plLogin As System.Windows.Forms.Panel
    Friend WithEvents btTestarLogin As System.Windows.Forms.Button
    Friend WithEvents lbEstado As System.Windows.Forms.Label
    Friend WithEvents rbEntrar As System.Windows.Forms.RadioButton
    Friend WithEvents rbDemoRapido As System.Windows.Forms.RadioButton
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents plPreEntrada As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lpPastaBD As seguros.recursos.localizarPasta
    Friend WithEvents flRestaurar As seguros.recursos.localizarFicheiro
    Friend WithEvents plIntervenientes As System.Windows.Forms.Panel
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents plPastaBD As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txNovaPass As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txNomeAgente As System.Windows.Forms.TextBox
    Friend WithEvents txNomeColaborador As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents plSA As System.Windows.Forms.Panel
    Friend WithEvents plPastas As System.Windows.Forms.Panel
    Friend WithEvents lpRepositorio As seguros.recursos.localizarPasta
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txIDAgente As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents rbSA As System.Windows.Forms.RadioButton
    Friend WithEvents lbTituloPlanos As System.Windows.Forms.Label
    Friend WithEvents lpPastaCopia As seguros.recursos.localizarPasta
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
End Class
End Namespace
