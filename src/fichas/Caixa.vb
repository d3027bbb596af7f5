' Lets the user view, create and edit one cash-box entry, keyed by agent, company and number,
' together with its grid of attached documents. After configuracoes has set up the combo boxes,
' leaving the company or number control calls mChamarFicha. That either asks for the next free
' number, which puts the form in add mode, or loads the existing row and its documents, which puts
' it in update mode. Confirmar runs gravar, which validates the form and writes the main row and
' the document rows in one transaction. The key fields _stIDAgente, _stIDCompanhia and _lgIDCaixa,
' together with pModo, are shared by every step and decide which query or command is built.
Imports seguros.BD
Imports seguros.PermissoesTipos
Imports seguros.Apoio
Imports System.Data.SqlClient

Namespace fichas
Public Class Caixa : Inherits seguros.Quaritix.QuaritixForm

    ''' <summary>
    ''' Agent part of the key; only the pIDAgente setter assigns it, so clearing the form keeps the
    ''' agent and every query stays limited to it.
    ''' </summary>
    Private _stIDAgente As String
    Private _stIDCompanhia As String
    ''' <summary>
    ''' Entry number; 0 means no number is chosen yet, which mChamarFicha treats as a request for
    ''' the next free number (when a company is set) or for a blank form.
    ''' </summary>
    Private _lgIDCaixa As Long
    '** DataSet e adapteres de detalhes
    Private _dsDetalhes As New DataSet
    ''' <summary>
    ''' Passed to consultarDetalhes when documents are read, and reused by gravarDetalhes and gravar
    ''' through its SelectCommand, so saving relies on that command already existing.
    ''' </summary>
    Private _daDetalhes As New SqlDataAdapter
    ''' <summary>
    ''' Index 0 proposes a number for a new entry: with numbers 1, 2 and 7 for this agent and
    ''' company it yields 8, and with no rows MAX gives NULL. Index 1 loads one entry with the
    ''' company, type and collaborator names joined in for display.
    ''' </summary>
    Private _arSelect() As String = {"SELECT MAX(IDCaixa) + 1 AS IDCaixa FROM caixa WHERE (IDAgente = @PIDAgente) AND (IDCompanhia = @PIDCompanhia)", _
                                     "SELECT  *, companhias.nomeAbreviado AS companhiaNome, caixasTipos.nome AS tipoCaixaNome, colaboradores.nome AS colaboradorNome FROM caixa INNER JOIN companhias ON caixa.IDCompanhia = companhias.IDCompanhia AND caixa.IDAgente = companhias.IDAgente LEFT OUTER JOIN colaboradores ON caixa.IDColaborador = colaboradores.IDColaborador LEFT OUTER JOIN caixasTipos ON caixa.IDTipoCaixa = caixasTipos.IDTipoCaixa WHERE (caixa.IDAgente = @PIDAgente) AND (caixa.IDCompanhia = @PIDCompanhia) AND (caixa.IDCaixa = @PIDCaixa)"}
    ' * Query de insert de campos que activam triggers de outras tabelas.
    Private Const _stInsert As String = "caixaInsert"

    ' * Query de update de campos que activam triggers de outras tabelas.
    Private Const _stUpdate As String = "UPDATE caixa SET dtCaixa =@PdtCaixa, descricao =@Pdescricao, IDTipoCaixa =@PIDTipoCaixa, numeroDoc =@PnumeroDoc, dtDoc =@PdtDoc, debito =@Pdebito, credito =@Pcredito, irs =@Pirs, IDColaborador =@PIDColaborador, prestacao =@Pprestacao, aparecePrestacao =@PaparecePrestacao, directo =@Pdirecto, observacoes =@Pobservacoes, campo1 =@Pcampo1, campo2 =@Pcampo2, campo3 =@Pcampo3, utilizador =@Putilizador, dtAlteracao =@PdtAlteracao WHERE (IDAgente = @PIDAgente) AND (IDCompanhia = @PIDCompanhia) AND (IDCaixa = @PIDCaixa) AND (arquivado = 0)"

    ''' <summary>
    ''' Used both to load the documents grid and, on save, as the select text from which
    ''' SqlCommandBuilder derives the document insert, update and delete commands.
    ''' </summary>
    Private Const _stDocumentos As String = "SELECT * FROM caixaDocumentos WHERE (IDAgente = @PIDAgente) AND (IDCompanhia = @PIDCompanhia) AND (IDCaixa = @PIDCaixa)"


#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region "Configurar controlos"
    ''' <summary>
    ''' Binds the three combo boxes to their lookup tables and fills them; the agent passed here
    ''' only filters the company list and is not stored in _stIDAgente.
    ''' </summary>
    Public Sub configuracoes(ByVal stIDAgenteAux As String)

        With Me.cbCompanhia
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
            ' The agent id is joined into the filter text, so its single quotes are doubled: a
            ' value ab'c becomes ab''c inside the quotes.
            .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDCompanhia"
            .pCampo1 = srCampo1
            Dim srCampo2 As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nomeAbreviado"
            .pCampo2 = srCampo2

            .mPreencheLista(True)
        End With
        
        With Me.cbTipoCaixa
            ' The type and collaborator combos get their own Ligacao that copies only the
            ' connection string, while the company combo shares the form's pLigacao.
            .pLigacao = New seguros.BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDTipoCaixa, nome FROM caixasTipos"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDTipoCaixa"
            .pCampo1 = srCampo1
            Dim srCampo2 As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2

            .pMostraSoCampo2 = True

            .mPreencheLista(True)
        End With
        
        With Me.cbColaborador
            .pLigacao = New seguros.BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDColaborador, nome FROM colaboradores"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDColaborador"
            .pCampo1 = srCampo1
            Dim srCampo2 As seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2

            .pMostraSoCampo2 = True

            .mPreencheLista(True)
        End With
        

    End Sub
#End Region

#Region "Preencher Campos"
    ''' <summary>
    ''' Puts the form into add mode with no company or number, blanks every control and reloads only
    ''' the documents schema, so the grid is empty but its columns exist.
    ''' </summary>
    Private Sub limparFormulario()
        pModo = ModoEdicao.Adicionar
        Me._stIDCompanhia = Nothing
        Me._lgIDCaixa = 0

        ' Going through -1 makes the assignment of 0 a real change even when index 0 was already
        ' selected.
        Me.cbIDCaixa.SelectedIndex = -1
        Me.cbIDCaixa.SelectedIndex = 0

        Me.cbCompanhia.mLimpar(True)
        Me.cbCompanhia.mPreencheLista(True)

        preencherControlos(Me.Controls, Nothing)
        Me.lbArquivado.Visible = False

        actualizaUltimaAccao(Nothing, pUltimoUtilizador, pDtUltimaAlteracao)

        lerDetalhes(True, Detalhes.documentos)

        pPrimeiraChamada = False
    End Sub

    ''' <summary>
    ''' Three paths: Nothing clears the form; in add mode the reader holds the single next-number
    ''' row; in update mode it holds the record, and a missing record clears the form and returns
    ''' False so mChamarFicha can report it.
    ''' </summary>
    Private Function preencherFormulario(ByVal drAux As SqlDataReader) As Boolean
        Dim blResultado As Boolean = True
        If drAux Is Nothing Then
            limparFormulario()
        Else
            ' An aggregate query without GROUP BY always returns one row, so in add mode the read
            ' is expected to succeed even when the company has no entries.
            Dim blTemDados As Boolean = drAux.Read()

            If pModo = ModoEdicao.Adicionar Then
                ' limparFormulario wipes the company key and selection, so both are saved first
                ' and restored afterwards; the stored display text lets the combo show the same
                ' company again.
                Dim stIDCompanhiaAux As String = Me._stIDCompanhia
                Dim stIDCompanhiaStrAux As String = cbCompanhia.mValor2SeleccionadoStr(True)

                limparFormulario()

                Me._stIDCompanhia = stIDCompanhiaAux

                ' A NULL MAX means this agent and company have no entries yet, so numbering starts
                ' at 1.
                If IsDBNull(drAux("IDCaixa")) Then
                    Me._lgIDCaixa = 1
                Else
                    Me._lgIDCaixa = drAux("IDCaixa")
                End If

                Me.cbIDCaixa.Text = Me._lgIDCaixa

                With Me.cbCompanhia
                    .pValorInicialCampo1 = Me._stIDCompanhia
                    .pValorInicialCampo2 = stIDCompanhiaStrAux
                    .mPreencheLista(True)
                End With
            Else
                If Not blTemDados Then
                    limparFormulario()
                    Return False 'Se pretende actualizar e não existe registo, então não continua
                Else
                    preencherControlos(Me.Controls, drAux)
                    Me.cbIDCaixa.Text = drAux("IDCaixa").ToString()

                    actualizaUltimaAccao(drAux, pUltimoUtilizador, pDtUltimaAlteracao)

                    ' Showing the archived label triggers lbArquivado_VisibleChanged, which
                    ' disables Confirmar for archived entries.
                    Me.lbArquivado.Visible = drAux.GetBoolean(drAux.GetOrdinal("arquivado"))

                    pModo = ModoEdicao.Actualizar
                    pPrimeiraChamada = False
                End If
            End If
        End If

        Return blResultado
    End Function

    ''' <summary>
    ''' Reads the documents of the current key into _dsDetalhes and binds them to the grid. On
    ''' success it sets column defaults so new grid rows carry the key. If consultarDetalhes fails,
    ''' the function ends without a Return and yields False.
    ''' </summary>
    Private Function lerDetalhes(ByVal blSoEsquemaAux As Boolean, ByVal dtDetalheAux As Detalhes) As Boolean
        Select Case dtDetalheAux
            Case Detalhes.documentos
                Dim stQuery As String = _stDocumentos
                Dim stTabela As String = "documentos"
                Dim dgGrelhaAux As DataGrid = Me.gdDocumentos.dgGrelha

                Dim scSelect As New SqlCommand(stQuery, Me.pLigacao.conexao)
                configuraParametroID(scSelect, True)

                If consultarDetalhes(blSoEsquemaAux, stTabela, scSelect, _daDetalhes, _dsDetalhes, pLigacao, dgGrelhaAux, Me.gdDocumentos, dtDetalheAux) Then
                    Me._dsDetalhes.Tables(stTabela).Columns("IDAgente").DefaultValue = _stIDAgente

                    ' With no number yet, the key defaults are 0; gravarDetalhes later overwrites
                    ' the key on every row anyway.
                    If Me._lgIDCaixa = 0 Then
                        Me._dsDetalhes.Tables(stTabela).Columns("IDCompanhia").DefaultValue = 0
                        Me._dsDetalhes.Tables(stTabela).Columns("IDCaixa").DefaultValue = 0
                    Else
                        Me._dsDetalhes.Tables(stTabela).Columns("IDCompanhia").DefaultValue = _stIDCompanhia
                        Me._dsDetalhes.Tables(stTabela).Columns("IDCaixa").DefaultValue = Me._lgIDCaixa
                    End If

                    Return True
                End If
        End Select
    End Function

#End Region

#Region "Funções DA Comunicação"
    ''' <summary>
    ''' Chooses a query from the key state: no company and no number gives a blank form; a company
    ''' with number 0 proposes the next number; otherwise it loads the entry. When the connection
    ''' does not open, it returns False.
    ''' </summary>
    Public Function mChamarFicha() As Boolean
        If (Me._lgIDCaixa = 0 Or Me._lgIDCaixa = 0) And Me._stIDCompanhia Is Nothing Then
            preencherFormulario(Nothing)
            Return True
        End If

        Dim scSelect As New SqlCommand("", Me.pLigacao.conexao)
        Dim blActualizar As Boolean
        If Not Me._stIDCompanhia Is Nothing And (Me._lgIDCaixa = 0 Or Me._lgIDCaixa = 0) Then
            scSelect.CommandText = _arSelect(0)
            blActualizar = False
            pModo = ModoEdicao.Adicionar
        Else
            scSelect.CommandText = _arSelect(1)
            blActualizar = True
            pModo = ModoEdicao.Actualizar
        End If
        ' The next-number query has no @PIDCaixa placeholder, so that parameter is added only when
        ' a specific entry is loaded.
        configuraParametroID(scSelect, blActualizar)

        If pLigacao.abrir Then
            Dim cs As New Consultar
            Dim drAux As SqlDataReader
            If Not cs.executarReader(drAux, scSelect) Then
                pLigacao.fechar()
                cs.mostraErro(True)
                Exit Function
            End If

            Dim blRegistoExiste As Boolean = preencherFormulario(drAux)

            pLigacao.fechar()
            cs.mostraErro(True)

            ' A missing entry returns True after the notice; preencherFormulario has already
            ' switched the form to a blank new entry.
            If blRegistoExiste = False Then
                Dim stTitulo As String = "Não encontrado"
                Dim stTexto As String = "Registo não encontrado"
                Dim stSubTexto As String = "Pode criar novo"
                Apoio.Erro.mMostrar(stTitulo, stTexto, stSubTexto, Apoio.Erro.IconCaixa.Informacao)
                Return True
            End If


            ' Documents are read only for entries that exist or for a proposed number; the
            ' next-number path also gets here, which sets the grid defaults to that number.
            Return lerDetalhes(False, Detalhes.documentos)
        End If


    End Function

    ''' <summary>
    ''' mEndEdit first commits any cell still being edited, so its value and row errors count in the
    ''' check. The plain And, not AndAlso, runs every validator, so each one can add its text to
    ''' stParaValidar before the message is built.
    ''' </summary>
    Private Function formValido() As Boolean
        Dim blValido As Boolean

        Dim stParaValidar As String = ""
        gdDocumentos.mEndEdit()

        blValido = Not (Me._lgIDCaixa = 0 Or Me._lgIDCaixa = 0) And _
                   Me.cbCompanhia.mValido() And _
                   dataValida(Me.txDtDoc.Text, "Dt.Doc", stParaValidar) And _
                   numeroValido(Me.txDebito.Text, "Débito", stParaValidar, True) And _
                   numeroValido(Me.txCredito.Text, "Crédito", stParaValidar, True) And _
                   tabelaValida(Not _dsDetalhes.Tables(0).HasErrors(), "Documentos", stParaValidar)

        mostrarErroValidacao(blValido, "- Tem de preencher uma Companhia" + ControlChars.CrLf + stParaValidar)

        Return blValido

    End Function

    ''' <summary>
    ''' Always adds the agent and company parameters; the entry number is added only when the flag
    ''' is True, because one caller uses a query without it.
    ''' </summary>
    Private Sub configuraParametroID(ByRef scSelectAux As SqlCommand, ByVal blIDPrestacaoAux As Boolean)
        scSelectAux.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, Me._stIDAgente))
        scSelectAux.Parameters.Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, Me._stIDCompanhia))
        If blIDPrestacaoAux Then
            scSelectAux.Parameters.Add(criarParametro("PIDCaixa", SqlDbType.BigInt, Me._lgIDCaixa))
        End If
    End Sub

    ''' <summary>
    ''' New entries go through the caixaInsert stored procedure, and existing ones through the
    ''' UPDATE text. Both receive the same parameter set. The UPDATE matches only rows with
    ''' arquivado = 0, so an archived entry is left unchanged.
    ''' </summary>
    Private Function prepararGravacao(ByRef scComando As SqlCommand) As Boolean
        If pModo = ModoEdicao.Adicionar Then
            scComando.CommandText = _stInsert
            scComando.CommandType = CommandType.StoredProcedure
        Else
            scComando.CommandText = _stUpdate
        End If

        configuraParametroID(scComando, True)

        With scComando.Parameters
            ' Only the date part of the picker value is stored, for example a value at 14:35 is
            ' saved as midnight of the same day.
            .Add(criarParametro("PdtCaixa", SqlDbType.SmallDateTime, dataSemHoras(Me.dpDtCaixa.Value)))
            .Add(criarParametro("Pdescricao", SqlDbType.VarChar, Me.txDescricao.Text.Trim()))
            .Add(criarParametro("PIDTipoCaixa", SqlDbType.VarChar, Me.cbTipoCaixa.mValor1Seleccionado()))
            .Add(criarParametro("PnumeroDoc", SqlDbType.VarChar, Me.txNumeroDoc.Text.Trim()))
            ' The raw text of date, debit and credit is passed on; formValido has already checked
            ' it with dataValida and numeroValido.
            .Add(criarParametro("PdtDoc", SqlDbType.SmallDateTime, Me.txDtDoc.Text.Trim()))
            .Add(criarParametro("Pdebito", SqlDbType.Money, Me.txDebito.Text.Trim()))
            .Add(criarParametro("Pcredito", SqlDbType.Money, Me.txCredito.Text.Trim()))
            .Add(criarParametro("Pirs", SqlDbType.Bit, IIf(Me.chIrs.Checked, 1, 0)))
            .Add(criarParametro("Pprestacao", SqlDbType.Bit, IIf(Me.chPrestacao.Checked, 1, 0)))
            .Add(criarParametro("PaparecePrestacao", SqlDbType.Bit, IIf(Me.chAparecePrestacao.Checked, 1, 0)))
            .Add(criarParametro("Pdirecto", SqlDbType.Bit, IIf(Me.chDirecto.Checked, 1, 0)))
            .Add(criarParametro("Pcampo1", SqlDbType.VarChar, Me.txCampo1.Text.Trim()))
            .Add(criarParametro("Pcampo2", SqlDbType.VarChar, Me.txCampo2.Text.Trim()))
            .Add(criarParametro("Pcampo3", SqlDbType.VarChar, Me.txCampo3.Text.Trim()))
            .Add(criarParametro("Pobservacoes", SqlDbType.Text, Me.txObservacoes.Text.Trim()))
            .Add(criarParametro("PIDColaborador", SqlDbType.VarChar, Me.cbColaborador.mValor1Seleccionado()))
            .Add(criarParametro("Putilizador", SqlDbType.VarChar, _pmPermissoes.pColaboradorNome20))
            .Add(criarParametro("PdtAlteracao", SqlDbType.SmallDateTime, DateTime.Now))
        End With

        Return True
    End Function

    ''' <summary>
    ''' Brings every document row onto the final key, then writes only the changed rows through a
    ''' command builder inside the caller's transaction. For example, rows added while number 8 was
    ''' proposed are moved to 9 when the insert returned 9.
    ''' </summary>
    Private Function gravarDetalhes(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, ByVal lgIDCaixaAux As Long, ByVal dtDetalheAux As Detalhes) As Boolean
        Select Case dtDetalheAux
            Case Detalhes.documentos
                Dim stQuery As String = _stDocumentos
                Dim stTabela As String = "documentos"

                ' ***
                ' * Actualiza as chaves primarias ainda que não tenham sido alteradas
                ' ***
                For Each drLinha As DataRow In _dsDetalhes.Tables(stTabela).Rows
                    ' Deleted rows are skipped because reading their current values throws; their
                    ' original key is what the delete command uses.
                    If drLinha.RowState <> DataRowState.Deleted Then
                        ' Comparing first avoids writing, and so modifying, rows whose key already
                        ' matches.
                        If (drLinha("IDAgente").ToString <> stIDAgenteAux) Then
                            drLinha("IDAgente") = stIDAgenteAux
                        End If
                        If (drLinha("IDCompanhia").ToString <> stIDCompanhiaAux) Then
                            drLinha("IDCompanhia") = stIDCompanhiaAux
                        End If
                        If (CLng(drLinha("IDCaixa")) <> lgIDCaixaAux) Then
                            drLinha("IDCaixa") = lgIDCaixaAux
                        End If
                    End If
                Next

                ' ***
                ' * Get the Changes made in the Dataset.
                ' ***
                Dim dsChanges As DataSet = _dsDetalhes.GetChanges()

                ' ***
                ' * If no changes, skip call to the database
                ' ***
                If dsChanges Is Nothing Then Return True

                ' **
                ' * update with changes made in the DataSet.
                ' ***
                Me._daDetalhes.SelectCommand.CommandText = stQuery
                ' The builder attaches to the adapter and derives insert, update and delete
                ' commands from the select text set just above.
                Dim cmdBuilder As New SqlCommandBuilder(Me._daDetalhes)

                Dim cs As New Consultar
                Dim blResultado As Boolean = cs.updateDA(Me._daDetalhes, dsChanges, Me._dsDetalhes, stTabela)
                ' Copying the error details onto the form lets gravar's mMostraErro report a
                ' failure that happened in the documents step.
                If Not cs.pSemErros Then
                    pUltimoErroTipo = cs.pUltimoErroTipo
                    pUltimoErro = cs.pUltimoErro
                    pUltimaExcepcao = cs.pUltimaExcepcao
                End If

                Return blResultado
        End Select
    End Function

    ''' <summary>
    ''' The key is saved before anything else so a number changed by the insert can be reported
    ''' afterwards. Returns False when validation or the licence check fails, when the main command
    ''' fails, or when the connection does not open, since the function then ends without a Return.
    ''' </summary>
    Private Function gravar() As Boolean
        Dim stIDAgenteAux As String = Me._stIDAgente
        Dim stIDCompanhiaAux As String = Me._stIDCompanhia
        Dim lgIDCaixaAux As Long = Me._lgIDCaixa

        If formValido() Then
            If Not Funcoes._lcLicenca.mPodeGravar("caixa", pModo) Then
                Return False
            End If

            Dim scInsert As New SqlCommand("", Me.pLigacao.conexao)
            prepararGravacao(scInsert)

            If pModo = ModoEdicao.Adicionar Then
                ' In add mode @PIDCaixa becomes an output parameter, so the stored procedure can
                ' return the number it actually used.
                scInsert.Parameters("@PIDCaixa").Direction = ParameterDirection.Output
            End If

            If Me.pLigacao.abrir() Then
                ' Both the main command and the documents adapter are enlisted in one transaction,
                ' so the entry and its documents are committed or rolled back together.
                Dim dbTrans As SqlClient.SqlTransaction = Me.pLigacao.conexao.BeginTransaction
                scInsert.Transaction = dbTrans
                Me._daDetalhes.SelectCommand.Transaction = dbTrans

                Dim cs As New Consultar
                cs.pMostraRegistosAfectos = True
                Dim blResultado As Boolean = cs.executarReader(scInsert)
                If Not cs.pSemErros Then
                    dbTrans.Rollback()
                    Me.pLigacao.fechar()
                    cs.mostraErro(True)
                    Return blResultado
                End If

                If pModo = ModoEdicao.Adicionar Then
                    ' From here on, the number returned by the procedure replaces the proposed one
                    ' for the documents, the event log and the warning below.
                    Me._lgIDCaixa = scInsert.Parameters("@PIDCaixa").Value()
                End If

                blResultado = gravarDetalhes(stIDAgenteAux, Me._stIDCompanhia, Me._lgIDCaixa, Detalhes.documentos)

                If blResultado = True Then
                    dbTrans.Commit()

                    'Registar o evento
                    Dim IDsCaixaAux As New seguros.ArmazemIDs.IDsCaixa(Me._stIDAgente, Me._stIDCompanhia, Me._lgIDCaixa, False)
                    registarAccoes(pLigacao, pModo, pJanela, IDsCaixaAux.pIDs)
                Else
                    dbTrans.Rollback()
                End If

                Me.pLigacao.fechar()
                Me.mMostraErro(True)

                ' Warns only after a successful save whose number differs from the one shown, for
                ' example 9 instead of 8; in update mode the number never changes.
                If Not lgIDCaixaAux = Me._lgIDCaixa And blResultado Then
                    MessageBox.Show("O identificador ficou " & Me._lgIDCaixa & " em vez de " & lgIDCaixaAux, AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                Return blResultado
            End If
        End If
    End Function

#End Region

#Region "Funções EX Comunicação"

    Public Property pIDAgente() As String
        Get
            Return Me._stIDAgente
        End Get
        Set(ByVal Value As String)
            Me._stIDAgente = Value
        End Set
    End Property

    Public Property pIDCompanhia() As String
        Get
            Return Me._stIDCompanhia
        End Get
        Set(ByVal Value As String)
            Me._stIDCompanhia = Value
        End Set
    End Property

    ''' <summary>
    ''' Callers set these keys and then call mChamarFicha to open an entry; a company with number 0
    ''' starts a new entry with the next free number.
    ''' </summary>
    Public Property pIDCaixa() As Long
        Get
            Return Me._lgIDCaixa
        End Get
        Set(ByVal Value As Long)
            Me._lgIDCaixa = Value
        End Set
    End Property

#End Region


    Private Sub Fechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        preencherFormulario(Nothing)
    End Sub

    Private Sub btActualizar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        mChamarFicha()
    End Sub

    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        ' After a successful save, the form resets to a blank new entry.
        If gravar() Then btNovo_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the company or number control, and reloads only when the pair differs
    ''' from the stored key. Without a selected company nothing is loaded.
    ''' </summary>
    Private Sub txIDs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCompanhia.Leave, cbIDCaixa.Leave
        Dim stIDCaixaAux As String = Me.cbIDCaixa.Text.Trim()
        ' Non-numeric text becomes Nothing, which converts to 0 below, so leaving "abc" with a
        ' company selected asks for the next free number.
        If Not numeroValido(stIDCaixaAux, "", "", False) Then
            stIDCaixaAux = Nothing
        End If


        Dim stIDCompanhiaAux As String = Me.cbCompanhia.mValor1SeleccionadoStr(True)
        If stIDCompanhiaAux = Nothing Then
            Return
        End If

        If Not Me._lgIDCaixa = CLng(stIDCaixaAux) Or Not Me._stIDCompanhia = stIDCompanhiaAux Then
            Me._lgIDCaixa = stIDCaixaAux
            Me._stIDCompanhia = stIDCompanhiaAux

            mChamarFicha()
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)
    End Sub

    Private Sub lbArquivado_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbArquivado.VisibleChanged
        ' Confirmar stays enabled only for entries that are not archived and for users holding the
        ' cobrancasC permission; this is recomputed each time the label's visibility changes.
        Me.btConfirmar.Enabled = Not Me.lbArquivado.Visible And _pmPermissoes.mPermissao(PermissoesTipos.cobrancasC)
    End Sub

    Private Sub btAjuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        abrirAjuda(Me, "fichas")
    End Sub


End Class
End Namespace
