Imports seguros.Quaritix, seguros.Funcoes, seguros.ArmazemIDs, seguros.Apoio

Namespace fichas
''' <summary>
''' Windows form for viewing, adding and editing one collaborator and the permission groups they
''' belong to. It loads a record by key through the select stored procedure, saves it either as a
''' plain INSERT or through the update stored procedure depending on pModo, and rewrites the group
''' links in the same transaction.
''' </summary>
Public Class FichaColaborador : Inherits QuaritixForm
#Region "Variáveis"

    ''' <summary>
    ''' Key of the collaborator currently loaded or being typed; Nothing means a blank form in add
    ''' mode, and mChamarFicha then skips the database.
    ''' </summary>
    Private _stIDColaborador$
    ''' <summary>
    ''' Stored procedure read by preencherFormulario as two result sets: the collaborator row first,
    ''' then every group with a grupoPertence column that is non-null where the collaborator
    ''' belongs.
    ''' </summary>
    Private Const _stSelect$ = "colaboradores_select"
    Private Const _stInsert$ = "INSERT INTO colaboradores " + _
                                "(IDColaborador, IDTipoColaborador, dtCriacao, " + _
                                "password, activo, administrador, " + _
                                "nome, morada, localidade, codPostal, " + _
                                "telefone, telemovel, fax, " + _
                                " contribuinte, www, mail, observacoes, " + _
                                "registarAccoes, " + _
                                "campo1, campo2, campo3, utilizador, dtAlteracao) " + _
                                "VALUES (@PIDColaborador, @PIDTipoColaborador, @PdtCriacao, " + _
                                "@Ppassword, @Pactivo, @Padministrador, " + _
                                "@Pnome, @Pmorada, @Plocalidade, @PcodPostal, " + _
                                "@Ptelefone, @Ptelemovel, @Pfax, " + _
                                "@Pcontribuinte, @Pwww, @Pmail, @Pobservacoes, " + _
                                "@PregistarAccoes, " + _
                                "@Pcampo1, @Pcampo2, @Pcampo3, @Putilizador, @PdtAlteracao)"
    ''' <summary>
    ''' Stored procedure used in update mode; it receives the same parameter set as the insert.
    ''' </summary>
    Private Const _stUpdate$ = "colaboradores_update"

#End Region


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Sets up the collaborator type combo on its own connection built from this form's connection
    ''' string, so pLigacao must already be set when this is called.
    ''' </summary>
    Public Sub configuracoes()
        Dim srCampo1, srCampo2 As QuaritixComboBox._srCamposEstructura
        With cbTipoColaborador
            .pLigacao = New BD.Ligacao()
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDTipoColaborador, nome FROM colaboradoresTipos "
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            ' IDTipoColaborador is field 1 and nome field 2, both non-integer; only the name is
            ' shown, and prepararGravacao later reads mValor1Seleccionado for the saved type.
            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDTipoColaborador"
            .pCampo1 = srCampo1
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2
            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With
    End Sub

