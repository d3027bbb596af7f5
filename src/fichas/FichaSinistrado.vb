' Loads, edits and saves one Sinistrados record, keyed by an agent ID and a sinistrado ID,
' together with its contacts and documents grids. mChamarFicha reads the header row through
' preencherFormulario and then fills both detail tables through lerDetalhes. gravar validates with
' formValido and builds an INSERT or UPDATE in prepararGravacao, chosen by pModo. It runs that
' command inside a transaction, then pushes grid changes with gravarDetalhes on the same
' transaction, and commits only when every step succeeds. The two keys, the shared detail DataSet
' and its single adapter are the state every step reads. configuracoes must run after pLigacao has
' its connection string.
Option Explicit On 

Imports seguros.Quaritix


Namespace fichas
Public Class FichaSinistrado
    Inherits QuaritixForm


    Private _stIDAgente As String
    ''' <summary>
    ''' Second half of the key. Nothing means a blank form in add mode; pIDSinistrado or leaving
    ''' txIDSinistrado changes it before a reload.
    ''' </summary>
    Private _stIDSinistrado As String
    ''' <summary>
    ''' Holds the "contactos" and "documentos" tables. formValido reads them by position 0 and 1,
    ''' matching the order in which limparFormulario and mChamarFicha call lerDetalhes.
    ''' </summary>
    Private _dsDetalhes As New DataSet
    ''' <summary>
    ''' One adapter serves both detail tables. gravarDetalhes resets its SelectCommand text per
    ''' table, and gravar enlists that SelectCommand in the transaction, so a detail read must have
    ''' run before saving.
    ''' </summary>
    Private _daDetalhes As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' The lookup tables use LEFT OUTER joins so the record still comes back when its type or
    ''' activity is empty. The joins add the display columns tipoSinistradoNome and actividadeNome.
    ''' </summary>
    Const _stSelect As String = "SELECT Sinistrados.*, " & _
            "SinistradosTipos.nome AS tipoSinistradoNome, actividades.nome AS actividadeNome " & _
            "FROM Sinistrados LEFT OUTER JOIN SinistradosTipos " & _
            "ON Sinistrados.IDTipoSinistrado = SinistradosTipos.IDTipoSinistrado " & _
            "LEFT OUTER JOIN actividades " & _
            "ON Sinistrados.IDActividade = actividades.IDActividade " & _
            "WHERE (Sinistrados.IDAgente = @PIDAgente) " & _
            "AND (Sinistrados.IDSinistrado = @PIDSinistrado)"

    Const _stInsert As String = _
            "INSERT INTO Sinistrados " & _
            "(IDAgente, IDSinistrado, IDTipoSinistrado, dtCriacao, nome, morada, localidade, codPostal, telefone, " & _
            "telemovel, fax, contribuinte, pColectiva, cae, www, " & _
            " mail, IDActividade, bi, dtBi, dtValidadeBi, biVitalicio, localBi, dtNascimento, " & _
            "observacoes, campo1, campo2, campo3, utilizador, dtAlteracao) " & _
            "VALUES (@PIDAgente, @PIDSinistrado, @PIDTipoSinistrado, @PdtCriacao, @Pnome, @Pmorada, @Plocalidade, @PcodPostal, @Ptelefone, " & _
            "@Ptelemovel, @Pfax, @Pcontribuinte, @PpColectiva, @Pcae, @Pwww, " & _
            "@Pmail, @PIDActividade, @Pbi, @PdtBi, @PdtValidadeBi, @PbiVitalicio, @PlocalBi, @PdtNascimento, " & _
            "@Pobservacoes, @Pcampo1, @Pcampo2, @Pcampo3, @Putilizador, @PdtAlteracao)"

    ''' <summary>
    ''' The key columns appear only in WHERE, so editing the ID box loads or creates another record
    ''' instead of renaming this one.
    ''' </summary>
    Const _stUpdate As String = _
            "UPDATE Sinistrados " & _
            "SET IDTipoSinistrado =@PIDTipoSinistrado, " & _
            "dtCriacao =@PdtCriacao, " & _
            "nome =@Pnome, " & _
            "morada =@Pmorada, " & _
            "localidade =@Plocalidade, " & _
            "codPostal =@PcodPostal, " & _
            "telefone =@Ptelefone, " & _
            "telemovel =@Ptelemovel, " & _
            "fax =@Pfax, " & _
            "contribuinte =@Pcontribuinte, " & _
            "pColectiva =@PpColectiva, " & _
            "cae =@Pcae, " & _
            "www =@Pwww, " & _
            "mail =@Pmail, " & _
            "IDActividade =@PIDActividade, " & _
            "bi =@Pbi, " & _
            "dtBi =@PdtBi, " & _
            "dtValidadeBi =@PdtValidadeBi, " & _
            "biVitalicio =@PbiVitalicio, " & _
            "localBi =@PlocalBi, " & _
            "dtNascimento =@PdtNascimento, " & _
            "observacoes =@Pobservacoes, " & _
            "campo1 =@Pcampo1, " & _
            "campo2 =@Pcampo2, " & _
            "campo3 =@Pcampo3, " & _
            "utilizador =@Putilizador, " & _
            "dtAlteracao =@PdtAlteracao " & _
            "WHERE (IDAgente = @PIDAgente AND IDSinistrado = @PIDSinistrado)"

    ''' <summary>
    ''' Also reused by gravarDetalhes as the adapter's select text, from which SqlCommandBuilder
    ''' derives the update commands for contacts.
    ''' </summary>
    Const _stContactos As String = _
        "SELECT * FROM SinistradosContactos " & _
        "WHERE (IDAgente = @PIDAgente) " & _
        "AND (IDSinistrado = @PIDSinistrado)"

    ''' <summary>
    ''' Same role as _stContactos, for the documents grid.
    ''' </summary>
    Const _stDocumentos As String = _
        "SELECT * FROM SinistradosDocumentos " & _
        "WHERE (IDAgente = @PIDAgente) " & _
        "AND (IDSinistrado = @PIDSinistrado)"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each combo gets its own Ligacao copying this form's connection string. Field 1 holds the ID
    ''' that prepararGravacao reads back with mValor1Seleccionado; field 2 holds the name shown in
    ''' the list. srCampo is declared without New, so it is a structure; each assignment copies it,
    ''' which lets the same variable be reused for the second field.
    ''' </summary>
    Public Sub configuracoes()
        With cbTipoSinistrado

            .pLigacao = New BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDTipoSinistrado, nome " & _
                    "FROM SinistradosTipos "
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            Dim srCampo As Quaritix.QuaritixComboBox._srCamposEstructura

            srCampo.blTipoInteiro = False
            srCampo.stCampoSQL = "IDTipoSinistrado"
            .pCampo1 = srCampo

            srCampo.blTipoInteiro = False
            srCampo.stCampoSQL = "nome"
            .pCampo2 = srCampo
            .pMostraSoCampo2 = True
            .mPreencheLista(True)

        End With

        With cbActividade

            .pLigacao = New BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDActividade, nome " & _
                    "FROM actividades "
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            Dim srCampo As Quaritix.QuaritixComboBox._srCamposEstructura

            srCampo.blTipoInteiro = False
            srCampo.stCampoSQL = "IDActividade"
            .pCampo1 = srCampo

            srCampo.blTipoInteiro = False
            srCampo.stCampoSQL = "nome"
            .pCampo2 = srCampo
            .pMostraSoCampo2 = True
            .mPreencheLista(True)

        End With

    End Sub

    ''' <summary>
    ''' Puts the form in add mode with no ID and resets the controls. It then reloads both detail
    ''' tables as schema only, so the grids are empty but typed. Because the ID is Nothing,
    ''' lerDetalhes gives new rows an IDSinistrado default of 0.
    ''' </summary>
    Private Sub limparFormulario()
        pModo = ModoEdicao.Adicionar
        _stIDSinistrado = Nothing
        preencherControlos(Me.Controls)
        actualizaUltimaAccao(Nothing, pUltimoUtilizador, pDtUltimaAlteracao)
        lerDetalhes(True, Detalhes.contactos)
        lerDetalhes(True, Detalhes.documentos)
        pPrimeiraChamada = False
    End Sub

    ''' <summary>
    ''' Handles three cases. With no reader it clears the form. With no row, a first call clears the
    ''' form; any later call clears it but keeps the typed ID, so saving inserts under that ID. With
    ''' a row it fills the controls and switches to update mode. The result is always True.
    ''' </summary>
    Private Function preencherFormulario(ByVal drAux As SqlClient.SqlDataReader) As Boolean
        Const blValor As Boolean = True
        If drAux Is Nothing Then
            limparFormulario()
        ElseIf Not drAux.Read Then
            If pPrimeiraChamada Then
                drAux.Close()
                limparFormulario()
            Else
                ' The ID is kept aside because limparFormulario sets it to Nothing. For example,
                ' typing "123" where no such record exists leaves a blank form showing 123 in add
                ' mode.
                Dim stIDSinistradoAux As String = _stIDSinistrado
                drAux.Close()
                limparFormulario()
                Me._stIDSinistrado = stIDSinistradoAux
                txIDSinistrado.Text = _stIDSinistrado
            End If
            Return blValor
        Else
            preencherControlos(Me.Controls, drAux)
            actualizaUltimaAccao(drAux, pUltimoUtilizador, pDtUltimaAlteracao)
            pModo = ModoEdicao.Actualizar
            pPrimeiraChamada = False
        End If
        Return blValor
    End Function

    ''' <summary>
    ''' Picks the query, table name and grid for the requested detail. An unknown value returns
    ''' False. After a successful read it sets column defaults so rows added in the grid already
    ''' carry both keys; a new record gets IDSinistrado 0, which gravarDetalhes overwrites before
    ''' saving. It returns False when consultarDetalhes fails.
    ''' </summary>
    Private Function lerDetalhes(ByVal blSoEsquemaAux As Boolean, ByVal dtDetalheAux As Detalhes) As Boolean

        Dim dgAux As DataGrid
        Dim stComandoAux As String
        Dim stDetalheAux As String

        Select Case dtDetalheAux

            Case Detalhes.contactos
                stDetalheAux = "contactos"
                stComandoAux = _stContactos
                dgAux = dgContactos

            Case Detalhes.documentos
                stDetalheAux = "documentos"
                stComandoAux = _stDocumentos
                dgAux = gdDocumentos.dgGrelha

            Case Else
                Exit Function

        End Select

        ' The parameters take the current keys, so _stIDSinistrado must be set before this call.
        Dim scDetalhesAux As New SqlClient.SqlCommand(stComandoAux, pLigacao.conexao)
        configuraParametroID(scDetalhesAux)
        If consultarDetalhes(blSoEsquemaAux, stDetalheAux, scDetalhesAux, _daDetalhes, _dsDetalhes, pLigacao, dgAux, gdDocumentos, dtDetalheAux) Then
            _dsDetalhes.Tables(stDetalheAux).Columns("IDAgente").DefaultValue = _stIDAgente
            If _stIDSinistrado Is Nothing Then
                _dsDetalhes.Tables(stDetalheAux).Columns("IDSinistrado").DefaultValue = 0
            Else
                _dsDetalhes.Tables(stDetalheAux).Columns("IDSinistrado").DefaultValue = _stIDSinistrado
            End If
            Return True
        End If

    End Function

    ''' <summary>
    ''' With no ID it shows a blank form and returns True. Otherwise it reads the header and closes
    ''' the connection, then loads contacts and documents in that order. It returns True only if
    ''' both detail reads succeed; a failed open, a failed read or a failed contacts load returns
    ''' False.
    ''' </summary>
    Public Function mChamarFicha() As Boolean

        If _stIDSinistrado Is Nothing Then
            preencherFormulario(Nothing)
            Return True
        End If

        Dim cmCommand As New SqlClient.SqlCommand(_stSelect, pLigacao.conexao)
        configuraParametroID(cmCommand)

        Dim drReader As SqlClient.SqlDataReader
        If pLigacao.abrir Then
            Dim cbComando As New BD.Consultar

            If Not cbComando.executarReader(drReader, cmCommand) Then
                pLigacao.fechar()
                cbComando.mostraErro(True)
            Else
                preencherFormulario(drReader)
                pLigacao.fechar()
                cbComando.mostraErro(True)

                If lerDetalhes(False, Detalhes.contactos) Then
                    Return lerDetalhes(False, Detalhes.documentos)
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Ending the documents grid edit first commits a pending cell, so HasErrors sees it. The
    ''' checks are joined with And rather than AndAlso, so every validator runs and adds its message
    ''' to stMsg even after an earlier failure.
    ''' </summary>
    Private Function formValido() As Boolean
        Dim stMsg As String = ""
        Dim blValido As Boolean
        gdDocumentos.mEndEdit()

        blValido = _
            Not (txIDSinistrado.Text.Trim = "") And _
            Not (txNome.Text.Trim = "") And _
            numeroValido(txContribuinte.Text, "Contribuinte", stMsg, False) And _
            numeroValido(txPColectiva.Text, "Nº.Pess.Colectiva", stMsg, False) And _
            numeroValido(txCae.Text, "CAE", stMsg, False) And _
            numeroValido(txBi.Text, "Nº. BI", stMsg, False) And _
            dataValida(txDtBi.Text, "Dt.BI", stMsg) And _
            dataValida(txDtValidadeBi.Text, "Dt.Validade BI", stMsg) And _
            dataValida(txDtNascimento.Text, "Dt.Nascimento", stMsg) And _
            dataCombo(cbActividade, "Actividade", stMsg) And _
            dataCombo(cbTipoSinistrado, "T.Sinistrado", stMsg) And _
            tabelaValida(Not _dsDetalhes.Tables(0).HasErrors, "Contactos", stMsg) And _
            tabelaValida(Not _dsDetalhes.Tables(1).HasErrors, "Documentos", stMsg)

        ' The ID and name checks add no message of their own, so their requirement is written
        ' ahead of the collected messages.
        mostrarErroValidacao(blValido, "- Tem de preencher um Sinistrado e nome" & vbNewLine & stMsg)

        Return blValido

    End Function

    ''' <summary>
    ''' Callers pass a newly built command each time, so the two key parameters are added once per
    ''' command.
    ''' </summary>
    Private Sub configuraParametroID(ByRef scSelectAux As System.Data.SqlClient.SqlCommand)
        scSelectAux.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
        scSelectAux.Parameters.Add(criarParametro("PIDSinistrado", SqlDbType.NVarChar, _stIDSinistrado))
    End Sub

    ''' <summary>
    ''' Chooses INSERT in add mode and UPDATE otherwise; both statements share one parameter set.
    ''' Text fields are trimmed, the creation date loses its time part through dataSemHoras, and the
    ''' BI check box becomes 1 or 0. utilizador and dtAlteracao stamp the user and time shown later
    ''' by actualizaUltimaAccao. It always returns True.
    ''' </summary>
    Private Function prepararGravacao(ByRef scComando As System.Data.SqlClient.SqlCommand) As Boolean
        Dim stComando As String

        If pModo = ModoEdicao.Adicionar Then
            stComando = _stInsert
        Else
            stComando = _stUpdate
        End If

        configuraParametroID(scComando)
        scComando.CommandText = stComando

        With scComando.Parameters
            .Add(criarParametro("PIDTipoSinistrado", SqlDbType.NVarChar, cbTipoSinistrado.mValor1Seleccionado))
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
            .Add(criarParametro("Pbi", SqlDbType.BigInt, txBi.Text.Trim))
            .Add(criarParametro("PdtBi", SqlDbType.DateTime, txDtBi.Text.Trim))
            .Add(criarParametro("PdtValidadeBi", SqlDbType.DateTime, txDtValidadeBi.Text.Trim))
            .Add(criarParametro("PbiVitalicio", SqlDbType.BigInt, IIf(chBIVitalicio.Checked, 1, 0)))
            .Add(criarParametro("PlocalBi", SqlDbType.NVarChar, txLocalBi.Text.Trim))
            .Add(criarParametro("PdtNascimento", SqlDbType.DateTime, txDtNascimento.Text.Trim))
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
    ''' Stamps every live row with the header keys, then saves only the changed rows. For example,
    ''' grid rows created for a new record with default 0 get the typed ID, such as "123", before
    ''' the save. If nothing changed it returns True without touching the database. Otherwise it
    ''' restores this table's select text, builds commands from it and applies them with updateDA,
    ''' copying any error details onto the form. An unknown detail returns False.
    ''' </summary>
    Private Function gravarDetalhes( _
            ByVal stIDAgenteAux As String, _
            ByVal stIDSinistradoAux As String, _
            ByVal dtDetalheAux As Detalhes) As Boolean

        Dim cbComandos As SqlClient.SqlCommandBuilder
        Dim cnConsulta As BD.Consultar
        Dim dsDetalhesAlterados As DataSet
        Dim drLinha As DataRow

        Dim stComandoAux As String
        Dim stDetalheAux As String

        Select Case dtDetalheAux

            Case Detalhes.contactos
                stDetalheAux = "contactos"
                stComandoAux = _stContactos

            Case Detalhes.documentos
                stDetalheAux = "documentos"
                stComandoAux = _stDocumentos

            Case Else
                Exit Function

        End Select

        For Each drLinha In _dsDetalhes.Tables(stDetalheAux).Rows
            ' Deleted rows are skipped because reading the current values of a deleted DataRow
            ' throws.
            If Not drLinha.RowState = DataRowState.Deleted Then
                If Not (drLinha("IDAgente").ToString = stIDAgenteAux) Then
                    drLinha("IDAgente") = stIDAgenteAux
                End If
                If Not (drLinha("IDSinistrado").ToString = stIDSinistradoAux) Then
                    drLinha("IDSinistrado") = stIDSinistradoAux
                End If
            End If
        Next drLinha

        dsDetalhesAlterados = _dsDetalhes.GetChanges

        If dsDetalhesAlterados Is Nothing Then
            Return True
        End If

        _daDetalhes.SelectCommand.CommandText = stComandoAux
        cbComandos = New SqlClient.SqlCommandBuilder(_daDetalhes)
        cnConsulta = New BD.Consultar

        gravarDetalhes = cnConsulta.updateDA(_daDetalhes, dsDetalhesAlterados, _dsDetalhes, stDetalheAux)
        If Not cnConsulta.pSemErros Then
            pUltimoErroTipo = cnConsulta.pUltimoErroTipo
            pUltimoErro = cnConsulta.pUltimoErro
            pUltimaExcepcao = cnConsulta.pUltimaExcepcao
        End If

    End Function

    ''' <summary>
    ''' Both keys are captured before any work, so header and details save under the same ID. In add
    ''' mode with pIncrementaID set, the header command is not executed here. The result is False if
    ''' validation, the licence check or opening the connection fails; otherwise it is the outcome
    ''' of the detail saves.
    ''' </summary>
    Private Function gravar() As Boolean

        Dim blresultado As Boolean

        Dim stIDAgenteAux As String = _stIDAgente
        Dim stIDSinistradoAux As String = _stIDSinistrado

        If formValido() Then

            If Not _lcLicenca.mPodeGravar("Sinistrados", pModo) Then
                Return False
            End If

            Dim scComando As New SqlClient.SqlCommand("", pLigacao.conexao)

            prepararGravacao(scComando)

            If pLigacao.abrir Then

                'Verificar se consegui abrir a ligação

                Dim transaccaoSQL As SqlClient.SqlTransaction = pLigacao.conexao.BeginTransaction

                ' ADO.NET requires every command on a connection with a pending transaction to
                ' carry that transaction. The adapter's SelectCommand needs it too, because
                ' gravarDetalhes builds its commands from it.
                scComando.Transaction = transaccaoSQL
                _daDetalhes.SelectCommand.Transaction = transaccaoSQL

                Dim cbRegistos As New BD.Consultar
                cbRegistos.pMostraRegistosAfectos = True
                If Not pIncrementaID Then
                    blresultado = cbRegistos.executarReader(scComando)
                Else
                    If pModo <> ModoEdicao.Adicionar Then
                        blresultado = cbRegistos.executarReader(scComando)
                    End If
                End If

                If Not cbRegistos.pSemErros Then
                    transaccaoSQL.Rollback()
                    pLigacao.fechar()
                    cbRegistos.mostraErro(True)
                Else
                    ' Resets the result so that, from here on, it reflects only the two detail
                    ' saves.
                    blresultado = False

                    If gravarDetalhes(stIDAgenteAux, stIDSinistradoAux, Detalhes.contactos) Then
                        blresultado = gravarDetalhes(stIDAgenteAux, stIDSinistradoAux, Detalhes.documentos)
                    End If

                    If blresultado Then
                        transaccaoSQL.Commit()
                        ' After commit the action is logged with the record's keys, and the form
                        ' stays in update mode for further edits.
                        Dim idAux As New ArmazemIDs.IDsSinistrados(_stIDAgente, _stIDSinistrado)
                        Funcoes.registarAccoes(pLigacao, pModo, pJanela, idAux.pIDs)
                        pModo = ModoEdicao.Actualizar

                    Else
                        transaccaoSQL.Rollback()
                    End If
                    pLigacao.fechar()
                    ' Runs after both commit and rollback, so error details copied by
                    ' gravarDetalhes are reported either way.
                    mMostraErro(True)
                End If

            End If

        End If

        Return blresultado

    End Function

    ''' <summary>
    ''' Must be set before mChamarFicha, since every query filters on it.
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
    ''' Setting Nothing and calling mChamarFicha opens a blank form for a new record.
    ''' </summary>
    Public Property pIDSinistrado() As String
        Get
            Return _stIDSinistrado
        End Get
        Set(ByVal Value As String)
            _stIDSinistrado = Value
        End Set
    End Property

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        preencherFormulario(Nothing)
    End Sub

    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        mChamarFicha()
    End Sub

    ''' <summary>
    ''' A successful save clears the form for the next entry.
    ''' </summary>
    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        If gravar() Then
            btNovo_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' An empty box is ignored, so clearing the text does not reload. The record reloads only when
    ''' the trimmed text differs from the current key, so tabbing through keeps unsaved edits. For
    ''' example, changing 123 to 124 loads 124, or keeps 124 as a new ID if it does not exist.
    ''' </summary>
    Private Sub txIDSinistrado_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIDSinistrado.Leave
        Dim stIDSinistradoAux As String = txIDSinistrado.Text.Trim
        If stIDSinistradoAux = "" Then
            Exit Sub
        End If

        If Not _stIDSinistrado = stIDSinistradoAux Then
            _stIDSinistrado = stIDSinistradoAux
            mChamarFicha()
        End If

    End Sub

    ''' <summary>
    ''' Shows the user and date captured by actualizaUltimaAccao when the record was last read.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)
    End Sub

    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        abrirAjuda(Me, "fichas")
    End Sub

End Class
End Namespace
