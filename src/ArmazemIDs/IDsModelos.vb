' Read-only description of one import template: its numeric ID, name, file, separator character
' and the window type used as its target table. pIDs returns the numeric ID alone.
' mConfigurarApagar loads a DELETE on modelosImportacao for that ID into a command supplied by the
' caller, without running it.
Namespace ArmazemIDs

    Public Class IDsModelos

#Region "Propriedades"
        Private _lgIDModeloImportacao As Long
        Private _stNome As String
        Private _stFicheiro As String
        Private _stCaracterSeparador As String
        ''' <summary>
        ''' Stored as a JanelasTipos value, so the target table is identified by window type rather
        ''' than by table name.
        ''' </summary>
        Private _jtTabela As JanelasTipos
#End Region
#Region "Construtor"
        ''' <summary>
        ''' The constructor takes the table type before the separator, in a different order from the
        ''' fields.
        ''' </summary>
        Sub New(ByVal lgIDModeloImportacaoAux As Long, ByVal stNomeAux As String, ByVal stFicheiroAux As String, ByVal jtTabelaAux As JanelasTipos, ByVal stCaracterSeparadorAux As String)
            _lgIDModeloImportacao = lgIDModeloImportacaoAux
            _stNome = stNomeAux
            _stFicheiro = stFicheiroAux
            _jtTabela = jtTabelaAux
            _stCaracterSeparador = stCaracterSeparadorAux
        End Sub
#End Region
#Region "Property's"
        Public ReadOnly Property pIDModeloImportacao() As Long
            Get
                Return _lgIDModeloImportacao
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
        Public ReadOnly Property pCaracterSeparador() As String
            Get
                Return _stCaracterSeparador
            End Get
        End Property
        Public ReadOnly Property pTabela() As JanelasTipos
            Get
                Return _jtTabela
            End Get
        End Property
        Public ReadOnly Property pIDs() As Long
            Get
                Return _lgIDModeloImportacao
            End Get
        End Property
#End Region
#Region "Métodos Públicos"
        ''' <summary>
        ''' Clears any previous parameters so the command can be reused; CommandType is not set here
        ''' and stays whatever the caller left it.
        ''' </summary>
        Public Sub mConfigurarApagar(ByVal scSQLAux As SqlClient.SqlCommand)
            With scSQLAux
                .CommandText = "DELETE FROM modelosImportacao WHERE (IDModeloImportacao = @PIDModeloImportacao)"
                With .Parameters
                    .Clear()
                    .Add(criarParametro("PIDModeloImportacao", SqlDbType.NVarChar, _lgIDModeloImportacao))
                End With
            End With
        End Sub
#End Region

    End Class

End Namespace
