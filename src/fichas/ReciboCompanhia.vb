' Windows form for one insurance-company receipt of an agent: it proposes the next receipt number,
' records a new receipt once, and afterwards only lets it be annulled. mChamarFicha picks a query
' from _lgIDRecibo, where zero means the MAX+1 lookup and any other value means the full record.
' preencherFormulario fills the controls and sets pModo, and gravar sends either the insert
' procedure or the annulling UPDATE that prepararGravacao builds. pIDAgente must be set and
' configuracoes called before the first load, since every query binds _stIDAgente and the combos
' need the connection. _lgIDRecibo, pModo and pPrimeiraChamada are the shared state that the
' button and leave handlers change before reloading.
Imports seguros.ArmazemIDs
Imports seguros.Quaritix
Imports System.Data.SqlClient

Namespace fichas
Public Class ReciboCompanhia

  Private Const _stInsert As String = "recibosCompanhiasInsert"
  ''' <summary>
  ''' Annulling is the only change made to a saved receipt; the nulo = 0 condition leaves an already
  ''' annulled receipt untouched, and only the two ID parameters are bound.
  ''' </summary>
  Private Const _stUpdate As String = "UPDATE recibosCompanhias" & _
                                      " SET nulo = 1" & _
                                      " WHERE (IDAgente = @PIDAgente)" & _
                                      " AND (IDRecibo = @PIDRecibo)" & _
                                      " AND (nulo = 0)"
  Sub New()
    MyBase.New()

    InitializeComponent()
  End Sub


#Region "Proprieades"
  Private _stIDAgente As String
  Property pIDAgente() As String
    Get
      Return _stIDAgente
    End Get
    Set(ByVal Value As String)
      _stIDAgente = Value
    End Set
  End Property


  Private _lgIDRecibo As Long
  Public Property pIDRecibo() As Long
    Get
      Return _lgIDRecibo
    End Get
    Set(ByVal Value As Long)
      _lgIDRecibo = Value
    End Set
  End Property

  ''' <summary>
  ''' Company remembered between new receipts; preencherFormulario copies it from the combo and
  ''' restores it as the combo's initial value after the form is cleared.
  ''' </summary>
  Private _stIDCompanhia As String = ""
  Public Property pIDCompanhia() As String
    Get
      Return _stIDCompanhia
    End Get
    Set(ByVal Value As String)
      _stIDCompanhia = Value
    End Set
  End Property

  Private _stNomeCompanhia As String = ""
  Public Property pNomeCompanhia() As String
    Get
      Return _stNomeCompanhia
    End Get
    Set(ByVal Value As String)
      _stNomeCompanhia = Value
    End Set
  End Property


  ''' <summary>
  ''' Index 0 proposes the next number for the agent: MAX over no rows gives NULL, which
  ''' preencherFormulario turns into 1, and with 41 as the highest it proposes 42. Index 1 loads the
  ''' full receipt; the LEFT join keeps receipts without a collaborator, while the INNER join needs
  ''' a company belonging to the same agent.
  ''' </summary>
  Private _arSelect() As String = { _
                    "SELECT MAX(IDRecibo) + 1 AS IDRecibo" & _
                    " FROM recibosCompanhias" & _
                    " WHERE (IDAgente = @PIDAgente)", _
                    "SELECT *, companhias.nomeAbreviado AS companhiaNome, " & _
                              "colaboradores.nome AS colaboradorNome" & _
                    " FROM recibosCompanhias" & _
                         " INNER JOIN companhias" & _
                              " ON recibosCompanhias.IDCompanhia = companhias.IDCompanhia" & _
                              " AND  recibosCompanhias.IDAgente = companhias.IDAgente" & _
                         " LEFT OUTER JOIN colaboradores" & _
                              " ON recibosCompanhias.IDColaborador = colaboradores.IDColaborador" & _
                    " WHERE (recibosCompanhias.IDAgente = @PIDAgente)" & _
                         " AND (recibosCompanhias.IDRecibo = @PIDRecibo)"}

