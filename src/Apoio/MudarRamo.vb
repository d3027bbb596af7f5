' A dialog that acts on one branch, keyed by the agent, company and branch ID given to the
' constructor: it can change that branch's code, duplicate it under a new code, or copy it to
' another company of the current agent. configuracoes fills the company combo used by the copy
' option. btOk_Click validates the chosen option, runs the matching stored procedure over
' pLigacao, and closes with DialogResult.OK only when the procedure succeeds. The radio handler
' enables the group box of the active option.
Namespace Apoio
Public Class MudarRamo

#Region " Var"
    Dim _stAgente As String
    Dim _stCompanhia As String
    ''' <summary>
    ''' These three values identify the source branch and are sent as PIDAgente, PIDCompanhia and
    ''' PIDRamo to every procedure.
    ''' </summary>
    Dim _stIDRamo As String
#End Region

#Region " Construtor"
    Public Sub New(ByVal stAgenteAux As String, ByVal stCompanhiaAux As String, ByVal stIDRamoAux As String)

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        _stAgente = stAgenteAux
        _stCompanhia = stCompanhiaAux
        _stIDRamo = stIDRamoAux

    End Sub
#End Region

#Region "Configurar comboBox"
    ' ---------------------------------------------
    ' PREENCHE A COMBO COM
    ' AS COMPANHIAS DO AGENTE AFIXADO NA MASCARA
    ' ---------------------------------------------
    Public Sub configuracoes()
        With cbCompanhia
            .pLigacao = New seguros.BD.Ligacao
            ' The combo gets its own Ligacao that copies only the form's connection string.
            .pLigacao.ligacaoString = pLigacao.ligacaoString
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
            ' Single quotes are doubled so the agent ID stays inside the SQL string literal, e.g.
            ' a'b becomes a''b.
            .pWhereSQL = "IDAgente='" & Replace(Funcoes._stIDAgente, "'", "''") & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing
            Dim campoAux1 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            campoAux1.blTipoInteiro = False
            campoAux1.stCampoSQL = "IDCompanhia"
            Dim campoAux2 As New seguros.Quaritix.QuaritixComboBox._srCamposEstructura
            campoAux2.blTipoInteiro = False
            campoAux2.stCampoSQL = "nomeAbreviado"
            .pCampo1 = campoAux1
            .pCampo2 = campoAux2
            .mPreencheLista(True)
            ' Preselects the first company when the agent has any, so the copy option passes
            ' validation without a click.
            If .Items.Count > 0 Then
                .SelectedIndex = 0
            End If

        End With
    End Sub
#End Region

#Region "Confirmar"
    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        ' ------------------------
        ' VALIDACOES
        ' ------------------------
        If rbDuplicarAlterar.Checked Then
            ' Trim rejects a code made only of spaces, but the untrimmed text is what gets sent.
            If txIDRamo.Text.Trim = "" Then
                MessageBox.Show("Tem de preencher o Novo código", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Else
            If cbCompanhia.mValor1Seleccionado() Is Nothing Then
                MessageBox.Show("Tem de seleccionar uma companhia", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If
        ' ------------------------
        ' ABRE LIGACAO
        ' ------------------------
        If pLigacao.abrir = False Then
            ' A failed open leaves the dialog open and shows no message here.
            Exit Sub
        End If
        ' ------------------------
        ' EXECUTA COMANDO
        ' ------------------------
        Dim Consultar As seguros.BD.Consultar
        Dim comando As SqlClient.SqlCommand
        Dim stSP As String
        Dim stNomeParametro As String
        Dim stValor As String

        ' Only the fourth parameter's name and value and the procedure name differ: Alterar uses
        ' ramos_alterarCod, otherwise ramos_duplicar, both with PIDNovoRamo; the copy option uses
        ' ramos_copiarComp with PIDNovaCompanhia.
        If rbDuplicarAlterar.Checked Then
            stNomeParametro = "PIDNovoRamo"
            stValor = txIDRamo.Text
            If rbAlterar.Checked Then
                stSP = "ramos_alterarCod"
            Else
                stSP = "ramos_duplicar"
            End If
        Else
            stNomeParametro = "PIDNovaCompanhia"
            stValor = CStr(cbCompanhia.mValor1Seleccionado())
            stSP = "ramos_copiarComp"
        End If

        comando = New SqlClient.SqlCommand(stSP, pLigacao.conexao)
        comando.CommandType = CommandType.StoredProcedure
        With comando.Parameters
            .Add(Funcoes.criarParametro("PIDAgente", SqlDbType.NVarChar, _stAgente))
            .Add(Funcoes.criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stCompanhia))
            .Add(Funcoes.criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
            .Add(Funcoes.criarParametro(stNomeParametro, SqlDbType.NVarChar, stValor))
        End With
        Consultar = New seguros.BD.Consultar
        ' The connection is closed on both the failure and success paths before the dialog reacts.
        If Consultar.executarReader(comando) = False Then
            pLigacao.fechar()
            Consultar.mostraErro(True)
            Exit Sub
        End If

        pLigacao.fechar()

        ' ------------------------
        ' FECHA
        ' ------------------------
        Me.DialogResult = DialogResult.OK
        ' Reached only after the procedure succeeded, so the caller can treat OK as "the change
        ' was made".
        Me.Close()
    End Sub
#End Region

#Region "RadioButtons"
    ''' <summary>
    ''' Both group boxes are reset from the radios' current state each time rbDuplicarAlterar
    ''' changes.
    ''' </summary>
    Private Sub radios_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDuplicarAlterar.CheckedChanged
        grDuplicar.Enabled = rbDuplicarAlterar.Checked()
        grCompanhia.Enabled = rbCopiarCompanhia.Checked()
    End Sub
#End Region

End Class
End Namespace
