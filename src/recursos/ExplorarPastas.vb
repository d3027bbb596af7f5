' Wraps a folder browser dialog. mMostrar shows it rooted at My Computer with the pDescricao text
' and keeps the selected path only on OK. pPasta then gives that path with a trailing backslash,
' or an empty string after a cancel or before any call.
Imports System.Windows.Forms.DialogResult
Namespace recursos
Public Class ExplorarPastas

    Private _stDescricao As String = "Escolha uma pasta:"
    Private _stDir As String = String.Empty
    ' The folder dialog of Windows Forms: Mono's FolderNameEditor.FolderBrowser has no ShowDialog.
    Private _fbExplorador As New Windows.Forms.FolderBrowserDialog

    Public Property pDescricao() As String
        Get
            Return _stDescricao
        End Get
        Set(ByVal Value As String)
            _stDescricao = Value
        End Set
    End Property
    ReadOnly Property pPasta() As String
        Get
            ' Empty means no folder chosen, and it is returned as empty rather than as a lone
            ' backslash.
            If _stDir.Length = 0 Then
                Return String.Empty
            End If
            ' Ensures callers can append a file name directly: "C:\Dados" becomes "C:\Dados\",
            ' while "C:\" is returned unchanged.
            If Not (Right(_stDir, 1) = "\") Then
                Return _stDir & "\"
            Else
                Return _stDir
            End If
        End Get
    End Property
    Public Function mMostrar() As Windows.Forms.DialogResult
        _fbExplorador.Description = _stDescricao
        _fbExplorador.RootFolder = Environment.SpecialFolder.MyComputer
        mMostrar = _fbExplorador.ShowDialog()
        If mMostrar = OK Then
            _stDir = _fbExplorador.SelectedPath
        Else
            ' Cleared on any non-OK result, so a cancelled dialog does not leave the previous
            ' choice in pPasta.
            _stDir = String.Empty
        End If
    End Function

End Class
End namespace
