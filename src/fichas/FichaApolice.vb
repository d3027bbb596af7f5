' Edits one insurance policy (apólice) row, identified by agent, companhia, ramo and policy
' number, together with its certificados and documentos detail grids. configuracoes fills the
' lookup combos first. Then mChamarFicha, or the Leave handler on the key controls, loads the row
' through _stSelect into the controls via preencherFormulario, and loads both grids into the
' shared _dsDetalhes through lerDetalhes. gravar saves everything in one transaction: formValido
' checks the input, prepararGravacao builds an INSERT or an UPDATE depending on pModo, and
' gravarDetalhes writes the grid changes. The four _stID fields hold the current key and are read
' by every query, while pModo moves between Adicionar and Actualizar as records are cleared, found
' or saved.
Option Strict Off
Option Explicit On 

Imports seguros.Quaritix
Imports seguros.Quaritix.QuaritixComboBox
Imports seguros.recursos
Imports seguros.ArmazemIDs
Imports seguros.Apoio
Namespace fichas
Public Class FichaApolice

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    'Propriedades
    Private _stIDAgente As String
    ''' <summary>
    ''' The key properties store straight into the _stID fields that configuraParametroID binds to
    ''' every query. Set them before mChamarFicha, which treats a missing companhia, ramo or apólice
    ''' as a request for a new record.
    ''' </summary>
    Public Property pIDAgente() As String
        Get
            pIDAgente = _stIDAgente
        End Get
        Set(ByVal Value As String)
            _stIDAgente = Value
        End Set
    End Property
    Private _stIDCompanhia As String
    Public Property pIDCompanhia() As String
        Get
            pIDCompanhia = _stIDCompanhia
        End Get
        Set(ByVal Value As String)
            _stIDCompanhia = Value
        End Set
    End Property
    Private _stIDRamo As String
    Public Property pIDRamo() As String
        Get
            pIDRamo = _stIDRamo
        End Get
        Set(ByVal Value As String)
            _stIDRamo = Value
        End Set
    End Property
    Private _stIDApolice As String
    Public Property pIDApolice() As String
        Get
            pIDApolice = _stIDApolice
        End Get
        Set(ByVal Value As String)
            _stIDApolice = Value
        End Set
    End Property

    'Ficha neste momento não permite estar aberta com informação de mais do que 1 registo
    'Dataset referente ao registo actual
    Private _dsDetalhes As New DataSet
    ''' <summary>
    ''' Both grids share this DataSet and adapter. lerDetalhes fills one table per detail kind into
    ''' the same DataSet, and gravarDetalhes reuses the adapter, switching its SelectCommand text to
    ''' the table being saved.
    ''' </summary>
    Private _daDetalhes As New SqlClient.SqlDataAdapter
    'Comandos da Base de dados
    Const _stSelect As String = _
     "SELECT apolices.*, companhias.nomeAbreviado AS companhiaNome, " & _
      "ramos.nome AS ramoNome, credores.nome AS credorNome, duracoes.nome AS duracaoNome, " & _
      " colaboradores.nome AS colaboradorNome, pagamentos.nome AS pagamentoNome, " & _
      "entidades.nome AS entidadeNome,  entidades_1.nome AS seguradoNome " & _
      "FROM apolices " & _
      "INNER JOIN entidades ON apolices.IDAgente = entidades.IDAgente AND apolices.IDAgente = entidades.IDAgente AND  apolices.IDEntidade = entidades.IDEntidade " & _
      "LEFT OUTER JOIN entidades entidades_1 ON apolices.IDAgente = entidades_1.IDAgente AND apolices.IDAgente = entidades_1.IDAgente AND  apolices.IDSegurado = entidades_1.IDEntidade " & _
      "INNER JOIN companhias ON apolices.IDCompanhia = companhias.IDCompanhia AND apolices.IDAgente = companhias.IDAgente " & _
      "INNER JOIN ramos ON apolices.IDAgente = ramos.IDAgente AND apolices.IDRamo = ramos.IDRamo AND apolices.IDCompanhia = ramos.IDCompanhia AND  companhias.IDCompanhia = ramos.IDCompanhia AND companhias.IDAgente = ramos.IDAgente " & _
      "LEFT OUTER JOIN credores ON apolices.IDAgente = credores.IDAgente AND apolices.IDCredor = credores.IDCredor " & _
      "LEFT OUTER JOIN pagamentos ON apolices.IDPagamento = pagamentos.IDPagamento " & _
      "LEFT OUTER JOIN colaboradores ON apolices.IDColaborador = colaboradores.IDColaborador " & _
      "LEFT OUTER JOIN duracoes ON apolices.IDDuracao = duracoes.IDDuracao " & _
      "WHERE (apolices.IDAgente = @PIDAgente) AND (apolices.IDApolice = @PIDApolice) AND (apolices.IDCompanhia = @PIDCompanhia) AND (apolices.IDRamo = @PIDRamo)"

    ''' <summary>
    ''' Uses the same parameter names as _stUpdate, so prepararGravacao fills one parameter set that
    ''' serves either statement. Here the four key parameters from configuraParametroID become the
    ''' new row's key columns.
    ''' </summary>
    Const _stInsert As String = _
     "INSERT INTO apolices (IDAgente, IDApolice, IDCompanhia, IDRamo, " & _
                            "IDEntidade, IDSegurado, IDCredor, dtCriacao, dtInicio, acertoVencimento, acertarPeriodo, dtTermo, dtAlterar, " & _
            "IDDuracao, descricao1, descricao2, descricao3, outros1, outros2, outros3, " & _
                "IDColaborador, dtLivre, IDPagamento, detalhesPagamento, moradaPagamento, localidadePagamento, codPostalPagamento, observacoes, " & _
                "campo1, campo2, campo3, utilizador, dtAlteracao) " & _
      "VALUES (@PIDAgente, @PIDApolice, @PIDCompanhia, @PIDRamo, " & _
            "@PIDEntidade, @PIDSegurado, @PIDCredor, @PdtCriacao, @PdtInicio, @PacertoVencimento, @PacertarPeriodo, @PdtTermo, @PdtAlterar, " & _
            "@PIDDuracao, @Pdescricao1, @Pdescricao2, @Pdescricao3, @Poutros1, @Poutros2, @Poutros3, " & _
            "@PIDColaborador, @PdtLivre, @PIDPagamento, @PdetalhesPagamento, @PmoradaPagamento, @PlocalidadePagamento, @PcodPostalPagamento, @Pobservacoes, " & _
            "@Pcampo1, @Pcampo2, @Pcampo3, @Putilizador, @PdtAlteracao)"

    ''' <summary>
    ''' The key columns appear only in the WHERE clause, so an update never changes a policy's
    ''' identity; btCopiar opens MudarApolice for that. Because of the Arquivado = 0 condition, an
    ''' archived policy matches no row and stays untouched even when the statement runs.
    ''' </summary>
    Const _stUpdate As String = _
    "UPDATE apolices SET " & _
            "IDEntidade =@PIDEntidade, IDSegurado =@PIDSegurado, IDCredor =@PIDCredor, " & _
            "dtCriacao =@PdtCriacao, dtInicio =@PdtInicio, acertoVencimento =@PacertoVencimento, acertarPeriodo =@PacertarPeriodo, dtTermo =@PdtTermo, dtAlterar =@PdtAlterar, " & _
            "IDDuracao =@PIDDuracao, descricao1 =@Pdescricao1, descricao2 =@Pdescricao2, descricao3 =@Pdescricao3, outros1 =@Poutros1, outros2 =@Poutros2, outros3 =@Poutros3, " & _
            "IDColaborador =@PIDColaborador, dtLivre =@PdtLivre, IDPagamento =@PIDPagamento, detalhesPagamento =@PdetalhesPagamento, moradaPagamento =@PmoradaPagamento, localidadePagamento =@PlocalidadePagamento, codPostalPagamento =@PcodPostalPagamento, observacoes =@Pobservacoes, " & _
            "campo1 =@Pcampo1, campo2 =@Pcampo2, campo3 =@Pcampo3, utilizador =@Putilizador, dtAlteracao =@PdtAlteracao " & _
    "WHERE (apolices.IDAgente = @PIDAgente) AND (apolices.IDApolice = @PIDApolice) AND (apolices.IDCompanhia = @PIDCompanhia) AND (Apolices.IDRamo = @PIDRamo) AND (apolices.Arquivado = 0)"

    ''' <summary>
    ''' Both detail selects filter on the same four keys as the main row, so configuraParametroID
    ''' binds them as well. gravarDetalhes also puts this text into the adapter's SelectCommand so
    ''' that SqlCommandBuilder derives write statements for the matching table.
    ''' </summary>
    Const _stCertificados As String = "SELECT * FROM apolicesCertificados WHERE (IDAgente = @PIDAgente) AND (IDApolice = @PIDApolice) AND (IDCompanhia = @PIDCompanhia) AND (IDRamo = @PIDRamo)"
    Const _stDocumentos As String = "SELECT * FROM apolicesDocumentos WHERE (IDAgente = @PIDAgente) AND (IDApolice = @PIDApolice) AND (IDCompanhia = @PIDCompanhia) AND (IDRamo = @PIDRamo)"

    'Preencher as definições de acordo com o ficheiro de configuração e permissões de acesso
    Sub configuracoes(ByVal stIDAgenteAux As String)

        ' Each combo gets a connection, a two-column SELECT (code, name) and an optional WHERE,
        ' and mPreencheLista then loads it. The agent filter is built by concatenation with single
        ' quotes doubled, so an ID like ab'c becomes 'ab''c' inside the literal. pLigacao must be
        ' assigned before this runs, because several combos take it here.
        With cbCompanhia
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
            .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As QuaritixComboBox._srCamposEstructura, srCampo2 As QuaritixComboBox._srCamposEstructura

            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDCompanhia"
            .pCampo1 = srCampo1
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nomeAbreviado"
            .pCampo2 = srCampo2

            .mPreencheLista(True)
        End With
        ' cbRamo gets no WHERE here. prepararRamo receives the selected companhia code whenever
        ' the form is cleared or loaded, or a key control is left.
        With cbRamo
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDRamo, nome FROM ramos"
            .pWhereSQL = ""
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As QuaritixComboBox._srCamposEstructura
            Dim srCampo2 As QuaritixComboBox._srCamposEstructura

            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDRamo"
            .pCampo1 = srCampo1
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2

            .mPreencheLista(True)
        End With

        'Duração
        With cbDuracao
            ' The duração, pagamento and colaborador combos each get their own BD.Ligacao built
            ' from the same connection string instead of sharing pLigacao. They also show only the
            ' name column (pMostraSoCampo2).
            .pLigacao = New BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDDuracao, nome FROM duracoes"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As QuaritixComboBox._srCamposEstructura
            Dim srCampo2 As QuaritixComboBox._srCamposEstructura

            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDDuracao"
            .pCampo1 = srCampo1
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2
            .pMostraSoCampo2 = True

            .mPreencheLista(True)
        End With
        'Pagamento
        With cbPagamento
            .pLigacao = New BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            ' pPodeSerNulo is set only on pagamento and colaborador. formValido checks these two,
            ' plus credor, through dataCombo rather than mValido.
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDPagamento, nome FROM pagamentos"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As QuaritixComboBox._srCamposEstructura
            Dim srCampo2 As QuaritixComboBox._srCamposEstructura

            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDPagamento"
            .pCampo1 = srCampo1
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2
            .pMostraSoCampo2 = True

            .mPreencheLista(True)
        End With

        'Observações
        'Colaborador
        With cbColaborador
            .pLigacao = New BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDColaborador, nome FROM colaboradores"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As QuaritixComboBox._srCamposEstructura
            Dim srCampo2 As QuaritixComboBox._srCamposEstructura

            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDColaborador"
            .pCampo1 = srCampo1
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2
            .pMostraSoCampo2 = True

            .mPreencheLista(True)
        End With

        'Tomador
        With cbEntidade
            ' Tomador and segurado both list the agent's rows from entidades. _stSelect
            ' inner-joins the tomador but left-joins the segurado, so a policy without a segurado
            ' still loads.
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDEntidade, nome FROM entidades"
            .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As QuaritixComboBox._srCamposEstructura
            Dim srCampo2 As QuaritixComboBox._srCamposEstructura

            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDEntidade"
            .pCampo1 = srCampo1
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2

            .mPreencheLista(True)
        End With
        'Segurado
        With cbSegurado
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDEntidade, nome FROM entidades"
            .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As QuaritixComboBox._srCamposEstructura
            Dim srCampo2 As QuaritixComboBox._srCamposEstructura

            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDEntidade"
            .pCampo1 = srCampo1
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2

            .mPreencheLista(True)
        End With

        'Credor
        With cbCredor
            ' Credor is filtered by agent like the entidades. Its join in _stSelect is a left
            ' join, so a policy without a credor still comes back.
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCredor, nome FROM credores"
            .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As QuaritixComboBox._srCamposEstructura
            Dim srCampo2 As QuaritixComboBox._srCamposEstructura

            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDCredor"
            .pCampo1 = srCampo1
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2

            .mPreencheLista(True)
        End With

    End Sub

    ''' <summary>
    ''' Reads the descricao and outros fields of the current ramo row (by agent, ramo and companhia)
    ''' and passes them to gcCaracteristicas and gcOutros through mDefineTextos. preencherFormulario
    ''' makes the same calls with the policy's own columns. It uses a private BD.Ligacao that is
    ''' opened and closed here, leaving pLigacao alone. It is called only when the typed keys match
    ''' no policy.
    ''' </summary>
    Private Sub chamarDescricoes()
        Dim stSQL As String = "SELECT descricao1, descricao2, descricao3, outros1, outros2, outros3 " & _
                             "FROM ramos WHERE (IDAgente = @PIDAgente) AND (IDRamo = @PIDRamo) AND (IDCompanhia = @PIDCompanhia) "

        Dim llLigacao As New BD.Ligacao
        llLigacao.ligacaoString = pLigacao.ligacaoString
        Dim sqlComando As New SqlClient.SqlCommand(stSQL, llLigacao.conexao)
        sqlComando.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
        sqlComando.Parameters.Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
        sqlComando.Parameters.Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
        Dim srReader As SqlClient.SqlDataReader
        Dim csComando As New BD.Consultar
        ' If the connection cannot open, the method returns and both text groups keep what
        ' limparFormulario gave them.
        If Not llLigacao.abrir Then Exit Sub
        If csComando.executarReader(srReader, sqlComando) Then
            ' When no ramo row matches, the groups stay empty as limparFormulario left them.
            If srReader.Read Then
                gcCaracteristicas.mDefineTextos(srReader("descricao1").ToString, _
                                                srReader("descricao2").ToString, _
                                                srReader("descricao3").ToString)
                gcOutros.mDefineTextos(srReader("outros1").ToString, _
                                                srReader("outros2").ToString, _
                                                srReader("outros3").ToString)

            End If
            srReader.Close()
        End If
        llLigacao.fechar()
        csComando.mostraErro(True)
    End Sub

    ''' <summary>
    ''' Puts the form into add mode with empty controls. It clears the companhia and ramo keys (the
    ''' agent and apólice fields are not touched), resets the status bar, refreshes the ramo list
    ''' for the now-selected companhia, and reloads both grids with the first argument True.
    ''' </summary>
    Private Sub limparFormulario()
        pModo = ModoEdicao.Adicionar
        _stIDCompanhia = Nothing
        _stIDRamo = Nothing
        preencherControlos(Me.Controls)
        lbArquivado.Visible = False
        Funcoes.actualizaUltimaAccao(Nothing, pUltimoUtilizador, pDtUltimaAlteracao)
        Funcoes.prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)

        gcCaracteristicas.mDefineTextos(Nothing, Nothing, Nothing)
        gcOutros.mDefineTextos(Nothing, Nothing, Nothing)
        lerDetalhes(True, Detalhes.certificados)
        lerDetalhes(True, Detalhes.documentos)

        'pré-selecciona a duração anual, salvo erro, será sempre o número 2 na tabela de durações
        If cbDuracao.Items.Count > 0 Then cbDuracao.SelectedIndex = 0

        ' From here on, a key combination that finds no row keeps the typed keys instead of
        ' clearing the form (see preencherFormulario).
        pPrimeiraChamada = False
    End Sub
    'Preencher o formulário todo de acordo com o ID actual
    Private Function preencherFormulario(ByVal drAux As SqlClient.SqlDataReader) As Boolean
        ' Always returns True. The outcome shows instead in pModo (Actualizar when a row was read,
        ' Adicionar otherwise) and in the controls.
        preencherFormulario = True

        ' Nothing arrives from btNovo and from mChamarFicha when a key is missing.
        If drAux Is Nothing Then
            Me.limparFormulario()
            Exit Function
        End If

        ' Only the first row is read, since the four-key filter in _stSelect targets a single
        ' policy.
        If Not drAux.Read Then
            'En caso de erro, se for o primeiro registo não mostra erro
            'se nao for, limpa o formulario menos o ID
            If pPrimeiraChamada Then
                drAux.Close()
                Me.limparFormulario()
                Exit Function
            Else
                ' Example: companhia C1, ramo R2 and apólice 500 are typed but no row matches. The
                ' keys and both combo descriptions are saved here, the form is cleared, and the
                ' combos are refilled with those values preset. The user then sees C1/R2/500 in
                ' Adicionar mode, and saving inserts that policy.
                Dim stIDCompanhiaAux As String = _stIDCompanhia
                Dim stIDCompanhiaDesc As String = cbCompanhia.mValor2SeleccionadoStr(True)
                Dim stIDRamoAux As String = _stIDRamo
                Dim stIDRamoDesc As String = cbRamo.mValor2SeleccionadoStr(True)
                Dim stIDApoliceAux As String = _stIDApolice
                ' The reader is closed before limparFormulario because that path runs lerDetalhes
                ' on pLigacao, and a SqlConnection cannot run another command while a reader on it
                ' is still open.
                drAux.Close()
                Me.limparFormulario()
                _stIDCompanhia = stIDCompanhiaAux
                _stIDRamo = stIDRamoAux
                _stIDApolice = stIDApoliceAux
                With cbCompanhia
                    .pValorInicialCampo1 = _stIDCompanhia
                    .pValorInicialCampo2 = stIDCompanhiaDesc
                    .mPreencheLista(True)
                End With
                With cbRamo
                    .pValorInicialCampo1 = _stIDRamo
                    .pValorInicialCampo2 = stIDRamoDesc
                    .mPreencheLista(True)
                End With
                txIDApolice.Text = stIDApoliceAux
                ' The ramo list is refreshed for the restored companhia. The ramo's own texts are
                ' then loaded, because there are no policy texts to show.
                prepararRamo(False, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)
                chamarDescricoes()
            End If
            Exit Function
        End If

        ' The row carries apolices.* plus the joined name columns defined in _stSelect, and both
        ' are available to preencherControlos.
        preencherControlos(Me.Controls, drAux)

        'Preenche a barra de estado
        actualizaUltimaAccao(drAux, pUltimoUtilizador, pDtUltimaAlteracao)
        prepararRamo(False, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)
        ' Arquivado sets lbArquivado's visibility, and that control's VisibleChanged handler
        ' disables btConfirmar. An archived policy can therefore be viewed but not saved from this
        ' form.
        lbArquivado.Visible = drAux.GetBoolean(drAux.GetOrdinal("Arquivado"))

        gcCaracteristicas.mDefineTextos(drAux("Descricao1").ToString, drAux("Descricao2").ToString, drAux("Descricao3").ToString)
        gcOutros.mDefineTextos(drAux("Outros1").ToString, drAux("Outros2").ToString, drAux("Outros3").ToString)

        ' Switching to Actualizar makes the next gravar use _stUpdate instead of _stInsert.
        pModo = ModoEdicao.Actualizar
        pPrimeiraChamada = False

    End Function
    'Preencher Grelha
    Private Function lerDetalhes(ByVal blSoEsquemaAux As Boolean, ByVal dtDetalheAux As Detalhes) As Boolean
        'Tabela a consultar
        Dim stTabela As String
        ' Picks the DataSet table name, the select text and the grid for the requested detail
        ' kind. Any other value returns False without touching the DataSet.
        Dim stSelect As String
        Dim gr As DataGrid

        Select Case dtDetalheAux
            Case Detalhes.certificados
                stTabela = "certificados"
                stSelect = _stCertificados
                gr = dgCertificados

            Case Detalhes.documentos
                stTabela = "documentos"
                stSelect = _stDocumentos
                gr = gdDocumentos.dgGrelha
            Case Else
                Exit Function
        End Select
        'Esta chamada não depende de prepararGravacao
        Dim scSelect As New SqlClient.SqlCommand(stSelect, pLigacao.conexao)

        ' The same four key parameters bind the detail select, so the grid shows only rows of the
        ' current policy.
        configuraParametroID(scSelect)

        'Esta chamada à função de preenchimento, filha de CSfichas, não gere erros da BD
        If consultarDetalhes(blSoEsquemaAux, stTabela, scSelect, _daDetalhes, _dsDetalhes, _
                                     pLigacao, gr, Me.gdDocumentos, dtDetalheAux) Then
            ' These default values give rows typed into the grid the current keys. With no apólice
            ' yet, every key except the agent defaults to 0. gravarDetalhes overwrites the
            ' defaults with the real keys before saving, so a certificate added to new policy 77
            ' is written with IDApolice 77, not 0.
            _dsDetalhes.Tables(stTabela).Columns("IDAgente").DefaultValue = _stIDAgente
            If _stIDApolice Is Nothing Then
                _dsDetalhes.Tables(stTabela).Columns("IDCompanhia").DefaultValue = 0
                _dsDetalhes.Tables(stTabela).Columns("IDRamo").DefaultValue = 0
                _dsDetalhes.Tables(stTabela).Columns("IDApolice").DefaultValue = 0
            Else
                _dsDetalhes.Tables(stTabela).Columns("IDCompanhia").DefaultValue = _stIDCompanhia
                _dsDetalhes.Tables(stTabela).Columns("IDRamo").DefaultValue = _stIDRamo
                _dsDetalhes.Tables(stTabela).Columns("IDApolice").DefaultValue = _stIDApolice
            End If
            ' False is returned when consultarDetalhes fails, and in that case mChamarFicha stops
            ' before loading documentos.
            Return True
        End If

    End Function
#Region "Funções de suporte à gravação e escolha de dados"
    ''' <summary>
    ''' Adds the four key parameters that every statement in this form uses. Each call appends to
    ''' the collection, so calling it twice on one command would add the keys twice.
    ''' prepararGravacao calls it once and then appends the other fields.
    ''' </summary>
    Private Sub configuraParametroID(ByRef scSelectAux As SqlClient.SqlCommand)
        scSelectAux.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
        scSelectAux.Parameters.Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
        scSelectAux.Parameters.Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
        scSelectAux.Parameters.Add(criarParametro("PIDApolice", SqlDbType.NVarChar, _stIDApolice))

    End Sub
    ''' <summary>
    ''' Loads the policy named by the key fields. If companhia, ramo or apólice is missing, the form
    ''' is cleared for a new record and True is returned. Otherwise the result is that of loading
    ''' the documentos grid, which only runs after certificados loads. A connection or query failure
    ''' returns False.
    ''' </summary>
    Public Function mChamarFicha() As Boolean
        If _stIDApolice Is Nothing Or _stIDRamo Is Nothing Or _stIDCompanhia Is Nothing Then
            preencherFormulario(Nothing)
            Return True
        End If
        ' _stSelect inner-joins entidades, companhias and ramos. A policy whose tomador, companhia
        ' or ramo row is missing therefore returns no row and is handled as not found. Segurado,
        ' credor, pagamento, colaborador and duração are left joins and may be absent.
        Dim scComando As New SqlClient.SqlCommand(_stSelect, pLigacao.conexao)

        configuraParametroID(scComando)

        If pLigacao.abrir() Then
            Dim CsComando As New BD.Consultar, srLeitor As SqlClient.SqlDataReader
            If Not CsComando.executarReader(srLeitor, scComando) Then
                pLigacao.fechar()
                CsComando.mostraErro(True)
            Else
                'Preenchimento do formulário
                preencherFormulario(srLeitor)

                ' Closing the connection here also ends the reader that preencherFormulario leaves
                ' open after a successful read, before lerDetalhes queries through the same
                ' pLigacao.
                pLigacao.fechar()
                CsComando.mostraErro(True)

                'Preenchimento das grelhas
                If Me.lerDetalhes(False, Detalhes.certificados) Then
                    Return Me.lerDetalhes(False, Detalhes.documentos)
                End If
            End If
        End If
    End Function
    Private Function formValido() As Boolean
        Dim stErro As String = ""
        ' Commits any documentos cell still being edited, so that its row errors are counted by
        ' HasErrors below.
        gdDocumentos.mEndEdit()

        ' The checks are joined with And, not AndAlso, so every one runs and each helper can
        ' append its message to stErro even after an earlier failure. Tables(0) and Tables(1) are
        ' checked as certificados and documentos, matching the order in which mChamarFicha and
        ' limparFormulario call lerDetalhes.
        formValido = txIDApolice.Text.Trim <> "" And cbCompanhia.mValido And cbRamo.mValido And cbEntidade.mValido _
                     And dataCombo(cbCredor, "Credor", stErro) _
                     And dataCombo(Me.cbColaborador, "Colaborador", stErro) _
                     And cbDuracao.mValido _
                     And dataCombo(cbPagamento, "F.Pagamento", stErro) _
                     And dataValida(txDtInicio.Text, "Dt.Inicio", stErro) _
                     And numeroValido(txAcertoVencimento.Text, "Acerto vencimento", stErro, False) _
                     And dataValida(txDtTermo.Text, "Dt.Termo", stErro) _
                     And dataValida(txDtAlterar.Text, "Dt.Alteração", stErro) _
                     And dataValida(txDtLivre.Text, "Dt.Livre", stErro) _
                     And tabelaValida(Not _dsDetalhes.Tables(0).HasErrors, "Certificados", stErro) _
                     And tabelaValida(Not _dsDetalhes.Tables(1).HasErrors, "Documentos", stErro)

        ' The fixed list of mandatory fields is always passed, followed by whatever the field
        ' checks collected, together with the overall result.
        mostrarErroValidacao(formValido, "- Tem de preencher uma Apolice" & vbNewLine & _
               "- Tem de preencher uma companhia" & vbNewLine & _
               "- Tem de preencher um ramo" & vbNewLine & _
               "- Tem de preencher um tomador" & vbNewLine & _
               "- Tem de preencher uma duração" & vbNewLine & _
               stErro)

    End Function

    ''' <summary>
    ''' Fills scComando for the main table: an INSERT in Adicionar mode, an UPDATE otherwise. Both
    ''' use one parameter set because the two statements share names. Always returns True.
    ''' </summary>
    Private Function prepararGravacao(ByRef scComando As SqlClient.SqlCommand) As Boolean

        Dim stComando As String
        If pModo = ModoEdicao.Adicionar Then
            stComando = _stInsert
        Else
            stComando = _stUpdate
        End If

        ' Key parameters go first. In update mode they select the row, and in insert mode they
        ' become its key columns.
        configuraParametroID(scComando)
        scComando.CommandText = stComando
        With scComando.Parameters
            'Parâmetros

            'tab identificação
            .Add(criarParametro("PdtCriacao", SqlDbType.DateTime, dataSemHoras(dpDtCriacao.Value)))
            ' dtCriacao, added just above, is passed with its time removed by dataSemHoras. The
            ' other dates are passed as the trimmed text of their boxes, which formValido has
            ' already checked with dataValida.
            .Add(criarParametro("PIDEntidade", SqlDbType.NVarChar, cbEntidade.mValor1Seleccionado))
            .Add(criarParametro("PIDSegurado", SqlDbType.NVarChar, cbSegurado.mValor1Seleccionado))
            .Add(criarParametro("PIDCredor", SqlDbType.NVarChar, cbCredor.mValor1Seleccionado))
            .Add(criarParametro("PIDColaborador", SqlDbType.NVarChar, cbColaborador.mValor1Seleccionado))
            .Add(criarParametro("PIDDuracao", SqlDbType.NVarChar, cbDuracao.mValor1Seleccionado))
            .Add(criarParametro("PIDPagamento", SqlDbType.NVarChar, cbPagamento.mValor1Seleccionado))
            .Add(criarParametro("PdtInicio", SqlDbType.DateTime, txDtInicio.Text.Trim))
            ' The trimmed text is sent as an Int parameter; numeroValido in formValido has already
            ' checked it.
            .Add(criarParametro("PacertoVencimento", SqlDbType.Int, txAcertoVencimento.Text.Trim))
            .Add(criarParametro("PacertarPeriodo", SqlDbType.Bit, IIf(chAcertarPeriodo.Checked, True, False)))
            .Add(criarParametro("PdtTermo", SqlDbType.DateTime, txDtTermo.Text.Trim))
            .Add(criarParametro("PdtAlterar", SqlDbType.DateTime, txDtAlterar.Text.Trim))
            .Add(criarParametro("PdtLivre", SqlDbType.DateTime, txDtLivre.Text.Trim))
            'pagamentos
            .Add(criarParametro("PdetalhesPagamento", SqlDbType.NVarChar, txDetalhesPagamento.Text.Trim))
            .Add(criarParametro("PmoradaPagamento", SqlDbType.NVarChar, txMoradaPagamento.Text.Trim))
            .Add(criarParametro("PlocalidadePagamento", SqlDbType.NVarChar, txLocalidadePagamento.Text.Trim))
            .Add(criarParametro("PcodPostalPagamento", SqlDbType.NVarChar, txCodPostalPagamento.Text.Trim))
            'Observações
            .Add(criarParametro("Pobservacoes", SqlDbType.NVarChar, txObservacoes.Text.Trim))
            'Caracteristicas
            .Add(criarParametro("Pdescricao1", SqlDbType.NText, gcCaracteristicas.mRetornaTexto(0)))
            ' Texts are read back from the grouped controls by index 0 to 2, the same order in
            ' which mDefineTextos received them.
            .Add(criarParametro("Pdescricao2", SqlDbType.NText, gcCaracteristicas.mRetornaTexto(1)))
            .Add(criarParametro("Pdescricao3", SqlDbType.NText, gcCaracteristicas.mRetornaTexto(2)))
            .Add(criarParametro("Poutros1", SqlDbType.NText, gcOutros.mRetornaTexto(0)))
            .Add(criarParametro("Poutros2", SqlDbType.NText, gcOutros.mRetornaTexto(1)))
            .Add(criarParametro("Poutros3", SqlDbType.NText, gcOutros.mRetornaTexto(2)))
            'Campos auxiliares à escolha do utilizador
            .Add(criarParametro("Pcampo1", SqlDbType.NVarChar, txCampo1.Text.Trim))
            .Add(criarParametro("Pcampo2", SqlDbType.NVarChar, txCampo2.Text.Trim))
            .Add(criarParametro("Pcampo3", SqlDbType.NVarChar, txCampo3.Text.Trim))
            'Campos de manutenção
            .Add(criarParametro("Putilizador", SqlDbType.NVarChar, _pmPermissoes.pColaboradorNome20))
            .Add(criarParametro("PdtAlteracao", SqlDbType.DateTime, Date.Now()))
        End With


        Return True
    End Function
    'Grava Detalhes
    Private Function gravarDetalhes(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, ByVal stIDRamoAux As String, ByVal stIDApoliceAux As String, ByVal dtDetalheAux As Detalhes) As Boolean
        'Tabela a Actualizar
        Dim stTabela As String
        ' Writes the pending changes of one detail table inside the caller's open transaction. Any
        ' other detail kind returns False, and gravar treats that as a failed save.
        Dim stSelect As String
        Dim dsAlteracoes As DataSet


        Select Case dtDetalheAux
            Case Detalhes.certificados
                stTabela = "certificados"
                stSelect = _stCertificados

            Case Detalhes.documentos
                stTabela = "documentos"
                stSelect = _stDocumentos
            Case Else
                Exit Function
        End Select

        'Actualização dos IDs em memória (Dataset)
        Dim drLinhaAux As DataRow

        'NOTA: A linha em baixo necessita de ser comentada no caso de se estar num form que contenha mais de 1 render
        '      Normalmente o utilizador coloca a 1ª grid com pk duplicada pois faz parte da pk, colocando as rigth outer joins
        'en, por exemplo, os pagamentos, segue-los com a grid que normalmente é o Imovel.

        For Each drLinhaAux In _dsDetalhes.Tables(stTabela).Rows
            ' Deleted rows are skipped because their current values can no longer be read. Each
            ' key is compared as text first and written only when it differs, so rows whose keys
            ' already match are left as they are.
            If drLinhaAux.RowState <> DataRowState.Deleted Then
                If drLinhaAux("IDAgente").ToString <> stIDAgenteAux Then
                    drLinhaAux("IDAgente") = stIDAgenteAux
                End If
                If drLinhaAux("IDCompanhia").ToString <> stIDCompanhiaAux Then
                    drLinhaAux("IDCompanhia") = stIDCompanhiaAux
                End If
                If drLinhaAux("IDRamo").ToString <> stIDRamoAux Then
                    drLinhaAux("IDRamo") = stIDRamoAux
                End If
                ' Example: a row added while the form had no apólice holds IDApolice 0 from
                ' lerDetalhes. Saving as apólice 123 compares "0" with "123" and rewrites the
                ' value.
                If drLinhaAux("IDApolice").ToString <> stIDApoliceAux Then
                    drLinhaAux("IDApolice") = stIDApoliceAux
                End If
            End If

        Next

        ' GetChanges gathers added, modified and deleted rows from every table in _dsDetalhes, not
        ' only stTabela. Nothing means there is nothing left to save, which counts as success.
        dsAlteracoes = _dsDetalhes.GetChanges()

        'se não há alterações
        If dsAlteracoes Is Nothing Then
            Return True
        End If
        ' The adapter is shared, so its SelectCommand text is switched to this table's select
        ' before SqlCommandBuilder derives the INSERT, UPDATE and DELETE statements from it.
        _daDetalhes.SelectCommand.CommandText = stSelect

        Dim cbComando As New SqlClient.SqlCommandBuilder(_daDetalhes)
        Dim csComando As New BD.Consultar()

        ' updateDA receives the change set, _dsDetalhes and the table name, and its result becomes
        ' this method's result.
        gravarDetalhes = csComando.updateDA(_daDetalhes, dsAlteracoes, _dsDetalhes, stTabela)
        ' On failure, the error details are copied into the form's own error properties for the
        ' caller.
        If Not csComando.pSemErros Then
            pUltimoErroTipo = csComando.pUltimoErroTipo
            pUltimoErro = csComando.pUltimoErro
            pUltimaExcepcao = csComando.pUltimaExcepcao
        End If

    End Function

    ''' <summary>
    ''' Saves the policy and both grids in one transaction on pLigacao. It returns False if
    ''' validation fails, the licence refuses the mode, the connection will not open, or any step
    ''' errors. On success it logs the action with registarAccoes and leaves the form in Actualizar
    ''' mode.
    ''' </summary>
    Private Function gravar() As Boolean
        'guardar os ids antigos
        Dim stIDAgenteAux As String = _stIDAgente
        ' The current keys are copied before anything runs and passed to gravarDetalhes, which
        ' stamps them onto every grid row.
        Dim stIDCompanhiaAux As String = _stIDCompanhia
        Dim stIDRamoAux As String = _stIDRamo
        Dim stIDApoliceAux As String = _stIDApolice

        If Not formValido() Then Exit Function

        If Not _lcLicenca.mPodeGravar("apolices", pModo) Then Return False

        Dim CsComando As BD.Consultar
        Dim scComando As New SqlClient.SqlCommand("", pLigacao.conexao)
        ' The command is built before the connection opens. It is tied to pLigacao.conexao, so it
        ' can join the transaction started below.
        Me.prepararGravacao(scComando)

        If pLigacao.abrir() Then
            Dim trans As SqlClient.SqlTransaction
            ' Both the main command and the detail adapter's SelectCommand get this transaction,
            ' because SqlClient requires every command on a connection with a pending local
            ' transaction to carry it.
            trans = pLigacao.conexao.BeginTransaction()
            'Comandos da base de dados associados à tabela Principal
            scComando.Transaction = trans
            'Comandos da base de dados associados a cada grelha
            _daDetalhes.SelectCommand.Transaction = trans

            CsComando = New BD.Consultar
            CsComando.pMostraRegistosAfectos = True
            Dim blGravou As Boolean
            ' With pIncrementaID set in Adicionar mode, the main statement is not run here and
            ' blGravou stays False. pSemErros then decides whether to continue, and blGravou is
            ' reset before the details are saved.
            If Not pIncrementaID Then
                blGravou = CsComando.executarReader(scComando)
            Else
                'com incremento de ID's em memória baseado no valor máximo da BD, os ids estão incrementados e podem ser gravados
                If pModo <> ModoEdicao.Adicionar Then
                    blGravou = CsComando.executarReader(scComando)
                End If
            End If
            ' Any error on the main statement rolls everything back and returns without touching
            ' the grids.
            If Not CsComando.pSemErros Then
                trans.Rollback()
                pLigacao.fechar()
                CsComando.mostraErro(True)
                Return blGravou
            End If

            ' blGravou now holds the detail results. documentos is saved only if certificados
            ' succeeded, and both commit or roll back together with the main row.
            blGravou = False

            'Gravação dos detalhes
            If gravarDetalhes(stIDAgenteAux, stIDCompanhiaAux, stIDRamoAux, stIDApoliceAux, Detalhes.certificados) Then
                blGravou = gravarDetalhes(stIDAgenteAux, stIDCompanhiaAux, stIDRamoAux, stIDApoliceAux, Detalhes.documentos)
            End If

            If blGravou Then
                trans.Commit()
                ' registarAccoes runs only after the commit, using the keys held in the fields.
                registarAccoes(pLigacao, pModo, pJanela, (New IDsApolices(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo)).pIDs)
                pModo = ModoEdicao.Actualizar
            Else
                trans.Rollback()
            End If
            pLigacao.fechar()
            mMostraErro(True)

            Return blGravou
        End If

    End Function
#End Region
#Region "Métodos de evento"
    Private Sub Fechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub
    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        ' preencherFormulario(Nothing) clears the form into Adicionar mode for a new policy.
        preencherFormulario(Nothing)
    End Sub
    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        mChamarFicha()
    End Sub
    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        ' After a successful save, the form is cleared for the next policy instead of staying on
        ' the saved one.
        If gravar() Then
            btNovo_Click(sender, e)
        End If

    End Sub
    'Para actualizar Codigos interligados
    Private Sub txIDs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCompanhia.Leave, cbRamo.Leave, txIDApolice.Leave
        ' Runs when focus leaves companhia, ramo or apólice. The ramo list is refreshed for the
        ' companhia first, so a change of companhia updates ramos even while the key is still
        ' incomplete.
        Dim stAux As String = txIDApolice.Text.Trim
        Dim stAux1 As String = cbRamo.mValor1SeleccionadoStr(True)
        Dim stAux2 As String = cbCompanhia.mValor1SeleccionadoStr(True)

        Funcoes.prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)

        'se o utilizador ainda não escolheu todos, pode contunuar a escrever...
        If stAux = "" Or stAux Is Nothing Or stAux2 = "" Or stAux2 = Nothing Or stAux1 = "" Or stAux1 = Nothing Then Exit Sub
        ' In VB a String equal to "" also equals Nothing, so the check above stops while any of
        ' the three is empty. A reload happens only when the typed combination differs from the
        ' stored keys. With C1/R2/500 loaded, changing the apólice to 501 stores the new keys and
        ' calls mChamarFicha, while leaving a field unchanged does nothing.
        If Not (_stIDApolice = stAux) Or Not (_stIDCompanhia = stAux2) Or Not (_stIDRamo = stAux1) Then
            'actualiza conteúdos das variáveis visíveis
            _stIDApolice = stAux
            _stIDRamo = cbRamo.mValor1SeleccionadoStr(True)
            _stIDCompanhia = cbCompanhia.mValor1SeleccionadoStr(True)

            mChamarFicha()
        End If
    End Sub
    'Mostrar ultima modificação
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)
    End Sub
    'Desactiva gravar se o cliente estiver arquivado
    Private Sub lbArquivado_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbArquivado.VisibleChanged
        ' preencherFormulario and limparFormulario set lbArquivado.Visible, so confirming is
        ' blocked exactly while the archived label shows.
        btConfirmar.Enabled = Not lbArquivado.Visible
    End Sub

