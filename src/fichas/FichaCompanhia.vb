Imports System.Data.SqlClient
Imports seguros.BD

Namespace fichas
Public Class FichaCompanhia

#Region " Código gerado pelo Windows Form Designer "

    Public Sub New()
        MyBase.New()

        'O Windows Form Designer requer esta chamada.
        InitializeComponent()

        'Inserir o código de inicialização depois da chamada a InitializeComponent
    End Sub

#End Region

    Public Sub configuracoes()
        With Me.cbAgente
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDAgente, nome FROM agentes"

            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDAgente"
            .pCampo1 = srCampo1

            Dim srCampo2 As Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2

            ' The list can be filled only after pLigacao and both field definitions are set.
            .mPreencheLista(True)
        End With
    End Sub

#Region " Declarações "

    'Campos privados relativos às propriedades
    Private _stIDCompanhia As String
    Private _stIDAgente As String

    'Campos respeitantes aos detalhes (grelha)
    Private _dsDetalhes As New DataSet
    Private _daDetalhes As New SqlDataAdapter

    'Instruções SQL para as várias tabelas
    Private Const _stSelect As String = _
        "SELECT companhias.*, agentes.nome AS agenteNome " & _
        "FROM companhias INNER JOIN agentes " & _
        "ON companhias.IDAgente = agentes.IDAgente " & _
        "WHERE (companhias.IDCompanhia = @PIDCompanhia) AND (companhias.IDAgente = @PIDAgente)"

    Private Const _stInsert As String = _
        "INSERT INTO companhias " & _
        "(IDCompanhia, IDAgente, dtCriacao, nome, nomeAbreviado, " & _
        "morada, localidade, codPostal, telefone, telemovel, " & _
        "fax, contribuinte, mediador, www, mail, " & _
        "observacoes, campo1, campo2, campo3, utilizador, dtAlteracao) " & _
        "VALUES (@PIDCompanhia, @PIDAgente, @PdtCriacao, @Pnome, @PnomeAbreviado, " & _
        "@Pmorada, @Plocalidade, @PcodPostal, @Ptelefone, @Ptelemovel, " & _
        "@Pfax, @Pcontribuinte, @Pmediador, @Pwww, @Pmail, " & _
        "@Pobservacoes, @Pcampo1, @Pcampo2, @Pcampo3, @Putilizador, @PdtAlteracao)"

    ''' <summary>
    ''' The key columns appear only in the WHERE clause, so an update can never change a record's
    ''' key.
    ''' </summary>
    Private Const _stUpdate As String = _
        "UPDATE companhias SET " & _
        "dtCriacao =@PdtCriacao, nome =@Pnome, nomeAbreviado =@PnomeAbreviado, " & _
        "morada =@Pmorada, localidade =@Plocalidade, codPostal =@PcodPostal, " & _
        "telefone =@Ptelefone, telemovel =@Ptelemovel, fax =@Pfax, " & _
        "contribuinte =@Pcontribuinte, mediador =@Pmediador, www =@Pwww, " & _
        "mail =@Pmail, observacoes =@Pobservacoes, campo1 =@PCampo1, " & _
        "campo2 =@PCampo2, campo3 =@PCampo3, utilizador =@Putilizador, dtAlteracao =@PdtAlteracao " & _
        "WHERE (companhias.IDCompanhia = @PIDCompanhia) AND (companhias.IDAgente = @PIDAgente)"

    Private Const _stContactos As String = _
        "SELECT * FROM companhiasContactos WHERE (IDAgente = @PIDAgente) AND (IDCompanhia = @PIDCompanhia)"
#End Region

