' Windows form for viewing and editing one premium receipt, identified by agent, company, branch,
' policy and receipt ids, plus its attached documents grid. The ids arrive through the properties
' or from the key fields' Leave handler, and mChamarFicha then loads the row with _stSelect
' through preencherFormulario and fills the documents with lerDetalhes. Saving goes gravar →
' leApolice → formValido → prepararGravacao, then one transaction runs the receipt insert or
' update followed by gravarDetalhes. pModo decides between insert and update: clearing sets
' Adicionar, and a loaded or saved row sets Actualizar.
Namespace fichas
Partial Public Class FichaPremio

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region " Campos de instancia "

    ''' <summary>
    ''' Key of the current receipt; these five values feed every SQL parameter set by
    ''' configuraParametroID and the ids handed to the devolution and collection forms.
    ''' </summary>
    Private _stIDAgente As String
    Private _stIDCompanhia As String
    Private _stIDRamo As String
    Private _stIDApolice As String
    ''' <summary>
    ''' Unlike the other keys, limparFormulario does not clear this one, so mChamarFicha treats the
    ''' form as blank only when one of the four keys it checks is Nothing.
    ''' </summary>
    Private _stIDRecibo As String

    ''' <summary>
    ''' Documents detail data, filled by lerDetalhes, checked for row errors in formValido and
    ''' written back by gravarDetalhes; formValido reads Tables(0), which is the documents table
    ''' since lerDetalhes fills only that one.
    ''' </summary>
    Private _dsDetalhes As New DataSet
    ''' <summary>
    ''' Adapter shared by reading and saving the documents; gravar enlists its SelectCommand in the
    ''' save transaction and gravarDetalhes builds its write commands from it.
    ''' </summary>
    Private _daDetalhes As New SqlClient.SqlDataAdapter

#End Region

    ' codigos sql
    Const _stSelect As String = "SELECT recibos.*, entidades.nome AS entidadeNome, recibosTipos.nome AS tipoReciboNome," & _
                                " colaboradores.nome AS colaboradorNome, companhias.nomeAbreviado AS companhiaNome, ramos.nome AS ramoNome" & _
                                " FROM recibos " & _
                                " INNER JOIN companhias ON recibos.IDCompanhia = companhias.IDCompanhia AND recibos.IDAgente = companhias.IDAgente" & _
                                " INNER JOIN ramos ON recibos.IDAgente = ramos.IDAgente" & _
                                " AND recibos.IDRamo = ramos.IDRamo" & _
                                " AND recibos.IDCompanhia = ramos.IDCompanhia" & _
                                " AND companhias.IDCompanhia = ramos.IDCompanhia" & _
                                " AND companhias.IDAgente = ramos.IDAgente" & _
                                " LEFT OUTER JOIN colaboradores ON recibos.IDColaborador = colaboradores.IDColaborador" & _
                                " LEFT OUTER JOIN entidades ON recibos.IDAgente = entidades.IDAgente AND recibos.IDEntidade = entidades.IDEntidade" & _
                                " LEFT OUTER JOIN recibosTipos ON recibos.IDTipoRecibo = recibosTipos.IDTipoRecibo" & _
                                " WHERE (recibos.IDAgente = @PIDAgente)" & _
                                " AND (recibos.IDRecibo = @PIDRecibo)" & _
                                " AND (recibos.IDCompanhia = @PIDCompanhia)" & _
                                " AND (recibos.IDApolice = @PIDApolice)" & _
                                " AND (recibos.IDRamo = @PIDRamo)"

    ''' <summary>
    ''' Parameter names match those of _stUpdate and configuraParametroID, so prepararGravacao can
    ''' add one set of parameters whatever statement it chooses.
    ''' </summary>
    Const _stInsert As String = "INSERT INTO recibos" & _
                                " (IDAgente," & _
                                " IDRecibo," & _
                                " IDCompanhia," & _
                                " IDApolice," & _
                                " IDRamo," & _
                                " IDTipoRecibo," & _
                                " IDEntidade," & _
                                " dtCriacao," & _
                                " premioSimples," & _
                                " premioComercial," & _
                                " premioTotal," & _
                                " comissaoAngariacao," & _
                                " comissaoCobranca," & _
                                " comissaoCorretagem," & _
                                " dtLimitePagamento," & _
                                " dtInicioPeriodo," & _
                                " dtFimPeriodo," & _
                                " IDColaborador," & _
                                " dtLivre1," & _
                                " dtLivre2," & _
                                " dtLivre3," & _
                                " observacoes," & _
                                " prestacao," & _
                                " directo," & _
                                " codBarras," & _
                                " campo1," & _
                                " campo2," & _
                                " campo3," & _
                                " utilizador," & _
                                " dtAlteracao)" & _
                                " VALUES" & _
                                " (@PIDAgente," & _
                                " @PIDRecibo," & _
                                " @PIDCompanhia," & _
                                " @PIDApolice," & _
                                " @PIDRamo," & _
                                " @PIDTipoRecibo," & _
                                " @PIDEntidade," & _
                                " @PdtCriacao," & _
                                " @PpremioSimples," & _
                                " @PpremioComercial," & _
                                " @PpremioTotal," & _
                                " @PcomissaoAngariacao," & _
                                " @PcomissaoCobranca," & _
                                " @PcomissaoCorretagem," & _
                                " @PdtLimitePagamento," & _
                                " @PdtInicioPeriodo," & _
                                " @PdtFimPeriodo," & _
                                " @PIDColaborador," & _
                                " @PdtLivre1," & _
                                " @PdtLivre2," & _
                                " @PdtLivre3," & _
                                " @Pobservacoes," & _
                                " @Pprestacao," & _
                                " @Pdirecto," & _
                                " @PcodBarras," & _
                                " @Pcampo1," & _
                                " @Pcampo2," & _
                                " @Pcampo3," & _
                                " @Putilizador," & _
                                " @PdtAlteracao)"

    ''' <summary>
    ''' The five key columns appear only in the WHERE clause, so a receipt's key cannot be changed
    ''' through this statement; the arquivado = 0 condition leaves archived receipts untouched, and
    ''' then zero rows are affected.
    ''' </summary>
    Const _stUpdate As String = "UPDATE recibos" & _
                                " SET IDTipoRecibo =@PIDTipoRecibo," & _
                                " IDEntidade =@PIDEntidade," & _
                                " dtCriacao =@PdtCriacao," & _
                                " premioSimples =@PpremioSimples," & _
                                " premioComercial =@PpremioComercial," & _
                                " premioTotal =@PpremioTotal," & _
                                " comissaoAngariacao =@PcomissaoAngariacao," & _
                                " comissaoCobranca =@PcomissaoCobranca," & _
                                " comissaoCorretagem =@PcomissaoCorretagem," & _
                                " dtLimitePagamento =@PdtLimitePagamento," & _
                                " dtInicioPeriodo =@PdtInicioPeriodo," & _
                                " dtFimPeriodo =@PdtFimPeriodo," & _
                                " IDColaborador =@PIDColaborador," & _
                                " dtLivre1 =@PdtLivre1," & _
                                " dtLivre2 =@PdtLivre2," & _
                                " dtLivre3 =@PdtLivre3," & _
                                " observacoes =@Pobservacoes," & _
                                " prestacao =@Pprestacao," & _
                                " directo =@Pdirecto," & _
                                " codBarras =@PcodBarras," & _
                                " campo1 =@Pcampo1," & _
                                " campo2 =@Pcampo2," & _
                                " campo3 =@Pcampo3," & _
                                " utilizador =@Putilizador," & _
                                " dtAlteracao =@PdtAlteracao" & _
                                " WHERE (recibos.IDAgente = @PIDAgente)" & _
                                " AND (recibos.IDRecibo = @PIDRecibo)" & _
                                " AND (recibos.IDCompanhia = @PIDCompanhia)" & _
                                " AND (recibos.IDApolice = @PIDApolice)" & _
                                " AND (recibos.IDRamo = @PIDRamo)" & _
                                " AND (recibos.arquivado = 0)"

    ''' <summary>
    ''' Used both to read the documents of the current receipt and, in gravarDetalhes, as the select
    ''' text from which SqlCommandBuilder derives the insert, update and delete commands.
    ''' </summary>
    Const _stDocumentos As String = "SELECT *" & _
                                    " FROM recibosDocumentos" & _
                                    " WHERE (IDAgente = @PIDAgente)" & _
                                    " AND (IDRecibo = @PIDRecibo)" & _
                                    " AND (IDCompanhia = @PIDCompanhia)" & _
                                    " AND (IDApolice = @PIDApolice)" & _
                                    " AND (IDRamo = @PIDRamo)"

