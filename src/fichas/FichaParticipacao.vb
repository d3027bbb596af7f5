' A form that shows, creates and edits one row of the participacoes table, identified by agent,
' company, ramo, policy and participation id, with two detail grids for sinistrados and documents.
' Leaving a key field runs txIDs_Leave, which stores the new key in the private fields and calls
' mChamarFicha; that reads the main row into preencherFormulario through a SqlDataReader and loads
' the details into the shared _dsDetalhes through lerDetalhes. The five key fields are the shared
' state: configuraParametroID binds them to every query, and lerDetalhes uses them as default
' values for new detail rows. gravar validates the form, runs the INSERT or UPDATE chosen by pModo
' and then saves both detail tables with a SqlCommandBuilder, all inside one SqlTransaction.
' configuracoes fills the combo boxes from the database and needs pLigacao set.
Option Explicit off 
Option Strict on 

Imports System.Data.SqlClient
Imports seguros.Quaritix
Imports seguros.ArmazemIDs
Imports seguros.BD
Imports seguros.recursos
Namespace fichas
Public Class FichaParticipacao
    Inherits QuaritixForm

    'dados para a identificação do form
    Private _stIDAgente As String
    Private _stIDCompanhia As String
    Private _stIDRamo As String
    Private _stIDApolice As String

    ''' <summary>
    ''' The fifth key part; lerDetalhes tests it for Nothing to decide whether new detail rows get 0
    ''' placeholders or the real key as defaults.
    ''' </summary>
    Private _stIDParticipacao As String

    'dataset que receberá a informação dos detalhes
    Private _dsDetalhes As DataSet = New DataSet()

    'dataadapter ligado ao dataset
    Private _daDetalhes As SqlDataAdapter = New SqlDataAdapter()

    'string de consulta principal
    Private Const _stSelect As String = "SELECT participacoes.*, entidades.nome AS entidadeNome, participacoesTipos.nome AS tipoParticipacaoNome, motivosParticipacoes.nome AS motivoParticipacaoNome, colaboradores.nome AS colaboradorNome, companhias.nomeAbreviado AS companhiaNome, ramos.nome AS ramoNome FROM participacoes INNER JOIN companhias ON participacoes.IDCompanhia = companhias.IDCompanhia AND participacoes.IDAgente = companhias.IDAgente INNER JOIN ramos ON participacoes.IDAgente = ramos.IDAgente AND participacoes.IDRamo = ramos.IDRamo AND participacoes.IDCompanhia = ramos.IDCompanhia AND companhias.IDCompanhia = ramos.IDCompanhia AND companhias.IDAgente = ramos.IDAgente LEFT OUTER JOIN colaboradores ON participacoes.IDColaborador = colaboradores.IDColaborador LEFT OUTER JOIN entidades ON participacoes.IDAgente = entidades.IDAgente AND participacoes.IDEntidade = entidades.IDEntidade LEFT OUTER JOIN motivosParticipacoes ON participacoes.IDMotivoParticipacao = motivosParticipacoes.IDMotivoParticipacao LEFT OUTER JOIN participacoesTipos ON participacoes.IDTipoParticipacao = participacoesTipos.IDTipoParticipacao WHERE (participacoes.IDAgente = @PIDAgente) AND (participacoes.IDParticipacao = @PIDParticipacao) AND (participacoes.IDCompanhia = @PIDCompanhia) AND (participacoes.IDApolice = @PIDApolice) AND (participacoes.IDRamo = @PIDRamo)"

    'string para inserção de registos
    Private Const _stInsert As String = "INSERT INTO participacoes (IDAgente, IDParticipacao, IDCompanhia, IDApolice, IDRamo, processo, IDTipoParticipacao, IDMotivoParticipacao, IDEntidade, dtCriacao,  IDColaborador, dtParticipacao, dtSinistro, dtLivre1, dtLivre2, dtLivre3, observacoes, campo1, campo2, campo3, utilizador, dtAlteracao) VALUES (@PIDAgente, @PIDParticipacao, @PIDCompanhia, @PIDApolice, @PIDRamo, @Pprocesso, @PIDTipoParticipacao, @PIDMotivoParticipacao, @PIDEntidade, @PdtCriacao, @PIDColaborador, @PdtParticipacao, @PdtSinistro, @PdtLivre1, @PdtLivre2, @PdtLivre3, @Pobservacoes, @Pcampo1, @Pcampo2, @Pcampo3, @Putilizador, @PdtAlteracao)"

    'string para actualização de registos
    Private Const _stUpdate As String = "UPDATE participacoes SET processo =@Pprocesso, IDTipoParticipacao =@PIDTipoParticipacao, IDMotivoParticipacao =@PIDMotivoParticipacao, IDEntidade =@PIDEntidade, dtCriacao =@PdtCriacao, IDColaborador =@PIDColaborador, dtParticipacao =@PdtParticipacao, dtSinistro =@PdtSinistro, dtLivre1 =@PdtLivre1, dtLivre2 =@PdtLivre2, dtLivre3 =@PdtLivre3, observacoes =@Pobservacoes, campo1 =@Pcampo1, campo2 =@Pcampo2, campo3 =@Pcampo3, utilizador =@Putilizador, dtAlteracao =@PdtAlteracao WHERE (participacoes.IDAgente = @PIDAgente) AND (participacoes.IDParticipacao = @PIDParticipacao) AND (participacoes.IDCompanhia = @PIDCompanhia) AND (participacoes.IDApolice = @PIDApolice) AND (participacoes.IDRamo = @PIDRamo)"


    'consulta da tabela de Sinistrados
    Private Const _stSinistrados As String = "SELECT participacoes_sinistrados.*, sinistrados.nome AS sinistradoNome FROM participacoes_sinistrados INNER JOIN sinistrados ON participacoes_sinistrados.IDAgente = sinistrados.IDAgente AND  participacoes_sinistrados.IDSinistrado = sinistrados.IDSinistrado WHERE (participacoes_sinistrados.IDAgente = @PIDAgente) AND (participacoes_sinistrados.IDParticipacao = @PIDParticipacao) AND (participacoes_sinistrados.IDCompanhia = @PIDCompanhia) AND (participacoes_sinistrados.IDApolice = @PIDApolice) AND (participacoes_sinistrados.IDRamo = @PIDRamo)"

    'consulta da tabela de Sinistrados
    Private Const _stSinistradosGravar As String = "SELECT * FROM participacoes_sinistrados WHERE (IDAgente = @PIDAgente) AND (IDParticipacao = @PIDParticipacao) AND (IDCompanhia = @PIDCompanhia) AND (IDApolice = @PIDApolice) AND (IDRamo = @PIDRamo)"

    'consulta da tabela de Documentos
    Private Const _stDocumentos As String = "SELECT * FROM participacoesDocumentos WHERE (IDAgente = @PIDAgente) AND (IDParticipacao = @PIDParticipacao) AND (IDCompanhia = @PIDCompanhia) AND (IDApolice = @PIDApolice) AND (IDRamo = @PIDRamo)"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Points the five combo boxes at their lookup tables and loads them. Company and ramo share
    ''' the form's pLigacao, while type, collaborator and reason each get a new Ligacao with a
    ''' copied connection string and accept an empty choice (pPodeSerNulo), which formValido checks
    ''' through Funcoes.dataCombo.
    ''' </summary>
    Public Sub configuracoes(ByVal stIDAgenteAux As String)
        Dim srCompanhiaCampo1, srCompanhiaCampo2, srRamoCampo1, srRamoCampo2, _
        srTipoCampo1, srTipoCampo2, srColaboradorCampo1, srColaboradorCampo2, _
        srMotivoCampo1, srMotivoCampo2 As QuaritixComboBox._srCamposEstructura

        With cbCompanhia
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
            ' The agent id is embedded as a literal, so single quotes are doubled to keep it a
            ' valid SQL string; for example a'b becomes 'a''b'.
            .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            srCompanhiaCampo1.blTipoInteiro = False
            srCompanhiaCampo1.stCampoSQL = "IDCompanhia"
            .pCampo1 = srCompanhiaCampo1
            srCompanhiaCampo2.blTipoInteiro = False
            srCompanhiaCampo2.stCampoSQL = "nomeAbreviado"
            .pCampo2 = srCompanhiaCampo2
            .mPreencheLista(True)
        End With

        With cbRamo
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDRamo, nome FROM ramos"
            ' No filter here; prepararRamo receives the selected company and this combo, and is
            ' called from limparFormulario, preencherFormulario and txIDs_Leave.
            .pWhereSQL = ""
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            srRamoCampo1.blTipoInteiro = False
            srRamoCampo1.stCampoSQL = "IDRamo"
            .pCampo1 = srRamoCampo1
            srRamoCampo2.blTipoInteiro = False
            srRamoCampo2.stCampoSQL = "nome"
            .pCampo2 = srRamoCampo2
            .mPreencheLista(True)
        End With

        'tipos de participacoes
        With cbTipoParticipacao
            ' A separate connection object with the same connection string, not the shared
            ' pLigacao used by the two key combos.
            .pLigacao = New Ligacao : .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDTipoParticipacao, nome FROM participacoesTipos"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            srTipoCampo1.blTipoInteiro = False
            srTipoCampo1.stCampoSQL = "IDTipoParticipacao"
            .pCampo1 = srTipoCampo1
            srTipoCampo2.blTipoInteiro = False
            srTipoCampo2.stCampoSQL = "nome"
            .pCampo2 = srTipoCampo2
            ' Only the name is shown, while the id in field 1 is what prepararGravacao saves
            ' through mValor1Seleccionado.
            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With

        'colaborador
        With cbColaborador
            .pLigacao = New Ligacao : .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDColaborador, nome FROM colaboradores"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            srColaboradorCampo1.blTipoInteiro = False
            srColaboradorCampo1.stCampoSQL = "IDColaborador"
            .pCampo1 = srColaboradorCampo1
            srColaboradorCampo2.blTipoInteiro = False
            srColaboradorCampo2.stCampoSQL = "nome"
            .pCampo2 = srColaboradorCampo2
            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With

        'motivos participacao
        With cbMotivoParticipacao
            .pLigacao = New Ligacao : .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDMotivoParticipacao, nome FROM motivosParticipacoes"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            srMotivoCampo1.blTipoInteiro = False
            srMotivoCampo1.stCampoSQL = "IDMotivoParticipacao"
            .pCampo1 = srMotivoCampo1
            srMotivoCampo2.blTipoInteiro = False
            srMotivoCampo2.stCampoSQL = "nome"
            .pCampo2 = srMotivoCampo2
            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With

    End Sub

    'Função que analisa a apólice introduzida e preenche o tomador.
    'Retorna True caso a apólice seja válida
    Private Function leApolice() As Boolean
        Dim stIDEntidadeAux As String
        Dim stNomeAux As String

        ' Passes the two locals to receive the holder's id and name, which preencherTomador then
        ' shows whether or not the policy was accepted.
        leApolice = Funcoes.analisaApolice(_stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo.mValor1SeleccionadoStr(True), txIDApolice.Text, stIDEntidadeAux, stNomeAux, pLigacao, pModo)
        ' Clearing the policy key on failure makes formValido reject the form, because it requires
        ' _stIDApolice to be set.
        If Not leApolice Then _stIDApolice = Nothing

        preencherTomador(stIDEntidadeAux, stNomeAux)
    End Function

    'Procedimento que preenche a identificação e o nome do tomador
    Private Sub preencherTomador(ByVal stIDEntidadeAux As String, ByVal stNomeAux As String)
        ' The holder id is kept in the label's Tag; prepararGravacao sends that Tag as
        ' @PIDEntidade, so the shown name and the saved id come from the same call.
        lbTomador.Tag = stIDEntidadeAux
        lbTomador.Text = stNomeAux
    End Sub

    'Procedimento que limpará o formulário correntemente digitado e 
    'configurará a interface para um novo registo.
    Private Sub limparFormulario()
        ' Every cleared form is treated as a new record, so a following gravar builds an INSERT.
        ' _stIDParticipacao is left as it was.
        pModo = ModoEdicao.Adicionar
        _stIDCompanhia = Nothing
        _stIDRamo = Nothing
        _stIDApolice = Nothing

        Funcoes.preencherControlos(Me.Controls)
        Funcoes.actualizaUltimaAccao(Nothing, pUltimoUtilizador, pDtUltimaAlteracao)

        ' The selected company is passed so the ramo combo can follow it; the first argument is
        ' True here and False after a row is loaded.
        Funcoes.prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)

        preencherTomador(Nothing, "")

        ' Schema-only reads leave both detail grids empty but with their columns, so rows can be
        ' typed before the record is saved; gravarDetalhes later writes the real key into them.
        lerDetalhes(True, Detalhes.sinistrados)
        lerDetalhes(True, Detalhes.documentos)

        ' After the first load pPrimeiraChamada is False, which changes what preencherFormulario
        ' does when a lookup finds no row.
        pPrimeiraChamada = False

    End Sub

    'Procedimento que tratará do update dos valores no formuário
    Private Function preencherFormulario(ByVal drAux As SqlDataReader) As Boolean

        ' The result is True on every path; mChamarFicha ignores it.
        preencherFormulario = True
        Dim stAux1, stAux2, stAux3, stAux4, _
        stAux5, stAux6, stAux7, stAux8 As String


        ' Nothing means there is no key to load, as from btNovo_Click or an incomplete key in
        ' mChamarFicha.
        If drAux Is Nothing Then
            limparFormulario()
            Exit Function
        End If

        If Not drAux.Read Then
            ' A miss on the very first call gives a plain blank form. Later, a miss means the user
            ' typed a key that does not exist yet, so the keys and shown names are kept and the
            ' rest is cleared for an insert.
            If pPrimeiraChamada Then
                drAux.Close()
                limparFormulario()
            Else
                ' The key values, combo captions and holder are copied before limparFormulario
                ' wipes controls and fields; e.g. company 5, ramo 3, policy 100 and participation
                ' 7 with no matching row come back as those same keys in Adicionar mode.
                stAux2 = _stIDCompanhia
                stAux3 = cbCompanhia.mValor2SeleccionadoStr(True)
                stAux6 = _stIDRamo
                stAux7 = cbRamo.mValor2SeleccionadoStr(True)
                stAux5 = _stIDApolice
                stAux4 = CType(lbTomador.Tag, String)
                stAux1 = lbTomador.Text
                stAux8 = _stIDParticipacao

                ' The reader is closed before limparFormulario, which runs more commands on the
                ' same connection through lerDetalhes.
                drAux.Close()
                limparFormulario()

                _stIDCompanhia = stAux2
                _stIDRamo = stAux6
                _stIDApolice = stAux5
                _stIDParticipacao = stAux8

                ' Seeding the initial values and refilling keeps the previous company selected
                ' after the clear; the ramo combo is restored the same way.
                With cbCompanhia
                    .pValorInicialCampo1 = _stIDCompanhia
                    .pValorInicialCampo2 = stAux3
                    .mPreencheLista(True)
                End With
                With cbRamo
                    .pValorInicialCampo1 = _stIDRamo
                    .pValorInicialCampo2 = stAux7
                    .mPreencheLista(True)
                End With

                ' The text boxes get the same values as the stored keys, so the next Leave event
                ' sees no change and does not reload.
                txIDApolice.Text = stAux5
                txIDParticipacao.Text = stAux8
                Funcoes.prepararRamo(False, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)
                preencherTomador(stAux4, stAux1)
            End If
        Else

            ' Controls are filled from the reader's current row; the joined names such as
            ' entidadeNome come from _stSelect.
            Funcoes.preencherControlos(Me.Controls, drAux)
            Funcoes.actualizaUltimaAccao(drAux, pUltimoUtilizador, pDtUltimaAlteracao)

            Funcoes.prepararRamo(False, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)

            preencherTomador(drAux("IDEntidade").ToString, drAux("entidadeNome").ToString)

            ' A found row switches the form to update mode, so gravar will use _stUpdate.
            pModo = ModoEdicao.Actualizar
            pPrimeiraChamada = False

        End If
    End Function

    'procedimento que lê os detalhes utilizando a STriang
    Private Function lerDetalhes(ByVal blSoEsquemaAux As Boolean, ByVal dtDetalheAux As Detalhes) As Boolean
        Dim stTabelaDetalheAux As String
        Dim stDetalheAux As String
        Dim dgGrelha As DataGrid
        ' Each detail kind maps to a DataSet table name, the query that loads it and the grid that
        ' shows it; certificados and any other value return False without touching the DataSet.
        Select Case dtDetalheAux
            Case Detalhes.sinistrados
                stTabelaDetalheAux = "sinistrados"
                stDetalheAux = _stSinistrados
                dgGrelha = dgSinistrados
            Case Detalhes.documentos
                stTabelaDetalheAux = "documentos"
                stDetalheAux = _stDocumentos
                dgGrelha = gdDocumentos.dgGrelha
            Case Detalhes.certificados
                Exit Function
            Case Else
                Exit Function
        End Select

        'cria o comando
        Dim scAux As New SqlCommand(stDetalheAux, pLigacao.conexao)

        'passa scAux por referencia
        configuraParametroID(scAux)

        'consulta os detalhes
        If Funcoes.consultarDetalhes(blSoEsquemaAux, stTabelaDetalheAux, scAux, _
                    _daDetalhes, _dsDetalhes, pLigacao, dgGrelha, gdDocumentos, dtDetalheAux) Then
            ' Default values fill the key columns of rows added in the grid, so new rows are not
            ' left without a key before gravarDetalhes stamps them.
            _dsDetalhes.Tables(stTabelaDetalheAux).Columns("IDAgente").DefaultValue = _stIDAgente
            ' With no participation id yet the key columns default to 0; e.g. a sinistrado added
            ' before the first save holds 0 for company, ramo, policy and participation until
            ' gravarDetalhes writes the saved key.
            If _stIDParticipacao Is Nothing Then
                _dsDetalhes.Tables(stTabelaDetalheAux).Columns("IDCompanhia").DefaultValue = 0
                _dsDetalhes.Tables(stTabelaDetalheAux).Columns("IDRamo").DefaultValue = 0
                _dsDetalhes.Tables(stTabelaDetalheAux).Columns("IDApolice").DefaultValue = 0
                _dsDetalhes.Tables(stTabelaDetalheAux).Columns("IDParticipacao").DefaultValue = 0
            Else
                _dsDetalhes.Tables(stTabelaDetalheAux).Columns("IDCompanhia").DefaultValue = _stIDCompanhia
                _dsDetalhes.Tables(stTabelaDetalheAux).Columns("IDRamo").DefaultValue = _stIDRamo
                _dsDetalhes.Tables(stTabelaDetalheAux).Columns("IDApolice").DefaultValue = _stIDApolice
                _dsDetalhes.Tables(stTabelaDetalheAux).Columns("IDParticipacao").DefaultValue = _stIDParticipacao
            End If
            ' Only a successful consultarDetalhes returns True; a failure falls through and
            ' returns False.
            Return True
        End If


    End Function

    'Método que terá de ser invocado para carregar as propriedades do form, preencher os detalhes e 
    'colocar o form no seu estado inicial.
    Public Function mChamarFicha() As Boolean
        ' Any missing part of the key, the agent excepted, gives a blank new form instead of a
        ' query.
        If _stIDParticipacao Is Nothing Or _stIDRamo Is Nothing Or _stIDCompanhia Is Nothing Or _stIDApolice Is Nothing Then
            preencherFormulario(Nothing)
            Return True
        Else

            'cria o comando
            Dim scAux As New SqlCommand(_stSelect, pLigacao.conexao)

            'passa scAux por referencia
            configuraParametroID(scAux)

            'efectua a consulta principal
            If Not pLigacao.abrir() Then Exit Function
            Dim cnConsulta As New Consultar
            Dim drAux As SqlDataReader

            ' If the reader cannot be opened, the connection is closed, the error is shown and the
            ' function returns False.
            If Not cnConsulta.executarReader(drAux, scAux) Then pLigacao.fechar() : cnConsulta.mostraErro(True) : Exit Function

            ' preencherFormulario reads at most one row, the one matching the full key in the
            ' WHERE clause.
            preencherFormulario(drAux)

            pLigacao.fechar()

            cnConsulta.mostraErro(True)

            ' Documents are only read when the sinistrados load succeeded; otherwise the function
            ' returns False, and the overall result is that of the documents load.
            If lerDetalhes(False, Detalhes.sinistrados) Then
                Return lerDetalhes(False, Detalhes.documentos)
            End If

        End If

    End Function

    'Função que valida o form usando as validações estabelecidas biblioteca Funções.
    Private Function formValido() As Boolean
        Dim stAux As String = ""
        ' Called before the checks below so that an edit still open in the documents grid is in
        ' the DataSet when HasErrors is read.
        gdDocumentos.mEndEdit()

        With _dsDetalhes
            ' And, not AndAlso, so every check runs even after one fails, letting each Funcoes
            ' call add its message to stAux. Tables(0) and Tables(1) rely on the detail tables
            ' having been created in the order lerDetalhes is called: sinistrados, then
            ' documentos.
            formValido = Not txIDParticipacao.Text.Trim = "" And _
                                    cbCompanhia.mValido() And _
                                    cbRamo.mValido() And _
                                    Not _stIDApolice Is Nothing And _
                                    Funcoes.dataCombo(cbTipoParticipacao, "T.Participação", stAux) And _
                                    Funcoes.dataCombo(cbMotivoParticipacao, "Motivo Participação", stAux) And _
                                    Funcoes.dataCombo(cbColaborador, "Colaborador", stAux) And _
                                    Funcoes.dataValida(txDtParticipacao.Text, "Dt.Participação", stAux) And _
                                    Funcoes.dataValida(txDtSinistro.Text, "Dt.Sinistro", stAux) And _
                                    Funcoes.dataValida(txDtLivre1.Text, "Dt.Livre 1", stAux) And _
                                    Funcoes.dataValida(txDtLivre2.Text, "Dt.Livre 2", stAux) And _
                                    Funcoes.dataValida(txDtLivre3.Text, "Dt.Livre 3", stAux) And _
                                    Funcoes.tabelaValida(Not .Tables(0).HasErrors, "Sinistrados", stAux) And _
                                    Funcoes.tabelaValida(Not .Tables(1).HasErrors, "Documentos", stAux)

            'Se ouver erros não especificados acima, descreve-os em stAux
            Funcoes.mostrarErroValidacao(formValido, "- Tem de preencher uma participação" & vbNewLine & _
                                                                    "- Tem de preencher uma companhia" & vbNewLine & _
                                                                    "- Tem de preencher um ramo" & vbNewLine & _
                                                                     "- Tem de preencher um apólice" & vbNewLine & _
                                         stAux)

        End With
    End Function

    'Método que reencherá os paramentros do comando de leitura passado como parametro
    Private Sub configuraParametroID(ByRef scSelectAux As SqlCommand)
        'preenchimento de parâmetros do Dataadapter
        scSelectAux.Parameters.Add(Funcoes.criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
        ' Parameters are appended, not replaced, so each command must be new; mChamarFicha,
        ' lerDetalhes and gravar each create a fresh SqlCommand before calling this.
        scSelectAux.Parameters.Add(Funcoes.criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
        scSelectAux.Parameters.Add(Funcoes.criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
        scSelectAux.Parameters.Add(Funcoes.criarParametro("PIDApolice", SqlDbType.NVarChar, _stIDApolice))
        scSelectAux.Parameters.Add(Funcoes.criarParametro("PIDParticipacao", SqlDbType.NVarChar, _stIDParticipacao))
    End Sub

    'Função que retornará um SQLcommand preparado para ser utilizado para gravar os dados
    'contidos no form
    'Caso o modo seja de adição o comando será uma inserção caso contrário
    'será um update
    Private Function prepararGravacao(ByRef scComando As SqlCommand) As Boolean
        Dim stSQL As String
        ' pModo decides the statement: Adicionar gives _stInsert, anything else _stUpdate. Both
        ' use the same named parameters, so the one set filled below serves either.
        If pModo = ModoEdicao.Adicionar Then
            stSQL = _stInsert
        Else
            stSQL = _stUpdate
        End If

        ' The five key parameters come from the form's fields, which the Leave events and
        ' leApolice have set.
        configuraParametroID(scComando)
        scComando.CommandText = stSQL

        With scComando.Parameters

            'preenchimento de parâmetros do Command
            .Add(Funcoes.criarParametro("PIDTipoParticipacao", SqlDbType.NVarChar, cbTipoParticipacao.mValor1Seleccionado))
            .Add(Funcoes.criarParametro("PIDMotivoParticipacao", SqlDbType.NVarChar, cbMotivoParticipacao.mValor1Seleccionado))
            ' Creation date is stored without its time part; the other dates go as trimmed text
            ' typed DateTime, after formValido has checked them with Funcoes.dataValida.
            .Add(Funcoes.criarParametro("PdtCriacao", SqlDbType.DateTime, Funcoes.dataSemHoras(dpDtCriacao.Value)))
            ' The holder id comes from the label's Tag set by preencherTomador, not from a text
            ' box.
            .Add(Funcoes.criarParametro("PIDEntidade", SqlDbType.NVarChar, lbTomador.Tag))
            .Add(Funcoes.criarParametro("PIDColaborador", SqlDbType.NVarChar, cbColaborador.mValor1Seleccionado))
            .Add(Funcoes.criarParametro("PdtParticipacao", SqlDbType.DateTime, txDtParticipacao.Text.Trim))
            .Add(Funcoes.criarParametro("PdtSinistro", SqlDbType.DateTime, txDtSinistro.Text.Trim))
            .Add(Funcoes.criarParametro("PdtLivre1", SqlDbType.DateTime, txDtLivre1.Text.Trim))
            .Add(Funcoes.criarParametro("PdtLivre2", SqlDbType.DateTime, txDtLivre2.Text.Trim))
            .Add(Funcoes.criarParametro("PdtLivre3", SqlDbType.DateTime, txDtLivre3.Text.Trim))
            .Add(Funcoes.criarParametro("Pobservacoes", SqlDbType.NVarChar, txObservacoes.Text.Trim))
            .Add(Funcoes.criarParametro("Pcampo1", SqlDbType.NVarChar, txCampo1.Text.Trim))
            .Add(Funcoes.criarParametro("Pcampo2", SqlDbType.NVarChar, txCampo2.Text.Trim))
            .Add(Funcoes.criarParametro("Pcampo3", SqlDbType.NVarChar, txCampo3.Text.Trim))
            .Add(Funcoes.criarParametro("Pprocesso", SqlDbType.NVarChar, txProcesso.Text.Trim))
            ' Each save stamps the current user name and the local clock time.
            .Add(Funcoes.criarParametro("Putilizador", SqlDbType.NVarChar, Funcoes._pmPermissoes.pColaboradorNome20))
            .Add(Funcoes.criarParametro("PdtAlteracao", SqlDbType.DateTime, Now))

        End With

        ' Always True; gravar does not check the result.
        Return True

    End Function


    'Função que gravará os detalhes de uma participação passada por parâmetro.
    'Retorna True caso tenha sucedido ou não haja nada a gravar e False caso contrário
    Private Function gravarDetalhes(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, ByVal stIDRamoAux As String, _
                                                            ByVal stIDApoliceAux As String, ByVal stIDParticipacaoAux As String, ByVal dtDetalheAux As Detalhes) As Boolean
        ' Saves one detail table inside the transaction gravar has already begun, stamping rows
        ' with the key values gravar copied before validation.
        Dim scTESTE As SqlCommandBuilder
        Dim cnGravar As Consultar
        Dim drLinha As DataRow
        Dim stTabelaDetalheAux As String
        Dim stDetalheAux As String
        ' Sinistrados are saved through the plain table query, not the join used for display,
        ' because SqlCommandBuilder builds its commands only from a single-table SELECT.
        Select Case dtDetalheAux
            Case Detalhes.sinistrados
                stTabelaDetalheAux = "sinistrados"
                stDetalheAux = _stSinistradosGravar
            Case Detalhes.documentos
                stTabelaDetalheAux = "documentos"
                stDetalheAux = _stDocumentos
            Case Detalhes.certificados
                Exit Function
            Case Else
                Exit Function
        End Select

        'actualiza a chave primária de cada registo
        With _dsDetalhes
            ' Deleted rows are skipped because their current values cannot be read. For the rest,
            ' a key column is only written when its text differs: a new row holding 0 placeholders
            ' gets the real ids, while a row loaded with them is left alone.
            For Each drLinha In .Tables(stTabelaDetalheAux).Rows
                If Not drLinha.RowState = DataRowState.Deleted Then
                    If Not drLinha("IDAgente").ToString = stIDAgenteAux Then drLinha("IDAgente") = stIDAgenteAux
                    If Not drLinha("IDCompanhia").ToString = stIDCompanhiaAux Then drLinha("IDCompanhia") = stIDCompanhiaAux
                    If Not drLinha("IDRamo").ToString = stIDRamoAux Then drLinha("IDRamo") = stIDRamoAux
                    If Not drLinha("IDApolice").ToString = stIDApoliceAux Then drLinha("IDApolice") = stIDApoliceAux
                    If Not drLinha("IDParticipacao").ToString = stIDParticipacaoAux Then drLinha("IDParticipacao") = stIDParticipacaoAux
                End If
            Next
        End With

        'grava as alterações
        Dim dsDataSetAlterado As DataSet = _dsDetalhes.GetChanges()
        'se o dataset não tinha alterações
        If dsDataSetAlterado Is Nothing Then Return True

        'se chegou aqui é porque há alterações
        'actualiza o comando
        _daDetalhes.SelectCommand.CommandText = stDetalheAux

        ' The adapter's SELECT has just become this table's query, so the builder derives its
        ' INSERT, UPDATE and DELETE statements from it for updateDA.
        scTESTE = New SqlCommandBuilder(_daDetalhes)

        cnGravar = New Consultar()
        ' updateDA gets both the changed rows and the full DataSet with the table name; its result
        ' is this function's result.
        gravarDetalhes = cnGravar.updateDA(_daDetalhes, dsDataSetAlterado, _dsDetalhes, stTabelaDetalheAux)

        ' Errors are copied to the form's properties so the mMostraErro call at the end of gravar
        ' can report them.
        If Not cnGravar.pSemErros Then
            pUltimoErroTipo = cnGravar.pUltimoErroTipo
            pUltimoErro = cnGravar.pUltimoErro
            pUltimaExcepcao = cnGravar.pUltimaExcepcao
        End If

    End Function

    'Função que gravará os detalhes assim como o registo principal e posteriormente iterpretará
    'o codigo sql de retorno.
    'Retorna True caso tenha sucedido ou False caso contrario
    Private Function gravar() As Boolean

        Dim stIDAgenteAux As String
        Dim stIDCompanhiaAux As String
        Dim stIDRamoAux As String
        Dim stIDTerminalApoliceAux As String
        Dim stIDParticipacaoAux As String
        Dim cnGravar As Consultar
        ' leApolice runs first so an unknown policy clears _stIDApolice and the save stops before
        ' validation or any database work.
        If Not leApolice() Then Exit Function

        ' Keys are copied before validation and the writes; these copies are what gravarDetalhes
        ' stamps on the detail rows.
        stIDAgenteAux = _stIDAgente
        stIDCompanhiaAux = _stIDCompanhia
        stIDRamoAux = _stIDRamo
        stIDTerminalApoliceAux = _stIDApolice
        stIDParticipacaoAux = _stIDParticipacao

        'testa se o form é válido
        If Not formValido() Then Exit Function


        'Cria o comando para o registo principal.
        Dim scAux As SqlCommand

        ' The license check comes before the connection is opened, so leaving here needs no
        ' cleanup.
        If Not Funcoes._lcLicenca.mPodeGravar("participacoes", Me.pModo) Then Exit Function
        scAux = New SqlCommand("", pLigacao.conexao)
        prepararGravacao(scAux)

        If Not pLigacao.abrir() Then Exit Function

        'Determina as transaction
        Dim trans As SqlTransaction = pLigacao.conexao.BeginTransaction

        'Altera ambos os comandos para pertencerem à transacção
        scAux.Transaction = trans
        ' The detail adapter's SELECT command joins the transaction, because SqlClient will not
        ' run a command on a connection with a pending local transaction unless the command
        ' carries it.
        _daDetalhes.SelectCommand.Transaction = trans

        'Cria consulta que efectuará a inserção dos valores no registo principal da BD
        cnGravar = New Consultar : cnGravar.pMostraRegistosAfectos = True


        'Executa inicialmente o comando principal contrariamente ao que pode parecer
        'normal já que pode ocorrer um erro no processo de inserção - como por ex a PK já existir -
        'e aí os detalhes não podem ser guardados. Se este comando não tiver
        'sucesso o processo pára desde já
        'Verifica se o comando SQL foi executado com sucesso

        If Not pIncrementaID Then
            ' With pIncrementaID off the main command always runs; with it on, it runs only
            ' outside add mode, so in add mode no main statement is executed here.
            gravar = cnGravar.executarReader(scAux)
        ElseIf Me.pModo <> ModoEdicao.Adicionar Then
            gravar = cnGravar.executarReader(scAux)
        End If

        ' Success is judged by cnGravar.pSemErros, not by the returned value; on error everything
        ' is rolled back before any detail is written.
        If Not cnGravar.pSemErros Then trans.Rollback() : pLigacao.fechar() : cnGravar.mostraErro(True) : Exit Function

        'Coloca o retorno numa situação inicial
        gravar = False


        'executa os detalhes --------------------------------------------------------------
        If gravarDetalhes(stIDAgenteAux, stIDCompanhiaAux, stIDRamoAux, stIDTerminalApoliceAux, stIDParticipacaoAux, Detalhes.sinistrados) Then
            ' Documents are only saved when sinistrados saved successfully; either failure leaves
            ' gravar False and leads to rollback.
            gravar = gravarDetalhes(stIDAgenteAux, stIDCompanhiaAux, stIDRamoAux, stIDTerminalApoliceAux, stIDParticipacaoAux, Detalhes.documentos)
        End If

        If gravar Then

            'Commita a transacção na BD
            'Caso tenha corrido tudo OK com o registos, insere as acções no Arquivo de registos

            trans.Commit()
            Dim diID As IDsParticipacoes

            ' The IDs object takes the policy before the ramo, unlike the order used elsewhere in
            ' this class, and reads the fields rather than the copies.
            diID = New IDsParticipacoes(_stIDAgente, _stIDCompanhia, _stIDApolice, _stIDRamo, _stIDParticipacao, False)
            ' Actions are recorded only after the commit, with pModo still as it was for this
            ' save.
            Funcoes.registarAccoes(pLigacao, pModo, pJanela, diID.pIDs)

            ' After a successful insert the same record is now edited as an update.
            pModo = ModoEdicao.Actualizar
        Else
            trans.Rollback()
        End If

        ' The connection is closed after both commit and rollback; mMostraErro then reports any
        ' detail error copied by gravarDetalhes.
        pLigacao.fechar()

        mMostraErro(True)

    End Function

    ''' <summary>
    ''' Agent id used in every query parameter and as a detail default; the company combo is
    ''' filtered by the id passed to configuracoes and prepararRamo uses Funcoes._stIDAgente, which
    ''' are separate values.
    ''' </summary>
    Public Property pIDAgente() As String
        Get
            Return _stIDAgente
        End Get
        Set(ByVal Value As String)
            _stIDAgente = Value
        End Set
    End Property


    ''' <summary>
    ''' The key setters only store values; nothing is reloaded until mChamarFicha is called, and it
    ''' loads nothing unless company, ramo, policy and participation are all set.
    ''' </summary>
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

    Public Property pIDParticipacao() As String
        Get
            Return _stIDParticipacao
        End Get
        Set(ByVal Value As String)
            _stIDParticipacao = Value
        End Set
    End Property

    Private Sub Fechar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btNovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btNovo.Click
        ' Nothing makes preencherFormulario clear the form into add mode.
        preencherFormulario(Nothing)
    End Sub


    Private Sub btActualizar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        mChamarFicha()
    End Sub

    Private Sub btConfirmar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        ' After a successful save the form is cleared for the next record; on failure the entered
        ' data stays for correction.
        If gravar() Then Me.btNovo_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Runs when focus leaves any of the four key controls and reloads the form when the typed key
    ''' changed.
    ''' </summary>
    Private Sub txIDs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIDParticipacao.Leave, txIDApolice.Leave, cbCompanhia.Leave, cbRamo.Leave
        Dim stIDRamoAux As String
        Dim stCompanhiaAux As String
        Dim stApolice As String
        Dim stParticipacao As String

        stParticipacao = txIDParticipacao.Text.Trim()
        stIDRamoAux = cbRamo.mValor1SeleccionadoStr(True)
        stCompanhiaAux = cbCompanhia.mValor1SeleccionadoStr(True)
        stApolice = txIDApolice.Text.Trim()

        ' The ramo list is refreshed for the current company on every leave, even when the key is
        ' incomplete.
        Funcoes.prepararRamo(True, Funcoes._stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)


        Dim blAux As Boolean = True

        ' The policy is only checked when leaving its own box; leaving another key control keeps
        ' blAux True.
        If sender Is txIDApolice Then
            blAux = leApolice()
        End If

        ' Any empty key part, or a rejected policy, stops here without loading.
        If stParticipacao = "" Or stParticipacao Is Nothing Or stCompanhiaAux = "" Or stCompanhiaAux Is Nothing Or stIDRamoAux = "" Or stIDRamoAux Is Nothing Or stApolice = "" Or stApolice Is Nothing Or Not blAux Then Exit Sub
        ' Loads only when a key part differs from the stored one, so tabbing through unchanged
        ' fields does not reload and lose edits; e.g. stored participation 7 and typed 8 reloads,
        ' typed 7 again does nothing.
        If Not _stIDParticipacao = stParticipacao Or Not _stIDCompanhia = stCompanhiaAux Or Not _stIDRamo = stIDRamoAux Or Not _stIDApolice = stApolice Then
            'as chaves mudaram logo o form pode ser chamado
            _stIDParticipacao = stParticipacao
            _stIDRamo = cbRamo.mValor1SeleccionadoStr(True)
            _stIDCompanhia = cbCompanhia.mValor1SeleccionadoStr(True)
            _stIDApolice = stApolice
            mChamarFicha()
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Shows the user and time kept from the last load or clear.
        Funcoes.mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)
    End Sub

    ''' <summary>
    ''' Clearing the company or ramo combo forgets that key, so the next Leave sees a change and
    ''' mChamarFicha treats the key as incomplete.
    ''' </summary>
    Private Sub cbIDs_limpou(ByVal sender As Object) Handles cbCompanhia.limpou, cbRamo.limpou
        ' The combo that was cleared is told apart by comparing control names.
        If CType(CType(sender, QuaritixComboBox).Name, String) = cbRamo.Name Then
            _stIDRamo = Nothing
        Else
            _stIDCompanhia = Nothing

        End If
    End Sub


    Private Sub btAjuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        Funcoes.abrirAjuda(Me, "fichas")
    End Sub


End Class
End Namespace
