' Records an approval against a proposal identified by agent, company, ramo and proposal number,
' and loads an existing approval when that key is typed in. configuracoes must run first, after
' pLigacao is set, to fill the four combo boxes. Leaving the proposal, company or ramo control
' calls txIDs_Leave, which stores a changed key and calls mChamarFicha. mChamarFicha runs the
' select procedure and hands the reader to preencherFormulario, which either fills the controls in
' update mode or clears them in add mode. Confirming runs gravar, which validates, checks the
' licence and lets pModo pick insert or update through prepararGravacao.
Imports seguros.Quaritix
Imports seguros.BD
Imports seguros.Tabelas
Imports System.Data.SqlClient


Namespace fichas
Public Class Aprovar
    Inherits QuaritixForm

#Region "Vars clase"

    ''' <summary>
    ''' Set only through pIDAgente and sent as PIDAgente in every command, while the ramo
    ''' preparation calls use Funcoes._stIDAgente instead.
    ''' </summary>
    Private _stIDAgente As String
    ''' <summary>
    ''' The three key parts of the loaded record. Nothing means no key yet, which mChamarFicha
    ''' checks before querying. txIDs_Leave sets them when the key changes and limparFormulario
    ''' clears them.
    ''' </summary>
    Private _stIDProposta, _stIDCompanhia, _stIDRamo As String
    ''' <summary>
    ''' Names used by limpaMasRestaura to re-select the company and ramo after a clear. Because VB
    ''' compares a string with Nothing as an empty string, the initial "" counts as "no name stored"
    ''' in preencherFormulario.
    ''' </summary>
    Private _stNomeCompanhia As String = ""
    Private _stNomeRamo As String = ""
    'Query de Select
    Private Const _stSelect As String = "propostasAprovacoes_select"
    'Query de Insert
    Private Const _stInsert As String = "propostasAprovacoes_insert"
    'Query de Update
    Private Const _stUpdate = "UPDATE propostasAprovacoes SET dtAprovacao =@PdtAprovacao, IDMotivoAprovacao =@PIDMotivoAprovacao, observacoes =@Pobservacoes, IDColaborador =@PIDColaborador WHERE (IDAgente = @PIDAgente) AND (IDProposta = @PIDProposta) AND (IDCompanhia = @PIDCompanhia) AND  (IDRamo = @PIDRamo)"

#End Region

#Region "Inicializacoes"

    ''' <summary>
    ''' The companies list is filtered by the agent passed in, not by _stIDAgente. The motive and
    ''' collaborator combos get their own Ligacao built from the form's connection string, and
    ''' pPodeSerNulo lets them stay empty.
    ''' </summary>
    Public Sub configuracoes(ByVal stIDAgenteAux As String)
        'combobox de companhias
        With Me.cbCompanhia
            .pLigacao = Me.pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
            ' Single quotes are doubled so the agent ID stays inside the SQL literal, e.g. a'b
            ' becomes 'a''b'.
            .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            Dim srCampos1 As New QuaritixComboBox._srCamposEstructura
            srCampos1.blTipoInteiro = False
            srCampos1.stCampoSQL = "IDCompanhia"
            .pCampo1 = srCampos1
            Dim srCampos2 As New QuaritixComboBox._srCamposEstructura
            srCampos2.blTipoInteiro = False
            srCampos2.stCampoSQL = "nomeAbreviado"
            .pCampo2 = srCampos2
            .mPreencheLista(True)
        End With
        'combobox de ramo
        With Me.cbRamo
            .pLigacao = Me.pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDRamo, nome FROM ramos"
            .pWhereSQL = ""
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            Dim srCampos1 As New QuaritixComboBox._srCamposEstructura
            srCampos1.blTipoInteiro = False
            srCampos1.stCampoSQL = "IDRamo"
            .pCampo1 = srCampos1
            Dim srCampos2 As New QuaritixComboBox._srCamposEstructura
            srCampos2.blTipoInteiro = False
            srCampos2.stCampoSQL = "nome"
            .pCampo2 = srCampos2
            .mPreencheLista(True)
        End With
        'comboBox de motivo
        With Me.cbMotivoAprovacao
            ' A separate Ligacao with the same connection string, instead of sharing Me.pLigacao
            ' as the company and ramo combos do.
            .pLigacao = New Ligacao
            .pLigacao.ligacaoString = Me.pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDMotivoAprovacao, nome FROM motivosAprovacoes"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            Dim srCampos1 As New QuaritixComboBox._srCamposEstructura
            srCampos1.blTipoInteiro = False
            srCampos1.stCampoSQL = "IDMotivoAprovacao"
            .pCampo1 = srCampos1
            Dim srCampos2 As New QuaritixComboBox._srCamposEstructura
            srCampos2.blTipoInteiro = False
            srCampos2.stCampoSQL = "nome"
            .pCampo2 = srCampos2
            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With
        'comboBox do colaborador
        With Me.cbColaborador
            .pLigacao = New Ligacao
            .pLigacao.ligacaoString = Me.pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDColaborador, nome FROM colaboradores"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            Dim srCampos1 As New QuaritixComboBox._srCamposEstructura
            srCampos1.blTipoInteiro = False
            srCampos1.stCampoSQL = "IDColaborador"
            .pCampo1 = srCampos1
            Dim srCampos2 As New QuaritixComboBox._srCamposEstructura
            srCampos2.blTipoInteiro = False
            srCampos2.stCampoSQL = "nome"
            .pCampo2 = srCampos2
            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With
    End Sub

#End Region

#Region "Propriedades"

    'Propriedade pIDAgente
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
    ''' <summary>
    ''' A name set here (or copied from the combos in preencherFormulario) makes a not-found lookup
    ''' restore the company selection rather than blank it.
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

