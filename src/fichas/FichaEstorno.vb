Namespace fichas
''' <summary>
''' Edit form for a single estorno record. The record is identified by five keys: agent, company,
''' branch, policy and estorno number. mChamarFicha loads the record and its documents grid. gravar
''' writes the record and any changed document rows in one transaction. txIDs_Leave reloads the form
''' whenever the user types a different key.
''' </summary>
Public Class FichaEstorno
    Inherits seguros.Quaritix.QuaritixForm

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
    ''' <summary>
    ''' Configures the five lookup combos. It must run after pLigacao has been set, because it
    ''' reuses that connection and copies its connection string. Each combo keeps the ID in field 1
    ''' and the display text in field 2. mPreencheLista loads each list straight away.
    ''' </summary>
    Public Sub configuracoes(ByVal stIDAgenteAux As String)
        '-> CBCOMPANHIA
        With cbCompanhia
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
            ' Single quotes in the agent ID are doubled so the literal stays intact. For example,
            ' ab'c becomes IDAgente='ab''c'.
            .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampoEstructura1 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoEstructura1.blTipoInteiro = False
            srCampoEstructura1.stCampoSQL = "IDCompanhia"
            .pCampo1 = srCampoEstructura1
            Dim srCampoEstructura2 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoEstructura2.blTipoInteiro = False
            srCampoEstructura2.stCampoSQL = "nomeAbreviado"
            .pCampo2 = srCampoEstructura2

            .mPreencheLista()
        End With

        '-> CBRAMO
        With cbRamo
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDRamo, nome FROM ramos"
            ' The branch list gets no filter here, so every branch row is listed until
            ' prepararRamo runs later.
            .pWhereSQL = ""
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampoEstructura1 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoEstructura1.blTipoInteiro = False
            srCampoEstructura1.stCampoSQL = "IDRamo"
            .pCampo1 = srCampoEstructura1
            Dim srCampoEstructura2 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoEstructura2.blTipoInteiro = False
            srCampoEstructura2.stCampoSQL = "nome"
            .pCampo2 = srCampoEstructura2

            .mPreencheLista()
        End With

        '-> CBTIPOESTORNO
        With cbTipoEstorno
            ' The three optional combos each get their own BD.Ligacao built from the same
            ' connection string. cbCompanhia and cbRamo share the form's pLigacao object.
            .pLigacao = New BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            ' Leaving this combo empty is allowed. Its content is still checked by dataCombo in
            ' formValido before saving.
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDTipoEstorno, nome FROM estornosTipos"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampoEstructura1 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoEstructura1.blTipoInteiro = False
            srCampoEstructura1.stCampoSQL = "IDTipoEstorno"
            .pCampo1 = srCampoEstructura1
            Dim srCampoEstructura2 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoEstructura2.blTipoInteiro = False
            srCampoEstructura2.stCampoSQL = "nome"
            .pCampo2 = srCampoEstructura2
            ' Only the name column is shown. The ID stays available as value 1 for
            ' prepararGravacao.
            .pMostraSoCampo2 = True

            .mPreencheLista()
        End With

        '-> CBCOLABORADOR
        With cbColaborador
            .pLigacao = New BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDColaborador, nome FROM colaboradores"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampoEstructura1 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoEstructura1.blTipoInteiro = False
            srCampoEstructura1.stCampoSQL = "IDColaborador"
            .pCampo1 = srCampoEstructura1
            Dim srCampoEstructura2 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoEstructura2.blTipoInteiro = False
            srCampoEstructura2.stCampoSQL = "nome"
            .pCampo2 = srCampoEstructura2
            .pMostraSoCampo2 = True

            .mPreencheLista()
        End With

        '-> CBMOTIVOESTORNO
        With cbMotivoEstorno
            .pLigacao = New BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDMotivoEstorno, nome FROM motivosEstornos"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampoEstructura1 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoEstructura1.blTipoInteiro = False
            srCampoEstructura1.stCampoSQL = "IDMotivoEstorno"
            .pCampo1 = srCampoEstructura1
            Dim srCampoEstructura2 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampoEstructura2.blTipoInteiro = False
            srCampoEstructura2.stCampoSQL = "nome"
            .pCampo2 = srCampoEstructura2
            .pMostraSoCampo2 = True

            .mPreencheLista()
        End With
    End Sub
    ''' <summary>
    ''' Checks the typed policy against the selected company and branch through analisaApolice. The
    ''' policyholder ID and name variables handed to that call are then shown in lbTomador. The
    ''' Boolean result tells gravar whether it may carry on.
    ''' </summary>
    Private Function leApolice() As Boolean
        Dim blDevolve As Boolean
        Dim stNomeEntidadeAux, stIDEntidadeAux As String

        blDevolve = analisaApolice(_stIDAgente, cbCompanhia.mValor1SeleccionadoStr, cbRamo.mValor1SeleccionadoStr, txIDApolice.Text, stIDEntidadeAux, stNomeEntidadeAux, pLigacao, pModo)

        If Not blDevolve Then
            ' A rejected policy clears the stored policy ID. formValido requires _stIDApolice to
            ' be set, so a save is then refused.
            _stIDApolice = Nothing
        End If

        ' Runs whether or not the policy was accepted, so the policyholder label always matches
        ' the last lookup.
        preencherTomador(stIDEntidadeAux, stNomeEntidadeAux)

        Return blDevolve
    End Function
    ''' <summary>
    ''' The ID goes in Tag and the name in Text. prepararGravacao sends Tag as PIDEntidade. The
    ''' not-found path in preencherFormulario saves and restores both values.
    ''' </summary>
    Private Sub preencherTomador(ByVal stIDEntidadeAux As String, ByVal stNomeAux As String)
        lbTomador.Tag = stIDEntidadeAux
        lbTomador.Text = stNomeAux
    End Sub