#Region " Propriedades "

    ''' <summary>
    ''' Callers set the ids through these properties before calling mChamarFicha; setting them alone
    ''' does not reload the form.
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

    Public Property pIDRecibo() As String
        Get
            Return _stIDRecibo
        End Get
        Set(ByVal Value As String)
            _stIDRecibo = Value
        End Set
    End Property

#End Region

#Region " Metodos "

    'preenche os combos
    Public Sub configuracoes(ByVal stIDAgenteAux As String)

        'prepara os parametros para combos
        Dim srIDCompanhiaParamAux As Quaritix.QuaritixComboBox._srCamposEstructura
        ' Each structure describes one column of a combo: its SQL column name and whether it is an
        ' integer; every combo gets an id column as pCampo1 and a name column as pCampo2.
        Dim srNomeCompanhiaParamAux As Quaritix.QuaritixComboBox._srCamposEstructura
        Dim srIDRamoParamAux As Quaritix.QuaritixComboBox._srCamposEstructura
        Dim srNomeRamoParamAux As Quaritix.QuaritixComboBox._srCamposEstructura
        Dim srIDTipoReciboParamAux As Quaritix.QuaritixComboBox._srCamposEstructura
        Dim srNomeTipoReciboParamAux As Quaritix.QuaritixComboBox._srCamposEstructura
        Dim srIDColaboradorParamAux As Quaritix.QuaritixComboBox._srCamposEstructura
        Dim srNomeColaboradorParamAux As Quaritix.QuaritixComboBox._srCamposEstructura

        ''''''''''''companhias'''''''''''''''''
        With cbCompanhia
            'campos de ligação à bd
            .pLigacao = pLigacao
            ' The company list is limited to the given agent; Replace doubles any single quote so
            ' the id stays inside the quoted literal of the WHERE text.
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
            .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"

            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            'preparar parametros para combos
            srIDCompanhiaParamAux.blTipoInteiro = False
            srIDCompanhiaParamAux.stCampoSQL = "IDCompanhia"
            .pCampo1 = srIDCompanhiaParamAux

            srNomeCompanhiaParamAux.blTipoInteiro = False
            srNomeCompanhiaParamAux.stCampoSQL = "nomeAbreviado"
            .pCampo2 = srNomeCompanhiaParamAux

            .mPreencheLista(True)
        End With

        '''''''''''''''''''''''ramos''''''''''''''''''''''
        With cbRamo
            'campos de ligação à bd
            .pLigacao = pLigacao
            ' The branch list gets no WHERE here; prepararRamo is later called with the agent and
            ' selected company whenever the form is cleared, loaded or a key field is left.
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDRamo, nome FROM ramos"
            .pWhereSQL = ""

            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            'preparar parametros para combos
            srIDRamoParamAux.blTipoInteiro = False
            srIDRamoParamAux.stCampoSQL = "IDRamo"
            .pCampo1 = srIDRamoParamAux

            srNomeRamoParamAux.blTipoInteiro = False
            srNomeRamoParamAux.stCampoSQL = "nome"
            .pCampo2 = srNomeRamoParamAux

            .mPreencheLista(True)
        End With

        '''''''''''''''''''''''tipos de recibos''''''''''''''''
        With cbTipoRecibo
            'campos de ligação à bd
            .pLigacao = New seguros.BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString

            ' Receipt type and collaborator may stay empty; formValido checks them with dataCombo
            ' instead of mValido.
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDTipoRecibo, nome FROM recibosTipos"

            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            'preparar parametros para combos
            srIDTipoReciboParamAux.blTipoInteiro = False
            srIDTipoReciboParamAux.stCampoSQL = "IDTipoRecibo"
            .pCampo1 = srIDTipoReciboParamAux

            srNomeTipoReciboParamAux.blTipoInteiro = False
            srNomeTipoReciboParamAux.stCampoSQL = "nome"
            .pCampo2 = srNomeTipoReciboParamAux

            ' Only the name column is shown, while mValor1Seleccionado still yields the id that
            ' prepararGravacao stores.
            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With

        ''''''''''''' colaboradores '''''''''''''''''
        With cbColaborador
            'campos de ligação à bd
            .pLigacao = New seguros.BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString

            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDColaborador, nome FROM colaboradores"


            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            'preparar parametros para combos
            srIDColaboradorParamAux.blTipoInteiro = False
            srIDColaboradorParamAux.stCampoSQL = "IDColaborador"
            .pCampo1 = srIDColaboradorParamAux

            srNomeColaboradorParamAux.blTipoInteiro = False
            srNomeColaboradorParamAux.stCampoSQL = "nome"
            .pCampo2 = srNomeColaboradorParamAux

            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With

    End Sub

    ''' <summary>
    ''' Validates the typed policy against the selected company and branch and shows its
    ''' policyholder; returns False when analisaApolice rejects it.
    ''' </summary>
    Private Function leApolice() As Boolean

        'le apolice para preencher tomador
        Dim stNomeAux As String
        Dim stIDEntidadeAux As String
        Dim blRetornoAux As Boolean

        ' stIDEntidadeAux and stNomeAux start empty and are then used for the policyholder label,
        ' so they carry whatever analisaApolice leaves in them.
        blRetornoAux = analisaApolice(_stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo.mValor1SeleccionadoStr(True), txIDApolice.Text, stIDEntidadeAux, stNomeAux, pLigacao, pModo)
        If blRetornoAux = False Then
            ' Clearing the policy id makes the "_stIDApolice IsNot Nothing" test in formValido
            ' fail, so an unrecognised policy blocks saving.
            _stIDApolice = Nothing
        End If

        ' Runs on success or failure, so the label always reflects the last policy checked.
        preencherTomador(stIDEntidadeAux, stNomeAux)

        leApolice = blRetornoAux

    End Function

    ''' <summary>
    ''' The entity id goes in the label's Tag because prepararGravacao reads lbTomador.Tag as the
    ''' value of PIDEntidade.
    ''' </summary>
    Private Sub preencherTomador(ByVal stIDEntidadeAux As Object, ByVal stNomeAux As String)
        'preenche dados da apolice
        lbTomador.Tag = stIDEntidadeAux
        lbTomador.Text = stNomeAux
    End Sub

    ''' <summary>
    ''' Resets the form to add mode; pModo is set first so that saving afterwards issues _stInsert.
    ''' </summary>
    Private Sub limparFormulario()
        'coloca controlos vazios
        pModo = ModoEdicao.Adicionar

        _stIDCompanhia = Nothing
        _stIDRamo = Nothing
        _stIDApolice = Nothing
        ' Called without a reader, so controls are filled from no record.
        preencherControlos(Controls)
        ' Hiding this label raises lbArquivado_VisibleChanged, which re-enables Confirmar when the
        ' user's permission allows it.
        lbArquivado.Visible = False

        actualizaUltimaAccao(Nothing, pUltimoUtilizador, pDtUltimaAlteracao)

        prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)

        preencherTomador(Nothing, "")

        ' True asks for the schema only, giving an empty documents grid whose columns still get
        ' default ids.
        lerDetalhes(True, Detalhes.documentos)

        ' After the first clear, a later miss in preencherFormulario keeps the typed ids instead
        ' of wiping them.
        pPrimeiraChamada = False
    End Sub


    ''' <summary>
    ''' Nothing means start a new receipt; a reader with no row means the typed key does not exist
    ''' yet; a reader with a row loads that receipt in update mode. Always returns True.
    ''' </summary>
    Private Function preencherFormulario(ByVal drAux As SqlClient.SqlDataReader) As Boolean

        Dim blRetornoAux As Boolean = True
        'mostra dados relativos à rubrica
        If drAux Is Nothing Then
            'apareceu um novo registo
            limparFormulario()
        Else

            ' Read returning False means _stSelect matched no receipt for the current five ids.
            If drAux.Read = False Then
                'se estiver a adicionar e se tiver encontrado o ultimo registo
                'apaga os campos
                If pPrimeiraChamada = True Then
                    ' On the first call there is nothing typed worth keeping, so the form is
                    ' simply cleared.
                    drAux.Close()
                    limparFormulario()

                    'não é a primeira chamada
                Else
                    'guarda os id
                    Dim stIDCompanhiaAux As String = _stIDCompanhia
                    ' The ids and the displayed names are saved because limparFormulario clears
                    ' both; for example, typing a new receipt "R2" on company "C1" keeps C1, its
                    ' branch and policy and R2, so the user can create that receipt right away.
                    Dim stComapanhiaNomeAux As String = cbCompanhia.mValor2SeleccionadoStr(True)
                    Dim stIDRamoAux As String = _stIDRamo
                    Dim stRamoNomeAux As String = cbRamo.mValor2SeleccionadoStr(True)
                    Dim stIDApoliceAux As String = _stIDApolice
                    Dim stIDEntidadeAux As String = lbTomador.Tag
                    Dim stNomeTomadorAux As String = lbTomador.Text
                    Dim stIDReciboAux As String = _stIDRecibo

                    ' The reader is closed before the combos reload their lists, which may query
                    ' the database again.
                    drAux.Close()
                    limparFormulario()
                    'recupera os id
                    _stIDCompanhia = stIDCompanhiaAux
                    _stIDRamo = stIDRamoAux
                    _stIDApolice = stIDApoliceAux
                    _stIDRecibo = stIDReciboAux

                    'Carregar cb companhias para poder carregar o nome

                    With cbCompanhia
                        ' Seeding the initial values lets the reloaded combo select the saved
                        ' company even if its name would not otherwise be found in the list.
                        .pValorInicialCampo1 = _stIDCompanhia
                        .pValorInicialCampo2 = stComapanhiaNomeAux
                        .mPreencheLista(True)
                    End With

                    'Carregar cb ramos para poder carregar o nome

                    With cbRamo
                        .pValorInicialCampo1 = _stIDRamo
                        .pValorInicialCampo2 = stRamoNomeAux
                        .mPreencheLista(True)
                    End With

                    txIDApolice.Text = stIDApoliceAux
                    txIDRecibo.Text = stIDReciboAux

                    ' False, unlike the True used after a clear, is passed here and after a
                    ' successful load; the mode stays Adicionar from limparFormulario, so saving
                    ' inserts the new key.
                    prepararRamo(False, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)

                    preencherTomador(stIDEntidadeAux, stNomeTomadorAux)
                End If

            Else
                ' The reader is positioned on the single matching row; controls are filled from
                ' it, then the archived flag and policyholder are read from the same row.
                preencherControlos(Me.Controls, drAux)

                actualizaUltimaAccao(drAux, pUltimoUtilizador, pDtUltimaAlteracao)
                ' An archived receipt shows the label, which through lbArquivado_VisibleChanged
                ' disables Confirmar; _stUpdate would also not change it.
                lbArquivado.Visible = drAux.GetBoolean(drAux.GetOrdinal("arquivado"))

                prepararRamo(False, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)

                ' IDEntidade and entidadeNome come from the LEFT JOIN on entidades, so both may be
                ' empty for a receipt without an entity.
                preencherTomador(drAux.Item("IDEntidade").ToString, drAux.Item("entidadeNome").ToString)

                ' From here saving uses _stUpdate on the same key.
                pModo = ModoEdicao.Actualizar
                pPrimeiraChamada = False
            End If
        End If
        preencherFormulario = blRetornoAux
    End Function

    ''' <summary>
    ''' Loads one detail table (only documents here) into _dsDetalhes and sets default key values
    ''' for rows the user adds; returns False when consultarDetalhes fails or for any other detail
    ''' kind.
    ''' </summary>
    Private Function lerDetalhes(ByVal blSoEsquemaAux As Boolean, ByVal dtDetalheAux As Detalhes) As Boolean
        ' Le dados para os detalhes

        Dim gdGrelha As System.Windows.Forms.DataGrid
        Dim scSelectAux As SqlClient.SqlCommand
        Dim stTabelaAux As String
        Dim stSelectAux As String

        Select Case dtDetalheAux
            Case Detalhes.documentos
                stTabelaAux = "documentos"
                stSelectAux = _stDocumentos
                gdGrelha = gdDocumentos.dgGrelha

                ' The command gets all five key parameters, so only documents of the current
                ' receipt are read.
                scSelectAux = New SqlClient.SqlCommand(stSelectAux, pLigacao.conexao)
                configuraParametroID(scSelectAux)

                'preencher tabela guiao
                If consultarDetalhes(blSoEsquemaAux, stTabelaAux, scSelectAux, _daDetalhes, _dsDetalhes, pLigacao, gdGrelha, gdDocumentos, dtDetalheAux) = True Then

                    'preenche campos iguais em todas as linhas do detalhe
                    _dsDetalhes.Tables(stTabelaAux).Columns("IDAgente").DefaultValue = _stIDAgente

                    ' Example: with no receipt id the new rows get 0 for company, branch, policy
                    ' and receipt; gravarDetalhes overwrites these with the real ids before
                    ' writing.
                    If _stIDRecibo Is Nothing Then 'se for novo registo os ids são sempre novos
                        _dsDetalhes.Tables(stTabelaAux).Columns("IDCompanhia").DefaultValue = 0
                        _dsDetalhes.Tables(stTabelaAux).Columns("IDRamo").DefaultValue = 0
                        _dsDetalhes.Tables(stTabelaAux).Columns("IDApolice").DefaultValue = 0
                        _dsDetalhes.Tables(stTabelaAux).Columns("IDRecibo").DefaultValue = 0
                    Else ' se for adicao usa o valor do id
                        _dsDetalhes.Tables(stTabelaAux).Columns("IDCompanhia").DefaultValue = _stIDCompanhia
                        _dsDetalhes.Tables(stTabelaAux).Columns("IDRamo").DefaultValue = _stIDRamo
                        _dsDetalhes.Tables(stTabelaAux).Columns("IDApolice").DefaultValue = _stIDApolice
                        _dsDetalhes.Tables(stTabelaAux).Columns("IDRecibo").DefaultValue = _stIDRecibo
                    End If

                    lerDetalhes = True
                Else
                    Exit Function
                End If

        End Select

    End Function

    ''' <summary>
    ''' Loads the receipt named by the current ids; returns True for a blank form, False when the
    ''' connection does not open or the query fails, otherwise the result of lerDetalhes.
    ''' </summary>
    Public Function mChamarFicha() As Boolean
        ' le dados para o form

        'se não houver id preenche o form com valores em branco
        If _stIDRecibo Is Nothing _
        Or _stIDRamo Is Nothing _
        Or _stIDCompanhia Is Nothing _
        Or _stIDApolice Is Nothing Then

            preencherFormulario(Nothing)
            Return True
        End If

        Dim scSelectAux As New SqlClient.SqlCommand(_stSelect, pLigacao.conexao)
        configuraParametroID(scSelectAux)

        ' When the connection does not open, the function ends without a Return and yields False.
        If pLigacao.abrir Then
            Dim drDados As SqlClient.SqlDataReader
            Dim coConsulta As New seguros.BD.Consultar
            'preencher form
            If coConsulta.executarReader(drDados, scSelectAux) = False Then
                pLigacao.fechar()
                coConsulta.mostraErro(True)
                Exit Function
            End If

            ' The result of preencherFormulario is ignored since it is always True.
            preencherFormulario(drDados)
            ' The connection is closed before lerDetalhes, which runs consultarDetalhes on
            ' pLigacao after the receipt row has been read.
            pLigacao.fechar()
            coConsulta.mostraErro(True)

            'obtem detalhes
            Return lerDetalhes(False, Detalhes.documentos)

        End If

    End Function

    ''' <summary>
    ''' Checks all fields before a save and shows one message listing the mandatory keys plus the
    ''' messages the helpers leave in stMsgErroAux.
    ''' </summary>
    Private Function formValido() As Boolean

        Dim blFormValidoAux As Boolean
        Dim stMsgErroAux As String = ""

        ' Ending the grid edit first commits a cell still being typed, so its row errors count in
        ' the HasErrors check below.
        gdDocumentos.mEndEdit()

        ' Plain And, not AndAlso, evaluates every check even after one fails, so each helper gets
        ' to add its own text to stMsgErroAux and the user sees all problems at once.
        blFormValidoAux = (txIDRecibo.Text.Trim <> "") _
                          And cbCompanhia.mValido _
                          And cbRamo.mValido _
                          And (_stIDApolice IsNot Nothing) _
                          And dataCombo(cbTipoRecibo, "T.Recibo", stMsgErroAux) _
                          And dataCombo(cbColaborador, "Colaborador", stMsgErroAux) _
                          And numeroValido(txPremioSimples.Text, "Prémio simples", stMsgErroAux, True) _
                          And numeroValido(txPremioComercial.Text, "Prémio comercial", stMsgErroAux, True) _
                          And numeroValido(txPremioTotal.Text, "Prémio total", stMsgErroAux, True) _
                          And numeroValido(txComissaoAngariacao.Text, "Comissão angariação", stMsgErroAux, True) _
                          And numeroValido(txComissaoCobranca.Text, "Comissão cobrança", stMsgErroAux, True) _
                          And numeroValido(txComissaoCorretagem.Text, "Comissão corretagem", stMsgErroAux, True) _
                          And dataValida(txDtInicioPeriodo.Text, "Dt.Inicio", stMsgErroAux) _
                          And dataValida(txDtFimPeriodo.Text, "Dt.Fim", stMsgErroAux) _
                          And dataValida(txDtLimitePagamento.Text, "Dt.Limite pag.", stMsgErroAux) _
                          And dataValida(txDtLivre1.Text, "Dt.Livre 1", stMsgErroAux) _
                          And dataValida(txDtLivre2.Text, "Dt.Livre 2", stMsgErroAux) _
                          And dataValida(txDtLivre3.Text, "Dt.Livre 3", stMsgErroAux) _
                          And tabelaValida(Not _dsDetalhes.Tables(0).HasErrors, "Documentos", stMsgErroAux)

        mostrarErroValidacao(blFormValidoAux, "- Tem de preencher um recibo" & _
                                              vbCrLf & "- Tem de preencher uma companhia" & _
                                              vbCrLf & "- Tem de preencher um ramo" & _
                                              vbCrLf & "- Tem de preencher um apólice" & _
                                              vbCrLf & stMsgErroAux)

        formValido = blFormValidoAux
    End Function

    ''' <summary>
    ''' Adds the five key parameters shared by the select, insert, update and documents statements;
    ''' each is NVarChar and takes the field value as it stands, including Nothing.
    ''' </summary>
    Private Sub configuraParametroID(ByRef scSelectAux As SqlClient.SqlCommand)
        'adiciona os parametros para o comando sql
        scSelectAux.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
        scSelectAux.Parameters.Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
        scSelectAux.Parameters.Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
        scSelectAux.Parameters.Add(criarParametro("PIDApolice", SqlDbType.NVarChar, _stIDApolice))
        scSelectAux.Parameters.Add(criarParametro("PIDRecibo", SqlDbType.NVarChar, _stIDRecibo))
    End Sub

    ''' <summary>
    ''' Turns the form into the receipt insert or update command; scComando must be new, since
    ''' parameters are only added and a second call would add duplicates.
    ''' </summary>
    Private Function prepararGravacao(ByRef scComando As SqlClient.SqlCommand) As Boolean

        Dim stQueryAux As String

        If pModo = ModoEdicao.Adicionar Then
            stQueryAux = _stInsert
        Else
            stQueryAux = _stUpdate
        End If

        ' The key parameters are added before the data parameters; together they cover every
        ' placeholder of both _stInsert and _stUpdate.
        configuraParametroID(scComando)
        scComando.CommandText = stQueryAux

        With scComando.Parameters
            .Add(criarParametro("PIDTipoRecibo", SqlDbType.NVarChar, cbTipoRecibo.mValor1Seleccionado))
            .Add(criarParametro("PdtCriacao", SqlDbType.DateTime, dataSemHoras(dpDtCriacao.Value)))
            ' The entity id comes from the policyholder label's Tag, set by preencherTomador.
            .Add(criarParametro("PIDEntidade", SqlDbType.NVarChar, lbTomador.Tag))
            .Add(criarParametro("PIDColaborador", SqlDbType.NVarChar, cbColaborador.mValor1Seleccionado))
            ' Amounts and dates are passed as trimmed text with Float and DateTime types;
            ' formValido has already run numeroValido and dataValida on each of them.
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
            ' A checked box gives 1 and an unchecked one 0 for the bit column.
            .Add(criarParametro("Pprestacao", SqlDbType.Bit, IIf(chPrestacao.Checked, 1, 0)))
            .Add(criarParametro("Pobservacoes", SqlDbType.NVarChar, txObservacoes.Text.Trim))
            .Add(criarParametro("Pdirecto", SqlDbType.Bit, IIf(chDirecto.Checked, 1, 0)))
            ' The barcode is the only text field sent without Trim.
            .Add(criarParametro("PcodBarras", SqlDbType.NVarChar, txCodBarras.Text))
            .Add(criarParametro("Pcampo1", SqlDbType.NVarChar, txCampo1.Text.Trim))
            .Add(criarParametro("Pcampo2", SqlDbType.NVarChar, txCampo2.Text.Trim))
            .Add(criarParametro("Pcampo3", SqlDbType.NVarChar, txCampo3.Text.Trim))
            .Add(criarParametro("Putilizador", SqlDbType.NVarChar, _pmPermissoes.pColaboradorNome20))
            ' The change time is the client clock at the moment the command is prepared.
            .Add(criarParametro("PdtAlteracao", SqlDbType.DateTime, Date.Now))
        End With

        prepararGravacao = True

    End Function

    ''' <summary>
    ''' Writes the pending document changes through the shared adapter within the transaction gravar
    ''' opened; returns True when nothing changed, otherwise the result of updateDA, copying any
    ''' error details to the form.
    ''' </summary>
    Private Function gravarDetalhes(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, _
                                    ByVal stIDRamoAux As String, ByVal stIDApoliceAux As String, ByVal stIDReciboAux As String, ByVal dtDetalheAux As Detalhes) As Boolean
        ' detalhes

        Dim daAdapterAux As SqlClient.SqlDataAdapter
        Dim scSelectAux As String
        Dim stTabelaAux As String
        Dim ctUpdateAux As SqlClient.SqlCommandBuilder
        Dim coConsultaAux As seguros.BD.Consultar
        Dim myDeletedChanges As DataSet
        Dim blRetornoAux As Boolean


        'os valores dos ids são colocados antes de serem aceites!!!!
        'não é preciso propagar para os detalhes se nao aceitar aqui 
        'não vai parar ao lado do cliente

        Select Case dtDetalheAux
            Case Detalhes.documentos
                stTabelaAux = "documentos"
                scSelectAux = _stDocumentos
                daAdapterAux = _daDetalhes

                'garantir que os ids estão correctos correctos
                Dim drRow As DataRow
                ' Every live row is forced onto the receipt's key, replacing the 0 defaults of
                ' rows added before the key existed; deleted rows are skipped because ADO.NET does
                ' not allow reading their current values.
                For Each drRow In _dsDetalhes.Tables(stTabelaAux).Rows
                    If drRow.RowState <> DataRowState.Deleted Then
                        ' Comparing as text assigns only when the value differs, so rows already
                        ' on the right key are not rewritten.
                        If drRow("IDAgente").ToString <> stIDAgenteAux Then
                            drRow("IDAgente") = stIDAgenteAux
                        End If

                        If drRow("IDCompanhia").ToString <> stIDCompanhiaAux Then
                            drRow("IDCompanhia") = stIDCompanhiaAux
                        End If

                        If drRow("IDRamo").ToString <> stIDRamoAux Then
                            drRow("IDRamo") = stIDRamoAux
                        End If

                        If drRow("IDApolice").ToString <> stIDApoliceAux Then
                            drRow("IDApolice") = stIDApoliceAux
                        End If

                        If drRow("IDRecibo").ToString <> stIDReciboAux Then
                            drRow("IDRecibo") = stIDReciboAux
                        End If


                    End If
                Next

                ' GetChanges returns Nothing when the dataset has no added, modified or deleted
                ' rows, and then there is nothing to send.
                myDeletedChanges = _dsDetalhes.GetChanges()
                If myDeletedChanges Is Nothing Then
                    Return True
                End If

                'preenchimento das tabelas
                daAdapterAux.SelectCommand.CommandText = scSelectAux
                ' SqlCommandBuilder derives the write commands from the adapter's select text set
                ' on the line above.
                ctUpdateAux = New SqlClient.SqlCommandBuilder(daAdapterAux)

                coConsultaAux = New seguros.BD.Consultar

                blRetornoAux = coConsultaAux.updateDA(daAdapterAux, myDeletedChanges, _dsDetalhes, stTabelaAux)
                'se tiver erros depois de gravar transfere-os para aqui
                If coConsultaAux.pSemErros = False Then
                    ' Error details are copied so the form's mMostraErro, called in gravar after
                    ' the transaction ends, can report them.
                    pUltimoErroTipo = coConsultaAux.pUltimoErroTipo
                    pUltimoErro = coConsultaAux.pUltimoErro
                    pUltimaExcepcao = coConsultaAux.pUltimaExcepcao
                End If

        End Select

        gravarDetalhes = blRetornoAux

    End Function

    ''' <summary>
    ''' Saves the receipt and its documents in one transaction; returns False when the policy check,
    ''' validation, licence, connection or any write fails.
    ''' </summary>
    Private Function gravar() As Boolean
        ' grava
        Dim coBDAux As BD.Consultar
        Dim blRetornoAux As Boolean

        ' leApolice runs first so the policyholder and _stIDApolice reflect the typed policy
        ' before validation.
        If leApolice() Then

            ' The ids are captured before validation and writing, and these copies are what
            ' gravarDetalhes puts on every document row.
            Dim stIDAgenteAux As String = _stIDAgente
            Dim stIDCompanhiaAux As String = _stIDCompanhia
            Dim stIDRamoAux As String = _stIDRamo
            Dim stIDApoliceAux As String = _stIDApolice
            Dim stIDReciboAux As String = _stIDRecibo

            If formValido() Then

                ' The licence check uses the current mode, so adding and updating can be allowed
                ' separately.
                If _lcLicenca.mPodeGravar("recibos", pModo) = False Then
                    Return False
                End If

                Dim scCommandAux As New SqlClient.SqlCommand("", pLigacao.conexao)

                'cria o comando sql
                prepararGravacao(scCommandAux)

                ' se conseguiu abrir a BD
                If pLigacao.abrir Then
                    'inicia uma transacção
                    Dim trTransaction As SqlClient.SqlTransaction

                    ' The receipt command and the documents adapter share this transaction, so a
                    ' failure in either rolls back both.
                    trTransaction = pLigacao.conexao.BeginTransaction
                    scCommandAux.Transaction = trTransaction
                    _daDetalhes.SelectCommand.Transaction = trTransaction

                    'executa o comando
                    coBDAux = New BD.Consultar
                    coBDAux.pMostraRegistosAfectos = True
                    ' The receipt command runs when pIncrementaID is False, or when it is True and
                    ' the mode is not Adicionar.
                    If pIncrementaID = False Then
                        blRetornoAux = coBDAux.executarReader(scCommandAux)
                    ElseIf pModo <> ModoEdicao.Adicionar Then
                        blRetornoAux = coBDAux.executarReader(scCommandAux)
                    End If

                    ' On a failed receipt write the documents are not attempted; the transaction
                    ' is rolled back and the connection closed before the error is shown.
                    If coBDAux.pSemErros = False Then
                        trTransaction.Rollback()
                        pLigacao.fechar()
                        coBDAux.mostraErro(True)
                        Return blRetornoAux
                    End If


                    'tabela de documentos associados
                    blRetornoAux = gravarDetalhes(stIDAgenteAux, stIDCompanhiaAux, stIDRamoAux, stIDApoliceAux, stIDReciboAux, Detalhes.documentos)


                    ' Commit happens only when the documents also saved; otherwise the receipt
                    ' write is undone too.
                    If blRetornoAux = True Then
                        trTransaction.Commit()

                        ' The saved action is recorded with the current key and the mode used, and
                        ' the mode then becomes Actualizar so a further save updates the same
                        ' receipt.
                        Dim ids_premios As New ArmazemIDs.IDsPremios(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDRecibo, False)
                        registarAccoes(pLigacao, pModo, pJanela, ids_premios.pIDs)

                        pModo = ModoEdicao.Actualizar
                    Else
                        trTransaction.Rollback()
                    End If

                    pLigacao.fechar()
                    mMostraErro(True)

                End If

            End If
        End If

        gravar = blRetornoAux

    End Function