#Region " Métodos Privados "

    Private Sub limparFormulario()
        pModo = ModoEdicao.Adicionar

        ' Only the company ID is cleared; the agent ID stays, so new contact rows still default to
        ' it.
        _stIDCompanhia = Nothing

        'limpa todos os controlos do form
        Funcoes.preencherControlos(Me.Controls)

        'data de hoje
        Funcoes.actualizaUltimaAccao(Nothing, pUltimoUtilizador, pDtUltimaAlteracao)

        ' True loads only the schema, so the grid is empty but ready for new rows.
        lerDetalhes(True, Detalhes.contactos)

        ' After this, a lookup that finds no record keeps the typed keys instead of clearing them.
        pPrimeiraChamada = False
    End Sub

    Private Function preencherFormulario(ByVal drAux As SqlDataReader) As Boolean
        Dim blRes As Boolean = True

        If drAux Is Nothing Then
            limparFormulario()
            Return blRes
        End If

        'lê o registo
        If Not drAux.Read Then
            ' On the first load a missing record just gives an empty form.
            If pPrimeiraChamada Then
                limparFormulario()
                Return blRes
            Else
                ' The record was not found after the first load, so the typed keys and the agent's
                ' name are saved here. limparFormulario clears them, and they are put back
                ' afterwards so the user can create this record with its key already filled in.
                Dim stIDAgente As String = _stIDAgente
                Dim stIDAgenteNome As String = cbAgente.mValor2SeleccionadoStr(True)

                Dim stIDCompanhia As String = _stIDCompanhia
                drAux.Close()
                limparFormulario()

                _stIDAgente = stIDAgente
                _stIDCompanhia = stIDCompanhia

                'também repõe o agente (se não limpava o agente)
                With cbAgente
                    ' Clearing the controls also empties the agent combo, so it is refilled with
                    ' the saved agent as its initial value.
                    .pValorInicialCampo1 = stIDAgente
                    .pValorInicialCampo2 = stIDAgenteNome
                    .mPreencheLista(True)
                End With

                txIDCompanhia.Text = _stIDCompanhia

                'se o form for chamado e não existir
                'coloca-o como se fosse novo mas já com o ID preenchido
                Return blRes
            End If
        End If

        Funcoes.preencherControlos(Me.Controls, drAux)

        Funcoes.actualizaUltimaAccao(drAux, pUltimoUtilizador, pDtUltimaAlteracao)

        'Defini o modo como actualização
        pModo = ModoEdicao.Actualizar
        pPrimeiraChamada = False

        Return blRes
    End Function

    'Preenche ou dataset específico com o esquema das tabelas correspondentes
    '[com registos, se pedido]
    Private Function lerDetalhes(ByVal blSoEsquemaAux As Boolean, _
                    ByVal dtDetalheAux As Detalhes) As Boolean
        Dim stTabelaDtAux As String
        Dim stSelect As String
        Dim grDetalhes As DataGrid
        Dim scSelectDt As SqlClient.SqlCommand

        Select Case dtDetalheAux

            Case Detalhes.contactos
                stTabelaDtAux = "contactos"
                stSelect = _stContactos
                grDetalhes = Me.dgContactos

                scSelectDt = New SqlClient.SqlCommand(stSelect, pLigacao.conexao)

                configuraParametroID(scSelectDt)

                'Preenche o dataset com o esquema e as definições da grelha
                If Funcoes.consultarDetalhes(blSoEsquemaAux, stTabelaDtAux, _
                        scSelectDt, Me._daDetalhes, Me._dsDetalhes, pLigacao, grDetalhes, _
                        Nothing, dtDetalheAux) Then

                    ' These defaults give new grid rows the current key. With no company loaded,
                    ' IDCompanhia defaults to 0 until gravarDetalhes sets the real key.
                    Me._dsDetalhes.Tables(stTabelaDtAux).Columns("IDAgente").DefaultValue = _stIDAgente
                    If _stIDCompanhia Is Nothing Then
                        Me._dsDetalhes.Tables(stTabelaDtAux).Columns("IDCompanhia").DefaultValue = 0
                    Else
                        Me._dsDetalhes.Tables(stTabelaDtAux).Columns("IDCompanhia").DefaultValue = _stIDCompanhia
                    End If

                    Return True
                Else
                    'Se está a pedir o esquema e não conseguiu
                    'o erro já foi tratado
                    'a impossibilidade de ler o esquema
                    'será considerado como impedimento de
                    'funcionamento do prg e será no exterior
                    'de lerDetalhes() que isso é verificado

                    Return False

                End If
        End Select

    End Function

#End Region

