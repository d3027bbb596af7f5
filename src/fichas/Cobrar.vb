' Implements a form that finds, creates and updates charge rows linked to a receipt, a reversal or
' a claim. cbDocumento's SelectedIndex picks the matching entry from three parallel arrays of
' tables, select and insert procedures and UPDATE texts. The private key fields are filled by
' txIDs_Leave, the barcode box or the public properties, and then read by mChamarFicha to run the
' select procedure. preencherFormulario turns the reader into either an editable record or a
' new-record proposal. gravar validates the form, builds the insert or update command through
' prepararGravacao and configuraParametroID, reads back the new charge number and switches the
' form to update mode.
Imports System.Data.SqlClient
Imports seguros.Quaritix
Imports seguros.Apoio

Namespace fichas
Public Class Cobrar
    Inherits Quaritix.QuaritixForm

    ''' <summary>
    ''' Current record key. A Long field compared with Nothing is compared with 0, so _lgIDCobranca
    ''' = 0 means no charge number is known yet.
    ''' </summary>
    Private _stIDAgente As String, _stIDCodigo As String, _stIDCompanhia As String, _stIDRamo As String, _stIDApolice As String, _lgIDCobranca As Long
    ''' <summary>
    ''' Display names used to reseed the company and ramo combos after a clear. A non-empty
    ''' _stNomeRamo also tells preencherFormulario, on an add-mode first call, to keep the keys
    ''' instead of wiping them.
    ''' </summary>
    Private _stNomeCompanhia As String = "", _stNomeRamo As String = ""
    ''' <summary>
    ''' Table names indexed by cbDocumento.SelectedIndex (0 receipt, 1 reversal, 2 claim), used only
    ''' for the licence check in gravar. All four arrays and the cbDocumento items must stay in the
    ''' same order.
    ''' </summary>
    Private _arTabela() As String = New String() {"recibosCobrancas", "estornosCobrancas", "sinistrosCobrancas"}
    Private _arSelect() As String = New String() {"recibosCobrancas_select", "estornosCobrancas_select", "sinistrosCobrancas_select"}
    Private _arInsert() As String = New String() {"recibosCobrancas_insert", "estornosCobrancas_insert", "sinistrosCobrancas_insert"}
    Private _arUpdate() As String = New String() {"UPDATE recibosCobrancas SET dtCobranca =@PdtCobranca, valor =@Pvalor, IDTipoCobranca =@PIDTipoCobranca, descricao =@Pdescricao, entidade =@Pentidade, numeroDoc =@PnumeroDoc, dtDoc =@PdtDoc, valorDoc =@PvalorDoc, observacoes =@Pobservacoes, IDColaborador =@PIDColaborador, aparecePrestacao =@PaparecePrestacao WHERE (IDAgente = @PIDAgente) AND (IDRecibo = @PIDRecibo) AND (IDRamo = @PIDRamo) AND (IDApolice = @PIDApolice) AND (IDCompanhia = @PIDCompanhia) AND (IDCobranca = @PIDCobranca)", _
                                "UPDATE estornosCobrancas SET dtCobranca =@PdtCobranca, valor =@Pvalor, IDTipoCobranca =@PIDTipoCobranca, descricao =@Pdescricao, entidade =@Pentidade, numeroDoc =@PnumeroDoc, dtDoc =@PdtDoc, valorDoc =@PvalorDoc, observacoes =@Pobservacoes, IDColaborador =@PIDColaborador, aparecePrestacao =@PaparecePrestacao WHERE (IDAgente = @PIDAgente) AND (IDEstorno = @PIDEstorno) AND (IDRamo = @PIDRamo) AND (IDApolice = @PIDApolice) AND (IDCompanhia = @PIDCompanhia) AND (IDCobranca = @PIDCobranca)", _
                                "UPDATE sinistrosCobrancas SET dtCobranca =@PdtCobranca, valor =@Pvalor, IDTipoCobranca =@PIDTipoCobranca, descricao =@Pdescricao, entidade =@Pentidade, numeroDoc =@PnumeroDoc, dtDoc =@PdtDoc, valorDoc =@PvalorDoc, observacoes =@Pobservacoes, IDColaborador =@PIDColaborador, aparecePrestacao =@PaparecePrestacao WHERE (IDAgente = @PIDAgente) AND (IDSinistro = @PIDSinistro) AND (IDRamo = @PIDRamo) AND (IDApolice = @PIDApolice) AND (IDCompanhia = @PIDCompanhia) AND (IDCobranca = @PIDCobranca)"}

    Public Sub New()

        MyBase.New()

        'Chamada exigida por Windows Form Designer.
        InitializeComponent()

        ' The item order fixes the index used for every array lookup and for the Select Case in
        ' btFicha_Click.
        With Me.cbDocumento.Items
            .Clear()
            .Add(New recursos.listaDocumento("Prémio", "Recibo", "Cobranca", "Cobrança", "cobrancasTipos"))
            .Add(New recursos.listaDocumento("Estorno", "Estorno", "Cobranca", "Cobrança", "cobrancasTipos"))
            .Add(New recursos.listaDocumento("Sinistro", "Sinistro", "Cobranca", "Cobrança", "cobrancasTipos"))
        End With

    End Sub
    ''' <summary>
    ''' Must run after pLigacao is set, because each combo takes its connection or connection string
    ''' from it. stIDAgenteAux limits the company list to that agent.
    ''' </summary>
    Public Sub configuracoes(ByVal stIDAgenteAux As String)
        Dim srCompanhia1, srCompanhia2, srRamo1, srRamo2, srTipoCobranca1, srTipoCobranca2, srColaborador1, srColaborador2 As QuaritixComboBox._srCamposEstructura

        With cbCompanhia
            .pLigacao = Me.pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
            ' The agent id is concatenated into SQL text, so each single quote is doubled; for
            ' example O'X becomes O''X.
            .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            srCompanhia1.blTipoInteiro = False
            srCompanhia1.stCampoSQL = "IDCompanhia"
            .pCampo1 = srCompanhia1
            srCompanhia2.blTipoInteiro = False
            srCompanhia2.stCampoSQL = "nomeAbreviado"
            .pCampo2 = srCompanhia2
            .mPreencheLista(True)
        End With

        With cbRamo
            .pLigacao = Me.pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDRamo, nome FROM ramos"
            .pWhereSQL = ""
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            srRamo1.blTipoInteiro = False
            srRamo1.stCampoSQL = "IDRamo"
            .pCampo1 = srRamo1
            srRamo2.blTipoInteiro = False
            srRamo2.stCampoSQL = "nome"
            .pCampo2 = srRamo2
            .mPreencheLista(True)
        End With

        ' Type and collaborator get their own BD.Ligacao that copies only the connection string
        ' instead of sharing Me.pLigacao.
        With Me.cbTipoCobranca
            .pLigacao = New BD.Ligacao
            .pLigacao.ligacaoString = Me.pLigacao.ligacaoString
            ' These two combos may be left empty; formValido checks them through dataCombo.
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDTipoCobranca, nome FROM cobrancasTipos"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            srTipoCobranca1.blTipoInteiro = False
            srTipoCobranca1.stCampoSQL = "IDTipoCobranca"
            .pCampo1 = srTipoCobranca1
            srTipoCobranca2.blTipoInteiro = False
            srTipoCobranca2.stCampoSQL = "nome"
            .pCampo2 = srTipoCobranca2
            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With

        With Me.cbColaborador
            .pLigacao = New BD.Ligacao
            .pLigacao.ligacaoString = Me.pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDColaborador, nome FROM colaboradores"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            srColaborador1.blTipoInteiro = False
            srColaborador1.stCampoSQL = "IDColaborador"
            .pCampo1 = srColaborador1
            srColaborador2.blTipoInteiro = False
            srColaborador2.stCampoSQL = "nome"
            .pCampo2 = srColaborador2
            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With

    End Sub

