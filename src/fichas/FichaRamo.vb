' Edits one row of the ramos table, identified by the agent, company and branch IDs together,
' against the database connection in pLigacao. The caller sets the ID properties, calls
' configuracoes to fill the company list, and then calls mChamarFicha to load the row. Leaving the
' branch or company control reloads the row when either key has changed. Confirming validates the
' form and runs an INSERT or an UPDATE depending on pModo, records the action in the history, and
' then clears the form for a new entry. pPrimeiraChamada decides whether a key with no row wipes
' everything or keeps the keys the user typed.
Imports seguros.Quaritix
Imports seguros.BD
Imports seguros.Funcoes
Imports System.Data.SqlClient
Imports seguros.ArmazemIDs

Namespace fichas
Partial Public Class FichaRamo
    Inherits seguros.Quaritix.QuaritixForm

    ' ' Identificação do registo
    Private _stIDAgente As String
    ''' <summary>
    ''' Nothing here means no record is chosen, and mChamarFicha then shows an empty form without
    ''' querying.
    ''' </summary>
    Private _stIDCompanhia As String
    Private _stIDRamo As String
    ''' <summary>
    ''' The join also matches IDAgente, so companhiaNome comes from the same agent's company. Only
    ''' the first row of the result is read.
    ''' </summary>
    Const _stSelect As String = "SELECT ramos.*, companhias.nomeAbreviado AS companhiaNome FROM ramos INNER JOIN companhias ON ramos.IDCompanhia = companhias.IDCompanhia AND ramos.IDAgente = companhias.IDAgente WHERE (ramos.IDAgente = @PIDAgente) AND (ramos.IDCompanhia = @PIDCompanhia) AND (ramos.IDRamo = @PIDRamo)"
    Const _stInsert As String = "INSERT INTO ramos (IDAgente, IDRamo, IDCompanhia, dtCriacao, nome, descricao, descricao1, descricao2, descricao3, outros1, outros2, outros3, impostoSelo, campo1, campo2, campo3, utilizador, dtAlteracao) VALUES(@PIDAgente, @PIDRamo, @PIDCompanhia, @PdtCriacao, @Pnome, @Pdescricao, @Pdescricao1, @Pdescricao2, @Pdescricao3, @Poutros1, @Poutros2, @Poutros3, @PimpostoSelo, @Pcampo1, @Pcampo2, @Pcampo3, @Putilizador, @PdtAlteracao)"
    ''' <summary>
    ''' The key columns appear only in the WHERE clause, so an update never changes a branch's keys.
    ''' Renaming is done through the MudarRamo dialog opened by btCopiar.
    ''' </summary>
    Const _stUpdate As String = "UPDATE ramos SET dtCriacao =@PdtCriacao, nome =@Pnome, descricao =@Pdescricao, descricao1 =@Pdescricao1, descricao2 =@Pdescricao2, descricao3 =@Pdescricao3, outros1 =@Poutros1, outros2 =@Poutros2, outros3 =@Poutros3, impostoSelo =@PimpostoSelo, campo1 =@Pcampo1, campo2 =@Pcampo2, campo3 =@Pcampo3, utilizador =@Putilizador, dtAlteracao =@PdtAlteracao WHERE (ramos.IDAgente = @PIDAgente) AND (ramos.IDCompanhia = @PIDCompanhia) AND (ramos.IDRamo = @PIDRamo)"

