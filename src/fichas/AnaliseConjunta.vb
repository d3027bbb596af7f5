' Collects filter choices for a joint analysis report and opens the report with a Crystal Reports
' selection formula. The constructor lists the tables whose creation date can be filtered.
' configuracoes loads the lookup combos from the database. btImprimir_Click validates the input,
' checks that a typed policy exists and that the module licence allows the chosen filters, then
' builds the formula through addCampo before passing it on. addCampo and btImprimir_Click share
' _stWhereCrystal and _arCamposNoWhere, which are reset at the start of each print.
Imports stdole
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Namespace fichas
Public Class AnaliseConjunta
    Inherits seguros.Quaritix.QuaritixForm


    ''' <summary>
    ''' Crystal selection formula built by addCampo, e.g. {apolices.IDAgente} = 'A1' AND
    ''' {ramos.IDRamo} = 'AU'; an empty string means no condition.
    ''' </summary>
    Private _stWhereCrystal As String
    ''' <summary>
    ''' Names of the fields used in _stWhereCrystal, added once per print and passed with the
    ''' formula to sAbrirLista.
    ''' </summary>
    Private _arCamposNoWhere As New ArrayList

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Each entry's first value is the table name that the date filter puts before .dtCriacao;
        ' the second value is the label shown in the list.
        With cbTabela.Items
            .Add(New Quaritix.ListaElemento("entidades", "Tomadores/Segurados", True))
            .Add(New Quaritix.ListaElemento("companhias", "Companhias", True))
            .Add(New Quaritix.ListaElemento("ramos", "Ramos", True))
            .Add(New Quaritix.ListaElemento("apolices", "Apólices", True))
            .Add(New Quaritix.ListaElemento("credores", "Credores", True))
            .Add(New Quaritix.ListaElemento("colaboradores", "Colaboradores", True))
        End With
        ' Selecting the first entry keeps SelectedItem set, which the DirectCast in
        ' btImprimir_Click relies on.
        cbTabela.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Loads the five lookup combos. Call it only after pLigacao and _stIDAgente are set, because
    ''' every combo uses the connection and three of the queries filter by the agent.
    ''' </summary>
    Public Sub configuracoes()
        With cbCompanhia
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCompanhia, nomeAbreviado FROM companhias"
            .pWhereSQL = "IDAgente='" & _stIDAgente & "'"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As New Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDCompanhia"
            .pCampo1 = srCampo1

            Dim srCampo2 As New Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nomeAbreviado"
            .pCampo2 = srCampo2

            'preencher lista
            .mPreencheLista(True)
        End With

        With cbRamo
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDRamo, nome FROM ramos"
            .pWhereSQL = "" 'um ramo é global
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As New Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDRamo"
            .pCampo1 = srCampo1

            Dim srCampo2 As New Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2

            'preencher lista
            .mPreencheLista(True)
        End With

        With cbColaborador
            ' The collaborator combo gets its own Ligacao built from the same connection string,
            ' instead of sharing pLigacao like the other combos.
            .pLigacao = New seguros.BD.Ligacao
            .pLigacao.ligacaoString = pLigacao.ligacaoString

            ' Nullable so the report can run without a collaborator; no WHERE filter is set here,
            ' unlike the agent-filtered combos.
            .pPodeSerNulo = True

            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDColaborador, nome FROM colaboradores"
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As New Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDColaborador"
            .pCampo1 = srCampo1

            Dim srCampo2 As New Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2

            .pMostraSoCampo2 = True

            'preencher lista
            .mPreencheLista(True)
        End With

        With cbTomador
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDEntidade, nome FROM entidades"
            .pWhereSQL = "IDAgente='" & _stIDAgente & "'" 'filtra por agente (senão teria de filtrar por seguradora)
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As New Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDEntidade"
            .pCampo1 = srCampo1

            Dim srCampo2 As New Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2

            'preencher lista
            .mPreencheLista(True)
        End With

        With cbCredor
            .pLigacao = pLigacao
            .pTamanhoCampo = 5
            .pSelectSQL = "SELECT IDCredor, nome FROM credores"
            .pWhereSQL = "IDAgente='" & _stIDAgente & "'" 'filtrar por agente
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            Dim srCampo1 As New Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo1.blTipoInteiro = False
            srCampo1.stCampoSQL = "IDCredor"
            .pCampo1 = srCampo1

            Dim srCampo2 As New Quaritix.QuaritixComboBox._srCamposEstructura
            srCampo2.blTipoInteiro = False
            srCampo2.stCampoSQL = "nome"
            .pCampo2 = srCampo2

            'preencher lista
            .mPreencheLista(True)
        End With
    End Sub
    ''' <summary>
    ''' Appends one condition to _stWhereCrystal and records the field name; dates become Crystal
    ''' DATE literals and other values become quoted strings.
    ''' </summary>
    Private Sub addCampo(ByVal stCampoAux As String, ByVal stValorAux As String, Optional ByVal blDataAux As Boolean = False, Optional ByVal stOperadorAux As String = "=")
        ' Empty values add no condition, so an unselected combo or a blank box does not narrow the
        ' report.
        If stValorAux = "" Then Exit Sub

        'se for a data, no exemplo da dt.fim e dt.inicio, nao irei acrescentar o campo duas vezes na string de sql
        If blDataAux Then If _arCamposNoWhere.IndexOf(stCampoAux) < 0 Then _arCamposNoWhere.Add(stCampoAux)
        ' Non-date fields are recorded on every call; btImprimir_Click calls each of them once per
        ' print.
        If Not blDataAux Then _arCamposNoWhere.Add(stCampoAux)

        ' The braces turn the name into a Crystal field reference.
        stCampoAux = "{" & stCampoAux & "}"
        ' Conditions are joined with AND, so every filled filter must match.
        If _stWhereCrystal <> "" Then _stWhereCrystal = _stWhereCrystal & " AND "
        If blDataAux Then
            ' The text is converted by VB's implicit conversion and then written as
            ' DATE(year,month,day), so the formula does not depend on the locale's date format.
            Dim dtValor As DateTime = stValorAux
            _stWhereCrystal = _stWhereCrystal & stCampoAux & " " & stOperadorAux & " DATE(" & _
                            dtValor.Year & "," & dtValor.Month & "," & dtValor.Day & ")"
        Else
            ' Text values are wrapped in single quotes, with inner quotes doubled, so O'Neil
            ' becomes 'O''Neil'.
            _stWhereCrystal = _stWhereCrystal & stCampoAux & " " & stOperadorAux & " '" & Replace(stValorAux, "'", "''") & "'"
        End If
    End Sub

    Private Sub btFechar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub cbCompanhia_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCompanhia.Leave
        ' Each time focus leaves the company box, the agent, the chosen company ID and cbRamo are
        ' handed to prepararRamo.
        prepararRamo(True, _stIDAgente, cbCompanhia.mValor1SeleccionadoStr(True), cbRamo)
    End Sub

    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click
        'validar dados preenchidos
        Dim stErros As String = ""
        ' Plain And (not AndAlso) runs both date checks, so the messages for both fields collect
        ' in stErros.
        Dim blResultado As Boolean = dataValida(txDtInicio.Text, "Dt.Inicio", stErros) And _
                                    dataValida(txDtFim.Text, "Dt.Fim", stErros)
        ' Adds a line break only when there are date errors, keeping them apart from the messages
        ' appended below.
        If stErros <> "" Then stErros = stErros & vbCrLf

        ' The policy lookup filters by company and branch, so both must be chosen whenever a
        ' policy is typed.
        If txIDApolice.Text <> "" And _
            (IsNothing(cbCompanhia.mValor1Seleccionado) Or _
            IsNothing(cbRamo.mValor1Seleccionado)) Then

            blResultado = False
            stErros = stErros & "- Se preencheu uma apólice, tem de escolher uma companhia e um ramo"
        End If

        'verificar a apólice
        If txIDApolice.Text <> "" And blResultado Then
            Dim stSQL As String = "SELECT IDApolice " & _
                "FROM apolices " & _
                "WHERE (IDAgente = @IDAgente) AND " & _
                            "(IDCompanhia = @IDCompanhia) AND " & _
                            "(IDRamo = @IDRamo) AND " & _
                            "(IDApolice = @IDApolice)"

            Dim comandoTmp As New System.Data.SqlClient.SqlCommand(stSQL, pLigacao.conexao)
            ' Concatenating with "" turns a Nothing value into an empty string before it becomes a
            ' parameter.
            comandoTmp.Parameters.AddWithValue("@IDAgente", _stIDAgente & "")
            comandoTmp.Parameters.AddWithValue("@IDCompanhia", cbCompanhia.mValor1SeleccionadoStr(True) & "")
            comandoTmp.Parameters.AddWithValue("@IDRamo", cbRamo.mValor1SeleccionadoStr(True) & "")
            comandoTmp.Parameters.AddWithValue("@IDApolice", txIDApolice.Text & "")

            ' If the connection cannot open, the click ends with no message and no report.
            If Not pLigacao.abrir() Then Exit Sub

            Dim consulta As New BD.Consultar
            ' valor starts as the typed ID and is passed to executarReader; the check below reads
            ' whatever it holds afterwards.
            Dim valor As Object = txIDApolice.Text

            If Not consulta.executarReader(comandoTmp, valor) Then
                consulta.mostraErro(True)
                pLigacao.fechar()
            End If
            pLigacao.fechar()

            ' If the value left after the lookup differs from the typed ID, the policy is reported
            ' as missing.
            If CStr(valor) <> txIDApolice.Text Then
                stErros = stErros & "- A apólice não existe"
                blResultado = False
            End If
        End If

        mostrarErroValidacao(blResultado, stErros)

        If Not blResultado Then Exit Sub

        'verificar se existem permissoes
        '20 = "analise conjunta"
        'a = analise conjunta
        Dim blPedidoPagamento As Boolean = (Not IsNothing(cbTomador.mValor1Seleccionado()) Or _
                            Not IsNothing(cbCredor.mValor1Seleccionado()) Or _
                            Not IsNothing(cbColaborador.mValor1Seleccionado) Or _
                            txDtInicio.Text <> "" Or _
                            txDtFim.Text <> "")

        ' Without the module licence, only company, branch and policy may be filled; any tomador,
        ' credor, colaborador or date filter stops the print with a notice.
        If Not _lcLicenca.mLerLicencaModulo(20, "a") And blPedidoPagamento Then
            MessageBox.Show("Não tem permissões para executar este modulo. Contacte a Quaritix em www.quaritix.pt" & vbCrLf & _
                            "No entanto, a titulo de demonstração, preencha apenas a Companhia e/ou o Ramo.", _
                            AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Exit Sub
        End If

        'construir a where string
        _stWhereCrystal = ""
        ' Both shared fields are reset so that conditions from a previous print do not carry over.
        _arCamposNoWhere.Clear()
        ' The agent condition comes first, so it leads the formula whenever the agent ID is not
        ' empty.
        addCampo("apolices.IDAgente", _stIDAgente, False)
        addCampo("companhias.IDCompanhia", cbCompanhia.mValor1SeleccionadoStr(True), False)
        addCampo("ramos.IDRamo", cbRamo.mValor1SeleccionadoStr(True), False)

        addCampo("apolices.IDApolice", txIDApolice.Text, False)
        addCampo("entidades.IDEntidade", cbTomador.mValor1SeleccionadoStr(True), False)
        addCampo("credores.IDCredor", cbCredor.mValor1SeleccionadoStr(True), False)
        addCampo("colaboradores.IDColaborador", cbColaborador.mValor1SeleccionadoStr(True), False)

        ' The chosen table's name goes before dtCriacao, e.g. apolices.dtCriacao; the start and
        ' end dates use the same field, which addCampo records only once.
        addCampo(DirectCast(cbTabela.SelectedItem, seguros.Quaritix.ListaElemento).pValor1.ToString & ".dtCriacao", txDtInicio.Text, True, ">=")
        addCampo(DirectCast(cbTabela.SelectedItem, seguros.Quaritix.ListaElemento).pValor1.ToString & ".dtCriacao", txDtFim.Text, True, "<=")


        'preparar descricao
        Dim listaDescricao As New SortedList

        ' Labels of the chosen filters joined with commas, e.g. Condição: Companhia: X, Ramo: Y;
        ' it stays empty when nothing is chosen.
        Dim stDescricao As String = ""
        If Not IsNothing(cbCompanhia.mValor1Seleccionado()) Then
            stDescricao = "Companhia: " & cbCompanhia.mValor2SeleccionadoStr(True)
        End If
        If Not IsNothing(cbRamo.mValor1Seleccionado()) Then
            If stDescricao <> "" Then stDescricao = stDescricao & ", "
            stDescricao = stDescricao & "Ramo: " & cbRamo.mValor2SeleccionadoStr(True)
        End If
        If txIDApolice.Text <> "" Then
            If stDescricao <> "" Then stDescricao = stDescricao & ", "
            stDescricao = stDescricao & "Apólice: " & txIDApolice.Text
        End If
        If Not IsNothing(cbTomador.mValor1Seleccionado()) Then
            If stDescricao <> "" Then stDescricao = stDescricao & ", "
            stDescricao = stDescricao & "Tomador: " & cbTomador.mValor2SeleccionadoStr(True)
        End If
        If Not IsNothing(cbCredor.mValor1Seleccionado()) Then
            If stDescricao <> "" Then stDescricao = stDescricao & ", "
            stDescricao = stDescricao & "Credor: " & cbCredor.mValor2SeleccionadoStr(True)
        End If
        If Not IsNothing(cbColaborador.mValor1Seleccionado()) Then
            If stDescricao <> "" Then stDescricao = stDescricao & ", "
            stDescricao = stDescricao & "Colaborador: " & cbColaborador.mValor2SeleccionadoStr(True)
        End If
        If txDtInicio.Text <> "" Or txDtFim.Text <> "" Then
            If stDescricao <> "" Then stDescricao = stDescricao & ", "
            ' When only one date is filled, the other side prints empty, e.g. "de X a ".
            stDescricao = stDescricao & "Com dt.Criação da tabela " & cbTabela.Text & " de " & txDtInicio.Text & " a " & txDtFim.Text
        End If

        If stDescricao <> "" Then
            stDescricao = "Condição: " & stDescricao
        End If
        ' The report receives the text under the key DESCRICAO, even when it is empty.
        listaDescricao.Add("DESCRICAO", stDescricao)
        ' The formula, the description and the field list go to sAbrirLista together with the
        ' connection and the window.
        seguros.Apoio.relatorios.sAbrirLista(pLigacao, pJanela, ModoEdicao.Actualizar, _stWhereCrystal, Nothing, listaDescricao, _arCamposNoWhere)
    End Sub

    Private Sub btAjuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        ' Opens the help under the analiseConjunta key.
        abrirAjuda(Me, "analiseConjunta")
    End Sub

End Class
End Namespace