#End Region

#Region " Variaveis "

    ''' <summary>
    ''' These five keys identify the current record. They are set through the properties before
    ''' mChamarFicha, or by txIDs_Leave when the user types new values. They feed every query
    ''' through configuraParametroID.
    ''' </summary>
    Private _stIDAgente, _stIDCompanhia, _stIDRamo, _stIDApolice, _stIDEstorno As String
    ''' <summary>
    ''' _dsDetalhes holds the "documentos" table that backs the grid. _daDetalhes is the one adapter
    ''' shared by lerDetalhes and gravarDetalhes. gravar enlists its SelectCommand in the save
    ''' transaction.
    ''' </summary>
    Private _dsDetalhes As New DataSet
    Private _daDetalhes As New SqlClient.SqlDataAdapter

#End Region

#Region " Strings SQL "

    ''' <summary>
    ''' Companies and branches use inner joins, so a row whose company or branch does not match its
    ''' agent is not returned; preencherFormulario then treats the record as missing. Entity,
    ''' reason, type and collaborator use left joins, so an empty optional link still returns the
    ''' row. preencherFormulario reads entidadeNome by that alias.
    ''' </summary>
    Private Const _stSelect As String = "SELECT estornos.*, entidades.nome AS entidadeNome, estornosTipos.nome AS tipoEstornoNome, " & _
    "motivosEstornos.nome AS motivoEstornoNome, colaboradores.nome AS colaboradorNome, " & _
    "companhias.nomeAbreviado AS companhiaNome, ramos.nome AS ramoNome " & _
    "FROM estornos INNER JOIN " & _
    "companhias ON estornos.IDCompanhia = companhias.IDCompanhia AND " & _
    "estornos.IDAgente = companhias.IDAgente INNER JOIN " & _
    "ramos ON estornos.IDAgente = ramos.IDAgente AND " & _
    "estornos.IDRamo = ramos.IDRamo AND " & _
    "estornos.IDCompanhia = ramos.IDCompanhia AND " & _
    "companhias.IDCompanhia = ramos.IDCompanhia AND " & _
    "companhias.IDAgente = ramos.IDAgente LEFT OUTER JOIN " & _
    "colaboradores ON estornos.IDColaborador = colaboradores.IDColaborador LEFT OUTER JOIN " & _
    "entidades ON estornos.IDAgente = entidades.IDAgente AND " & _
    "estornos.IDEntidade = entidades.IDEntidade LEFT OUTER JOIN " & _
    "motivosEstornos ON estornos.IDMotivoEstorno = motivosEstornos.IDMotivoEstorno LEFT OUTER JOIN " & _
    "estornosTipos ON estornos.IDTipoEstorno = estornosTipos.IDTipoEstorno " & _
    "WHERE (estornos.IDAgente = @PIDAgente) AND (estornos.IDEstorno = @PIDEstorno) AND " & _
    "(estornos.IDCompanhia = @PIDCompanhia) AND (estornos.IDApolice = @PIDApolice) AND " & _
    "(estornos.IDRamo = @PIDRamo)"
    ''' <summary>
    ''' Inserts the full five-part key plus every editable field. The parameter names must match
    ''' those created by configuraParametroID and prepararGravacao. The arquivado column is not
    ''' written here.
    ''' </summary>
    Private Const _stInsert As String = "INSERT INTO estornos " & _
    "(IDAgente, IDEstorno, IDCompanhia, IDApolice, IDRamo, IDTipoEstorno, " & _
    "IDMotivoEstorno, IDEntidade, dtCriacao, premioSimples, premioComercial, " & _
    "premioTotal, comissaoAngariacao, comissaoCobranca, comissaoCorretagem, " & _
    "dtLimitePagamento, dtInicioPeriodo, dtFimPeriodo, IDColaborador, dtLivre1, dtLivre2, " & _
    "dtLivre3, observacoes, prestacao, directo, codBarras, campo1, campo2, campo3, " & _
    "utilizador, dtAlteracao)" & _
    " VALUES (@PIDAgente, @PIDEstorno, @PIDCompanhia, @PIDApolice, @PIDRamo, @PIDTipoEstorno, " & _
    "@PIDMotivoEstorno, @PIDEntidade, @PdtCriacao, @PpremioSimples, @PpremioComercial, @PpremioTotal, " & _
    "@PcomissaoAngariacao, @PcomissaoCobranca, @PcomissaoCorretagem, " & _
    "@PdtLimitePagamento, @PdtInicioPeriodo, @PdtFimPeriodo, @PIDColaborador, @PdtLivre1, @PdtLivre2, " & _
    "@PdtLivre3, @Pobservacoes, @Pprestacao, @Pdirecto, @PcodBarras, @Pcampo1, @Pcampo2, @Pcampo3, " & _
    "@Putilizador, @PdtAlteracao)"
    ''' <summary>
    ''' Only the non-key columns are changed. The WHERE clause requires arquivado = 0, so an
    ''' archived row matches nothing and is left as it is. This is the same condition under which
    ''' lbArquivado_VisibleChanged disables the confirm button.
    ''' </summary>
    Private Const _stUpdate As String = "UPDATE estornos" & _
    " SET IDTipoEstorno =@PIDTipoEstorno, IDMotivoEstorno =@PIDMotivoEstorno, IDEntidade =@PIDEntidade, " & _
    "dtCriacao =@PdtCriacao, premioSimples =@PpremioSimples, premioComercial =@PpremioComercial, " & _
    "premioTotal =@PpremioTotal, comissaoAngariacao =@PcomissaoAngariacao, " & _
    "comissaoCobranca =@PcomissaoCobranca, comissaoCorretagem =@PcomissaoCorretagem, " & _
    "dtLimitePagamento =@PdtLimitePagamento, dtInicioPeriodo =@PdtInicioPeriodo, " & _
    "dtFimPeriodo =@PdtFimPeriodo, IDColaborador =@PIDColaborador, dtLivre1 =@PdtLivre1, dtLivre2 =@PdtLivre2, " & _
    "dtLivre3 =@PdtLivre3, observacoes =@Pobservacoes, prestacao =@Pprestacao, directo =@Pdirecto, " & _
    "codBarras =@PcodBarras, campo1 =@Pcampo1, campo2 =@Pcampo2, campo3 =@Pcampo3, utilizador =@Putilizador, " & _
    "dtAlteracao =@PdtAlteracao" & _
    " WHERE (estornos.IDAgente = @PIDAgente) AND (estornos.IDEstorno = @PIDEstorno) AND " & _
    "(estornos.IDCompanhia = @PIDCompanhia) AND (estornos.IDApolice = @PIDApolice) AND " & _
    "(estornos.IDRamo = @PIDRamo) AND (estornos.arquivado = 0)"

    ''' <summary>
    ''' Selects the document rows for the same five keys. It uses the same parameters that
    ''' configuraParametroID adds. gravarDetalhes also uses this text so SqlCommandBuilder can
    ''' derive the update commands.
    ''' </summary>
    Private Const _stDocumentos As String = "SELECT * FROM estornosDocumentos" & _
    " WHERE (IDAgente = @PIDAgente) AND (IDEstorno = @PIDEstorno) AND " & _
    "(IDCompanhia = @PIDCompanhia) AND (IDApolice = @PIDApolice) AND " & _
    "(IDRamo = @PIDRamo)"

#End Region

#Region " Propriedades "
    ''' <summary>
    ''' The five properties read and write the key fields directly, with no checks. Setting them
    ''' does not reload anything; the caller must then call mChamarFicha.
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
    Public Property pIDEstorno() As String
        Get
            Return _stIDEstorno
        End Get
        Set(ByVal Value As String)
            _stIDEstorno = Value
        End Set
    End Property
