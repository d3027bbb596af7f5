' Edits one creditor record, keyed by agent ID and creditor ID, together with its contact and
' document detail grids. Loading runs from mChamarFicha through configuraParametroID to
' preencherFormulario for the main row, then through lerDetalhes for each detail table into the
' shared _dsDetalhes and _daDetalhes pair. Saving runs from gravar through formValido,
' prepararGravacao and gravarDetalhes inside one transaction on pLigacao. The transaction commits
' only when the main command and both detail saves succeed. pModo picks INSERT or UPDATE and
' becomes Actualizar once a row has been read or saved.
Option Strict Off
Option Explicit On
Imports seguros.Quaritix

Namespace fichas
Public Class FichaCredor
    Inherits Quaritix.QuaritixForm

#Region " Código gerado pelo Windows Form Designer "

	Public Sub New()
		MyBase.New()

		'O Windows Form Designer requer esta chamada.
		InitializeComponent()

        'Adicione qualquer inicialização depois de chamar InitializeComponent()

    End Sub
    ''' <summary>
    ''' Binds both lookup combos to their tables. Each combo gets its own connection, copied from
    ''' the form's connection string, so pLigacao.ligacaoString must already be set when this runs.
    ''' Column 1 holds the ID that is saved and column 2 the name that is shown. Nulls are allowed,
    ''' so a creditor may have no type or activity.
    ''' </summary>
    Public Sub configuracoes()
        ' These structures are filled field by field and then assigned to pCampo1 and pCampo2.
        ' Each ID is flagged as non-integer, which matches the NVarChar parameters that
        ' prepararGravacao sends for them.
        Dim srTipoCredorCampo1 As QuaritixComboBox._srCamposEstructura
        Dim srTipoCredorCampo2 As QuaritixComboBox._srCamposEstructura
        Dim srActividadeCampo1 As QuaritixComboBox._srCamposEstructura
        Dim srActividadeCampo2 As QuaritixComboBox._srCamposEstructura
        With cbTipoCredor
            .pLigacao = New BD.Ligacao
            .pLigacao.ligacaoString = Me.pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDTipoCredor, nome FROM credoresTipos "
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            srTipoCredorCampo1.blTipoInteiro = False
            srTipoCredorCampo1.stCampoSQL = "IDTipoCredor"
            .pCampo1 = srTipoCredorCampo1
            srTipoCredorCampo2.blTipoInteiro = False
            srTipoCredorCampo2.stCampoSQL = "nome"
            .pCampo2 = srTipoCredorCampo2
            .pMostraSoCampo2 = True
            ' Fills the list only after the query and both field mappings are set above, because
            ' the fill depends on them.
            .mPreencheLista(True)
        End With
        With cbActividade
            .pLigacao = New BD.Ligacao
            .pLigacao.ligacaoString = Me.pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDActividade, nome FROM actividades "
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            srActividadeCampo1.blTipoInteiro = False
            srActividadeCampo1.stCampoSQL = "IDActividade"
            .pCampo1 = srActividadeCampo1
            srActividadeCampo2.blTipoInteiro = False
            srActividadeCampo2.stCampoSQL = "nome"
            .pCampo2 = srActividadeCampo2
            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With
    End Sub
#End Region

