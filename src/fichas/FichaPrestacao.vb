' Edits one settlement record in a Windows form, keyed by agent, company, settlement ID and a
' directos flag. mChamarFicha runs one of two stored procedures into _dsPrestacao: tables 0 to 3
' hold the premium, refund, claim and cash lines, table 4 the documents, and table 5 a single
' summary row. preencherFormulario then either blanks the form through limparFormulario or copies
' that summary row into the controls through preencherControlos and preencherCalculos, and
' mostrarTotais derives the totals. configuracoes must run after pLigacao is set, because it
' copies that connection into the combo boxes. btConfirmar saves through gravar, using an insert
' procedure or an UPDATE text command chosen by pModo.
Imports System.Data.SqlClient
Imports seguros.Quaritix

Namespace fichas
Public Class FichaPrestacao
    Inherits seguros.Quaritix.QuaritixForm

#Region "Variáveis e propriedades"

    ''' <summary>
    ''' Agent key, set only through pIDAgente; it feeds every query parameter and every ID set
    ''' passed to other forms.
    ''' </summary>
    Private _stIDAgente As String
    ''' <summary>
    ''' Nothing means no company is chosen yet; mChamarFicha tests it together with _lgIDPrestacao
    ''' to pick a blank form, a new settlement or an existing one.
    ''' </summary>
    Private _stIDCompanhia As String
    ''' <summary>
    ''' Zero means no settlement number yet; after an insert, gravar overwrites it with the value
    ''' from the output parameter.
    ''' </summary>
    Private _lgIDPrestacao As Long
    ''' <summary>
    ''' Mirrors cbDirectos: index 1 means True and index 0 means False, in the constructor,
    ''' pDirectos and txIDs_Leave alike.
    ''' </summary>
    Private _blDirectos As Boolean
    ''' <summary>
    ''' Starts with no tables; once filled, Clear only empties rows, so Tables.Count stays above
    ''' zero from the first successful load on.
    ''' </summary>
    Private _dsPrestacao As New DataSet
    ''' <summary>
    ''' Separate column libraries for the receipt list and the document list, because each is
    ''' cleared and rebuilt on its own schedule.
    ''' </summary>
    Private _dsApoioRecibos As New dsApoio
    Private _dsApoioDocumentos As New dsApoio
    ''' <summary>
    ''' Scratch row shared by the novaLinha and CriarBiblio methods; each row must be added to its
    ''' table before the next novaLinha call replaces it.
    ''' </summary>
    Private _linhaBiblioteca As dsApoio.BibliotecaRow
    ''' <summary>
    ''' Index 0 is the procedure for a new settlement, called without an ID; index 1 loads an
    ''' existing one by ID.
    ''' </summary>
    Private _arSelect() As String = New String() {"prestacaoNova", "prestacaoAntiga"}
    Private Const _stInsert As String = "prestacaoInsert"
    ''' <summary>
    ''' Keyed on all four key fields, so an update never changes the key itself; an update is sent
    ''' as plain text, unlike the insert.
    ''' </summary>
    Private Const _stUpdate As String = "UPDATE prestacao SET dtCriacao =@PdtCriacao, observacoes =@Pobservacoes, " & _
    "IDColaborador =@PIDColaborador, impSeloReter =@PimpostoSeloReter, impSeloDevolver =@PimpostoSeloDevolver, " & _
    "campo1 =@Pcampo1, campo2 =@Pcampo2, campo3 =@Pcampo3, utilizador =@Putilizador, dtAlteracao =@PdtAlteracao " & _
    "WHERE (IDAgente = @PIDAgente) AND (IDCompanhia = @PIDCompanhia) AND (IDPrestacao = @PIDPrestacao) AND " & _
    "(directos = @Pdirectos)"

#End Region