#End Region


  Public Sub configuracoes(ByVal stIDAgenteAux As String)
    Dim scSelectAux As QuaritixComboBox
    Dim srCampo1Aux, srCampo2Aux As QuaritixComboBox._srCamposEstructura

    '************************************ Preenchimento da Companhia **************************************
    With Me.cbCompanhia
      .pLigacao = pLigacao
      .pTamanhoCampo = 5
      .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
      ' Single quotes are doubled so the agent ID stays inside the SQL string literal.
      .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
      .pValorInicialCampo1 = Nothing
      .pValorInicialCampo2 = Nothing

      srCampo1Aux.blTipoInteiro = False
      srCampo1Aux.stCampoSQL = "IDCompanhia"
      .pCampo1 = srCampo1Aux

      srCampo2Aux.blTipoInteiro = False
      srCampo2Aux.stCampoSQL = "nomeAbreviado"
      .pCampo2 = srCampo2Aux


      .mPreencheLista(True)
    End With

    '*********************************Preenchimento do Colaborador ************************
    scSelectAux = Me.cbColaborador
    With scSelectAux
      ' The collaborator combo gets its own connection object built from the same connection
      ' string, not the shared pLigacao.
      .pLigacao = New BD.Ligacao
      .pLigacao.ligacaoString = pLigacao.ligacaoString
      ' A collaborator is optional, and the user sees only its name.
      .pPodeSerNulo = True
      .pTamanhoCampo = 5
      .pSelectSQL = "SELECT IDColaborador, nome FROM colaboradores"
      .pValorInicialCampo1 = Nothing
      .pValorInicialCampo2 = Nothing

      srCampo1Aux.blTipoInteiro = False
      srCampo1Aux.stCampoSQL = "IDColaborador"
      .pCampo1 = srCampo1Aux

      srCampo2Aux.blTipoInteiro = False
      srCampo2Aux.stCampoSQL = "nome"
      .pCampo2 = srCampo2Aux

      .pMostraSoCampo2 = True

      .mPreencheLista(True)
    End With
  End Sub