#Region " Métodos Públicos "

    Public Function mChamarFicha() As Boolean
        ' If either part of the key is missing, the form opens blank in add mode without querying.
        If _stIDCompanhia Is Nothing Or Me._stIDAgente Is Nothing Then
            preencherFormulario(Nothing)
            Return True
        End If

        'Cria uma nova ligação e um comando
        'Preenche os Parâmetros

        Dim cmdSelect As New SqlClient.SqlCommand(_stSelect, pLigacao.conexao)

        configuraParametroID(cmdSelect)

        Dim drAux As SqlDataReader = Nothing
        Dim cons As Consultar

        ' False is returned when the connection cannot open or the reader fails. True is returned
        ' only when the contacts load.
        If pLigacao.abrir() Then 'Abre a ligação à BD

            cons = New Consultar
            If Not cons.executarReader(drAux, cmdSelect) Then
                pLigacao.fechar()
                cons.mostraErro(True)
            Else
                preencherFormulario(drAux)

                ' The connection is closed after the reader is consumed and before lerDetalhes,
                ' which passes pLigacao to consultarDetalhes.
                pLigacao.fechar()
                cons.mostraErro(True)

                'Le os detalhes e retorna o valor da função
                Return lerDetalhes(False, Detalhes.contactos)

            End If
        End If

        Return False
    End Function

    '2. Neste ponto, é feita a verificação à validade dos dados
    'nos vários controlos do form
    Private Function formValido() As Boolean
        Dim blValido As Boolean
        Dim stErro As String = ""

        ' And, not AndAlso, evaluates every check, so tabelaValida always runs and can add its
        ' text to stErro. The message lists every requirement whichever one failed.
        blValido = Me.txIDCompanhia.Text.Trim <> "" _
            And Me.cbAgente.mValido() _
            And Me.txNome.Text.Trim <> "" _
            And Me.txNomeAbreviado.Text.Trim <> "" _
            And Funcoes.tabelaValida(Not _dsDetalhes.Tables(0).HasErrors, "Contactos", stErro)

        Funcoes.mostrarErroValidacao(blValido, _
            "- Tem de preencher uma Companhia" & vbNewLine & _
            "- Tem de preencher um Agente" & vbNewLine & _
            "- Tem de preencher um Nome" & vbNewLine & _
            "- Tem de preencher um Nome Abreviado" & vbNewLine & _
            stErro)

        Return blValido

    End Function

    ''' <summary>
    ''' Parameters are added, not replaced, so this must be called only once per command. Both keys
    ''' are sent as NVarChar.
    ''' </summary>
    Private Sub configuraParametroID(ByRef scSelectAux As SqlClient.SqlCommand)
        scSelectAux.Parameters.Add(Funcoes.criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
        scSelectAux.Parameters.Add(Funcoes.criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
    End Sub

    '3. Nesta altura é criado o comando SQL que pode
    '   servir para inserir ou para actualizar a tabela em
    '   questão.
    Private Function prepararGravacao(ByRef scComando As SqlClient.SqlCommand) As Boolean

        Dim stSQL As String

        ' The mode is Adicionar after limparFormulario and Actualizar once a record has been read
        ' or saved.
        If pModo = ModoEdicao.Adicionar Then
            stSQL = _stInsert
        Else
            stSQL = _stUpdate
        End If

        configuraParametroID(scComando)

        scComando.CommandText = stSQL

        'retira os caracteres brancos à frente e atrás
        With scComando.Parameters
            ' The creation date is stored without its time part.
            .Add(Funcoes.criarParametro("PdtCriacao", SqlDbType.DateTime, Funcoes.dataSemHoras(dpDtCriacao.Value)))
            .Add(Funcoes.criarParametro("Pnome", SqlDbType.NVarChar, txNome.Text.Trim))
            .Add(Funcoes.criarParametro("PnomeAbreviado", SqlDbType.NVarChar, txNomeAbreviado.Text.Trim))
            .Add(Funcoes.criarParametro("Pmorada", SqlDbType.NVarChar, txMorada.Text.Trim))
            .Add(Funcoes.criarParametro("Plocalidade", SqlDbType.NVarChar, txLocalidade.Text.Trim))
            .Add(Funcoes.criarParametro("PcodPostal", SqlDbType.NVarChar, txCodPostal.Text.Trim))
            .Add(Funcoes.criarParametro("Ptelefone", SqlDbType.NVarChar, txTelefone.Text.Trim))
            .Add(Funcoes.criarParametro("Ptelemovel", SqlDbType.NVarChar, txTelemovel.Text.Trim))
            .Add(Funcoes.criarParametro("Pfax", SqlDbType.NVarChar, txFax.Text.Trim))
            .Add(Funcoes.criarParametro("Pcontribuinte", SqlDbType.BigInt, txContribuinte.Text.Trim))
            .Add(Funcoes.criarParametro("Pmediador", SqlDbType.NVarChar, txMediador.Text.Trim))
            .Add(Funcoes.criarParametro("Pwww", SqlDbType.NVarChar, txWww.Text.Trim))
            .Add(Funcoes.criarParametro("Pmail", SqlDbType.NVarChar, txMail.Text.Trim))
            .Add(Funcoes.criarParametro("Pobservacoes", SqlDbType.NVarChar, txObservacoes.Text.Trim))
            .Add(Funcoes.criarParametro("Pcampo1", SqlDbType.NVarChar, txCampo1.Text.Trim))
            .Add(Funcoes.criarParametro("Pcampo2", SqlDbType.NVarChar, txCampo2.Text.Trim))
            .Add(Funcoes.criarParametro("Pcampo3", SqlDbType.NVarChar, txCampo3.Text.Trim))

            'preenche ultima alteração.
            .Add(Funcoes.criarParametro("Putilizador", SqlDbType.NVarChar, Funcoes._pmPermissoes.pColaboradorNome20))
            ' The change time comes from the client machine's clock.
            .Add(Funcoes.criarParametro("PdtAlteracao", SqlDbType.DateTime, Date.Now))
        End With

        Return True
    End Function

    Private Function gravarDetalhes(ByVal stIDAgenteAux As String, _
                    ByVal stIDCompanhiaAux As String, _
                    ByVal dtDetalheAux As Detalhes) As Boolean

        Dim stTabelaDtAux As String
        Dim stSelect As String

        Dim dsChangesAux As DataSet
        Dim blGravou As Boolean
        Dim sqlBuilderDt As SqlCommandBuilder
        Dim consGraDt As Consultar

        Select Case dtDetalheAux

            Case Detalhes.contactos
                stTabelaDtAux = "contactos"
                stSelect = _stContactos

                ' Rows added before the key was typed, or while another key was loaded, are moved
                ' to the keys being saved. Comparing first leaves rows whose key already matches
                ' untouched.
                For Each drAux As DataRow In Me._dsDetalhes.Tables(stTabelaDtAux).Rows
                    ' Deleted rows are skipped because ADO.NET does not allow their current values
                    ' to be read.
                    If drAux.RowState <> DataRowState.Deleted Then
                        If drAux("IDAgente").ToString <> stIDAgenteAux Then
                            drAux("IDAgente") = stIDAgenteAux
                        End If
                        If drAux("IDCompanhia").ToString <> stIDCompanhiaAux Then
                            drAux("IDCompanhia") = stIDCompanhiaAux
                        End If
                    End If
                Next

                dsChangesAux = Me._dsDetalhes.GetChanges()

                ' GetChanges returns Nothing when the grid has no changes. That counts as success,
                ' so the main record still commits.
                If dsChangesAux Is Nothing Then
                    Return True 'evitar o caso que não dá alterações na grelha
                End If

                'Prepara o DaAdapter
                Me._daDetalhes.SelectCommand.CommandText = stSelect
                ' The command builder derives the insert, update and delete commands from the
                ' contacts select set just above.
                sqlBuilderDt = New SqlCommandBuilder(Me._daDetalhes)

                '//Para gravação dos detalhes é usado um objecto
                '//da classe Consultar

                'Instancio o objecto e preparo a gravação
                consGraDt = New Consultar
                blGravou = consGraDt.updateDA(Me._daDetalhes, _
                    dsChangesAux, Me._dsDetalhes, stTabelaDtAux)

                ' The error is copied to the form so that mMostraErro, after the connection
                ' closes, can report a failure in the details.
                If Not consGraDt.pSemErros Then
                    Me.pUltimoErroTipo = consGraDt.pUltimoErroTipo
                    Me.pUltimoErro = consGraDt.pUltimoErro
                    Me.pUltimaExcepcao = consGraDt.pUltimaExcepcao
                End If
        End Select

        Return blGravou
    End Function

    '4. Por fim, é feita a gravação, em si. A ideia aqui
    '   é, por um lado gravar a tabela principal (registo)
    '   e, caso esta tenha sido gravada, passar aos detalhes
    Private Function gravar() As Boolean
        Dim consBase As Consultar
        Dim blGravado As Boolean 'Para testar se o registo gravou

        Dim cmdUpdate As SqlClient.SqlCommand

        ' The keys are captured before saving, so the detail rows get the keys that were
        ' validated.
        Dim IDCompanhiaAux As String = _stIDCompanhia
        Dim IDAgenteAux As String = _stIDAgente

        'Este If tem a ver com a verificaçao dos dados do form
        If formValido() Then
            'verificação de permissoes
            If Not Funcoes._lcLicenca.mPodeGravar("companhias", Me.pModo) Then
                ' Without permission the save stops before any connection or transaction is
                ' opened.
                Return False
            End If

            'Cria o Comando com base com as ligações respectivas
            'Actua em função do modo de abertura
            cmdUpdate = New SqlClient.SqlCommand("", pLigacao.conexao)
            prepararGravacao(cmdUpdate)

            If pLigacao.abrir() Then 'ABRE a ligação à BD
                'objecto transaction
                Dim transaccao As SqlClient.SqlTransaction = pLigacao.conexao.BeginTransaction()
                ' The main command and the details adapter run under this one transaction. The
                ' commit happens only after both succeed, and any failure rolls back both.
                cmdUpdate.Transaction = transaccao

                '//   Atribui o objecto transaction ao SelectCommand
                '//   do dataadapter dos detalhes
                Me._daDetalhes.SelectCommand.Transaction = transaccao

                'Executar o update
                consBase = New Consultar

                consBase.pMostraRegistosAfectos = True
                blGravado = consBase.executarReader(cmdUpdate)

                'Verificação do erro
                If Not consBase.pSemErros Then

                    'Faz um ROLLBACK à transaccao
                    transaccao.Rollback()

                    ' The connection is closed before the error is shown, so the dialog does not
                    ' keep it open.
                    pLigacao.fechar()

                    consBase.mostraErro(True)

                Else
                    'Caso contrário, grava e faz um COMMIT à transaccao
                    blGravado = gravarDetalhes(IDAgenteAux, IDCompanhiaAux, Detalhes.contactos)

                    'verifica se gravou correctamente os detalhes
                    If blGravado Then   'Gravou os detalhes
                        transaccao.Commit()

                        Dim iDCompanhiasAux As _
                                        New ArmazemIDs.IDsCompanhias( _
                                        _stIDAgente, _
                                        _stIDCompanhia)
                        ' The action is logged only after the commit. The form then switches to
                        ' update mode so a second save updates this record instead of inserting it
                        ' again.
                        Funcoes.registarAccoes(pLigacao, pModo, Me.pJanela, iDCompanhiasAux.pIDs)

                        'Define o modo como Actualização
                        pModo = ModoEdicao.Actualizar

                    Else 'Não gravou os detalhes
                        transaccao.Rollback()
                    End If

                    pLigacao.fechar()

                    Me.mMostraErro(True)

                End If
            End If

        End If

        Return blGravado

    End Function

#End Region

#Region " Propriedades Públicas "

    Public Property pIDCompanhia() As String
        Get
            Return Me._stIDCompanhia
        End Get
        Set(ByVal Value As String)
            _stIDCompanhia = Value
        End Set
    End Property

    Public Property pIDAgente() As String
        Get
            Return Me._stIDAgente
        End Get
        Set(ByVal Value As String)
            _stIDAgente = Value
        End Set
    End Property

#End Region

#Region " Eventos Públicos "

    '***** Modo CRUD ******

    'Fecha a ficha
    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        preencherFormulario(Nothing)
    End Sub

    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        mChamarFicha()
    End Sub

    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        If gravar() Then
            ' After a successful save the form is reset for a new record.
            btNovo_Click(sender, e)
        End If
    End Sub

    '***** Controlos de dados ******
    'Fica à escuta dos itens relativos à estrutura da tabela
    Private Sub txIDs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIDCompanhia.Leave, cbAgente.Leave
        Dim stIDCompanhiaAux, stIDAgenteAux As String
        stIDCompanhiaAux = Me.txIDCompanhia.Text.Trim
        stIDAgenteAux = Me.cbAgente.mValor1SeleccionadoStr(True)

        ' Nothing happens until both parts of the key are present. In VB a string equals Nothing
        ' when it is empty.
        If stIDCompanhiaAux = "" Or stIDAgenteAux = Nothing Then
            Return
        End If

        ' The record is reloaded only when the key changes. Leaving a key field without changing
        ' it keeps the user's unsaved edits.
        If _stIDCompanhia <> stIDCompanhiaAux Or _stIDAgente <> stIDAgenteAux Then
            _stIDCompanhia = stIDCompanhiaAux
            _stIDAgente = stIDAgenteAux

            'Chama a ficha com os valores
            mChamarFicha()
        End If

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Funcoes.mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)
    End Sub

    '//Ajuda
    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        Funcoes.abrirAjuda(Me, "Intervenientes")
    End Sub

#End Region

End Class
End Namespace
