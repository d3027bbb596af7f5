Namespace BD
    ''' <summary>
    ''' Keeps the logged-in collaborator's identity and permission rows. mLogIn fills them from the
    ''' database and mLogOff clears them. mPodeVer, mPodeApagar and mPodeCriarEditar map a window
    ''' type to a permission column, and mPermissao checks that column. Failures are kept in the
    ''' three error strings until mostraErro shows them, so callers test pSemErros after a call that
    ''' returns False.
    ''' </summary>
    Public Class Permissoes

        '-------------------------------------------------------------------------------------------------
        ' Eventos
        '-------------------------------------------------------------------------------------------------
        Event eAlteracaoLogin(ByVal blLoginAux As Boolean)

        '-------------------------------------------------------------------------------------------------
        ' Objectos da janela
        '-------------------------------------------------------------------------------------------------
        Private _lgLigacao As Ligacao
        ''' <summary>
        ''' Set to the typed ID before the query runs, then replaced by the database value on
        ''' success. After a failed login it still holds the attempted ID while pLoginOk is False.
        ''' mGravarPass uses it as the key of the row to update.
        ''' </summary>
        Private _stIDColaborador As String
        Private _stColaboradorNome As String
        Private _blAdministrador As Boolean
        ''' <summary>
        ''' Filled from the password column on login. Callers can replace it through pPass before
        ''' calling mGravarPass, which writes this value for _stIDColaborador.
        ''' </summary>
        Private _stPass As String
        Private _blRegistarAccoes As Boolean
        ''' <summary>
        ''' One row per active group of the collaborator, because the login query joins through
        ''' colaboradoresGrupos. The grupos columns come first and the collaborator columns after
        ''' them. It is Nothing when no one is logged in or the last login matched nothing.
        ''' </summary>
        Private _dtPermissoes As DataTable
        ''' <summary>
        ''' Becomes True only at the very end of a successful mLogIn. mLogOff resets it to False.
        ''' </summary>
        Private _blLoginOk As Boolean = False               ' Para verificar se o colaborador já efectuou o login

        ''' <summary>
        ''' mLogIn adds one before calling mLogOff(False), so the count survives across attempts.
        ''' Three failed logins in a row leave it at 3, until mLogOff is called with its default
        ''' argument.
        ''' </summary>
        Private _itTentativas As Integer = 0
        ''' <summary>
        ''' An empty string means no error is pending. pSemErros tests only this field, not the type
        ''' or exception text.
        ''' </summary>
        Private _stUltimoErro As String = ""               ' Guarda o último erro ocorrido
        Private _stUltimoErroTipo As String = ""           ' Tipo do Último erro 
        Private _stUltimaExcepcao As String = ""           ' Última Excepcao do Sql

        '-------------------------------------------------------------------------------------------------
        ' Propriedades Objectos
        '-------------------------------------------------------------------------------------------------
        Public ReadOnly Property pTentativas() As Integer
            Get
                pTentativas = _itTentativas
            End Get
        End Property

        Public ReadOnly Property pIDColaborador() As String
            Get
                pIDColaborador = _stIDColaborador
            End Get

        End Property
        Public ReadOnly Property pColaboradorNome() As String
            Get
                pColaboradorNome = _stColaboradorNome
            End Get

        End Property
        Public ReadOnly Property pColaboradorNome20() As String
            Get
                ' Left returns the whole name when it is shorter than 20 characters. A
                ' 25-character name is cut to its first 20.
                pColaboradorNome20 = Left(_stColaboradorNome, 20)
            End Get

        End Property
        Public ReadOnly Property pAdministrador() As Boolean
            Get
                pAdministrador = _blAdministrador
            End Get

        End Property

        Public Property pPass() As String
            Get
                pPass = _stPass
            End Get
            Set(ByVal Value As String)
                _stPass = Value
            End Set
        End Property


        Public ReadOnly Property pRegistarAccoes() As Boolean
            Get
                pRegistarAccoes = _blRegistarAccoes
            End Get
        End Property

        Public ReadOnly Property pLoginOk() As Boolean
            Get
                pLoginOk = _blLoginOk
            End Get
        End Property

        '-------------------------------------------------------------------------------------------------
        ' Propriedade Erro
        '-------------------------------------------------------------------------------------------------
        Public ReadOnly Property pSemErros() As Boolean
            Get
                pSemErros = (_stUltimoErro = "")
            End Get
        End Property
        Public ReadOnly Property pUltimoErro() As String
            Get
                pUltimoErro = _stUltimoErro
            End Get
        End Property
        Public ReadOnly Property pUltimoErroTipo() As String
            Get
                pUltimoErroTipo = _stUltimoErroTipo
            End Get
        End Property
        Public ReadOnly Property pUltimaExcepcao() As String
            Get
                pUltimaExcepcao = _stUltimaExcepcao
            End Get
        End Property

        ''' <summary>
        ''' Does nothing when no error is pending. Otherwise it shows the type, message and
        ''' exception in a warning box. By default it then clears all three, so pSemErros is True
        ''' again. Pass False to keep them for a later check.
        ''' </summary>
        Public Sub mostraErro(Optional ByVal blLimpaErrosAux As Boolean = True)
            If pSemErros = True Then Exit Sub
            Call Apoio.Erro.mMostrar(_stUltimoErroTipo, _stUltimoErro, _stUltimaExcepcao, Apoio.Erro.IconCaixa.Aviso)
            If blLimpaErrosAux = True Then
                _stUltimoErroTipo = ""
                _stUltimoErro = ""
                _stUltimaExcepcao = ""
            End If
        End Sub

        '-------------------------------------------------------------------------------------------------
        ' Propriedade ligação
        '-------------------------------------------------------------------------------------------------

        Public Property pLigacao() As Ligacao
            Get
                pLigacao = _lgLigacao
            End Get
            Set(ByVal Value As Ligacao)
                ' Must be set before mLogIn or mGravarPass, because both call abrir and fechar on
                ' this connection.
                _lgLigacao = Value
            End Set
        End Property

        '-------------------------------------------------------------------------------------------------
        ' Permissões, informaçao inicial
        '-------------------------------------------------------------------------------------------------
        ' parametros: 1 - Numero ID do colaborador
        '             2 - password do Colaborador 
        ' Devolve: True - OK. Login OK
        '-------------------------------------------------------------------------------------------------
        Public Function mLogIn(ByVal stIDColaboradorAux As String, ByVal stPasswordAux As String) As Boolean

            ' Para registar tentativas
            _itTentativas = _itTentativas + 1
            ' Clears the previous session but keeps the counter just incremented. This raises
            ' eAlteracaoLogin(False) on every attempt, so listeners briefly see a logout even when
            ' the login then succeeds.
            mLogOff(False)

            ' Verifica se existe o colaborador
            If _lgLigacao.abrir() = True Then
                ' When abrir returns False, the function returns its default False and records no
                ' error of its own here.
                Dim coAuxiliar As Consultar
                Dim daAdaptador As SqlClient.SqlDataAdapter
                Dim dsDataSet As DataSet
                Dim stPassSqlAux As String

                _stIDColaborador = stIDColaboradorAux
                ' SQL's "=" never matches NULL, so an empty password must be tested with IS NULL.
                ' For example, "" gives "colaboradores.password IS NULL" and no @Ppass parameter.
                ' Only one of these two fixed fragments is joined into the text; the user's values
                ' travel as parameters.
                If stPasswordAux = String.Empty Then stPassSqlAux = "IS NULL" Else stPassSqlAux = "= @Ppass"

                ' The inner joins mean a collaborator with no active group gets zero rows and
                ' cannot log in, even with the correct password. Both the group and the
                ' collaborator must have activo = 1.
                Dim cmCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand( _
                    "SELECT grupos.*, colaboradores.IDColaborador, colaboradores.nome AS Colaborador, " & _
                    "colaboradores.password, colaboradores.administrador, colaboradores.registarAccoes " & _
                    "FROM grupos INNER JOIN colaboradoresGrupos ON grupos.IDGrupo = colaboradoresGrupos.IDGrupo " & _
                    "INNER JOIN colaboradores ON colaboradoresGrupos.IDColaborador = colaboradores.IDColaborador " & _
                    "WHERE (grupos.activo = 1) AND (colaboradores.activo = 1) AND (colaboradores.IDColaborador = @PIDColaborador" & _
                        ") AND (colaboradores.password " & stPassSqlAux & ")", _lgLigacao.conexao)
                cmCommand.Parameters.Add(Funcoes.criarParametro("PIDColaborador", SqlDbType.NVarChar, stIDColaboradorAux))
                ' The parameter is added only when the text above uses "= @Ppass", so the command
                ' text and the parameter list agree.
                If stPasswordAux <> String.Empty Then cmCommand.Parameters.Add(Funcoes.criarParametro("Ppass", SqlDbType.NVarChar, stPasswordAux))

                ' Envia o comando
                daAdaptador = New SqlClient.SqlDataAdapter(cmCommand)
                dsDataSet = New DataSet
                coAuxiliar = New Consultar

                ' If the fill fails, the connection is closed and the helper's three error strings
                ' are copied here, so the caller can use mostraErro. The result stays False.
                If coAuxiliar.fillDA(daAdaptador, dsDataSet, Nothing, False) = False Then
                    _lgLigacao.fechar()
                    _stUltimaExcepcao = coAuxiliar.pUltimaExcepcao
                    _stUltimoErro = coAuxiliar.pUltimoErro
                    _stUltimoErroTipo = coAuxiliar.pUltimoErroTipo
                    Exit Function
                End If
                ' The connection is closed before the rows are read; the DataSet already holds
                ' them in memory.
                _lgLigacao.fechar()

                _dtPermissoes = dsDataSet.Tables(0)

                ' A wrong ID or password, or an inactive account or group, returns False without
                ' setting any error, so pSemErros stays True. This is how callers tell bad
                ' credentials apart from database failures.
                If _dtPermissoes.Rows.Count = 0 Then
                    _dtPermissoes = Nothing
                    Exit Function
                End If
                ' Every row has the same collaborator because the query filters on one
                ' IDColaborador, so the first row is enough for the identity fields.
                _stIDColaborador = _dtPermissoes.Rows(0).Item("IDColaborador").ToString
                _stColaboradorNome = _dtPermissoes.Rows(0).Item("Colaborador").ToString
                ' DataTable column lookup ignores case when no two columns differ only by case, so
                ' "Administrador" finds the administrador column from the query.
                _blAdministrador = CBool(_dtPermissoes.Rows(0).Item("Administrador"))
                _blRegistarAccoes = CBool(_dtPermissoes.Rows(0).Item("RegistarAccoes"))
                _stPass = _dtPermissoes.Rows(0).Item("Password").ToString
                ' The return value is set before the event is raised, and the event comes after
                ' every field is filled, so handlers read a complete session.
                mLogIn = True

                ' Se chegou a este ponto Login OK
                _blLoginOk = True
                RaiseEvent eAlteracaoLogin(_blLoginOk)
            End If

        End Function

        '-------------------------------------------------------------------------------------------------
        ' Permissões, reinicio dos dados de permissões
        '-------------------------------------------------------------------------------------------------
        Public Sub mLogOff(Optional ByVal blLimparTentativasAux As Boolean = True)
            ' The default True resets the attempt counter. mLogIn passes False to keep it.
            If blLimparTentativasAux = True Then _itTentativas = 0
            _dtPermissoes = Nothing
            _stIDColaborador = String.Empty
            _stColaboradorNome = String.Empty
            _blAdministrador = False
            _blRegistarAccoes = False
            _stPass = String.Empty
            _blLoginOk = False
            ' Raised on every call, even when no one was logged in.
            RaiseEvent eAlteracaoLogin(_blLoginOk)
        End Sub

        '-------------------------------------------------------------------------------------------------
        ' Grava a nova Password
        '-------------------------------------------------------------------------------------------------
        Public Function mGravarPass() As Boolean

            ' Saves the current pPass for the current pIDColaborador. The intended order is a
            ' successful mLogIn, then setting pPass, then this call.
            If _lgLigacao.abrir() = True Then
                Dim coAuxiliar As Consultar
                Dim cmCommand As SqlClient.SqlCommand
                Dim stSql As String

                stSql = "UPDATE colaboradores" & _
                    " SET password = @Ppass" & _
                    " WHERE (IDColaborador = @PIDColaborador)"

                cmCommand = New SqlClient.SqlCommand(stSql, _lgLigacao.conexao)
                cmCommand.Parameters.Add(Funcoes.criarParametro("Ppass", SqlDbType.NVarChar, _stPass))
                cmCommand.Parameters.Add(Funcoes.criarParametro("PIDColaborador", SqlDbType.NVarChar, _stIDColaborador))

                coAuxiliar = New Consultar
                ' Same failure handling as mLogIn: close the connection, copy the helper's error
                ' strings, and return False.
                If coAuxiliar.executarReader(cmCommand) = False Then
                    _lgLigacao.fechar()
                    _stUltimaExcepcao = coAuxiliar.pUltimaExcepcao
                    _stUltimoErro = coAuxiliar.pUltimoErro
                    _stUltimoErroTipo = coAuxiliar.pUltimoErroTipo
                    Exit Function
                End If
                _lgLigacao.fechar()
                ' True only when the connection opened and the command ran.
                mGravarPass = True
            End If
        End Function

        '-------------------------------------------------------------------------------------------------
        ' Funções de verificação da Permissao de acesso à janela
        '-------------------------------------------------------------------------------------------------

        ' Funçãos que certificam que o colaborador tem acesso à janela na permissão escolhida
        '-------------------------------------------------------------------------------------------------
        ' Parametro: Uma janela  
        ' Devolve: True - Tem acesso
        '-------------------------------------------------------------------------------------------------
        Public Function mPodeVer(ByVal jtJanelaAux As JanelasTipos) As Boolean

            ' Reads the administrator flag from the instance held in Funcoes._pmPermissoes, not
            ' from this object. If that instance is an administrator, every window is allowed.
            If Funcoes._pmPermissoes.pAdministrador = True Then Return True

            ' Agentes, Companhias, AuditoriaAccoes and Colaboradores need this object's
            ' administrator flag to be viewed. Other windows map to their "V" column; for example,
            ' CobrancaEstornos and Caixa both check cobrancasV.
            Select Case jtJanelaAux
                Case JanelasTipos.Agentes : Return _blAdministrador
                Case JanelasTipos.Apolices, JanelasTipos.CertificadosApolices : Return mPermissao(PermissoesTipos.apolicesV)
                Case JanelasTipos.CobrancaPremios, JanelasTipos.CobrancaEstornos, JanelasTipos.CobrancaSinistros, JanelasTipos.Caixa : Return mPermissao(PermissoesTipos.cobrancasV)
                Case JanelasTipos.DevolucoesPropostas, JanelasTipos.DevolucoesApolices, _
                     JanelasTipos.DevolucoesPremios, JanelasTipos.DevolucoesEstornos, JanelasTipos.DevolvucoesSinistros : Return mPermissao(PermissoesTipos.devolucoesV)
                Case JanelasTipos.Companhias, JanelasTipos.ContactosCompanhias : Return _blAdministrador
                Case JanelasTipos.Credores, JanelasTipos.ContactosCredores : Return mPermissao(PermissoesTipos.credoresV)
                Case JanelasTipos.Entidades, JanelasTipos.ContactosEntidades : Return mPermissao(PermissoesTipos.entidadesV)
                Case JanelasTipos.Estornos : Return mPermissao(PermissoesTipos.estornosV)
                Case JanelasTipos.Premios : Return mPermissao(PermissoesTipos.premiosV)
                Case JanelasTipos.Prestacoes : Return mPermissao(PermissoesTipos.prestacoesV)
                Case JanelasTipos.Propostas, JanelasTipos.AprovarProposta, JanelasTipos.CertificadosPropostas : Return mPermissao(PermissoesTipos.propostasV)
                Case JanelasTipos.Ramos : Return mPermissao(PermissoesTipos.ramosV)
                Case JanelasTipos.Sinistros : Return mPermissao(PermissoesTipos.sinistrosV)
                Case JanelasTipos.Tabelas : Return mPermissao(PermissoesTipos.configuracoesV)
                Case JanelasTipos.Sinistrados, JanelasTipos.ContactosSinistrados : Return mPermissao(PermissoesTipos.sinistradosV)
                Case JanelasTipos.Participacoes, JanelasTipos.SinistradosParticipacoes : Return mPermissao(PermissoesTipos.participacoesV)
                Case JanelasTipos.RecibosCompanhia : Return mPermissao(PermissoesTipos.recibosCompanhiasV)
                Case JanelasTipos.AuditoriaAccoes : Return _blAdministrador
                Case JanelasTipos.Colaboradores : Return _blAdministrador
                ' A window type missing from this Select is denied. A new window must be added
                ' here and in mPodeApagar and mPodeCriarEditar.
                Case Else : Return False
            End Select
        End Function

        '-------------------------------------------------------------------------------------------------
        ' Parametro: Uma janela  
        ' Devolve: True - Tem acesso
        '-------------------------------------------------------------------------------------------------
        Public Function mPodeApagar(ByVal jtJanelaAux As JanelasTipos) As Boolean

            If Funcoes._pmPermissoes.pAdministrador = True Then Return True

            ' The delete rules use the "A" columns. AuditoriaAccoes still requires the
            ' administrator flag.
            Select Case jtJanelaAux
                Case JanelasTipos.Agentes : Return mPermissao(PermissoesTipos.agentesA)
                Case JanelasTipos.Apolices, JanelasTipos.CertificadosApolices : Return mPermissao(PermissoesTipos.apolicesA)
                Case JanelasTipos.CobrancaPremios, JanelasTipos.CobrancaEstornos, JanelasTipos.CobrancaSinistros, JanelasTipos.Caixa : Return mPermissao(PermissoesTipos.cobrancasA)
                Case JanelasTipos.DevolucoesPropostas, JanelasTipos.DevolucoesApolices, _
                     JanelasTipos.DevolucoesPremios, JanelasTipos.DevolucoesEstornos, JanelasTipos.DevolvucoesSinistros : Return mPermissao(PermissoesTipos.devolucoesA)
                Case JanelasTipos.Companhias, JanelasTipos.ContactosCompanhias : Return mPermissao(PermissoesTipos.companhiasA)
                Case JanelasTipos.Credores, JanelasTipos.ContactosCredores : Return mPermissao(PermissoesTipos.credoresA)
                Case JanelasTipos.Entidades, JanelasTipos.ContactosEntidades : Return mPermissao(PermissoesTipos.entidadesA)
                Case JanelasTipos.Estornos : Return mPermissao(PermissoesTipos.estornosA)
                Case JanelasTipos.Premios : Return mPermissao(PermissoesTipos.premiosA)
                Case JanelasTipos.Prestacoes : Return mPermissao(PermissoesTipos.prestacoesA)
                Case JanelasTipos.Propostas, JanelasTipos.AprovarProposta, JanelasTipos.CertificadosPropostas : Return mPermissao(PermissoesTipos.propostasA)
                Case JanelasTipos.Ramos : Return mPermissao(PermissoesTipos.ramosA)
                Case JanelasTipos.Sinistros : Return mPermissao(PermissoesTipos.sinistrosA)
                Case JanelasTipos.Tabelas : Return mPermissao(PermissoesTipos.configuracoesA)
                Case JanelasTipos.Sinistrados, JanelasTipos.ContactosSinistrados : Return mPermissao(PermissoesTipos.sinistradosA)
                Case JanelasTipos.Participacoes, JanelasTipos.SinistradosParticipacoes : Return mPermissao(PermissoesTipos.participacoesA)
                Case JanelasTipos.RecibosCompanhia : Return mPermissao(PermissoesTipos.recibosCompanhiasA)
                Case JanelasTipos.AuditoriaAccoes : Return _blAdministrador
                Case JanelasTipos.Colaboradores : Return mPermissao(PermissoesTipos.colaboradoresA)
                Case Else : Return False
            End Select
        End Function

        '-------------------------------------------------------------------------------------------------
        ' Parametro: Uma janela  
        ' Devolve: True - Tem acesso
        '-------------------------------------------------------------------------------------------------
        Public Function mPodeCriarEditar(ByVal jtJanelaAux As JanelasTipos) As Boolean

            If Funcoes._pmPermissoes.pAdministrador = True Then Return True

            ' The create/edit rules use the "C" columns.
            Select Case jtJanelaAux
                Case JanelasTipos.Agentes : Return mPermissao(PermissoesTipos.agentesC)
                Case JanelasTipos.Apolices, JanelasTipos.CertificadosApolices : Return mPermissao(PermissoesTipos.apolicesC)
                Case JanelasTipos.CobrancaPremios, JanelasTipos.CobrancaEstornos, JanelasTipos.CobrancaSinistros, JanelasTipos.Caixa : Return mPermissao(PermissoesTipos.cobrancasC)
                Case JanelasTipos.DevolucoesPropostas, JanelasTipos.DevolucoesApolices, _
                     JanelasTipos.DevolucoesPremios, JanelasTipos.DevolucoesEstornos, JanelasTipos.DevolvucoesSinistros : Return mPermissao(PermissoesTipos.devolucoesC)
                Case JanelasTipos.Companhias, JanelasTipos.ContactosCompanhias : Return mPermissao(PermissoesTipos.companhiasC)
                Case JanelasTipos.Credores, JanelasTipos.ContactosCredores : Return mPermissao(PermissoesTipos.credoresC)
                Case JanelasTipos.Entidades, JanelasTipos.ContactosEntidades : Return mPermissao(PermissoesTipos.entidadesC)
                Case JanelasTipos.Estornos : Return mPermissao(PermissoesTipos.estornosC)
                Case JanelasTipos.Premios : Return mPermissao(PermissoesTipos.premiosC)
                Case JanelasTipos.Prestacoes : Return mPermissao(PermissoesTipos.prestacoesC)
                Case JanelasTipos.Propostas, JanelasTipos.AprovarProposta, JanelasTipos.CertificadosPropostas : Return mPermissao(PermissoesTipos.propostasC)
                Case JanelasTipos.Ramos : Return mPermissao(PermissoesTipos.ramosC)
                Case JanelasTipos.Sinistros : Return mPermissao(PermissoesTipos.sinistrosC)
                Case JanelasTipos.Tabelas : Return mPermissao(PermissoesTipos.configuracoesC)
                Case JanelasTipos.Sinistrados, JanelasTipos.ContactosSinistrados : Return mPermissao(PermissoesTipos.sinistradosC)
                Case JanelasTipos.Participacoes, JanelasTipos.SinistradosParticipacoes : Return mPermissao(PermissoesTipos.participacoesC)
                Case JanelasTipos.RecibosCompanhia : Return mPermissao(PermissoesTipos.recibosCompanhiasC)
                ' Non-administrators can never create or edit in AuditoriaAccoes. Administrators
                ' already returned True above.
                Case JanelasTipos.AuditoriaAccoes : Return False
                Case JanelasTipos.Colaboradores : Return mPermissao(PermissoesTipos.colaboradoresC)
                Case Else : Return False
            End Select
        End Function

        '-------------------------------------------------------------------------------------------------
        ' Verifica se o colaborador logado tem permissão na coluna pedida 
        '-------------------------------------------------------------------------------------------------
        ' Parametro: Coluna da listaPermissoesColunas referente ao utilizador logado
        ' Devolve: True - Tem acesso
        '-------------------------------------------------------------------------------------------------
        Public Function mPermissao(ByVal ptPermissaoAux As PermissoesTipos) As Boolean

            ' Uses the same administrator shortcut through Funcoes._pmPermissoes as the three
            ' window checks.
            If Funcoes._pmPermissoes.pAdministrador = True Then Return True
            ' With no login, or after a login that matched nothing, every permission is False.
            If _dtPermissoes Is Nothing Then Return False

            ' Verifica se o utilizador tem permissao
            For Each rwLinha As DataRow In _dtPermissoes.Rows
                ' The enum value is used as a column index into the row, so each PermissoesTipos
                ' value must equal the position of its column in the login query, where the grupos
                ' columns come first. Permissions add up across groups: if group A has apolicesV
                ' False and group B has it True, the result is True. When no row grants the
                ' permission, the loop ends and the function returns its default False.
                If CBool(rwLinha(CInt(ptPermissaoAux))) = True Then
                    Return True
                End If
            Next
        End Function

    End Class
End Namespace
