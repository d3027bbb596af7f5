' Records a rejection, rescission or return against one of five insurance document kinds:
' proposal, policy, premium receipt, reversal or claim. The kind chosen in cbDocumento gives an
' index into four parallel arrays, which hold the table, select procedure, INSERT and UPDATE for
' that kind. Indices 2 to 4 also key on a policy. When a key control is left, txIDs_Leave stores
' changed keys in the fields and calls mChamarFicha. That method runs the select procedure, and
' preencherFormulario then either fills the controls in update mode or clears to add mode while
' keeping the typed keys. Saving runs gravar, which validates, checks the licence, builds the
' statement in prepararGravacao and logs the action.
Option Strict On
Option Explicit On 
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports seguros.Quaritix

Namespace fichas
''' <summary>
''' The key fields hold the last keys accepted from the controls, which are not always what the
''' controls show at this moment; every query and save uses the fields.
''' </summary>
Public Class Devolver
    Inherits QuaritixForm

    ''' <summary>
    ''' Set through pIDAgente and sent as the agent parameter in every select and save.
    ''' </summary>
    Dim _stIDAgente As String
    ''' <summary>
    ''' Code of the chosen document; Nothing means no key has been accepted yet, and mChamarFicha
    ''' then clears to add mode.
    ''' </summary>
    Dim _stIDCodigo As String
    Dim _stIDCompanhia As String
    Dim _stIDRamo As String
    ''' <summary>
    ''' Only read when the selected index is 2 or more; leApolice sets it back to Nothing when the
    ''' policy check fails.
    ''' </summary>
    Dim _stIDApolice As String
    ''' <summary>
    ''' String comparison with Nothing treats Nothing as "", so both this initial "" and the Nothing
    ''' set by limpaMasRestaura count as unset in preencherFormulario.
    ''' </summary>
    Dim _stNomeCompanhia As String = ""
    Dim _stNomeRamo As String = ""
    ''' <summary>
    ''' All four arrays are indexed by cbDocumento.SelectedIndex, so their order must match the
    ''' order of the items added to cbDocumento.
    ''' </summary>
    Dim _arTabela(), _arSelect(), _arInsert(), _arUpdate() As String


    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The order of the items fixes the indices used across the form: 0 and 1 need no policy
        ' key, while 2, 3 and 4 do.
        cbDocumento.Items.Clear()
        cbDocumento.Items.Add(New recursos.listaDocumento("Proposta", "Proposta", "Reprovacao", "Reprovação", "Reprovacoes"))
        cbDocumento.Items.Add(New recursos.listaDocumento("Apólice", "Apolice", "Rescisao", "Rescisão", "Rescisoes"))
        cbDocumento.Items.Add(New recursos.listaDocumento("Prémio", "Recibo", "Devolucao", "Devolução", "Devolucoes"))
        cbDocumento.Items.Add(New recursos.listaDocumento("Estorno", "Estorno", "Devolucao", "Devolução", "Devolucoes"))
        cbDocumento.Items.Add(New recursos.listaDocumento("Sinistro", "Sinistro", "Devolucao", "Devolução", "Devolucoes"))

        '_arTabela(0) = "propostasXXXXXX" onde XXXXXX tem de ser igual a "Reprovacao", "Rescisao" ou "Devolucao" (ver armazem ocurrencias)
        _arTabela = New String() {"propostasReprovacoes", "apolicesRescisoes", "recibosDevolucoes", "estornosDevolucoes", "sinistrosDevolucoes"}
        ' Run with CommandType.StoredProcedure by mChamarFicha; each one must return the columns
        ' read by preencherControlos and set the two output parameters.
        _arSelect = New String() {"propostasReprovacoes_select", "apolicesRescisoes_select", "recibosDevolucoes_select", "estornosDevolucoes_select", "sinistrosDevolucoes_select"}

        ' The @P names are built at run time from the selected item ("PID" & pNomeID, plus "Pdt"
        ' and "PIDMotivo" & pNomeMovimento), so each statement must use the names its item
        ' produces. Only statements 2 to 4 use @PIDApolice, which matches configuraParametroID
        ' adding it only for those indices.
        _arInsert = New String() {"INSERT INTO propostasReprovacoes (IDAgente, IDProposta, IDCompanhia, IDRamo, dtReprovacao, IDMotivoReprovacao, observacoes, IDColaborador) VALUES (@PIDAgente,@PIDProposta,@PIDCompanhia,@PIDRamo,@PdtReprovacao,@PIDMotivoReprovacao,@Pobservacoes,@PIDColaborador) ", _
            "INSERT INTO apolicesRescisoes (IDAgente, IDApolice, IDCompanhia, IDRamo, dtRescisao, IDMotivoRescisao, observacoes, IDColaborador) VALUES (@PIDAgente,@PIDApolice,@PIDCompanhia,@PIDRamo,@PdtRescisao,@PIDMotivoRescisao,@Pobservacoes,@PIDColaborador) ", _
            "INSERT INTO recibosDevolucoes (IDAgente, IDCompanhia, IDRecibo, IDRamo, IDApolice, dtDevolucao, IDMotivoDevolucao, observacoes, IDColaborador) VALUES (@PIDAgente,@PIDCompanhia,@PIDRecibo,@PIDRamo,@PIDApolice,@PdtDevolucao,@PIDMotivoDevolucao,@Pobservacoes,@PIDColaborador)", _
            "INSERT INTO estornosDevolucoes (IDAgente, IDCompanhia, IDEstorno, IDRamo, IDApolice, dtDevolucao, IDMotivoDevolucao, observacoes, IDColaborador) VALUES (@PIDAgente,@PIDCompanhia,@PIDEstorno,@PIDRamo,@PIDApolice,@PdtDevolucao,@PIDMotivoDevolucao,@Pobservacoes,@PIDColaborador)", _
            "INSERT INTO sinistrosDevolucoes (IDAgente, IDCompanhia, IDSinistro, IDRamo, IDApolice, dtDevolucao, IDMotivoDevolucao, observacoes, IDColaborador) VALUES (@PIDAgente,@PIDCompanhia,@PIDSinistro,@PIDRamo,@PIDApolice,@PdtDevolucao,@PIDMotivoDevolucao,@Pobservacoes,@PIDColaborador)"}

        '20041117158
        _arUpdate = New String() {"UPDATE propostasReprovacoes SET dtReprovacao =@PdtReprovacao, IDMotivoReprovacao =@PIDMotivoReprovacao, observacoes =@Pobservacoes, IDColaborador =@PIDColaborador WHERE (IDAgente =@PIDAgente) AND (IDCompanhia =@PIDCompanhia) AND (IDProposta =@PIDProposta) AND (IDRamo =@PIDRamo)", _
            "UPDATE apolicesRescisoes SET dtRescisao =@PdtRescisao, IDMotivoRescisao =@PIDMotivoRescisao, observacoes =@Pobservacoes, IDColaborador =@PIDColaborador WHERE (IDAgente =@PIDAgente) AND (IDCompanhia =@PIDCompanhia) AND (IDRamo =@PIDRamo) AND (IDApolice =@PIDApolice)", _
            "UPDATE recibosDevolucoes SET dtDevolucao =@PdtDevolucao, IDMotivoDevolucao =@PIDMotivoDevolucao, observacoes =@Pobservacoes, IDColaborador =@PIDColaborador WHERE (IDAgente =@PIDAgente) AND (IDCompanhia =@PIDCompanhia) AND (IDRecibo =@PIDRecibo) AND (IDRamo =@PIDRamo) AND (IDApolice =@PIDApolice)", _
            "UPDATE estornosDevolucoes SET dtDevolucao =@PdtDevolucao, IDMotivoDevolucao =@PIDMotivoDevolucao, observacoes =@Pobservacoes, IDColaborador =@PIDColaborador WHERE (IDAgente =@PIDAgente) AND (IDCompanhia =@PIDCompanhia) AND (IDEstorno =@PIDEstorno) AND (IDRamo =@PIDRamo) AND (IDApolice =@PIDApolice)", _
            "UPDATE sinistrosDevolucoes SET dtDevolucao =@PdtDevolucao, IDMotivoDevolucao =@PIDMotivoDevolucao, observacoes =@Pobservacoes, IDColaborador =@PIDColaborador WHERE (IDAgente =@PIDAgente) AND (IDCompanhia =@PIDCompanhia) AND (IDSinistro =@PIDSinistro) AND (IDRamo =@PIDRamo) AND (IDApolice =@PIDApolice)"}

    End Sub

    ''' <summary>
    ''' Binds the lookup combos to the current connection, so pLigacao must already be assigned
    ''' because its connection string is copied. cbMotivo gets no query or fill here;
    ''' cbDocumento_SelectedIndexChanged supplies them, since the motive table depends on the
    ''' document kind.
    ''' </summary>
    Public Sub configuracoes(ByVal stIDAgenteAux As String)

        With cbCompanhia
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
            ' Doubling apostrophes keeps the agent id inside the SQL string literal of the company
            ' filter.
            .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim _srCampo1, _srCampo2 As QuaritixComboBox._srCamposEstructura

            _srCampo1.blTipoInteiro = False
            _srCampo1.stCampoSQL = "IDCompanhia"
            .pCampo1 = _srCampo1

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

            Dim _srCampo1, _srCampo2 As QuaritixComboBox._srCamposEstructura

            _srCampo1.blTipoInteiro = False
            _srCampo1.stCampoSQL = "IDRamo"
            .pCampo1 = _srCampo1

            _srCampo2.blTipoInteiro = False
            _srCampo2.stCampoSQL = "nome"
            .pCampo2 = _srCampo2

            .mPreencheLista(True)

        End With

        ' Only the name column is set here; field 1 and pSelectSQL are set when the document kind
        ' changes.
        With cbMotivo
            .pLigacao = New BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString 'isto permite que os formularios possam estar em desuso

            .pPodeSerNulo = True

            .pTamanhoCampo = 5
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim _srCampo2 As QuaritixComboBox._srCamposEstructura

            _srCampo2.blTipoInteiro = False
            _srCampo2.stCampoSQL = "nome"
            .pCampo2 = _srCampo2

            .pMostraSoCampo2 = True
        End With

        With cbColaborador
            .pLigacao = New BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString

            .pPodeSerNulo = True

            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDColaborador, nome FROM colaboradores"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim _srCampo1, _srCampo2 As QuaritixComboBox._srCamposEstructura

            _srCampo1.blTipoInteiro = False
            _srCampo1.stCampoSQL = "IDColaborador"
            .pCampo1 = _srCampo1

            _srCampo2.blTipoInteiro = False
            _srCampo2.stCampoSQL = "nome"
            .pCampo2 = _srCampo2

            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With


    End Sub

    '##################################################
    'Funcoes para controlo dos campos do formulario

    Public Property pIDAgente() As String
        Get
            ' Read when building the key parameters and the action log ids.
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
    Public Property pIDCodigo() As String
        Get
            Return _stIDCodigo
        End Get
        Set(ByVal Value As String)
            _stIDCodigo = Value
        End Set
    End Property

    ''' <summary>
    ''' The saved company and ramo names let limpaMasRestaura show the combos again after a clear; a
    ''' non-empty company name also sends preencherFormulario into its restore branch.
    ''' </summary>
    Public Property pNomeCompanhia() As String
        Get
            Return _stNomeCompanhia
        End Get
        Set(ByVal Value As String)
            _stNomeCompanhia = Value
        End Set
    End Property
    Public Property pNomeRamo() As String
        Get
            Return _stNomeRamo
        End Get
        Set(ByVal Value As String)
            _stNomeRamo = Value
        End Set
    End Property

    ''' <summary>
    ''' With Nothing it resets every control to its blank state. With a reader it expects a row
    ''' already positioned by Read and reads columns whose names come from the selected item, e.g.
    ''' "dt", "IDMotivo" and "motivo…Nome" built around pNomeMovimento.
    ''' </summary>
    Private Sub preencherControlos(ByVal drDRAux As System.Data.SqlClient.SqlDataReader)

        If drDRAux Is Nothing Then
            'limpa os objectos
            txIDCodigo.Text = ""

            cbCompanhia.mLimpar(True)
            cbCompanhia.mPreencheLista(True)

            cbRamo.mLimpar(True)
            cbRamo.mPreencheLista(True)

            txIDApolice.Text = ""
            ' A new movement defaults to today's date.
            dpDtMovimento.Value = Date.Now
            cbColaborador.mLimpar(False)
            ' The refill flag is True only when the combo is editable or still has no items.
            cbColaborador.mPreencheLista(cbColaborador.DropDownStyle = ComboBoxStyle.DropDown Or cbColaborador.Items.Count = 0)
            cbMotivo.mLimpar(True)
            cbMotivo.mPreencheLista(cbMotivo.DropDownStyle = ComboBoxStyle.DropDown Or cbMotivo.Items.Count = 0)


            txObservacoes.Text = ""
            lbArquivado.Visible = False
            lbDevolvido.Visible = False

        Else
            'preenche os objectos
            lbDevolvido.Text = CType(cbDocumento.SelectedItem, recursos.listaDocumento).pTituloMovimento & " já efectuada"
            lbDevolvido.Visible = True
            Dim stMovimento As String = CType(cbDocumento.SelectedItem, recursos.listaDocumento).pNomeMovimento

            ' The column name uses the same pNomeID suffix as the @PID parameter sent by
            ' configuraParametroID.
            txIDCodigo.Text = drDRAux("ID" & CType(cbDocumento.SelectedItem, recursos.listaDocumento).pNomeID).ToString 'altera-se aqui o ID
            With cbCompanhia
                .pValorInicialCampo1 = drDRAux("IDCompanhia")
                .pValorInicialCampo2 = drDRAux("companhiaNome")
                .mPreencheLista(True)
            End With
            With cbRamo
                .pValorInicialCampo1 = drDRAux("IDRamo")
                .pValorInicialCampo2 = drDRAux("ramoNome")
                .mPreencheLista(True)
            End With
            ' Only kinds 2 to 4 carry a policy, so only their rows are read for IDApolice.
            If cbDocumento.SelectedIndex >= 2 Then
                txIDApolice.Text = drDRAux("IDApolice").ToString
            End If
            ' GetDateTime needs a non-null value in the date column.
            dpDtMovimento.Value = drDRAux.GetDateTime(drDRAux.GetOrdinal("dt" & stMovimento))
            With cbColaborador
                .pValorInicialCampo1 = drDRAux("IDColaborador")
                .pValorInicialCampo2 = drDRAux("colaboradorNome")
                .mPreencheLista(True)
            End With
            With cbMotivo
                .pValorInicialCampo1 = drDRAux("IDMotivo" & stMovimento)
                .pValorInicialCampo2 = drDRAux("motivo" & stMovimento & "Nome")
                .mPreencheLista(True)
            End With

            txObservacoes.Text = drDRAux("observacoes").ToString
            ' mChamarFicha overwrites this from the @Parquivado output after the reader closes.
            lbArquivado.Visible = drDRAux.GetBoolean(drDRAux.GetOrdinal("arquivado"))

        End If

    End Sub

    ''' <summary>
    ''' Returns True at once for proposals and policies. For other kinds it checks the typed policy
    ''' with the current company and ramo values. On failure it clears _stIDApolice, so formValido
    ''' and mChamarFicha then treat the policy as missing.
    ''' </summary>
    Private Function leApolice() As Boolean
        'ver se há apolice seleccionada
        If cbDocumento.SelectedIndex < 2 Then Return True

        Dim stMoeda, stTomador As String

        leApolice = analisaApolice(_stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo.mValor1SeleccionadoStr(True), txIDApolice.Text, stTomador, stMoeda, Me.pLigacao, pModo)

        If Not leApolice Then _stIDApolice = Nothing

    End Function

    ''' <summary>
    ''' Clears the form, which sets add mode and nulls the keys, then puts back the saved keys and
    ''' names. A key with no record thus stays on screen, ready to be added.
    ''' </summary>
    Private Sub limpaMasRestaura()

        'guarda os valores lidos
        Dim stIDCompanhia, stIDRamo, stIDApolice, stIDCodigo As String

        stIDCompanhia = _stIDCompanhia
        stIDRamo = _stIDRamo
        stIDApolice = _stIDApolice
        stIDCodigo = _stIDCodigo

        'limpa o formulario
        limparFormulario()

        'repoe os valores quando apropriado
        _stIDCompanhia = stIDCompanhia
        _stIDRamo = stIDRamo
        _stIDApolice = stIDApolice
        _stIDCodigo = stIDCodigo

        'preenche novamente os dados lidos
        With Me.cbCompanhia
            .pValorInicialCampo1 = _stIDCompanhia
            .pValorInicialCampo2 = _stNomeCompanhia
            .mPreencheLista(True)
        End With
        With Me.cbRamo
            .pValorInicialCampo1 = _stIDRamo
            .pValorInicialCampo2 = _stNomeRamo
            .mPreencheLista(True)
        End With
        Me.txIDApolice.Text = stIDApolice
        Me.txIDCodigo.Text = stIDCodigo
        ' Called after the company combo is restored, so it receives the restored company id.
        prepararRamo(False, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)

        ' Clearing the names stops the next read with no row from taking the "code changed" branch
        ' again.
        _stNomeCompanhia = Nothing
        _stNomeRamo = Nothing

    End Sub

    ''' <summary>
    ''' Resets to add mode with no keys. btFicha is disabled because there is no saved record to
    ''' open.
    ''' </summary>
    Private Sub limparFormulario()

        'pôr o modo em Adicionar
        pModo = ModoEdicao.Adicionar

        _stIDCodigo = Nothing
        _stIDCompanhia = Nothing
        _stIDRamo = Nothing
        _stIDApolice = Nothing

        preencherControlos(Nothing)
        prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)
        ' After this, a read with no row goes through limpaMasRestaura and keeps the keys instead
        ' of clearing them fully.
        pPrimeiraChamada = False
        btFicha.Enabled = False
        lbTomador.Text = String.Empty

    End Sub

    ''' <summary>
    ''' Always returns True. A Nothing reader gives a full clear. A reader with no row keeps the
    ''' keys, and on a later call it first captures the combo names and then restores them. A row
    ''' fills the controls and switches to update mode. For example, typing a code with no record
    ''' keeps the code, company and ramo on screen and leaves the form in add mode.
    ''' </summary>
    Private Function preencherFormulario(ByVal drAux As System.Data.SqlClient.SqlDataReader) As Boolean

        preencherFormulario = True

        If drAux Is Nothing Then
            'se não existir nada a limpar passa a modo Adicionar
            'esta funcao esta aqui para evitar duplicação de codigo
            limparFormulario()
        ElseIf Not (drAux.Read) Then
            '(nao ha registo bd) Or (deixou de ser possível gravar com este código)
            'limpa registos
            If _stNomeCompanhia <> Nothing Then
                'o codigo foi alterado
                limpaMasRestaura()
            ElseIf Me.pPrimeiraChamada Then
                'esta funcao esta aqui para evitar duplicação de codigo
                limparFormulario()
            Else
                ' The names are taken from the combos before they are cleared, so limpaMasRestaura
                ' can show them again.
                _stNomeCompanhia = cbCompanhia.mValor2SeleccionadoStr(True)
                _stNomeRamo = cbRamo.mValor2SeleccionadoStr(True)

                limpaMasRestaura()
            End If
        Else
            '(registo ja existe)->preenche os dados
            preencherControlos(drAux)
            ' Runs after the controls are filled, so it sees the company id read from the record.
            prepararRamo(False, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)

            'pôr o modo em Actualizar
            pModo = ModoEdicao.Actualizar
            pPrimeiraChamada = False
            btFicha.Enabled = True

        End If

    End Function

    ''' <summary>
    ''' If any required key is missing, it clears to add mode and returns True. Otherwise it runs
    ''' the select procedure for the current kind. It returns False when the connection does not
    ''' open or the query fails.
    ''' </summary>
    Public Function mChamarFicha() As Boolean

        'permite verificar se registo pode ser chamado
        If _stIDCodigo Is Nothing Or _stIDRamo Is Nothing _
            Or _stIDCompanhia Is Nothing _
            Or (_stIDApolice Is Nothing And cbDocumento.SelectedIndex >= 2) _
            Then
            preencherFormulario(Nothing)
            mChamarFicha = True
            Exit Function
        End If

        Dim scSelectAux As New SqlCommand(_arSelect(cbDocumento.SelectedIndex), pLigacao.conexao)
        scSelectAux.CommandType = CommandType.StoredProcedure

        configuraParametroID(scSelectAux)
        scSelectAux.Parameters.Add(criarParametro("Parquivado", SqlDbType.Bit, Nothing))
        scSelectAux.Parameters("@Parquivado").Direction = ParameterDirection.Output

        scSelectAux.Parameters.Add(criarParametro("PentidadeNome", SqlDbType.NVarChar, Nothing))
        ' A variable-length output parameter needs an explicit size; the entity name is limited to
        ' 150 characters.
        scSelectAux.Parameters("@PentidadeNome").Size = 150
        scSelectAux.Parameters("@PentidadeNome").Direction = ParameterDirection.Output

        Dim drDRAux As SqlDataReader

        If pLigacao.abrir Then
            Dim cnConsulta As New BD.Consultar

            If Not cnConsulta.executarReader(drDRAux, scSelectAux) Then
                pLigacao.fechar()

                cnConsulta.mostraErro(True)
            Else

                Call preencherFormulario(drDRAux)
                ' SqlCommand output parameters are only filled once the reader is closed, so the
                ' close must come before the two reads below.
                drDRAux.Close()
                ' The procedure is expected to set both outputs; a DBNull value would not convert
                ' here.
                lbArquivado.Visible = CType(scSelectAux.Parameters("@Parquivado").Value, Boolean)
                lbTomador.Text = CType(scSelectAux.Parameters("@PentidadeNome").Value, String)

                pLigacao.fechar()

                cnConsulta.mostraErro(True)

                mChamarFicha = True

            End If
        End If
    End Function

    ''' <summary>
    ''' Uses non-short-circuit And, so both dataCombo calls always run and add their messages to
    ''' stFalta. The policy rule checks _stIDApolice, which leApolice sets, and not the text box.
    ''' </summary>
    Private Function formValido() As Boolean

        Dim tituloApolice As String = ""
        If cbDocumento.SelectedIndex >= 2 Then
            tituloApolice = vbNewLine & "- Tem de preencher um apólice"
        End If

        Dim stFalta As String = ""
        formValido = txIDCodigo.Text.Trim() <> "" _
            And cbCompanhia.mValido _
            And cbRamo.mValido _
            And ((Not _stIDApolice Is Nothing And cbDocumento.SelectedIndex >= 2) Or cbDocumento.SelectedIndex < 2) _
            And dataCombo(cbMotivo, "T.Motivo", stFalta) _
            And dataCombo(cbColaborador, "Colaborador", stFalta)

        ' The message lists each general requirement, adds the policy line only for kinds 2 to 4,
        ' and ends with what dataCombo collected.
        mostrarErroValidacao(formValido, "- Tem de preencher o campo " & lbCodigo.Text.ToLower & vbNewLine & "- Tem de preencher uma companhia" & vbNewLine & "- Tem de preencher um ramo" & tituloApolice & vbNewLine & stFalta)
    End Function

    ''' <summary>
    ''' Adds the key parameters shared by the select procedure, INSERT and UPDATE. The code
    ''' parameter is named "PID" &amp; pNomeID, and the policy parameter is added only for indices 2
    ''' to 4.
    ''' </summary>
    Private Sub configuraParametroID(ByRef scSelectAux As SqlCommand)

        Dim stMovimento As String = CType(cbDocumento.SelectedItem, recursos.listaDocumento).pNomeID

        scSelectAux.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))

        scSelectAux.Parameters.Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
        scSelectAux.Parameters.Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
        scSelectAux.Parameters.Add(criarParametro("PID" & stMovimento, SqlDbType.NVarChar, _stIDCodigo))

        If cbDocumento.SelectedIndex >= 2 Then scSelectAux.Parameters.Add(criarParametro("PIDApolice", SqlDbType.NVarChar, _stIDApolice))

    End Sub

    ''' <summary>
    ''' Picks INSERT in add mode and UPDATE otherwise, for the current kind, then adds the keys and
    ''' the movement fields. It always returns True.
    ''' </summary>
    Private Function prepararGravacao(ByRef scComando As SqlCommand) As Boolean

        Dim stQueryAux As String
        If (pModo = ModoEdicao.Adicionar) Then
            stQueryAux = _arInsert(cbDocumento.SelectedIndex)
        Else
            stQueryAux = _arUpdate(cbDocumento.SelectedIndex)
        End If

        configuraParametroID(scComando) 'os IDs têm de ser os primeiros
        scComando.CommandText = stQueryAux
        'os controlos adicionais deve ser configurados aqui
        Dim stMovimento As String = CType(cbDocumento.SelectedItem, recursos.listaDocumento).pNomeMovimento
        Dim SCPAux As SqlParameterCollection = scComando.Parameters
        SCPAux.Add(criarParametro("PIDMotivo" & stMovimento, SqlDbType.NVarChar, cbMotivo.mValor1Seleccionado()))
        ' dataSemHoras removes the time part, so the saved date is the calendar day picked.
        SCPAux.Add(criarParametro("Pdt" & stMovimento, SqlDbType.DateTime, dataSemHoras(dpDtMovimento.Value)))
        SCPAux.Add(criarParametro("PIDColaborador", SqlDbType.NVarChar, cbColaborador.mValor1Seleccionado()))
        SCPAux.Add(criarParametro("Pobservacoes", SqlDbType.NVarChar, txObservacoes.Text.Trim()))

        Return True

    End Function

    ''' <summary>
    ''' leApolice must run before formValido because it may null _stIDApolice, which formValido
    ''' requires for kinds 2 to 4. Any early exit returns False, so btConfirmar does not clear the
    ''' form.
    ''' </summary>
    Private Function gravar() As Boolean
        If Not leApolice() Then Exit Function

        Dim stIDAgente As String = _stIDAgente
        Dim stIDCompanhia As String = _stIDCompanhia
        Dim stIDRamo As String = _stIDRamo
        Dim stIDApolice As String = _stIDApolice
        Dim stIDCodigo As String = _stIDCodigo

        If Not Me.formValido() Then Exit Function

        ' The licence check uses the table name of the current kind together with the mode.
        If Not _lcLicenca.mPodeGravar(_arTabela(cbDocumento.SelectedIndex), pModo) Then Return False


        Dim scComando As New SqlCommand("", pLigacao.conexao)
        prepararGravacao(scComando)

        If pLigacao.abrir Then
            Dim cnComando As New BD.Consultar
            cnComando.pMostraRegistosAfectos = True
            ' INSERT and UPDATE are also run through executarReader; the number of affected rows
            ' is shown.
            gravar = cnComando.executarReader(scComando)
            If gravar Then
                ' The log ids are built in the order agent, company, policy, ramo, code.
                Dim idsAux As New ArmazemIDs.IDsDevolucoes(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDCodigo)
                registarAccoes(pLigacao, pModo, pJanela, idsAux.pIDs)

                ' A second save of the same record becomes an UPDATE, although btConfirmar then
                ' clears the form after a successful save.
                pModo = ModoEdicao.Actualizar
            End If
            pLigacao.fechar()

            cnComando.mostraErro(True)
        End If

    End Function

    ''' <summary>
    ''' Changing the kind changes which keys apply. The policy controls are shown for kinds 2 to 4,
    ''' the motive combo is pointed at that kind's motive table, and the form is cleared because the
    ''' old keys no longer fit.
    ''' </summary>
    Private Sub cbDocumento_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDocumento.SelectedIndexChanged
        'de acordo com a escolhs configurar a forma e preencher outra info
        txIDApolice.Visible = cbDocumento.SelectedIndex >= 2
        lbIDApolice.Visible = cbDocumento.SelectedIndex >= 2
        ' The item's text becomes the code label, which formValido also uses in lower case in its
        ' message.
        lbCodigo.Text = CType(cbDocumento.SelectedItem.ToString(), String)
        lbDtMovimento.Text = "Dt." & CType(cbDocumento.SelectedItem, recursos.listaDocumento).pTituloMovimento

        Me.Text = CType(cbDocumento.SelectedItem, recursos.listaDocumento).pTituloMovimento & " de " & lbCodigo.Text

        'adaptar combo motivo para tabela devolucoes
        Dim stTabMotivo As String = CType(cbDocumento.SelectedItem, recursos.listaDocumento).pTabelaMotivo
        Dim stMovimento As String = CType(cbDocumento.SelectedItem, recursos.listaDocumento).pNomeMovimento

        With cbMotivo
            .pSelectSQL = "SELECT IDMotivo" & stMovimento & ", nome FROM motivos" & stTabMotivo

            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim _srCampo1 As QuaritixComboBox._srCamposEstructura

            _srCampo1.blTipoInteiro = False
            _srCampo1.stCampoSQL = "IDMotivo" & stMovimento
            .pCampo1 = _srCampo1
        End With
        limparFormulario()


    End Sub

    ''' <summary>
    ''' Shared by all key controls. Ramo, company and policy fields that are still Nothing are
    ''' filled from the controls, and the policy is checked only when leaving its own box. Nothing
    ''' happens while any key is blank or the policy is invalid. Otherwise the database is queried
    ''' only if a key differs. For example, with code "10" stored, typing "11" and leaving gives a
    ''' mismatch, so the keys are stored and mChamarFicha runs; leaving with "10" unchanged runs no
    ''' query.
    ''' </summary>
    Private Sub txIDs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIDCodigo.Leave, cbRamo.Leave, cbCompanhia.Leave, txIDApolice.Leave

        Dim idCodigoAux As String = txIDCodigo.Text.Trim()
        Dim idRamoAux As String = cbRamo.mValor1SeleccionadoStr(True)
        Dim idCompanhiaAux As String = cbCompanhia.mValor1SeleccionadoStr(True)
        Dim idApoliceAux As String = txIDApolice.Text.Trim

        If _stIDApolice Is Nothing And idApoliceAux <> "" And cbDocumento.SelectedIndex >= 2 Then
            _stIDApolice = idApoliceAux
        End If

        If _stIDRamo Is Nothing And idRamoAux <> "" Then
            _stIDRamo = idRamoAux
        End If
        If _stIDCompanhia Is Nothing And idCompanhiaAux <> "" Then
            _stIDCompanhia = idCompanhiaAux
        End If

        prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)

        Dim temApoliceValida As Boolean = True
        If sender Is txIDApolice Then temApoliceValida = leApolice()

        'ha campos a null?
        If idCodigoAux = "" Or idCodigoAux Is Nothing Or idCompanhiaAux = "" Or idCompanhiaAux = Nothing Or idRamoAux = "" Or idRamoAux = Nothing _
            Or (idApoliceAux = "" Or idApoliceAux Is Nothing) And cbDocumento.SelectedIndex >= 2 Or Not temApoliceValida Then
        ElseIf _stIDCodigo <> idCodigoAux Or _stIDCompanhia <> idCompanhiaAux Or _stIDRamo <> idRamoAux Or (_stIDApolice <> idApoliceAux And cbDocumento.SelectedIndex >= 2) Then
            'é preciso ir a bd buscar os dados (so se alteram as chaves)
            _stIDCodigo = idCodigoAux
            _stIDRamo = cbRamo.mValor1SeleccionadoStr(True)
            _stIDCompanhia = cbCompanhia.mValor1SeleccionadoStr(True)
            _stIDApolice = idApoliceAux

            Me.mChamarFicha()
        End If

    End Sub

    '##################################################
    'Tratamento dos clicks

    Private Sub Fechar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        ' Clears to add mode with no keys.
        preencherFormulario(Nothing)
    End Sub

    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        ' Reads again using the stored key fields, not the current control text.
        Call mChamarFicha()
    End Sub


    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        ' After a successful save the form is cleared for the next entry.
        If gravar() Then
            btNovo_Click(sender, e)
        End If
    End Sub

    Private Sub btFicha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFicha.Click
        ' Opening the source document needs a saved record, so this only works in update mode.
        If pModo <> ModoEdicao.Actualizar Then
            MessageBox.Show("Tem de criar um registo", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Proposals and policies pass the code as their own id with no policy; receipts, reversals
        ' and claims pass the policy together with the code.
        Select Case cbDocumento.SelectedIndex
            Case 0
                Dim idsAux As New ArmazemIDs.IDsPropostas(_stIDAgente, _stIDCompanhia, _stIDCodigo, _stIDRamo)
                ArmazemIDs.IDsPropostas.mFicha(idsAux, _fmPrincipal, False)
            Case 1
                Dim idsAux As New ArmazemIDs.IDsApolices(_stIDAgente, _stIDCompanhia, _stIDCodigo, _stIDRamo)
                ArmazemIDs.IDsApolices.mFicha(idsAux, _fmPrincipal, False)
            Case 2
                Dim idsAux As New ArmazemIDs.IDsPremios(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDCodigo, False)
                ArmazemIDs.IDsPremios.mFicha(idsAux, _fmPrincipal, False)
            Case 3
                Dim idsAux As New ArmazemIDs.IDsEstornos(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDCodigo, False)
                ArmazemIDs.IDsEstornos.mFicha(idsAux, _fmPrincipal, False)
            Case 4
                Dim idsAux As New ArmazemIDs.IDsSinistros(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDCodigo, False)
                ArmazemIDs.IDsSinistros.mFicha(idsAux, _fmPrincipal, False)
        End Select

    End Sub

    Private Sub btAjuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAjuda.Click

        ' Proposals and policies open the rescission help topic; the other kinds open the return
        ' topic.
        If cbDocumento.SelectedIndex < 2 Then
            abrirAjuda(Me, "rescindir")
        Else
            abrirAjuda(Me, "devolucao")
        End If

    End Sub

End Class
End Namespace