#Region "Eventos do Windows Form Designer"

    ''' <summary>
    ''' At this point _blDirectos still holds its default False, so cbDirectos starts at index 0
    ''' until pDirectos sets it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        If _blDirectos Then
            cbDirectos.SelectedIndex = 1
        Else
            cbDirectos.SelectedIndex = 0
        End If
    End Sub

#End Region

#Region "Configurações"

    ''' <summary>
    ''' The company list is filtered to the given agent; the collaborator combo may stay empty and
    ''' shows only the name column.
    ''' </summary>
    Public Sub configuracoes(ByVal stIDAgenteAux As String)

        With cbCompanhia
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
            ' Single quotes are doubled so the agent ID fits inside the SQL literal, e.g. A'B
            ' becomes 'A''B'.
            .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            Dim srCampo1 As New QuaritixComboBox._srCamposEstructura
            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDCompanhia"
            .pCampo1 = srCampo1
            Dim srCampo2 As New QuaritixComboBox._srCamposEstructura
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nomeAbreviado"
            .pCampo2 = srCampo2
            .mPreencheLista(True)
        End With

        With cbColaborador
            ' Gets its own connection object built from the same connection string instead of
            ' sharing the form's.
            .pLigacao = New BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDColaborador, nome FROM colaboradores"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            Dim srCampo1 As New QuaritixComboBox._srCamposEstructura
            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDColaborador"
            .pCampo1 = srCampo1
            Dim srCampo2 As New QuaritixComboBox._srCamposEstructura
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2
            .pMostraSoCampo2 = True
            .mPreencheLista(True)
        End With

    End Sub

#End Region

#Region "Funções auxiliares"

    ''' <summary>
    ''' If either stamp-tax box holds text that did not parse, its Tag is Nothing and all three
    ''' totals show 0. Otherwise each column is summed and the net is their difference, e.g. Com 100
    ''' + (-10) + (-5) + 2 + 0 = 87 and Med 50 + 0 + 0 + 10 + 0 = 60, giving a net of 27.
    ''' </summary>
    Private Sub mostrarTotais()
        If txImpSeloDevolver.Tag Is Nothing Or txImpSeloReter.Tag Is Nothing Then
            lbTotalCom.Tag = 0
            lbTotalCom.Text = "0"
            lbTotalMed.Tag = 0
            lbTotalMed.Text = "0"
            lbLiquido.Tag = 0
            lbLiquido.Text = "0"
            Exit Sub
        End If
        Dim dbTotalCom As Double = 0, _
        dbTotalMed As Double = 0
        ' The Tags come straight from table 5, so none may be DBNull, since CDbl throws on DBNull
        ' while a Nothing Tag converts to 0.
        dbTotalCom = CDbl(lbPremiosCom.Tag) + CDbl(lbEstornosCom.Tag) + CDbl(lbIRSCom.Tag) + CDbl(txImpSeloReter.Tag) + CDbl(lbCaixaCom.Tag)
        dbTotalMed = CDbl(lbPremiosMed.Tag) + CDbl(lbEstornosMed.Tag) + CDbl(lbSinistrosMed.Tag) + CDbl(txImpSeloDevolver.Tag) + CDbl(lbCaixaMed.Tag)
        lbTotalCom.Tag = dbTotalCom
        lbTotalCom.Text = CDbl(dbTotalCom)
        lbTotalMed.Tag = dbTotalMed
        lbTotalMed.Text = CDbl(dbTotalMed)
        lbLiquido.Tag = dbTotalCom - dbTotalMed
        lbLiquido.Text = CDbl(dbTotalCom - dbTotalMed)
    End Sub

    ''' <summary>
    ''' Tag carries the numeric value and Text the display. Any object that is not a QuaritixLabel
    ''' is cast to QuaritixTextBox. When not resetting, this reads row 0 of table 5, so that row
    ''' must exist.
    ''' </summary>
    Private Sub preencherLabel(ByVal ojObjAux As Object, ByVal stCampoAux As String, ByVal blResetAux As Boolean)
        If blResetAux Then
            ' Setting Text on a stamp-tax box raises somar when the text changes, and somar can
            ' set the Tag again from that text.
            ojObjAux.Tag = Nothing
            If TypeOf (ojObjAux) Is QuaritixLabel Then
                CType(ojObjAux, QuaritixLabel).Text = "0"
            Else
                CType(ojObjAux, QuaritixTextBox).Text = "0"
            End If
        Else
            ' A DBNull field shows as empty text, but its Tag stays DBNull and mostrarTotais then
            ' depends on it.
            ojObjAux.Tag = _dsPrestacao.Tables(5).Rows(0).Item(stCampoAux)
            If TypeOf (ojObjAux) Is QuaritixLabel Then
                CType(ojObjAux, QuaritixLabel).Text = _dsPrestacao.Tables(5).Rows(0).Item(stCampoAux).ToString
            Else
                CType(ojObjAux, QuaritixTextBox).Text = _dsPrestacao.Tables(5).Rows(0).Item(stCampoAux).ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every Tag is set before the final mostrarTotais call, so any partial totals that somar shows
    ''' while the stamp-tax boxes change are replaced by the full result.
    ''' </summary>
    Private Sub preencherCalculos(ByVal blResetAux As Boolean)
        preencherLabel(lbPremiosCom, "premiosTotais", blResetAux)
        preencherLabel(lbEstornosCom, "estornosComissoes", blResetAux)
        If blResetAux Then
            lbIRSDescricao.Text = "IRS"
        Else
            ' The rate field is shown as a percentage, e.g. irs 20 gives "IRS 20%".
            lbIRSDescricao.Text = "IRS " & _dsPrestacao.Tables(5).Rows(0).Item("irs").ToString & "%"
        End If
        preencherLabel(lbIRSCom, "irsValor", blResetAux)
        preencherLabel(lbCaixaCom, "caixaDebito", blResetAux)
        preencherLabel(lbPremiosMed, "premiosComissoes", blResetAux)
        preencherLabel(lbEstornosMed, "estornosTotais", blResetAux)
        preencherLabel(lbSinistrosMed, "sinistrosTotais", blResetAux)
        preencherLabel(lbCaixaMed, "caixaCredito", blResetAux)
        preencherLabel(txImpSeloDevolver, "estornosImpostoSelo", blResetAux)
        preencherLabel(txImpSeloReter, "premiosImpostoSelo", blResetAux)
        mostrarTotais()
    End Sub

    ''' <summary>
    ''' Rebuilds the grids and copies table 5 into the controls; the summary row must exist in both
    ''' branches.
    ''' </summary>
    Private Sub preencherControlos()

        preencherLabel(lbTotalCom, Nothing, True)
        preencherLabel(lbTotalMed, Nothing, True)
        preencherLabel(lbLiquido, Nothing, True)
        lvDocumentos.Items.Clear()
        lvRecibos.Items.Clear()
        ' Setting Checked to True on a button that is already checked raises no CheckedChanged, so
        ' radios is called directly to rebuild the receipt grid from the new data.
        If Not rbPremios.Checked Then
            rbPremios.Checked = True
        Else
            radios(rbPremios, Nothing)
        End If
        preencherListaDocumentos()

        ' In add mode the new-settlement procedure proposes the next ID in the summary row; the
        ' descriptive fields start blank while the amounts still come from the row.
        If pModo = ModoEdicao.Adicionar Then
            cbIDPrestacao.Text = _dsPrestacao.Tables(5).Rows(0).Item("IDPrestacao").ToString
            ' The Object field is converted implicitly to Long; a DBNull ID here would throw.
            _lgIDPrestacao = _dsPrestacao.Tables(5).Rows(0).Item("IDPrestacao")
            dpDtCriacao.Value = Date.Now()
            cbColaborador.mLimpar(True)
            cbColaborador.mPreencheLista(True)
            txObservacoes.Text = ""
            txCampo1.Text = ""
            txCampo2.Text = ""
            txCampo3.Text = ""
            pUltimoUtilizador = ""
            pDtUltimaAlteracao = Date.Now()

            preencherCalculos(False)

        Else

            ' An existing settlement also restores its company and collaborator as initial combo
            ' values, so they show even before the lists are loaded.
            dpDtCriacao.Value = CType(_dsPrestacao.Tables(5).Rows(0).Item("dtCriacao"), Date)
            cbIDPrestacao.Text = _dsPrestacao.Tables(5).Rows(0).Item("IDPrestacao").ToString

            With cbCompanhia
                .pValorInicialCampo1 = _dsPrestacao.Tables(5).Rows(0).Item("IDCompanhia")
                .pValorInicialCampo2 = _dsPrestacao.Tables(5).Rows(0).Item("companhiaNome")
                .mPreencheLista(True)
            End With
            With cbColaborador
                .pValorInicialCampo1 = _dsPrestacao.Tables(5).Rows(0).Item("IDColaborador")
                .pValorInicialCampo2 = _dsPrestacao.Tables(5).Rows(0).Item("colaboradorNome")
                .mPreencheLista(True)
            End With

            txObservacoes.Text = _dsPrestacao.Tables(5).Rows(0).Item("observacoes").ToString
            txCampo1.Text = _dsPrestacao.Tables(5).Rows(0).Item("campo1").ToString
            txCampo2.Text = _dsPrestacao.Tables(5).Rows(0).Item("campo2").ToString
            txCampo3.Text = _dsPrestacao.Tables(5).Rows(0).Item("campo3").ToString
            pUltimoUtilizador = _dsPrestacao.Tables(5).Rows(0).Item("utilizador").ToString
            pDtUltimaAlteracao = CType(_dsPrestacao.Tables(5).Rows(0).Item("dtAlteracao"), Date)

            preencherCalculos(False)

            ' Also leaves pPrimeiraChamada False, so later calls are not treated as the form's
            ' first one.
            pModo = ModoEdicao.Actualizar


            pPrimeiraChamada = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to a blank add state; the summary row is gone after the Clear, so amounts
    ''' are reset rather than read.
    ''' </summary>
    Private Sub limparFormulario()

        pModo = ModoEdicao.Adicionar

        _stIDCompanhia = Nothing
        _lgIDPrestacao = 0
        _dsPrestacao.Clear()
        ' Going through -1 makes the move to index 0 count as a selection change even when index 0
        ' was already selected.
        cbIDPrestacao.SelectedIndex = -1
        cbIDPrestacao.SelectedIndex = 0

        cbCompanhia.mLimpar(True)
        cbCompanhia.mPreencheLista(True)
        dpDtCriacao.Value = Date.Now
        lvDocumentos.Items.Clear()
        lvRecibos.Items.Clear()

        rbPremios.Checked = True


        cbColaborador.mLimpar(True)
        cbColaborador.mPreencheLista(True)
        txObservacoes.Text = ""
        txCampo1.Text = ""
        txCampo2.Text = ""
        txCampo3.Text = ""
        pUltimoUtilizador = ""
        pDtUltimaAlteracao = Date.Now()

        ' Must pass True, since _dsPrestacao has no rows here and reading table 5 would fail.
        preencherCalculos(True)
        preencherListaDocumentos()

        pPrimeiraChamada = False

    End Sub

    ''' <summary>
    ''' Preenche os controlos do formulário com a informação actual
    ''' </summary>
    ''' <returns>True se correu bem</returns>
    Private Function preencherFormulario(ByVal blNovoAux As Boolean) As Boolean
        ' The result is always True, whichever branch runs.
        preencherFormulario = True
        If blNovoAux Then
            limparFormulario()
        Else
            preencherControlos()
        End If
    End Function

    ''' <summary>
    ''' Before any load it shows every grid column of the library on an empty list. Afterwards it
    ''' shows only the library columns that table 4 actually returns, in table order, then fills the
    ''' rows.
    ''' </summary>
    Private Sub preencherListaDocumentos()

        _dsApoioDocumentos.Biblioteca.Clear()
        CriarBiblioDocumentos()
        lvDocumentos.Clear()
        If _dsPrestacao.Tables.Count = 0 Then
            For Each lbWork As dsApoio.BibliotecaRow In _dsApoioDocumentos.Biblioteca.Rows
                If lbWork.grelha Then
                    lvDocumentos.Columns.Add(New seguros.Quaritix.ColunaListView(lbWork))
                End If
            Next
        Else
            Dim lbBiblio As dsApoio.BibliotecaRow
            For Each dcColuna As DataColumn In _dsPrestacao.Tables(4).Columns
                lbBiblio = Funcoes.encontrarColuna(dcColuna.ColumnName, _dsApoioDocumentos)
                If Not lbBiblio Is Nothing Then
                    If lbBiblio.grelha Then
                        lvDocumentos.Columns.Add(New seguros.Quaritix.ColunaListView(lbBiblio))
                    End If
                End If
            Next
            lvDocumentos.mPreencherLista(JanelasTipos.Nenhuma, _dsPrestacao.Tables(4))
        End If
    End Sub

    ''' <summary>
    ''' Carrega a prestação da base de dados e preenche o formulário
    ''' </summary>
    ''' <returns>True se os dados foram lidos</returns>
    Public Function mChamarFicha() As Boolean
        ' Comparing a Long with Nothing is the same as comparing with 0. With neither ID nor
        ' company, no query runs and the call reports True.
        If (_lgIDPrestacao = 0 Or _lgIDPrestacao = Nothing) And _stIDCompanhia Is Nothing Then
            preencherFormulario(True)
            Return True
        End If
        Dim blIDPrestacao As Boolean, _
        cnConsultar As BD.Consultar, _
        daPrestacao As SqlDataAdapter, _
        blPreenchido As Boolean, _
        scSelect As SqlCommand, _
        stSelect As String
        ' A company without an ID loads a new settlement in add mode; every other case, including
        ' an ID without a company, loads by ID in update mode.
        If Not _stIDCompanhia Is Nothing And (_lgIDPrestacao = 0 Or _lgIDPrestacao = Nothing) Then
            stSelect = _arSelect(0)
            blIDPrestacao = False
            pModo = ModoEdicao.Adicionar
        Else
            stSelect = _arSelect(1)
            blIDPrestacao = True
            pModo = ModoEdicao.Actualizar
        End If
        scSelect = New SqlCommand(stSelect, pLigacao.conexao)
        scSelect.CommandType = CommandType.StoredProcedure
        configuraParametroID(scSelect, blIDPrestacao)
        daPrestacao = New SqlDataAdapter(scSelect)
        ' If the connection does not open, nothing is read, the form is left as it was and False
        ' is returned.
        If pLigacao.abrir Then
            cnConsultar = New BD.Consultar
            ' Rows from the previous settlement are removed first so they do not mix with the new
            ' result.
            _dsPrestacao.Clear()
            blPreenchido = cnConsultar.fillDA(daPrestacao, _dsPrestacao, Nothing, False)
            ' The connection is closed before the form is filled, since filling works only on the
            ' DataSet.
            pLigacao.fechar()
            cnConsultar.mostraErro(True)
            If blPreenchido Then
                preencherFormulario(False)
            Else
                ' A failed fill blanks the form, which also resets the mode to add and clears the
                ' company and ID.
                preencherFormulario(True)
            End If
        End If
        Return blPreenchido
    End Function

    ''' <summary>
    ''' Verifica se tem todos os dados preenchidos
    ''' </summary>
    Private Function formValido() As Boolean
        Dim stMensagem As String = ""
        ' And, not AndAlso, evaluates every check even after one fails. A zero ID, meaning nothing
        ' was proposed or loaded, is never valid.
        formValido = (Not _lgIDPrestacao = 0) And _
                     cbCompanhia.mValido() And _
                     Funcoes.numeroValido(txImpSeloReter.Text, "Imposto de selo a reter", stMensagem, True) And _
                     Funcoes.numeroValido(txImpSeloDevolver.Text, "Imposto de selo a devolver", stMensagem, True)
        ' The company line is part of the message whatever check failed, followed by whatever the
        ' number checks wrote to stMensagem.
        Funcoes.mostrarErroValidacao(formValido, "- Tem de" & " preencher uma Companhia" & Chr(13) & Chr(10) & stMensagem)
    End Function

    ''' <summary>
    ''' Agent, company and directos are always added; the ID is added only on request, so the
    ''' new-settlement procedure is called without it.
    ''' </summary>
    Private Sub configuraParametroID(ByRef scSelectAux As SqlCommand, ByVal blIDPrestacaoAux As Boolean)
        scSelectAux.Parameters.Add(Funcoes.criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
        scSelectAux.Parameters.Add(Funcoes.criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
        scSelectAux.Parameters.Add(Funcoes.criarParametro("Pdirectos", SqlDbType.Bit, _blDirectos))
        If blIDPrestacaoAux Then
            scSelectAux.Parameters.Add(Funcoes.criarParametro("PIDPrestacao", SqlDbType.BigInt, _lgIDPrestacao))
        End If
    End Sub

    ''' <summary>Funçaõ que prepara o comando SQL para gravar os dados</summary>
    ''' <param name="scComando">Comando SQL</param>
    ''' <returns>Sempre verdadeiro</returns>
    Private Function prepararGravacao(ByRef scComando As SqlCommand) As Boolean
        ' The ID parameter is always added; for an insert gravar turns it into an output, and for
        ' an update it is part of the WHERE clause. The stamp-tax values are taken from the Tags,
        ' which somar keeps numeric while the text is valid.
        Dim scList As SqlParameterCollection
        If pModo = ModoEdicao.Adicionar Then
            scComando.CommandText = _stInsert
            scComando.CommandType = CommandType.StoredProcedure
        Else
            scComando.CommandText = _stUpdate
        End If
        'Paramêtros para ambas instruções
        configuraParametroID(scComando, True)
        scList = scComando.Parameters
        scList.Add(Funcoes.criarParametro("PdtCriacao", SqlDbType.DateTime, Funcoes.dataSemHoras(dpDtCriacao.Value)))
        scList.Add(Funcoes.criarParametro("PimpostoSeloReter", SqlDbType.Float, txImpSeloReter.Tag))
        scList.Add(Funcoes.criarParametro("PimpostoSeloDevolver", SqlDbType.Float, txImpSeloDevolver.Tag))
        scList.Add(Funcoes.criarParametro("Pcampo1", SqlDbType.NVarChar, txCampo1.Text.Trim))
        scList.Add(Funcoes.criarParametro("Pcampo2", SqlDbType.NVarChar, txCampo2.Text.Trim))
        scList.Add(Funcoes.criarParametro("Pcampo3", SqlDbType.NVarChar, txCampo3.Text.Trim))
        scList.Add(Funcoes.criarParametro("Pobservacoes", SqlDbType.NText, txObservacoes.Text.Trim))
        scList.Add(Funcoes.criarParametro("PIDColaborador", SqlDbType.NVarChar, cbColaborador.mValor1Seleccionado))
        'Campos auxiliares
        scList.Add(Funcoes.criarParametro("Putilizador", SqlDbType.NVarChar, Funcoes._pmPermissoes.pColaboradorNome20))
        scList.Add(Funcoes.criarParametro("PdtAlteracao", SqlDbType.DateTime, Date.Now))
        scList = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Returns False when validation fails, the licence refuses the save or the connection does not
    ''' open. Otherwise it returns the result of executing the command, logs the action with the
    ''' full key and warns when the stored ID differs from the one on the form.
    ''' </summary>
    Private Function gravar() As Boolean
        Dim cnConsultar As BD.Consultar,
            blInserido As Boolean

        Dim stIDAgenteAux As String = _stIDAgente
        Dim stIDCompanhiaAux As String = _stIDCompanhia
        Dim lgIDPrestacaoAux As Long = _lgIDPrestacao
        If formValido Then
            If Not Funcoes._lcLicenca.mPodeGravar("prestacao", pModo) Then
                Return False
            End If
            Dim accContaGrava As SqlCommand
            accContaGrava = New SqlCommand("", pLigacao.conexao)
            prepararGravacao(accContaGrava)

            If pModo() = ModoEdicao.Adicionar Then
                ' Marked as output so the ID the procedure actually assigns can be read back after
                ' execution.
                accContaGrava.Parameters("@PIDPrestacao").Direction = ParameterDirection.Output
            End If
            If pLigacao.abrir Then
                cnConsultar = New BD.Consultar
                cnConsultar.pMostraRegistosAfectos = True
                blInserido = cnConsultar.executarReader(accContaGrava)
                If blInserido Then
                    If pModo() = ModoEdicao.Adicionar Then
                        _lgIDPrestacao = accContaGrava.Parameters("@PIDPrestacao").Value
                    End If
                    ' Built after the ID has been read back, so the logged key is the stored one.
                    Dim IDsPrestacoesGuarda As New ArmazemIDs.IDsPrestacoes(_stIDAgente, _stIDCompanhia, _lgIDPrestacao, _blDirectos)
                    Funcoes.registarAccoes(pLigacao, pModo, pJanela, IDsPrestacoesGuarda.pIDs)
                End If
                pLigacao.fechar()
                cnConsultar.mostraErro(True)
                ' Compared with the value captured before saving, e.g. a form showing 15 whose
                ' insert returned 16 gets "O identificador ficou 16 em vez de 15". An update keeps
                ' the ID, so it never warns.
                If Not lgIDPrestacaoAux = _lgIDPrestacao Then
                    MessageBox.Show("O identificador ficou " & _lgIDPrestacao & " em vez de " & lgIDPrestacaoAux, AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        End If
        Return blInserido
    End Function

#End Region

#Region "Novas propriedades"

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

    Public Property pIDPrestacao() As Long
        Get
            pIDPrestacao = _lgIDPrestacao
        End Get
        Set(ByVal Value As Long)
            _lgIDPrestacao = Value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the combo in step with the field; changing the index here does not reload the record.
    ''' </summary>
    Public Property pDirectos() As Boolean
        Get
            pDirectos = _blDirectos
        End Get
        Set(ByVal Value As Boolean)
            _blDirectos = Value
            If _blDirectos Then
                cbDirectos.SelectedIndex = 1
            Else
                cbDirectos.SelectedIndex = 0
            End If
        End Set
    End Property

