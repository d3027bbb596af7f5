' Wraps a single group ID. The shared mFicha opens or reuses the group form for it, and
' mConfigurarApagar loads a parameterised DELETE on the grupos table into a command supplied by
' the caller.
Namespace ArmazemIDs

    Public Class IDsGrupos

#Region "Propriedades"
        Private _stIDGrupo As String
#End Region
#Region "Construtor"
        Sub New(ByVal stIDGrupoAux As String)
            _stIDGrupo = stIDGrupoAux
        End Sub
#End Region
#Region "Property's"
        Public ReadOnly Property pIDGrupo() As String
            Get
                Return _stIDGrupo
            End Get
        End Property
        Public ReadOnly Property pIDs() As String
            Get
                Return _stIDGrupo
            End Get
        End Property
#End Region
#Region "Métodos Públicos"
        ''' <summary>
        ''' When IDsAux is Nothing the form opens with a Nothing ID. An existing form from
        ''' formAberto is reloaded only when its ID differs; otherwise it is just brought to the
        ''' front.
        ''' </summary>
        Public Shared Sub mFicha(ByVal IDsAux As IDsGrupos, ByVal fmPrincipalAux As Principal, ByVal blForcarJanelaAux As Boolean)
            Dim fmFicha As fichas.FichaGrupo
            Dim stIDGrupo As String = Nothing
            If Not IDsAux Is Nothing Then
                stIDGrupo = IDsAux.pIDGrupo
            End If
            fmFicha = Funcoes.formAberto(fmPrincipalAux, JanelasTipos.FichaGrupos, blForcarJanelaAux)
            If Not fmFicha Is Nothing Then
                Dim blRefrescar As Boolean = False
                With fmFicha
                    If .pIDGrupo <> stIDGrupo Then
                        .pIDGrupo = stIDGrupo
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
                ' Built without a configuracoes step, and a failed mChamarFicha disposes it before
                ' it is ever shown.
                fmFicha = New fichas.FichaGrupo
                With fmFicha
                    .MdiParent = fmPrincipalAux
                    .pJanela = JanelasTipos.FichaGrupos
                    .pLigacao = fmPrincipalAux.pLigacao
                    .pIDGrupo = stIDGrupo
                    .pIncrementaID = False
                    .btNovo.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.colaboradoresC)
                    .btConfirmar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.colaboradoresC)
                    If Not .mChamarFicha Then
                        .Dispose()
                        Exit Sub
                    End If
                    .Show()
                End With
                ' Tip text is shown only for a newly opened form.
                Apoio.Dicas.mTexto(JanelasTipos.FichaGrupos)
            End If
        End Sub
        ''' <summary>
        ''' Clears old parameters and sets only the text. CommandType stays as the caller left it,
        ''' so it must be Text for this DELETE to run.
        ''' </summary>
        Public Sub mConfigurarApagar(ByVal scSQLAux As SqlClient.SqlCommand)
            With scSQLAux
                .CommandText = "DELETE FROM grupos WHERE (IDGrupo = @PIDGrupo)"
                With .Parameters
                    .Clear()
                    .Add(criarParametro("PIDGrupo", SqlDbType.NVarChar, _stIDGrupo))
                End With
            End With
        End Sub
#End Region

    End Class

End Namespace
