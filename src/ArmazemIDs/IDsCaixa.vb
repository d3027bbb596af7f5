' Holds the key of one caixa record: agent, company and numeric caixa ID, plus a directo flag. The
' shared mFicha opens or reuses the caixa form for such a key. mConfigurarApagar loads the
' matching DELETE into a command supplied by the caller. Every property is read-only, so the key
' is fixed once built, and the directo flag takes no part in pIDs, mFicha or the delete.
Namespace ArmazemIDs

    Public Class IDsCaixa

#Region "Propriedades"
        Private _stIDAgente As String
        Private _stIDCompanhia As String
        Private _lgIDCaixa As Long
        Private _blDirecto As Boolean
#End Region
#Region "Construtor"
        Sub New(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, ByVal lgIDCaixaAux As Long, Optional ByVal blDirectoAux As Boolean = False)
            _stIDAgente = stIDAgenteAux
            _stIDCompanhia = stIDCompanhiaAux
            _lgIDCaixa = lgIDCaixaAux
            _blDirecto = blDirectoAux
        End Sub
#End Region
#Region "Property's"
        Public ReadOnly Property pIDAgente() As String
            Get
                Return _stIDAgente
            End Get
        End Property
        Public ReadOnly Property pIDCompanhia() As String
            Get
                Return _stIDCompanhia
            End Get
        End Property
        Public ReadOnly Property pIDCaixa() As Long
            Get
                Return _lgIDCaixa
            End Get
        End Property
        Public ReadOnly Property pDirecto() As Boolean
            Get
                Return _blDirecto
            End Get
        End Property
        Public ReadOnly Property pIDs() As String
            Get
                ' Pipe-joined key: agent "A1", company "C2" and caixa 15 give "A1|C2|15", with the
                ' & operator turning the Long into text.
                Return _stIDAgente & "|" & _stIDCompanhia & "|" & _lgIDCaixa
            End Get
        End Property
#End Region
#Region "Métodos Públicos"
        ''' <summary>
        ''' Shows the form for the key in IDsAux. When IDsAux is Nothing it uses the default agent,
        ''' no company and caixa 0. A form returned by Funcoes.formAberto is reused and reloaded
        ''' only if a key part changed; otherwise a new MDI child is built, loaded and shown. A
        ''' failed mChamarFicha disposes the form and returns early.
        ''' </summary>
        Public Shared Sub mFicha(ByVal IDsAux As IDsCaixa, ByVal fmPrincipalAux As Principal, ByVal blForcarJanelaAux As Boolean)
            Dim fmFicha As fichas.Caixa
            Dim stIDAgente As String = Funcoes._stIDAgente
            Dim stIDCompanhia As String = Nothing
            ' Assigning Nothing to a Long gives 0.
            Dim lgIDCaixa As Long = Nothing
            If Not IDsAux Is Nothing Then
                stIDAgente = IDsAux.pIDAgente
                stIDCompanhia = IDsAux.pIDCompanhia
                lgIDCaixa = IDsAux.pIDCaixa
            End If
            fmFicha = Funcoes.formAberto(fmPrincipalAux, JanelasTipos.FichaCaixa, blForcarJanelaAux)
            If Not fmFicha Is Nothing Then
                Dim blRefrescar As Boolean = False
                With fmFicha
                    ' VB string comparison treats Nothing and "" as equal, so switching between
                    ' them does not count as a change here.
                    If .pIDAgente <> stIDAgente Then
                        .pIDAgente = stIDAgente
                        blRefrescar = True
                    End If
                    If .pIDCompanhia <> stIDCompanhia Then
                        .pIDCompanhia = stIDCompanhia
                        blRefrescar = True
                    End If
                    If .pIDCaixa <> lgIDCaixa Then
                        .pIDCaixa = lgIDCaixa
                        blRefrescar = True
                    End If
                    ' If no key part changed, the form is only brought to the front with its
                    ' current contents.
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
                fmFicha = New fichas.Caixa
                With fmFicha
                    .MdiParent = fmPrincipalAux
                    .pJanela = JanelasTipos.FichaCaixa
                    .pLigacao = fmPrincipalAux.pLigacao
                    ' configuracoes gets the agent as an argument because the form's key
                    ' properties are only assigned after it.
                    .configuracoes(stIDAgente)
                    .pIDAgente = stIDAgente
                    .pIDCompanhia = stIDCompanhia
                    .pIDCaixa = lgIDCaixa
                    .pIncrementaID = False
                    ' New and Confirm are enabled only when the cobrancasC permission is granted.
                    .btNovo.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.cobrancasC)
                    .btConfirmar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.cobrancasC)
                    If Not .mChamarFicha Then
                        .Dispose()
                        Exit Sub
                    End If
                    .Show()
                End With
                ' Tip text is shown only when a new form is opened, not when an existing one is
                ' reused.
                Apoio.Dicas.mTexto(JanelasTipos.FichaCaixa)
            End If
        End Sub
        ''' <summary>
        ''' Loads a parameterised DELETE for this exact key into the command but does not run it.
        ''' Earlier parameters are cleared so the command can be reused. CommandType is left
        ''' untouched, so the command must already be set for text.
        ''' </summary>
        Public Sub mConfigurarApagar(ByVal scSQLAux As SqlClient.SqlCommand)
            With scSQLAux
                .CommandText = "DELETE FROM caixa WHERE (IDAgente = @PIDAgente) AND (IDCaixa = @PIDCaixa) AND (IDCompanhia = @PIDCompanhia)"
                With .Parameters
                    .Clear()
                    .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                    .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
                    .Add(criarParametro("PIDCaixa", SqlDbType.BigInt, _lgIDCaixa))
                End With
            End With
        End Sub
#End Region

    End Class

End Namespace