#End Region

#Region " Handles "

    Private Sub Fechar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btFechar.Click
        Close()
    End Sub

    Private Sub btNovo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btNovo.Click
        preencherFormulario(Nothing)
    End Sub

    Private Sub btActualizar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btActualizar.Click
        mChamarFicha()
    End Sub

    Private Sub btConfirmar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btConfirmar.Click
        ' After a successful save the form is cleared for the next receipt; on failure the entered
        ' data stays for correction.
        If gravar() Then
            btNovo_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Runs when the user leaves any key field; once all four keys are filled and changed, it
    ''' stores them and loads the matching receipt or prepares a new one.
    ''' </summary>
    Private Sub txIDs_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txIDRecibo.Leave, txIDApolice.Leave, cbCompanhia.Leave, cbRamo.Leave

        Dim naoVazio As Boolean

        Dim stReciboVerificadoAux As String = txIDRecibo.Text.Trim
        Dim stRamoVerificadoAux As String = cbRamo.mValor1SeleccionadoStr(True)
        Dim stCompanhiaVerificadoAux As String = cbCompanhia.mValor1SeleccionadoStr(True)
        Dim stApoliceVerificadoAux As String = txIDApolice.Text.Trim

        'actualizar ramo da apólice
        prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)

        naoVazio = True
        ' Only leaving the policy box revalidates the policy; a rejected policy stops the lookup
        ' below.
        If sender Is txIDApolice Then
            naoVazio = leApolice()
        End If


        ' VB compares Nothing with "" as equal, so each "= Nothing" test here is the same as the
        ' empty-string test before it; any empty key stops the handler.
        If stReciboVerificadoAux = "" Or stReciboVerificadoAux Is Nothing Or _
           stCompanhiaVerificadoAux = "" Or stCompanhiaVerificadoAux = Nothing Or _
           stRamoVerificadoAux = "" Or stRamoVerificadoAux = Nothing Or _
           stApoliceVerificadoAux = "" Or stApoliceVerificadoAux Is Nothing Or Not naoVazio Then
            Exit Sub
        End If

        'Verificar se os id's foram alterados
        If _stIDRecibo <> stReciboVerificadoAux Or _
           _stIDCompanhia <> stCompanhiaVerificadoAux Or _
           _stIDRamo <> stRamoVerificadoAux Or _
           _stIDApolice <> stApoliceVerificadoAux Then

            'Guardar valores verificados em globais
            _stIDRecibo = stReciboVerificadoAux
            _stIDRamo = cbRamo.mValor1SeleccionadoStr(True)
            _stIDCompanhia = cbCompanhia.mValor1SeleccionadoStr(True)
            _stIDApolice = stApoliceVerificadoAux

            'Verificar se o recibo com o ID introduzido já existe (caso exista carrega-o)
            mChamarFicha()

        End If

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)
    End Sub

    Private Sub lbArquivado_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbArquivado.VisibleChanged
        ' Confirmar is enabled only when the receipt is not archived and the user has the premiosC
        ' permission.
        btConfirmar.Enabled = Not lbArquivado.Visible And _pmPermissoes.mPermissao(PermissoesTipos.premiosC)
    End Sub

    Private Sub txComissaoTotal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
     txComissaoAngariacao.TextChanged, txComissaoCobranca.TextChanged, txComissaoCorretagem.TextChanged

        ' Recomputes the total on every change in any of the three commission boxes.
        lbTotalComissoes.Text = somarValores(txComissaoAngariacao.Text, txComissaoCobranca.Text, txComissaoCorretagem.Text)
    End Sub

    Private Sub btDevolver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDevolver.Click

        ' Opens the devolution form for the current receipt key, passing the displayed company and
        ' branch names.
        Dim ids As New ArmazemIDs.IDsDevolucoes(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDRecibo)
        ArmazemIDs.IDsDevolucoes.mFicha(ids, _fmPrincipal, JanelasTipos.DevolucoesPremios, False, cbCompanhia.mValor2SeleccionadoStr(True), cbRamo.mValor2SeleccionadoStr(True))

    End Sub

    Private Sub btCobranca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCobrar.Click

        ' Opens the collection form for the current receipt key, with 0L as the extra last value
        ' of the collection ids.
        Dim ids As New ArmazemIDs.IDsCobrancasRecibos(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDRecibo, 0L)
        ArmazemIDs.IDsCobrancasRecibos.mFicha(ids, _fmPrincipal, JanelasTipos.CobrancaPremios, False, cbCompanhia.mValor2SeleccionadoStr(True), cbRamo.mValor2SeleccionadoStr(True))

    End Sub

    Private Sub txCodBarras_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txCodBarras.Enter
        ' Shows a hint when the barcode box gets focus, as it is filled from a barcode reader.
        seguros.Apoio.Dicas.mTexto("Utilize o seu leitor de códigos de barras com o recibo respectivo.")
    End Sub

    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        Funcoes.abrirAjuda(Me, "fichas")
    End Sub

#End Region

End Class
End Namespace