#Region "Preenchimento do Formulário"
  ''' <summary>
  ''' Recomputes IRS and the net amount whenever either amount box changes. Example: ilíquido 1000
  ''' with rate 20 in lbIRS.Tag gives IRS 200; with imposto de selo 50 the net is 750, and txExtenso
  ''' gets 750 in words.
  ''' </summary>
  Private Sub refrescarValores()
    Dim dbILiquido As Double
    Dim dbImpostoSelo As Double
    Dim dbIRS As Double

    ' Empty boxes become 0, which re-enters this method through TextChanged before the calculation
    ' below runs.
    If txIliquido.Text = String.Empty Then
      txIliquido.Text = 0
    End If
    If txImpostoSelo.Text = String.Empty Then
      txImpostoSelo.Text = 0
    End If

    ' Invalid text leaves the previous totals unchanged.
    If Not Funcoes.numeroValido(txIliquido.Text) Or _
              Not Funcoes.numeroValido(txImpostoSelo.Text) Then
      Exit Sub
    End If

    dbILiquido = CDbl(txIliquido.Text)
    dbIRS = dbILiquido * CDbl(lbIRS.Tag) / 100
    dbImpostoSelo = CDbl(txImpostoSelo.Text)

    lbIRSValor.Text = dbIRS
    lbLiquido.Text = dbILiquido - dbIRS - dbImpostoSelo
    txExtenso.Text = recursos.Extenso.Extenso(CDbl(lbLiquido.Text))
  End Sub

  ''' <summary>
  ''' Resets to a new receipt: mode Adicionar, ID 0, the default IRS rate from _dbIRS, and the last
  ''' Proveniente saved in the local registry.
  ''' </summary>
  Private Sub limparFormulario()
    Dim rlRegistros As recursos.RegistryLocal

    pModo = ModoEdicao.Adicionar
    _lgIDRecibo = 0

    ' Going through -1 makes selecting index 0 a change even when it was already selected.
    cbIDRecibo.SelectedIndex = -1
    cbIDRecibo.SelectedIndex = 0

    cbCompanhia.mLimpar()
    cbCompanhia.mPreencheLista(True)
    preencherControlos(Me.Controls)
    lbIRS.Text = "IRS " & _dbIRS & "%"
    lbIRS.Tag = _dbIRS
    lbIRSValor.Text = "0"
    lbLiquido.Text = "0"
    lbNulo.Visible = False
    lbAvisoNulo.Visible = False


    refrescarValores()

    rlRegistros = New recursos.RegistryLocal
    If rlRegistros.mAbrirChave(False) Then
      txProveniente.Text = rlRegistros.mLerValor("Proveniente")
    End If
    rlRegistros.mFecharChave()


    Call actualizaUltimaAccao(Nothing, pUltimoUtilizador, pDtUltimaAlteracao)
    pPrimeiraChamada = False
  End Sub

  ''' <summary>
  ''' A null reader only clears the form. In Adicionar mode the reader holds the MAX+1 row; in other
  ''' modes a missing row clears the form and returns False, which mChamarFicha reports as not
  ''' found.
  ''' </summary>
  Private Function preencherFormulario(ByVal drAux As SqlDataReader) As Boolean
    Dim blRes As Boolean = True
    Dim blPodeLer As Boolean

    If drAux Is Nothing Then
      limparFormulario()
      Return blRes
    End If
    blPodeLer = drAux.Read
    If pModo = ModoEdicao.Adicionar Then
      ' On a first call with a company already set through pIDCompanhia and pNomeCompanhia, those
      ' preset values are kept; otherwise the combo's current company is captured before
      ' limparFormulario clears it.
      If Not pPrimeiraChamada Or _stNomeCompanhia = String.Empty Then
        _stIDCompanhia = cbCompanhia.mValor1SeleccionadoStr
        _stNomeCompanhia = cbCompanhia.mValor2SeleccionadoStr
      End If

      limparFormulario()

      If IsDBNull(drAux.Item("IDRecibo")) Then
        _lgIDRecibo = 1
      Else
        _lgIDRecibo = drAux.Item("IDRecibo")
      End If

      cbIDRecibo.Text = _lgIDRecibo

      With Me.cbCompanhia
        .pValorInicialCampo1 = _stIDCompanhia
        .pValorInicialCampo2 = _stNomeCompanhia
        .mPreencheLista(True)
      End With
    Else
      If Not blPodeLer Then
        limparFormulario()
        Return False
      End If
      preencherControlos(Controls, drAux)

      cbIDRecibo.Text = drAux.Item("IDRecibo").ToString()

      actualizaUltimaAccao(drAux, pUltimoUtilizador, pDtUltimaAlteracao)


      ' lbNulo shows for annulled receipts, and its VisibleChanged handler then disables
      ' Confirmar; lbAvisoNulo shows only for receipts that can still be annulled.
      lbNulo.Visible = drAux.GetBoolean(drAux.GetOrdinal("nulo"))
      lbAvisoNulo.Visible = False
      If Not drAux.GetBoolean(drAux.GetOrdinal("nulo")) Then
        lbAvisoNulo.Visible = True
      End If

      ' The receipt's stored IRS rate replaces the default, so refrescarValores uses the rate it
      ' was saved with.
      lbIRS.Text = "IRS " & drAux.GetDouble(drAux.GetOrdinal("irs")) & "%"
      lbIRS.Tag = drAux.Item("irs")

      refrescarValores()

      pModo = ModoEdicao.Actualizar
      pPrimeiraChamada = False
    End If

    Return blRes
  End Function

  ''' <summary>
  ''' Returns True once the query ran, even when no record was found; returns False when the
  ''' connection could not open or the query failed.
  ''' </summary>
  Public Function mChamarFicha() As Boolean
    Dim scSelectAux As SqlCommand
    Dim drDados As SqlDataReader
    Dim ctConsulta As BD.Consultar
    Dim blDadosOK As Boolean
    Dim blPodeLer As Boolean

    scSelectAux = New SqlCommand("", pLigacao.conexao)
    ' ID 0 means a new receipt, so only the agent parameter is bound.
    If _lgIDRecibo = 0 Or _lgIDRecibo = 0 Then
      scSelectAux.CommandText = _arSelect(0)
      blDadosOK = False
      pModo = ModoEdicao.Adicionar
    Else
      scSelectAux.CommandText = _arSelect(1)
      blDadosOK = True
      pModo = ModoEdicao.Actualizar
    End If
    configuraParametroID(scSelectAux, blDadosOK)


    If pLigacao.abrir Then
      ctConsulta = New BD.Consultar
      If Not ctConsulta.executarReader(drDados, scSelectAux) Then
        pLigacao.fechar()
        ctConsulta.mostraErro()
      Else
        ' The reader is used only inside preencherFormulario, so the connection is closed right
        ' after.
        blPodeLer = preencherFormulario(drDados)
        pLigacao.fechar()
        ctConsulta.mostraErro()

        If Not blPodeLer Then
          apoio.Erro.mMostrar("Não encontrado", _
                                              "Registo não encontrado", _
                                              "Pode criar novo", _
                                              apoio.Erro.IconCaixa.Informacao)
        End If
        Return True
      End If
    End If

  End Function

  Public Sub mRefrescaCbIDRecibo()
    If _lgIDRecibo <> 0 And _lgIDRecibo <> 0 Then
      Me.cbIDRecibo.Text = Me._lgIDRecibo
    End If

  End Sub