#Region " Código gerado automaticamente "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    ''' <summary>
    ''' Uses the agent ID passed in, not _stIDAgente. The ID is embedded as text in the filter, so
    ''' single quotes are doubled to keep the literal intact.
    ''' </summary>
    Public Sub configuracoes(ByVal stIDAgenteAux As String)

        ' ' ' Preencher a lista de Companhia
        With cbCompanhia
            .pLigacao = Me.pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
            .pWhereSQL = "IDAgente='" & Replace(stIDAgenteAux, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            ' Field 1 carries the company ID, which txIDs_Leave reads through
            ' mValor1SeleccionadoStr. Field 2 carries the display name, which preencherFormulario
            ' reads through mValor2SeleccionadoStr. Both are treated as text.
            Dim srCampo1 As New QuaritixComboBox._srCamposEstructura
            With srCampo1
                .blTipoInteiro = False
                .stCampoSQL = "IDCompanhia"
            End With
            .pCampo1 = srCampo1

            Dim srCampo2 As New QuaritixComboBox._srCamposEstructura
            With srCampo2
                .blTipoInteiro = False
                .stCampoSQL = "nomeAbreviado"
            End With
            .pCampo2 = srCampo2

            .mPreencheLista(True)

        End With

    End Sub

    ''' <summary>
    ''' Puts the form into add mode and clears the company and branch keys, but keeps _stIDAgente
    ''' because the agent is fixed for the form.
    ''' </summary>
    Private Sub limparFormulario()
        pModo = ModoEdicao.Adicionar
        _stIDCompanhia = Nothing
        _stIDRamo = Nothing

        preencherControlos(Me.Controls)
        Funcoes.actualizaUltimaAccao(Nothing, pUltimoUtilizador, pDtUltimaAlteracao)

        gcCaracteristicas.mDefineTextos(Nothing, Nothing, Nothing)
        gcOutros.mDefineTextos(Nothing, Nothing, Nothing)

        ' ' O form esta vazio, ou seja, não é primeira chamada
        pPrimeiraChamada = False
    End Sub

    ' ' Preenche form com reader, ou, limpa form se não houver reader
    Private Function preencherFormulario(ByVal drAux As SqlDataReader) As Boolean
        ' ' valor de retorno
        Dim blRegrasOK As Boolean = True

        If drAux Is Nothing Then
            limparFormulario()
            Return blRegrasOK
        End If

        ' No row was found. On the first call the whole form is cleared. On later calls the user
        ' has typed keys that do not exist yet, so the fields are cleared but the typed keys are
        ' restored. For example, branch "AUTO" under company X with no row gives an empty add-mode
        ' form that still shows "AUTO" and X, ready to be created.
        If drAux.Read = False Then
            If pPrimeiraChamada Then
                drAux.Close()
                limparFormulario()
            Else
                Dim _stIDCompanhiaOld As String = _stIDCompanhia
                ' The company name is captured before limparFormulario refills the controls, so
                ' the combo can be reloaded with the same selection.
                Dim _stNomeCompanhiaOld As String = cbCompanhia.mValor2SeleccionadoStr(True)
                Dim _stIDRamoOld As String = _stIDRamo

                limparFormulario()

                _stIDCompanhia = _stIDCompanhiaOld
                _stIDRamo = _stIDRamoOld

                ' Carrega a companhia antiga
                With cbCompanhia
                    .pValorInicialCampo1 = _stIDCompanhia
                    .pValorInicialCampo2 = _stNomeCompanhiaOld
                    .mPreencheLista(True)
                End With
                txIDRamo.Text = _stIDRamoOld

            End If

        Else
            ' A row was found, so the controls, the last-action data and both grids are filled
            ' from it. Switching to Actualizar makes the next save an UPDATE.
            preencherControlos(Me.Controls, drAux)
            actualizaUltimaAccao(drAux, pUltimoUtilizador, pDtUltimaAlteracao)

            ' ' preencher grelhas
            gcCaracteristicas.mDefineTextos(drAux("Descricao1").ToString, drAux("Descricao2").ToString, drAux("Descricao3").ToString)
            gcOutros.mDefineTextos(drAux("Outros1").ToString, drAux("Outros2").ToString, drAux("Outros3").ToString)

            ' ' O form esta preenchido com info, ou seja,é a ficha de um registo
            pModo = ModoEdicao.Actualizar
            pPrimeiraChamada = False
        End If
        Return blRegrasOK
    End Function

    ' ' chama sql e preenche form se houver info para isso
    Public Function mChamarFicha() As Boolean
        ' ' valor de retorno
        Dim blRegrasOK As Boolean

        ' If either key is missing, the form is cleared and True is returned without opening the
        ' connection.
        If _stIDRamo Is Nothing Or _stIDCompanhia Is Nothing Then
            preencherFormulario(Nothing)
            Return True
        End If

        ' ' Prepara um comando SQL
        Dim scSelect As New SqlCommand(_stSelect, pLigacao.conexao)

        ' ' Preenche o parameter com o valor da ID
        configuraParametroID(scSelect)

        ' ' Abrir conexão à bd
        If pLigacao.abrir() Then
            ' ' Executar comando SQL
            Dim cmdConsulta As New seguros.BD.Consultar
            Dim drAux As SqlDataReader

            ' ' Se não houver erros, preencher o form com o registo do ramo
            If cmdConsulta.executarReader(drAux, scSelect) = False Then
                pLigacao.fechar()
                cmdConsulta.mostraErro(True)
            Else
                ' The reader is consumed before fechar because it needs the connection to stay
                ' open while rows are read.
                preencherFormulario(drAux)

                ' ' Fechar conexão à bd
                pLigacao.fechar()
                cmdConsulta.mostraErro(True)

                Return True
            End If
        End If
        Return blRegrasOK
    End Function

    ' ' Devolve true ou false conforme o estado do controlos
    Private Function formValido() As Boolean
        Dim blValido As Boolean

        ' And does not short-circuit, so all four checks run. One combined message lists every
        ' rule, whichever check failed.
        blValido = Me.txIDRamo.Text.Trim <> "" _
                    And Me.txNome.Text.Trim <> "" _
                    And Me.cbCompanhia.mValido _
                    And IsNumeric(Me.txImpostoSelo.Text)

        mostrarErroValidacao(blValido, "- Tem de preencher um Ramo, Nome" & vbCrLf & "- Tem de definir um imposto de selo" & vbCrLf & "- Tem de preencher uma Companhia")
        Return blValido
    End Function

    ''' <summary>
    ''' Adds the three key parameters that both the SELECT and the save statements filter or insert
    ''' on.
    ''' </summary>
    Private Sub configuraParametroID(ByRef scSelectAux As SqlCommand)
        ' ' Referenciar parameters
        scSelectAux.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
        scSelectAux.Parameters.Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
        scSelectAux.Parameters.Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
    End Sub

    ''' <summary>
    ''' Both statements use the same 18 parameters, so one parameter set serves add and update
    ''' modes. The function always returns True.
    ''' </summary>
    Private Function prepararGravacao(ByRef scComando As SqlCommand) As Boolean
        ' ' Preeche o StringSQL conforme o modo, Actualização ou Adição
        Dim stSql As String
        If pModo = ModoEdicao.Adicionar Then
            stSql = _stInsert
        Else
            stSql = _stUpdate
        End If

        ' ' Preenche o parameter com o valor da ID
        configuraParametroID(scComando)

        ' ' Associar StringSQL ao comando
        scComando.CommandText = stSql

        ' Preenche o resto dos parameters
        With scComando.Parameters

            ' The tax is sent as the raw text typed Float, relying on the IsNumeric check in
            ' formValido. PdtAlteracao is the time the command was built.
            .Add(criarParametro("PdtCriacao", SqlDbType.DateTime, dataSemHoras(Me.dpDtCriacao.Value)))
            .Add(criarParametro("Pnome", SqlDbType.NVarChar, Me.txNome.Text.Trim))
            .Add(criarParametro("PimpostoSelo", SqlDbType.Float, Me.txImpostoSelo.Text))
            .Add(criarParametro("Pdescricao", SqlDbType.NVarChar, Me.txDescricao.Text.Trim))

            ' pega no texto das descricoes e inclui no comando
            .Add(criarParametro("Pdescricao1", SqlDbType.NText, gcCaracteristicas.mRetornaTexto(0)))
            .Add(criarParametro("Pdescricao2", SqlDbType.NText, gcCaracteristicas.mRetornaTexto(1)))
            .Add(criarParametro("Pdescricao3", SqlDbType.NText, gcCaracteristicas.mRetornaTexto(2)))

            ' pega no texto dos outros e inclui no comando
            .Add(criarParametro("Poutros1", SqlDbType.NText, gcOutros.mRetornaTexto(0)))
            .Add(criarParametro("Poutros2", SqlDbType.NText, gcOutros.mRetornaTexto(1)))
            .Add(criarParametro("Poutros3", SqlDbType.NText, gcOutros.mRetornaTexto(2)))


            .Add(criarParametro("Pcampo1", SqlDbType.NVarChar, Me.txCampo1.Text.Trim))
            .Add(criarParametro("Pcampo2", SqlDbType.NVarChar, Me.txCampo2.Text.Trim))
            .Add(criarParametro("Pcampo3", SqlDbType.NVarChar, Me.txCampo3.Text.Trim))

            .Add(criarParametro("Putilizador", SqlDbType.NVarChar, _pmPermissoes.pColaboradorNome20))
            .Add(criarParametro("PdtAlteracao", SqlDbType.DateTime, DateTime.Now))

        End With
        Return True
    End Function

    ''' <summary>
    ''' Exit Function on invalid input leaves gravar at its default, False, so btConfirmar does not
    ''' clear the form.
    ''' </summary>
    Private Function gravar() As Boolean
        Dim _stIDAgenteAux As String = _stIDAgente
        Dim _stIDCompanhiaAux As String = _stIDCompanhia
        Dim _stIDRamoAux As String = _stIDRamo

        ' ' Se as regras de validação do form falharem, sair do gravar
        If formValido() = False Then Exit Function

        ' The licence is checked per table and per mode, so adding and updating can be allowed
        ' separately.
        If _lcLicenca.mPodeGravar("ramos", pModo) = False Then Return False

        ' ' Prepara um comando SQL, com o StringSQL e a conexão definidos
        Dim scUpdate As New SqlCommand("", pLigacao.conexao)

        prepararGravacao(scUpdate)

        ' ' Abrir conexão à bd
        If pLigacao.abrir Then

            ' ' Executar comando SQL
            Dim cmdConsulta As New seguros.BD.Consultar
            cmdConsulta.pMostraRegistosAfectos = True
            ' The result of the write becomes the function's return value and gates the history
            ' entry.
            gravar = cmdConsulta.executarReader(scUpdate)

            ' ' Se não houver erros, gravar no histórico e actualizar os dados
            If gravar = True Then
                ' ' Gravar no histórico
                Dim IDs As New IDsRamos(_stIDAgente, _stIDCompanhia, _stIDRamo)
                registarAccoes(pLigacao, pModo, pJanela, IDs.pIDs)

                ' ' O form esta preenchido com info, ou seja, é a ficha de um registo
                pModo = ModoEdicao.Actualizar

            End If

            ' ' Fechar conexão à bd
            pLigacao.fechar()
            cmdConsulta.mostraErro(True)

        End If
        Return gravar
    End Function

#Region " Properties "

    ''' <summary>
    ''' pIDAgente must be set before any load or save, because every statement filters on it.
    ''' </summary>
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

    Public Property pIDRamo() As String
        Get
            Return Me._stIDRamo
        End Get
        Set(ByVal Value As String)
            Me._stIDRamo = Value
        End Set
    End Property

