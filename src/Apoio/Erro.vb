' A modal dialog that shows a title, an icon, a message and a details box that can be hidden.
' Callers normally use the shared mMostrar, which creates the form and calls the Show overload.
' Show resets the cursor, calls _neNotificarEstado.mRestaurar, fills the controls, sets
' _fmPrincipal as owner and blocks in ShowDialog. When the dialog closes, mMostrar disposes the
' icon bitmap and then the form.
Namespace Apoio
Public Class Erro
    ' O icon que aparecera no canto esquerdo da mensagem
    Public Enum IconCaixa
        Erro
        Informacao
        Exclamacao
        Questao
        Aviso
    End Enum

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Shared Sub mMostrar(ByVal stTituloAux As String, ByVal stMensagemAux As String, ByVal stDetalhesAux As String, Optional ByVal icIconAux As IconCaixa = IconCaixa.Informacao)
        Using fmAux As New Erro()
            fmAux.Show(stTituloAux, stMensagemAux, stDetalhesAux, icIconAux)
            ' The bitmap created by ToBitmap in Show is disposed here, after ShowDialog has
            ' returned.
            If fmAux.pcIcon.Image IsNot Nothing Then fmAux.pcIcon.Image.Dispose()
        End Using
    End Sub

    Public Overloads Sub Show(ByVal stTituloAux As String, ByVal stMensagemAux As String, ByVal stDetalhesAux As String, Optional ByVal icIconAux As IconCaixa = IconCaixa.Informacao)
        ' Faco isto, porque o form pai está com o resultset aberto, e
        ' não pode trabalhar assincronamente

        If System.Windows.Forms.Cursor.Current IsNot Cursors.Default Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If


        _neNotificarEstado.mRestaurar()

        Me.Text = stTituloAux & " - " & AssemblyInfo.Title

        ' Isto é para evitar files nos icons
        Select Case icIconAux
            Case IconCaixa.Erro
                pcIcon.Image = SystemIcons.Error.ToBitmap()
            Case IconCaixa.Informacao
                pcIcon.Image = SystemIcons.Information.ToBitmap()
            Case IconCaixa.Exclamacao
                pcIcon.Image = SystemIcons.Exclamation.ToBitmap()
            Case IconCaixa.Questao
                pcIcon.Image = SystemIcons.Question.ToBitmap()
            Case IconCaixa.Aviso
                pcIcon.Image = SystemIcons.Warning.ToBitmap()
        End Select

        txMensagem.Text = stMensagemAux
        txDetalhes.Text = stDetalhesAux

        Me.Owner = _fmPrincipal
        ' This call blocks until btFechar or the window's close button ends the dialog.
        ShowDialog()

        ' Para nao haver problema de contactos
        Application.DoEvents()

    End Sub

    Private Sub btDetalhe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDetalhe.Click
        txDetalhes.Visible = Not txDetalhes.Visible

        ' The width stays at 314; only the height changes, from 152 collapsed to 290 expanded.
        If txDetalhes.Visible = True Then
            Me.ClientSize = New System.Drawing.Size(314, 290)
        Else
            Me.ClientSize = New System.Drawing.Size(314, 152)
        End If
    End Sub

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Close()
    End Sub

    Private Sub Erro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form always opens at the collapsed height, whatever size the designer sets.
        Me.ClientSize = New System.Drawing.Size(314, 152)
    End Sub
End Class

End Namespace
