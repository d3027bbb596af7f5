' Runs one of three stored procedures on a single policy, identified by the agent, company, ramo
' and policy ID given to the constructor. The procedures change its code or ramo, duplicate it
' under a new code, or copy it to another company. configuracoes fills the company and ramo combo
' boxes from the database, so pLigacao must already hold a connection string when it is called.
' The radio buttons enable the matching group boxes. btOk_Click then validates the choice, picks
' the procedure and its parameters, runs it, and closes with DialogResult.OK only when execution
' reports success.
Imports System.Data.SqlClient

Namespace Apoio
Public Class MudarApolice

    Private _stAgente As String
    Private _stCompanhia As String
    Private _stIDRamo As String
    Private _stIDApolice As String

    ''' <summary>
    ''' The four identifiers name the source policy; they are stored unchanged and become the first
    ''' four parameters of whichever procedure btOk_Click runs.
    ''' </summary>
    Sub New(ByVal stAgenteAux As String, ByVal stCompanhiaAux As String, ByVal stIDRamoAux As String, _
            ByVal stIDApoliceAux As String)
        MyBase.New()
        InitializeComponent()

        _stAgente = stAgenteAux
        _stCompanhia = stCompanhiaAux
        _stIDRamo = stIDRamoAux
        _stIDApolice = stIDApoliceAux
    End Sub

    ''' <summary>
    ''' Each combo gets its own Ligacao carrying the form's connection string. Single quotes in the
    ''' filter values are doubled so they stay inside the SQL string literals.
    ''' </summary>
    Public Sub configuracoes()
        With cbCompanhia
            .pLigacao = New seguros.BD.Ligacao()
            .pLigacao.ligacaoString = pLigacao.ligacaoString

            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
            .pWhereSQL = "IDAgente='" & Replace(_stIDAgente, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim _srCampo1 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura()
            _srCampo1.blTipoInteiro = False
            _srCampo1.stCampoSQL = "IDCompanhia"
            .pCampo1 = _srCampo1
            Dim _srCampo2 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura()
            _srCampo2.blTipoInteiro = False
            _srCampo2.stCampoSQL = "nomeAbreviado"
            .pCampo2 = _srCampo2

            .mPreencheLista(True)

            ' Only the company list preselects its first entry; the ramo list may stay unselected
            ' (pPodeSerNulo), meaning the current ramo is kept.
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With

        With cbRamo
            .pLigacao = New seguros.BD.Ligacao()
            .pLigacao.ligacaoString = pLigacao.ligacaoString

            .pPodeSerNulo = True
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDRamo, nome FROM ramos"
            ' Ramos are filtered by the policy's current company, not by the company chosen in
            ' cbCompanhia.
            .pWhereSQL = "IDAgente='" & Replace(_stIDAgente, "'", "''") & "' AND IDCompanhia='" & Replace(_stCompanhia, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim _srCampo1 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura()
            _srCampo1.blTipoInteiro = False
            _srCampo1.stCampoSQL = "IDRamo"
            .pCampo1 = _srCampo1
            Dim _srCampo2 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura()
            _srCampo2.blTipoInteiro = False
            _srCampo2.stCampoSQL = "nome"
            .pCampo2 = _srCampo2

            .mPreencheLista(True)
        End With
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        If rbDuplicarAlterar.Checked Then
            'para duplicar ou alterar o ID
            If rbDuplicar.Checked And txIDApolice.Text.Trim = "" Then
                'foi seleccionado a opção duplicar a apólice com um novo código/número
                MessageBox.Show("Tem de preencher o novo código/número", AssemblyInfo.Title, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' A blank code passes only when an enabled cbRamo has a ramo chosen, that is, a change
            ' of ramo alone.
            If txIDApolice.Text.Trim = "" And (cbRamo.Enabled And IsNothing(cbRamo.mValor1Seleccionado)) Then
                'foi seleccionado a opção alterar apenas o ramo mas não foi seleccionado um ramo
                MessageBox.Show("Tem de preencher o novo código/número ou tem de escolher um novo ramo", _
                                AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Else
            'para copiar para uma nova companhia
            If cbCompanhia.mValor1Seleccionado Is Nothing Then
                MessageBox.Show("Tem de seleccionar uma companhia", AssemblyInfo.Title, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If

        ' All validation happens before the connection is opened, so rejected input never opens
        ' it.
        If Not pLigacao.abrir Then Exit Sub

        Dim blErro As Boolean
        Dim _stNovoRamo As String = _stIDRamo
        Dim _stParamIDNovo, _stIDNovo, _stStoredProcedure As String

        If rbDuplicarAlterar.Checked Then
            _stParamIDNovo = "PIDNovaApolice"
            ' The new ID defaults to the current policy ID. For example, policy A1 in ramo R1,
            ' blank code and R2 selected calls apolices_alterarCod with PIDNovaApolice A1 and
            ' PIDNovoRamo R2.
            _stIDNovo = _stIDApolice
            If txIDApolice.Text.Trim <> "" Then _stIDNovo = txIDApolice.Text
            If rbAlterar.Checked Then
                'para apenas alterar o código/número da apólice
                _stStoredProcedure = "apolices_alterarCod"
                If Not IsNothing(cbRamo.mValor1Seleccionado) Then _stNovoRamo = cbRamo.mValor1SeleccionadoStr(True)
            Else
                'para duplicar a apólice com um novo código/numero
                _stStoredProcedure = "apolices_duplicar"
            End If
        Else
            ' When copying to another company, the fifth parameter is named PIDNovaCompanhia and
            ' carries the selected company ID instead of a policy ID.
            _stParamIDNovo = "PIDNovaCompanhia"
            _stIDNovo = CStr(cbCompanhia.mValor1Seleccionado())
            _stStoredProcedure = "apolices_copiarComp"
        End If
        Dim _cmdCmd As New SqlCommand(_stStoredProcedure, pLigacao.conexao)
        _cmdCmd.CommandType = CommandType.StoredProcedure
        'inserir os parametros
        With _cmdCmd.Parameters
            .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stAgente))
            .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stCompanhia))
            .Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
            .Add(criarParametro("PIDApolice", SqlDbType.NVarChar, _stIDApolice))
            .Add(criarParametro(_stParamIDNovo, SqlDbType.NVarChar, _stIDNovo))
            ' PIDNovoRamo is added only for apolices_alterarCod; the other two procedures receive
            ' five parameters.
            If rbDuplicarAlterar.Checked And rbAlterar.Checked Then
                .Add(criarParametro("PIDNovoRamo", SqlDbType.NVarChar, _stNovoRamo))
            End If
        End With

        Dim _objConsultar As New seguros.BD.Consultar
        ' A False result from executarReader is treated as failure: the connection is closed
        ' before the error is shown, and the dialog stays open for another attempt.
        blErro = _objConsultar.executarReader(_cmdCmd)
        If Not blErro Then
            pLigacao.fechar()
            _objConsultar.mostraErro(True)
            Exit Sub
        End If
        pLigacao.fechar()

        ' Callers can take DialogResult.OK to mean the procedure ran.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only rbDuplicarAlterar is handled, but it also fires when choosing another radio unchecks
    ''' it, so both group boxes follow the current choice.
    ''' </summary>
    Private Sub radios_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDuplicarAlterar.CheckedChanged
        Me.grDuplicar.Enabled = rbDuplicarAlterar.Checked
        Me.grCompanhia.Enabled = rbCopiarCompanhia.Checked
    End Sub

    Private Sub rbRadiosCodigo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDuplicar.CheckedChanged, _
                                                        rbAlterar.CheckedChanged
        ' The ramo combo is enabled only when the event comes from rbAlterar, since only the alter
        ' procedure takes a new ramo.
        Me.cbRamo.Enabled = sender Is rbAlterar
    End Sub

End Class
End Namespace
