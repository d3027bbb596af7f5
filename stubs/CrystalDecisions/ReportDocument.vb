' Stand-in for the Crystal Reports engine (CrystalDecisions.CrystalReports.Engine): not the real
' Crystal Reports, and no renderer. Only the members that src/Impressao.vb calls: a ReportDocument
' loads the named file and holds the logon, parameter values, formulas and selection formula the
' program gives it; CrystalReportViewer.vb shows them.
'
' A report file is plain text, one item a line; an empty file is a report with no tables,
' parameters, formulas or subreports. The placeholders in src/relatorios/ name the tables and fields
' that the program's filters check against the report (Impressao.mChamarRelatorio). Lines:
'   table NAME FIELD FIELD ...   a database table and the fields the report uses from it
'   parameter NAME               a parameter field
'   formula NAME [TEXT]          a formula field and its text
'   selection TEXT               the record selection formula saved with the report
'   subreport NAME               the lines after it, up to the next "subreport", describe that subreport
' Keywords ignore case; blank lines and lines starting with # are skipped. Any other line, or a
' missing file, makes Load throw LoadSaveReportException.

Imports System.IO
Imports System.Text.RegularExpressions
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class LoadSaveReportException
        Inherits Exception

        Friend Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class ReportDocument
        Private _stFicheiro As String = ""
        Private _stSeleccao As String = ""
        Private ReadOnly _dbBaseDados As New Database
        Private ReadOnly _rdDefinicao As New ReportDefinition
        Private ReadOnly _ddDados As New DataDefinition
        Private ReadOnly _dcSubrelatorios As New Dictionary(Of String, ReportDocument)(StringComparer.OrdinalIgnoreCase)

        Public Sub Load(ByVal filename As String)
            If Not File.Exists(filename) Then
                Throw New LoadSaveReportException("Impossível carregar o relatório: o ficheiro " & filename & " não existe.")
            End If

            Dim rdActual As ReportDocument = Me
            Dim iLinha As Integer = 0
            For Each stLinha As String In File.ReadAllLines(filename)
                iLinha += 1
                Dim m As Match = Regex.Match(stLinha, "^\s*(\S+)\s*(.*?)\s*$")
                If Not m.Success OrElse m.Groups(1).Value.StartsWith("#") Then Continue For
                Dim stChave As String = m.Groups(1).Value.ToLowerInvariant
                Dim stResto As String = m.Groups(2).Value
                Dim stPalavras As String() = stResto.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)

                If stPalavras.Length = 0 AndAlso stChave <> "selection" Then
                    Throw New LoadSaveReportException(filename & ", linha " & iLinha & ": falta o nome.")
                End If
                Select Case stChave
                    Case "table"
                        Dim tb As New Table(stPalavras(0))
                        For i As Integer = 1 To stPalavras.Length - 1
                            tb.Fields.Itens.Add(New DatabaseFieldDefinition(stPalavras(i)))
                        Next
                        rdActual._dbBaseDados.Tables.Itens.Add(tb)
                    Case "parameter"
                        rdActual._ddDados.ParameterFields.Itens.Add(New ParameterFieldDefinition(stPalavras(0)))
                    Case "formula"
                        rdActual._ddDados.FormulaFields.Itens.Add(
                            New FormulaFieldDefinition(stPalavras(0), stResto.Substring(stPalavras(0).Length).Trim))
                    Case "selection"
                        rdActual._stSeleccao = stResto
                    Case "subreport"
                        rdActual = New ReportDocument
                        rdActual._stFicheiro = filename
                        _dcSubrelatorios(stPalavras(0)) = rdActual
                        _rdDefinicao.ReportObjects.Itens.Add(New SubreportObject(stPalavras(0)))
                    Case Else
                        Throw New LoadSaveReportException(filename & ", linha " & iLinha & ": """ & stLinha & """ não é uma linha de relatório.")
                End Select
            Next
            _stFicheiro = filename
        End Sub

        Public ReadOnly Property Database As Database
            Get
                Return _dbBaseDados
            End Get
        End Property

        Public ReadOnly Property ReportDefinition As ReportDefinition
            Get
                Return _rdDefinicao
            End Get
        End Property

        Public ReadOnly Property DataDefinition As DataDefinition
            Get
                Return _ddDados
            End Get
        End Property

        Public Property RecordSelectionFormula As String
            Get
                Return _stSeleccao
            End Get
            Set(ByVal value As String)
                _stSeleccao = value
            End Set
        End Property

        Public Function OpenSubreport(ByVal subreportName As String) As ReportDocument
            If Not _dcSubrelatorios.ContainsKey(subreportName) Then
                Throw New ArgumentException("O relatório não tem o sub-relatório " & subreportName & ".")
            End If
            Return _dcSubrelatorios(subreportName)
        End Function

        ' Load reads the whole file at once and keeps no file or connection open, so closing and
        ' disposing have nothing to release.
        Public Sub Close()
        End Sub

        Public Sub Dispose()
        End Sub

        ''' <summary>The file Load read; for the viewer.</summary>
        Friend ReadOnly Property Ficheiro As String
            Get
                Return _stFicheiro
            End Get
        End Property

        ''' <summary>This report and its subreports, for the viewer.</summary>
        Friend ReadOnly Property Documentos As IEnumerable(Of ReportDocument)
            Get
                Dim lsDocs As New List(Of ReportDocument) From {Me}
                lsDocs.AddRange(_dcSubrelatorios.Values)
                Return lsDocs
            End Get
        End Property
    End Class

End Namespace