#Region " Campos "

    ''' <summary>
    ''' The properties below only read and write the key fields; a caller sets them and then calls
    ''' mChamarFicha to load the matching charge.
    ''' </summary>
    Public Property pIDAgente() As String
        Get
            pIDAgente = _stIDAgente
        End Get
        Set(ByVal Value As String)
            _stIDAgente = Value
        End Set
    End Property
    Public Property pIDCompanhia() As String
        Get
            pIDCompanhia = _stIDCompanhia
        End Get
        Set(ByVal Value As String)
            _stIDCompanhia = Value
        End Set
    End Property
    Public Property pIDRamo() As String
        Get
            pIDRamo = _stIDRamo
        End Get
        Set(ByVal Value As String)
            _stIDRamo = Value
        End Set
    End Property
    Public Property pIDApolice() As String
        Get
            pIDApolice = _stIDApolice
        End Get
        Set(ByVal Value As String)
            _stIDApolice = Value
        End Set
    End Property
    Public Property pIDCodigo() As String
        Get
            pIDCodigo = _stIDCodigo
        End Get
        Set(ByVal Value As String)
            _stIDCodigo = Value
        End Set
    End Property
    Public Property pIDCobranca() As Long
        Get
            pIDCobranca = _lgIDCobranca
        End Get
        Set(ByVal Value As Long)
            _lgIDCobranca = Value
        End Set
    End Property
    Public Property pNomeCompanhia() As String
        Get
            pNomeCompanhia = _stNomeCompanhia
        End Get
        Set(ByVal Value As String)
            _stNomeCompanhia = Value
        End Set
    End Property
    Public Property pNomeRamo() As String
        Get
            pNomeRamo = _stNomeRamo
        End Get
        Set(ByVal Value As String)
            _stNomeRamo = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Only the Boolean result of analisaApolice is used. On failure _stIDApolice is cleared, which
    ''' makes formValido reject the form.
    ''' </summary>
    Private Function leApolice() As Boolean
        Dim stTexto As String, stIDApolice As String

        leApolice = analisaApolice(_stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo.mValor1SeleccionadoStr(True), txIDApolice.Text, stIDApolice, stTexto, pLigacao, pModo)
        If Not leApolice Then _stIDApolice = Nothing

    End Function

    ''' <summary>
    ''' Clears the whole form but keeps the company, ramo, policy and code, so another charge for
    ''' the same document can be entered. _lgIDCobranca is not restored; preencherFormulario sets it
    ''' right after the call.
    ''' </summary>
    Private Sub limpaMasRestaura()
        Dim stIDCompanhia As String, stIDRamo As String, _
                stIDApolice As String
        Dim stIDCodigo As String

        'guarda valores a restaurar
        stIDCompanhia = _stIDCompanhia
        stIDRamo = _stIDRamo
        stIDApolice = _stIDApolice
        stIDCodigo = _stIDCodigo

        ' limparFormulario sets the four key fields to Nothing, so they must be saved before this
        ' call and restored after it.
        limparFormulario()

        _stIDCompanhia = stIDCompanhia
        _stIDRamo = stIDRamo
        _stIDApolice = stIDApolice
        _stIDCodigo = stIDCodigo

        ' Setting the initial values and refilling the lists makes each combo show the restored id
        ' together with its stored name.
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

        ' Runs after the company combo is refilled, so prepararRamo receives the restored company.
        Call prepararRamo(False, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), Me.cbRamo)

        'este serve para o processo automático e evitar ser apagado.
        _stNomeRamo = Nothing

    End Sub
    ''' <summary>
    ''' Resets to add mode and zeroes every key, yet keeps the document fields when chMemoDoc is
    ''' checked and the collaborator when chMemoColaborador is checked.
    ''' </summary>
    Private Sub limparFormulario()

        pModo = ModoEdicao.Adicionar
        _lgIDCobranca = Nothing
        _stIDCodigo = Nothing
        Me._stIDCompanhia = Nothing
        Me._stIDRamo = Nothing
        Me._stIDApolice = Nothing
        ' Setting -1 before 0 makes the assignment to 0 a real change even when index 0 was
        ' already selected.
        Me.cbIDCobranca.SelectedIndex = -1
        Me.cbIDCobranca.SelectedIndex = 0
        Me.cbCompanhia.mLimpar(True)
        Me.cbCompanhia.mPreencheLista(True)

        ' stIDTipoCobranca and stIDColaborador hold SelectedIndex values, not ids, so they are
        ' restored by index.
        Dim stIDTipoCobranca As Integer, stIDColaborador As Integer, stNumeroDoc As String, stEntidade As String, _
                            stDtDoc As String, stValorDoc As String
        Dim blMemoDoc As Boolean, blMemoColaborador As Boolean

        'guarda campos a restaurar
        stIDTipoCobranca = cbTipoCobranca.SelectedIndex
        stIDColaborador = cbColaborador.SelectedIndex
        stNumeroDoc = txNumeroDoc.Text
        stEntidade = txEntidade.Text
        stDtDoc = txDtDoc.Text
        stValorDoc = txValorDoc.Text
        blMemoDoc = chMemoDoc.Checked
        blMemoColaborador = chMemoColaborador.Checked

        'limpa
        Call preencherControlos(Me.Controls, Nothing)

        'repoe campos
        If blMemoDoc Then
            If cbTipoCobranca.Items.Count >= stIDTipoCobranca Then cbTipoCobranca.SelectedIndex = stIDTipoCobranca
            txNumeroDoc.Text = stNumeroDoc
            txEntidade.Text = stEntidade
            txDtDoc.Text = stDtDoc
            txValorDoc.Text = stValorDoc
            chMemoDoc.Checked = True
        End If

        If blMemoColaborador Then
            If cbColaborador.Items.Count >= stIDColaborador Then cbColaborador.SelectedIndex = stIDColaborador
            chMemoColaborador.Checked = True
        End If

        Me.lbArquivado.Visible = False
        Me.btFicha.Enabled = False
        Me.lbTomador.Text = String.Empty
        Call prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), Me.cbRamo)
        pPrimeiraChamada = False

    End Sub
    ''' <summary>
    ''' Returns False only in edit mode when the reader has no row, which mChamarFicha reports as
    ''' not found. A Nothing reader clears the form and counts as success.
    ''' </summary>
    Private Function preencherFormulario(ByVal drAux As SqlClient.SqlDataReader) As Boolean

        Dim blDadosValidos As Boolean = True
        'drAux=Nothing limpa os objectos e pode ser criado de raiz
        'drAux(i)=Nothing usado para vazios

        If drAux Is Nothing Then
            'valores estavam inválidos, limpar
            limparFormulario()
            Return blDadosValidos
        End If

        Dim reader As Boolean

        reader = drAux.Read()

        ' In add mode the select result carries the keys and a proposed next charge number rather
        ' than an existing charge.
        If pModo = ModoEdicao.Adicionar Then
            If pPrimeiraChamada Then
                ' On the first call after a clear, a remembered ramo name keeps the company, ramo,
                ' policy and code. Without it the form is cleared and the reader is ignored.
                If _stNomeRamo <> Nothing Then
                    'esta primeira chamada limpa tudo mas restaura os identificativos da companhia e cliente para facilitar a introdução de uma apólice nova
                    limpaMasRestaura()
                Else
                    limparFormulario()
                    Return blDadosValidos
                End If
            End If

            'Inserir
            _stIDAgente = drAux("IDAgente").ToString
            ' Keys and names come from the reader so that limpaMasRestaura can reseed the combos
            ' with them.
            _stIDCompanhia = drAux("IDCompanhia").ToString
            _stIDRamo = drAux("IDRamo").ToString
            _stIDApolice = drAux("IDApolice").ToString
            _stIDCodigo = drAux("IDCodigo").ToString
            _stNomeCompanhia = drAux("companhiaNome").ToString
            _stNomeRamo = drAux("ramoNome").ToString
            '---------------------------------
            'no select foi devolvido o totalizador com o nome IDCobrança, preenchendo-se com valor 1.
            'tenta preencher um novo valor para actualizar a tabela de identificadores de objectos que gera códigos automaticamente

            limpaMasRestaura()
            ' A null charge number proposes 1. For example, a value of 4 in the column is shown as
            ' 4, and a DBNull is shown as 1.
            If IsDBNull(drAux("IDCobranca")) Then
                _lgIDCobranca = 1
            Else
                _lgIDCobranca = drAux("IDCobranca")
            End If
            Me.cbIDCobranca.Text = _lgIDCobranca
            Me.lbArquivado.Visible = drAux.GetBoolean(drAux.GetOrdinal("arquivado"))
            Me.lbTomador.Text = drAux.Item("EntidadeNome").ToString()
            ' The outstanding amount (FaltaPagar) pre-fills the amount to charge.
            Me.txValor.Text = drAux.Item("FaltaPagar").ToString()
        Else
            ' No row in edit mode means the requested charge does not exist; the form is reset and
            ' False is returned.
            If Not reader Then
                'Valores por defeito
                limparFormulario()
                Return False
            End If

            'Editar
            Call preencherControlos(Me.Controls, drAux)

            Me.cbIDCobranca.Text = drAux.Item("IDCobranca").ToString
            Me.lbTomador.Text = drAux.Item("EntidadeNome").ToString()
            Me.lbArquivado.Visible = drAux.GetBoolean(drAux.GetOrdinal("arquivado"))

            pModo = ModoEdicao.Actualizar
            Me.btFicha.Enabled = True
            pPrimeiraChamada = False
        End If
        ' The barcode is cleared after each load so it does not drive the next lookup.
        Me.txCodBarras.Text = String.Empty

        Return blDadosValidos

    End Function

    ''' <summary>
    ''' Public entry point for loading a record. It returns True whenever the select ran, even if
    ''' nothing was found, and returns False (the default) when the connection or the query fails.
    ''' </summary>
    Public Function mChamarFicha() As Boolean
        'chama manualmente a ficha

        'não procura se não tiver valores minimos só limpa
        If (_stIDCodigo Is Nothing Or _
                _stIDRamo Is Nothing Or _
                _stIDCompanhia Is Nothing Or _
                _stIDApolice Is Nothing) And _
            (_lgIDCobranca = Nothing Or _
                _lgIDCobranca = 0) And _
            txCodBarras.Text = String.Empty Then
            preencherFormulario(Nothing)
            Return True
        End If

        Dim blRet As Boolean

        ' The select procedure is chosen by document type, and its parameters include the barcode.
        Dim cmSELECT As New SqlCommand(_arSelect(Me.cbDocumento.SelectedIndex), Me.pLigacao.conexao)
        With cmSELECT
            .CommandType = CommandType.StoredProcedure
            configuraParametroID(cmSELECT, True)

            If Me.pLigacao.abrir Then
                Dim cn As New BD.Consultar, drAux As SqlClient.SqlDataReader
                If cn.executarReader(drAux, cmSELECT) Then

                    Me.pModo = ModoEdicao.Adicionar

                    'Abrir o reader e verificar se deu para preencher o formulário
                    If drAux.FieldCount > 11 Then Me.pModo = ModoEdicao.Actualizar

                    blRet = Me.preencherFormulario(drAux)

                    ' The connection is closed before any error dialog is shown.
                    Me.pLigacao.fechar()
                    cn.mostraErro(True)

                    If Not blRet Then
                        Erro.mMostrar("Não encontrado", "Registo não encontrado", "Pode criar novo", Erro.IconCaixa.Informacao)
                    End If
                    'returna sempre true houve dados encontrado
                    Return True
                Else
                    Me.pLigacao.fechar()
                    cn.mostraErro(True)
                End If
            End If
        End With

    End Function
    Public Sub mRefrescaCbIDCobranca()
        ' Writes the number back only when it is non-zero, so an empty combo is not overwritten
        ' with 0.
        If _lgIDCobranca <> Nothing And _lgIDCobranca <> 0 Then cbIDCobranca.Text = _lgIDCobranca
    End Sub

    Private Function formValido() As Boolean

        Dim stMsg As String = ""
        ' VB's And evaluates every operand, so every validator runs and each failure message is
        ' appended to stMsg before the combined message is shown.
        formValido = txIDCodigo.Text.Trim <> "" And _
                cbCompanhia.mValido() And _
                cbRamo.mValido() And _
                Not _stIDApolice Is Nothing And _
                dataCombo(Me.cbTipoCobranca, "T.Cobrança", stMsg) And _
                dataCombo(Me.cbColaborador, "Colaborador", stMsg) And _
                dataValida(txDtDoc.Text, "Dt.Documento", stMsg) And _
                numeroValido(Me.txValor.Text, "Valor a cobrar", stMsg, True) And _
                numeroValido(Me.txValorDoc.Text, "Valor do documento", stMsg, True)

        ' The fixed list of required fields is always part of the message, followed by whatever
        ' the validators added.
        mostrarErroValidacao(formValido, "- Tem de preencher o campo " & Me.lbCodigo.Text.ToLower & vbCrLf & "- Tem de preencher uma companhia" & vbCrLf & "- Tem de preencher um ramo" & vbCrLf & "- Tem de preencher um apólice" & stMsg)

    End Function
    ''' <summary>
    ''' Adds the key parameters shared by select, insert and update. The barcode is included only
    ''' for the select. A charge number of 0 is sent as DBNull.
    ''' </summary>
    Private Sub configuraParametroID(ByRef scSelectAux As SqlClient.SqlCommand, ByVal blComCodBarrasAux As Boolean)
        Dim stAuxNomeCampoID As String = CType(Me.cbDocumento.SelectedItem, recursos.listaDocumento).pNomeID
        With scSelectAux.Parameters
            .Add(criarParametro("PIDAgente", SqlDbType.VarChar, _stIDAgente))
            .Add(criarParametro("PIDCompanhia", SqlDbType.VarChar, _stIDCompanhia))
            .Add(criarParametro("PIDRamo", SqlDbType.VarChar, _stIDRamo))
            ' The parameter name depends on the document type, for example PID plus the selected
            ' item's pNomeID.
            .Add(criarParametro("PID" & stAuxNomeCampoID, SqlDbType.VarChar, _stIDCodigo)) 'IDPremio,IDRecibo, idEstorno...
            .Add(criarParametro("PIDApolice", SqlDbType.VarChar, _stIDApolice))
            If blComCodBarrasAux Then
                .Add(criarParametro("PcodBarras", SqlDbType.VarChar, txCodBarras.Text))
            End If
            If _lgIDCobranca = Nothing Or _lgIDCobranca = 0 Then
                .Add(criarParametro("PIDCobranca", SqlDbType.BigInt, DBNull.Value))
            Else
                .Add(criarParametro("PIDCobranca", SqlDbType.BigInt, _lgIDCobranca))
            End If
        End With
    End Sub
    ''' <summary>
    ''' Add mode uses the insert procedure. Update mode keeps the command's default text type and
    ''' runs the UPDATE statement, which refers to the same parameters by @ name.
    ''' </summary>
    Private Function prepararGravacao(ByRef scComando As SqlClient.SqlCommand) As Boolean
        'preenche valores comuns aos dois tipos de insert
        Dim stIns As String
        If pModo = ModoEdicao.Adicionar Then
            stIns = _arInsert(Me.cbDocumento.SelectedIndex)
            scComando.CommandType = CommandType.StoredProcedure
        Else
            stIns = _arUpdate(Me.cbDocumento.SelectedIndex)
        End If

        configuraParametroID(scComando, False)
        scComando.CommandText = stIns

        Dim stAuxMovimento As String = CType(Me.cbDocumento.SelectedItem, recursos.listaDocumento).pNomeMovimento
        With scComando.Parameters
            .Add(criarParametro("PIDTipoCobranca", SqlDbType.VarChar, Me.cbTipoCobranca.mValor1Seleccionado))
            .Add(criarParametro("PdtCobranca", SqlDbType.DateTime, dataSemHoras(Me.dpDtCobranca.Value)))
            .Add(criarParametro("PIDColaborador", SqlDbType.VarChar, Me.cbColaborador.mValor1Seleccionado))
            .Add(criarParametro("Pdescricao", SqlDbType.VarChar, txDescricao.Text.Trim))
            .Add(criarParametro("Pentidade", SqlDbType.VarChar, txEntidade.Text.Trim))
            .Add(criarParametro("PnumeroDoc", SqlDbType.VarChar, txNumeroDoc.Text.Trim))
            ' Date and numeric fields are passed as raw text and converted when the command
            ' executes; formValido has already checked them.
            .Add(criarParametro("PdtDoc", SqlDbType.DateTime, txDtDoc.Text.Trim))
            .Add(criarParametro("Pvalor", SqlDbType.Float, txValor.Text.Trim))
            .Add(criarParametro("PvalorDoc", SqlDbType.Float, txValorDoc.Text.Trim))
            .Add(criarParametro("Pobservacoes", SqlDbType.VarChar, txObservacoes.Text.Trim))
            ' The check box is sent as 1 or 0 for the bit column.
            .Add(criarParametro("PaparecePrestacao", SqlDbType.Bit, IIf(Me.chAparecePrestacao.Checked, 1, 0)))
        End With
        ' Always returns True; failures surface only when gravar executes the command.
        Return True

    End Function
    ''' <summary>
    ''' Order matters: the policy is re-read first, then the form is validated and the licence
    ''' checked, and only then is the command built. Any early exit returns False.
    ''' </summary>
    Private Function gravar() As Boolean

        If Not leApolice() Then Exit Function

        Dim stIDAgenteAux As String, _
                    stIDCompanhiaAux As String, stIDRamoAux As String, stIDApoliceAux As String, _
                    stIDCodigoAux As String, lgIDCobrancaAux As Long
        stIDAgenteAux = _stIDAgente
        stIDCompanhiaAux = _stIDCompanhia
        stIDRamoAux = _stIDRamo
        stIDApoliceAux = _stIDApolice
        stIDCodigoAux = _stIDCodigo
        ' The charge number before saving is kept so that a different number assigned by the
        ' insert can be reported.
        lgIDCobrancaAux = _lgIDCobranca

        If Not formValido() Then
            Exit Function
        End If

        ' The licence is checked per table and per mode (insert or update).
        If Not _lcLicenca.mPodeGravar(_arTabela(Me.cbDocumento.SelectedIndex), pModo) Then Exit Function

        Dim cmGravar As New SqlClient.SqlCommand("", pLigacao.conexao), blProcessado As Boolean
        prepararGravacao(cmGravar)

        If pModo = ModoEdicao.Adicionar Then
            'tratar do código autoincrementado
            cmGravar.Parameters.Item("@PIDCobranca").Direction = ParameterDirection.Output
        End If

        If pLigacao.abrir() Then
            With New BD.Consultar
                .pMostraRegistosAfectos = True
                blProcessado = .executarReader(cmGravar)

                If blProcessado Then
                    If pModo = ModoEdicao.Adicionar Then
                        ' The new charge number is read only after a successful insert; an update
                        ' keeps the existing one.
                        _lgIDCobranca = CType(cmGravar.Parameters.Item("@PIDCobranca").Value, Long)
                    End If

                    'guarda o processado
                    Dim ids As New ArmazemIDs.IDsCobrancasRecibos(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDCodigo, _lgIDCobranca)
                    ' The logged action uses the keys as they stand after the save, including the
                    ' new charge number.
                    registarAccoes(pLigacao, pModo, pJanela, ids.pIDs)

                    ' After a successful save the record exists, so later saves of the same form
                    ' become updates.
                    pModo = ModoEdicao.Actualizar
                End If

                pLigacao.fechar()
                .mostraErro(True)
            End With

            ' For example, if the form showed 3 and the procedure assigned 5, the user is told the
            ' id became 5 instead of 3.
            If lgIDCobrancaAux <> _lgIDCobranca Then
                MessageBox.Show("O identificador ficou " & _lgIDCobranca & " em vez de " & lgIDCobrancaAux, AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End If

        Return blProcessado

    End Function
    ''' <summary>
    ''' Changing the document type changes the label, the title and which arrays are used, so the
    ''' form is cleared to drop keys of the previous type.
    ''' </summary>
    Private Sub cbDocumento_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDocumento.SelectedIndexChanged
        Me.lbCodigo.Text = Me.cbDocumento.SelectedItem.ToString
        Me.Text = CType(Me.cbDocumento.SelectedItem, recursos.listaDocumento).pTituloMovimento & " de " & Me.lbCodigo.Text
        limparFormulario()
    End Sub


    'Evento acionado no Leave dos vários comboboxes que
    'indentificam um documento nos diversos formulários
    Private Sub txIDs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txIDApolice.Leave, _
    cbRamo.Leave, _
    cbIDCobranca.Leave, _
    cbCompanhia.Leave, _
    txIDCodigo.Leave

        ' Reads the current values of all identifying controls, whichever control fired the event.
        Dim stIDCodigo As String = txIDCodigo.Text.Trim
        Dim stIDRamo As String = cbRamo.mValor1SeleccionadoStr(True)
        Dim stIDCompanhia As String = cbCompanhia.mValor1SeleccionadoStr(True)
        Dim stIDApolice As String = txIDApolice.Text.Trim
        Dim stIDCobranca As String = cbIDCobranca.Text.Trim
        Dim blApoliceValida As Boolean
        Dim stMsg As String = ""
        Me.txCodBarras.Text = String.Empty

        'itndenifica qual o controle
        'para decidir se valida ou não a apólice,
        'visto que se certifica que o controle de leave tem valor para poder avançar

        If Not numeroValido(stIDCobranca, "", stMsg, False) Then
            stIDCobranca = Nothing
        End If
        ' Leaving the company refreshes the ramo list through prepararRamo before anything else is
        ' checked.
        If sender Is cbCompanhia Then
            prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), Me.cbRamo)
        End If

        blApoliceValida = True
        ' The policy is validated only when its own box is left; otherwise it counts as valid.
        If sender Is txIDApolice Then
            blApoliceValida = leApolice()
        End If

        ' Nothing is loaded until company, ramo, policy, code and a valid policy are all present.
        If stIDCodigo = "" Or stIDCodigo Is Nothing Or stIDCompanhia = "" Or stIDCompanhia = Nothing Or stIDRamo = "" Or stIDRamo = Nothing Or stIDApolice = "" Or stIDApolice Is Nothing Or Not _
                blApoliceValida Then
            Exit Sub
        Else
            ' The record is reloaded only when some key differs from the stored one, so tabbing
            ' through unchanged fields runs no query.
            If _stIDCodigo <> stIDCodigo _
                Or (_stIDCompanhia <> stIDCompanhia) _
                Or (_stIDRamo <> stIDRamo) _
                Or (_stIDApolice <> stIDApolice) _
                Or _lgIDCobranca <> CLng(stIDCobranca) _
            Then

                _stIDCodigo = stIDCodigo
                ' The stored keys are updated before mChamarFicha, which reads them from the
                ' fields.
                _stIDRamo = cbRamo.mValor1SeleccionadoStr(True)
                _stIDCompanhia = cbCompanhia.mValor1SeleccionadoStr(True)
                _stIDApolice = stIDApolice
                _lgIDCobranca = stIDCobranca
                Me.mChamarFicha()

            End If

        End If

    End Sub

    Private Sub Fechar_Click(ByVal sender As Object, _
                            ByVal e As EventArgs) _
                Handles btFechar.Click
        Close()
    End Sub
    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        ' A Nothing reader clears the form, starting a new charge.
        preencherFormulario(Nothing)
    End Sub
    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        Me.mChamarFicha()
    End Sub
    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        ' After a successful save the form is cleared for the next entry, which also returns it to
        ' add mode.
        If gravar() Then Call btNovo_Click(sender, e)
    End Sub
    Private Sub btFicha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFicha.Click
        ' A related document can be opened only for a saved charge, which is one in update mode.
        If pModo <> ModoEdicao.Actualizar Then
            MessageBox.Show("Tem de criar uma cobrança", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The cases follow the order of cbDocumento's items: receipt (premium), reversal, claim.
        Select Case Me.cbDocumento.SelectedIndex

            Case 0
                Dim idsPremio As New ArmazemIDs.IDsPremios(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDCodigo, False)
                ArmazemIDs.IDsPremios.mFicha(idsPremio, _fmPrincipal, False)

            Case 1
                Dim idsEstorno As New ArmazemIDs.IDsEstornos(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDCodigo, False)
                ArmazemIDs.IDsEstornos.mFicha(idsEstorno, _fmPrincipal, False)

            Case 2
                Dim idsSinistro As New ArmazemIDs.IDsSinistros(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDCodigo, False)
                ArmazemIDs.IDsSinistros.mFicha(idsSinistro, _fmPrincipal, False)

        End Select

    End Sub

    Private Sub txCodBarras_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txCodBarras.KeyUp
        ' A barcode reader ends its input with Enter; a non-empty box starts the lookup, and the
        ' box is then emptied.
        If e.KeyCode = Keys.Enter And txCodBarras.Text <> String.Empty Then
            Me.mChamarFicha()
            txCodBarras.Text = String.Empty
        End If
    End Sub
    Private Sub txCodBarras_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txCodBarras.Enter
        Dicas.mTexto("Utilize o seu leitor de códigos de barras com o recibo respectivo. Prima ""ENTER"" caso este não seja accionado automaticamente.")
    End Sub
    Private Sub txCodBarras_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txCodBarras.Leave
        ' Emptying the box on leave keeps an old barcode out of mChamarFicha's check for missing
        ' keys.
        txCodBarras.Text = String.Empty
    End Sub

    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        abrirAjuda(Me, "cobrancas")
    End Sub

    Private Sub txNumeroDoc_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txNumeroDoc.KeyUp
        ' Typing a document number fills an empty document date with today's date in the short
        ' date format.
        If Me.txDtDoc.Text = String.Empty Then Me.txDtDoc.Text = Now.ToShortDateString
    End Sub
End Class
End Namespace
