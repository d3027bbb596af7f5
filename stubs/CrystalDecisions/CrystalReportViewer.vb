' Stand-in for the Crystal Reports viewer control (CrystalDecisions.Windows.Forms): not the real
' Crystal Reports, and no renderer. It shows, as plain text in itself, what the program gave the
' report: the file, the logon's server and database, the parameter and formula values and the
' record selection formula. The same text is the control's Text.

Imports System.Text
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits Control

        Private ReadOnly _txTexto As New TextBox
        Private _obFonte As Object
        Private _itVista As Integer = -1
        Private _blBotaoGrupos As Boolean = True
        Private _blBotaoActualizar As Boolean = True
        Private _blGrupos As Boolean = True

        Public Sub New()
            With _txTexto
                .Multiline = True
                .ReadOnly = True
                .ScrollBars = ScrollBars.Both
                .WordWrap = False
                .Dock = DockStyle.Fill
            End With
            Controls.Add(_txTexto)
        End Sub

        ''' <summary>A ReportDocument, or Nothing for an empty viewer.</summary>
        Public Property ReportSource As Object
            Get
                Return _obFonte
            End Get
            Set(ByVal value As Object)
                _obFonte = value
                Text = Descrever(TryCast(value, ReportDocument))
                _txTexto.Text = Text
            End Set
        End Property

        ' The settings below are kept only: there are no pages, group tree or toolbar to show.
        Public Property ActiveViewIndex As Integer
            Get
                Return _itVista
            End Get
            Set(ByVal value As Integer)
                _itVista = value
            End Set
        End Property

        Public Property ShowGroupTreeButton As Boolean
            Get
                Return _blBotaoGrupos
            End Get
            Set(ByVal value As Boolean)
                _blBotaoGrupos = value
            End Set
        End Property

        Public Property ShowRefreshButton As Boolean
            Get
                Return _blBotaoActualizar
            End Get
            Set(ByVal value As Boolean)
                _blBotaoActualizar = value
            End Set
        End Property

        Public Property DisplayGroupTree As Boolean
            Get
                Return _blGrupos
            End Get
            Set(ByVal value As Boolean)
                _blGrupos = value
            End Set
        End Property

        Private Shared Function Descrever(ByVal rd As ReportDocument) As String
            If rd Is Nothing Then Return ""

            Dim sb As New StringBuilder
            sb.AppendLine("Relatório: " & rd.Ficheiro)

            ' One line for each different logon among the tables of the report and its subreports.
            Dim lsLigacoes As New List(Of String)
            For Each rdDoc As ReportDocument In rd.Documentos
                For Each tb As Table In rdDoc.Database.Tables
                    Dim stLigacao As String = "Servidor: " & tb.Ligacao.ConnectionInfo.ServerName &
                                              "   Base de dados: " & tb.Ligacao.ConnectionInfo.DatabaseName
                    If Not lsLigacoes.Contains(stLigacao) Then lsLigacoes.Add(stLigacao)
                Next
            Next
            If lsLigacoes.Count = 0 Then lsLigacoes.Add("Servidor: (o relatório não tem tabelas)")
            For Each stLigacao As String In lsLigacoes
                sb.AppendLine(stLigacao)
            Next

            sb.AppendLine("Parâmetros:")
            For Each pf As ParameterFieldDefinition In rd.DataDefinition.ParameterFields
                Dim lsValores As New List(Of String)
                For Each obValor As Object In pf.Valores
                    lsValores.Add(Convert.ToString(obValor))
                Next
                sb.AppendLine("  " & pf.Name & " = " & String.Join("; ", lsValores))
            Next

            sb.AppendLine("Fórmulas:")
            For Each ff As FormulaFieldDefinition In rd.DataDefinition.FormulaFields
                sb.AppendLine("  " & ff.Name & " = " & ff.Text)
            Next

            sb.AppendLine("Selecção: " & rd.RecordSelectionFormula)
            Return sb.ToString
        End Function

    End Class

End Namespace