#Region "Funções"
    ''' <summary>
    ''' These two IDs form the composite key used by every query here. A creditor ID of Nothing
    ''' means a new record that has not been saved yet.
    ''' </summary>
    Private _stIDAgente As String  'ID do Agente
    Private _stIDCredor As String  'ID do Credor
    ''' <summary>
    ''' One DataSet holds both detail tables, named "contactos" and "documentos". A single adapter
    ''' serves both, and gravarDetalhes swaps its select text per table before each save.
    ''' </summary>
    Dim _dsDetalhes As New DataSet  'Dataset para actualização de lista
    Dim _daDetalhes As New SqlClient.SqlDataAdapter 'Dataadapter para actualização da lista
    'Comandos SQL a reutilizar
    Private Const _stSelect As String = "SELECT credores.*, credoresTipos.nome AS tipoCredorNome, actividades.nome AS actividadeNome " & _
        "FROM credores LEFT OUTER JOIN credoresTipos ON credores.IDTipoCredor = credoresTipos.IDTipoCredor " & _
        "LEFT OUTER JOIN actividades ON credores.IDActividade = actividades.IDActividade " & _
        "WHERE (credores.IDAgente = @PIDAgente) AND (credores.IDCredor = @PIDCredor)"
    ''' <summary>
    ''' The insert and update list the same columns, and prepararGravacao supplies one parameter per
    ''' placeholder, so a new column must be added in all three places. The select above uses LEFT
    ''' JOINs so a creditor with no type or activity still returns its row.
    ''' </summary>
    Private Const _stInsert As String = "INSERT INTO credores " & _
        "(IDAgente, IDCredor, IDTipoCredor, dtCriacao, nome, morada, localidade, codPostal, telefone, telemovel, fax, contribuinte, pColectiva, cae, www,  mail, IDActividade, observacoes, campo1, campo2, campo3, " & _
        "utilizador, dtAlteracao) " & _
        "VALUES (@PIDAgente, @PIDCredor, @PIDTipoCredor, @PdtCriacao, @Pnome, @Pmorada, @Plocalidade, @PcodPostal, @Ptelefone, @Ptelemovel, @Pfax, @Pcontribuinte, @PpColectiva, @Pcae, @Pwww, @Pmail, @PIDActividade, @Pobservacoes, @Pcampo1, @Pcampo2, @Pcampo3, " & _
        "@Putilizador, @PdtAlteracao)"
    Private Const _stUpdate As String = "UPDATE credores SET " & _
        "IDTipoCredor =@PIDTipoCredor, dtCriacao =@PdtCriacao, nome =@Pnome, morada =@Pmorada, localidade =@Plocalidade, " & _
        "codPostal =@PcodPostal, telefone =@Ptelefone, telemovel =@Ptelemovel, fax =@Pfax, contribuinte =@Pcontribuinte, " & _
        "pColectiva =@PpColectiva, cae =@Pcae, www =@Pwww, mail =@Pmail, IDActividade =@PIDActividade, " & _
        "observacoes =@Pobservacoes, campo1 =@Pcampo1, campo2 =@Pcampo2, campo3 =@Pcampo3, utilizador =@Putilizador, " & _
        "dtAlteracao =@PdtAlteracao " & _
        "WHERE (IDAgente = @PIDAgente AND IDCredor = @PIDCredor)"
    ''' <summary>
    ''' Both detail queries filter on the same two-part key. They select every column so that
    ''' SqlCommandBuilder in gravarDetalhes can derive its commands from the returned schema.
    ''' </summary>
    Private Const _stContactos As String = "SELECT * FROM credoresContactos " & _
        "WHERE (IDAgente = @PIDAgente) AND (IDCredor = @PIDCredor)"
    Private Const _stDocumentos As String = "SELECT * FROM credoresDocumentos " & _
        "WHERE (IDAgente = @PIDAgente) AND (IDCredor = @PIDCredor)"

    ''' <summary>
    ''' Resets the form to a blank new record. The creditor ID is cleared before the details are
    ''' re-read, so only their structure loads and new grid rows default to IDCredor 0. Clearing
    ''' pPrimeiraChamada makes later failed lookups keep the ID the user typed.
    ''' </summary>
    Private Sub limparFormulario()
        pModo = ModoEdicao.Adicionar
        _stIDCredor = Nothing
        preencherControlos(Me.Controls)
        actualizaUltimaAccao(Nothing, Me.pUltimoUtilizador, Me.pDtUltimaAlteracao)
        lerDetalhes(True, Detalhes.contactos)
        lerDetalhes(True, Detalhes.documentos)
        pPrimeiraChamada = False
    End Sub
    'Preenchimento com o Agente
    Private Function preencherFormulario(ByVal drAux As SqlClient.SqlDataReader) As Boolean
        ' Handles three cases: no reader (a new form), a reader with no row (an unknown ID), and a
        ' row found. The function returns True in every case.
        preencherFormulario = True

        If drAux Is Nothing Then
            limparFormulario()
        ElseIf Not drAux.Read Then
            ' On the first load, a missing row just gives a blank form. After that, the typed ID
            ' is kept so a save creates a creditor under it. For example, typing 123 with no such
            ' row clears the form, then restores 123 to _stIDCredor and txIDCredor, in Adicionar
            ' mode.
            If pPrimeiraChamada Then
                drAux.Close()
                limparFormulario()
            Else
                Dim stIDAux As String = _stIDCredor
                ' The reader is closed first because limparFormulario runs detail queries on the
                ' same connection.
                drAux.Close()
                limparFormulario()
                _stIDCredor = stIDAux
                txIDCredor.Text = _stIDCredor
            End If
        Else
            ' When the row is found, the controls and audit info are filled from the reader. Mode
            ' becomes Actualizar, so the next save issues an UPDATE.
            preencherControlos(Me.Controls, drAux)
            actualizaUltimaAccao(drAux, Me.pUltimoUtilizador, Me.pDtUltimaAlteracao)
            pModo = ModoEdicao.Actualizar
            pPrimeiraChamada = False
        End If
        
    End Function
    ''' <summary>
    ''' Picks the table name, query and grid for the requested detail, builds a command keyed by the
    ''' current IDs and passes it to consultarDetalhes. With blSoEsquemaAux True, only the structure
    ''' is loaded. After a successful fill, column defaults make rows added in the grid inherit the
    ''' current key; the creditor default is 0 until an ID exists. Returns False for any other
    ''' detail value or a failed query.
    ''' </summary>
    Private Function lerDetalhes(ByVal blSoEsquemaAux As Boolean, ByVal dtDetalheAux As Detalhes) As Boolean
        Dim dgGrelhaAux As DataGrid
        Dim scSelectAux As SqlClient.SqlCommand
        Dim stSelectAux As String
        Dim stTabelaAux As String
        Select Case dtDetalheAux
            Case Detalhes.contactos
                stTabelaAux = "contactos"
                stSelectAux = _stContactos
                dgGrelhaAux = dgContactos
            Case Detalhes.documentos
                stTabelaAux = "documentos"
                stSelectAux = _stDocumentos
                dgGrelhaAux = gdDocumentos.dgGrelha
            Case Else
                Exit Function
        End Select
        scSelectAux = New SqlClient.SqlCommand(stSelectAux, pLigacao.conexao)
        configuraParametroID(scSelectAux)
        ' Preencher o dataset
        If consultarDetalhes(blSoEsquemaAux, stTabelaAux, scSelectAux, _daDetalhes, _dsDetalhes, pLigacao, dgGrelhaAux, gdDocumentos, dtDetalheAux) Then
            _dsDetalhes.Tables(stTabelaAux).Columns("IDAgente").DefaultValue = _stIDAgente
            If _stIDCredor Is Nothing Then
                _dsDetalhes.Tables(stTabelaAux).Columns("IDCredor").DefaultValue = 0
            Else
                _dsDetalhes.Tables(stTabelaAux).Columns("IDCredor").DefaultValue = _stIDCredor
            End If
            Return True
        End If

    End Function
    ''' <summary>
    ''' With no creditor ID, shows a blank form and returns True. Otherwise it reads the main row on
    ''' an opened connection and closes it, then loads contacts and, only if that works, documents.
    ''' The result is that of the documents load. Returns False if the connection cannot open or the
    ''' reader fails.
    ''' </summary>
    Public Function mChamarFicha() As Boolean
        If _stIDCredor Is Nothing Then
            preencherFormulario(Nothing)
            Return True
        End If
        Dim scSelectAux As New SqlClient.SqlCommand(_stSelect, pLigacao.conexao) 'Criar o comando
        configuraParametroID(scSelectAux)
        If pLigacao.abrir Then
            Dim coAux As New BD.Consultar
            Dim drAux As SqlClient.SqlDataReader
            If Not coAux.executarReader(drAux, scSelectAux) Then
                pLigacao.fechar()
                coAux.mostraErro(True)
                Exit Function
            End If
            preencherFormulario(drAux)
            pLigacao.fechar()
            coAux.mostraErro(True)
            If lerDetalhes(False, Detalhes.contactos) Then
                Return lerDetalhes(False, Detalhes.documentos)
            End If
        End If
    End Function

    ''' <summary>
    ''' First ends any pending edit in the documents grid so its values reach the table. The checks
    ''' use And rather than AndAlso, so every check runs and each adds its message to stMsgErros,
    ''' giving one combined report. Tables(0) and Tables(1) are the contact and document tables, in
    ''' the order they are first loaded.
    ''' </summary>
    Private Function formValido() As Boolean
        Dim stMsgErros As String = ""
        Me.gdDocumentos.mEndEdit()
        'Preenchimento do campo com o ID do Credor e Nome do Credor
        formValido = txIDCredor.Text.Trim <> "" And txNome.Text.Trim <> "" _
            And numeroValido(txContribuinte.Text, "Contribuinte", stMsgErros, False) _
            And numeroValido(txPColectiva.Text, "Nº.Pess.Colectiva", stMsgErros, False) _
            And numeroValido(txCae.Text, "CAE", stMsgErros, False) _
            And dataCombo(cbActividade, "Actividade", stMsgErros) _
            And dataCombo(cbTipoCredor, "T.Credor", stMsgErros) _
            And tabelaValida(Not _dsDetalhes.Tables(0).HasErrors, "Contactos", stMsgErros) _
            And tabelaValida(Not _dsDetalhes.Tables(1).HasErrors, "Documentos", stMsgErros)

        mostrarErroValidacao(formValido, "- Tem de preencher um Credor e nome" & vbNewLine & stMsgErros)

    End Function
    ''' <summary>
    ''' Adds the two key parameters to the command it is given. It is called exactly once per new
    ''' command, because the parameter names must not repeat.
    ''' </summary>
    Private Sub configuraParametroID(ByRef scSelectAux As SqlClient.SqlCommand)
        scSelectAux.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
        scSelectAux.Parameters.Add(criarParametro("PIDCredor", SqlDbType.NVarChar, _stIDCredor))
    End Sub
    ''' <summary>
    ''' Uses INSERT in Adicionar mode and UPDATE otherwise, then adds the key and one parameter per
    ''' field. Text values are trimmed and the creation date loses its time part. The change stamp
    ''' is the current moment plus the user name from the permissions. The three numeric fields are
    ''' sent as BigInt from text, which formValido has already checked.
    ''' </summary>
    Private Function prepararGravacao(ByRef scComando As SqlClient.SqlCommand) As Boolean
        Dim stInstrucaoAux As String
        If pModo = ModoEdicao.Adicionar Then
            stInstrucaoAux = _stInsert
        Else
            stInstrucaoAux = _stUpdate
        End If

        configuraParametroID(scComando)
        'preencher a instrução de sele com valores dos campos do formulário
        scComando.CommandText = stInstrucaoAux
        With scComando.Parameters
            .Add(criarParametro("PIDTipoCredor", SqlDbType.NVarChar, cbTipoCredor.mValor1Seleccionado))
            .Add(criarParametro("PIDActividade", SqlDbType.NVarChar, cbActividade.mValor1Seleccionado))
            .Add(criarParametro("PdtCriacao", SqlDbType.DateTime, dataSemHoras(dpDtCriacao.Value)))
            .Add(criarParametro("Pnome", SqlDbType.NVarChar, txNome.Text.Trim))
            .Add(criarParametro("Pmorada", SqlDbType.NVarChar, txMorada.Text.Trim))
            .Add(criarParametro("Plocalidade", SqlDbType.NVarChar, txLocalidade.Text.Trim))
            .Add(criarParametro("PcodPostal", SqlDbType.NVarChar, txCodPostal.Text.Trim))
            .Add(criarParametro("Ptelefone", SqlDbType.NVarChar, txTelefone.Text.Trim))
            .Add(criarParametro("Ptelemovel", SqlDbType.NVarChar, txTelemovel.Text.Trim))
            .Add(criarParametro("Pfax", SqlDbType.NVarChar, txFax.Text.Trim))
            .Add(criarParametro("Pcontribuinte", SqlDbType.BigInt, txContribuinte.Text.Trim))
            .Add(criarParametro("PpColectiva", SqlDbType.BigInt, txPColectiva.Text.Trim))
            .Add(criarParametro("Pcae", SqlDbType.BigInt, txCae.Text.Trim))
            .Add(criarParametro("Pwww", SqlDbType.NVarChar, txWww.Text.Trim))
            .Add(criarParametro("Pmail", SqlDbType.NVarChar, txMail.Text.Trim))
            .Add(criarParametro("Pobservacoes", SqlDbType.NVarChar, txObservacoes.Text.Trim))
            .Add(criarParametro("Pcampo1", SqlDbType.NVarChar, txCampo1.Text.Trim))
            .Add(criarParametro("Pcampo2", SqlDbType.NVarChar, txCampo2.Text.Trim))
            .Add(criarParametro("Pcampo3", SqlDbType.NVarChar, txCampo3.Text.Trim))
            .Add(criarParametro("Putilizador", SqlDbType.NVarChar, _pmPermissoes.pColaboradorNome20))
            .Add(criarParametro("PdtAlteracao", SqlDbType.DateTime, Date.Now))
        End With
        Return True

    End Function
    ''' <summary>
    ''' Before saving, stamps each row that is not deleted with the final agent and creditor IDs,
    ''' which replaces the 0 default on a new creditor. Deleted rows are skipped because their
    ''' fields cannot be read or set.
    ''' </summary>
    Private Function gravarDetalhes(ByVal stIDAgenteAux As String, ByVal stIDCredorAux As String, ByVal dtDetalheAux As Detalhes) As Boolean

        'Declarações para a gravação
        'Apenas declarar uma vez
        Dim stTabelaAux As String
        Dim stSelectAux As String
        Select Case dtDetalheAux
            Case Detalhes.contactos
                stTabelaAux = "contactos"
                stSelectAux = _stContactos
            Case Detalhes.documentos
                stTabelaAux = "documentos"
                stSelectAux = _stDocumentos

            Case Else
                Exit Function
        End Select

        ' Certificar que na grelha estão correctamente preenchidos os códigos do Agente e
        ' Credor nas 2 tabelas de detalhes
        ' Para isso percorre-se a tabela, modificando diferente do que deve ser
        For Each drCorrente As DataRow In _dsDetalhes.Tables(stTabelaAux).Rows
            If drCorrente.RowState <> DataRowState.Deleted Then
                If drCorrente.Item("IDAgente").ToString <> stIDAgenteAux Then
                    drCorrente.Item("IDAgente") = stIDAgenteAux
                End If
                If drCorrente.Item("IDCredor").ToString <> stIDCredorAux Then
                    drCorrente.Item("IDCredor") = stIDCredorAux
                End If
            End If

        Next
        ' Guardar datasets
        Dim dsGuardarAux As DataSet = _dsDetalhes.GetChanges
        ' GetChanges returns Nothing when nothing changed, and that counts as a successful save.
        If dsGuardarAux Is Nothing Then
            Return True
        End If

        ' The adapter's select text is set to this table's query so the command builder generates
        ' insert, update and delete commands that match it. Any errors from updateDA are copied
        ' onto the form's error properties.
        _daDetalhes.SelectCommand.CommandText = stSelectAux
        Dim cbConstrutor As New SqlClient.SqlCommandBuilder(_daDetalhes) 'Construtor de comandos para os dataadapters
        Dim coUpdate As New BD.Consultar
        gravarDetalhes = coUpdate.updateDA(_daDetalhes, dsGuardarAux, _dsDetalhes, stTabelaAux)
        If Not coUpdate.pSemErros Then _
            Me.pUltimoErroTipo = coUpdate.pUltimoErroTipo : _
            Me.pUltimoErro = coUpdate.pUltimoErro : _
            Me.pUltimaExcepcao = coUpdate.pUltimaExcepcao
    End Function
    ''' <summary>
    ''' Validation and the license check run before any connection is opened. The main command and
    ''' both detail saves share one transaction. A failed main command rolls back and returns False.
    ''' Documents are saved only if contacts saved, and the commit happens only when both succeed.
    ''' Returns False if the connection cannot be opened.
    ''' </summary>
    Private Function gravar() As Boolean
        Dim stIDCredorAux As String = _stIDCredor
        Dim stIDAgenteAux As String = _stIDAgente
        'Antes de tudo validar o formulário
        If Not formValido() Then Exit Function
        ' Verificar as restrições de criação sobre a "credores" ou seus detalhes
        If Not (_lcLicenca.mPodeGravar("credores", Me.pModo)) Then _
            Return False
        ' Preparar o comando para gravar
        Dim scComando As New SqlClient.SqlCommand("", pLigacao.conexao)
        prepararGravacao(scComando)
        If pLigacao.abrir Then
            ' Iniciar Transação
            Dim trans As SqlClient.SqlTransaction = pLigacao.conexao.BeginTransaction
            scComando.Transaction = trans
            ' SqlClient rejects a command on a connection with a pending transaction unless the
            ' command carries it. The adapter's select command therefore gets the transaction too,
            ' and the commands built from it in gravarDetalhes run inside it.
            Me._daDetalhes.SelectCommand.Transaction = trans
            Dim coInsert As New BD.Consultar
            coInsert.pMostraRegistosAfectos = True
            ' Existe uma certa ineficiâcia quanto á gravação dos documentos quando estes não contêm ficheiros
            ' Foram reusadas, para evitar a duplicação de métodos, 2 funções já existentes,
            ' o que implica que ocorra código que poderia ser evitado
            If Not Me.pIncrementaID Then
                ' O parâmetro sempre com mais cuidado
                gravar = coInsert.executarReader(scComando)
            ElseIf Me.pModo <> ModoEdicao.Adicionar Then
                ' The main command runs when pIncrementaID is off, or in update mode. When
                ' pIncrementaID is on in Adicionar mode, it is not executed here.
                gravar = coInsert.executarReader(scComando)
            End If
            If Not coInsert.pSemErros Then
                trans.Rollback()
                pLigacao.fechar()
                coInsert.mostraErro(True)
                Exit Function
            End If
            ' Reset so the function reports success only when the detail saves succeed.
            gravar = False
            ' Gravar os detalhes (se possívl)
            If gravarDetalhes(stIDAgenteAux, stIDCredorAux, Detalhes.contactos) Then _
                gravar = gravarDetalhes(stIDAgenteAux, stIDCredorAux, Detalhes.documentos)

            If gravar Then
                trans.Commit() ' Aceitar transacção
                'Guardar info no armazem IDs
                Dim ids As New seguros.ArmazemIDs.IDsCredores(_stIDAgente, Me._stIDCredor)
                ' Runs only after the commit. The actions are logged under the agent and creditor
                ' key, and the mode then switches to update.
                registarAccoes(pLigacao, Me.pModo, pJanela, ids.pIDs)
                pModo = ModoEdicao.Actualizar
            Else
                trans.Rollback()
            End If

            pLigacao.fechar()
            mMostraErro(True)
        End If
    End Function
    ' Propriedades
    Public Property pIDAgente() As String
        Get
            Return _stIDAgente
        End Get
        Set(ByVal value As String)
            _stIDAgente = value
        End Set
    End Property
    ''' <summary>
    ''' The owner sets this and pIDAgente before calling mChamarFicha. Setting it does not reload
    ''' the form by itself.
    ''' </summary>
    Public Property pIDCredor() As String
        Get
            Return _stIDCredor
        End Get
        Set(ByVal value As String)
            _stIDCredor = value
        End Set
    End Property
#End Region
#Region "Rotinas Controlo"
    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()

    End Sub
    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        preencherFormulario(Nothing)
    End Sub
    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        mChamarFicha()
    End Sub
    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        ' After a successful save, the form is cleared for the next new creditor.
        If gravar() Then
            btNovo_Click(sender, e)
        End If

    End Sub
    ''' <summary>
    ''' Reloads only when the trimmed ID is not empty and differs from the current one. For example,
    ''' with "12" loaded, typing " 12 " trims to "12" and causes no reload. Leaving the box blank
    ''' keeps the loaded record.
    ''' </summary>
    Private Sub txIDCredor_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txIDCredor.Leave
        Dim stCampo As String = txIDCredor.Text.Trim
        If stCampo <> "" Then
            If _stIDCredor <> stCampo Then
                _stIDCredor = stCampo
                mChamarFicha()
            End If
        End If

    End Sub
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        'Mostrar o último utilizador e a data da última actualização
        mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)

    End Sub

    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        ' Opens help at the "fichas" section, with this form as its owner.
        abrirAjuda(Me, "fichas")
    End Sub
#End Region

End Class
End Namespace
