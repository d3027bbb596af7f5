' Loads a Crystal Reports file into the crvRelatorio viewer of an MDI child window. Every table of
' the report and of its subreports is pointed at the database configured in Funcoes, then filter
' fields are checked and parameters, formulas and a record selection formula are applied. The
' shared sAbrirRelatorio reuses or creates the window, copies its arguments into the instance
' properties and only then calls mChamarRelatorio, so those properties are the state the two steps
' share. Failures are returned as False with pUltimoErro, pUltimaExcepcao and pUltimoErroTipo set,
' and sAbrirRelatorio then calls mMostraErro.
Imports seguros.Apoio
Imports seguros.Quaritix
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class Impressao
    Inherits QuaritixForm

#Region "Variáveis de instância"
    Private _stRelatorioNome As String
    Private _stRelatorioFicheiro As String
    ''' <summary>
    ''' Qualified TABLE.FIELD names used by the filter. mChamarRelatorio upper-cases the entries in
    ''' place, so the caller's own list is changed.
    ''' </summary>
    Private _alListaCamposWhere As ArrayList
    ''' <summary>
    ''' Values keyed by report parameter name, matched with the list's own key comparison and no
    ''' case change.
    ''' </summary>
    Private _slParametros As SortedList
    ''' <summary>
    ''' Values keyed by upper-case formula name. Each value becomes a quoted Crystal string literal.
    ''' </summary>
    Private _slFormulas As SortedList
    Private _stWhereCrystal As String
    Private _blMostraGrupos As Boolean
#End Region

#Region "Métodos de instância"

    Public Property pRelatorioNome() As String
        Get
            Return _stRelatorioNome
        End Get
        Set(ByVal Value As String)
            ' Setting the name also sets the window caption.
            _stRelatorioNome = Value
            Me.Text = _stRelatorioNome
        End Set
    End Property

    Public Property pRelatorioFicheiro() As String
        Get
            Return _stRelatorioFicheiro
        End Get
        Set(ByVal Value As String)
            _stRelatorioFicheiro = Value
        End Set
    End Property

    Public Property pCamposNoWhere() As ArrayList
        Get
            Return _alListaCamposWhere
        End Get
        Set(ByVal Value As ArrayList)
            _alListaCamposWhere = Value
        End Set
    End Property

    Public Property pParametros() As SortedList
        Get
            Return _slParametros
        End Get
        Set(ByVal Value As SortedList)
            _slParametros = Value
        End Set
    End Property

    Public Property pFormulas() As SortedList
        Get
            Return _slFormulas
        End Get
        Set(ByVal Value As SortedList)
            _slFormulas = Value
        End Set
    End Property

    Public Property pWhereCrystal() As String
        Get
            Return _stWhereCrystal
        End Get
        Set(ByVal Value As String)
            _stWhereCrystal = Value
        End Set
    End Property

    Public Property pMostraGrupos() As Boolean
        Get
            Return _blMostraGrupos
        End Get
        Set(ByVal Value As Boolean)
            _blMostraGrupos = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when the report reaches the viewer. The early Exit Function paths and both
    ''' Catch blocks fall through and return the default False.
    ''' </summary>
    Public Function mChamarRelatorio() As Boolean
        Dim liContaCampos As Integer,
            i As Integer,
            rpRelatorio As ReportDocument,
            rpSubRelatorio As ReportDocument,
            apApoio As Apoio.Estado,
            tbCrystal As Table,
            tliCrystal As TableLogOnInfo,
            cciCrystal As ConnectionInfo,
            ffdCrystal As FormulaFieldDefinition,
            eExcep As LoadSaveReportException,
            ex As Exception,
            ro As ReportObject,
            dfdCrystal As DatabaseFieldDefinition,
            pdCrystal As ParameterDiscreteValue,
            pfCrystal As ParameterFieldDefinition,
            pvCrystal As ParameterValues

        ' This only warns when the server's database name differs from the configured one.
        ' Answering No exits with False without setting any error property.
        If Apoio.servidor._stNomeBD.ToUpper <> Funcoes._stBaseDadosBD.ToUpper Then
            If MessageBox.Show("A sua base de dados não se chama " & servidor._stNomeBD & ", sendo assim, senão pediu a adaptação dos relatórios à Quaritix, estes só estão preparados para imprimir com uma base de dados com o nome: " & servidor._stNomeBD & ". Quer continuar a imprimir?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Function
        End If

        If Not Funcoes.ExisteFicheiro(_stRelatorioFicheiro) Then
            Me.pUltimoErro = "Ficheiro " & _stRelatorioFicheiro & " não encontrado."
            Me.pUltimaExcepcao = ""
            Me.pUltimoErroTipo = "Leitura de relatório"
            Exit Function
        End If

        ' A report needs a file, a name and at least one of the filter field list or the parameter
        ' list.
        If _stRelatorioFicheiro = "" Or _stRelatorioNome = "" Or (IsNothing(_alListaCamposWhere) And IsNothing(_slParametros)) Then
            Me.pUltimoErro = "Configurações internas erradas."
            Me.pUltimaExcepcao = "Consulte o fornecedor."
            Me.pUltimoErroTipo = "Configuração de relatório"
            Exit Function
        End If

        rpRelatorio = New ReportDocument
        apApoio = New Apoio.Estado
        apApoio.Show("A configurar/abrir relatório." & vbCrLf & _
                     "Por favor aguarde...", True)

        ' Upper-casing here lets the IndexOf test below compare against TABLE.FIELD names that are
        ' also upper-cased.
        If Not IsNothing(_alListaCamposWhere) Then
            For i = 0 To _alListaCamposWhere.Count - 1
                _alListaCamposWhere(i) = CType(_alListaCamposWhere(i), String).ToUpper
            Next
        End If

        Try
            rpRelatorio.Load(_stRelatorioFicheiro)

            ' Each table's LogOnInfo is modified and then reapplied, because the connection stored
            ' in the file is replaced by the configured server, database and credentials.
            For Each tbCrystal In rpRelatorio.Database.Tables
                tliCrystal = tbCrystal.LogOnInfo
                cciCrystal = tliCrystal.ConnectionInfo
                With cciCrystal
                    .ServerName = Funcoes._stServidorBD
                    .DatabaseName = Funcoes._stBaseDadosBD
                    .UserID = Funcoes._stUtilizadorBD
                    .Password = Funcoes._stPasswordBD
                End With
                tbCrystal.ApplyLogOnInfo(tliCrystal)

                If Not IsNothing(_alListaCamposWhere) Then
                    For Each dfdCrystal In tbCrystal.Fields
                        ' The counter only rises for fields of main-report tables that appear in
                        ' the list. With {"CLIENTES.NOME","CLIENTES.NIF"}, both found, it reaches
                        ' 2 and equals Count. A duplicate entry is matched once per field, so the
                        ' count would then fall short.
                        If _alListaCamposWhere.IndexOf(tbCrystal.Name.ToUpper & "." & dfdCrystal.Name.ToUpper) >= 0 Then
                            liContaCampos += 1
                        End If
                    Next
                End If
            Next

            rpSubRelatorio = New ReportDocument

            ' Subreports keep their own table connections, so each one is opened by name and given
            ' the same logon details. Its fields are not counted for the filter check.
            For Each ro In rpRelatorio.ReportDefinition.ReportObjects
                If TypeOf ro Is SubreportObject Then
                    rpSubRelatorio = rpRelatorio.OpenSubreport(CType(ro, SubreportObject).SubreportName)
                    For Each tbCrystal In rpSubRelatorio.Database.Tables
                        tliCrystal = tbCrystal.LogOnInfo
                        cciCrystal = tliCrystal.ConnectionInfo
                        With cciCrystal
                            .ServerName = Funcoes._stServidorBD
                            .DatabaseName = Funcoes._stBaseDadosBD
                            .UserID = Funcoes._stUtilizadorBD
                            .Password = Funcoes._stPasswordBD
                        End With
                        tbCrystal.ApplyLogOnInfo(tliCrystal)
                    Next
                End If
            Next

            If Not IsNothing(_alListaCamposWhere) Then
                ' Any filter field the report lacks makes the count smaller than the list. This
                ' Return still runs the Finally block, which disposes the unused document.
                If (liContaCampos <> _alListaCamposWhere.Count) Then
                    Me.pUltimoErro = "Escolheu campos do filtro que não existem no relatório."
                    Me.pUltimaExcepcao = _
                        "Provavelmente está a chamar o relatório errado, no entanto tem duas opções: " & vbCrLf & _
                        "- Retire condições do filtro ou " & vbCrLf & _
                        "- Edite o relatório e acrescente os campos com condições no filtro"
                    Me.pUltimoErroTipo = "Leitura de relatório"
                    Return False
                End If
            End If

            If Not IsNothing(_slParametros) Then
                pvCrystal = New ParameterValues

                ' One ParameterValues object is reused. It is cleared before each parameter, so
                ' only that parameter's single discrete value gets applied.
                For Each pfCrystal In rpRelatorio.DataDefinition.ParameterFields
                    If _slParametros.IndexOfKey(pfCrystal.Name) >= 0 Then
                        pvCrystal.Clear()
                        pdCrystal = New ParameterDiscreteValue
                        pdCrystal.Value = _slParametros(pfCrystal.Name)
                        pvCrystal.Add(pdCrystal)
                        rpRelatorio.DataDefinition.ParameterFields(pfCrystal.Name).ApplyCurrentValues(pvCrystal)
                    End If
                Next
            End If

            For Each ffdCrystal In rpRelatorio.DataDefinition.FormulaFields
                If ffdCrystal.Name.ToUpper = "AGENTENOME" Then
                    ' Embedded double quotes are doubled to form a Crystal string literal: He said
                    ' "hi" becomes "He said ""hi""".
                    ffdCrystal.Text = """" & Funcoes._fmPrincipal.Agente.Text.Replace("""", """""") & """"
                End If

                If Not IsNothing(_slFormulas) Then
                    ' This runs after the AGENTENOME check, so an AGENTENOME entry in the list
                    ' overrides the agent text. The key must already be upper case, since the
                    ' lookup uses the upper-cased formula name.
                    If _slFormulas.IndexOfKey(ffdCrystal.Name.ToUpper) >= 0 Then
                        ffdCrystal.Text = """" & CType(_slFormulas(ffdCrystal.Name.ToUpper), String).Replace("""", """""") & """"
                    End If
                End If
            Next

            ' When the string is empty, the selection formula saved in the report file stays in
            ' effect.
            If _stWhereCrystal <> "" Then
                rpRelatorio.RecordSelectionFormula = _stWhereCrystal
            End If

            ' A reused window still holds its previous document, which is closed and disposed
            ' before the new one replaces it.
            If TypeOf crvRelatorio.ReportSource Is ReportDocument Then
                CType(crvRelatorio.ReportSource, ReportDocument).Close()
                CType(crvRelatorio.ReportSource, ReportDocument).Dispose()
            End If
            crvRelatorio.ReportSource = rpRelatorio
            crvRelatorio.DisplayGroupTree = _blMostraGrupos
            Return True

        Catch eExcep
            ' The wait window is hidden here and closed in Finally on every path.
            apApoio.Hide()
            Me.pUltimoErro = "Erro de configuração."
            Me.pUltimaExcepcao = eExcep.Message
            Me.pUltimoErroTipo = "Leitura de relatório"

        Catch ex
            apApoio.Hide()
            Me.pUltimoErro = "Erro geral."
            Me.pUltimaExcepcao = ex.Message
            Me.pUltimoErroTipo = "Leitura de relatório"

        Finally
            apApoio.Close()
            ' Once the document has become the viewer's source, the viewer owns it. On any path
            ' that did not reach that point it is released here.
            If crvRelatorio.ReportSource IsNot rpRelatorio Then
                rpRelatorio.Close()
                rpRelatorio.Dispose()
            End If
        End Try

    End Function
#End Region

#Region "Métodos de classe"
    ''' <summary>
    ''' Refuses to print when the filter reports it cannot, showing the filter's own message.
    ''' Otherwise it passes the filter's selection formula and field list to the overload below.
    ''' </summary>
    Shared Sub sAbrirRelatorio(ByVal slParametrosAux As SortedList, _
                               ByVal slFormulasAux As SortedList, _
                               ByVal fuFiltroAux As recursos.filtroUso, _
                               ByVal stRelatorioFicheiroAux As String, _
                               ByVal stRelatorioNomeAux As String, _
                               ByVal blMostraGruposAux As Boolean, _
                               ByVal blForcarJanelaAux As Boolean)
        If Not fuFiltroAux.pPodeImprimir Then
            MessageBox.Show(fuFiltroAux.pErroParaImprimir, AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            sAbrirRelatorio(slParametrosAux, slFormulasAux, fuFiltroAux.pWhereCrystal, fuFiltroAux.pCamposNoWhere, _
                            stRelatorioFicheiroAux, stRelatorioNomeAux, blMostraGruposAux, blForcarJanelaAux)
        End If
    End Sub

    ''' <summary>
    ''' Shows a report in an Impressao window: it either reuses one found by Funcoes.formAberto or
    ''' creates a new MDI child of the main form.
    ''' </summary>
    Shared Sub sAbrirRelatorio(ByVal slParametrosAux As SortedList, _
                               ByVal slFormulasAux As SortedList, _
                               ByVal stWhereCrystalAux As String, _
                               ByVal arCamposNoWhereAux As ArrayList, _
                               ByVal stRelatorioFicheiroAux As String, _
                               ByVal stRelatorioNomeAux As String, _
                               ByVal blMostraGruposAux As Boolean, _
                               ByVal blForcarJanelaAux As Boolean)

        Dim impImprimeAux As Impressao,
            blNovaAux As Boolean

        ' The blForcarJanelaAux flag is passed to formAberto unchanged. A Nothing result is what
        ' leads to a new window.
        impImprimeAux = Funcoes.formAberto(Funcoes._fmPrincipal, JanelasTipos.Impressao, blForcarJanelaAux)
        blNovaAux = False

        If impImprimeAux Is Nothing Then
            impImprimeAux = New Impressao
            impImprimeAux.MdiParent = Funcoes._fmPrincipal
            impImprimeAux.pJanela = JanelasTipos.Impressao
            blNovaAux = True
        End If

        ' All properties are set before mChamarRelatorio, because that method reads only these
        ' fields.
        With impImprimeAux
            .pParametros = slParametrosAux
            .pFormulas = slFormulasAux
            .pCamposNoWhere = arCamposNoWhereAux
            .pWhereCrystal = stWhereCrystalAux
            .pRelatorioFicheiro = stRelatorioFicheiroAux
            .pRelatorioNome = stRelatorioNomeAux
            .pMostraGrupos = blMostraGruposAux

            If Not .mChamarRelatorio Then
                ' A window that fails to load is disposed after the error is shown, even when it
                ' was an existing window reused here.
                .mMostraErro(True)
                .Dispose()
            ElseIf blNovaAux Then
                .Show()
            Else
                .BringToFront()
            End If
        End With

    End Sub
#End Region

End Class
