' Edits one insurance claim record ("sinistro") identified by agent, company, branch, policy and
' claim id, together with its attached document rows. Key changes in the form, button clicks or an
' outside caller setting the p* properties lead to mChamarFicha, which reads the header with
' _stSelect and fills the form through preencherFormulario, then loads the documents grid through
' lerDetalhes. Saving in gravar checks the policy, the optional participation and every field,
' then writes the header with _stInsert or _stUpdate and the changed documents through
' _daDetalhes, all in one transaction. The five _stID* fields are the shared key every query uses,
' and they must agree with the form before any read or write.
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataGrid
Imports seguros.recursos
Imports seguros.Apoio.Erro
Imports seguros.Apoio

Namespace fichas
Public Class FichaSinistro
    Inherits seguros.Quaritix.QuaritixForm

#Region " Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
#End Region

#Region "Variaveis"
    ''' <summary>
    ''' Agent part of the key. The form never reads it from a control, so only the pIDAgente
    ''' property sets it; configuraParametroID sends it to every query.
    ''' </summary>
    Private _stIDAgente As String
    Private _stIDCompanhia As String
    Private _stIDRamo As String
    Private _stIDApolice As String
    Private _stIDSinistro As String
    ''' <summary>
    ''' Holds the "documentos" detail table bound to gdDocumentos; lerDetalhes fills it and
    ''' gravarDetalhes writes back only its pending changes.
    ''' </summary>
    Private _dsDetalhes As New DataSet
    ''' <summary>
    ''' The same adapter serves loading (through consultarDetalhes) and saving (through
    ''' gravarDetalhes), so its SelectCommand must hold the documents query and the current
    ''' transaction when rows are written.
    ''' </summary>
    Private _daDetalhes As New SqlDataAdapter
#End Region

    ''' <summary>
    ''' Reads one claim by its full five-part key. Companies and branches are INNER JOINs, so a
    ''' claim whose company or branch row is missing for that agent returns no row and the form
    ''' treats it as new. The other lookups are LEFT JOINs, so a missing collaborator, entity,
    ''' motive or type only leaves its *Nome column NULL. entidadeNome is what preencherFormulario
    ''' shows as the policy holder.
    ''' </summary>
    Private Const _stSelect As String = "SELECT sinistros.*, entidades.nome AS entidadeNome, " _
                                       & "sinistrosTipos.nome AS tipoSinistroNome, " _
                                       & "motivosSinistros.nome AS motivoSinistroNome, " _
                                       & "colaboradores.nome AS colaboradorNome, " _
                                       & "companhias.nomeAbreviado AS companhiaNome, " _
                                       & "ramos.nome AS ramoNome FROM sinistros " _
                                       & "INNER JOIN " _
                                       & "companhias ON " _
                                       & "sinistros.IDCompanhia = companhias.IDCompanhia AND " _
                                       & "sinistros.IDAgente = companhias.IDAgente INNER JOIN " _
                                       & "ramos ON " _
                                       & "sinistros.IDAgente = ramos.IDAgente AND " _
                                       & "sinistros.IDRamo = ramos.IDRamo AND " _
                                       & "sinistros.IDCompanhia = ramos.IDCompanhia AND " _
                                       & "companhias.IDCompanhia = ramos.IDCompanhia AND " _
                                       & "companhias.IDAgente = ramos.IDAgente " _
                                       & "LEFT OUTER JOIN " _
                                       & "colaboradores ON " _
                                       & "sinistros.IDColaborador = colaboradores.IDColaborador " _
                                       & "LEFT OUTER JOIN " _
                                       & "entidades ON " _
                                       & "sinistros.IDAgente = entidades.IDAgente AND " _
                                       & "sinistros.IDEntidade = entidades.IDEntidade " _
                                       & "LEFT OUTER JOIN " _
                                       & "motivosSinistros ON " _
                                       & "sinistros.IDMotivoSinistro = motivosSinistros.IDMotivoSinistro " _
                                       & "LEFT OUTER JOIN " _
                                       & "sinistrosTipos ON " _
                                       & "sinistros.IDTipoSinistro = sinistrosTipos.IDTipoSinistro " _
                                       & "WHERE (sinistros.IDAgente = @PIDAgente) AND " _
                                       & "(sinistros.IDSinistro = @PIDSinistro) AND " _
                                       & "(sinistros.IDCompanhia = @PIDCompanhia) AND " _
                                       & "(sinistros.IDApolice = @PIDApolice) AND " _
                                       & "(sinistros.IDRamo = @PIDRamo)"

    ''' <summary>
    ''' Parameter names match those built by configuraParametroID and prepararGravacao, so one
    ''' command object can carry either this text or _stUpdate without rebuilding its parameters.
    ''' </summary>
    Private Const _stInsert As String = "INSERT INTO sinistros (IDAgente, IDSinistro, " _
                                        & "IDCompanhia, IDApolice, IDRamo, IDTipoSinistro, " _
                                        & "IDMotivoSinistro, IDEntidade, dtCriacao, premioSimples, " _
                                        & "premioComercial, premioTotal, comissaoAngariacao, " _
                                        & "comissaoCobranca, comissaoCorretagem, dtInicioPeriodo, " _
                                        & "dtFimPeriodo, dtLimitePagamento, IDColaborador, " _
                                        & "dtLivre1, dtLivre2, dtLivre3, observacoes, prestacao, " _
                                        & "directo, codBarras, campo1, campo2, campo3, utilizador, " _
                                        & "dtAlteracao, IDParticipacao) " _
                                        & "VALUES (@PIDAgente, @PIDSinistro, @PIDCompanhia, " _
                                        & "@PIDApolice, @PIDRamo, @PIDTipoSinistro, " _
                                        & "@PIDMotivoSinistro, @PIDEntidade, @PdtCriacao, " _
                                        & "@PpremioSimples, @PpremioComercial, @PpremioTotal, " _
                                        & "@PcomissaoAngariacao, @PcomissaoCobranca, " _
                                        & "@PcomissaoCorretagem, @PdtInicioPeriodo, " _
                                        & "@PdtFimPeriodo, @PdtLimitePagamento, @PIDColaborador, " _
                                        & "@PdtLivre1, @PdtLivre2, @PdtLivre3, @Pobservacoes, " _
                                        & "@Pprestacao, @Pdirecto, @PcodBarras, @Pcampo1, @Pcampo2, " _
                                        & "@Pcampo3, @Putilizador, @PdtAlteracao, @PIDParticipacao)"

    ''' <summary>
    ''' Key columns are only used in the WHERE clause, so an update never moves a claim to another
    ''' key. The arquivado = 0 condition means an archived claim matches no row and is left
    ''' unchanged.
    ''' </summary>
    Private Const _stUpdate As String = "UPDATE sinistros SET IDTipoSinistro =@PIDTipoSinistro, " _
                                        & "IDMotivoSinistro =@PIDMotivoSinistro, IDEntidade =@PIDEntidade, " _
                                        & "dtCriacao =@PdtCriacao, premioSimples =@PpremioSimples, " _
                                        & "premioComercial =@PpremioComercial, premioTotal =@PpremioTotal, " _
                                        & "comissaoAngariacao =@PcomissaoAngariacao, comissaoCobranca =@PcomissaoCobranca, " _
                                        & "comissaoCorretagem =@PcomissaoCorretagem, dtInicioPeriodo =@PdtInicioPeriodo, " _
                                        & "dtFimPeriodo =@PdtFimPeriodo, dtLimitePagamento =@PdtLimitePagamento, " _
                                        & "IDColaborador =@PIDColaborador, dtLivre1 =@PdtLivre1, " _
                                        & "dtLivre2 =@PdtLivre2, dtLivre3 =@PdtLivre3, observacoes =@Pobservacoes, " _
                                        & "prestacao =@Pprestacao, directo =@Pdirecto, codBarras =@PcodBarras, " _
                                        & "campo1 =@Pcampo1, campo2 =@Pcampo2, campo3 =@Pcampo3, utilizador =@Putilizador, " _
                                        & "dtAlteracao =@PdtAlteracao, IDParticipacao =@PIDParticipacao " _
                                        & "WHERE (sinistros.IDAgente = @PIDAgente) AND (sinistros.IDSinistro = @PIDSinistro) " _
                                        & "AND (sinistros.IDCompanhia = @PIDCompanhia) AND (sinistros.IDApolice = @PIDApolice) " _
                                        & "AND (sinistros.IDRamo = @PIDRamo) AND (sinistros.arquivado = 0)"

    ''' <summary>
    ''' Document rows share the claim's five-part key, so the same five parameters from
    ''' configuraParametroID filter them.
    ''' </summary>
    Private Const _stDocumentos As String = "SELECT * FROM sinistrosDocumentos WHERE (IDAgente = @PIDAgente) " _
                                            & "AND (IDSinistro = @PIDSinistro) AND (IDCompanhia = @PIDCompanhia) " _
                                            & "AND (IDApolice = @PIDApolice) AND (IDRamo = @PIDRamo)"

#Region "configuracoes"
    ''' <summary>
    ''' Must run before the form is used, because the combos need a connection and their SQL before
    ''' mPreencheLista can load them. Only the company list is filtered by the agent passed in.
    ''' </summary>
    Public Sub configuracoes(ByVal stIDAgenteAux As String)

        ' Company and branch combos share the form's own pLigacao, while the three optional
        ' lookups below each get a new Ligacao with the same connection string.
        With cbCompanhia
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
            ' The agent id is concatenated into SQL text, so each single quote is doubled to stay
            ' inside the string literal; for example O'X becomes O''X.
            .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            Dim srCampoAux As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoAux.blTipoInteiro = False
            srCampoAux.stCampoSQL = "IDCompanhia"
            .pCampo1 = srCampoAux
            Dim srCampoAux2 As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoAux2.blTipoInteiro = False
            srCampoAux2.stCampoSQL = "nomeAbreviado"
            .pCampo2 = srCampoAux2
            .mPreencheLista(True)
        End With

        ' Branch list is first loaded without a filter; prepararRamo later narrows it to the
        ' selected company whenever the company or the key fields change.
        With cbRamo
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDRamo, nome FROM ramos"
            .pWhereSQL = ""
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            Dim srCampoAux As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoAux.blTipoInteiro = False
            srCampoAux.stCampoSQL = "IDRamo"
            .pCampo1 = srCampoAux

            Dim srCampoAux2 As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoAux2.blTipoInteiro = False
            srCampoAux2.stCampoSQL = "nome"
            .pCampo2 = srCampoAux2
            .mPreencheLista(True)
        End With

        ' Claim type, collaborator and motive may be left empty (pPodeSerNulo), which formValido
        ' accepts through dataCombo.
        With cbTipoSinistro
            .pLigacao = New seguros.BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDTipoSinistro, nome FROM sinistrosTipos"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            Dim srCampoAux As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoAux.blTipoInteiro = False
            srCampoAux.stCampoSQL = "IDTipoSinistro"
            .pCampo1 = srCampoAux

            Dim srCampoAux2 As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoAux2.blTipoInteiro = False
            srCampoAux2.stCampoSQL = "nome"
            .pCampo2 = srCampoAux2
            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With

        With cbColaborador
            .pLigacao = New seguros.BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDColaborador, nome FROM colaboradores"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            Dim srCampoAux As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoAux.blTipoInteiro = False
            srCampoAux.stCampoSQL = "IDColaborador"
            .pCampo1 = srCampoAux

            Dim srCampoAux2 As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoAux2.blTipoInteiro = False
            srCampoAux2.stCampoSQL = "nome"
            .pCampo2 = srCampoAux2
            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With

        With cbMotivoSinistro
            .pLigacao = New seguros.BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDMotivoSinistro, nome FROM motivosSinistros"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            Dim srCampoAux As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoAux.blTipoInteiro = False
            srCampoAux.stCampoSQL = "IDMotivoSinistro"
            .pCampo1 = srCampoAux

            Dim srCampoAux2 As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoAux2.blTipoInteiro = False
            srCampoAux2.stCampoSQL = "nome"
            .pCampo2 = srCampoAux2
            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With

    End Sub
#End Region

#Region "metodos especiais"
    ''' <summary>
    ''' Validates the typed policy against the selected company and branch and fills the holder
    ''' label; returns False when analisaApolice rejects it.
    ''' </summary>
    Private Function leApolice() As Boolean

        Dim blRetorno As Boolean
        Dim stTomadorNomeAux, stTomadorIDAux As String

        ' The company and branch values come straight from the combos, not from
        ' _stIDCompanhia/_stIDRamo, so the check reflects what is on screen even before
        ' txIDs_Leave has copied the key.
        blRetorno = Funcoes.analisaApolice(_stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), _
                                           cbRamo.mValor1SeleccionadoStr(True), txIDApolice.Text, _
                                           stTomadorIDAux, stTomadorNomeAux, pLigacao, pModo)
        ' Clearing _stIDApolice makes formValido fail until a valid policy is read again, so a
        ' rejected policy cannot be saved.
        If blRetorno = False Then
            _stIDApolice = Nothing
        End If
        ' Whatever analisaApolice leaves in the two holder variables is shown, whether or not the
        ' policy was accepted.
        preencherTomador(stTomadorIDAux, stTomadorNomeAux)
        Return blRetorno

    End Function

    ''' <summary>
    ''' Checks that the participation typed in txIDParticipacao exists for this agent, policy,
    ''' company and branch; shows a warning and returns False when it does not.
    ''' </summary>
    Private Function existeParticipacao() As Boolean

        Dim dr As SqlDataReader
        Dim blExiste As Boolean
        Dim stSelect As String
        Dim scSelect As SqlCommand

        ' An empty participation id means no participation is linked, and incomplete policy keys
        ' are left for formValido to reject, so both cases pass this check. Or evaluates every
        ' operand, so all four values are read each time.
        If txIDParticipacao.Text = "" Or txIDApolice.Text = "" Or _
        cbCompanhia.mValor1SeleccionadoStr(True) = "" Or _
        cbRamo.mValor1SeleccionadoStr(True) = "" Then
            Return True
        End If

        stSelect = "SELECT     IDParticipacao " & _
        "FROM participacoes " & _
        "WHERE     (IDAgente = @PIDAgente) AND " & _
        "(IDParticipacao = @PIDParticipacao) AND " & _
        "(IDApolice = @PIDApolice) AND " & _
        "(IDCompanhia = @PIDCompanhia) AND " & _
        "(IDRamo = @PIDRamo)"

        ' Values go in as parameters rather than text, so quotes in the typed ids need no escaping
        ' here.
        scSelect = New SqlCommand(stSelect, pLigacao.conexao)
        scSelect.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
        scSelect.Parameters.Add(criarParametro("PIDParticipacao", SqlDbType.NVarChar, txIDParticipacao.Text))
        scSelect.Parameters.Add(criarParametro("PIDApolice", SqlDbType.NVarChar, txIDApolice.Text))
        scSelect.Parameters.Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, cbCompanhia.mValor1SeleccionadoStr(True)))
        scSelect.Parameters.Add(criarParametro("PIDRamo", SqlDbType.NVarChar, cbRamo.mValor1SeleccionadoStr(True)))

        ' If the connection does not open, blExiste stays False and the method returns False
        ' without the warning message.
        If pLigacao.abrir Then
            Dim cs As New seguros.BD.Consultar

            If cs.executarReader(dr, scSelect) Then
                blExiste = dr.Read()
                dr.Close()
            End If
            pLigacao.fechar()

            ' Errors from the reader are shown after the connection is closed; a failed read also
            ' leaves blExiste False, which then adds the "does not exist" warning.
            cs.mostraErro(True)
            If blExiste = False Then
                mMostrar("Validação", "A participação não existe", "Tem de escolher uma participação existente", Erro.IconCaixa.Exclamacao)
            End If

        End If

        Return blExiste

    End Function

    Private Sub preencherTomador(ByVal stIDEntidadeAux As Object, ByVal stNomeAux As String)

        lbTomador.Tag = stIDEntidadeAux
        lbTomador.Text = stNomeAux

    End Sub

    ''' <summary>
    ''' Resets the form to add mode. Company, branch and policy keys are cleared but _stIDSinistro
    ''' is kept, so callers that want it gone must clear it themselves.
    ''' </summary>
    Private Sub limparFormulario()

        pModo = ModoEdicao.Adicionar
        _stIDCompanhia = Nothing
        _stIDRamo = Nothing
        _stIDApolice = Nothing
        ' Called without a reader, preencherControlos resets the bound controls.
        preencherControlos(Controls)

        lbArquivado.Visible = False

        actualizaUltimaAccao(Nothing, pUltimoUtilizador, pDtUltimaAlteracao)
        ' Reloads the branch list for whatever company the combo now shows, which after the reset
        ' may be none.
        prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)
        preencherTomador(Nothing, "")
        ' Loads only the documents table schema, so the grid is empty but new rows get the column
        ' defaults set in lerDetalhes.
        lerDetalhes(True, Detalhes.documentos)
        pPrimeiraChamada = False
    End Sub

    ''' <summary>
    ''' Fills the form from a reader positioned before the _stSelect row, or clears it for Nothing.
    ''' Always returns True; the caller closes the connection afterwards.
    ''' </summary>
    Private Function preencherFormulario(ByVal drAux As SqlDataReader) As Boolean

        Dim blRetorno As Boolean = True

        ' Nothing comes from btNovo and from mChamarFicha when part of the key is missing.
        If drAux Is Nothing Then
            limparFormulario()

        Else
            Dim blLeu As Boolean = drAux.Read()

            ' No row for this key. On the first load the form is simply cleared; later, the typed
            ' key is kept so the user can create a new claim under it.
            If Not blLeu Then
                If pPrimeiraChamada Then
                    drAux.Close()
                    limparFormulario()
                Else
                    ' The key, combo display names and holder are saved before limparFormulario
                    ' erases them, then put back. For example, typing claim 12 under an existing
                    ' policy gives an empty form still showing that company, branch, policy, claim
                    ' 12 and its holder.
                    Dim stIDCompanhiaAux As String = _stIDCompanhia
                    Dim stIDCompanhiaNomeAux As String = cbCompanhia.mValor2SeleccionadoStr(True)
                    Dim stIDRamoAux As String = _stIDRamo
                    Dim stIDRamoNomeAux As String = cbRamo.mValor2SeleccionadoStr(True)
                    Dim stIDApoliceAux As String = _stIDApolice
                    Dim stTomadorIDAux As String = lbTomador.Tag
                    Dim stTomadorNomeAux As String = lbTomador.Text
                    Dim stIDSinistroAux As String = _stIDSinistro
                    ' The reader is closed before clearing because limparFormulario runs another
                    ' query on the same connection.
                    drAux.Close()
                    limparFormulario()
                    ' Restored after the reset so the next save inserts under this key; pModo
                    ' stays Adicionar from limparFormulario.
                    _stIDCompanhia = stIDCompanhiaAux
                    _stIDRamo = stIDRamoAux
                    _stIDApolice = stIDApoliceAux
                    _stIDSinistro = stIDSinistroAux

                    ' Setting the initial values and refilling makes the combos show the saved
                    ' selection again, since limparFormulario emptied them.
                    With cbCompanhia
                        .pValorInicialCampo1 = _stIDCompanhia
                        .pValorInicialCampo2 = stIDCompanhiaNomeAux
                        .mPreencheLista(True)
                    End With
                    With cbRamo
                        .pValorInicialCampo1 = _stIDRamo
                        .pValorInicialCampo2 = stIDRamoNomeAux
                        .mPreencheLista(True)
                    End With

                    ' The text boxes are restored from the saved copies, not from the fields, so
                    ' they match the key that will be saved.
                    txIDApolice.Text = stIDApoliceAux
                    txIDSinistro.Text = stIDSinistroAux

                    prepararRamo(False, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)
                    preencherTomador(stTomadorIDAux, stTomadorNomeAux)
                End If
            Else

                ' Row found: controls bound to columns of _stSelect are filled from the current
                ' row.
                preencherControlos(Controls, drAux)

                actualizaUltimaAccao(drAux, pUltimoUtilizador, pDtUltimaAlteracao)

                ' Showing this label fires lbArquivado_VisibleChanged, which disables saving for
                ' archived claims.
                lbArquivado.Visible = drAux.GetBoolean(drAux.GetOrdinal("arquivado"))
                prepararRamo(False, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)
                ' Holder comes from the row's entity, overriding anything leApolice showed
                ' earlier.
                preencherTomador(drAux.Item("IDEntidade").ToString, drAux.Item("entidadeNome").ToString)

                ' An existing row switches saving to _stUpdate and ends first-call handling.
                pModo = ModoEdicao.Actualizar
                pPrimeiraChamada = False
            End If
        End If
        Return blRetorno
    End Function

    ''' <summary>
    ''' Loads a detail grid for the current key, or only its schema when blSoEsquemaAux is True.
    ''' Returns True only when consultarDetalhes succeeds for the documents table; any other value
    ''' of dtDetalheAux returns False.
    ''' </summary>
    Private Function lerDetalhes(ByVal blSoEsquemaAux As Boolean, ByVal dtDetalheAux As Detalhes) As Boolean

        Dim stTabela As String
        Dim stSelect As String
        Dim scSelect As SqlCommand
        Dim dgGrelha As DataGrid
        Dim blRetorno As Boolean

        Select Case dtDetalheAux

            Case Detalhes.documentos

                stTabela = "documentos"
                stSelect = _stDocumentos
                dgGrelha = gdDocumentos.dgGrelha
                scSelect = New SqlCommand(stSelect, pLigacao.conexao)
                ' The query is filtered by whatever key fields are set at this moment, so they
                ' must be assigned before calling.
                configuraParametroID(scSelect)
                ' Column defaults are set after every load so rows the user adds in the grid start
                ' with this claim's key.
                If consultarDetalhes(blSoEsquemaAux, stTabela, scSelect, _daDetalhes, _dsDetalhes, pLigacao, dgGrelha, gdDocumentos, dtDetalheAux) Then
                    _dsDetalhes.Tables(stTabela).Columns("IDAgente").DefaultValue = _stIDAgente
                    ' Without a claim id the key columns default to 0; gravarDetalhes replaces
                    ' them with the real key before saving.
                    If _stIDSinistro Is Nothing Then
                        _dsDetalhes.Tables(stTabela).Columns("IDCompanhia").DefaultValue = 0
                        _dsDetalhes.Tables(stTabela).Columns("IDRamo").DefaultValue = 0
                        _dsDetalhes.Tables(stTabela).Columns("IDApolice").DefaultValue = 0
                        _dsDetalhes.Tables(stTabela).Columns("IDSinistro").DefaultValue = 0
                    Else
                        _dsDetalhes.Tables(stTabela).Columns("IDCompanhia").DefaultValue = _stIDCompanhia
                        _dsDetalhes.Tables(stTabela).Columns("IDRamo").DefaultValue = _stIDRamo
                        _dsDetalhes.Tables(stTabela).Columns("IDApolice").DefaultValue = _stIDApolice
                        _dsDetalhes.Tables(stTabela).Columns("IDSinistro").DefaultValue = _stIDSinistro
                    End If
                    Return True
                End If
        End Select
        ' Reached only when the detail type is not handled or consultarDetalhes failed, so it
        ' returns False.
        Return blRetorno
    End Function
#End Region

#Region "Metodo do outro"
    ''' <summary>
    ''' Reloads the claim for the key currently in the _stID* fields. With an incomplete key it
    ''' clears the form and returns True; otherwise it returns the result of loading the documents,
    ''' or False when the connection or the read fails.
    ''' </summary>
    Public Function mChamarFicha() As Boolean

        Dim dr As SqlDataReader
        Dim blRetorno As Boolean
        Dim scSelect As New SqlCommand(_stSelect, pLigacao.conexao)

        ' Parameters are added before the key check; the command is only executed when all five
        ' values are present.
        configuraParametroID(scSelect)

        ' Or evaluates all four tests; any one key part still Nothing means there is nothing to
        ' read, so the form switches to a new record.
        If _stIDSinistro Is Nothing Or _stIDRamo Is Nothing Or _stIDCompanhia Is Nothing Or _stIDApolice Is Nothing Then
            preencherFormulario(Nothing)
            Return True
        End If

        ' If the connection cannot open nothing is shown and blRetorno stays False.
        If pLigacao.abrir Then
            Dim cs As New seguros.BD.Consultar
            If Not cs.executarReader(dr, scSelect) Then
                pLigacao.fechar()
                cs.mostraErro(True)
            Else
                ' The reader is consumed before the connection is closed, because
                ' preencherFormulario needs an open reader.
                preencherFormulario(dr)
                pLigacao.fechar()
                cs.mostraErro(True)
                ' Documents are loaded after the header so they use the key that
                ' preencherFormulario may have restored.
                Return lerDetalhes(False, Detalhes.documentos)
            End If
        End If
        Return blRetorno
    End Function
#End Region

#Region "Gravação"
    ''' <summary>
    ''' Runs every field check and shows one message listing the required keys plus the specific
    ''' errors. Returns True only when all checks pass.
    ''' </summary>
    Private Function formValido() As Boolean

        Dim blRetorno As Boolean
        Dim stErro As String = ""

        ' Ends any edit in progress in the documents grid so its values and row errors are in
        ' _dsDetalhes before HasErrors is read.
        gdDocumentos.mEndEdit()
        ' And does not short-circuit, so every validator runs even after one fails and each adds
        ' its own text to stErro; the whole list is shown at once. For example, a bad premium and
        ' a bad start date give two lines.
        blRetorno = CBool(txIDSinistro.Text.Trim <> "" _
                    And cbCompanhia.mValido _
                    And cbRamo.mValido _
                    And Not _stIDApolice Is Nothing _
                    And dataCombo(cbTipoSinistro, "T.Sinistro", stErro) _
                    And dataCombo(cbMotivoSinistro, "Motivo Sinistro", stErro) _
                    And dataCombo(cbColaborador, "Colaborador", stErro) _
                    And numeroValido(txPremioSimples.Text, "Prémio simples", stErro, True) _
                    And numeroValido(txPremioComercial.Text, "Prémio comercial", stErro, True) _
                    And numeroValido(txPremioTotal.Text, "Prémio total", stErro, True) _
                    And numeroValido(txComissaoAngariacao.Text, "Comissão angariação", stErro, True) _
                    And numeroValido(txComissaoCobranca.Text, "Comissão cobrança", stErro, True) _
                    And numeroValido(txComissaoCorretagem.Text, "Comissão corretagem", stErro, True) _
                    And dataValida(txDtInicioPeriodo.Text, "Dt.Inicio", stErro) _
                    And dataValida(txDtFimPeriodo.Text, "Dt.Fim", stErro) _
                    And dataValida(txDtLimitePagamento.Text, "Dt.Limite pag.", stErro) _
                    And dataValida(txDtLivre1.Text, "Dt.Livre 1", stErro) _
                    And dataValida(txDtLivre2.Text, "Dt.Livre 2", stErro) _
                    And dataValida(txDtLivre3.Text, "Dt.Livre 3", stErro) _
                    And tabelaValida(Not _dsDetalhes.Tables(0).HasErrors, "Documentos", stErro))
        ' The four required-key lines are always part of the message, followed by the specific
        ' errors gathered in stErro.
        mostrarErroValidacao(blRetorno, "- Tem de preencher um sinistro" & vbCrLf & _
                            "- Tem de preencher uma companhia" & vbCrLf & _
                            "- Tem de preencher um ramo" & vbCrLf & _
                            "- Tem de preencher um apólice" & vbCrLf & _
                            stErro)
        Return blRetorno
    End Function

    ''' <summary>
    ''' Adds the five key parameters shared by _stSelect, _stUpdate, _stDocumentos and _stInsert,
    ''' taking values from the fields rather than the controls.
    ''' </summary>
    Private Sub configuraParametroID(ByRef scSelectAux As SqlCommand)
        scSelectAux.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
        scSelectAux.Parameters.Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
        scSelectAux.Parameters.Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
        scSelectAux.Parameters.Add(criarParametro("PIDApolice", SqlDbType.NVarChar, _stIDApolice))
        scSelectAux.Parameters.Add(criarParametro("PIDSinistro", SqlDbType.NVarChar, _stIDSinistro))
    End Sub

    ''' <summary>
    ''' Turns scComando into the insert or the update for the current mode and adds every field
    ''' parameter. Always returns True; validation is done beforehand in formValido.
    ''' </summary>
    Private Function prepararGravacao(ByRef scComando As SqlCommand) As Boolean

        Dim stInsertUpdate As String

        ' pModo decides the statement: Adicionar after a clear or an unmatched key, Actualizar
        ' once a row has been read or saved.
        If pModo = ModoEdicao.Adicionar Then

            stInsertUpdate = _stInsert

        Else

            stInsertUpdate = _stUpdate

        End If
        ' The key comes from the fields, so the claim is written under the key last loaded or
        ' restored, not whatever is typed but not yet accepted by txIDs_Leave.
        configuraParametroID(scComando)
        scComando.CommandText = stInsertUpdate

        With scComando.Parameters
            .Add(criarParametro("PIDTipoSinistro", SqlDbType.NVarChar, cbTipoSinistro.mValor1Seleccionado))
            .Add(criarParametro("PIDMotivoSinistro", SqlDbType.NVarChar, cbMotivoSinistro.mValor1Seleccionado))
            ' dataSemHoras is applied to the creation date, while the other dates are sent as the
            ' trimmed text that formValido checked with dataValida.
            .Add(criarParametro("PdtCriacao", SqlDbType.DateTime, dataSemHoras(dpDtCriacao.Value)))
            .Add(criarParametro("PIDEntidade", SqlDbType.NVarChar, lbTomador.Tag))
            .Add(criarParametro("PIDColaborador", SqlDbType.NVarChar, cbColaborador.mValor1Seleccionado))
            .Add(criarParametro("PpremioSimples", SqlDbType.Float, txPremioSimples.Text.Trim))
            .Add(criarParametro("PpremioComercial", SqlDbType.Float, txPremioComercial.Text.Trim))
            .Add(criarParametro("PpremioTotal", SqlDbType.Float, txPremioTotal.Text.Trim))
            .Add(criarParametro("PcomissaoAngariacao", SqlDbType.Float, txComissaoAngariacao.Text.Trim))
            .Add(criarParametro("PcomissaoCobranca", SqlDbType.Float, txComissaoCobranca.Text.Trim))
            .Add(criarParametro("PcomissaoCorretagem", SqlDbType.Float, txComissaoCorretagem.Text.Trim))
            .Add(criarParametro("PdtInicioPeriodo", SqlDbType.DateTime, txDtInicioPeriodo.Text.Trim))
            .Add(criarParametro("PdtFimPeriodo", SqlDbType.DateTime, txDtFimPeriodo.Text.Trim))
            .Add(criarParametro("PdtLimitePagamento", SqlDbType.DateTime, txDtLimitePagamento.Text.Trim))
            .Add(criarParametro("PdtLivre1", SqlDbType.DateTime, txDtLivre1.Text.Trim))
            .Add(criarParametro("PdtLivre2", SqlDbType.DateTime, txDtLivre2.Text.Trim))
            .Add(criarParametro("PdtLivre3", SqlDbType.DateTime, txDtLivre3.Text.Trim))
            ' Check boxes are sent as 1 or 0 for the bit columns.
            .Add(criarParametro("Pprestacao", SqlDbType.Bit, IIf(chPrestacao.Checked, 1, 0)))
            .Add(criarParametro("Pobservacoes", SqlDbType.NVarChar, txObservacoes.Text.Trim))
            .Add(criarParametro("Pdirecto", SqlDbType.Bit, IIf(chDirecto.Checked, 1, 0)))
            .Add(criarParametro("PcodBarras", SqlDbType.NVarChar, txCodBarras.Text))
            .Add(criarParametro("Pcampo1", SqlDbType.NVarChar, txCampo1.Text.Trim))
            .Add(criarParametro("Pcampo2", SqlDbType.NVarChar, txCampo2.Text.Trim))
            .Add(criarParametro("Pcampo3", SqlDbType.NVarChar, txCampo3.Text.Trim))
            .Add(criarParametro("PIDParticipacao", SqlDbType.NVarChar, txIDParticipacao.Text.Trim))
            ' Stamps the current user and time on every insert and update; these are what
            ' MenuItem1 later shows.
            .Add(criarParametro("Putilizador", SqlDbType.NVarChar, _pmPermissoes.pColaboradorNome20))
            .Add(criarParametro("PdtAlteracao", SqlDbType.DateTime, Date.Now))
        End With

        Return True
    End Function

    ''' <summary>
    ''' Writes added, changed and deleted document rows for the given key through _daDetalhes.
    ''' Returns True when there is nothing to save; otherwise the result of updateDA, copying its
    ''' error details to the form on failure.
    ''' </summary>
    Private Function gravarDetalhes(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, ByVal stIDRamoAux As String, _
                                    ByVal stIDApoliceAux As String, ByVal stIDSinistroAux As String, _
                                    ByVal dtDetalheAux As Detalhes) As Boolean

        Dim stTabela As String
        Dim stSelect As String
        Dim blResultado As Boolean
        Dim drLinha As DataRow

        Select Case dtDetalheAux
            Case Detalhes.documentos
                stTabela = "documentos"
                stSelect = _stDocumentos

                ' Every remaining row is forced onto the claim's key, which replaces the 0
                ' defaults given to rows added before the key was known. Deleted rows are skipped
                ' because their values cannot be written.
                For Each drLinha In _dsDetalhes.Tables(stTabela).Rows
                    If drLinha.RowState <> DataRowState.Deleted Then
                        If drLinha("IDAgente").ToString <> stIDAgenteAux Then
                            drLinha("IDAgente") = stIDAgenteAux
                        End If
                        If drLinha("IDCompanhia").ToString <> stIDCompanhiaAux Then
                            drLinha("IDCompanhia") = stIDCompanhiaAux
                        End If
                        If drLinha("IDRamo").ToString <> stIDRamoAux Then
                            drLinha("IDRamo") = stIDRamoAux
                        End If
                        If drLinha("IDApolice").ToString <> stIDApoliceAux Then
                            drLinha("IDApolice") = stIDApoliceAux
                        End If
                        If drLinha("IDSinistro").ToString <> stIDSinistroAux Then
                            drLinha("IDSinistro") = stIDSinistroAux
                        End If
                    End If
                Next

                ' GetChanges returns Nothing when no row was added, changed or deleted, so no
                ' database call is needed.
                Dim dsAlteracoesAux As DataSet = _dsDetalhes.GetChanges
                If dsAlteracoesAux Is Nothing Then Return True

                ' The builder derives the insert, update and delete commands from the select
                ' command, so it must hold the documents query.
                _daDetalhes.SelectCommand.CommandText = stSelect

                Dim sqlBuilderAux As New SqlCommandBuilder(_daDetalhes)
                Dim consultas As New seguros.BD.Consultar

                ' Applies the changes to the database and merges the results back into _dsDetalhes
                ' for the "documentos" table.
                blResultado = consultas.updateDA(_daDetalhes, dsAlteracoesAux, _dsDetalhes, stTabela)
                If Not consultas.pSemErros Then
                    pUltimoErroTipo = consultas.pUltimoErroTipo
                    pUltimoErro = consultas.pUltimoErro
                    pUltimaExcepcao = consultas.pUltimaExcepcao
                End If
        End Select
        Return blResultado
    End Function

    ''' <summary>
    ''' Saves the claim and its documents. Returns True only when both writes succeed and commit;
    ''' any failed check, licence refusal or write error returns False.
    ''' </summary>
    Private Function gravar() As Boolean

        Dim blResultado As Boolean

        ' Re-reads the policy first, so a policy that became invalid after it was typed blocks the
        ' save; a participation that does not exist blocks it as well.
        If leApolice() = False Then Return blResultado
        If existeParticipacao() = False Then Return blResultado

        ' The key is copied before validation and passed to gravarDetalhes, so the documents are
        ' stamped with the same key the header uses.
        Dim stIDAgenteAux As String = _stIDAgente
        Dim stIDCompanhiaAux As String = _stIDCompanhia
        Dim stIDRamoAux As String = _stIDRamo
        Dim stIDApoliceAux As String = _stIDApolice
        Dim stIDSinistroAux As String = _stIDSinistro

        ' Field validation runs after the policy checks; each failed check returns without
        ' touching the database.
        If formValido() = False Then Return blResultado
        ' Licence check for the "sinistros" table in the current mode.
        If Not _lcLicenca.mPodeGravar("sinistros", pModo) Then Return False

        ' The command is built with its parameters before the connection is opened.
        Dim scComando As New SqlCommand("", pLigacao.conexao)
        prepararGravacao(scComando)

        If pLigacao.abrir Then
            Dim stCommit As SqlTransaction
            ' Header and documents share one transaction so either both are saved or neither is.
            stCommit = pLigacao.conexao.BeginTransaction
            scComando.Transaction = stCommit
            ' SqlClient rejects a command on a connection with a pending transaction unless it
            ' carries that transaction, so the detail adapter's select command must be given it
            ' too.
            _daDetalhes.SelectCommand.Transaction = stCommit

            Dim cs As New seguros.BD.Consultar
            cs.pMostraRegistosAfectos = True

            ' When pIncrementaID is set and the mode is Adicionar, the header command is not
            ' executed here and blResultado keeps its False value until gravarDetalhes sets it.
            If Not (pIncrementaID) Then
                blResultado = cs.executarReader(scComando)
            Else
                If pModo <> ModoEdicao.Adicionar Then
                    blResultado = cs.executarReader(scComando)
                End If
            End If
            ' Any header error rolls back and shows the error without touching the documents.
            If Not cs.pSemErros Then
                stCommit.Rollback()
                pLigacao.fechar()
                cs.mostraErro(True)
            Else
                ' Documents are written with the key snapshot taken before validation.
                blResultado = gravarDetalhes(stIDAgenteAux, stIDCompanhiaAux, stIDRamoAux, stIDApoliceAux, stIDSinistroAux, Detalhes.documentos)

                ' Commit only when the documents succeed too; otherwise the header write is undone
                ' as well.
                If blResultado Then
                    stCommit.Commit()
                    ' The action is logged only after the commit, with the mode used for this
                    ' save.
                    Dim ids As New seguros.ArmazemIDs.IDsSinistros(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDSinistro, False)
                    registarAccoes(pLigacao, pModo, pJanela, ids.pIDs)

                    ' After a successful insert further saves update the same claim.
                    pModo = ModoEdicao.Actualizar
                Else
                    stCommit.Rollback()
                End If
                pLigacao.fechar()
                mMostraErro(True)
            End If
        End If
        Return blResultado
    End Function

#End Region

#Region "Propriedades"
    ''' <summary>
    ''' These five properties are plain access to the key fields; a caller sets them and then calls
    ''' mChamarFicha to load that claim.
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

    Public Property pIDApolice() As String
        Get
            Return _stIDApolice
        End Get
        Set(ByVal Value As String)
            _stIDApolice = Value
        End Set
    End Property

    Public Property pIDSinistro() As String
        Get
            Return _stIDSinistro
        End Get
        Set(ByVal Value As String)
            _stIDSinistro = Value
        End Set
    End Property

#End Region

#Region "Eventos"
    Private Sub Fechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the form for a new claim; the claim id is kept in _stIDSinistro.
    ''' </summary>
    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        preencherFormulario(Nothing)
    End Sub
    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        mChamarFicha()
    End Sub

    ''' <summary>
    ''' After a successful save the form is cleared for the next entry.
    ''' </summary>
    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        If gravar() Then
            btNovo_Click(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Runs when focus leaves any key control. It refreshes the branch list, checks the policy when
    ''' leaving its box, and reloads the claim only when the full key is filled in and differs from
    ''' the held one.
    ''' </summary>
    Private Sub txIDs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txIDSinistro.Leave, txIDApolice.Leave, cbRamo.Leave, cbCompanhia.Leave
        Dim stIDSinistroAux As String = txIDSinistro.Text.Trim, _
            stIDRamoAux As String = cbRamo.mValor1SeleccionadoStr(True), _
            stIDCompanhiaAux As String = cbCompanhia.mValor1SeleccionadoStr(True), _
            stIDApoliceAux As String = txIDApolice.Text.Trim
        ' The branch list follows the company currently selected, even when the rest of the key is
        ' incomplete.
        prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)

        Dim blLeuApolice As Boolean = True
        ' Only leaving the policy box triggers the policy check; leaving the others leaves
        ' blLeuApolice True.
        If sender Is txIDApolice Then blLeuApolice = leApolice()

        ' Any empty key part or a rejected policy stops here without changing the held key.
        ' Comparing a string to Nothing in VB is the same as comparing it to "", so those tests
        ' repeat the empty checks.
        If stIDSinistroAux = "" Or stIDSinistroAux Is Nothing Or stIDCompanhiaAux = "" Or _
           stIDCompanhiaAux = Nothing Or stIDRamoAux = "" Or stIDRamoAux = Nothing Or _
           stIDApoliceAux = "" Or stIDApoliceAux Is Nothing Or blLeuApolice = False Then Exit Sub

        ' A held key still Nothing compares as "", so the first full key always differs. Example:
        ' held claim "7", user types "8" and leaves the box; the values differ, the fields take
        ' the new key and the claim is read.
        If _stIDSinistro <> stIDSinistroAux Or _stIDCompanhia <> stIDCompanhiaAux Or _
        _stIDRamo <> stIDRamoAux Or _stIDApolice <> stIDApoliceAux Then
            _stIDSinistro = stIDSinistroAux
            _stIDRamo = cbRamo.mValor1SeleccionadoStr(True)
            _stIDCompanhia = cbCompanhia.mValor1SeleccionadoStr(True)
            _stIDApolice = stIDApoliceAux
            mChamarFicha()
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)
    End Sub

    ''' <summary>
    ''' Saving is enabled only for claims not shown as archived and only when the user has the
    ''' sinistrosC permission.
    ''' </summary>
    Private Sub lbArquivado_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbArquivado.VisibleChanged
        btConfirmar.Enabled = Not lbArquivado.Visible And _pmPermissoes.mPermissao(PermissoesTipos.sinistrosC)
    End Sub
    ''' <summary>
    ''' Total commission is recomputed whenever any of the three commission boxes changes.
    ''' </summary>
    Private Sub txComissaoTotal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txComissaoAngariacao.TextChanged, txComissaoCobranca.TextChanged, txComissaoCorretagem.TextChanged
        lbTotalComissoes.Text = somarValores(txComissaoAngariacao.Text, txComissaoCobranca.Text, txComissaoCorretagem.Text)
    End Sub

    ''' <summary>
    ''' When a key combo is emptied its key field is cleared, which makes the next mChamarFicha
    ''' treat the key as incomplete; the combo is told apart by its Name.
    ''' </summary>
    Private Sub cbIDs_limpou(ByVal sender As Object) Handles cbCompanhia.limpou, cbRamo.limpou
        If CType(sender, seguros.Quaritix.QuaritixComboBox).Name = cbRamo.Name Then
            _stIDRamo = Nothing
        Else
            _stIDCompanhia = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens the returns form for the current claim key, passing the company and branch names shown
    ''' in the combos.
    ''' </summary>
    Private Sub btDevolver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDevolver.Click
        Dim dev As New seguros.ArmazemIDs.IDsDevolucoes(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDSinistro)
        seguros.ArmazemIDs.IDsDevolucoes.mFicha(dev, _fmPrincipal, JanelasTipos.DevolvucoesSinistros, False, cbCompanhia.mValor2SeleccionadoStr(True), cbRamo.mValor2SeleccionadoStr(True))
    End Sub

    ''' <summary>
    ''' Opens the collection form for the current claim key with the names shown in the combos.
    ''' </summary>
    Private Sub btCobranca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCobrar.Click
        Dim cr As New seguros.ArmazemIDs.IDsCobrancasRecibos(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDSinistro, 0)
        seguros.ArmazemIDs.IDsCobrancasRecibos.mFicha(cr, _fmPrincipal, JanelasTipos.CobrancaSinistros, False, cbCompanhia.mValor2SeleccionadoStr(True), cbRamo.mValor2SeleccionadoStr(True))
    End Sub

    ''' <summary>
    ''' Opens the participation typed in txIDParticipacao under this claim's agent, company, policy
    ''' and branch; an empty id shows a notice instead.
    ''' </summary>
    Private Sub btFichaParticipacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFichaParticipacao.Click

        If txIDParticipacao.Text = String.Empty Then
            MessageBox.Show("Tem de identificar uma participação", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim agenteTemp As New seguros.ArmazemIDs.IDsParticipacoes(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, txIDParticipacao.Text, False)
        seguros.ArmazemIDs.IDsParticipacoes.mFicha(agenteTemp, _fmPrincipal, False)
    End Sub

    ''' <summary>
    ''' Opens the participations list window.
    ''' </summary>
    Private Sub btListaParticipacoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btListaParticipacoes.Click
        Janelas.procuraCriaJanela(JanelasTipos.Participacoes, False, 0, _fmPrincipal, True)
    End Sub

    ''' <summary>
    ''' Shows the help text for the participation box while it has focus.
    ''' </summary>
    Private Sub txIDParticipacao_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txIDParticipacao.Enter
        Dicas.mTexto("Pode identificar aqui a participação que deu origem a este recibo de sinistro. Digite o identificador da participação")
    End Sub

    Private Sub txCodBarras_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txCodBarras.Enter
        Dicas.mTexto("Utilize o seu leitor de códigos de barras com o recibo respectivo.")
    End Sub

    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        abrirAjuda(Me, "fichas")
    End Sub

#End Region

End Class
End Namespace
