' A status window for long operations. Show(message) saves the current cursor, switches to the
' wait cursor, sets the caption and label, shows the form without blocking and pumps pending
' messages so it paints. The cursor is put back when the form closes or is hidden, but only if
' Show changed it. The cancel button raises a flag that the running code reads through pCancelou.
Namespace Apoio
Public Class Estado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The cursor in use before Show switched to the wait cursor; both restore handlers put it
    ''' back.
    ''' </summary>
    Private _crRato As Cursor = System.Windows.Forms.Cursor.Current
    ''' <summary>
    ''' Records what the last Show call asked for, so a call with False leaves the cursor untouched
    ''' on close or hide as well.
    ''' </summary>
    Private _blAlteraCursor As Boolean = True
    Private _blCancelou As Boolean = False

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Becomes True only in btCancelar_Click, so the working code must check it between its own
    ''' steps to react to the user.
    ''' </summary>
    Public ReadOnly Property pCancelou() As Boolean
        Get
            Return _blCancelou
        End Get
    End Property
    Public Overloads Sub Show(ByVal stMensagemAux As String, _
                Optional ByVal blAlteraCursorAux As Boolean = True)
        _blAlteraCursor = blAlteraCursorAux
        If blAlteraCursorAux Then
            _crRato = System.Windows.Forms.Cursor.Current
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        End If
        Me.Text = "Em processo - " & AssemblyInfo.Title
        lbEstado.Text = stMensagemAux
        ' Non-modal, so the caller's code keeps running on this thread while the window stays up.
        Me.Show()
        ' Processes pending messages so the window and label paint, and a cancel click can be
        ' handled, before the caller's work resumes.
        Application.DoEvents()
    End Sub

    Private Sub Estado_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If _blAlteraCursor Then System.Windows.Forms.Cursor.Current = _crRato
    End Sub

    ''' <summary>
    ''' Hiding the form does not raise Closing, so the cursor is also restored here when the form
    ''' becomes invisible.
    ''' </summary>
    Private Sub Estado_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
        Else
            If _blAlteraCursor Then System.Windows.Forms.Cursor.Current = _crRato
        End If
    End Sub

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click

        _blCancelou = True

    End Sub

    Private Sub btCancelar_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancelar.VisibleChanged
        ' With the button visible, the bar is undocked and keeps its layout position; with the
        ' button hidden, the bar docks to the bottom and fills the freed width.
        If btCancelar.Visible Then
            pbProgresso.Dock = DockStyle.None
        Else
            pbProgresso.Dock = DockStyle.Bottom
        End If
    End Sub
End Class
End namespace
