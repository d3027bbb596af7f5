Imports System.Data.SqlClient

Namespace ArmazemIDs
    '''<sumario>Classe auxiliar para o armazenamento de um sinistrado</sumario>
    Public Class IDsSinistrados

#Region "Campos"

        '''<sumario>Campo para o identificador do agente</sumario>
        Private _stIDAgente As String

        '''<sumario>Campo para o identificador do sinistrado</sumario>
        Private _stIDSinistrado As String

        '''<sumario>Campo para a lista de dados</sumario>
        Private _alImportacao As ArrayList

#End Region

#Region "Construtor"

        '''<sumario>Construtor que recebe os identificadores</sumario>
        '''<param name="stIDAgenteAux">Identificador do agente</param>
        '''<param name="stIDSinistradoAux">Identificador do sinistrado</param>
        Public Sub New(ByVal stIDAgenteAux As String, ByVal stIDSinistradoAux As String)

            ' Agent and injured-party IDs together form the key for delete, existence and form
            ' calls. They cannot be changed after construction.
            _stIDAgente = stIDAgenteAux
            _stIDSinistrado = stIDSinistradoAux

        End Sub

#End Region

#Region "Propriedades"

        '''<sumario>Propriedade que retorna o identificador do agente</sumario>
        ReadOnly Property pIDAgente() As String
            Get
                Return _stIDAgente
            End Get
        End Property

        '''<sumario>Propriedade que retorna o identificador do sinistrado</sumario>
        ReadOnly Property pIDSinistrado() As String
            Get
                Return _stIDSinistrado
            End Get
        End Property

        '''<sumario>Propriedade que retorna o identificador da sinistrados</sumario>
        ReadOnly Property pIDs() As String
            Get
                ' The IDs are joined with "|", so agent "A01" and injured party "204" give
                ' "A01|204". An ID containing "|" makes the key ambiguous to split.
                Return _stIDAgente & "|" & _stIDSinistrado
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

        '''<sumario>Função que mostra a ficha do sinistrado</sumario>
        '''<param name="IDsAux">IDs do sinistrado a mostrar</param>
        '''<param name="fmPrincipalAux">Janela principal</param>
        '''<param name="blForcarJanelaAux">Se é para forçar para estar sempre aberto</param>
        Public Shared Sub mFicha(ByVal IDsAux As IDsSinistrados, _
                                  ByVal fmPrincipalAux As Principal, _
                                   ByVal blForcarJanelaAux As Boolean)

            Dim fsFichaSinistrado As Object

            ' Without IDs, the form opens for the current agent in Funcoes and with no injured
            ' party.
            Dim stIDAgente As String = Funcoes._stIDAgente
            Dim stIDSinistrado As String = Nothing

            If IDsAux IsNot Nothing Then

                stIDAgente = IDsAux.pIDAgente
                stIDSinistrado = IDsAux.pIDSinistrado

            End If

            fsFichaSinistrado = formAberto(fmPrincipalAux, JanelasTipos.FichaSinistrados, blForcarJanelaAux)

            If Not fsFichaSinistrado Is Nothing Then

                With CType(fsFichaSinistrado, fichas.FichaSinistrado)

                    Dim blRes As Boolean = False

                    ' In Visual Basic a Nothing string equals "", so a form holding an empty ID is
                    ' not reloaded for Nothing.
                    If .pIDAgente <> stIDAgente Then

                        .pIDAgente = stIDAgente
                        blRes = True

                    End If

                    If .pIDSinistrado <> stIDSinistrado Then

                        .pIDSinistrado = stIDSinistrado
                        blRes = True

                    End If

                    ' The record is reloaded only when one of the IDs changed. pPrimeiraChamada is
                    ' set beforehand so the load runs as a first call.
                    If blRes Then

                        .pPrimeiraChamada = True

                        ' When loading fails, the form is disposed and the method exits before
                        ' BringToFront.
                        If Not .mChamarFicha() Then

                            .Dispose()
                            Exit Sub

                        End If

                    End If

                    .BringToFront()

                End With

            Else

                fsFichaSinistrado = New fichas.FichaSinistrado

                With CType(fsFichaSinistrado, fichas.FichaSinistrado)

                    .MdiParent = fmPrincipalAux
                    .pJanela = JanelasTipos.FichaSinistrados
                    .pLigacao = fmPrincipalAux.pLigacao
                    ' configuracoes runs before the IDs are set, and mChamarFicha only after both
                    ' are assigned.
                    .configuracoes()
                    .pIDAgente = stIDAgente
                    .pIDSinistrado = stIDSinistrado
                    .pIncrementaID = False

                    ' New and Confirm depend on the injured-party create permission.
                    .btNovo.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.sinistradosC)
                    .btConfirmar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.sinistradosC)

                    If Not .mChamarFicha() Then

                        .Dispose()
                        Exit Sub

                    End If

                    .Show()

                End With

                ' The tip is shown only for a newly created form, never for one that is reused.
                Apoio.Dicas.mTexto(JanelasTipos.FichaSinistrados)

            End If

        End Sub

#End Region

#Region "Funções SQL"

        '''<sumario>Função que mete o comando SQL a apagar dados através dos IDs associados</sumario>
        '''<param name="scSQLAux">O comando SQL</param>
        Public Sub mConfigurarApagar(ByVal scSQLAux As SqlCommand)

            scSQLAux.CommandText = "DELETE FROM sinistrados WHERE (IDAgente = @PIDAgente AND IDSinistrado = @PIDSinistrado)"

            With scSQLAux.Parameters

                ' Clearing ensures a reused command carries only these two parameters. This only
                ' prepares the delete; the caller runs it.
                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDSinistrado", SqlDbType.NVarChar, _stIDSinistrado))

            End With

        End Sub

        '''<sumario>Função que verifica se o sinistrado existe</sumario>
        '''<param name="scSQLAux">O comando SQL associado</param>
        '''<param name="csConsultarAux">A base de dados</param>
        '''<returns>Retorna verdadeiro caso exista, caso contrário retorna falso</returns>
        Public Function mExiste(ByVal scSQLAux As SqlCommand, ByVal csConsultarAux As BD.Consultar) As Boolean

            Dim oObj As Object

            scSQLAux.CommandText = "SELECT COUNT(*) FROM sinistrados WHERE (IDAgente = @PIDAgente AND IDSinistrado = @PIDSinistrado)"

            With scSQLAux.Parameters

                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDSinistrado", SqlDbType.NVarChar, _stIDSinistrado))

            End With

            ' The count is delivered through oObj.
            csConsultarAux.executarReader(scSQLAux, oObj)

            ' A failed query makes the function fall through and return False, the same as when no
            ' row matches.
            If csConsultarAux.pSemErros Then
                Return CInt(oObj) > 0
            End If

        End Function

        '''<sumario>Função que insere os dados na base de dados</sumario>
        '''<param name="scSQLAux">O comando SQL</param>
        '''<param name="csConsultarAux">A base de dados</param>
        Public Function mImportar(ByVal scSQLAux As SqlCommand, ByVal csConsultarAux As BD.Consultar) As Boolean

            ' pImportacao must be set before this call. The list is handed over unchanged.
            preparaInsertIDs(scSQLAux, "sinistrados", _alImportacao)
            Return csConsultarAux.executarReader(scSQLAux)

        End Function

#End Region

    End Class
End Namespace
