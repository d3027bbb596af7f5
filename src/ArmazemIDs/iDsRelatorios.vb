' Read-only description of one report: numeric ID, name, file, and two flags, one for showing
' groups and one for a system report. pIDs returns the ID alone. mConfigurarApagar loads a DELETE
' on relatorios for that ID into a command supplied by the caller.
Namespace ArmazemIDs

    Public Class IDsRelatorios

#Region "Propriedades"
        Private _lgIDRelatorio As Long
        Private _stNome As String
        Private _stFicheiro As String
        Private _blMostrarGrupos As Boolean
        Private _blSistema As Boolean
#End Region
#Region "Construtor"
        ''' <summary>
        ''' Every value is fixed here, since the class offers no setters.
        ''' </summary>
        Sub New(ByVal lgIDRelatorioAux As Long, ByVal stNomeAux As String, ByVal stFicheiroAux As String, ByVal blMostrarGruposAux As Boolean, ByVal blSistemaAux As Boolean)
            _lgIDRelatorio = lgIDRelatorioAux
            _stNome = stNomeAux
            _stFicheiro = stFicheiroAux
            _blMostrarGrupos = blMostrarGruposAux
            _blSistema = blSistemaAux
        End Sub
#End Region
#Region "Property's"
        Public ReadOnly Property pIDRelatorio() As Long
            Get
                Return _lgIDRelatorio
            End Get
        End Property
        Public ReadOnly Property pNome() As String
            Get
                Return _stNome
            End Get
        End Property
        Public ReadOnly Property pFicheiro() As String
            Get
                Return _stFicheiro
            End Get
        End Property
        Public ReadOnly Property pMostrarGrupos() As Boolean
            Get
                Return _blMostrarGrupos
            End Get
        End Property
        Public ReadOnly Property pSistema() As Boolean
            Get
                Return _blSistema
            End Get
        End Property
        Public ReadOnly Property pIDs() As Long
            Get
                Return _lgIDRelatorio
            End Get
        End Property
#End Region
#Region "Métodos Públicos"
        ''' <summary>
        ''' Clears earlier parameters so the command can be reused. Running the command and setting
        ''' CommandType are left to the caller, which must have it set for text.
        ''' </summary>
        Public Sub mConfigurarApagar(ByVal scSQLAux As SqlClient.SqlCommand)
            With scSQLAux
                .CommandText = "DELETE FROM relatorios WHERE (IDRelatorio = @PIDRelatorio)"
                With .Parameters
                    .Clear()
                    .Add(criarParametro("PIDRelatorio", SqlDbType.NVarChar, _lgIDRelatorio))
                End With
            End With
        End Sub
#End Region

    End Class

End Namespace