#End Region

#Region "Rotinas"

    'Limpa as caixas de texto e as listas e desloca-se para o estado 0 
    Private Sub limpaMasRestaura()

        'backups dos nomes e ids
        Dim stIDCompanhiaAux As String = _stIDCompanhia
        ' The keys are backed up because limparFormulario sets all three to Nothing.
        Dim stIDRamoAux As String = _stIDRamo
        Dim stIDPropostaAux As String = _stIDProposta

        ' Limpa o antigo
        limparFormulario()

        'recupera os valores
        _stIDCompanhia = stIDCompanhiaAux
        _stIDRamo = stIDRamoAux
        _stIDProposta = stIDPropostaAux

        'recupera os estados anteriores
        With Me.cbCompanhia
            ' The stored ID and name become the combos' initial values, and the lists are refilled
            ' so the previous choice shows again.
            .pValorInicialCampo1 = _stIDCompanhia
            .pValorInicialCampo2 = _stNomeCompanhia
            .mPreencheLista(True)
        End With

        With Me.cbRamo
            .pValorInicialCampo1 = _stIDRamo
            .pValorInicialCampo2 = _stNomeRamo
            .mPreencheLista(True)
        End With

        'recupera os valores dos campos restantes
        Me.txIDProposta.Text = stIDPropostaAux
        ' Runs prepararRamo again with the restored company selection, this time passing False
        ' where limparFormulario passes True.
        prepararRamo(False, Funcoes._stIDAgente, Me.cbCompanhia.mValor1SeleccionadoStr(True), Me.cbRamo)

        ' The names are cleared after one use, so a later not-found lookup only restores them if
        ' they are set again.
        Me._stNomeRamo = Nothing
        Me._stNomeCompanhia = Nothing

    End Sub

    'Preenche os campos todos a brancos
    Private Sub limparFormulario()

        ' Add mode makes the next gravar use the insert procedure. Clearing the keys makes
        ' mChamarFicha skip the query until a full key is entered.
        Me.pModo = ModoEdicao.Adicionar
        'inicializa identificações
        _stIDProposta = Nothing
        _stIDCompanhia = Nothing
        _stIDRamo = Nothing

        ' Called without a reader, so the controls are blanked rather than filled.
        preencherControlos(Me.Controls)
        prepararRamo(True, Funcoes._stIDAgente, Me.cbCompanhia.mValor1SeleccionadoStr(True), Me.cbRamo)

        Me.pPrimeiraChamada = False
        ' With no saved record there is nothing to open, and the policy number can be typed
        ' because it is only sent on insert.
        Me.btFicha.Enabled = False
        Me.lbArquivado.Visible = False
        Me.txIDApolice.Enabled = True

    End Sub


    'Preenche o formulario com valores
    Private Function preencherFormulario(ByVal drAux As SqlDataReader) As Boolean

        ' Every path returns True, and no caller shown reads the result.
        preencherFormulario = True
        ' Outcomes: a Nothing reader clears everything. With no row and a stored name, the
        ' selection is restored. With no row on the first call, everything is cleared. With no row
        ' otherwise, the current combo names are captured and then restored, so the entered key
        ' stays for a new record. A found row fills the controls and switches to update mode.
        If Not drAux Is Nothing Then
            'verifica se o registo existe
            If Not drAux.Read Then
                'não existe

                If _stNomeCompanhia <> Nothing Then
                    limpaMasRestaura()
                Else
                    'verifica se é a primeira chamada, se foi o inicializar que a despoletou ou não
                    If Me.pPrimeiraChamada Then
                        Me.limparFormulario()
                    Else
                        ' a funçao é meramente para alterar a BD, logo limpa
                        _stNomeCompanhia = Me.cbCompanhia.mValor2SeleccionadoStr(True)
                        _stNomeRamo = Me.cbRamo.mValor2SeleccionadoStr(True)

                        limpaMasRestaura()
                    End If

                End If
            Else
                'preenche os campos todos
                preencherControlos(Me.Controls, drAux)

                prepararRamo(False, Funcoes._stIDAgente, Me.cbCompanhia.mValor1SeleccionadoStr(True), Me.cbRamo)
                ' Reads the Arquivado column, though mChamarFicha later overwrites this with the
                ' @Parquivado output value.
                Me.lbArquivado.Visible = drAux.GetBoolean(drAux.GetOrdinal("Arquivado"))

                ' Locked for an existing record because the update statement has no policy
                ' parameter.
                Me.txIDApolice.Enabled = False

                ' Update mode makes gravar use _stUpdate instead of the insert procedure.
                Me.pModo = ModoEdicao.Actualizar

                Me.btFicha.Enabled = True

                'indica que ja nao é a primeira chamada
                Me.pPrimeiraChamada = False
            End If
        Else
            'Leitor recebido a nulo
            Me.limparFormulario()
        End If

    End Function

    'chama o procedimento da ficha
    Public Function mChamarFicha() As Boolean
        'verifica se possui valores validos
        If _stIDProposta Is Nothing Or _stIDRamo Is Nothing Or _stIDCompanhia Is Nothing Then
            'não possui o indice correcto, mais vale limpar o form que deixar lixo nos campos
            preencherFormulario(Nothing)
            ' With an incomplete key the form is cleared and True is returned without querying.
            ' When the connection fails or the reader errors, the function ends without a Return
            ' and yields False.
            Return True
        End If

        'Declaração do sqlcommand
        Dim scSelect As New SqlCommand(_stSelect, MyBase.pLigacao.conexao)
        scSelect.CommandType = CommandType.StoredProcedure
        ' The four key parameters plus the @Parquivado output are what the select procedure
        ' receives.
        configuraParametroID(scSelect)
        'output da função da bd
        scSelect.Parameters.Add(criarParametro("Parquivado", SqlDbType.Int, Nothing))
        scSelect.Parameters("@Parquivado").Direction = ParameterDirection.Output
        'Tenta abrir a ligação
        If MyBase.pLigacao.abrir() Then
            Dim cs As New Consultar
            Dim drAux As SqlDataReader
            ' On failure the connection is closed before the error is shown, and the function
            ' yields False.
            If Not cs.executarReader(drAux, scSelect) Then
                MyBase.pLigacao.fechar()
                cs.mostraErro(True)
            Else
                'chama a funçao que preenche os dados no formulario
                preencherFormulario(drAux)
                ' The reader must be closed before SqlClient fills output parameters, so
                ' @Parquivado is read only after this.
                drAux.Close()
                ' The Int output is converted to Boolean, so any non-zero value shows the archived
                ' label.
                Me.lbArquivado.Visible = scSelect.Parameters("@Parquivado").Value
                'Fecha a ligação
                MyBase.pLigacao.fechar()
                cs.mostraErro(True)
                Return True
            End If

        End If

    End Function

    'verifica se o formulario é valido antes de gravar
    Private Function formValido() As Boolean
        Dim stTexto1 As String = ""
        Dim stTexto2 As String = ""
        ' VB's And does not short-circuit, so both dataCombo calls always run and each may append
        ' its message to stTexto2. The listed requirements are always included in the text passed
        ' to mostrarErroValidacao.
        formValido = Not Me.txIDProposta.Text.Trim = "" And Not Me.txIDApolice.Text.Trim = "" And Me.cbCompanhia.mValido And Me.cbRamo.mValido _
                        And dataCombo(Me.cbMotivoAprovacao, "T.Motivo aprovação", stTexto2) And dataCombo(Me.cbColaborador, "Colaborador", stTexto2)
        'verifica se esta tudo preenchido
        mostrarErroValidacao(formValido, "- Tem de preencher o campo proposta" & vbNewLine & _
                                        "- Tem de preencher uma companhia" & vbNewLine & _
                                        "- Tem de preencher um ramo" & vbNewLine & _
                                        "- Tem de preencher uma apólice" & stTexto1 & vbNewLine & _
                                            stTexto2)
    End Function

    'adiciona os parametros do ID ao comando
    Private Sub configuraParametroID(ByRef scSelectAux As SqlCommand)

        ' Shared by the select, insert and update commands. The parameter names must match the @P
        ' placeholders in _stUpdate and the procedures' parameters.
        scSelectAux.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
        scSelectAux.Parameters.Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
        scSelectAux.Parameters.Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
        scSelectAux.Parameters.Add(criarParametro("PIDProposta", SqlDbType.NVarChar, _stIDProposta))

    End Sub

    'prepara o comando de gravação
    Private Function prepararGravacao(ByRef scComando As SqlCommand) As Boolean

        'vê se é para adicionar ou alterar
        If pModo = ModoEdicao.Adicionar Then
            ' The insert is a stored procedure, while the update is the text statement with its
            ' WHERE on the four key columns. Only the insert gets PIDApolice. The function always
            ' returns True.
            scComando.CommandText = _stInsert
            scComando.CommandType = CommandType.StoredProcedure
        Else
            scComando.CommandText = _stUpdate
        End If

        'adiciona os Id's
        configuraParametroID(scComando)

        'Adiciona os parametro caixas de texto
        With scComando.Parameters

            If pModo = ModoEdicao.Adicionar Then
                'parametros do ID
                .Add(criarParametro("PIDApolice", SqlDbType.NVarChar, Me.txIDApolice.Text))
            End If

            .Add(criarParametro("PIDMotivoAprovacao", SqlDbType.NVarChar, Me.cbMotivoAprovacao.mValor1Seleccionado))
            ' The picker value is passed through Funcoes.dataSemHoras before being sent as a
            ' DateTime.
            .Add(criarParametro("PdtAprovacao", SqlDbType.DateTime, Funcoes.dataSemHoras(Me.dpDtAprovacao.Value)))
            .Add(criarParametro("PIDColaborador", SqlDbType.NVarChar, Me.cbColaborador.mValor1Seleccionado))
            .Add(criarParametro("Pobservacoes", SqlDbType.NVarChar, Me.txObservacoes.Text.Trim))

        End With
        Return True
    End Function

    'Chama a gravação na base de dados e as suas sequências
    Private Function gravar() As Boolean

        Dim stIDAgenteAux As String = _stIDAgente
        Dim stIDCompanhiaAux As String = _stIDCompanhia
        Dim stIDRamoAux As String = _stIDRamo
        Dim stIDPropostaAux As String = _stIDProposta

        'verifica se esta tudo preenchido
        If Me.formValido Then

            'verifica se esta licenciado
            If Not _lcLicenca.mPodeGravar("propostasAprovacoes", Me.pModo) Then
                ' A failed licence check ends the save with False, before any command is built.
                Return False
            End If
            'Declaração do sqlcommand
            Dim scNovo As New SqlCommand("", MyBase.pLigacao.conexao)
            'prepara o sqlcomando para gravar
            prepararGravacao(scNovo)

            'Tenta executar a instrução sql
            If Me.pLigacao.abrir Then
                Dim cs As New Consultar
                cs.pMostraRegistosAfectos = True
                ' The result of executarReader becomes the return value. If the connection does
                ' not open, gravar yields its default of False.
                gravar = cs.executarReader(scNovo)
                If gravar Then
                    ' The action is registered with the approval key only after a successful save.
                    ' Switching to update mode makes a repeated save update the same row.
                    Dim id As New ArmazemIDs.IDsAprovacoes(_stIDAgente, _stIDCompanhia, _stIDRamo, _stIDProposta)
                    registarAccoes(pLigacao, Me.pModo, Me.pJanela, id.pIDs)

                    'altera o modo para alteração
                    Me.pModo = ModoEdicao.Actualizar

                End If
                ' The connection is closed whether or not the save succeeded, and the error is
                ' shown afterwards.
                Me.pLigacao.fechar()
                cs.mostraErro(True)
            End If
        End If
    End Function

