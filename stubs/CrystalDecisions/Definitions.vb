' Stand-in for the parts of a Crystal Reports document (CrystalDecisions.CrystalReports.Engine): not
' the real Crystal Reports. Tables, fields, report objects, parameter and formula fields as
' src/Impressao.vb walks them; they hold what ReportDocument.Load read and what the program sets.

Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class Database
        Private ReadOnly _tbTabelas As New Tables

        Public ReadOnly Property Tables As Tables
            Get
                Return _tbTabelas
            End Get
        End Property
    End Class

    Public Class Tables
        Implements IEnumerable

        Friend ReadOnly Itens As New List(Of Table)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Itens.GetEnumerator
        End Function
    End Class

    Public Class Table
        Private ReadOnly _stNome As String
        Private ReadOnly _dfCampos As New DatabaseFieldDefinitions
        Private _tliLigacao As New TableLogOnInfo

        Friend Sub New(ByVal stNome As String)
            _stNome = stNome
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _stNome
            End Get
        End Property

        Public ReadOnly Property Fields As DatabaseFieldDefinitions
            Get
                Return _dfCampos
            End Get
        End Property

        ''' <summary>A copy: changes to it count only once they are given to ApplyLogOnInfo.</summary>
        Public ReadOnly Property LogOnInfo As TableLogOnInfo
            Get
                Return _tliLigacao.Copia
            End Get
        End Property

        Public Sub ApplyLogOnInfo(ByVal logonInfo As TableLogOnInfo)
            _tliLigacao = logonInfo.Copia
        End Sub

        ''' <summary>The logon applied last, for the viewer.</summary>
        Friend ReadOnly Property Ligacao As TableLogOnInfo
            Get
                Return _tliLigacao
            End Get
        End Property
    End Class

    Public Class DatabaseFieldDefinitions
        Implements IEnumerable

        Friend ReadOnly Itens As New List(Of DatabaseFieldDefinition)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Itens.GetEnumerator
        End Function
    End Class

    Public Class DatabaseFieldDefinition
        Private ReadOnly _stNome As String

        Friend Sub New(ByVal stNome As String)
            _stNome = stNome
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _stNome
            End Get
        End Property
    End Class

    Public Class ReportDefinition
        Private ReadOnly _roObjectos As New ReportObjects

        Public ReadOnly Property ReportObjects As ReportObjects
            Get
                Return _roObjectos
            End Get
        End Property
    End Class

    Public Class ReportObjects
        Implements IEnumerable

        Friend ReadOnly Itens As New List(Of ReportObject)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Itens.GetEnumerator
        End Function
    End Class

    Public Class ReportObject
        Private ReadOnly _stNome As String

        Friend Sub New(ByVal stNome As String)
            _stNome = stNome
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _stNome
            End Get
        End Property
    End Class

    Public Class SubreportObject
        Inherits ReportObject

        Friend Sub New(ByVal stNome As String)
            MyBase.New(stNome)
        End Sub

        ' A report file names a subreport once, so the object and the subreport share that name.
        Public ReadOnly Property SubreportName As String
            Get
                ' In the real Crystal Reports library, the object's Name (for example Subreport1)
                ' and SubreportName (the name of the subreport it shows) are separate values that
                ' often differ. Here both always return the same text, so code can look up a
                ' subreport by either one.
                Return Name
            End Get
        End Property
    End Class

    Public Class DataDefinition
        Private ReadOnly _pfParametros As New ParameterFieldDefinitions
        Private ReadOnly _ffFormulas As New FormulaFieldDefinitions

        Public ReadOnly Property ParameterFields As ParameterFieldDefinitions
            Get
                Return _pfParametros
            End Get
        End Property

        Public ReadOnly Property FormulaFields As FormulaFieldDefinitions
            Get
                Return _ffFormulas
            End Get
        End Property
    End Class

    Public Class ParameterFieldDefinitions
        Implements IEnumerable

        Friend ReadOnly Itens As New List(Of ParameterFieldDefinition)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Itens.GetEnumerator
        End Function

        Default Public ReadOnly Property Item(ByVal fieldName As String) As ParameterFieldDefinition
            Get
                For Each pf As ParameterFieldDefinition In Itens
                    If String.Equals(pf.Name, fieldName, StringComparison.OrdinalIgnoreCase) Then Return pf
                Next
                Throw New ArgumentException("O relatório não tem o parâmetro " & fieldName & ".")
            End Get
        End Property
    End Class

    Public Class ParameterFieldDefinition
        Private ReadOnly _stNome As String
        Private ReadOnly _lsValores As New List(Of Object)

        Friend Sub New(ByVal stNome As String)
            _stNome = stNome
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _stNome
            End Get
        End Property

        ''' <summary>Keeps a copy of the values: the program clears and reuses the same ParameterValues.</summary>
        Public Sub ApplyCurrentValues(ByVal currentValues As ParameterValues)
            _lsValores.Clear()
            For Each pd As ParameterDiscreteValue In currentValues.Itens
                _lsValores.Add(pd.Value)
            Next
        End Sub

        ''' <summary>The values applied last, for the viewer.</summary>
        Friend ReadOnly Property Valores As List(Of Object)
            Get
                Return _lsValores
            End Get
        End Property
    End Class

    Public Class FormulaFieldDefinitions
        Implements IEnumerable

        Friend ReadOnly Itens As New List(Of FormulaFieldDefinition)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Itens.GetEnumerator
        End Function
    End Class

    Public Class FormulaFieldDefinition
        Private ReadOnly _stNome As String
        Private _stTexto As String

        Friend Sub New(ByVal stNome As String, ByVal stTexto As String)
            _stNome = stNome
            _stTexto = stTexto
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _stNome
            End Get
        End Property

        Public Property Text As String
            Get
                Return _stTexto
            End Get
            Set(ByVal value As String)
                _stTexto = value
            End Set
        End Property
    End Class

End Namespace