#End Region


#Region "Criar Biblioteca"

    ''' <summary>
    ''' Default row for the receipt library: a visible, unsummed text column 150 wide. Callers
    ''' override only what differs.
    ''' </summary>
    Private Sub novaLinhaBibliotecaRecibos()
        _linhaBiblioteca = _dsApoioRecibos.Biblioteca.NewBibliotecaRow()
        With _linhaBiblioteca
            .campoSQL = ""
            .campoSQLCompleto = ""
            .sinonimo = ""
            .nome = ""
            .formato = ""
            .tipo = SqlDbType.NVarChar
            .alinhamento = 0
            .inicio = False
            .soma = False
            .tamanho = 150
            .fromSQL = ""
            .fromSQL1 = ""
            .grelha = True
            .obrigatorio = False
            .aceitaSempreTexto = False
            .valorInicio = ""
        End With
    End Sub

    ''' <summary>
    ''' Same defaults as the receipt template, but the row belongs to the document library's table
    ''' and must be added there.
    ''' </summary>
    Private Sub novaLinhaBibliotecaDocumentos()
        _linhaBiblioteca = _dsApoioDocumentos.Biblioteca.NewBibliotecaRow()
        With _linhaBiblioteca
            .campoSQL = ""
            .campoSQLCompleto = ""
            .sinonimo = ""
            .nome = ""
            .formato = ""
            .tipo = SqlDbType.NVarChar
            .alinhamento = 0
            .inicio = False
            .soma = False
            .tamanho = 150
            .fromSQL = ""
            .fromSQL1 = ""
            .grelha = True
            .obrigatorio = False
            .aceitaSempreTexto = False
            .valorInicio = ""
        End With
    End Sub

    ''' <summary>
    ''' Builds the receipt grid columns for one list type. stNome forms the ID and type column
    ''' names, e.g. Estornos gives IDEstorno, recibos.IDEstorno and EstornoTipoNome. Caixa leaves
    ''' out Ramo, Apólice and Tomador and adds description, debit and credit. Premiums and refunds
    ''' get summed total and commission columns, and claims get only the total.
    ''' </summary>
    Private Sub CriarBiblioRecibos(ByVal jtJAnelaTipoAux As JanelasTipos)
        Dim stNome As String, _
        stcampoSQL As String, _
        stTabela As String

        Select Case jtJAnelaTipoAux
            Case JanelasTipos.Premios
                stTabela = "recibos"
                stNome = "Recibo"
                stcampoSQL = "Prémio"
            Case JanelasTipos.Estornos
                stTabela = "recibos"
                stNome = "Estorno"
                stcampoSQL = "Estorno"
            Case JanelasTipos.Sinistros
                stTabela = "sinistros"
                stNome = "Sinistro"
                stcampoSQL = "Sinistro"
            Case JanelasTipos.Caixa
                stTabela = "caixa"
                stNome = "Caixa"
                stcampoSQL = "Caixa"
        End Select

        novaLinhaBibliotecaRecibos()
        With _linhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = stTabela & ".IDAgente"
            .nome = "Agente"
            .tamanho = 60
        End With
        _dsApoioRecibos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBibliotecaRecibos()
        With _linhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = stTabela & ".IDCompanhia"
            .nome = "Companhia"
            .tamanho = 60
        End With
        _dsApoioRecibos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBibliotecaRecibos()
        With _linhaBiblioteca
            .campoSQL = "ID" & stNome
            .campoSQLCompleto = stTabela & ".ID" & stNome
            ' Only the cash ID is right-aligned.
            If jtJAnelaTipoAux = JanelasTipos.Caixa Then
                .alinhamento = 1
            End If
            .nome = stcampoSQL
            .tamanho = 60
        End With
        _dsApoioRecibos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        If jtJAnelaTipoAux <> JanelasTipos.Caixa Then
            novaLinhaBibliotecaRecibos()
            With _linhaBiblioteca
                .campoSQL = "IDRamo"
                .campoSQLCompleto = stTabela & ".IDRamo"
                .nome = "Ramo"
                .tamanho = 60
            End With
            _dsApoioRecibos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

            novaLinhaBibliotecaRecibos()
            With _linhaBiblioteca
                .campoSQL = "IDApolice"
                .campoSQLCompleto = stTabela & ".IDApolice"
                .nome = "Apólice"
                .tamanho = 60
            End With
            _dsApoioRecibos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

            novaLinhaBibliotecaRecibos()
            With _linhaBiblioteca
                .campoSQL = "entidadeNome"
                .campoSQLCompleto = stTabela & ".entidadeNome"
                .nome = "Tomador"
                .tamanho = 70
            End With
            _dsApoioRecibos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
        End If

        novaLinhaBibliotecaRecibos()
        With _linhaBiblioteca
            .campoSQL = "dtCriacao"
            .campoSQLCompleto = stTabela & ".dtCriacao"
            .nome = "Dt.Criação"
            .tipo = SqlDbType.DateTime
            .alinhamento = 0
            .tamanho = 70
        End With
        _dsApoioRecibos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBibliotecaRecibos()
        With _linhaBiblioteca
            .campoSQL = stNome & "TipoNome"
            .campoSQLCompleto = stTabela & "." & stNome & "TipoNome"
            ' Lower-cases the label, e.g. "Prémio" gives "Tipo de prémio".
            .nome = "Tipo de " & stcampoSQL.ToLower
            .tamanho = 70
        End With
        _dsApoioRecibos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
        If jtJAnelaTipoAux = JanelasTipos.Premios Or jtJAnelaTipoAux = JanelasTipos.Estornos Then
            novaLinhaBibliotecaRecibos()
            With _linhaBiblioteca
                .campoSQL = "premioTotal"
                .campoSQLCompleto = stTabela & ".premioTotal"
                .nome = "Prémio Total"
                .formato = "N"
                .tipo = SqlDbType.Float
                .alinhamento = 1
                .tamanho = 90
                .soma = True
            End With
            _dsApoioRecibos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

            novaLinhaBibliotecaRecibos()
            With _linhaBiblioteca
                .campoSQL = "comissao"
                .campoSQLCompleto = stTabela & ".comissao"
                .nome = "Total Comissão"
                .formato = "N"
                .tipo = SqlDbType.Float
                .alinhamento = 1
                .tamanho = 90
                .soma = True
            End With
            _dsApoioRecibos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
        End If
        If jtJAnelaTipoAux = JanelasTipos.Sinistros Then
            novaLinhaBibliotecaRecibos()
            With _linhaBiblioteca
                .campoSQL = "premioTotal"
                .campoSQLCompleto = stTabela & ".premioTotal"
                .nome = "Prémio Total"
                .formato = "N"
                .tipo = SqlDbType.Float
                .alinhamento = 1
                .soma = True
                .tamanho = 90
            End With
            _dsApoioRecibos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
        End If
        If jtJAnelaTipoAux = JanelasTipos.Caixa Then
            novaLinhaBibliotecaRecibos()
            With _linhaBiblioteca
                .campoSQL = "descricao"
                .campoSQLCompleto = stTabela & ".descricao"
                .nome = "Descrição"
                .tipo = SqlDbType.NVarChar
                .alinhamento = 0
                .tamanho = 70
            End With
            _dsApoioRecibos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

            novaLinhaBibliotecaRecibos()
            With _linhaBiblioteca
                .campoSQL = "debito"
                .campoSQLCompleto = stTabela & ".debito"
                .nome = "Débito"
                .formato = "N"
                .tipo = SqlDbType.Float
                .alinhamento = 1
                .tamanho = 90
                .soma = True
            End With
            _dsApoioRecibos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

            novaLinhaBibliotecaRecibos()
            With _linhaBiblioteca
                .campoSQL = "credito"
                .campoSQLCompleto = stTabela & ".credito"
                .nome = "Crédito"
                .formato = "N"
                .tipo = SqlDbType.Float
                .alinhamento = 1
                .tamanho = 90
                .soma = True
            End With
            _dsApoioRecibos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
        End If
    End Sub

    ''' <summary>
    ''' Fixed four columns for table 4; only the value column is summed.
    ''' </summary>
    Private Sub CriarBiblioDocumentos()
        novaLinhaBibliotecaDocumentos()
        With _linhaBiblioteca
            .campoSQL = "numeroDoc"
            .campoSQLCompleto = "numeroDoc"
            .nome = "Número"
            .tamanho = 80
        End With
        _dsApoioDocumentos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBibliotecaDocumentos()
        With _linhaBiblioteca
            .campoSQL = "dtDoc"
            .campoSQLCompleto = "dtDoc"
            .nome = "Data"
            .tipo = SqlDbType.DateTime
            .tamanho = 100
        End With
        _dsApoioDocumentos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBibliotecaDocumentos()
        With _linhaBiblioteca
            .campoSQL = "descricao"
            .campoSQLCompleto = "descricao"
            .nome = "Descrição"
            .tamanho = 200
        End With
        _dsApoioDocumentos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBibliotecaDocumentos()
        With _linhaBiblioteca
            .campoSQL = "valor"
            .campoSQLCompleto = "valor"
            .nome = "Valor"
            .formato = "N"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .tamanho = 150
            .soma = True
        End With
        _dsApoioDocumentos.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
    End Sub

#End Region

#Region "Eventos dos Controlos"

    Private Sub Fechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Discards the current record and blanks the form in add mode.
    ''' </summary>
    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        preencherFormulario(True)
    End Sub

    ''' <summary>
    ''' Reloads the record for the current key, dropping unsaved edits.
    ''' </summary>
    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        mChamarFicha()
    End Sub

    ''' <summary>
    ''' Creation asks first, with No as the default. After an insert the record is reloaded, and
    ''' since the ID is now set it comes back in update mode. After an update the form is blanked.
    ''' </summary>
    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        If pModo = ModoEdicao.Adicionar Then
            'Coloquei estas duas linhas porque não consegui resolver o problema anterior em que aparecia uma messagebox
            'a dizer que registo tinha sido alterado. Resolvi com esta Messagebox.
            If MessageBox.Show("Criar a prestação de contas? Os recibos serão arquivados.", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        End If
        If gravar() Then
            If pModo = ModoEdicao.Adicionar Then
                Me.mChamarFicha()
                MessageBox.Show("Pode imprimir a prestação com o botão ""Imprimir"" e criar o recibo de comissões, utilize o botão ""Recibo""", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Me.btNovo_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when leaving the ID, company or directos field, and only once a company is selected.
    ''' The ID text stays a string and is converted implicitly when compared and stored; text that
    ''' numeroValido rejects becomes Nothing. The record reloads only if one of the three key parts
    ''' changed, e.g. switching directos with the same company and ID.
    ''' </summary>
    Private Sub txIDs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIDPrestacao.Leave, cbCompanhia.Leave, cbDirectos.Leave
        Dim lgIDPrestacaoNova As String = cbIDPrestacao.Text.Trim
        If Not Funcoes.numeroValido(lgIDPrestacaoNova, "", "", False) Then lgIDPrestacaoNova = Nothing
        Dim stIDCompanhiaAux As String = cbCompanhia.mValor1SeleccionadoStr(True)
        If stIDCompanhiaAux = Nothing Then Exit Sub
        Dim boDirectos As Boolean = IIf(cbDirectos.SelectedIndex = 1, True, False)
        If Not _lgIDPrestacao = lgIDPrestacaoNova _
        Or Not _stIDCompanhia = stIDCompanhiaAux _
        Or Not _blDirectos = boDirectos Then
            _lgIDPrestacao = lgIDPrestacaoNova
            _stIDCompanhia = stIDCompanhiaAux
            _blDirectos = boDirectos
            mChamarFicha()
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Funcoes.mostrarUltimaAccao(Me.pUltimoUtilizador, pDtUltimaAlteracao)
    End Sub

    ''' <summary>
    ''' The Tag is cleared first, so invalid text leaves it Nothing and the next mostrarTotais shows
    ''' zeros. Empty text is replaced by "0", which raises this handler again; that inner call sets
    ''' the Tag to 0 and updates the totals.
    ''' </summary>
    Private Sub somar(ByVal sender As Object, ByVal e As System.EventArgs) Handles txImpSeloReter.TextChanged, txImpSeloDevolver.TextChanged
        Dim txControloAux As TextBox = CType(sender, TextBox)
        txControloAux.Tag = Nothing
        If txControloAux.Text.Trim = "" Then txControloAux.Text = "0"
        If Not Funcoes.numeroValido(txControloAux.Text, "", "", True) Then Exit Sub
        txControloAux.Tag = CDbl(txControloAux.Text)
        mostrarTotais()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both the button being cleared and the one being set, so only the
    ''' newly checked button is handled. Indice is the DataSet table for that list type.
    ''' </summary>
    Private Sub radios(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbPremios.CheckedChanged, rbEstornos.CheckedChanged, rbSinistros.CheckedChanged, rbCaixa.CheckedChanged
        Dim rbRadioButtonAux As RadioButton = CType(sender, RadioButton)
        If Not rbRadioButtonAux.Checked Then Exit Sub
        Dim jtJanelaAux As JanelasTipos, _
        Indice As Integer
        If rbRadioButtonAux Is rbPremios Then
            jtJanelaAux = JanelasTipos.Premios
            Indice = 0
        ElseIf rbRadioButtonAux Is rbEstornos Then
            jtJanelaAux = JanelasTipos.Estornos
            Indice = 1
        ElseIf rbRadioButtonAux Is rbSinistros Then
            jtJanelaAux = JanelasTipos.Sinistros
            Indice = 2
        ElseIf rbRadioButtonAux Is rbCaixa Then
            jtJanelaAux = JanelasTipos.Caixa
            Indice = 3
        End If
        _dsApoioRecibos.Biblioteca.Clear()
        CriarBiblioRecibos(jtJanelaAux)
        lvRecibos.Clear()
        Dim lbBiblio As dsApoio.BibliotecaRow

        ' Before any load all grid columns are shown; afterwards only those present in the chosen
        ' table, in its column order.
        If _dsPrestacao.Tables.Count = 0 Then
            For Each lbWork As dsApoio.BibliotecaRow In _dsApoioRecibos.Biblioteca.Rows
                If lbWork.grelha Then
                    lvRecibos.Columns.Add(New seguros.Quaritix.ColunaListView(lbWork))
                End If
            Next
        Else
            For Each dcColuna As DataColumn In _dsPrestacao.Tables(Indice).Columns
                lbBiblio = Funcoes.encontrarColuna(dcColuna.ColumnName, _dsApoioRecibos)
                If Not lbBiblio Is Nothing Then
                    If lbBiblio.grelha Then
                        lvRecibos.Columns.Add(New seguros.Quaritix.ColunaListView(lbBiblio))
                    End If
                End If
            Next
            lvRecibos.mPreencherLista(jtJanelaAux, _dsPrestacao.Tables(Indice))
        End If
    End Sub

    ''' <summary>
    ''' Opens the settlement report filtered by the current four-part key.
    ''' </summary>
    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click
        Dim IDsPrestacoesGuarda As New ArmazemIDs.IDsPrestacoes(_stIDAgente, _stIDCompanhia, _lgIDPrestacao, _blDirectos)
        Apoio.relatorios.sAbrirLista(pLigacao, JanelasTipos.Prestacoes, pModo, IDsPrestacoesGuarda.pWhereCrystal, Nothing, Nothing, IDsPrestacoesGuarda.pCamposNoWhere)
    End Sub

    ''' <summary>
    ''' The selected line's ID set is cast to the type matching the checked button, which matches
    ''' because radios rebuilds the list whenever the button changes. A new window is requested only
    ''' from miPropriedadesNJanela.
    ''' </summary>
    Private Sub miPropriedades_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miPropriedades.Click, miPropriedadesNJanela.Click, lvRecibos.DoubleClick
        If lvRecibos.SelectedItems.Count = 0 Then Exit Sub
        Dim blNJanela As Boolean = sender Is miPropriedadesNJanela
        If rbPremios.Checked Then
            ArmazemIDs.IDsPremios.mFicha(CType(CType(lvRecibos.SelectedItems(0), seguros.Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios), Funcoes._fmPrincipal, blNJanela)
        ElseIf rbEstornos.Checked Then
            ArmazemIDs.IDsEstornos.mFicha(CType(CType(lvRecibos.SelectedItems(0), seguros.Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos), Funcoes._fmPrincipal, blNJanela)
        ElseIf rbSinistros.Checked Then
            ArmazemIDs.IDsSinistros.mFicha(CType(CType(lvRecibos.SelectedItems(0), seguros.Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros), Funcoes._fmPrincipal, blNJanela)
        ElseIf rbCaixa.Checked Then
            ArmazemIDs.IDsCaixa.mFicha(CType(CType(lvRecibos.SelectedItems(0), seguros.Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCaixa), Funcoes._fmPrincipal, blNJanela)
        End If
    End Sub

    ''' <summary>
    ''' Opens the company receipt form for this agent and the selected company, then fills it when
    ''' it was created. The net amount is Med premiums minus Com refunds, e.g. 500 - 30 = 470, and
    ''' the stamp tax is withheld minus returned, e.g. 12 - 2 = 10.
    ''' </summary>
    Private Sub btRecibo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRecibo.Click
        If WindowState = FormWindowState.Maximized Then WindowState = FormWindowState.Normal
        Dim rcIDsRecibosCompanhiaAux As New ArmazemIDs.IDsRecibosCompanhia(_stIDAgente, Nothing)
        ArmazemIDs.IDsRecibosCompanhia.mFicha(rcIDsRecibosCompanhiaAux, Funcoes._fmPrincipal, False, cbCompanhia.mValor1SeleccionadoStr(True), cbCompanhia.mValor2SeleccionadoStr(True))
        If Not rcIDsRecibosCompanhiaAux.pFicha Is Nothing Then
            With rcIDsRecibosCompanhiaAux.pFicha
                .txIliquido.Text = CDbl(CDbl(lbPremiosMed.Tag) - CDbl(lbEstornosCom.Tag))
                .txImpostoSelo.Text = CDbl(CDbl(txImpSeloReter.Tag) - CDbl(txImpSeloDevolver.Tag))
                .txProveniente.Focus()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Opens the help topic for settlements.
    ''' </summary>
    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        Funcoes.abrirAjuda(Me, "prestacaoContas")
    End Sub

#End Region


End Class
End Namespace