#End Region

#Region "Handles"


    'Leave nas txProposta, ramo e companhia
    Private Sub txIDs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txIDProposta.Leave, _
                                                                    cbRamo.Leave, cbCompanhia.Leave

        'criação de variaveis locais
        Dim stIDPropostaAux, stIDRamoAux, stIDCompanhiaAux As String

        ' The key is read from the controls each time any of the three loses focus. prepararRamo
        ' also runs on every leave, even when the key is incomplete.
        stIDPropostaAux = Me.txIDProposta.Text.Trim
        stIDRamoAux = Me.cbRamo.mValor1SeleccionadoStr(True)
        stIDCompanhiaAux = Me.cbCompanhia.mValor1SeleccionadoStr(True)

        Call prepararRamo(True, Funcoes._stIDAgente, Me.cbCompanhia.mValor1SeleccionadoStr(True), Me.cbRamo)

        'Verifica se ja preencheu tudo
        If stIDPropostaAux = "" Or stIDPropostaAux Is Nothing Or _
                stIDCompanhiaAux = "" Or stIDCompanhiaAux = Nothing Or _
                    stIDRamoAux = "" Or stIDRamoAux = Nothing Then
            ' Stops when any key part is empty, so no query runs until proposal, company and ramo
            ' are all chosen.
            Exit Sub
        End If

        'verifica se a chave de pesquisa ja mudou
        If Not _stIDProposta = stIDPropostaAux Or _
            Not _stIDCompanhia = stIDCompanhiaAux Or _
                Not _stIDRamo = stIDRamoAux Then
            ' Only a changed key triggers a reload. For example, leaving the ramo combo with the
            ' key unchanged does nothing, while changing the proposal from 10 to 11 stores the new
            ' key and calls mChamarFicha.
            _stIDProposta = stIDPropostaAux
            _stIDRamo = Me.cbRamo.mValor1SeleccionadoStr(True)
            _stIDCompanhia = Me.cbCompanhia.mValor1SeleccionadoStr(True)

            mChamarFicha()
        End If


    End Sub

    'click no botao fechar
    Private Sub Fechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click

        'fecha o formulario
        Me.Close()

    End Sub

    'clique no botao novo
    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        ' A Nothing reader makes preencherFormulario call limparFormulario, returning the form to
        ' add mode.
        preencherFormulario(Nothing)
    End Sub

    'clique no botao actualizar
    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        mChamarFicha()
    End Sub

    'clique no botao confirmar
    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        'grava
        If gravar() Then
            ' After a successful save the form is cleared, and limparFormulario resets the mode
            ' that gravar had set to update.
            btNovo_Click(sender, e)
        End If
    End Sub

    'click no botao ficha
    Private Sub btFicha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFicha.Click

        If Me.pModo = ModoEdicao.Actualizar Then
            ' IDsPropostas takes agent, company, proposal, ramo, a different order from
            ' IDsAprovacoes in gravar (agent, company, ramo, proposal).
            Dim idProp As New ArmazemIDs.IDsPropostas(_stIDAgente, _stIDCompanhia, _stIDProposta, _stIDRamo)

            ArmazemIDs.IDsPropostas.mFicha(idProp, Funcoes._fmPrincipal, False)
        Else
            MessageBox.Show("Tem de criar um registo", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        ' Opens the "propostas" help topic for this form.
        Call abrirAjuda(Me, "propostas")
    End Sub
#End Region
End Class
End Namespace