#End Region

    Private Sub btRescindir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRescindir.Click
        ' A maximized window is restored before the devoluções form opens through
        ' IDsDevolucoes.mFicha. It receives this policy's keys, Nothing in the third position, and
        ' the companhia and ramo names.
        If Me.WindowState = FormWindowState.Maximized Then Me.WindowState = FormWindowState.Normal
        Dim stIDsDestino As New IDsDevolucoes(_stIDAgente, _stIDCompanhia, Nothing, _stIDRamo, _stIDApolice)
        IDsDevolucoes.mFicha(stIDsDestino, _fmPrincipal, JanelasTipos.DevolucoesApolices, False, cbCompanhia.mValor2SeleccionadoStr(True), cbRamo.mValor2SeleccionadoStr(True))
    End Sub

    Private Sub btMoradaCobranca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMoradaCobranca.Click
        ' The tomador code selects an entidades row for this agent. Its morada, localidade and
        ' codPostal overwrite the three payment address boxes, and nothing changes if no row
        ' matches or the connection fails.
        If cbEntidade.mValor1Seleccionado Is Nothing Then
            MessageBox.Show("Tem de escolher um tomador", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim stExecuta As String = "SELECT morada, localidade, codPostal FROM entidades WHERE (IDAgente = @PIDAgente) AND (IDEntidade = @PIDEntidade)"
        Dim scComando As New SqlClient.SqlCommand(stExecuta, pLigacao.conexao)
        With scComando.Parameters
            .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
            .Add(criarParametro("PIDEntidade", SqlDbType.NVarChar, cbEntidade.mValor1Seleccionado()))
        End With

        If Not pLigacao.abrir Then Exit Sub

        Dim csComando As New BD.Consultar, dr As SqlClient.SqlDataReader
        If csComando.executarReader(dr, scComando) Then
            If dr.Read Then
                txMoradaPagamento.Text = dr("Morada").ToString
                txLocalidadePagamento.Text = dr("Localidade").ToString
                txCodPostalPagamento.Text = dr("CodPostal").ToString
            End If
        End If


        pLigacao.fechar()
        csComando.mostraErro(True)

    End Sub

    Private Sub btCopiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopiar.Click
        ' Only a loaded policy (Actualizar mode) can be passed to MudarApolice. ShowDialog blocks
        ' until that dialog closes, the hint is shown afterwards, and this form is not reloaded.
        If pModo = ModoEdicao.Adicionar Then
            MessageBox.Show("Tem de escolher uma apólice já criada", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim movimento As New MudarApolice(_stIDAgente, _stIDCompanhia, _stIDRamo, _stIDApolice)
        movimento.pLigacao = pLigacao
        movimento.configuracoes()
        movimento.ShowDialog()

        Dicas.mTexto("Utilize esta funcionalidade para alterar códigos/números de apólices ou para duplicar uma apólice")

    End Sub

    ''' <summary>
    ''' Hint shown when the field gets focus. numeroValido checks the value, and prepararGravacao
    ''' sends it as an Int.
    ''' </summary>
    Private Sub txAcertoVencimento_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txAcertoVencimento.Enter
        Dicas.mTexto("Neste campo poderá acertar a data de vencimento que é calculada pela aplicação. " & vbNewLine & _
        "Por exemplo: Se verificar a data calculada foi um dia a mais então digite -1 neste campo. Se calculou dois dias a menos, digite 2 neste campo. " & vbNewLine & _
        "Consulte a ajuda para mais detalhes.")
    End Sub

    ''' <summary>
    ''' The checkbox state goes to the acertarPeriodo bit column through prepararGravacao.
    ''' </summary>
    Private Sub chAcertarPeriodo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chAcertarPeriodo.Enter
        Dicas.mTexto("Se pretende acertar a data de vencimento para o período que definiu nas tabelas, active este campo." & vbNewLine & _
        "Útil para as apólices que se vencem em períodos certos durante o ano.")
    End Sub

    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        Funcoes.abrirAjuda(Me, "apolices")
    End Sub

End Class
End Namespace
