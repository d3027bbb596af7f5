' Windows form for one entity record of an agent, keyed by the pair IDAgente and IDEntidade, with
' two detail grids for contacts and documents. Loading runs mChamarFicha, which passes the main
' row to preencherFormulario and then calls lerDetalhes for each detail table into the shared
' _dsDetalhes. An ID with no matching record leaves an empty form in add mode, with the typed ID
' kept. Saving runs gravar, which calls formValido and prepararGravacao, then opens one
' transaction for the insert or update and for gravarDetalhes on contacts and documents,
' committing only if all of them succeed. pModo chooses insert or update: clearing sets Adicionar,
' while loading and saving set Actualizar. The Maximo and Vazio buttons propose a numeric entity
' ID for the agent.
Imports System.Data.SqlClient
Imports System.Resources
Imports seguros.recursos
Imports seguros.fichas
Imports seguros.BD
Imports seguros.Controlos
Imports seguros.ArmazemIDs
Imports seguros.Apoio

Namespace fichas

Public Class FichaEntidade

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Campos Privados"
    ' **************************************************************
    ' Variaveis privadas
    ' **************************************************************

    Private _stIDAgente As String
    ''' <summary>
    ''' Nothing means no entity is chosen yet. It is set by the pIDEntidade property and by leaving
    ''' txIDEntidade, and it feeds every query through configuraParametroID.
    ''' </summary>
    Private _stIDEntidade As String

    ''' <summary>
    ''' Holds both detail tables, named "contactos" and "documentos", loaded by lerDetalhes and
    ''' saved by gravarDetalhes.
    ''' </summary>
    Private _dsDetalhes As New DataSet
    ''' <summary>
    ''' One adapter is shared by both detail tables; gravarDetalhes rewrites its select text before
    ''' each save so the command builder targets the right table.
    ''' </summary>
    Private _daDetalhes As New SqlDataAdapter

    ' **************************************************************
    ' Contantes
    ' **************************************************************

    Private Const _stSelect As String = _
     "SELECT entidades.*, entidadesTipos.nome AS tipoEntidadeNome, actividades.nome AS actividadeNome " & _
     "FROM entidades LEFT OUTER JOIN " & _
     "entidadesTipos ON entidades.IDTipoEntidade = entidadesTipos.IDTipoEntidade LEFT OUTER JOIN " & _
     "actividades ON entidades.IDActividade = actividades.IDActividade " & _
     "WHERE (entidades.IDAgente = @PIDAgente) AND (entidades.IDEntidade = @PIDEntidade)"

    ''' <summary>
    ''' Every column, both keys included, is set here; the two key parameters come from
    ''' configuraParametroID and the rest from prepararGravacao.
    ''' </summary>
    Private Const _stInsert As String = "INSERT INTO entidades " & _
     "(IDAgente, IDEntidade, IDTipoEntidade, dtCriacao, nome, morada, localidade, " & _
     "codPostal, telefone, telemovel, fax, contribuinte, pColectiva, cae, www,  " & _
     "mail, cartaCiclo, dtCartaCiclo, cartaAuto, catA, catB, catC, catD, catE, " & _
     "IDActividade, bi, dtBi, dtValidadeBi, biVitalicio, localBi, dtNascimento, " & _
     "observacoes, campo1, campo2, campo3, utilizador, dtAlteracao) " & _
     "VALUES (@PIDAgente, @PIDEntidade, @PIDTipoEntidade, @PdtCriacao, @Pnome, @Pmorada, @Plocalidade, " & _
     "@PcodPostal, @Ptelefone, @Ptelemovel, @Pfax, @Pcontribuinte, @PpColectiva, @Pcae, @Pwww, " & _
     "@Pmail, @PcartaCiclo, @PdtCartaCiclo, @PcartaAuto, @PcatA, @PcatB, @PcatC, @PcatD, @PcatE, " & _
     "@PIDActividade, @Pbi, @PdtBi, @PdtValidadeBi, @PbiVitalicio, @PlocalBi, @PdtNascimento, " & _
     "@Pobservacoes, @Pcampo1, @Pcampo2, @Pcampo3, @Putilizador, @PdtAlteracao)"

    ''' <summary>
    ''' The key columns are never changed by the update; they only pick the row through the WHERE
    ''' clause.
    ''' </summary>
    Private Const _stUpdate As String = "UPDATE entidades " & _
     "SET IDTipoEntidade =@PIDTipoEntidade, dtCriacao =@PdtCriacao, nome =@Pnome, morada =@Pmorada, " & _
     "localidade =@Plocalidade, codPostal =@PcodPostal, telefone =@Ptelefone, telemovel =@Ptelemovel, " & _
     "fax =@Pfax, contribuinte =@Pcontribuinte, pColectiva =@PpColectiva, cae =@Pcae, www =@Pwww, " & _
     "mail =@Pmail, cartaCiclo =@PcartaCiclo, dtCartaCiclo =@PdtCartaCiclo, cartaAuto =@PcartaAuto, " & _
     "catA =@PcatA, catB =@PcatB, catC =@PcatC, catD =@PcatD, catE =@PcatE, IDActividade =@PIDActividade, " & _
     "bi =@Pbi, dtBi =@PdtBi, dtValidadeBi =@PdtValidadeBi, biVitalicio =@PbiVitalicio, localBi =@PlocalBi, " & _
     "dtNascimento =@PdtNascimento, observacoes =@Pobservacoes, campo1 =@Pcampo1, campo2 =@Pcampo2, " & _
     "campo3 =@Pcampo3, utilizador =@Putilizador, dtAlteracao =@PdtAlteracao " & _
     "WHERE (IDAgente = @PIDAgente AND IDEntidade = @PIDEntidade)"

    ''' <summary>
    ''' Also reused by gravarDetalhes as the select text from which SqlCommandBuilder derives the
    ''' save commands for contacts.
    ''' </summary>
    Private Const _stContactos As String = "SELECT * FROM entidadesContactos " & _
     "WHERE (IDAgente = @PIDAgente) AND (IDEntidade = @PIDEntidade)"

    ''' <summary>
    ''' Same role as _stContactos, for the documents table.
    ''' </summary>
    Private Const _stDocumentos As String = "SELECT * FROM entidadesDocumentos " & _
     "WHERE (IDAgente = @PIDAgente) AND (IDEntidade = @PIDEntidade)"

#End Region

#Region "Metodos Privados Comuns"
    ' **************************************************************
    ' Metodos privados comuns
    ' **************************************************************

    ''' <summary>
    ''' Configura as classes de acesso à base de dados
    ''' </summary>
    Public Sub configuracoes()
        ' A structure variable, so assigning it to pCampo1 copies it; reusing it with new values
        ' for pCampo2 leaves pCampo1 untouched.
        Dim srTipoBaseAux, srActividadeAux As seguros.Quaritix.QuaritixComboBox._srCamposEstructura

        ' Each combo gets its own Ligacao built from the form's connection string, so pLigacao
        ' must be set before this is called.
        With Me.cbTipoEntidade
            .pLigacao = New Ligacao
            .pLigacao.ligacaoString = Me.pLigacao.ligacaoString
            .pPodeSerNulo = True

            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDTipoEntidade, nome FROM entidadesTipos "

            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            srTipoBaseAux.blTipoInteiro = False
            srTipoBaseAux.stCampoSQL = "IDTipoEntidade"
            .pCampo1 = srTipoBaseAux

            srTipoBaseAux.blTipoInteiro = False
            srTipoBaseAux.stCampoSQL = "nome"
            .pCampo2 = srTipoBaseAux

            ' Only the name is shown, while the ID in pCampo1 is what prepararGravacao reads back
            ' through mValor1Seleccionado.
            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With

        ' Same setup as the entity-type combo, for activities.
        With Me.cbActividade
            .pLigacao = New Ligacao
            .pLigacao.ligacaoString = Me.pLigacao.ligacaoString
            .pPodeSerNulo = True

            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDActividade, nome FROM actividades "

            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            srActividadeAux.blTipoInteiro = False
            srActividadeAux.stCampoSQL = "IDActividade"
            .pCampo1 = srActividadeAux

            srActividadeAux.blTipoInteiro = False
            srActividadeAux.stCampoSQL = "nome"
            .pCampo2 = srActividadeAux

            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With
    End Sub

    ''' <summary>
    ''' Limpa o formulário
    ''' </summary>
    Private Sub limparFormulario()
        ' Add mode, so a later gravar issues _stInsert rather than _stUpdate.
        MyClass.pModo = ModoEdicao.Adicionar

        Me._stIDEntidade = Nothing

        preencherControlos(Me.Controls)
        actualizaUltimaAccao(Nothing, pUltimoUtilizador, pDtUltimaAlteracao)

        ' Schema-only reads give both grids their columns and no rows. Contacts is loaded before
        ' documents, the same order mChamarFicha uses, which formValido relies on when it reads
        ' the tables by position.
        lerDetalhes(True, Detalhes.contactos)
        lerDetalhes(True, Detalhes.documentos)

        MyClass.pPrimeiraChamada = False
    End Sub

    ''' <summary>
    ''' Preenche o formulario com os valores do registo
    ''' </summary>
    Private Function preencherFormulario(ByVal drAux As SqlDataReader) As Boolean
        ' Always returns True; every branch either fills or clears the form.
        Dim blCorrecto As Boolean = True

        If drAux Is Nothing Then
            limparFormulario()
        ElseIf Not drAux.Read Then
            ' On the first call an unknown ID simply yields an empty form.
            If MyClass.pPrimeiraChamada Then
                drAux.Close()
                limparFormulario()
            Else
                ' Otherwise the typed ID survives the clearing. For example, typing "123" with no
                ' such record clears the form, restores "123" in the field and leaves add mode, so
                ' saving inserts entity 123.
                Dim stIDEntidadeAux As String = Me._stIDEntidade
                drAux.Close()
                limparFormulario()
                Me._stIDEntidade = stIDEntidadeAux
                Me.txIDEntidade.Text = Me._stIDEntidade
            End If
        Else
            ' A row was read: the controls and the last-change info come from it, and the mode
            ' switches to update.
            preencherControlos(Me.Controls, drAux)
            actualizaUltimaAccao(drAux, pUltimoUtilizador, pDtUltimaAlteracao)

            MyClass.pModo = ModoEdicao.Actualizar
            MyClass.pPrimeiraChamada = False
        End If

        Return blCorrecto
    End Function

    ''' <summary>
    ''' Lê os detalhes das tabelas relacionadas
    ''' </summary>
    Private Function lerDetalhes(ByVal blSoEsquemaAux As Boolean, ByVal dtDetalheAux As Detalhes) As Boolean
        Dim stTabelaAux, stSelectSQLAux As String
        Dim gsGrelhaAux As DataGrid
        Dim scSelectAux As SqlCommand

        ' An unknown detail kind jumps to the end, and the function returns the default False.
        Select Case dtDetalheAux
            Case Detalhes.contactos
                stTabelaAux = "contactos"
                stSelectSQLAux = _stContactos
                gsGrelhaAux = Me.dgContactos
            Case Detalhes.documentos
                stTabelaAux = "documentos"
                stSelectSQLAux = _stDocumentos
                gsGrelhaAux = Me.gdDocumentos.dgGrelha
            Case Else
                GoTo locSaida
        End Select

        ' Built on the form's connection with both key parameters, then handed to
        ' consultarDetalhes together with the shared adapter and dataset.
        scSelectAux = New SqlCommand(stSelectSQLAux, MyClass.pLigacao.conexao)
        configuraParametroID(scSelectAux)

        If consultarDetalhes(blSoEsquemaAux, stTabelaAux, scSelectAux, _daDetalhes, _
         _dsDetalhes, pLigacao, gsGrelhaAux, Me.gdDocumentos, dtDetalheAux) Then
            ' Defaults let rows added in the grid carry the current keys before gravarDetalhes
            ' rewrites them on save.
            With _dsDetalhes.Tables(stTabelaAux)
                .Columns("IDAgente").DefaultValue = _stIDAgente

                ' With no entity chosen, the default is 0 instead of Nothing.
                If _stIDEntidade Is Nothing Then
                    .Columns("IDEntidade").DefaultValue = 0
                Else
                    .Columns("IDEntidade").DefaultValue = _stIDEntidade
                End If
            End With

            Return True
        End If

locSaida:
    End Function

#End Region

#Region "Metodos Privados Especificos"
    ' **************************************************************
    ' Metodos privados especificos deste form
    ' **************************************************************

    ''' <summary>
    ''' Chama o registo indicado nos campos IDAgente e IDEntidade
    ''' </summary>
    Public Function mChamarFicha() As Boolean
        ' No entity ID: the form is cleared and the call reports success without touching the
        ' database.
        If Me._stIDEntidade Is Nothing Then
            preencherFormulario(Nothing)
            Return True
        Else
            Dim scSelectAux As SqlCommand
            scSelectAux = New SqlCommand(_stSelect, Me.pLigacao.conexao)
            configuraParametroID(scSelectAux)

            ' If the connection cannot be opened, nothing is loaded and the default False is
            ' returned.
            If pLigacao.abrir Then
                Dim drAux As SqlDataReader
                Dim cAuxErro As Consultar

                cAuxErro = New Consultar()
                If cAuxErro.executarReader(drAux, scSelectAux) Then
                    preencherFormulario(drAux)

                    ' The main record is handled and the connection closed before the detail
                    ' tables are read.
                    pLigacao.fechar()
                    cAuxErro.mostraErro(True)

                    ' Documents are read only if contacts loaded; the result is that of documents,
                    ' otherwise False.
                    If lerDetalhes(False, Detalhes.contactos) Then
                        Return lerDetalhes(False, Detalhes.documentos)
                    End If
                Else
                    pLigacao.fechar()
                    cAuxErro.mostraErro(True)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Verifica se o formulário é válido, ou seja se podemos gravar e
    ''' não hacer erros de integridade ou outro motivo
    ''' </summary>
    Private Function formValido() As Boolean
        Dim blCorrecto As Boolean
        Dim stAux As String = ""

        ' Pushes any cell still being edited in the documents grid into its table before the table
        ' errors are checked.
        Me.gdDocumentos.mEndEdit()

        ' And does not short-circuit, so every check runs and each one can add its message to
        ' stAux. The user then sees all failing fields at once, not just the first.
        blCorrecto = (
                    (txIDEntidade.Text.Trim <> "") And _
                    (txNome.Text.Trim <> "") And _
                    (numeroValido(txContribuinte.Text, "Contribuinte", stAux, False)) And _
                    (numeroValido(txPColectiva.Text, "Nº.Pess.Colectiva", stAux, False)) And _
                    (numeroValido(txCae.Text, "CAE", stAux, False)) And _
                    (numeroValido(txBi.Text, "Nº. BI", stAux, False)) And _
                    (dataValida(TxDtCartaCiclo.Text, "Dt.Carta Ciclomotor", stAux)) And _
                    (dataValida(txCatA.Text, "Cat.A", stAux)) And _
                    (dataValida(txCatB.Text, "Cat.B", stAux)) And _
                    (dataValida(txCatC.Text, "Cat.C", stAux)) And _
                    (dataValida(txCatD.Text, "Cat.D", stAux)) And _
                    (dataValida(txCatE.Text, "Cat.E", stAux)) And _
                    (dataValida(txDtBi.Text, "Dt.BI", stAux)) And _
                    (dataValida(txDtValidadeBi.Text, "Dt.Validade BI", stAux)) And _
                    (dataValida(txDtNascimento.Text, "Dt.Nascimento", stAux)) And _
                    (dataCombo(cbActividade, "Actividade", stAux)) And _
                    (dataCombo(cbTipoEntidade, "T.Entidade", stAux)) And _
                    (tabelaValida(Not Me._dsDetalhes.Tables(0).HasErrors, "Contactos", stAux)) And _
                    (tabelaValida(Not Me._dsDetalhes.Tables(1).HasErrors, "Documentos", stAux)) _
                )

        ' The fixed line about ID and name is shown together with whatever messages the checks
        ' collected.
        mostrarErroValidacao(blCorrecto, "- Tem de preencher um Tomador/Segurado e nome" & vbCrLf & stAux)
        Return blCorrecto
    End Function

    ''' <summary>
    ''' Adds both key parameters as NVarChar from the current fields. It is used by the select, the
    ''' insert, the update and both detail queries.
    ''' </summary>
    Private Sub configuraParametroID(ByRef scSelectAux As SqlCommand)
        scSelectAux.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, Me._stIDAgente))
        scSelectAux.Parameters.Add(criarParametro("PIDEntidade", SqlDbType.NVarChar, Me._stIDEntidade))
    End Sub

    ''' <summary>
    ''' Prepara o comando para gravar principal
    ''' </summary>
    ''' <remarks>
    ''' O formulário e válido na medida que todo os campos obrigatórios
    ''' e a integridade dos dados está assegurada, isto é, não viola
    ''' a chave primária, ou chaves únicas, ou de integridade
    ''' </remarks>
    Private Function prepararGravacao(ByRef scComando As SqlCommand) As Boolean
        Dim stInsertUpdateAux As String

        ' The mode alone decides between insert and update; the key values are the same in both
        ' cases.
        If pModo = ModoEdicao.Adicionar Then
            stInsertUpdateAux = _stInsert
        Else
            stInsertUpdateAux = _stUpdate
        End If

        ' Parameters are bound by name, so their order in the collection does not need to follow
        ' the SQL text.
        configuraParametroID(scComando)
        scComando.CommandText = stInsertUpdateAux

        With scComando.Parameters
            .Add(criarParametro("PIDTipoEntidade", SqlDbType.NVarChar, cbTipoEntidade.mValor1Seleccionado))
            .Add(criarParametro("PIDActividade", SqlDbType.NVarChar, cbActividade.mValor1Seleccionado))
            ' The creation date is stored without its time of day.
            .Add(criarParametro("PdtCriacao", SqlDbType.DateTime, dataSemHoras(Me.dpDtCriacao.Value)))
            .Add(criarParametro("Pnome", SqlDbType.NVarChar, Me.txNome.Text.Trim))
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
            .Add(criarParametro("PcartaCiclo", SqlDbType.NVarChar, txCartaCiclo.Text.Trim))
            .Add(criarParametro("PdtCartaCiclo", SqlDbType.DateTime, TxDtCartaCiclo.Text.Trim))
            .Add(criarParametro("PcartaAuto", SqlDbType.NVarChar, txCartaAuto.Text.Trim))
            .Add(criarParametro("PcatA", SqlDbType.DateTime, txCatA.Text.Trim))
            .Add(criarParametro("PcatB", SqlDbType.DateTime, txCatB.Text.Trim))
            .Add(criarParametro("PcatC", SqlDbType.DateTime, txCatC.Text.Trim))
            .Add(criarParametro("PcatD", SqlDbType.DateTime, txCatD.Text.Trim))
            .Add(criarParametro("PcatE", SqlDbType.DateTime, txCatE.Text.Trim))
            .Add(criarParametro("Pbi", SqlDbType.BigInt, txBi.Text.Trim))
            .Add(criarParametro("PdtBi", SqlDbType.DateTime, txDtBi.Text.Trim))
            .Add(criarParametro("PdtValidadeBi", SqlDbType.DateTime, txDtValidadeBi.Text.Trim))
            ' The checkbox is stored as 1 or 0.
            .Add(criarParametro("PbiVitalicio", SqlDbType.BigInt, IIf(chBIVitalicio.Checked, 1, 0)))
            .Add(criarParametro("PlocalBi", SqlDbType.NVarChar, txLocalBi.Text.Trim))
            .Add(criarParametro("PdtNascimento", SqlDbType.DateTime, txDtNascimento.Text.Trim))
            .Add(criarParametro("Pobservacoes", SqlDbType.NVarChar, txObservacoes.Text.Trim))
            .Add(criarParametro("Pcampo1", SqlDbType.NVarChar, txCampo1.Text.Trim))
            .Add(criarParametro("Pcampo2", SqlDbType.NVarChar, txCampo2.Text.Trim))
            .Add(criarParametro("Pcampo3", SqlDbType.NVarChar, txCampo3.Text.Trim))
            ' Audit columns: the colleague's name from _pmPermissoes and the current time, written
            ' on both insert and update.
            .Add(criarParametro("Putilizador", SqlDbType.NVarChar, _pmPermissoes.pColaboradorNome20))
            .Add(criarParametro("PdtAlteracao", SqlDbType.DateTime, Date.Now))
        End With

        ' Always True, so callers do not check the result.
        Return True
    End Function

    ''' <summary>
    ''' Saves one detail table with the given keys, inside whatever transaction the shared adapter's
    ''' select command carries.
    ''' </summary>
    Private Function gravarDetalhes(ByVal stIDAgenteAux As String, ByVal stIDEntidadeAux As String, _
     ByVal dtDetalheAux As Detalhes) As Boolean
        Dim stTabelaAux, stSelectSQLAux As String
        Dim scBuilder As SqlCommandBuilder
        Dim cAuxErro As Consultar
        Dim blCorrecto As Boolean
        Dim drAux As DataRow
        Dim dsAux As DataSet

        Select Case dtDetalheAux
            Case Detalhes.contactos
                stTabelaAux = "contactos"
                stSelectSQLAux = _stContactos
            Case Detalhes.documentos
                stTabelaAux = "documentos"
                stSelectSQLAux = _stDocumentos
            Case Else
                GoTo locSaida
        End Select

        ' Stamps the parent keys on every live row. For example, a contact added while IDEntidade
        ' defaulted to 0 is saved with the entity's real ID.
        For Each drAux In Me._dsDetalhes.Tables(stTabelaAux).Rows
            ' Deleted rows are skipped because their current values cannot be read or written.
            If drAux.RowState <> DataRowState.Deleted Then
                If drAux("IDAgente").ToString <> stIDAgenteAux Then
                    drAux("IDAgente") = stIDAgenteAux
                End If
                If drAux("IDEntidade").ToString <> stIDEntidadeAux Then
                    drAux("IDEntidade") = stIDEntidadeAux
                End If
            End If
        Next

        ' GetChanges covers the whole dataset; no pending change in either table means nothing to
        ' save, which counts as success.
        dsAux = _dsDetalhes.GetChanges
        If dsAux Is Nothing Then
            Return True
        End If

        ' The builder derives insert, update and delete from this select text, so it must match
        ' the table being saved.
        _daDetalhes.SelectCommand.CommandText = stSelectSQLAux
        scBuilder = New SqlCommandBuilder(_daDetalhes)
        cAuxErro = New Consultar()

        blCorrecto = cAuxErro.updateDA(_daDetalhes, dsAux, _dsDetalhes, stTabelaAux)
        ' Error details are copied onto the form's own error properties, where gravar's
        ' mMostraErro can report them after the rollback.
        If Not cAuxErro.pSemErros Then
            pUltimoErroTipo = cAuxErro.pUltimoErroTipo
            pUltimoErro = cAuxErro.pUltimoErro
            pUltimaExcepcao = cAuxErro.pUltimaExcepcao
        End If

        Return blCorrecto
