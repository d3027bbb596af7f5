Imports System.Data.SqlClient

Namespace ArmazemIDs
    '''<sumario>Classe auxiliar para o armazenamento de um credor</sumario>
    Public Class IDsCredores

#Region "Campos"

        '''<sumario>Campo para o identificador do agente</sumario>
        Private _stIDAgente As String

        '''<sumario>Campo para o identificador da credor</sumario>
        Private _stIDCredor As String

        '''<sumario>Campo para a lista de dados</sumario>
        Private _alImportacao As ArrayList

#End Region

#Region "Construtor"

        '''<sumario>Construtor que recebe os identificadores</sumario>
        '''<param name="stIDAgenteAux">Identificador do agente</param>
        '''<param name="stIDCredorAux">Identificador da credor</param>
        Public Sub New(ByVal stIDAgenteAux As String, ByVal stIDCredorAux As String)

            ' Agent and creditor IDs together form the key used by the delete, existence and form
            ' calls. They are fixed once constructed.
            _stIDAgente = stIDAgenteAux
            _stIDCredor = stIDCredorAux

        End Sub

#End Region

#Region "Propriedades"

        '''<sumario>Propriedade que retorna o identificador do agente</sumario>
        ReadOnly Property pIDAgente() As String
            Get
                Return _stIDAgente
            End Get
        End Property

        '''<sumario>Propriedade que retorna o identificador do credor</sumario>
        ReadOnly Property pIDCredor() As String
            Get
                Return _stIDCredor
            End Get
        End Property

        '''<sumario>Propriedade que retorna o identificador do credor</sumario>
        ReadOnly Property pIDs() As String
            Get
                ' The key is agent and creditor joined with "|": "A01" and "9" give "A01|9". A "|"
                ' inside either ID makes the split ambiguous.
                Return _stIDAgente & "|" & _stIDCredor
            End Get
        End Property

        '''<sumario>Propriedade que retorna a lista de dados de importação</sumario>
        Property pImportacao() As ArrayList
            Get
                Return _alImportacao
            End Get
            Set(ByVal alAux As ArrayList)
                _alImportacao = alAux
            End Set
        End Property

#End Region

#Region "Mostrar Ficha"

        '''<sumario>Função que mostra a ficha do credor</sumario>
        '''<param name="IDsAux">IDs do credor a mostrar</param>
        '''<param name="fmPrincipalAux">Janela principal</param>
        '''<param name="blForcarJanelaAux">Se é para forçar para estar sempre aberto</param>
        Public Shared Sub mFicha(ByVal IDsAux As IDsCredores, _
                                  ByVal fmPrincipalAux As Principal, _
                                   ByVal blForcarJanelaAux As Boolean)

            Dim fsFichaCredor As Object

            ' With no IDs given, the form opens for the current agent in Funcoes and with no
            ' creditor.
            Dim stIDAgente As String = Funcoes._stIDAgente
            Dim stIDCredor As String = Nothing

            If IDsAux IsNot Nothing Then

                stIDAgente = IDsAux.pIDAgente
                stIDCredor = IDsAux.pIDCredor

            End If

            fsFichaCredor = formAberto(fmPrincipalAux, JanelasTipos.FichaCredores, blForcarJanelaAux)

            If Not fsFichaCredor Is Nothing Then

                With CType(fsFichaCredor, fichas.FichaCredor)

                    Dim blRes As Boolean = False

                    ' Nothing and "" compare as equal in Visual Basic, so switching between them
                    ' does not trigger a reload.
                    If .pIDAgente <> stIDAgente Then

                        .pIDAgente = stIDAgente
                        blRes = True

                    End If

                    If .pIDCredor <> stIDCredor Then

                        .pIDCredor = stIDCredor
                        blRes = True

                    End If

                    ' Only a changed ID reloads the record. pPrimeiraChamada is set before
                    ' mChamarFicha so the load behaves as a first call.
                    If blRes Then

                        .pPrimeiraChamada = True

                        ' A failed load disposes the form and leaves without bringing it to the
                        ' front.
                        If Not .mChamarFicha() Then

                            .Dispose()
                            Exit Sub

                        End If

                    End If

                    .BringToFront()

                End With

            Else

                fsFichaCredor = New fichas.FichaCredor

                With CType(fsFichaCredor, fichas.FichaCredor)

                    .MdiParent = fmPrincipalAux
                    .pJanela = JanelasTipos.FichaCredores
                    .pLigacao = fmPrincipalAux.pLigacao
                    ' configuracoes must run before the IDs are assigned, and the record is loaded
                    ' only after both IDs are in place.
                    .configuracoes()
                    .pIDAgente = stIDAgente
                    .pIDCredor = stIDCredor
                    .pIncrementaID = False

                    ' New and Confirm are enabled only with the creditor create permission.
                    .btNovo.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.credoresC)
                    .btConfirmar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.credoresC)

                    If Not .mChamarFicha() Then

                        .Dispose()
                        Exit Sub

                    End If

                    .Show()

                End With

                ' The tip is shown only when a new form is created.
                Apoio.Dicas.mTexto(JanelasTipos.FichaCredores)

            End If

        End Sub

#End Region

#Region "Funções SQL"

        '''<sumario>Função que mete o comando SQL a apagar dados através dos IDs associados</sumario>
        '''<param name="scSQLAux">O comando SQL</param>
        Public Sub mConfigurarApagar(ByVal scSQLAux As SqlCommand)

            scSQLAux.CommandText = "DELETE FROM credores WHERE (IDAgente = @PIDAgente AND IDCredor = @PIDCredor)"

            With scSQLAux.Parameters

                ' The parameters are cleared so a reused command keeps only these two. The command
                ' is prepared here and executed by the caller.
                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDCredor", SqlDbType.NVarChar, _stIDCredor))

            End With

        End Sub

        '''<sumario>Função que verifica se o credor existe</sumario>
        '''<param name="scSQLAux">O comando SQL associado</param>
        '''<param name="csConsultarAux">A base de dados</param>
        '''<returns>Retorna verdadeiro caso exista, caso contrário retorna falso</returns>
        Public Function mExiste(ByVal scSQLAux As SqlCommand, ByVal csConsultarAux As BD.Consultar) As Boolean

            Dim oObj As Object

            scSQLAux.CommandText = "SELECT COUNT(*) FROM credores WHERE (IDAgente = @PIDAgente AND IDCredor = @PIDCredor)"

            With scSQLAux.Parameters

                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDCredor", SqlDbType.NVarChar, _stIDCredor))

            End With

            ' The count is returned through oObj.
            csConsultarAux.executarReader(scSQLAux, oObj)

            ' If the query fails, the function ends without a Return and yields False, which looks
            ' the same as a missing creditor.
            If csConsultarAux.pSemErros Then
                Return CInt(oObj) > 0
            End If

        End Function

        '''<sumario>Função que insere os dados na base de dados</sumario>
        '''<param name="scSQLAux">O comando SQL</param>
        '''<param name="csConsultarAux">A base de dados</param>
        Public Function mImportar(ByVal scSQLAux As SqlCommand, ByVal csConsultarAux As BD.Consultar) As Boolean

            ' pImportacao must be filled before importing. The list is passed as it stands.
            preparaInsertIDs(scSQLAux, "credores", _alImportacao)
            Return csConsultarAux.executarReader(scSQLAux)

        End Function

#End Region

    End Class
End Namespace
