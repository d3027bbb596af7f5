' Stand-in for the Word application object: not the real Word. CreateObject("Word.Application")
' returns this class through its ProgId: Mono's Visual Basic runtime looks for a class with that
' ProgId in the calling program and in every .dll and .exe of the program's folder, so this library
' only has to be copied there. It has no window; its documents are plain text files (Documento.vb).

Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Word

    <ProgId("Word.Application")>
    Public Class ApplicationClass
        Implements Application, Documents

        Private _blVisivel As Boolean

        ' Kept only: there is no window to show.
        Private Property Visible As Boolean Implements Application.Visible
            Get
                Return _blVisivel
            End Get
            Set(ByVal value As Boolean)
                _blVisivel = value
            End Set
        End Property

        Private ReadOnly Property Documents As Documents Implements Application.Documents
            Get
                Return Me
            End Get
        End Property

        ' A missing file throws FileNotFoundException, which cartaWord shows.
        Private Function Open(ByVal FileName As Object) As _Document Implements Documents.Open
            Return New Documento(CStr(FileName))
        End Function

        Private Function Add() As _Document Implements Documents.Add
            Return New Documento(Nothing)
        End Function

    End Class

End Namespace
