' Wraps a single collaborator ID. The shared mFicha opens or reuses the collaborator form for it,
' and mConfigurarApagar prepares a delete through a stored procedure on a command supplied by the
' caller. pIDs returns the bare ID, since the key has only one part.
Namespace ArmazemIDs

    Public Class IDsColaboradores

#Region "Propriedades"
        Private _stIDColaborador As String
#End Region
#Region "Construtor"
        Sub New(ByVal stIDColaboradorAux As String)
            _stIDColaborador = stIDColaboradorAux
        End Sub
#End Region
#Region "Property's"
        Public ReadOnly Property pIDColaborador() As String
            Get
                Return _stIDColaborador
            End Get
        End Property
        Public ReadOnly Property pIDs() As String
            Get
                Return _stIDColaborador
            End Get
        End Property
#End Region
#Region "Métodos Públicos"
        ''' <summary>
        ''' Follows the same flow as the other mFicha methods, with one key. When IDsAux is Nothing
        ''' the ID stays Nothing. An open form returned by formAberto is reloaded only if its ID
        ''' differs, while a new form is configured, loaded and shown, and is disposed if
        ''' mChamarFicha fails.
        ''' </summary>
        Public Shared Sub mFicha(ByVal IDsAux As IDsColaboradores, ByVal fmPrincipalAux As Principal, ByVal blForcarJanelaAux As Boolean)
            Dim fmFicha As fichas.FichaColaborador
            Dim stIDColaborador As String = Nothing
            If Not IDsAux Is Nothing Then
                stIDColaborador = IDsAux.pIDColaborador
            End If
            fmFicha = Funcoes.formAberto(fmPrincipalAux, JanelasTipos.FichaColaboradores, blForcarJanelaAux)
            If Not fmFicha Is Nothing Then
                Dim blRefrescar As Boolean = False
                With fmFicha
                    If .pIDColaborador <> stIDColaborador Then
                        .pIDColaborador = stIDColaborador
                        blRefrescar = True
                    End If
                    If blRefrescar Then
                        .pPrimeiraChamada = True
                        If Not .mChamarFicha Then
                            .Dispose()
                            Exit Sub
                        End If
                    End If
                    .BringToFront()
                End With
            Else
                fmFicha = New fichas.FichaColaborador
                With fmFicha
                    .MdiParent = fmPrincipalAux
                    .pJanela = JanelasTipos.FichaColaboradores
                    .pLigacao = fmPrincipalAux.pLigacao
                    ' Unlike the caixa form, configuracoes takes no agent argument here.
                    .configuracoes()
                    .pIDColaborador = stIDColaborador
                    .pIncrementaID = False
                    ' Both buttons depend on the colaboradoresC permission.
                    .btNovo.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.colaboradoresC)
                    .btConfirmar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.colaboradoresC)
                    If Not .mChamarFicha Then
                        .Dispose()
                        Exit Sub
                    End If
                    .Show()
                End With
                Apoio.Dicas.mTexto(JanelasTipos.FichaColaboradores)
            End If
        End Sub
        ''' <summary>
        ''' Sets CommandType to StoredProcedure, so whoever reuses this command later for a text
        ''' statement must reset its type.
        ''' </summary>
        Public Sub mConfigurarApagar(ByVal scSQLAux As SqlClient.SqlCommand)
            With scSQLAux
                .CommandText = "colaboradores_delete"
                .CommandType = CommandType.StoredProcedure
                With .Parameters
                    .Clear()
                    ' Cleared first so parameters from a previous use do not reach the procedure.
                    .Add(criarParametro("PIDColaborador", SqlDbType.NVarChar, _stIDColaborador))
                End With
            End With
        End Sub
#End Region

    End Class

End Namespace