#End Region

#Region " Standards "

    Private Sub Fechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        preencherFormulario(Nothing)
    End Sub

    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        Me.mChamarFicha()
    End Sub

    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        ' After a successful save, the form is reset to a blank new entry.
        If gravar() = True Then btNovo_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Handles leaving either key control. Nothing loads until both a branch code and a company are
    ''' present.
    ''' </summary>
    Private Sub txIDs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txIDRamo.Leave, cbCompanhia.Leave
        Dim stIDRamoAux As String = txIDRamo.Text.Trim
        Dim stIDCompanhiaAux As String = cbCompanhia.mValor1SeleccionadoStr(True)

        ' In VB, comparing a string to Nothing also matches an empty string, so an empty company
        ' selection stops here too.
        If stIDRamoAux = "" Or stIDCompanhiaAux = Nothing Then Exit Sub

        ' ' Se os valores mudaram, carregar o registo
        If _stIDRamo <> stIDRamoAux Or _stIDCompanhia <> stIDCompanhiaAux Then
            _stIDRamo = stIDRamoAux
            _stIDCompanhia = stIDCompanhiaAux
            mChamarFicha()
        End If

    End Sub

#End Region

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Shows the user and date captured by actualizaUltimaAccao when the row was loaded.
        mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)
    End Sub

    Private Sub btCopiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopiar.Click
        ' Copying needs a loaded record, because the dialog starts from the current three keys.
        If pModo = ModoEdicao.Adicionar Then
            System.Windows.Forms.MessageBox.Show("Tem de escolher um ramo já criado", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim ficha As New seguros.Apoio.MudarRamo(_stIDAgente, _stIDCompanhia, _stIDRamo)
        ficha.pLigacao = Me.pLigacao
        ficha.configuracoes()

        ficha.ShowDialog()

        ' The tip is shown only after the modal dialog closes.
        seguros.Apoio.Dicas.mTexto("Utilize esta funcionalidade para alterar códigos de ramos ou para duplicar um ramo")

    End Sub

    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        abrirAjuda(Me, "ramos")
    End Sub
End Class
End Namespace