#Region "Metodos privados"

    ''' <summary>
    ''' Puts the form into add mode with no key, empty controls, the full group list unchecked and
    ''' Activo ticked by default.
    ''' </summary>
    Private Sub limparFormulario()
        pModo = ModoEdicao.Adicionar
        _stIDColaborador = Nothing
        preencherControlos(Me.Controls)
        actualizaUltimaAccao(Nothing, pUltimoUtilizador, pDtUltimaAlteracao)
        preencherListaPermissoes()
        chActivo.Checked = True
        ' After the first clear, a later lookup that finds no row is treated as a deleted record
        ' rather than a fresh form (see preencherFormulario).
        pPrimeiraChamada = False
    End Sub

    'pode devolver true quando preenche o formulario com sucesso ou
    'quando o colaborador não existe
    Private Function preencherFormulario(ByVal drAux As SqlClient.SqlDataReader) As Boolean
        ' Never reassigned, so the function always returns True, whether it filled, cleared or
        ' found nothing.
        Dim blValido As Boolean = True
        Dim igI%

        If drAux Is Nothing Then
            limparFormulario()
        Else
            'começa-se por transferir a linha que está para o objecto
            If (Not drAux.Read()) Then
                ' No row found: on the first call just clear; otherwise keep the searched key
                ' visible so saving recreates it, since limparFormulario has left the form in add
                ' mode.
                If (pPrimeiraChamada) Then
                    ' The reader is closed before clearing because limparFormulario reloads the
                    ' group list with another reader on the same connection.
                    drAux.Close()
                    limparFormulario()
                Else
                    'o elemento já foi visualizado, mas foi mandado para apagar
                    Dim stAux As String = _stIDColaborador
                    ' limparFormulario sets the key to Nothing, so it is saved here and restored
                    ' afterwards.
                    drAux.Close()
                    limparFormulario()
                    _stIDColaborador = stAux
                    txIDColaborador.Text = _stIDColaborador
                End If
            Else 'caso tenha encontrado o elemento preenchem-se os dados
                ' Controls are filled from the first result set, and the last user and date are
                ' captured for MenuItem1.
                preencherControlos(Me.Controls, drAux)
                actualizaUltimaAccao(drAux, pUltimoUtilizador, pDtUltimaAlteracao)
                ' Moves to the second result set, with one row per group; a group is added checked
                ' only when grupoPertence is not DBNull, e.g. NULL gives an unchecked item.
                drAux.NextResult() 'para ir para a 2ª parte (recordset)

                'grupos
                chLsPermissoes.Items.Clear()
                While (drAux.Read())
                    igI = chLsPermissoes.Items.Add(New ListaElemento(drAux("IDGrupo"), drAux("nome"), False), Not IsDBNull(drAux("grupoPertence")))
                End While

                ' From now on gravar uses the update stored procedure instead of the INSERT.
                pModo = ModoEdicao.Actualizar
                pPrimeiraChamada = False
            End If
        End If

        Return blValido
    End Function

#End Region