#End Region

  Private Function formValido() As Boolean
    Dim blres As Boolean
    Dim stRes As String = ""

    ' The ID must be non-zero; stRes collects the messages from numeroValido for both amounts.
    blres = _lgIDRecibo <> 0 And _
            Me.cbCompanhia.mValido() And _
            numeroValido(Me.txIliquido.Text, "Comissões ilíquidas", stRes) And _
            numeroValido(Me.txImpostoSelo.Text, "Imposto de selo", stRes)

    Call mostrarErroValidacao(blres, "- Tem de preencher uma Companhia" & vbNewLine & stRes)

    formValido = blres
  End Function

#Region "Gravação"
  Private Sub configuraParametroID(ByRef scSelectAux As SqlCommand, _
                                   ByVal blIDPrestacaoAux As Boolean)
    ' PIDAgente is always bound; PIDRecibo only when requested, because the MAX+1 query has no
    ' such parameter.
    scSelectAux.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
    If blIDPrestacaoAux Then
      scSelectAux.Parameters.Add(criarParametro("PIDRecibo", SqlDbType.BigInt, _lgIDRecibo))
    End If
  End Sub


  ''' <summary>
  ''' For an update only the two IDs are bound, so every other field on screen is ignored and the
  ''' receipt is only annulled.
  ''' </summary>
  Private Function prepararGravacao(ByRef scComando As SqlCommand) As Boolean

    If pModo = ModoEdicao.Adicionar Then
      scComando.CommandText = _stInsert
      scComando.CommandType = CommandType.StoredProcedure
    Else
      scComando.CommandText = _stUpdate
    End If
    configuraParametroID(scComando, True)

    If pModo = ModoEdicao.Adicionar Then
      With scComando.Parameters
        .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, Me.cbCompanhia.mValor1Seleccionado))
        ' The time part is stripped from the receipt date.
        .Add(criarParametro("PdtRecibo", SqlDbType.DateTime, dataSemHoras(dpDtRecibo.Value)))
        .Add(criarParametro("Pproveniente", SqlDbType.NText, txProveniente.Text.Trim))
        .Add(criarParametro("Pextenso", SqlDbType.NVarChar, txExtenso.Text.Trim))
        .Add(criarParametro("Piliquido", SqlDbType.Float, txIliquido.Text.Trim))
        .Add(criarParametro("PimpostoSelo", SqlDbType.Float, txImpostoSelo.Text.Trim))
        .Add(criarParametro("Pirs", SqlDbType.Float, lbIRS.Tag))
        .Add(criarParametro("Pobservacoes", SqlDbType.NText, txObservacoes.Text.Trim))
        .Add(criarParametro("PIDColaborador", SqlDbType.NVarChar, cbColaborador.mValor1Seleccionado))
        .Add(criarParametro("Pnulo", SqlDbType.Bit, IIf(chNulo.Checked, 1, 0)))
        .Add(criarParametro("Putilizador", SqlDbType.NVarChar, _pmPermissoes.pColaboradorNome20))
        .Add(criarParametro("PdtAlteracao", SqlDbType.DateTime, Date.Now))
      End With
    End If

    Return True
  End Function

  ''' <summary>
  ''' Exits returning False when annulment is not chosen or not confirmed, or when validation or the
  ''' licence check fails.
  ''' </summary>
  Private Function gravar() As Boolean
    Dim ctConsulta As BD.Consultar
    Dim scInsert As SqlCommand
    Dim rlRegistros As recursos.RegistryLocal
    Dim stIDAgenteAux As String = _stIDAgente
    ' The number proposed before saving, compared with the saved number afterwards.
    Dim lgIDReciboAux As Long = _lgIDRecibo

    If pModo = ModoEdicao.Actualizar Then
      If Not chNulo.Checked Then
        MessageBox.Show("Um recibo no fim de criado só pode ser anulado. " & _
                        "Tem de seleccionar a opção ""Anular este recibo""!", _
                        AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Exit Function
      End If
      If MessageBox.Show("Um recibo no fim de criado só pode ser anulado. " & _
                       "O restantes dados serão ignorados!" & vbNewLine & _
                       "Este recibo será dado como nulo! Quer continuar?", _
                       AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, _
                       MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
        Exit Function
      End If

    End If

    If Not Me.formValido Then
      Exit Function
    End If

    If Not _lcLicenca.mPodeGravar("recibosCompanhias", pModo) Then
      Return False
    End If

    scInsert = New SqlCommand("", pLigacao.conexao)
    Me.prepararGravacao(scInsert)
    If pModo = ModoEdicao.Adicionar Then
      ' The procedure writes the receipt number it actually used into @PIDRecibo.
      scInsert.Parameters("@PIDRecibo").Direction = ParameterDirection.Output
    End If

    If pLigacao.abrir Then
      ctConsulta = New BD.Consultar
      ctConsulta.pMostraRegistosAfectos = True

      gravar = ctConsulta.executarReader(scInsert)
      If gravar Then
        If pModo = ModoEdicao.Adicionar Then
          _lgIDRecibo = scInsert.Parameters("@PIDRecibo").Value
        End If
        registarAccoes(pLigacao, pModo, pJanela, New IDsRecibosCompanhia(_stIDAgente, _lgIDRecibo).pIDs)

      End If

      pLigacao.fechar()
      ctConsulta.mostraErro()

      ' Proveniente is saved to the local registry so limparFormulario offers it on the next new
      ' receipt; this runs whether or not the save succeeded.
      rlRegistros = New recursos.RegistryLocal
      If rlRegistros.mAbrirChave(True) Then
        rlRegistros.mEscreverValor("Proveniente", txProveniente.Text)
      End If
      rlRegistros.mGravaEFecha()

      ' The proposed number came from MAX+1 at load time, so the saved one can differ; for
      ' example, proposed 42 but stored 43 shows this message.
      If lgIDReciboAux <> _lgIDRecibo Then
        MessageBox.Show("O identificador ficou " & CStr(_lgIDRecibo) & " em vez de " & CStr(lgIDReciboAux), _
                        AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      End If
    End If

  End Function
#End Region

  Private Sub Fechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
    Me.Close()
  End Sub

  Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
    ' Clearing sets ID 0 and Adicionar, so mChamarFicha then fetches the next number.
    preencherFormulario(Nothing)
    mChamarFicha()
  End Sub

  Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
    mChamarFicha()
  End Sub

  Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
    If pModo = ModoEdicao.Adicionar Then
      If MessageBox.Show("Quer mesmo gravar o recibo? " & _
                         "Não poderá fazer alterações a um recibo gravado. Apenas anulá-lo.", _
                         AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                         MessageBoxDefaultButton.Button2) = DialogResult.No Then
        Exit Sub
      End If
    End If

    ' After an insert, pModo is still Adicionar and _lgIDRecibo holds the saved number, so
    ' mChamarFicha reloads it in Actualizar mode; after an annulment, the form moves on to a new
    ' receipt.
    If Me.gravar Then
      If pModo = ModoEdicao.Adicionar Then
        mChamarFicha()
        MessageBox.Show("Pode imprimir o recibo com o botão ""Imprimir""", _
                        AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
      Else
        Me.btNovo_Click(sender, e)

      End If
    End If
  End Sub

  Private Sub txIDs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIDRecibo.Leave
    Dim stAux As String = Me.cbIDRecibo.Text.Trim
    Dim stRes As String = ""

    ' Invalid text becomes Nothing, which CLng turns into 0, so the next-number query loads;
    ' typing the current number again does not reload.
    If Not numeroValido(stAux, "", stRes, False) Then
      stAux = Nothing
    End If

    If _lgIDRecibo = CLng(stAux) Then
      Exit Sub
    End If

    _lgIDRecibo = CLng(stAux)

    mChamarFicha()
  End Sub

  Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
    mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)
  End Sub

  Private Sub lbArquivado_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbNulo.VisibleChanged
    ' Confirmar is enabled only for a non-annulled receipt and when the user holds the
    ' recibosCompanhiasC permission.
    Me.btConfirmar.Enabled = Not Me.lbNulo.Visible And _
                             _pmPermissoes.mPermissao(PermissoesTipos.recibosCompanhiasC)
  End Sub

  Private Sub valores_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIliquido.TextChanged, _
                                                                                              txImpostoSelo.TextChanged
    refrescarValores()
  End Sub

  Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click
    Dim iDs As IDsRecibosCompanhia
    iDs = New IDsRecibosCompanhia(Me._stIDAgente, _lgIDRecibo)
    ' The report is filtered to this agent and receipt through the IDs built from the current
    ' fields.
    Apoio.relatorios.sAbrirLista(pLigacao, JanelasTipos.RecibosCompanhia, pModo, iDs.pWhereCrystal, Nothing, Nothing, iDs.pCamposNoWhere)
  End Sub

  Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
    Call abrirAjuda(Me, "reciboCompanhia")
  End Sub
End Class
End Namespace