#End Region

#Region " Metodos Privados "

    '*************************************************
    'Limpar o formulario para que seja possivel
    'adicionar uma apólice
    '*************************************************
    Private Sub limparFormulario()
        ' Switches to add mode and clears company, branch and policy. The agent and estorno fields
        ' are left unchanged.
        pModo = modoEdicao.adicionar

        _stIDCompanhia = Nothing
        _stIDRamo = Nothing
        _stIDApolice = Nothing

        preencherControlos(Controls)
        lbArquivado.Visible = False
        actualizaUltimaAccao(Nothing, pUltimoUtilizador, pDtUltimaAlteracao)
        ' The first argument is True here and in txIDs_Leave, but False after a record is loaded
        ' or restored.
        prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr, cbRamo)
        preencherTomador(Nothing, "")
        ' Asks for the schema only, so the documents grid ends up empty but keeps its columns and
        ' key defaults.
        lerDetalhes(True, Detalhes.documentos)
        ' From here on, a lookup that finds nothing keeps the typed keys instead of wiping them
        ' (see the not-found path in preencherFormulario).
        pPrimeiraChamada = False
    End Sub
    '*************************************************
    'Preenche o formulário
    '*************************************************
    Private Function preencherFormulario(ByVal drAux As SqlClient.SqlDataReader) As Boolean
        ' The function returns True in every path; callers cannot tell a blank form from a loaded
        ' one by its result.
        Dim blDevolve As Boolean = True

        ' Nothing means "start a new record". btNovo_Click sends it, and so does mChamarFicha when
        ' any key part is missing.
        If drAux Is Nothing Then
            limparFormulario()
        Else
            'NOTA: read pode retornar false e ter dados preenchidos!
            If Not drAux.Read Then
                ' A miss on the very first load simply gives a blank form.
                If pPrimeiraChamada Then
                    drAux.Close()
                    limparFormulario()
                Else
                    ' A later miss means the user typed a key that has no row yet. The typed keys,
                    ' the combo texts and the policyholder are saved, the form is cleared, and
                    ' they are put back so a new record can be entered under that key. For
                    ' example, typing estorno 12 on an existing policy with no row keeps company,
                    ' branch, policy and 12 on screen.
                    Dim stIDCompanhiaAntigaAux, stIDCompanhiaAntigaNovaAux, stIDRamoAntigoAux, stIDRamoAntigoNovaAux, _
                    stIDApoliceAntigaAux, stIDTomadorAux, stNomeTomadorAux, stIDEstornoAntigaAux As String

                    stIDCompanhiaAntigaAux = _stIDCompanhia
                    stIDCompanhiaAntigaNovaAux = cbCompanhia.mValor2SeleccionadoStr
                    stIDRamoAntigoAux = _stIDRamo
                    stIDRamoAntigoNovaAux = cbRamo.mValor2SeleccionadoStr
                    stIDApoliceAntigaAux = _stIDApolice
                    stIDTomadorAux = lbTomador.Tag
                    stNomeTomadorAux = lbTomador.Text
                    stIDEstornoAntigaAux = _stIDEstorno

                    ' The reader is closed before limparFormulario, whose lerDetalhes call issues
                    ' another command on the same connection. SqlClient allows only one open
                    ' reader per connection unless MARS is enabled.
                    drAux.Close()
                    limparFormulario()
                    _stIDCompanhia = stIDCompanhiaAntigaAux
                    _stIDRamo = stIDRamoAntigoAux
                    _stIDApolice = stIDApoliceAntigaAux
                    _stIDEstorno = stIDEstornoAntigaAux

                    ' Giving both the ID and the display text as initial values makes the refilled
                    ' list reselect the previous company.
                    With cbCompanhia
                        .pValorInicialCampo1 = _stIDCompanhia
                        .pValorInicialCampo2 = stIDCompanhiaAntigaNovaAux
                        .mPreencheLista()
                    End With
                    With cbRamo
                        .pValorInicialCampo1 = _stIDRamo
                        .pValorInicialCampo2 = stIDRamoAntigoNovaAux
                        .mPreencheLista()
                    End With

                    txIDApolice.Text = stIDApoliceAntigaAux
                    txIDEstorno.Text = stIDEstornoAntigaAux

                    ' Runs only after cbCompanhia has been refilled, so the branch preparation
                    ' sees the restored company.
                    prepararRamo(False, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr, cbRamo)
                    preencherTomador(stIDTomadorAux, stNomeTomadorAux)
                End If
            Else
                ' The reader stays open here; mChamarFicha closes the connection after this method
                ' returns.
                preencherControlos(Controls, drAux)
                actualizaUltimaAccao(drAux, pUltimoUtilizador, pDtUltimaAlteracao)
                ' The arquivado column must not be null, because GetBoolean throws on DBNull.
                ' Changing Visible raises lbArquivado_VisibleChanged, which sets whether the
                ' confirm button is enabled.
                lbArquivado.Visible = drAux.GetBoolean(drAux.GetOrdinal("arquivado"))
                prepararRamo(False, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr, cbRamo)
                preencherTomador(drAux.Item("IDEntidade").ToString, drAux.Item("entidadeNome").ToString)
                ' Update mode makes prepararGravacao choose _stUpdate on the next save.
                pModo = modoEdicao.actualizar
                pPrimeiraChamada = False
            End If
        End If
        Return blDevolve
    End Function
    '*********************************************************************************************
    'Preenche datagrid
    '*********************************************************************************************
    Private Function lerDetalhes(ByVal blSoEsquemaAux As Boolean, ByVal dtDetalheAux As Detalhes) As Boolean
        ' Only the documents detail is handled. The method builds the select with the five key
        ' parameters and passes the command, adapter, dataset and grid to consultarDetalhes. If
        ' that succeeds, it sets column defaults so new grid rows carry the current key and
        ' returns True. Any other case falls through to the default False.
        Dim stSelectAux, stDesignacaoGrelha As String
        Dim dgGrelhaAux As DataGrid
        Dim scComando As SqlClient.SqlCommand

        Select Case dtDetalheAux
            Case Detalhes.documentos
                stDesignacaoGrelha = "documentos"
                stSelectAux = _stDocumentos
                dgGrelhaAux = gdDocumentos.dgGrelha
                scComando = New SqlClient.SqlCommand(stSelectAux, pLigacao.conexao)

                configuraParametroID(scComando)

                If consultarDetalhes(blSoEsquemaAux, stDesignacaoGrelha, scComando, _daDetalhes, _dsDetalhes, pLigacao, dgGrelhaAux, gdDocumentos, dtDetalheAux) Then
                    ' New document rows always default to the current agent.
                    _dsDetalhes.Tables(stDesignacaoGrelha).Columns.Item("IDAgente").DefaultValue = _stIDAgente
                    ' With no estorno ID the other keys default to 0. gravarDetalhes overwrites
                    ' every non-deleted row's keys with the real values before sending, so these
                    ' zeros never reach the database on a successful save.
                    If _stIDEstorno Is Nothing Then
                        _dsDetalhes.Tables(stDesignacaoGrelha).Columns.Item("IDCompanhia").DefaultValue = 0
                        _dsDetalhes.Tables(stDesignacaoGrelha).Columns.Item("IDRamo").DefaultValue = 0
                        _dsDetalhes.Tables(stDesignacaoGrelha).Columns.Item("IDApolice").DefaultValue = 0
                        _dsDetalhes.Tables(stDesignacaoGrelha).Columns.Item("IDEstorno").DefaultValue = 0
                    Else
                        _dsDetalhes.Tables(stDesignacaoGrelha).Columns.Item("IDCompanhia").DefaultValue = _stIDCompanhia
                        _dsDetalhes.Tables(stDesignacaoGrelha).Columns.Item("IDRamo").DefaultValue = _stIDRamo
                        _dsDetalhes.Tables(stDesignacaoGrelha).Columns.Item("IDApolice").DefaultValue = _stIDApolice
                        _dsDetalhes.Tables(stDesignacaoGrelha).Columns.Item("IDEstorno").DefaultValue = _stIDEstorno
                    End If

                    Return True
                End If
        End Select
    End Function
    '*************************************************
    'Preenche o registo com o numero da apólice
    '*************************************************
    Public Function mChamarFicha() As Boolean
        ' Or evaluates all four tests. Any missing key part opens a blank form and returns True.
        If _stIDEstorno Is Nothing Or _stIDRamo Is Nothing Or _stIDCompanhia Is Nothing Or _stIDApolice Is Nothing Then
            preencherFormulario(Nothing)
            Return True
        Else
            'seleccionar o registo que possui a apólice pretendida
            Dim scSelect As New SqlClient.SqlCommand(_stSelect, pLigacao.conexao)
            configuraParametroID(scSelect)

            'ligar à BD
            If pLigacao.abrir Then
                Dim dlConsulta As New BD.Consultar
                Dim drDados As SqlClient.SqlDataReader
                ' On a failed query the connection is closed and the error is shown. The result
                ' stays False.
                If Not dlConsulta.executarReader(drDados, scSelect) Then
                    pLigacao.fechar()
                    dlConsulta.mostraErro()
                Else
                    ' The form is filled while the connection is still open, because the reader
                    ' needs it.
                    preencherFormulario(drDados)
                    pLigacao.fechar()
                    dlConsulta.mostraErro()
                    ' On success the result is whether the documents grid loaded with data, not
                    ' just its schema.
                    Return lerDetalhes(False, Detalhes.documentos)
                End If
            End If
        End If
    End Function
    '*************************************************
    'Verifica se o form é válido
    '*************************************************
    Private Function formValido() As Boolean
        ' The validation message text is collected in stMsgErro.
        Dim stMsgErro As String = ""

        ' The pending grid edit is committed first, so HasErrors below reflects the cell the user
        ' is still typing in.
        gdDocumentos.mEndEdit()
        ' The checks are joined with And, not AndAlso, so every check runs even after one fails.
        ' For example, with an empty estorno field the premium, date and grid checks are still
        ' called with stMsgErro. The result is assigned to the function name and returned
        ' implicitly.
        formValido = txIDEstorno.Text.Trim <> "" And _
                     cbCompanhia.mValido And _
                     cbRamo.mValido And _
                     Not _stIDApolice Is Nothing And _
                     dataCombo(cbTipoEstorno, "T.Estorno", stMsgErro) And _
                     dataCombo(cbMotivoEstorno, "Motivo Estorno", stMsgErro) And _
                     dataCombo(cbColaborador, "Colaborador", stMsgErro) And _
                     numeroValido(txPremioSimples.Text, "Prémio simples", stMsgErro, True) And _
                     numeroValido(txPremioComercial.Text, "Prémio comercial", stMsgErro, True) And _
                     numeroValido(txPremioTotal.Text, "Prémio total", stMsgErro, True) And _
                     numeroValido(txComissaoAngariacao.Text, "Comissão angariação", stMsgErro, True) And _
                     numeroValido(txComissaoCobranca.Text, "Comissão cobrança", stMsgErro, True) And _
                     numeroValido(txComissaoCorretagem.Text, "Comissão corretagem", stMsgErro, True) And _
                     dataValida(txDtInicioPeriodo.Text, "Dt.Inicio", stMsgErro) And _
                     dataValida(txDtFimPeriodo.Text, "Dt.Fim", stMsgErro) And _
                     dataValida(txDtLimitePagamento.Text, "Dt.Limite pag.", stMsgErro) And _
                     dataValida(txDtLivre1.Text, "Dt.Livre 1", stMsgErro) And _
                     dataValida(txDtLivre2.Text, "Dt.Livre 2", stMsgErro) And _
                     dataValida(txDtLivre3.Text, "Dt.Livre 3", stMsgErro) And _
                     tabelaValida(Not _dsDetalhes.Tables(0).HasErrors, "Documentos", stMsgErro)

        ' The four fixed requirement lines are passed ahead of the collected messages.
        mostrarErroValidacao(formValido, "- Tem de preencher um estorno" & vbNewLine & _
                             "- Tem de preencher uma companhia" & vbNewLine & _
                             "- Tem de preencher um ramo" & vbNewLine & _
                             "- Tem de preencher um apólice" & vbNewLine & stMsgErro)
    End Function
    '*************************************************
    'Prepara os parametros do ID
    '*************************************************
    Private Sub configuraParametroID(ByRef scSelectAux As SqlClient.SqlCommand)
        ' Adds the five key parameters as NVarChar from the current fields. The select, documents,
        ' insert and update texts all reference these names. Call it once per new command, since
        ' adding the same names again would duplicate the parameters.
        scSelectAux.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
        scSelectAux.Parameters.Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
        scSelectAux.Parameters.Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
        scSelectAux.Parameters.Add(criarParametro("PIDApolice", SqlDbType.NVarChar, _stIDApolice))
        scSelectAux.Parameters.Add(criarParametro("PIDEstorno", SqlDbType.NVarChar, _stIDEstorno))
    End Sub
    '*************************************************
    'Grava o registo
    '*************************************************
    Private Function prepararGravacao(ByRef scComando As SqlClient.SqlCommand) As Boolean
        ' Picks the insert or update text from pModo, then adds every parameter those texts
        ' reference. The keys come from the fields and everything else from the controls. The
        ' result is always True.
        Dim stInsert As String

        If pModo = modoEdicao.adicionar Then
            stInsert = _stInsert
        Else
            stInsert = _stUpdate
        End If

        ' SqlCommand matches parameters by name, so adding them before setting CommandText makes
        ' no difference.
        configuraParametroID(scComando)

        scComando.CommandText = stInsert
        With scComando.Parameters
            .Add(criarParametro("PIDTipoEstorno", SqlDbType.NVarChar, cbTipoEstorno.mValor1Seleccionado))
            .Add(criarParametro("PIDMotivoEstorno", SqlDbType.NVarChar, cbMotivoEstorno.mValor1Seleccionado))
            .Add(criarParametro("PdtCriacao", SqlDbType.DateTime, dataSemHoras(dpDtCriacao.Value)))
            ' The policyholder ID comes from lbTomador.Tag as set by preencherTomador, so it
            ' reflects the last policy lookup.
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
            ' IIf turns the check box into 1 or 0 for the bit column.
            .Add(criarParametro("Pprestacao", SqlDbType.Bit, IIf(chPrestacao.Checked, 1, 0)))
            .Add(criarParametro("Pobservacoes", SqlDbType.NVarChar, txObservacoes.Text.Trim))
            .Add(criarParametro("Pdirecto", SqlDbType.Bit, IIf(chDirecto.Checked, 1, 0)))
            ' Unlike the other text fields, the barcode text is sent without trimming.
            .Add(criarParametro("PcodBarras", SqlDbType.NVarChar, txCodBarras.Text))
            .Add(criarParametro("Pcampo1", SqlDbType.NVarChar, txCampo1.Text.Trim))
            .Add(criarParametro("Pcampo2", SqlDbType.NVarChar, txCampo2.Text.Trim))
            .Add(criarParametro("Pcampo3", SqlDbType.NVarChar, txCampo3.Text.Trim))
            .Add(criarParametro("Putilizador", SqlDbType.NVarChar, _pmPermissoes.pColaboradorNome20))
            ' The change time is the client's clock at the moment the command is built, not at
            ' execution.
            .Add(criarParametro("PdtAlteracao", SqlDbType.DateTime, Date.Now))
        End With
        Return True
    End Function
    ''' <summary>
    ''' Attaches the document rows to the saved record. Every non-deleted row gets its five key
    ''' columns set to the values passed in. gravar passes the keys as they stood before validation.
    ''' Deleted rows are skipped because reading their current values throws. Only the changes are
    ''' then sent through _daDetalhes.
    ''' </summary>
    Private Function gravarDetalhes(ByVal stIDAgenteAux As String, _
                                    ByVal stIDCompanhiaAux As String, _
                                    ByVal stIDRamoAux As String, _
                                    ByVal stIDApoliceAux As String, _
                                    ByVal stIDEstornoAux As String, _
                                    ByVal dtDetalheAux As Detalhes) As Boolean
        Dim stSelectAux, stDesignacaoGrelha As String
        Dim scComando As SqlClient.SqlCommandBuilder
        Dim dsResultado As DataSet
        Dim drLinhaAux As DataRow

        Select Case dtDetalheAux
            Case Detalhes.documentos
                stDesignacaoGrelha = "documentos"
                stSelectAux = _stDocumentos

                'Prepara IDs
                '------------------------------------------------------
                For Each drLinhaAux In _dsDetalhes.Tables(stDesignacaoGrelha).Rows
                    If drLinhaAux.RowState <> DataRowState.Deleted Then
                        ' Values are written only when they differ, so rows whose key already
                        ' matches keep their row state.
                        If drLinhaAux.Item("IDAgente").ToString <> stIDAgenteAux Then
                            drLinhaAux.Item("IDAgente") = stIDAgenteAux
                        End If
                        If drLinhaAux.Item("IDCompanhia").ToString <> stIDCompanhiaAux Then
                            drLinhaAux.Item("IDCompanhia") = stIDCompanhiaAux
                        End If
                        If drLinhaAux.Item("IDRamo").ToString <> stIDRamoAux Then
                            drLinhaAux.Item("IDRamo") = stIDRamoAux
                        End If
                        If drLinhaAux.Item("IDApolice").ToString <> stIDApoliceAux Then
                            drLinhaAux.Item("IDApolice") = stIDApoliceAux
                        End If
                        If drLinhaAux.Item("IDEstorno").ToString <> stIDEstornoAux Then
                            drLinhaAux.Item("IDEstorno") = stIDEstornoAux
                        End If
                    End If
                Next

                ' GetChanges returns Nothing when no rows were added, changed or deleted. That
                ' case counts as success with nothing sent.
                dsResultado = _dsDetalhes.GetChanges
                'Faz gravação
                '------------------------------------------------------
                If dsResultado Is Nothing Then
                    Return True
                Else

                    ' The adapter's select text is reset so SqlCommandBuilder derives the insert,
                    ' update and delete commands for this table.
                    _daDetalhes.SelectCommand.CommandText = stSelectAux
                    scComando = New SqlClient.SqlCommandBuilder(_daDetalhes)
                    Dim dlConsulta As New BD.Consultar

                    ' The update result becomes the return value. On error, the error details are
                    ' copied onto the form's own error properties.
                    gravarDetalhes = dlConsulta.updateDA(_daDetalhes, dsResultado, _dsDetalhes, stDesignacaoGrelha)
                    If Not dlConsulta.pSemErros Then
                        pUltimoErroTipo = dlConsulta.pUltimoErroTipo
                        pUltimoErro = dlConsulta.pUltimoErro
                        pUltimaExcepcao = dlConsulta.pUltimaExcepcao
                    End If
                End If
        End Select
    End Function
    ''' <summary>
    ''' Save sequence: re-check the policy, snapshot the keys, validate, check the licence, build
    ''' the command, then open the connection and start a transaction. The main row and the
    ''' documents are written in that transaction, which is committed only if both succeed. It
    ''' returns True only when gravarDetalhes succeeded. A failed policy check, failed validation,
    ''' denied licence or failed open all return False.
    ''' </summary>
    Private Function gravar() As Boolean
        Dim blIncrementaVar As Boolean
        If leApolice() Then
            'Guardar ids, para compara-los com os que vão estar no formulario 
            ' após a sua actualização. Para guardar estes valores temporários no dataset
            Dim stIDAgenteAntigaAux, stIDCompanhiaAntigaAux, stIDRamoAntigoAux, _
            stIDApoliceAntigaAux, stIDEstornoAntigoAux As String

            ' The snapshot is taken after leApolice, which may already have cleared _stIDApolice.
            ' In that case formValido then fails.
            stIDAgenteAntigaAux = _stIDAgente
            stIDCompanhiaAntigaAux = _stIDCompanhia
            stIDRamoAntigoAux = _stIDRamo
            stIDApoliceAntigaAux = _stIDApolice
            stIDEstornoAntigoAux = _stIDEstorno

            If formValido() Then
                ' The licence is checked for the estornos table in the current mode, insert or
                ' update.
                If Not _lcLicenca.mPodeGravar("estornos", pModo) Then
                    Return False
                Else
                    Dim scComandoAccao As New SqlClient.SqlCommand("", pLigacao.conexao)
                    prepararGravacao(scComandoAccao)
                    If pLigacao.abrir Then
                        ' Both the main command and the details adapter are bound to this
                        ' transaction. SqlClient refuses commands on a connection with a pending
                        ' local transaction unless they are enlisted in it.
                        Dim stCommitAux As SqlClient.SqlTransaction = pLigacao.conexao.BeginTransaction
                        scComandoAccao.Transaction = stCommitAux
                        _daDetalhes.SelectCommand.Transaction = stCommitAux

                        Dim dlConsulta As New BD.Consultar
                        dlConsulta.pMostraRegistosAfectos = True
                        'gravação normal
                        If Not pIncrementaID Then
                            blIncrementaVar = dlConsulta.executarReader(scComandoAccao)
                        ElseIf pModo <> modoEdicao.adicionar Then
                            blIncrementaVar = dlConsulta.executarReader(scComandoAccao)
                        End If

                        If Not dlConsulta.pSemErros Then
                            ' A failed main command is rolled back before any document row is
                            ' touched.
                            stCommitAux.Rollback()
                            pLigacao.fechar()
                            dlConsulta.mostraErro()
                        Else
                            blIncrementaVar = gravarDetalhes(stIDAgenteAntigaAux, stIDCompanhiaAntigaAux, stIDRamoAntigoAux, _
                                                        stIDApoliceAntigaAux, stIDEstornoAntigoAux, Detalhes.documentos)
                            If blIncrementaVar Then
                                stCommitAux.Commit()
                                ' The action log uses the form's current keys, built only after a
                                ' successful commit.
                                Dim armazem As New ArmazemIDs.IDsEstornos(_stIDAgente, _stIDCompanhia, _
                                _stIDApolice, _stIDRamo, _stIDEstorno, False)
                                registarAccoes(pLigacao, pModo, pJanela, armazem.pIDs)
                                ' The mode becomes update, but btConfirmar_Click then clears the
                                ' form for a new record.
                                pModo = modoEdicao.actualizar
                            Else
                                stCommitAux.Rollback()
                            End If

                            pLigacao.fechar()
                            ' Called on both the commit path and the rollback path, after the
                            ' connection is closed.
                            mMostraErro()
                        End If
                    End If

                End If
            End If
        End If
        Return blIncrementaVar
    End Function
#End Region

#Region " Metodos "

#End Region

#Region " Controlos "

    Private Sub Fechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Close()
    End Sub
    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        ' Starts a new, empty record.
        preencherFormulario(Nothing)
    End Sub
    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        ' Reloads the current key from the database, discarding unsaved edits on screen.
        mChamarFicha()
    End Sub
    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        ' After a successful save the form is cleared, ready for the next entry.
        If gravar() Then btNovo_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Runs when focus leaves any of the four key inputs. It refreshes the branch list and, for the
    ''' policy field only, re-checks the policy. When all four values are present and any differs
    ''' from the stored keys, it adopts them and reloads. For example, changing estorno 5 to 6 and
    ''' tabbing away loads estorno 6. If there is no row, the typed key is kept for a new record.
    ''' </summary>
    Private Sub txIDs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIDEstorno.Leave, txIDApolice.Leave, _
cbRamo.Leave, cbCompanhia.Leave
        Dim stIDApoliceAux, stIDCompanhiaAux, stIDRamoAux, stIDEstornoAux As String

        stIDEstornoAux = txIDEstorno.Text.Trim
        stIDRamoAux = cbRamo.mValor1SeleccionadoStr
        stIDCompanhiaAux = cbCompanhia.mValor1SeleccionadoStr
        stIDApoliceAux = txIDApolice.Text.Trim
        prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr, cbRamo)

        Dim blAux As Boolean = True
        If sender Is txIDApolice Then
            blAux = leApolice()
        End If

        ' In VB a string compared with = Nothing is also True for "", so an empty value and a
        ' Nothing value both stop here. A rejected policy stops here too.
        If stIDEstornoAux = "" Or stIDEstornoAux Is Nothing Or stIDCompanhiaAux = "" Or stIDCompanhiaAux = Nothing Or _
        stIDRamoAux = "" Or stIDRamoAux = Nothing Or stIDApoliceAux = "" Or stIDApoliceAux Is Nothing Or Not blAux Then
            Exit Sub
        ElseIf _stIDEstorno <> stIDEstornoAux Or _stIDCompanhia <> stIDCompanhiaAux _
        Or _stIDRamo <> stIDRamoAux Or _stIDApolice <> stIDApoliceAux Then
            _stIDEstorno = stIDEstornoAux
            ' Company and branch are read again from the combos after prepararRamo has run, rather
            ' than from the values captured above.
            _stIDRamo = cbRamo.mValor1SeleccionadoStr
            _stIDCompanhia = cbCompanhia.mValor1SeleccionadoStr
            _stIDApolice = stIDApoliceAux
            mChamarFicha()
        End If
    End Sub
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)
    End Sub
    Private Sub lbArquivado_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbArquivado.VisibleChanged
        ' Confirm is enabled only for a record that is not archived, and only when the user holds
        ' the estorno permission. This matches the arquivado = 0 condition in _stUpdate.
        btConfirmar.Enabled = Not lbArquivado.Visible And _pmPermissoes.mPermissao(PermissoesTipos.estornosC)
    End Sub
    Private Sub txComissaoTotal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txComissaoAngariacao.TextChanged, txComissaoCobranca.TextChanged, txComissaoCorretagem.TextChanged
        ' The commission total is recalculated on every keystroke in any of the three commission
        ' fields.
        lbTotalComissoes.Text = somarValores(txComissaoAngariacao.Text, txComissaoCobranca.Text, txComissaoCorretagem.Text)
    End Sub
    Private Sub btDevolver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDevolver.Click
        ' Opens the returns form for the current five keys, passing the company and branch display
        ' names.
        Dim IDs As New ArmazemIDs.IDsDevolucoes(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDEstorno)
        ArmazemIDs.IDsDevolucoes.mFicha(IDs, _fmPrincipal, JanelasTipos.DevolucoesEstornos, False, cbCompanhia.mValor2SeleccionadoStr, cbRamo.mValor2SeleccionadoStr)
    End Sub
    Private Sub btCobranca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCobrar.Click
        ' Opens the collection form for the current keys, with the company and branch display
        ' names.
        Dim IDs As New ArmazemIDs.IDsCobrancasRecibos(_stIDAgente, _stIDCompanhia, _
        _stIDApolice, _stIDRamo, _stIDEstorno, 0)
        ArmazemIDs.IDsCobrancasRecibos.mFicha(IDs, _fmPrincipal, JanelasTipos.CobrancaEstornos, False, cbCompanhia.mValor2SeleccionadoStr, cbRamo.mValor2SeleccionadoStr)
    End Sub
    Private Sub txCodBarras_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txCodBarras.Enter
        ' Shows a hint while the barcode field has focus.
        Apoio.Dicas.mTexto("Utilize o seu leitor de códigos de barras com o recibo respectivo.")
    End Sub
    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        ' Opens the help for this group of forms.
        abrirAjuda(Me, "fichas")
    End Sub

#End Region

End Class
End Namespace
