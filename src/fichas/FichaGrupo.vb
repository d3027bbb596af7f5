' Edits one row of the grupos table: a group ID, a name, a creation date, an active flag and, for
' each application area, three checkboxes suffixed V, C and A, each mirrored by a named SQL
' parameter. The form's state lives in _stIDGrupo and pModo. Loading by ID goes through
' mChamarFicha, reached when the ID box loses focus or from the refresh button. A found row fills
' the controls and switches to update mode, while a missing or unknown ID resets the controls and
' leaves add mode. Saving runs validation and the licence check, then prepararGravacao picks a
' parameterised INSERT in add mode or the grupos_update stored procedure otherwise; a successful
' save logs the action and returns the form to a blank new record.
Option Strict On
Option Explicit On 

Imports System.Data.SqlClient
Imports seguros.Quaritix
Imports seguros.Funcoes
Imports seguros.BD
Imports seguros.ArmazemIDs

Namespace fichas
Partial Public Class FichaGrupo

    ''' <summary>
    ''' Designer constructor; InitializeComponent must run first because every other method reads or
    ''' writes the controls it creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Key of the group shown on the form; Nothing means no group is loaded, which makes
    ''' mChamarFicha reset the form instead of querying. It is set through pIDGrupo before loading,
    ''' or by leaving the ID box.
    ''' </summary>
    Private _stIDGrupo As String

    ''' <summary>
    ''' Parameterised lookup by key; the reader over the returned row is passed to
    ''' Funcoes.preencherControlos and Funcoes.actualizaUltimaAccao.
    ''' </summary>
    Private Const _stSelect As String = "SELECT * FROM grupos WHERE (IDGrupo = @PIDGrupo)"

    Private Const _stInsert As String = "INSERT INTO grupos " & _
        "(IDGrupo, dtCriacao, nome, agentesV, agentesC, agentesA, apolicesV, " & _
        "apolicesC, apolicesA, cobrancasV, cobrancasC, cobrancasA, devolucoesV, devolucoesC, " & _
        "devolucoesA, colaboradoresV, colaboradoresC, colaboradoresA, gruposV, gruposC, " & _
        "gruposA, companhiasV, companhiasC, companhiasA,  configuracoesV, configuracoesC, " & _
        "configuracoesA, credoresV, credoresC, credoresA, entidadesV, entidadesC, " & _
        "entidadesA, estornosV, estornosC,  estornosA, participacoesV, participacoesC, " & _
        "participacoesA, prestacoesV, prestacoesC, prestacoesA, propostasV, propostasC, " & _
        "propostasA, ramosV,  ramosC, ramosA, premiosV, premiosC, premiosA, sinistradosV, " & _
        "sinistradosC, sinistradosA, sinistrosV, sinistrosC, sinistrosA, recibosCompanhiasV,  " & _
        "recibosCompanhiasC, recibosCompanhiasA, activo, utilizador, dtAlteracao) " & _
        "VALUES     " & _
        "(@PIDGrupo, @PdtCriacao, @Pnome, @PagentesV, @PagentesC, @PagentesA, @PapolicesV, " & _
        "@PapolicesC, @PapolicesA, @PcobrancasV, @PcobrancasC, @PcobrancasA, @PdevolucoesV,  " & _
        "@PdevolucoesC, @PdevolucoesA, @PcolaboradoresV, @PcolaboradoresC, @PcolaboradoresA, " & _
        "@PgruposV, @PgruposC, @PgruposA, @PcompanhiasV, @PcompanhiasC, @PcompanhiasA,  " & _
        "@PconfiguracoesV, @PconfiguracoesC, @PconfiguracoesA, @PcredoresV, @PcredoresC, " & _
        "@PcredoresA, @PentidadesV, @PentidadesC, @PentidadesA, @PestornosV, @PestornosC,  " & _
        "@PestornosA, @PparticipacoesV, @PparticipacoesC, @PparticipacoesA, @PprestacoesV, " & _
        "@PprestacoesC, @PprestacoesA, @PpropostasV, @PpropostasC, @PpropostasA, @PramosV,  " & _
        "@PramosC, @PramosA, @PpremiosV, @PpremiosC, @PpremiosA, @PsinistradosV, " & _
        "@PsinistradosC, @PsinistradosA, @PsinistrosV, @PsinistrosC, @PsinistrosA, " & _
        "@PrecibosCompanhiasV,  @PrecibosCompanhiasC, @PrecibosCompanhiasA, @Pactivo, " & _
        "@Putilizador, @PdtAlteracao)"

    ''' <summary>
    ''' Stored procedure name for update mode; prepararGravacao switches CommandType so it runs as a
    ''' procedure with the same named parameters as the INSERT.
    ''' </summary>
    Private Const _stUpdate As String = "grupos_update"

    ''' <summary>
    ''' Puts the form in add mode for a new group: clears the key, calls preencherControlos and
    ''' actualizaUltimaAccao with no reader, ticks Activo by default and marks the first call as
    ''' done.
    ''' </summary>
    Private Sub limparFormulario()
        pModo = ModoEdicao.Adicionar

        _stIDGrupo = Nothing

        Funcoes.preencherControlos(Me.Controls)
        Funcoes.actualizaUltimaAccao(Nothing, pUltimoUtilizador, pDtUltimaAlteracao)

        Me.chActivo.Checked = True

        ' From here on, a lookup that finds no row keeps the typed ID instead of wiping it (see
        ' preencherFormulario).
        pPrimeiraChamada = False

    End Sub

    ''' <summary>
    ''' Fills the form from a reader positioned before its first row. Nothing or an empty result
    ''' leads to limparFormulario, while a row fills the controls and switches to update mode. The
    ''' result is always True.
    ''' </summary>
    Private Function preencherFormulario(ByVal drAux As SqlDataReader) As Boolean

        Dim blAux As Boolean = True

        If drAux Is Nothing Then
            limparFormulario()
        Else
            If drAux.Read = False Then
                ' Only a load with no match on the very first call clears everything, ID included.
                If pPrimeiraChamada = True Then
                    drAux.Close()
                    limparFormulario()
                Else
                    'preparar para parametro do utilizador
                    Dim stAux As String = _stIDGrupo
                    ' The key is saved before the reset because limparFormulario sets it to
                    ' Nothing; restoring it lets the user type an unknown ID, e.g. "G9", and save
                    ' it as a new group in add mode.
                    drAux.Close()
                    limparFormulario()
                    'regressar ao parametro do utilizador
                    _stIDGrupo = stAux
                    Me.txIDGrupo.Text = _stIDGrupo
                End If
            Else
                ' The last-action user and date are read from the same row, so MenuItem1 can show
                ' them later.
                Funcoes.preencherControlos(Me.Controls, drAux)
                Funcoes.actualizaUltimaAccao(drAux, pUltimoUtilizador, pDtUltimaAlteracao)

                pModo = ModoEdicao.Actualizar
                pPrimeiraChamada = False
            End If
        End If

        Return blAux

    End Function

    ''' <summary>
    ''' Loads the group named by _stIDGrupo. With no key it only resets the form and returns True.
    ''' It returns True after a successful read; when the connection does not open or the query
    ''' fails, it falls through and returns the function's default False.
    ''' </summary>
    Public Function mChamarFicha() As Boolean

        If _stIDGrupo Is Nothing Then
            preencherFormulario(Nothing)
            Return True
        End If

        Dim scSelectAux As New SqlCommand(_stSelect, pLigacao.conexao)
        ' Adds @PIDGrupo from the current key, so the key must be set before this call.
        configuraParametroID(scSelectAux)

        If pLigacao.abrir = True Then

            Dim bdConsulta As New Consultar

            ' drAux starts unassigned and is handed to executarReader, which must supply the
            ' reader, since a Nothing reader makes preencherFormulario reset the form.
            Dim drAux As SqlDataReader
            If bdConsulta.executarReader(drAux, scSelectAux) = False Then
                pLigacao.fechar()
                ' On failure the connection is closed before the error is displayed.
                bdConsulta.mostraErro(True)
            Else
                preencherFormulario(drAux)

                pLigacao.fechar()
                ' mostraErro(True) runs on this path too, after the reader has been used and the
                ' connection released.
                bdConsulta.mostraErro(True)

                Return True
            End If

        End If

    End Function

    Private Function formValido() As Boolean

        Dim stAux As String = ""
        ' True only when both the ID and the name are non-blank after trimming, so "  " counts as
        ' blank. The result and its message go to mostrarErroValidacao.
        formValido = ((Me.txIDGrupo.Text.Trim <> "") And (Me.txNome.Text.Trim <> ""))

        Funcoes.mostrarErroValidacao(formValido, "- Tem de preencher um Grupo e nome")

    End Function

    ''' <summary>
    ''' Shared by the SELECT and the save command, so both use the same parameter name and type for
    ''' the key.
    ''' </summary>
    Private Sub configuraParametroID(ByRef scSelectAux As SqlCommand)
        scSelectAux.Parameters.Add(criarParametro("PIDGrupo", SqlDbType.NVarChar, _stIDGrupo))
    End Sub

    ''' <summary>
    ''' Fills a command created with empty text. It sets the text, and the command type for updates,
    ''' from pModo, then adds the key plus every column parameter. The result is always True.
    ''' </summary>
    Private Function prepararGravacao(ByRef scComando As SqlCommand) As Boolean

        Dim stCommand As String

        If pModo = ModoEdicao.Adicionar Then
            stCommand = _stInsert
        Else
            stCommand = _stUpdate
            scComando.CommandType = CommandType.StoredProcedure
        End If
        scComando.CommandText = stCommand

        configuraParametroID(scComando)

        With scComando.Parameters
            ' The date picker value is passed through dataSemHoras before saving.
            .Add(criarParametro("PdtCriacao", SqlDbType.DateTime, dataSemHoras(Me.dpDtCriacao.Value)))
            .Add(criarParametro("Pnome", SqlDbType.NVarChar, Me.txNome.Text.Trim))
            ' Each checkbox becomes a bit: ticked gives 1, unticked gives 0.
            .Add(criarParametro("Pactivo", SqlDbType.Bit, IIf(Me.chActivo.Checked = True, 1, 0)))
            .Add(criarParametro("PagentesV", SqlDbType.Bit, IIf(Me.chAgentesV.Checked = True, 1, 0)))
            .Add(criarParametro("PagentesC", SqlDbType.Bit, IIf(Me.chAgentesC.Checked = True, 1, 0)))
            .Add(criarParametro("PagentesA", SqlDbType.Bit, IIf(Me.chAgentesA.Checked = True, 1, 0)))
            .Add(criarParametro("PapolicesV", SqlDbType.Bit, IIf(Me.chApolicesV.Checked = True, 1, 0)))
            .Add(criarParametro("PapolicesC", SqlDbType.Bit, IIf(Me.chApolicesC.Checked = True, 1, 0)))
            .Add(criarParametro("PapolicesA", SqlDbType.Bit, IIf(Me.chApolicesA.Checked = True, 1, 0)))
            .Add(criarParametro("PcobrancasV", SqlDbType.Bit, IIf(Me.chCobrancasV.Checked = True, 1, 0)))
            .Add(criarParametro("PcobrancasC", SqlDbType.Bit, IIf(Me.chCobrancasC.Checked = True, 1, 0)))
            .Add(criarParametro("PcobrancasA", SqlDbType.Bit, IIf(Me.chCobrancasA.Checked = True, 1, 0)))
            .Add(criarParametro("PdevolucoesV", SqlDbType.Bit, IIf(Me.chDevolucoesV.Checked = True, 1, 0)))
            .Add(criarParametro("PdevolucoesC", SqlDbType.Bit, IIf(Me.chDevolucoesC.Checked = True, 1, 0)))
            .Add(criarParametro("PdevolucoesA", SqlDbType.Bit, IIf(Me.chDevolucoesA.Checked = True, 1, 0)))
            .Add(criarParametro("PcolaboradoresV", SqlDbType.Bit, IIf(Me.chColaboradoresV.Checked = True, 1, 0)))
            .Add(criarParametro("PcolaboradoresC", SqlDbType.Bit, IIf(Me.chColaboradoresC.Checked = True, 1, 0)))
            .Add(criarParametro("PcolaboradoresA", SqlDbType.Bit, IIf(Me.chColaboradoresA.Checked = True, 1, 0)))
            .Add(criarParametro("PgruposV", SqlDbType.Bit, IIf(Me.chGruposV.Checked = True, 1, 0)))
            .Add(criarParametro("PgruposC", SqlDbType.Bit, IIf(Me.chGruposC.Checked = True, 1, 0)))
            .Add(criarParametro("PgruposA", SqlDbType.Bit, IIf(Me.chGruposA.Checked = True, 1, 0)))
            .Add(criarParametro("PcompanhiasV", SqlDbType.Bit, IIf(Me.chCompanhiasV.Checked = True, 1, 0)))
            .Add(criarParametro("PcompanhiasC", SqlDbType.Bit, IIf(Me.chCompanhiasC.Checked = True, 1, 0)))
            .Add(criarParametro("PcompanhiasA", SqlDbType.Bit, IIf(Me.chCompanhiasA.Checked = True, 1, 0)))
            .Add(criarParametro("PconfiguracoesV", SqlDbType.Bit, IIf(Me.chConfiguracoesV.Checked = True, 1, 0)))
            .Add(criarParametro("PconfiguracoesC", SqlDbType.Bit, IIf(Me.chConfiguracoesC.Checked = True, 1, 0)))
            .Add(criarParametro("PconfiguracoesA", SqlDbType.Bit, IIf(Me.chConfiguracoesA.Checked = True, 1, 0)))
            .Add(criarParametro("PcredoresV", SqlDbType.Bit, IIf(Me.chCredoresV.Checked = True, 1, 0)))
            .Add(criarParametro("PcredoresC", SqlDbType.Bit, IIf(Me.chCredoresC.Checked = True, 1, 0)))
            .Add(criarParametro("PcredoresA", SqlDbType.Bit, IIf(Me.chCredoresA.Checked = True, 1, 0)))
            .Add(criarParametro("PentidadesV", SqlDbType.Bit, IIf(Me.chEntidadesV.Checked = True, 1, 0)))
            .Add(criarParametro("PentidadesC", SqlDbType.Bit, IIf(Me.chEntidadesC.Checked = True, 1, 0)))
            .Add(criarParametro("PentidadesA", SqlDbType.Bit, IIf(Me.chEntidadesA.Checked = True, 1, 0)))
            .Add(criarParametro("PestornosV", SqlDbType.Bit, IIf(Me.chEstornosV.Checked = True, 1, 0)))
            .Add(criarParametro("PestornosC", SqlDbType.Bit, IIf(Me.chEstornosC.Checked = True, 1, 0)))
            .Add(criarParametro("PestornosA", SqlDbType.Bit, IIf(Me.chEstornosA.Checked = True, 1, 0)))
            .Add(criarParametro("PparticipacoesV", SqlDbType.Bit, IIf(Me.chParticipacoesV.Checked = True, 1, 0)))
            .Add(criarParametro("PparticipacoesC", SqlDbType.Bit, IIf(Me.chParticipacoesC.Checked = True, 1, 0)))
            .Add(criarParametro("PparticipacoesA", SqlDbType.Bit, IIf(Me.chParticipacoesA.Checked = True, 1, 0)))
            .Add(criarParametro("PprestacoesV", SqlDbType.Bit, IIf(Me.chPrestacoesV.Checked = True, 1, 0)))
            .Add(criarParametro("PprestacoesC", SqlDbType.Bit, IIf(Me.chPrestacoesC.Checked = True, 1, 0)))
            .Add(criarParametro("PprestacoesA", SqlDbType.Bit, IIf(Me.chPrestacoesA.Checked = True, 1, 0)))
            .Add(criarParametro("PpropostasV", SqlDbType.Bit, IIf(Me.chPropostasV.Checked = True, 1, 0)))
            .Add(criarParametro("PpropostasC", SqlDbType.Bit, IIf(Me.chPropostasC.Checked = True, 1, 0)))
            .Add(criarParametro("PpropostasA", SqlDbType.Bit, IIf(Me.chPropostasA.Checked = True, 1, 0)))
            .Add(criarParametro("PramosV", SqlDbType.Bit, IIf(Me.chRamosV.Checked = True, 1, 0)))
            .Add(criarParametro("PramosC", SqlDbType.Bit, IIf(Me.chRamosC.Checked = True, 1, 0)))
            .Add(criarParametro("PramosA", SqlDbType.Bit, IIf(Me.chRamosA.Checked = True, 1, 0)))
            .Add(criarParametro("PpremiosV", SqlDbType.Bit, IIf(Me.chPremiosV.Checked = True, 1, 0)))
            .Add(criarParametro("PpremiosC", SqlDbType.Bit, IIf(Me.chPremiosC.Checked = True, 1, 0)))
            .Add(criarParametro("PpremiosA", SqlDbType.Bit, IIf(Me.chPremiosA.Checked = True, 1, 0)))
            .Add(criarParametro("PsinistradosV", SqlDbType.Bit, IIf(Me.chSinistradosV.Checked = True, 1, 0)))
            .Add(criarParametro("PsinistradosC", SqlDbType.Bit, IIf(Me.chSinistradosC.Checked = True, 1, 0)))
            .Add(criarParametro("PsinistradosA", SqlDbType.Bit, IIf(Me.chSinistradosA.Checked = True, 1, 0)))
            .Add(criarParametro("PsinistrosV", SqlDbType.Bit, IIf(Me.chSinistrosV.Checked = True, 1, 0)))
            .Add(criarParametro("PsinistrosC", SqlDbType.Bit, IIf(Me.chSinistrosC.Checked = True, 1, 0)))
            .Add(criarParametro("PsinistrosA", SqlDbType.Bit, IIf(Me.chSinistrosA.Checked = True, 1, 0)))
            .Add(criarParametro("PrecibosCompanhiasV", SqlDbType.Bit, IIf(Me.chRecibosCompanhiasV.Checked = True, 1, 0)))
            .Add(criarParametro("PrecibosCompanhiasC", SqlDbType.Bit, IIf(Me.chRecibosCompanhiasC.Checked = True, 1, 0)))
            .Add(criarParametro("PrecibosCompanhiasA", SqlDbType.Bit, IIf(Me.chRecibosCompanhiasA.Checked = True, 1, 0)))
            ' The author and time of the change come from the logged-in collaborator and the local
            ' clock, not from the form.
            .Add(criarParametro("Putilizador", SqlDbType.NVarChar, _pmPermissoes.pColaboradorNome20))
            .Add(criarParametro("PdtAlteracao", SqlDbType.DateTime, DateTime.Now))
        End With
        Return True
    End Function

    ''' <summary>
    ''' Validation and the licence check run before any command is built, and either failing returns
    ''' False. Otherwise the return value is the result of executarReader, and btConfirmar resets
    ''' the form only when it is True.
    ''' </summary>
    Private Function gravar() As Boolean

        Dim bdConsulta As Consultar
        Dim blAux As Boolean
        Dim stAviso As String = _stIDGrupo

        If formValido() = True Then
            If _lcLicenca.mPodeGravar("grupos", pModo) = False Then
                Return False
            End If

            Dim sqlComando As New SqlCommand("", pLigacao.conexao)

            prepararGravacao(sqlComando)

            If pLigacao.abrir = True Then
                bdConsulta = New Consultar
                ' The choice between the error path and the logging path is made on pSemErros, not
                ' on blAux.
                blAux = bdConsulta.executarReader(sqlComando)
                If bdConsulta.pSemErros = False Then
                    pLigacao.fechar()
                    bdConsulta.mostraErro(True)
                Else
                    ' The action is logged before pModo changes, so registarAccoes receives
                    ' Adicionar for an insert and Actualizar for an update.
                    Dim _armazemIDs As New ArmazemIDs.IDsGrupos(_stIDGrupo)
                    Funcoes.registarAccoes(pLigacao, pModo, pJanela, _armazemIDs.pIDs)

                    ' The saved group now exists, so any further save of the same key must go
                    ' through the update procedure.
                    pModo = ModoEdicao.Actualizar

                    pLigacao.fechar()
                    mMostraErro(True)
                End If
            End If
        End If

        Return blAux
    End Function


    ''' <summary>
    ''' Setting this only stores the key; mChamarFicha must be called afterwards to load it.
    ''' </summary>
    Public Property pIDGrupo() As String
        Get
            Return _stIDGrupo
        End Get
        Set(ByVal Value As String)
            _stIDGrupo = Value
        End Set
    End Property

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click

        ' Passing Nothing resets the form to a blank group in add mode.
        preencherFormulario(Nothing)

    End Sub

    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        ' Re-reads the current key from the database, discarding unsaved edits.
        mChamarFicha()
    End Sub

    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click

        If gravar() = True Then
            ' After a successful save the form is cleared for the next group.
            btNovo_Click(sender, e)
        End If

    End Sub

    Private Sub txIDGrupo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIDGrupo.Leave
        Dim stAux As String = Me.txIDGrupo.Text.Trim
        ' An empty box leaves the current state untouched.
        If stAux = "" Then Exit Sub

        ' Only a changed key triggers a reload. In Visual Basic a Nothing string compares equal to
        ' "", so with no group loaded any typed ID, e.g. "G1", counts as changed.
        If _stIDGrupo <> stAux Then
            _stIDGrupo = stAux
            mChamarFicha()
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Shows the user and date captured by actualizaUltimaAccao during the last fill or reset.
        Funcoes.mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)
    End Sub

    ''' <summary>
    ''' Handles only chActivo; shows a hint warning that an inactive group blocks application access
    ''' for every collaborator associated with it.
    ''' </summary>
    Private Sub chChecks_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chActivo.Enter
        Apoio.Dicas.mTexto("Um grupo que não esteja activo boqueia o acesso à aplicação de todos os colaboradores que estejam associados ao mesmo.")
    End Sub

    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        ' Opens help at the "Intervenientes" topic.
        Funcoes.abrirAjuda(Me, "Intervenientes")
    End Sub
End Class
End Namespace
