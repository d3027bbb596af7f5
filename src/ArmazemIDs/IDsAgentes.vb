Namespace ArmazemIDs
    '''<sumario>Classe auxiliar para o armazenamento de um agente</sumario>
    Public Class IDsAgentes

#Region "Campos"

        '''<sumario>Campo para o identificador do agente</sumario>
        Private _stIDAgente As String

#End Region

#Region "Construtor"

        '''<sumario>Construtor que recebe os identificadores</sumario>
        '''<param name="stIDAgenteAux">Identificador do agente</param>
        Public Sub New(ByVal stIDAgenteAux As String)

            ' The agent ID is the only key for this record type and cannot change after
            ' construction.
            _stIDAgente = stIDAgenteAux

        End Sub

#End Region

#Region "Propriedades"

        '''<sumario>Propriedade que retorna o identificador do agente</sumario>
        ReadOnly Property pIDAgente() As String
            Get
                Return _stIDAgente
            End Get
        End Property

#End Region

#Region "Mostrar Ficha"

        '''<sumario>Função que mostra a ficha do agente</sumario>
        '''<param name="IDsAux">IDs do agente a mostrar</param>
        '''<param name="fmPrincipalAux">Janela principal</param>
        '''<param name="blForcarJanelaAux">Se é para forçar para estar sempre aberto</param>
        Public Shared Sub mFicha(ByVal IDsAux As IDsAgentes, ByVal fmPrincipalAux As Principal, ByVal blForcarJanelaAux As Boolean)

            Dim fsFichaAgente As Object

            ' Unlike the other record types, no default agent is used here: without IDs the form
            ' opens with Nothing.
            Dim stIDAgente As String = Nothing

            If IDsAux IsNot Nothing Then

                stIDAgente = IDsAux.pIDAgente

            End If

            fsFichaAgente = formAberto(fmPrincipalAux, JanelasTipos.FichaAgentes, blForcarJanelaAux)

            If Not fsFichaAgente Is Nothing Then

                With CType(fsFichaAgente, fichas.FichaAgente)

                    Dim blRes As Boolean = False

                    ' Nothing and "" compare as equal in Visual Basic, so that change does not
                    ' reload the form.
                    If .pIDAgente <> stIDAgente Then

                        .pIDAgente = stIDAgente
                        blRes = True

                    End If

                    ' The record is reloaded only when the agent changed, and pPrimeiraChamada is
                    ' set first so the load runs as a first call.
                    If blRes Then

                        .pPrimeiraChamada = True

                        ' If loading fails, the form is disposed and not brought to the front.
                        If Not .mChamarFicha() Then

                            .Dispose()
                            Exit Sub

                        End If

                    End If

                    .BringToFront()

                End With

            Else

                fsFichaAgente = New fichas.FichaAgente

                With CType(fsFichaAgente, fichas.FichaAgente)

                    .MdiParent = fmPrincipalAux
                    .pJanela = JanelasTipos.FichaAgentes
                    .pLigacao = fmPrincipalAux.pLigacao
                    ' The agent ID is assigned before mChamarFicha, which loads the record for it.
                    .pIDAgente = stIDAgente
                    .pIncrementaID = False

                    ' New and Confirm are enabled only with the agent create permission.
                    .btNovo.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.agentesC)
                    .btConfirmar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.agentesC)

                    If Not .mChamarFicha() Then

                        .Dispose()
                        Exit Sub

                    End If

                    .Show()

                End With

            End If

        End Sub

#End Region

#Region "Funções SQL"

        '''<sumario>Função que mete o comando SQL a apagar dados através dos IDs associados</sumario>
        '''<param name="scSQLAux">O comando SQL</param>
        Public Sub mConfigurarApagar(ByVal scSQLAux As System.Data.SqlClient.SqlCommand)

            ' This deletes only the agentes row for this ID. The command is prepared here and
            ' executed by the caller, and clearing first drops any parameters left from earlier
            ' use.
            scSQLAux.CommandText = "DELETE FROM agentes WHERE (IDAgente = @PIDAgente)"

            With scSQLAux.Parameters

                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))

            End With

        End Sub

#End Region

    End Class
End Namespace
