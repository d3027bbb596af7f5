' Stand-in for Microsoft Word's automation interfaces (Microsoft.Office.Interop.Word): not the real
' Word. Only the members that src/recursos/cartaWord.vb calls. ApplicationClass.vb is the class that
' CreateObject("Word.Application") returns; Documento.vb opens, merges and writes the documents.

Namespace Microsoft.Office.Interop.Word

    ''' <summary>Where MailMerge.Execute sends the merged records (the index of mailMerge.cbDestino).</summary>
    Public Enum WdMailMergeDestination
        wdSendToNewDocument = 0
        wdSendToPrinter = 1
        wdSendToEmail = 2
        wdSendToFax = 3
    End Enum

    Public Interface Application
        Property Visible As Boolean
        ReadOnly Property Documents As Documents
    End Interface

    Public Interface Documents
        Function Open(FileName As Object) As _Document
        Function Add() As _Document
    End Interface

    Public Interface _Document
        Sub [Select]()
        ReadOnly Property MailMerge As MailMerge
        Property Saved As Boolean
        Sub Close(SaveChanges As Boolean)
    End Interface

    Public Interface MailMerge
        Property MailAddressFieldName As String
        Property MailSubject As String
        Property MailAsAttachment As Boolean
        Property Destination As WdMailMergeDestination
        Sub OpenDataSource(Name As String)
        Sub Execute(Pause As Boolean)
    End Interface

End Namespace
