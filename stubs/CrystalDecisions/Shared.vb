' Stand-in for CrystalDecisions.Shared: not the real Crystal Reports. The logon and parameter-value
' holders that src/Impressao.vb fills and gives to the engine stand-in (ReportDocument.vb).

Namespace CrystalDecisions.[Shared]

    Public Class TableLogOnInfo
        Private _ciLigacao As New ConnectionInfo

        Public ReadOnly Property ConnectionInfo As ConnectionInfo
            Get
                Return _ciLigacao
            End Get
        End Property

        ''' <summary>
        ''' Copia is not a member of the public class: it copies the four logon strings into a new
        ''' holder, so later changes to either one leave the other as it was.
        ''' </summary>
        Friend Function Copia() As TableLogOnInfo
            Dim tli As New TableLogOnInfo
            With tli._ciLigacao
                .ServerName = _ciLigacao.ServerName
                .DatabaseName = _ciLigacao.DatabaseName
                .UserID = _ciLigacao.UserID
                .Password = _ciLigacao.Password
            End With
            Return tli
        End Function
    End Class

    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""
        Public Property UserID As String = ""
        Public Property Password As String = ""
    End Class

    Public Class ParameterValues
        Friend ReadOnly Itens As New List(Of ParameterDiscreteValue)

        Public Sub Clear()
            Itens.Clear()
        End Sub

        Public Sub Add(ByVal value As ParameterDiscreteValue)
            Itens.Add(value)
        End Sub
    End Class

    Public Class ParameterDiscreteValue
        Public Property Value As Object
    End Class

End Namespace