#Region "metodos publicos"

    ''' <summary>
    ''' Loads every group ordered by name, all unchecked. It returns True only when the query ran;
    ''' if the connection fails to open or the reader fails, it ends without a Return and yields
    ''' False.
    ''' </summary>
    Public Function preencherListaPermissoes() As Boolean
        Dim ifComandoAux As New SqlClient.SqlCommand("SELECT * FROM grupos " + _
                                                     "ORDER BY nome", pLigacao.conexao)
        Dim sdDados As SqlClient.SqlDataReader
        Dim iI%

        If pLigacao.abrir() Then
            Dim ifControlo As New BD.Consultar()
            If Not ifControlo.executarReader(sdDados, ifComandoAux) Then
                pLigacao.fechar()
                ifControlo.mostraErro(True)
            Else
                ' The list is cleared first so repeated calls do not duplicate groups.
                chLsPermissoes.Items.Clear()
                While (sdDados.Read())
                    iI = chLsPermissoes.Items.Add(New ListaElemento(sdDados("IDGrupo"), sdDados("nome"), False))
                End While
                pLigacao.fechar()
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Loads the collaborator whose key is in _stIDColaborador. With no key it clears the form and
    ''' returns True; otherwise it returns True once the reader executes, and False when the
    ''' connection does not open or the query fails.
    ''' </summary>
    Public Function mChamarFicha() As Boolean

        'se o ID do Colaborador não existir dá-se por terminado
        If _stIDColaborador Is Nothing Then
            preencherFormulario(Nothing)
            Return True
        End If

        Dim scSelectAux As New SqlClient.SqlCommand(_stSelect, pLigacao.conexao)
        scSelectAux.CommandType = CommandType.StoredProcedure
        ' The key parameter is taken from the field at this moment, so callers set
        ' _stIDColaborador first, as txIDColaborador_Leave does.
        configuraParametroID(scSelectAux)

        Dim sdDados As SqlClient.SqlDataReader

        If pLigacao.abrir() Then
            Dim ifControlo As New BD.Consultar()
            If Not ifControlo.executarReader(sdDados, scSelectAux) Then
                pLigacao.fechar()
                ifControlo.mostraErro(True)
            Else
                preencherFormulario(sdDados)
                pLigacao.fechar()
                ifControlo.mostraErro(True)
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' The form is valid only when both the key and the name are non-blank after trimming. Password
    ''' and confirmation must match only when chDefinirPassword is ticked, e.g. "abc" against "abd"
    ''' fails only with the box ticked.
    ''' </summary>
    Private Function formValido() As Boolean
        Dim stMensagem$ = ""
        Dim blResultado As Boolean

        blResultado = (txIDColaborador.Text.Trim <> "") And (txNome.Text.Trim <> "") And
                 CBool(IIf(chDefinirPassword.Checked, txPassword.Text = txConfirmacao.Text, True))

        'se o resultado for false, dá a mensagem de erro
        mostrarErroValidacao(blResultado, _
                "- Tem de preencher um Colaborador e nome" & vbNewLine & _
                "- Se quiser alterar a palavra-passe, esta tem de ser confirmada" & vbNewLine & _
                stMensagem)

        Return blResultado
    End Function

    ''' <summary>
    ''' Adds the single PIDColaborador parameter shared by the select, the save and the permission
    ''' batch, so all of them act on the same key.
    ''' </summary>
    Private Sub configuraParametroID(ByRef scSelectAux As SqlClient.SqlCommand)
        scSelectAux.Parameters.Add(criarParametro("PIDColaborador", SqlDbType.NVarChar, _stIDColaborador))
    End Sub


    ''' <summary>
    ''' Chooses the INSERT text in add mode, leaving the command as text, or the update stored
    ''' procedure otherwise. It then adds every parameter either statement needs and always returns
    ''' True.
    ''' </summary>
    Private Function prepararGravacao(ByRef scComando As SqlClient.SqlCommand) As Boolean

        Dim stSqlAux$
        If pModo = ModoEdicao.Adicionar Then
            stSqlAux = _stInsert
        Else
            stSqlAux = _stUpdate
            scComando.CommandType = CommandType.StoredProcedure
        End If

        scComando.CommandText = stSqlAux
        configuraParametroID(scComando)

        With scComando.Parameters
            .Add(criarParametro("PIDTipoColaborador", SqlDbType.NVarChar, cbTipoColaborador.mValor1Seleccionado()))
            .Add(criarParametro("PdtCriacao", SqlDbType.DateTime, dataSemHoras(dpDtCriacao.Value)))
            .Add(criarParametro("Pnome", SqlDbType.NVarChar, txNome.Text.Trim))
            .Add(criarParametro("Pmorada", SqlDbType.NVarChar, txMorada.Text.Trim))
            .Add(criarParametro("Plocalidade", SqlDbType.NVarChar, txLocalidade.Text.Trim))
            .Add(criarParametro("PcodPostal", SqlDbType.NVarChar, txCodPostal.Text.Trim))
            .Add(criarParametro("Ptelefone", SqlDbType.NVarChar, txTelefone.Text.Trim))
            .Add(criarParametro("Ptelemovel", SqlDbType.NVarChar, txTelemovel.Text.Trim))
            .Add(criarParametro("Pfax", SqlDbType.NVarChar, txFax.Text.Trim))
            .Add(criarParametro("Pcontribuinte", SqlDbType.BigInt, txContribuinte.Text.Trim))
            .Add(criarParametro("Pwww", SqlDbType.NVarChar, txWww.Text.Trim))
            .Add(criarParametro("Pmail", SqlDbType.NVarChar, txMail.Text.Trim))
            ' Each checkbox is sent as 1 or 0 for its Bit column.
            .Add(criarParametro("Padministrador", SqlDbType.Bit, IIf(chAdministrador.Checked, 1, 0)))
            .Add(criarParametro("Pactivo", SqlDbType.Bit, IIf(chActivo.Checked, 1, 0)))
            .Add(criarParametro("PregistarAccoes", SqlDbType.Bit, IIf(chRegistarAccoes.Checked, 1, 0)))
            ' Unlike the other text fields, the password is sent untrimmed.
            .Add(criarParametro("Ppassword", SqlDbType.NVarChar, txPassword.Text))
            .Add(criarParametro("Pobservacoes", SqlDbType.NVarChar, txObservacoes.Text.Trim))
            .Add(criarParametro("Pcampo1", SqlDbType.NVarChar, txCampo1.Text.Trim))
            .Add(criarParametro("Pcampo2", SqlDbType.NVarChar, txCampo2.Text.Trim))
            .Add(criarParametro("Pcampo3", SqlDbType.NVarChar, txCampo3.Text.Trim))
            ' Every save stamps the current user's name and the current time as the last change.
            .Add(criarParametro("Putilizador", SqlDbType.NVarChar, _pmPermissoes.pColaboradorNome20))
            .Add(criarParametro("PdtAlteracao", SqlDbType.DateTime, Date.Now))
        End With

        Return True
    End Function

    Private Function gravarPermissoes(ByVal trTransactionAux As SqlClient.SqlTransaction) As Boolean
        Dim scAux As New SqlClient.SqlCommand("", pLigacao.conexao)
        ' The trailing space keeps the DELETE apart from the first appended INSERT.
        Dim stAux$ = "DELETE FROM colaboradoresGrupos WHERE (IDColaborador = @PIDColaborador) "
        Dim igI% = 0
        For Each lbPermissao As ListaElemento In chLsPermissoes.CheckedItems()
            stAux &= "INSERT INTO colaboradoresGrupos (IDColaborador, IDGrupo) " & _
                "VALUES(@PIDColaborador, @PIDGrupo" & igI & ")"
            scAux.Parameters.Add(criarParametro("PIDGrupo" & igI, SqlDbType.NVarChar, CStr(lbPermissao.pValor1)))
            igI += 1
        Next
        scAux.CommandText = stAux
        configuraParametroID(scAux)
        ' The batch must be enlisted in the caller's transaction, because SqlClient rejects
        ' commands on a connection with a pending local transaction that are not enlisted in it.
        scAux.Transaction = trTransactionAux
        Dim ifControlo As New BD.Consultar()
        Dim blResultado As Boolean = ifControlo.executarReader(scAux)
        If Not ifControlo.pSemErros Then
            pUltimoErroTipo = ifControlo.pUltimoErroTipo
            pUltimoErro = ifControlo.pUltimoErro
            pUltimaExcepcao = ifControlo.pUltimaExcepcao
        End If

        Return blResultado
    End Function

    ''' <summary>
    ''' Validates, checks the licence, then saves the record and its group links in one transaction,
    ''' committing only when both succeed. It returns False when validation, the licence or opening
    ''' the connection fails.
    ''' </summary>
    Private Function gravar() As Boolean

        Dim stIDColaboradorAntigo$ = _stIDColaborador, blResultado As Boolean

        If formValido() Then
            'se não pode gravar, termina
            If Not _lcLicenca.mPodeGravar("colaboradores", pModo) Then
                Return False
            End If

            Dim scAux As New SqlClient.SqlCommand("", pLigacao.conexao)
            prepararGravacao(scAux)

            If pLigacao.abrir() Then
                ' The shared transaction makes the collaborator row and its group links succeed or
                ' roll back together.
                Dim trTransactionAux As SqlClient.SqlTransaction = pLigacao.conexao.BeginTransaction()
                scAux.Transaction = trTransactionAux

                Dim ifControlo As New BD.Consultar()
                blResultado = ifControlo.executarReader(scAux)
                ' Success is judged by pSemErros rather than by the value returned from
                ' executarReader.
                If Not ifControlo.pSemErros Then
                    trTransactionAux.Rollback()
                    pLigacao.fechar()
                    ifControlo.mostraErro(True)
                Else
                    blResultado = gravarPermissoes(trTransactionAux)
                    If blResultado Then
                        trTransactionAux.Commit()
                        Dim ifItem As New IDsColaboradores(_stIDColaborador)
                        ' The action is logged with the mode still set to add or update, which is
                        ' why pModo changes only after this call.
                        registarAccoes(pLigacao, pModo, pJanela, ifItem.pIDs)
                        pModo = ModoEdicao.Actualizar
                    Else
                        trTransactionAux.Rollback()
                    End If
                    pLigacao.fechar()
                    mMostraErro(True)
                End If
            End If
        End If

        Return blResultado
    End Function

#End Region

#Region "Propriedades"

    ''' <summary>
    ''' Setting the key only stores it; mChamarFicha must be called to load the record.
    ''' </summary>
    Public Property pIDColaborador() As String
        Get
            Return _stIDColaborador
        End Get
        Set(ByVal Value As String)
            _stIDColaborador = Value
        End Set
    End Property

