' Stand-in for a Word document and its mail merge: not the real Word. A document is a plain text
' file. A merge field in it is written <<name>>, where name is a column of the data source as the
' letters wizard lists it (the header's name without "-" and ".", spaces as "_"); case is ignored and
' a marker that names no column is left as it is.
' The data source is the file cartaWord writes: a header line of quoted names, then one line per
' record, the fields separated by the current culture's list separator; blank lines are skipped.
' Execute writes into the folder "Word" under TEMP (the variable cartaWord uses; the system's
' temporary folder when it is not set), with <base> = <template name>-<yyyyMMdd-HHmmss>:
'   0 new document  <base>.txt             every record's letter, one after another, a form feed between
'   1 printer       <base>-impressora.txt  the same text, as the print job
'   2 e-mail        <base>-<n>.eml         one message a record: To the value of MailAddressFieldName,
'                                          Subject MailSubject, the letter as body or, with
'                                          MailAsAttachment, as the attached file <template name>.txt
'   3 fax           <base>-fax-<n>.txt     one letter a record
' A new document (Documents.Add) is the empty file Documento-<yyyyMMdd-HHmmss>.txt in that folder;
' opening a data source on it writes one marker a line for the source's fields, so that it can be
' edited into a template.

Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Word

    Friend Class Documento
        Implements _Document, MailMerge

        Private _stCaminho As String
        Private _stTexto As String
        Private _blNovo As Boolean
        Private _blGuardado As Boolean = True
        Private _stCampos As String()
        Private _lsRegistos As New List(Of String())
        Private _stCampoMail As String = ""
        Private _stAssunto As String = ""
        Private _blAnexo As Boolean
        Private _wdDestino As WdMailMergeDestination = WdMailMergeDestination.wdSendToNewDocument

        ''' <summary>Nothing makes a new document; a path opens that file.</summary>
        Friend Sub New(ByVal stCaminho As String)
            If stCaminho Is Nothing Then
                _blNovo = True
                _stTexto = ""
                _stCaminho = NomeLivre(PastaSaida(), "Documento-" & Now.ToString("yyyyMMdd-HHmmss"), ".txt")
                File.WriteAllText(_stCaminho, _stTexto)
            Else
                _stCaminho = stCaminho
                _stTexto = File.ReadAllText(stCaminho)
            End If
        End Sub

#Region "_Document"

        ' The selection has no bearing on the merge.
        Private Sub SelectAll() Implements _Document.Select
        End Sub

        Private ReadOnly Property Fusao As MailMerge Implements _Document.MailMerge
            Get
                Return Me
            End Get
        End Property

        Private Property Saved As Boolean Implements _Document.Saved
            Get
                Return _blGuardado
            End Get
            Set(ByVal value As Boolean)
                _blGuardado = value
            End Set
        End Property

        Private Sub Close(ByVal SaveChanges As Boolean) Implements _Document.Close
            If SaveChanges AndAlso Not _blGuardado Then File.WriteAllText(_stCaminho, _stTexto)
            _blGuardado = True
        End Sub

#End Region

#Region "MailMerge"

        Private Property MailAddressFieldName As String Implements MailMerge.MailAddressFieldName
            Get
                Return _stCampoMail
            End Get
            Set(ByVal value As String)
                _stCampoMail = value
            End Set
        End Property

        Private Property MailSubject As String Implements MailMerge.MailSubject
            Get
                Return _stAssunto
            End Get
            Set(ByVal value As String)
                _stAssunto = value
            End Set
        End Property

        Private Property MailAsAttachment As Boolean Implements MailMerge.MailAsAttachment
            Get
                Return _blAnexo
            End Get
            Set(ByVal value As Boolean)
                _blAnexo = value
            End Set
        End Property

        Private Property Destination As WdMailMergeDestination Implements MailMerge.Destination
            Get
                Return _wdDestino
            End Get
            Set(ByVal value As WdMailMergeDestination)
                _wdDestino = value
            End Set
        End Property

        Private Sub OpenDataSource(ByVal Name As String) Implements MailMerge.OpenDataSource
            Dim stSeparador As String = Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator
            Dim stCampos As String() = Nothing
            Dim lsRegistos As New List(Of String())

            For Each stLinha As String In File.ReadAllLines(Name)
                If stLinha = "" Then Continue For
                If stCampos Is Nothing Then
                    stCampos = Separar(stLinha, stSeparador)
                Else
                    lsRegistos.Add(Separar(stLinha, stSeparador))
                End If
            Next
            If stCampos Is Nothing OrElse String.Join("", stCampos) = "" Then
                Throw New InvalidDataException("A fonte de dados " & Name & " não tem cabeçalho.")
            End If

            For i As Integer = 0 To stCampos.Length - 1
                stCampos(i) = NomeCampo(stCampos(i))
            Next
            _stCampos = stCampos
            _lsRegistos = lsRegistos

            If _blNovo AndAlso _stTexto = "" Then
                For Each stCampo As String In _stCampos
                    _stTexto &= "<<" & stCampo & ">>" & vbCrLf
                Next
                File.WriteAllText(_stCaminho, _stTexto)
            End If
        End Sub

        ' Pause (stop at each merge error) has nothing to stop at: unknown markers stay as they are.
        Private Sub Execute(ByVal Pause As Boolean) Implements MailMerge.Execute
            If _stCampos Is Nothing Then Throw New InvalidOperationException("O documento não tem fonte de dados.")

            Dim stPasta As String = PastaSaida()
            Dim stModelo As String = NomeModelo()
            Dim stBase As String = stModelo & "-" & Now.ToString("yyyyMMdd-HHmmss")
            Dim n As Integer

            Select Case _wdDestino
                Case WdMailMergeDestination.wdSendToNewDocument, WdMailMergeDestination.wdSendToPrinter
                    Dim sbTexto As New StringBuilder
                    For Each stRegisto As String() In _lsRegistos
                        If sbTexto.Length > 0 Then sbTexto.Append(vbCrLf & Chr(12))
                        sbTexto.Append(Fundir(stRegisto))
                    Next
                    If _wdDestino = WdMailMergeDestination.wdSendToPrinter Then stBase &= "-impressora"
                    File.WriteAllText(NomeLivre(stPasta, stBase, ".txt"), sbTexto.ToString)

                Case WdMailMergeDestination.wdSendToEmail
                    Dim iEndereco As Integer = Indice(_stCampoMail)
                    If iEndereco < 0 Then
                        Throw New InvalidOperationException("O campo " & _stCampoMail & " não existe na fonte de dados.")
                    End If
                    For Each stRegisto As String() In _lsRegistos
                        n += 1
                        File.WriteAllText(NomeLivre(stPasta, stBase & "-" & n, ".eml"),
                                          Mensagem(Valor(stRegisto, iEndereco), stModelo, Fundir(stRegisto)))
                    Next

                Case WdMailMergeDestination.wdSendToFax
                    For Each stRegisto As String() In _lsRegistos
                        n += 1
                        File.WriteAllText(NomeLivre(stPasta, stBase & "-fax-" & n, ".txt"), Fundir(stRegisto))
                    Next

                Case Else
                    Throw New ArgumentException("Destino de impressão em série desconhecido: " & CInt(_wdDestino))
            End Select
        End Sub

#End Region

#Region "Fusão"

        ''' <summary>The template with every known marker replaced by the record's value.</summary>
        Private Function Fundir(ByVal stRegisto As String()) As String
            Return Regex.Replace(_stTexto, "<<([^<>]*)>>",
                                 Function(m As Match)
                                     Dim i As Integer = Indice(m.Groups(1).Value)
                                     If i < 0 Then Return m.Value
                                     Return Valor(stRegisto, i)
                                 End Function)
        End Function

        Private Function Indice(ByVal stNome As String) As Integer
            Dim stProcura As String = NomeCampo(stNome.Trim)
            For i As Integer = 0 To _stCampos.Length - 1
                If String.Equals(_stCampos(i), stProcura, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        ' A record with fewer fields than the header has empty values for the rest.
        Private Shared Function Valor(ByVal stRegisto As String(), ByVal i As Integer) As String
            If i < stRegisto.Length Then Return stRegisto(i)
            Return ""
        End Function

        ''' <summary>The field name the wizard shows for a header name.</summary>
        Private Shared Function NomeCampo(ByVal stNome As String) As String
            Return stNome.Replace("-", "").Replace(" ", "_").Replace(".", "")
        End Function

        ''' <summary>
        ''' Splits one line. A field that starts with a quote runs to the next quote that is followed by
        ''' the separator or the end of the line, so separators and quotes inside it are kept.
        ''' </summary>
        Private Shared Function Separar(ByVal stLinha As String, ByVal stSeparador As String) As String()
            Dim lsCampos As New List(Of String)
            Dim i As Integer = 0
            Dim iFim As Integer

            Do
                If i < stLinha.Length AndAlso stLinha(i) = """"c Then
                    iFim = i
                    Do
                        iFim = stLinha.IndexOf(""""c, iFim + 1)
                    Loop Until iFim < 0 OrElse iFim = stLinha.Length - 1 OrElse
                               String.CompareOrdinal(stLinha, iFim + 1, stSeparador, 0, stSeparador.Length) = 0
                    If iFim < 0 Then
                        lsCampos.Add(stLinha.Substring(i + 1))
                        i = stLinha.Length
                    Else
                        lsCampos.Add(stLinha.Substring(i + 1, iFim - i - 1))
                        i = iFim + 1
                    End If
                Else
                    iFim = stLinha.IndexOf(stSeparador, i, StringComparison.Ordinal)
                    If iFim < 0 Then iFim = stLinha.Length
                    lsCampos.Add(stLinha.Substring(i, iFim - i))
                    i = iFim
                End If
                If i >= stLinha.Length Then Exit Do
                i += stSeparador.Length
            Loop

            Return lsCampos.ToArray
        End Function

        ''' <summary>An RFC 5322 message holding one letter, as body or as an attached text file.</summary>
        Private Function Mensagem(ByVal stPara As String, ByVal stModelo As String, ByVal stCarta As String) As String
            Dim sb As New StringBuilder
            sb.Append("To: " & stPara & vbCrLf)
            sb.Append("Subject: " & Cabecalho(_stAssunto) & vbCrLf)
            sb.Append("Date: " & DateTime.UtcNow.ToString("r", Globalization.CultureInfo.InvariantCulture) & vbCrLf)
            sb.Append("MIME-Version: 1.0" & vbCrLf)
            If _blAnexo Then
                sb.Append("Content-Type: multipart/mixed; boundary=""carta""" & vbCrLf & vbCrLf)
                sb.Append("--carta" & vbCrLf)
                sb.Append("Content-Type: text/plain; charset=utf-8" & vbCrLf)
                sb.Append("Content-Disposition: attachment; filename=""" & stModelo & ".txt""" & vbCrLf)
                sb.Append("Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf)
                sb.Append(Convert.ToBase64String(Encoding.UTF8.GetBytes(stCarta), Base64FormattingOptions.InsertLineBreaks) & vbCrLf)
                sb.Append("--carta--" & vbCrLf)
            Else
                sb.Append("Content-Type: text/plain; charset=utf-8" & vbCrLf)
                sb.Append("Content-Transfer-Encoding: 8bit" & vbCrLf & vbCrLf)
                sb.Append(stCarta & vbCrLf)
            End If
            Return sb.ToString
        End Function

        ' Header text outside ASCII goes as an RFC 2047 encoded word.
        Private Shared Function Cabecalho(ByVal stTexto As String) As String
            For Each c As Char In stTexto
                If AscW(c) > 126 Then Return "=?utf-8?B?" & Convert.ToBase64String(Encoding.UTF8.GetBytes(stTexto)) & "?="
            Next
            Return stTexto
        End Function

#End Region

#Region "Ficheiros"

        Private Shared Function PastaSaida() As String
            Dim stTemp As String = Environment.GetEnvironmentVariable("TEMP")
            If String.IsNullOrEmpty(stTemp) Then stTemp = Path.GetTempPath
            Dim stPasta As String = Path.Combine(stTemp, "Word")
            Directory.CreateDirectory(stPasta)
            Return stPasta
        End Function

        ' The template's file name without folder or extension; the program may give "\" paths.
        Private Function NomeModelo() As String
            Return Path.GetFileNameWithoutExtension(_stCaminho.Substring(_stCaminho.LastIndexOfAny({"\"c, "/"c}) + 1))
        End Function

        ' <base><ext>, or <base>-2<ext>, -3 ... when that file is already there.
        Private Shared Function NomeLivre(ByVal stPasta As String, ByVal stBase As String, ByVal stExtensao As String) As String
            Dim stCaminho As String = Path.Combine(stPasta, stBase & stExtensao)
            Dim n As Integer = 1
            While File.Exists(stCaminho)
                n += 1
                stCaminho = Path.Combine(stPasta, stBase & "-" & n & stExtensao)
            End While
            Return stCaminho
        End Function

#End Region

    End Class

End Namespace