locSaida:
    End Function

    ''' <summary>
    ''' Grava o registo
    ''' </summary>
    Private Function gravar() As Boolean
        ' Returns True only when the main row and both detail tables are committed.
        Dim stIDAgenteTmp, stIDEntidadeTmp As String
        Dim scINSERTUPDATE As SqlCommand
        Dim blCorrecto As Boolean
        Dim cAuxErro As Consultar
        Dim trans As SqlTransaction

        ' The keys are captured before validation and then used to stamp the detail rows.
        stIDAgenteTmp = Me._stIDAgente
        stIDEntidadeTmp = Me._stIDEntidade

        If formValido() Then
            'por causa das licenças
            If Not _lcLicenca.mPodeGravar("entidades", pModo) Then Return False

            ' The command is fully built before the connection is opened.
            scINSERTUPDATE = New SqlCommand("", Me.pLigacao.conexao)
            prepararGravacao(scINSERTUPDATE)

            If pLigacao.abrir Then
                ' The main command and the detail adapter share one transaction, so a failure in
                ' either detail table also undoes the main insert or update.
                trans = pLigacao.conexao.BeginTransaction
                scINSERTUPDATE.Transaction = trans
                Me._daDetalhes.SelectCommand.Transaction = trans

                cAuxErro = New Consultar()
                cAuxErro.pMostraRegistosAfectos = True
                ' When pIncrementaID is set and the mode is Adicionar, no main command is run
                ' here.
                If Not pIncrementaID Then
                    blCorrecto = cAuxErro.executarReader(scINSERTUPDATE)
                Else
                    If pModo <> ModoEdicao.Adicionar Then
                        blCorrecto = cAuxErro.executarReader(scINSERTUPDATE)
                    End If
                End If

                ' An error in the main command rolls back at once, and the detail tables are not
                ' attempted.
                If Not cAuxErro.pSemErros Then
                    trans.Rollback()
                    pLigacao.fechar()
                    cAuxErro.mostraErro(True)
                Else
                    ' Reset so that the detail saves alone decide between commit and rollback.
                    blCorrecto = False

                    ' Documents are saved only if contacts succeeded.
                    If gravarDetalhes(stIDAgenteTmp, stIDEntidadeTmp, Detalhes.contactos) _
                    Then blCorrecto = gravarDetalhes(stIDAgenteTmp, stIDEntidadeTmp, Detalhes.documentos)

                    If blCorrecto Then
                        ' The IDs are registered only after the commit, and the mode moves to
                        ' update so a second save issues _stUpdate.
                        trans.Commit()

                        'adicionar IDs ao Armazém
                        Dim cAuxID As New IDsEntidades(Me._stIDAgente, Me._stIDEntidade)
                        registarAccoes(Me.pLigacao, MyClass.pModo, Me.pJanela, cAuxID.pIDs)
                        MyClass.pModo = ModoEdicao.Actualizar
                    Else
                        trans.Rollback()
                    End If

                    pLigacao.fechar()
                    mMostraErro(True)
                End If
            End If
        End If

        ' False whenever validation, the licence check, opening the connection or any save step
        ' fails.
        Return blCorrecto
    End Function
#End Region

#Region "Propriedades Publicas"

    'o id do agente que estamos a trabalhar
    Public Property pIDAgente() As String
        Get
            Return Me._stIDAgente
        End Get
        Set(ByVal Value As String)
            Me._stIDAgente = Value
        End Set
    End Property

    'o id da entidade -  se for o caso
    Public Property pIDEntidade() As String
        Get
            Return Me._stIDEntidade
        End Get
        Set(ByVal Value As String)
            ' Setting the ID does not load anything; mChamarFicha must be called afterwards.
            Me._stIDEntidade = Value
        End Set
    End Property

#End Region

#Region "Controlos de Eventos"

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        ' Passing no reader clears the form into add mode.
        preencherFormulario(Nothing)
    End Sub

    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        mChamarFicha()
    End Sub

    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        ' After a successful save the form is reset for a new entity.
        If gravar() Then btNovo_Click(sender, e)
    End Sub

    Private Sub txIDEntidade_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIDEntidade.Leave
        Dim stIDEntidadeTmp As String

        stIDEntidadeTmp = Me.txIDEntidade.Text.Trim

        ' An empty field is ignored, keeping the current entity.
        If stIDEntidadeTmp = "" Then Exit Sub

        ' VB compares Nothing as an empty string, so the first typed ID always differs and
        ' triggers a load; retyping the same ID does not reload.
        If Me._stIDEntidade <> stIDEntidadeTmp Then
            Me._stIDEntidade = stIDEntidadeTmp
            mChamarFicha()
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)
    End Sub

    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        abrirAjuda(Me, "fichas")
    End Sub
#End Region

    Private Sub btMaximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMaximo.Click
        Dim cAuxErro As Consultar
        Dim dtrAux As SqlDataReader
        Dim scAux As SqlCommand
        Dim stSql As String
        Dim stMaximo As String

        ' Gives the highest numeric ID plus one, or 1 when none exist. For example, IDs "1", "2",
        ' "7" and "A12" yield 8, because "A12" is filtered out by campoNumerico.
        stSql = "SELECT ISNULL(MAX(CAST(IDEntidade AS bigint)) + 1, 1) AS Maximo " & _
         "FROM entidades " & _
         "WHERE (dbo.campoNumerico(IDEntidade) = 1) AND (IDAgente = @PIDAgente)"

        scAux = New SqlCommand(stSql, Me.pLigacao.conexao)
        ' The agent comes from Funcoes._stIDAgente, with an empty string when that is Nothing.
        scAux.Parameters.Add("@PIDAgente", SqlDbType.NVarChar).Value = If(Funcoes._stIDAgente, String.Empty)

        If Not Me.pLigacao.abrir Then GoTo locSaida

        cAuxErro = New Consultar
        If Not cAuxErro.executarReader(dtrAux, scAux) Then
            Me.pLigacao.fechar()
            cAuxErro.mostraErro(True)
            GoTo locSaida
        End If

        ' An empty result leaves stMaximo unset, and the jump below then leaves the form as it
        ' was.
        If dtrAux.Read Then
            stMaximo = dtrAux.Item(0).ToString
        End If

        Me.pLigacao.fechar()

        If stMaximo = String.Empty Then GoTo locSaida

        ' Clearing first sets _stIDEntidade to Nothing. Moving focus from txIDEntidade to txNome
        ' then fires its Leave handler, which loads the new ID as an empty record in add mode.
        btNovo_Click(Nothing, Nothing)
        Me.txIDEntidade.Text = stMaximo
        Me.txIDEntidade.Focus()
        Me.txNome.Focus()

locSaida:
    End Sub

    Private Sub btVazio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVazio.Click
        Dim stSql As String
        Dim scAux As SqlCommand
        Dim daAux As SqlDataAdapter
        Dim dsAux As DataSet
        Dim cAuxErro As Consultar
        Dim drAux As DataRow
        Dim petAux As Estado
        Dim iAuxAnterior, iAuxActual As Integer
        Dim blCancelar, blEncontrou As Boolean

        ' Lists the agent's numeric IDs in ascending order, so the first gap can be found in one
        ' pass.
        stSql = "SELECT ISNULL(CAST(IDEntidade AS bigint), 1) AS Vazio " & _
         "FROM entidades " & _
         "WHERE (dbo.campoNumerico(IDEntidade) = 1) AND (IDAgente = @PIDAgente) " & _
         "ORDER BY Vazio"

        scAux = New SqlCommand(stSql, Me.pLigacao.conexao)
        scAux.Parameters.Add("@PIDAgente", SqlDbType.NVarChar).Value = If(Funcoes._stIDAgente, String.Empty)

        daAux = New SqlDataAdapter(scAux)
        dsAux = New DataSet
        If Not Me.pLigacao.abrir Then GoTo locSaida

        cAuxErro = New Consultar
        If Not cAuxErro.fillDA(daAux, dsAux, Nothing, False) Then
            Me.pLigacao.fechar()
            cAuxErro.mostraErro(True)
            GoTo locSaida
        End If

        Me.pLigacao.fechar()

        ' No result table means there is nothing to search, and the form is left unchanged.
        If dsAux.Tables.Count = 0 Then GoTo locSaida

        petAux = New Estado
        With petAux
            .btCancelar.Visible = True
            With .pbProgresso
                .Visible = True
                ' One progress step per row, starting at 1 when there are rows.
                .Maximum = dsAux.Tables(0).Rows.Count
                .Step = 1
                .Value = IIf(dsAux.Tables(0).Rows.Count > 0, 1, 0)
            End With
            .Show("A procurar um número vazio...", False)
        End With

        ' iAuxAnterior starts at 0, so the proposal is always one more than the last ID before the
        ' first gap. For IDs 1, 2, 5 it stops at 5 and proposes 3; for 2, 3 it stops at 2 and
        ' proposes 1; with no gap, as in 1, 2, 3, it proposes 4. Repeated IDs give a difference of
        ' 0 and pass.
        For Each drAux In dsAux.Tables(0).Rows
            iAuxActual = CInt(drAux(0))

            If iAuxActual - iAuxAnterior > 1 Then
                petAux.pbProgresso.Value = petAux.pbProgresso.Maximum
                blEncontrou = True
                Exit For
            Else
                iAuxAnterior = iAuxActual
            End If

            ' Pumps messages so the progress window repaints and its cancel button can be clicked
            ' during the loop.
            Application.DoEvents()

            With petAux
                .pbProgresso.PerformStep()
                .BringToFront()
                If .pCancelou Then
                    blCancelar = True
                    Exit For
                End If
            End With
        Next

        petAux.Close()

        ' Cancelling leaves the form untouched.
        If blCancelar Then GoTo locSaida

        btNovo_Click(Nothing, Nothing)

        ' Same clear-then-focus sequence as btMaximo, so Leave loads the proposed ID.
        Me.txIDEntidade.Text = CStr(iAuxAnterior + 1)

        Me.txIDEntidade.Focus()
        Me.txNome.Focus()
locSaida:
    End Sub

    ''' <summary>
    ''' Shows a hint for the button when it gets focus.
    ''' </summary>
    Private Sub btMaximo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMaximo.Enter
        Dicas.mTexto("Encontra o número máximo entre os tomadores/segurados identificados numericamente")
    End Sub
End Class

End Namespace
