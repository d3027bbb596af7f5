' Identifies one company receipt by agent and numeric receipt ID, and ties it to the form that
' shows it. The shared mFicha opens or reuses that form and, on success, stores it in pFicha of
' the passed key object. pWhereCrystal and pCamposNoWhere describe the same key for report
' selection: the first as a formula, the second as the list of fields it filters on.
Namespace ArmazemIDs

    Public Class IDsRecibosCompanhia

#Region "Propriedades"
        Private _stIDAgente As String
        Private _lgIDRecibo As Long
        ''' <summary>
        ''' Set only by mFicha after the form loads. It stays Nothing if the load fails or mFicha is
        ''' never called for this instance.
        ''' </summary>
        Private _fmFicha As fichas.ReciboCompanhia
#End Region
#Region "Construtor"
        Sub New(ByVal stIDAgenteAux As String, ByVal lgIDReciboAux As Long)
            _stIDAgente = stIDAgenteAux
            _lgIDRecibo = lgIDReciboAux
        End Sub
#End Region
#Region "Property's"
        Public ReadOnly Property pIDAgente() As String
            Get
                Return _stIDAgente
            End Get
        End Property
        Public ReadOnly Property pIDRecibo() As Long
            Get
                Return _lgIDRecibo
            End Get
        End Property
        Public ReadOnly Property pIDs() As String
            Get
                ' Uses a double pipe: agent "A1" and receipt 42 give "A1||42", unlike the single
                ' pipe in the caixa key.
                Return _stIDAgente & "||" & _lgIDRecibo
            End Get
        End Property
        Public Property pFicha() As fichas.ReciboCompanhia
            Get
                Return _fmFicha
            End Get
            Set(ByVal value As fichas.ReciboCompanhia)
                _fmFicha = value
            End Set
        End Property
#End Region
#Region "Crystal"
        Public ReadOnly Property pWhereCrystal() As String
            Get
                ' Single quotes in the agent are doubled so the value stays inside the formula's
                ' string literal. Agent "A'1" and receipt 42 give {recibosCompanhias.IDAgente} =
                ' 'A''1' AND {recibosCompanhias.IDRecibo} = 42.
                Return "{recibosCompanhias.IDAgente} = '" & Replace(_stIDAgente, "'", "''") & "' AND {recibosCompanhias.IDRecibo} = " & _lgIDRecibo
            End Get
        End Property
        ''' <summary>
        ''' Builds a new list on each read, naming the same two fields used in pWhereCrystal.
        ''' </summary>
        Public ReadOnly Property pCamposNoWhere() As ArrayList
            Get
                Dim alCampos As New ArrayList
                With alCampos
                    .Add("recibosCompanhias.IDAgente")
                    .Add("recibosCompanhias.IDRecibo")
                End With
                Return alCampos
            End Get
        End Property
#End Region
#Region "Métodos Públicos"
        ''' <summary>
        ''' The optional company ID and name are pushed into the form only when it is new or a key
        ''' part changed. An existing form whose agent and receipt already match keeps its current
        ''' company values.
        ''' </summary>
        Public Shared Sub mFicha(ByVal IDsAux As IDsRecibosCompanhia, ByVal fmPrincipalAux As Principal, ByVal blForcarJanelaAux As Boolean, Optional ByVal stIDCompanhiaAux As String = "", Optional ByVal stCompanhiaNomeAux As String = "")
            Dim fmFicha As fichas.ReciboCompanhia
            Dim stIDAgente As String = Funcoes._stIDAgente
            ' Nothing assigned to a Long is 0, so a call without IDsAux asks for receipt 0 under
            ' the default agent.
            Dim lgIDRecibo As Long = Nothing
            If Not IDsAux Is Nothing Then
                stIDAgente = IDsAux.pIDAgente
                lgIDRecibo = IDsAux.pIDRecibo
            End If
            fmFicha = Funcoes.formAberto(fmPrincipalAux, JanelasTipos.FichaReciboCompanhia, blForcarJanelaAux)
            If Not fmFicha Is Nothing Then
                Dim blRefrescar As Boolean = False
                With fmFicha
                    If .pIDAgente <> stIDAgente Then
                        .pIDAgente = stIDAgente
                        blRefrescar = True
                    End If
                    If .pIDRecibo <> lgIDRecibo Then
                        .pIDRecibo = lgIDRecibo
                        blRefrescar = True
                    End If
                    If blRefrescar Then
                        .pIDCompanhia = stIDCompanhiaAux
                        .pNomeCompanhia = stCompanhiaNomeAux
                        .pPrimeiraChamada = True
                        If Not .mChamarFicha Then
                            .Dispose()
                            Exit Sub
                        End If
                    End If
                    .BringToFront()
                End With
            Else
                fmFicha = New fichas.ReciboCompanhia
                With fmFicha
                    .MdiParent = fmPrincipalAux
                    .pJanela = JanelasTipos.FichaReciboCompanhia
                    .pLigacao = fmPrincipalAux.pLigacao
                    .configuracoes(stIDAgente)
                    .pIDAgente = stIDAgente
                    .pIDRecibo = lgIDRecibo
                    .pIncrementaID = False
                    .btNovo.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.recibosCompanhiasC)
                    .btConfirmar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.recibosCompanhiasC)
                    .pIDCompanhia = stIDCompanhiaAux
                    .pNomeCompanhia = stCompanhiaNomeAux
                    If Not .mChamarFicha Then
                        .Dispose()
                        Exit Sub
                    End If
                    .Show()
                    ' The receipt combo is refreshed only after Show, and only for a newly built
                    ' form.
                    .mRefrescaCbIDRecibo()
                End With
                Apoio.Dicas.mTexto(JanelasTipos.FichaReciboCompanhia)
            End If
            'Objecto verifica pela propriedade se esta malha está associada a uma ficha
            If Not IDsAux Is Nothing Then IDsAux.pFicha = fmFicha
        End Sub
#End Region

    End Class

End Namespace
