Imports System.Data.SqlClient

Namespace ArmazemIDs
    '''<sumario>Classe auxiliar para o armazenamento de uma entidade</sumario>
    Public Class IDsEntidades

#Region "Campos"

        '''<sumario>Campo para o identificador do agente</sumario>
        Private _stIDAgente As String

        '''<sumario>Campo para o identificador da entidade</sumario>
        Private _stIDEntidade As String

        '''<sumario>Campo para a lista de dados</sumario>
        Private _alImportacao As ArrayList

#End Region

#Region "Construtor"

        '''<sumario>Construtor que recebe os identificadores</sumario>
        '''<param name="stIDAgenteAux">Identificador do agente</param>
        '''<param name="stIDEntidadeAux">Identificador da entidade</param>
        Public Sub New(ByVal stIDAgenteAux As String, ByVal stIDEntidadeAux As String)

            ' Agent and entity IDs together form the key used by the delete, existence and form
            ' calls. They cannot change after construction.
            _stIDAgente = stIDAgenteAux
            _stIDEntidade = stIDEntidadeAux

        End Sub

#End Region

#Region "Propriedades"

        '''<sumario>Propriedade que retorna o identificador do agente</sumario>
        ReadOnly Property pIDAgente() As String
            Get
                Return _stIDAgente
            End Get
        End Property

        '''<sumario>Propriedade que retorna o identificador da entidade</sumario>
        ReadOnly Property pIDEntidade() As String
            Get
                Return _stIDEntidade
            End Get
        End Property

        '''<sumario>Propriedade que retorna o identificador da entidade</sumario>
        ReadOnly Property pIDs() As String
            Get
                ' The two IDs are joined with "|". Agent "A01" and entity "57" give "A01|57". An
                ' ID that itself contains "|" makes the split ambiguous.
                Return _stIDAgente & "|" & _stIDEntidade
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

        '''<sumario>Função que mostra a ficha da entidade</sumario>
        '''<param name="IDsAux">IDs da entidade a mostrar</param>
        '''<param name="fmPrincipalAux">Janela principal</param>
        '''<param name="blForcarJanelaAux">Se é para forçar para estar sempre aberto</param>
        Public Shared Sub mFicha(ByVal IDsAux As IDsEntidades, ByVal fmPrincipalAux As Principal, ByVal blForcarJanelaAux As Boolean)

            Dim fsFichaSinistrado As Object

            ' With no IDs given, the form opens for the current agent in Funcoes and with no
            ' entity.
            Dim stIDAgente As String = Funcoes._stIDAgente
            Dim stIDEntidade As String = Nothing

            If IDsAux IsNot Nothing Then

                stIDAgente = IDsAux.pIDAgente
                stIDEntidade = IDsAux.pIDEntidade

            End If

            fsFichaSinistrado = formAberto(fmPrincipalAux, JanelasTipos.FichaEntidades, blForcarJanelaAux)

            If Not fsFichaSinistrado Is Nothing Then

                With CType(fsFichaSinistrado, fichas.FichaEntidade)

                    Dim blRes As Boolean = False

                    ' Visual Basic string comparison treats Nothing as "", so a form whose ID is
                    ' empty is not reloaded for a Nothing ID.
                    If .pIDAgente <> stIDAgente Then

                        .pIDAgente = stIDAgente
                        blRes = True

                    End If

                    If .pIDEntidade <> stIDEntidade Then

                        .pIDEntidade = stIDEntidade
                        blRes = True

                    End If

                    ' The record is reloaded only when an ID changed. pPrimeiraChamada is set
                    ' first so the reload runs as a first call.
                    If blRes Then

                        .pPrimeiraChamada = True

                        ' If loading fails, the form is disposed and is not brought to the front.
                        If Not .mChamarFicha() Then

                            .Dispose()
                            Exit Sub

                        End If

                    End If

                    .BringToFront()

                End With

            Else

                fsFichaSinistrado = New fichas.FichaEntidade

                With CType(fsFichaSinistrado, fichas.FichaEntidade)

                    .MdiParent = fmPrincipalAux
                    .pJanela = JanelasTipos.FichaEntidades
                    .pLigacao = fmPrincipalAux.pLigacao
                    ' configuracoes runs before the IDs are set, and mChamarFicha runs only after
                    ' both are set.
                    .configuracoes()
                    .pIDAgente = stIDAgente
                    .pIDEntidade = stIDEntidade
                    .pIncrementaID = False

                    ' New and Confirm follow the entity create permission.
                    .btNovo.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.entidadesC)
                    .btConfirmar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.entidadesC)

                    If Not .mChamarFicha() Then

                        .Dispose()
                        Exit Sub

                    End If

                    .Show()

                End With

                ' The tip appears only when a new form is created, not when an open one is reused.
                Apoio.Dicas.mTexto(JanelasTipos.FichaEntidades)

            End If

        End Sub

#End Region

#Region "Funções SQL"

        '''<sumario>Função que mete o comando SQL a apagar dados através dos IDs associados</sumario>
        '''<param name="scSQLAux">O comando SQL</param>
        Public Sub mConfigurarApagar(ByVal scSQLAux As SqlCommand)

            scSQLAux.CommandText = "DELETE FROM entidades WHERE (IDAgente = @PIDAgente AND IDEntidade = @PIDEntidade)"

            With scSQLAux.Parameters

                ' Clearing first means a reused command carries only these two parameters. This
                ' method only prepares the command; the caller executes it.
                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDEntidade", SqlDbType.NVarChar, _stIDEntidade))

            End With

        End Sub

        '''<sumario>Função que verifica se o agente existe</sumario>
        '''<param name="scSQLAux">O comando SQL associado</param>
        '''<param name="csConsultarAux">A base de dados</param>
        '''<returns>Retorna verdadeiro caso exista, caso contrário retorna falso</returns>
        Public Function mExiste(ByVal scSQLAux As SqlCommand, ByVal csConsultarAux As BD.Consultar) As Boolean

            Dim oObj As Object

            scSQLAux.CommandText = "SELECT COUNT(*) FROM entidades WHERE (IDAgente = @PIDAgente AND IDEntidade = @PIDEntidade)"

            With scSQLAux.Parameters

                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDEntidade", SqlDbType.NVarChar, _stIDEntidade))

            End With

            ' The count comes back through oObj.
            csConsultarAux.executarReader(scSQLAux, oObj)

            ' When the query fails, the function falls through and returns False, the same result
            ' as "not found".
            If csConsultarAux.pSemErros Then
                Return CInt(oObj) > 0
            End If

        End Function

        '''<sumario>Função que insere os dados na base de dados</sumario>
        '''<param name="scSQLAux">O comando SQL</param>
        '''<param name="csConsultarAux">A base de dados</param>
        Public Function mImportar(ByVal scSQLAux As SqlCommand, ByVal csConsultarAux As BD.Consultar) As Boolean

            ' pImportacao must hold the row data before this call. It is passed exactly as set.
            preparaInsertIDs(scSQLAux, "entidades", _alImportacao)
            Return csConsultarAux.executarReader(scSQLAux)

        End Function

#End Region

    End Class
End Namespace
