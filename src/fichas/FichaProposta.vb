' Edits one proposal row, identified by agent, company, branch and proposal id, together with its
' two detail grids of certificates and documents. configuracoes fills the lookup combos for one
' agent. mChamarFicha reads the row through preencherFormulario and then loads both detail tables
' through lerDetalhes. gravar validates the form, runs an INSERT or UPDATE chosen by pModo, and
' saves the detail tables inside one transaction. The four key fields are shared by every query,
' and leaving an id control reloads the form whenever the typed keys change.
Imports seguros.ArmazemIDs
Imports seguros.BD
Imports seguros.Funcoes
Imports seguros.recursos
Imports seguros.Quaritix
Imports System.Data.OleDb
Imports System.Data.SqlClient

Namespace fichas
Partial Public Class FichaProposta
    Inherits QuaritixForm

    ''' <summary>
    ''' The four key values bind to every query through configuraParametroID. When the proposal,
    ''' branch or company is Nothing, mChamarFicha clears the form instead of querying.
    ''' </summary>
    Dim _stIDAgente, _stIDCompanhia, _stIDRamo, _stIDProposta As String
    ''' <summary>
    ''' Holds both detail tables, named "certificados" and "documentos". formValido reads them by
    ''' position (0 and 1), so every load path adds certificados before documentos.
    ''' </summary>
    Dim _dsDetalhes As New DataSet
    ''' <summary>
    ''' Shared by both detail tables. gravarDetalhes swaps its select text per table before the
    ''' command builder derives the write commands.
    ''' </summary>
    Dim _daDetalhes As New SqlDataAdapter
    ''' <summary>
    ''' The inner joins to entidades, companhias and ramos mean a proposal without matching rows
    ''' there returns nothing. The outer joins only leave the insured, creditor, payment,
    ''' collaborator and duration names NULL. propostas.* supplies the Arquivado flag that
    ''' preencherFormulario reads.
    ''' </summary>
    Private Const _stSelect As String = "SELECT propostas.*, companhias.nomeAbreviado AS companhiaNome, ramos.nome AS ramoNome, credores.nome AS credorNome, duracoes.nome AS duracaoNome, " & _
        " colaboradores.nome AS colaboradorNome, pagamentos.nome AS pagamentoNome, entidades.nome AS entidadeNome, " & _
        " entidades_1.nome AS seguradoNome FROM propostas INNER JOIN entidades ON propostas.IDAgente = entidades.IDAgente " & _
        "AND propostas.IDEntidade = entidades.IDEntidade LEFT OUTER JOIN entidades entidades_1 ON propostas.IDAgente = entidades_1.IDAgente " & _
        "AND propostas.IDSegurado = entidades_1.IDEntidade INNER JOIN companhias ON propostas.IDCompanhia = companhias.IDCompanhia AND " & _
        "propostas.IDAgente = companhias.IDAgente INNER JOIN ramos ON propostas.IDAgente = ramos.IDAgente AND propostas.IDRamo = ramos.IDRamo AND " & _
        " propostas.IDCompanhia = ramos.IDCompanhia LEFT OUTER JOIN credores ON propostas.IDAgente = credores.IDAgente AND propostas.IDCredor = " & _
        "credores.IDCredor LEFT OUTER JOIN pagamentos ON propostas.IDPagamento = pagamentos.IDPagamento LEFT OUTER JOIN colaboradores ON " & _
        "propostas.IDColaborador = colaboradores.IDColaborador LEFT OUTER JOIN duracoes ON propostas.IDDuracao = duracoes.IDDuracao " & _
        "WHERE (propostas.IDAgente = @PIDAgente) AND (propostas.IDProposta = @PIDProposta) AND (propostas.IDCompanhia = @PIDCompanhia) AND (propostas.IDRamo = @PIDRamo)"

    ''' <summary>
    ''' Parameter names must match those added by configuraParametroID (the keys) and
    ''' prepararGravacao (the other columns). Arquivado is not written, so its value comes from the
    ''' table.
    ''' </summary>
    Private Const _stInsert As String = "INSERT INTO propostas (IDAgente, IDProposta, IDCompanhia, IDRamo, IDEntidade, IDSegurado, IDCredor, dtCriacao, dtInicio, acertoVencimento, acertarPeriodo, dtTermo, " & _
        "dtAlterar, IDDuracao, descricao1, descricao2, descricao3, outros1, outros2, outros3, IDColaborador, dtLivre, IDPagamento, detalhesPagamento, moradaPagamento, " & _
        "localidadePagamento, codPostalPagamento, observacoes, campo1, campo2, campo3, utilizador, dtAlteracao) VALUES (@PIDAgente, @PIDProposta, @PIDCompanhia, @PIDRamo, @PIDEntidade, @PIDSegurado, @PIDCredor, @PdtCriacao, " & _
        "@PdtInicio, @PacertoVencimento, @PacertarPeriodo, @PdtTermo, @PdtAlterar, @PIDDuracao, @Pdescricao1, @Pdescricao2, @Pdescricao3, @Poutros1, @Poutros2, @Poutros3, " & _
        "@PIDColaborador, @PdtLivre, @PIDPagamento, @PdetalhesPagamento, @PmoradaPagamento, @PlocalidadePagamento, @PcodPostalPagamento, @Pobservacoes, @Pcampo1, @Pcampo2, @Pcampo3, @Putilizador, @PdtAlteracao)"

    ''' <summary>
    ''' Only non-key columns change, and the keys are used in the WHERE clause. Because of the
    ''' Arquivado = 0 condition, an archived proposal matches no row and is left as it is.
    ''' </summary>
    Private Const _stUpdate As String = "UPDATE propostas SET IDEntidade =@PIDEntidade, IDSegurado =@PIDSegurado, IDCredor =@PIDCredor, dtCriacao =@PdtCriacao, dtInicio =@PdtInicio, " & _
        "acertoVencimento =@PacertoVencimento, acertarPeriodo =@PacertarPeriodo, dtTermo =@PdtTermo, dtAlterar =@PdtAlterar, IDDuracao =@PIDDuracao, descricao1 =@Pdescricao1, " & _
        "descricao2 =@Pdescricao2, descricao3 =@Pdescricao3, outros1 =@Poutros1, outros2 =@Poutros2, outros3 =@Poutros3, IDColaborador =@PIDColaborador, dtLivre =@PdtLivre, " & _
        "IDPagamento =@PIDPagamento, detalhesPagamento =@PdetalhesPagamento, moradaPagamento =@PmoradaPagamento, localidadePagamento =@PlocalidadePagamento, " & _
        "codPostalPagamento =@PcodPostalPagamento, observacoes =@Pobservacoes, campo1 =@Pcampo1, campo2 =@Pcampo2, campo3 =@Pcampo3, utilizador =@Putilizador, dtAlteracao =@PdtAlteracao " & _
        "WHERE (propostas.IDAgente = @PIDAgente) AND (propostas.IDProposta = @PIDProposta) AND (propostas.IDCompanhia = @PIDCompanhia) AND (propostas.IDRamo = @PIDRamo) AND (propostas.Arquivado = 0)"

    ''' <summary>
    ''' Both detail selects take the same four key parameters. lerDetalhes and gravarDetalhes pick
    ''' one by the Detalhes value.
    ''' </summary>
    Private Const _stCertificados As String = "SELECT * FROM propostasCertificados WHERE (IDAgente = @PIDAgente) AND (IDProposta = @PIDProposta) AND (IDCompanhia = @PIDCompanhia) AND (IDRamo = @PIDRamo)"
    Private Const _stDocumentos As String = "SELECT * FROM propostasDocumentos WHERE (IDAgente = @PIDAgente) AND (IDProposta = @PIDProposta) AND (IDCompanhia = @PIDCompanhia) AND (IDRamo = @PIDRamo)"

#Region "Propriedades, Construtor, ...metodos gerais"

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
  End Sub

  ''' <summary>
  ''' Each combo gets a connection, a SELECT, an id column (pCampo1) and a display column (pCampo2),
  ''' then fills its list. The company, taker, insured and creditor lists are filtered to the agent
  ''' passed in, which is separate from pIDAgente. The branch list has no filter here; the selected
  ''' company is later passed to Funcoes.prepararRamo with it.
  ''' </summary>
  Public Sub configuracoes(ByVal stIDAgenteAux As String)

    With cbCompanhia
      .pLigacao = pLigacao
      .pTamanhoCampo = 5
      .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
      ' Single quotes are doubled so the agent id stays inside the SQL literal; for example, A'B
      ' becomes A''B.
      .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
      .pValorInicialCampo1 = Nothing
      .pValorInicialCampo2 = Nothing
      Dim _srCampo1 As New QuaritixComboBox._srCamposEstructura
      _srCampo1.blTipoInteiro = False
      _srCampo1.stCampoSQL = "IDCompanhia"
      .pCampo1 = _srCampo1

      Dim _srCampo2 As New QuaritixComboBox._srCamposEstructura
      _srCampo2.blTipoInteiro = False
      _srCampo2.stCampoSQL = "nomeAbreviado"
      .pCampo2 = _srCampo2

      .mPreencheLista(True)
    End With

    With cbRamo
      .pLigacao = pLigacao
      .pTamanhoCampo = 5
      .pSelectSQL = "SELECT IDRamo, nome FROM ramos"
      .pWhereSQL = ""
      .pValorInicialCampo1 = Nothing
      .pValorInicialCampo2 = Nothing
      Dim _srCampo1 As New QuaritixComboBox._srCamposEstructura
      _srCampo1.blTipoInteiro = False
      _srCampo1.stCampoSQL = "IDRamo"
      .pCampo1 = _srCampo1

      Dim _srCampo2 As New QuaritixComboBox._srCamposEstructura
      _srCampo2.blTipoInteiro = False
      _srCampo2.stCampoSQL = "nome"
      .pCampo2 = _srCampo2

      .mPreencheLista(True)
    End With

    With cbDuracao
      ' Duration, payment and collaborator get their own Ligacao with pLigacao's connection string
      ' rather than sharing the pLigacao object.
      .pLigacao = New Ligacao
      .pLigacao.ligacaoString = pLigacao.ligacaoString
      .pTamanhoCampo = 5
      .pSelectSQL = "SELECT IDDuracao, nome FROM duracoes"
      .pValorInicialCampo1 = Nothing
      .pValorInicialCampo2 = Nothing
      Dim _srCampo1 As New QuaritixComboBox._srCamposEstructura
      _srCampo1.blTipoInteiro = False
      _srCampo1.stCampoSQL = "IDDuracao"
      .pCampo1 = _srCampo1

      Dim _srCampo2 As New QuaritixComboBox._srCamposEstructura
      _srCampo2.blTipoInteiro = False
      _srCampo2.stCampoSQL = "nome"
      .pCampo2 = _srCampo2
      ' Only the duration, payment and collaborator combos show just the name column.
      .pMostraSoCampo2 = True

      .mPreencheLista(True)
    End With

    With cbPagamento
      .pLigacao = New Ligacao
      .pLigacao.ligacaoString = pLigacao.ligacaoString
      ' Payment and collaborator may be left empty; formValido checks them through dataCombo
      ' rather than mValido.
      .pPodeSerNulo = True
      .pTamanhoCampo = 5
      .pSelectSQL = "SELECT IDPagamento, nome FROM pagamentos"
      .pValorInicialCampo1 = Nothing
      .pValorInicialCampo2 = Nothing
      Dim _srCampo1 As New QuaritixComboBox._srCamposEstructura
      _srCampo1.blTipoInteiro = False
      _srCampo1.stCampoSQL = "IDPagamento"
      .pCampo1 = _srCampo1

      Dim _srCampo2 As New QuaritixComboBox._srCamposEstructura
      _srCampo2.blTipoInteiro = False
      _srCampo2.stCampoSQL = "nome"
      .pCampo2 = _srCampo2
      .pMostraSoCampo2 = True

      .mPreencheLista(True)
    End With

    With cbColaborador
      .pLigacao = New Ligacao
      .pLigacao.ligacaoString = pLigacao.ligacaoString
      .pPodeSerNulo = True
      .pTamanhoCampo = 5
      .pSelectSQL = "SELECT IDColaborador, nome FROM colaboradores"
      .pValorInicialCampo1 = Nothing
      .pValorInicialCampo2 = Nothing
      Dim _srCampo1 As New QuaritixComboBox._srCamposEstructura
      _srCampo1.blTipoInteiro = False
      _srCampo1.stCampoSQL = "IDColaborador"
      .pCampo1 = _srCampo1

      Dim _srCampo2 As New QuaritixComboBox._srCamposEstructura
      _srCampo2.blTipoInteiro = False
      _srCampo2.stCampoSQL = "nome"
      .pCampo2 = _srCampo2
      .pMostraSoCampo2 = True

      .mPreencheLista(True)
    End With

    With cbEntidade
      .pLigacao = pLigacao
      .pTamanhoCampo = 5
      .pSelectSQL = "SELECT IDEntidade, nome FROM entidades"
      .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
      .pValorInicialCampo1 = Nothing
      .pValorInicialCampo2 = Nothing
      Dim _srCampo1 As New QuaritixComboBox._srCamposEstructura
      _srCampo1.blTipoInteiro = False
      _srCampo1.stCampoSQL = "IDEntidade"
      .pCampo1 = _srCampo1

      Dim _srCampo2 As New QuaritixComboBox._srCamposEstructura
      _srCampo2.blTipoInteiro = False
      _srCampo2.stCampoSQL = "nome"
      .pCampo2 = _srCampo2

      .mPreencheLista(True)
    End With

    With cbSegurado
      .pLigacao = pLigacao
      .pTamanhoCampo = 5
      .pSelectSQL = "SELECT IDEntidade, nome FROM entidades"
      .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
      .pValorInicialCampo1 = Nothing
      .pValorInicialCampo2 = Nothing
      Dim _srCampo1 As New QuaritixComboBox._srCamposEstructura
      _srCampo1.blTipoInteiro = False
      _srCampo1.stCampoSQL = "IDEntidade"
      .pCampo1 = _srCampo1

      Dim _srCampo2 As New QuaritixComboBox._srCamposEstructura
      _srCampo2.blTipoInteiro = False
      _srCampo2.stCampoSQL = "nome"
      .pCampo2 = _srCampo2

      .mPreencheLista(True)
    End With

    With cbCredor
      .pLigacao = pLigacao
      .pTamanhoCampo = 5
      .pSelectSQL = "SELECT IDCredor, nome FROM credores"
      .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
      .pValorInicialCampo1 = Nothing
      .pValorInicialCampo2 = Nothing
      Dim _srCampo1 As New QuaritixComboBox._srCamposEstructura
      _srCampo1.blTipoInteiro = False
      _srCampo1.stCampoSQL = "IDCredor"
      .pCampo1 = _srCampo1

      Dim _srCampo2 As New QuaritixComboBox._srCamposEstructura
      _srCampo2.blTipoInteiro = False
      _srCampo2.stCampoSQL = "nome"
      .pCampo2 = _srCampo2

      .mPreencheLista(True)
    End With

  End Sub

  ''' <summary>
  ''' Reads the default description and "outros" texts of the current branch from ramos, keyed by
  ''' agent, branch and company, and shows them in the two text groups. A new proposal under typed
  ''' keys therefore starts with its branch's texts. It uses its own Ligacao, so pLigacao is not
  ''' opened or closed here. With no matching row the groups keep whatever they held.
  ''' </summary>
  Private Sub chamarDescricoes()

    Dim stSql As String = "SELECT descricao1, descricao2, descricao3, outros1, outros2, outros3 FROM ramos WHERE (IDAgente = @PIDAgente" & _
            ") AND (IDRamo = @PIDRamo) AND (IDCompanhia = @PIDCompanhia) "

    Dim drAux As SqlDataReader
    Dim cmAux As SqlCommand
    Dim cnAux As New seguros.BD.Ligacao

    cnAux.ligacaoString = pLigacao.ligacaoString
    cmAux = New SqlCommand(stSql, cnAux.conexao)
    With cmAux.Parameters
      .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
      .Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
      .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
    End With

    ' If the connection fails to open, the sub returns without running the query and without
    ' showing an error.
    If cnAux.abrir = False Then Exit Sub

    Dim cgAux As New Consultar

    If cgAux.executarReader(drAux, cmAux) Then

      If drAux.Read Then
        gcCaracteristicas.mDefineTextos(drAux.Item("descricao1").ToString, drAux.Item("descricao2").ToString, drAux.Item("descricao3").ToString)
        gcOutros.mDefineTextos(drAux.Item("outros1").ToString, drAux.Item("outros2").ToString, drAux.Item("outros3").ToString)
      End If
      drAux.Close()
    End If
    ' The connection is closed, and mostraErro is called, whether or not the reader was obtained.
    cnAux.fechar()

    cgAux.mostraErro(True)

  End Sub

  ''' <summary>
  ''' Puts the form in Add mode and resets the controls and last-action details. It clears the
  ''' company and branch keys but not the agent or proposal keys. The detail grids are reloaded as
  ''' empty schemas, and the first duration is selected.
  ''' </summary>
  Private Sub limparFormulario()

    pModo = ModoEdicao.Adicionar
    _stIDCompanhia = Nothing
    _stIDRamo = Nothing

    Funcoes.preencherControlos(Me.Controls)
    ' When the label was visible, hiding it fires lbArquivado_VisibleChanged, which re-enables
    ' Confirmar and Converter.
    lbArquivado.Visible = False

    Funcoes.actualizaUltimaAccao(Nothing, pUltimoUtilizador, pDtUltimaAlteracao)

    Funcoes.prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)

    gcCaracteristicas.mDefineTextos(Nothing, Nothing, Nothing)
    gcOutros.mDefineTextos(Nothing, Nothing, Nothing)

    'limpar datagrids
    lerDetalhes(True, Detalhes.certificados)
    lerDetalhes(True, Detalhes.documentos)

    ' Setting SelectedIndex to 0 on an empty list would throw, hence the count check.
    If cbDuracao.Items.Count > 0 Then
      cbDuracao.SelectedIndex = 0
    End If

    ' After the first clear, a later lookup that finds no row takes the branch in
    ' preencherFormulario that keeps the typed keys.
    pPrimeiraChamada = False
  End Sub

    ''' <summary>
    ''' There are three outcomes. Nothing clears the form. A reader with no row clears it on the
    ''' first call; later it clears but restores the typed keys and loads the branch texts, leaving
    ''' the form ready to add under those keys. A row fills the controls and switches to Update
    ''' mode. The function always returns True.
    ''' </summary>
    Private Function preencherFormulario(ByVal drAux As SqlDataReader) As Boolean
        Dim blRetorno As Boolean = True

        'Se o resultado for nulo ou não houver registos então
        If drAux Is Nothing Then
            limparFormulario()
        Else
            If Not drAux.Read Then
                'Se não foi possível ler nada do datareader então
                If pPrimeiraChamada Then
                    drAux.Close()
                    limparFormulario()
                Else
                    ' The keys and combo names are captured before limparFormulario, because it
                    ' sets company and branch to Nothing and resets the combos.
                    Dim stIDCompanhia_ As String = _stIDCompanhia
                    Dim stCompanhia_ As String = cbCompanhia.mValor2SeleccionadoStr(True)
                    Dim stIDRamo_ As String = _stIDRamo
                    Dim stRamo_ As String = cbRamo.mValor2SeleccionadoStr(True)
                    Dim stIDProposta As String = _stIDProposta

                    drAux.Close()
                    limparFormulario()

                    _stIDCompanhia = stIDCompanhia_
                    _stIDRamo = stIDRamo_
                    _stIDProposta = stIDProposta

                    ' The combo list is refilled with the kept id and name as starting values, so
                    ' the company shown survives the reset.
                    With cbCompanhia
                        .pValorInicialCampo1 = _stIDCompanhia
                        .pValorInicialCampo2 = stCompanhia_
                        .mPreencheLista(True)
                    End With

                    With cbRamo
                        .pValorInicialCampo1 = _stIDRamo
                        .pValorInicialCampo2 = stRamo_
                        .mPreencheLista(True)
                    End With

                    ' The proposal id box is restored to the text the user typed.
                    txIDProposta.Text = stIDProposta

                    'Vai buscar as descrições do próprio ramo
                    Funcoes.prepararRamo(False, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)
                    chamarDescricoes()
                End If
            Else
                'utilizador
                Funcoes.preencherControlos(Me.Controls, drAux)
                ' Records who last changed the row and when; MenuItem1_Click shows these values.
                Funcoes.actualizaUltimaAccao(drAux, pUltimoUtilizador, pDtUltimaAlteracao)

                Funcoes.prepararRamo(False, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)

                ' Arquivado is read as a Boolean, so it must be a non-NULL bit. A visible label
                ' disables saving, matching the UPDATE's Arquivado = 0 filter.
                lbArquivado.Visible = drAux.GetBoolean(drAux.GetOrdinal("Arquivado"))

                gcCaracteristicas.mDefineTextos(drAux.Item("Descricao1").ToString, drAux.Item("Descricao2").ToString, drAux.Item("Descricao3").ToString)
                gcOutros.mDefineTextos(drAux.Item("Outros1").ToString, drAux.Item("Outros2").ToString, drAux.Item("Outros3").ToString)
                ' From here gravar issues the UPDATE instead of the INSERT.
                pModo = ModoEdicao.Actualizar
                pPrimeiraChamada = False
            End If
        End If

        Return blRetorno
    End Function

  ''' <summary>
  ''' Picks the SQL, table name and grid for one detail kind, then binds the four keys on pLigacao
  ''' and hands off to consultarDetalhes. On success, column defaults are set so rows added in the
  ''' grid carry the current keys. It returns True after that success, and False for an unknown kind
  ''' or a failed load.
  ''' </summary>
  Private Function lerDetalhes(ByVal blSoEsquemaAux As Boolean, ByVal dtDetalheAux As Detalhes) As Boolean

    Dim SQL As String
    Dim scAux As SqlCommand
    Dim stTabelaOriginal As String
    Dim grAux As DataGrid

    Select Case dtDetalheAux
      Case Detalhes.certificados
        stTabelaOriginal = "certificados"
        SQL = _stCertificados
        grAux = dgCertificados
      Case Detalhes.documentos
        stTabelaOriginal = "documentos"
        SQL = _stDocumentos
        grAux = gdDocumentos.dgGrelha
      Case Else
        Exit Function
    End Select

    scAux = New SqlCommand(SQL, pLigacao.conexao)
    configuraParametroID(scAux)

    If consultarDetalhes(blSoEsquemaAux, stTabelaOriginal, scAux, _daDetalhes, _dsDetalhes, pLigacao, grAux, gdDocumentos, dtDetalheAux) Then
      'depois ter criado o esquema é preciso:

      _dsDetalhes.Tables(stTabelaOriginal).Columns("IDAgente").DefaultValue = _stIDAgente

      ' With no proposal id, the company, branch and proposal defaults are 0. gravarDetalhes
      ' stamps the real keys on each row before saving anyway.
      If _stIDProposta Is Nothing Then
        _dsDetalhes.Tables(stTabelaOriginal).Columns("IDCompanhia").DefaultValue = 0
        _dsDetalhes.Tables(stTabelaOriginal).Columns("IDRamo").DefaultValue = 0
        _dsDetalhes.Tables(stTabelaOriginal).Columns("IDProposta").DefaultValue = 0

      Else
        _dsDetalhes.Tables(stTabelaOriginal).Columns("IDCompanhia").DefaultValue = _stIDCompanhia
        _dsDetalhes.Tables(stTabelaOriginal).Columns("IDRamo").DefaultValue = _stIDRamo
        _dsDetalhes.Tables(stTabelaOriginal).Columns("IDProposta").DefaultValue = _stIDProposta

      End If

      Return True
    End If
  End Function

  ''' <summary>
  ''' With a proposal, branch or company key missing, the form is cleared and True is returned.
  ''' Otherwise the main row is read and the connection closed, then certificates and documents are
  ''' loaded in that order. The result is the documents load once certificates succeed. A failed
  ''' open or query returns False.
  ''' </summary>
  Public Function mChamarFicha() As Boolean
    If _stIDProposta Is Nothing Or _stIDRamo Is Nothing Or _stIDCompanhia Is Nothing Then
      preencherFormulario(Nothing)
      Return True
    End If

    Dim cmCommand As New SqlCommand(_stSelect, pLigacao.conexao)
    Dim drAux As SqlDataReader
    Dim cgAux As Consultar

    configuraParametroID(cmCommand)

    'abrir a coneccao
    If pLigacao.abrir Then

      cgAux = New Consultar
      'fazer consulta
      If Not cgAux.executarReader(drAux, cmCommand) Then
        pLigacao.fechar()
        cgAux.mostraErro(True)
        Exit Function
      End If

      'preencher os controlos
      preencherFormulario(drAux)

      'fechar a ligação
      pLigacao.fechar()
      cgAux.mostraErro(True)

      If lerDetalhes(False, Detalhes.certificados) Then
        Return lerDetalhes(False, Detalhes.documentos)
      End If
    End If
  End Function

    ''' <summary>
    ''' Pending edits in the documents grid are ended first, so their values and row errors are part
    ''' of the check.
    ''' </summary>
    Private Function formValido() As Boolean
        Dim blRetorno As Boolean
        Dim stMensagem As String = ""
        gdDocumentos.mEndEdit()

        ' VB's And does not short-circuit, so every validator runs and each can add its text to
        ' stMensagem. For example, a bad start date and a bad end date are both reported together.
        blRetorno = txIDProposta.Text.Trim <> "" And cbCompanhia.mValido() And cbRamo.mValido() And cbEntidade.mValido() _
        And dataCombo(cbCredor, "Credor", stMensagem) _
        And dataCombo(cbColaborador, "Colaborador", stMensagem) _
        And cbDuracao.mValido() _
        And dataCombo(cbPagamento, "F.Pagamento", stMensagem) _
        And dataValida(txDtInicio.Text, "Dt.Inicio", stMensagem) _
        And numeroValido(txAcertoVencimento.Text, "Acerto vencimento", stMensagem, False) _
        And dataValida(txDtTermo.Text, "Dt.Termo", stMensagem) _
        And dataValida(txDtAlterar.Text, "Dt.Alteração", stMensagem) _
        And dataValida(txDtLivre.Text, "Dt.Livre", stMensagem) _
        And tabelaValida(Not _dsDetalhes.Tables(0).HasErrors, "Certificados", stMensagem) _
        And tabelaValida(Not _dsDetalhes.Tables(1).HasErrors, "Documentos", stMensagem)

        ' The fixed list of required fields is always shown, followed by whatever the validators
        ' collected.
        mostrarErroValidacao(blRetorno, "- Tem de preencher uma proposta" & vbNewLine & _
            "- Tem de preencher uma companhia" & vbNewLine & _
            "- Tem de preencher um ramo" & vbNewLine & _
            "- Tem de preencher um tomador" & vbNewLine & _
            "- Tem de preencher uma duração" & vbNewLine & _
            stMensagem)

        Return blRetorno
  End Function

  ''' <summary>
  ''' Adds the same four key parameters used by the SELECT, UPDATE, INSERT and both detail queries.
  ''' </summary>
  Private Sub configuraParametroID(ByRef scSelectAux As SqlCommand)
    scSelectAux.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
    scSelectAux.Parameters.Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
    scSelectAux.Parameters.Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
    scSelectAux.Parameters.Add(criarParametro("PIDProposta", SqlDbType.NVarChar, _stIDProposta))
  End Sub

  ''' <summary>
  ''' The key parameters serve both statements: they are inserted by the INSERT and matched in the
  ''' UPDATE's WHERE clause. The function always returns True, so gravar ignores its result.
  ''' </summary>
  Private Function prepararGravacao(ByRef scComando As SqlCommand) As Boolean
    Dim stCMDTxt As String

    'Se estamos a adicionar então comando é insert
    If pModo = ModoEdicao.Adicionar Then
      stCMDTxt = _stInsert
    Else
      stCMDTxt = _stUpdate
    End If

    configuraParametroID(scComando)

    scComando.CommandText = stCMDTxt

    With scComando.Parameters

      ' The creation date has its time part removed through dataSemHoras before it is stored.
      .Add(criarParametro("PdtCriacao", SqlDbType.DateTime, Funcoes.dataSemHoras(dpDtCriacao.Value)))
      .Add(criarParametro("PIDEntidade", SqlDbType.NVarChar, cbEntidade.mValor1Seleccionado))
      .Add(criarParametro("PIDSegurado", SqlDbType.NVarChar, cbSegurado.mValor1Seleccionado))
      .Add(criarParametro("PIDCredor", SqlDbType.NVarChar, cbCredor.mValor1Seleccionado))
      .Add(criarParametro("PIDColaborador", SqlDbType.NVarChar, cbColaborador.mValor1Seleccionado))
      .Add(criarParametro("PIDDuracao", SqlDbType.NVarChar, cbDuracao.mValor1Seleccionado))
      .Add(criarParametro("PIDPagamento", SqlDbType.NVarChar, cbPagamento.mValor1Seleccionado))
      .Add(criarParametro("PdtInicio", SqlDbType.DateTime, txDtInicio.Text.Trim))
      .Add(criarParametro("PacertoVencimento", SqlDbType.Int, txAcertoVencimento.Text.Trim))
      ' IIf returns Object, so the Boolean arrives boxed.
      .Add(criarParametro("PacertarPeriodo", SqlDbType.Bit, IIf(chAcertarPeriodo.Checked, True, False)))
      .Add(criarParametro("PdtTermo", SqlDbType.DateTime, txDtTermo.Text.Trim))
      .Add(criarParametro("PdtAlterar", SqlDbType.DateTime, txDtAlterar.Text.Trim))
      .Add(criarParametro("PdtLivre", SqlDbType.DateTime, txDtLivre.Text.Trim))
      .Add(criarParametro("PdetalhesPagamento", SqlDbType.NVarChar, txDetalhesPagamento.Text.Trim))
      .Add(criarParametro("PmoradaPagamento", SqlDbType.NVarChar, txMoradaPagamento.Text.Trim))
      .Add(criarParametro("PlocalidadePagamento", SqlDbType.NVarChar, txLocalidadePagamento.Text.Trim))
      .Add(criarParametro("PcodPostalPagamento", SqlDbType.NVarChar, txCodPostalPagamento.Text.Trim))
      .Add(criarParametro("Pobservacoes", SqlDbType.NVarChar, txObservacoes.Text.Trim))
      .Add(criarParametro("Pdescricao1", SqlDbType.NText, gcCaracteristicas.mRetornaTexto(0)))
      .Add(criarParametro("Pdescricao2", SqlDbType.NText, gcCaracteristicas.mRetornaTexto(1)))
      .Add(criarParametro("Pdescricao3", SqlDbType.NText, gcCaracteristicas.mRetornaTexto(2)))
      .Add(criarParametro("Poutros1", SqlDbType.NText, gcOutros.mRetornaTexto(0)))
      .Add(criarParametro("Poutros2", SqlDbType.NText, gcOutros.mRetornaTexto(1)))
      .Add(criarParametro("Poutros3", SqlDbType.NText, gcOutros.mRetornaTexto(2)))
      .Add(criarParametro("Pcampo1", SqlDbType.NVarChar, txCampo1.Text.Trim))
      .Add(criarParametro("Pcampo2", SqlDbType.NVarChar, txCampo2.Text.Trim))
      .Add(criarParametro("Pcampo3", SqlDbType.NVarChar, txCampo3.Text.Trim))
      .Add(criarParametro("Putilizador", SqlDbType.NVarChar, Funcoes._pmPermissoes.pColaboradorNome20))
      ' The change timestamp is taken when the command is prepared, before the connection opens.
      .Add(criarParametro("PdtAlteracao", SqlDbType.DateTime, Date.Now))

    End With

    Return True

  End Function

  ''' <summary>
  ''' Stamps every non-deleted row of one detail table with the saved keys, writing a key only when
  ''' its text differs. It then saves the pending changes through the shared adapter. Deleted rows
  ''' are skipped because reading their current values throws.
  ''' </summary>
  Private Function gravarDetalhes(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, ByVal stIDRamoAux As String, _
        ByVal stIDPropostaAux As String, ByVal dtDetalheAux As Detalhes) As Boolean

    Dim SQL As String
    Dim drAux As DataRow
    Dim cbAux As SqlCommandBuilder
    Dim stTabelaOriginal As String
    Dim dsAux As DataSet
    Dim cgAux As Consultar

    Select Case dtDetalheAux
      Case Detalhes.certificados
        stTabelaOriginal = "certificados"
        SQL = _stCertificados
      Case Detalhes.documentos
        stTabelaOriginal = "documentos"
        SQL = _stDocumentos
      Case Else
        Exit Function
    End Select

    For Each drAux In _dsDetalhes.Tables(stTabelaOriginal).Rows
      If Not drAux.RowState = DataRowState.Deleted Then
        If Not drAux("IDAgente").ToString = stIDAgenteAux Then drAux("IDAgente") = stIDAgenteAux
        If Not drAux("IDCompanhia").ToString = stIDCompanhiaAux Then drAux("IDCompanhia") = stIDCompanhiaAux
        If Not drAux("IDRamo").ToString = stIDRamoAux Then drAux("IDRamo") = stIDRamoAux
        If Not drAux("IDProposta").ToString = stIDPropostaAux Then drAux("IDProposta") = stIDPropostaAux

      End If
    Next

    ' GetChanges covers the whole dataset. Nothing means neither table has pending changes, so
    ' there is nothing to write and the function reports success.
    dsAux = _dsDetalhes.GetChanges
    If dsAux Is Nothing Then
      Return True
    End If

    ' The adapter's select text is switched to this table's query so SqlCommandBuilder derives the
    ' insert, update and delete commands from it. gravar gives that select command the open
    ' transaction beforehand.
    _daDetalhes.SelectCommand.CommandText = SQL
    cbAux = New SqlCommandBuilder(_daDetalhes)

    cgAux = New Consultar
    gravarDetalhes = cgAux.updateDA(_daDetalhes, dsAux, _dsDetalhes, stTabelaOriginal)

    ' The error details are copied onto the form so the error report at the end of gravar can show
    ' them.
    If Not cgAux.pSemErros Then
      pUltimoErroTipo = cgAux.pUltimoErroTipo
      pUltimoErro = cgAux.pUltimoErro
      pUltimaExcepcao = cgAux.pUltimaExcepcao
    End If

  End Function

  ''' <summary>
  ''' The order is fixed: validate, check the licence, build the command, open the connection and
  ''' start one transaction. Then come the main statement, certificates and documents. The
  ''' transaction is committed only when both detail saves succeed, after which the action is logged
  ''' and the mode switches to Update; otherwise it is rolled back. Any error from the main
  ''' statement rolls back before the details are touched.
  ''' </summary>
  Private Function gravar() As Boolean

    Dim scAux As SqlCommand
    Dim trAux As SqlTransaction
    Dim cgAux As Consultar
    ' These key snapshots are the values gravarDetalhes stamps on every detail row.
    Dim _stAuxAgente As String = _stIDAgente
    Dim _stAuxCompanhia As String = _stIDCompanhia
    Dim _stAuxRamo As String = _stIDRamo
    Dim _stAuxProposta As String = _stIDProposta


    ' Invalid input returns False without touching the database.
    If Not formValido() Then Exit Function

    'podemos gravar uma nova proposta?
    If Not Funcoes._lcLicenca.mPodeGravar("propostas", pModo) Then Return False

    scAux = New SqlCommand("", pLigacao.conexao)

    prepararGravacao(scAux)

    If pLigacao.abrir Then

      'criar transação para o comando
      trAux = pLigacao.conexao.BeginTransaction()

      scAux.Transaction = trAux
      'também para o command do DataAdapter
      _daDetalhes.SelectCommand.Transaction = trAux

      cgAux = New Consultar
      cgAux.pMostraRegistosAfectos = True
      ' The main statement runs in every case except Add mode with pIncrementaID set; in that case
      ' this block executes nothing.
      If Not pIncrementaID Then
        gravar = cgAux.executarReader(scAux)
      ElseIf pModo <> ModoEdicao.Adicionar Then
        gravar = cgAux.executarReader(scAux)
      End If

      'se não correu bem então sair
      If Not cgAux.pSemErros Then
        trAux.Rollback()
        pLigacao.fechar()
        cgAux.mostraErro(True)
        Exit Function
      End If

      'gravar os detalhes (sub-tabelas)
      gravar = False
            If gravarDetalhes(_stAuxAgente, _stAuxCompanhia, _stAuxRamo, _stAuxProposta, Detalhes.certificados) Then
                gravar = gravarDetalhes(_stAuxAgente, _stAuxCompanhia, _stAuxRamo, _stAuxProposta, Detalhes.documentos)
            End If
            If gravar Then
                trAux.Commit()
                ' IDsPropostas takes the proposal id before the branch, unlike IDsAprovacoes.
                Dim cjIDs As New IDsPropostas(_stIDAgente, _stIDCompanhia, _stIDProposta, _stIDRamo)
                registarAccoes(pLigacao, pModo, pJanela, cjIDs.pIDs)
                pModo = ModoEdicao.Actualizar
            Else
                trAux.Rollback()
            End If

            pLigacao.fechar()
            mMostraErro(True)

        End If
    End Function

  ''' <summary>
  ''' Callers set the four key properties before mChamarFicha; txIDs_Leave also rewrites them from
  ''' the controls.
  ''' </summary>
  Public Property pIDAgente() As String
    Get
      Return _stIDAgente
    End Get
    Set(ByVal Value As String)
      _stIDAgente = Value
    End Set
  End Property

  Public Property pIDCompanhia() As String
    Get
      Return _stIDCompanhia
    End Get
    Set(ByVal Value As String)
      _stIDCompanhia = Value
    End Set
  End Property

  Public Property pIDRamo() As String
    Get
      Return _stIDRamo
    End Get
    Set(ByVal Value As String)
      _stIDRamo = Value
    End Set
  End Property

  Public Property pIDProposta() As String
    Get
      Return _stIDProposta
    End Get
    Set(ByVal Value As String)
      _stIDProposta = Value
    End Set
  End Property

#End Region

  Private Sub Fechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
    Me.Close()
  End Sub

  Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
    ' Passing Nothing clears the form into Add mode.
    preencherFormulario(Nothing)
  End Sub

  Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
    Me.mChamarFicha()
  End Sub

  Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
    ' After a successful save the form is cleared for the next proposal.
    If gravar() Then btNovo_Click(sender, e)
  End Sub

  ''' <summary>
  ''' Runs on leaving the proposal box or either combo. It first refreshes the branch list for the
  ''' selected company. If any of the three typed keys is blank it stops; otherwise it reloads when
  ''' they differ from the held keys. For example, with P1/C1/R1 loaded, typing P2 and leaving
  ''' triggers a lookup of P2/C1/R1.
  ''' </summary>
  Private Sub txIDs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIDProposta.Leave, cbRamo.Leave, cbCompanhia.Leave


    Dim _stAuxIDProposta As String = txIDProposta.Text.Trim
    Dim _stAuxRamo As String = cbRamo.mValor1SeleccionadoStr(True)
    Dim _stAuxIDCompanhia As String = cbCompanhia.mValor1SeleccionadoStr(True)


            Funcoes.prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)

            ' VB string comparison treats Nothing and "" alike, so a blank key of either form ends
            ' the sub.
            If _stAuxIDProposta = "" Or _stAuxIDProposta Is Nothing _
          Or _stAuxIDCompanhia = "" Or _stAuxIDCompanhia = Nothing _
          Or _stAuxRamo = "" Or _stAuxRamo = Nothing _
          Then Exit Sub

    ' A held key of Nothing compares unequal to any non-empty typed key, so the first complete
    ' entry always triggers a load.
    If _stIDProposta <> _stAuxIDProposta _
      Or _stIDCompanhia <> _stAuxIDCompanhia Or _stIDRamo <> _stAuxRamo Then

            _stIDProposta = _stAuxIDProposta
            _stIDRamo = cbRamo.mValor1SeleccionadoStr(True)
            _stIDCompanhia = cbCompanhia.mValor1SeleccionadoStr(True)

      mChamarFicha()
    End If
  End Sub

  Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
    ' Shows the user and time recorded by actualizaUltimaAccao on the last load or clear.
    Funcoes.mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)
  End Sub

  Private Sub lbArquivado_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbArquivado.VisibleChanged
    ' Archived proposals cannot be saved or converted; Reprovar is not affected.
    btConfirmar.Enabled = Not lbArquivado.Visible
    btConverter.Enabled = Not lbArquivado.Visible
  End Sub

  Private Sub btConverter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConverter.Click
        ' The window is restored from maximized before the approvals form opens.
        If Me.WindowState = FormWindowState.Maximized Then WindowState = FormWindowState.Normal

        ' Passes the current keys and the company and branch names shown, in agent, company,
        ' branch, proposal order.
        Dim cjIDs As IDsAprovacoes = New IDsAprovacoes(_stIDAgente, _stIDCompanhia, _stIDRamo, _stIDProposta)
        IDsAprovacoes.mFicha(cjIDs, Funcoes._fmPrincipal, False, cbCompanhia.mValor2SeleccionadoStr(True), cbRamo.mValor2SeleccionadoStr(True))

  End Sub

  Private Sub btReprovar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReprovar.Click
        If Me.WindowState = FormWindowState.Maximized Then WindowState = FormWindowState.Normal

        ' Passes Nothing as the third id, with the current proposal keys and the Propostas kind of
        ' devolution window.
        Dim cjIDs As IDsDevolucoes = New IDsDevolucoes(_stIDAgente, _stIDCompanhia, Nothing, _stIDRamo, _stIDProposta)
        IDsDevolucoes.mFicha(cjIDs, Funcoes._fmPrincipal, JanelasTipos.DevolucoesPropostas, False, cbCompanhia.mValor2SeleccionadoStr(True), cbRamo.mValor2SeleccionadoStr(True))
    End Sub

    ''' <summary>
    ''' Copies the selected taker's address, town and postcode into the payment address fields. A
    ''' taker must be selected; if no entity row matches, the fields stay as they were.
    ''' </summary>
    Private Sub btMoradaCobranca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMoradaCobranca.Click

        If cbEntidade.mValor1Seleccionado Is Nothing Then
            MessageBox.Show("Tem de escolher um tomador", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim SQL As String = "SELECT morada, localidade, codPostal FROM entidades WHERE (IDAgente = @PIDAgente) AND (IDEntidade = @PIDEntidade)"

        Dim scAux As SqlCommand
        Dim drAux As SqlDataReader

        scAux = New SqlCommand(SQL, pLigacao.conexao)
        With scAux.Parameters
            .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
            .Add(criarParametro("PIDEntidade", SqlDbType.NVarChar, cbEntidade.mValor1Seleccionado))
        End With

        If Not pLigacao.abrir Then Exit Sub

        Dim cgAux As New Consultar
        If cgAux.executarReader(drAux, scAux) Then

            If drAux.Read Then
                txMoradaPagamento.Text = drAux.Item("Morada").ToString
                txLocalidadePagamento.Text = drAux.Item("Localidade").ToString
                txCodPostalPagamento.Text = drAux.Item("CodPostal").ToString
            End If

        End If
        pLigacao.fechar()
        cgAux.mostraErro(True)
    End Sub

  Private Sub txAcertoVencimento_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txAcertoVencimento.Enter

    ' Shown when the field gets focus. It explains that the value is a day offset added to the
    ' calculated due date, for example -1 when the date came out one day late.
    Apoio.Dicas.mTexto("Neste campo poderá acertar a data de vencimento que é calculada pela aplicação. " & vbNewLine & _
        "Por exemplo: Se verificar a data calculada foi um dia a mais então digite -1 neste " & _
        "campo. Se calculou dois dias a menos, digite 2 neste campo. " & vbNewLine & "Consulte a ajuda para mais detalhes.")


  End Sub

  Private Sub chAcertarPeriodo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chAcertarPeriodo.Enter

    ' Shown when the checkbox gets focus; it describes aligning the due date to the period set in
    ' the tables.
    Apoio.Dicas.mTexto("Se pretende acertar a data de vencimento para o período que definiu nas tabelas, active este campo." & vbNewLine & "Útil para as apólices que se vencem em períodos certos durante o ano.")

  End Sub

  Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
    Funcoes.abrirAjuda(Me, "propostas")
  End Sub

End Class
End Namespace