#End Region

#Region "Eventos"

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles btNovo.Click
        ' Passing Nothing makes preencherFormulario clear the form into add mode.
        preencherFormulario(Nothing)
    End Sub

    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles btActualizar.Click
        ' Reloads the current key from the database, replacing any unsaved edits.
        mChamarFicha()
    End Sub

    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles btConfirmar.Click
        ' After a successful save the form is cleared, ready for the next collaborator.
        If gravar() Then
            btNovo_Click(sender, e)
        End If
    End Sub

    Private Sub txIDColaborador_Leave(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles txIDColaborador.Leave
        Dim stAux As String = txIDColaborador.Text.Trim
        If stAux = "" Then Return

        ' The record reloads only when the typed key differs from the loaded one, so leaving the
        ' field unchanged keeps edits; a blank key is ignored.
        If _stIDColaborador <> stAux Then
            _stIDColaborador = stAux
            mChamarFicha()
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles MenuItem1.Click
        ' Shows the user and date captured by actualizaUltimaAccao on the last load or clear.
        mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)
    End Sub

    Private Sub chDefinirPassword_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chDefinirPassword.CheckedChanged
        ' The password boxes are enabled under the same condition formValido uses to require the
        ' confirmation.
        txPassword.Enabled = chDefinirPassword.Checked
        txConfirmacao.Enabled = chDefinirPassword.Checked

        Dicas.mTexto("Ao definir uma palavra-passe, tem de confirma-la para que não haja engano. Posteriormente, o colaborador poderá altera-la no menu ""configurações""")
    End Sub

    Private Sub chChecks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles chAdministrador.Enter, chRegistarAccoes.Enter, chActivo.Enter, _
                    chLsPermissoes.Enter
        ' One handler serves all four controls; the sender picks which tip is shown.
        If sender Is chAdministrador Then
            Dicas.mTexto("Um administrador pode efectuar várias tarefas que nem todos os colaboradores podem. Consulte a ajuda para saber mais.")
        ElseIf sender Is chRegistarAccoes Then
            Dicas.mTexto("Ao escolher ""registar acções"" será criado um histórico de todas as tarefas que o colaborador faz a nível de inserir, modificar e apagar.")
        ElseIf sender Is chActivo Then
            Dicas.mTexto("Um colaborador que não esteja activo não conseguirá entra na aplicação.")
        ElseIf sender Is chLsPermissoes Then
            Dicas.mTexto("Escolha um grupo de permissões na lista. O colaborador herda todas as permissões contidas nesse grupo.")
        End If
    End Sub

    Private Sub btAjuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        abrirAjuda(Me, "Intervenientes")
    End Sub

#End Region

End Class
End Namespace
