' Turns the rows of the filter grid into query pieces and list layout; each row pairs a field
' definition from the Biblioteca table with an operator and typed text. whereCrystal adds one
' condition per call to the shared Crystal selection text _stWhereCrystal. constroiParametro and
' constroiSelect build SQL parameters and the SELECT list, and constroiConsultaCamposIniciais
' gathers SELECT and FROM text for a set of field definitions. pedeVariaveis rewrites row text
' that starts with "?", so any builder reading texto afterwards sees the user's answer. consultaBD
' refills _dsLista's "Lista" table, which the list layout methods read, and preparaGrelhaFiltros
' binds the filter grid to the Filtro table.
#Region " Imports "
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Windows.forms
Imports System.Object
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
#End Region
Namespace recursos
    Partial Public Class filtroUso
#Region " Variaveis privadas "

#End Region

#Region " METHODS "
        ''' <summary>
        ''' Adds one filter row as a condition to _stWhereCrystal, so it must be called once per row
        ''' in grid order. The first call opens a parenthesis, and each later call prefixes its
        ''' condition with AND/OR. Problems are reported through _stErroParaImprimir instead of
        ''' being raised.
        ''' </summary>
        Private Sub whereCrystal(ByVal rwLinhaFiltroAux As dsApoio.FiltroRow, ByVal rwBibliotecaAux As dsApoio.BibliotecaRow)
            Dim stCampoCrystal As String
            Dim i As Integer
            Dim Array1() As String
            Dim Array2() As String
            Dim blPorDefeito As Boolean
            Dim stValor As String
            ' When printing is not allowed the method leaves without any message, unlike the
            ' guards below.
            If Not (pPodeImprimir) Then Return
            ' A filter opened for editing has no real values to print, so no condition is built.
            If Not (_blExecutar) Then
                _stErroParaImprimir = "O filtro não foi executado porque pediu para editar. Execute o filtro"
                Return
            End If
            If rwBibliotecaAux.complexo Then
                _stErroParaImprimir = "o campo " & rwBibliotecaAux.nome & " é complexo e não pode ter filtros"
                Return
            End If
            ' The Crystal-specific name is preferred when present; otherwise the full SQL name is
            ' used.
            If (rwBibliotecaAux.campoSQLCrystal <> "") Then
                stCampoCrystal = rwBibliotecaAux.campoSQLCrystal
            Else
                stCampoCrystal = rwBibliotecaAux.campoSQLCompleto
            End If
            ' _alListaCamposWhere keeps each field name once, whatever the number of conditions
            ' that use it.
            If (_alListaCamposWhere.IndexOf(stCampoCrystal) < 0) Then
                _alListaCamposWhere.Add(stCampoCrystal)
            End If

            ' The full Crystal name replaces only the text written into the formula; the name
            ' recorded above stays unchanged.
            If rwBibliotecaAux.campoSQLCrystalCompleto <> "" Then
                stCampoCrystal = rwBibliotecaAux.campoSQLCrystalCompleto
            End If
            ' Crystal formulas reference fields as {table.field}. Definitions flagged
            ' jaTratadoCrystal already carry that form and are not wrapped again.
            If Not (rwBibliotecaAux.jaTratadoCrystal) Then
                stCampoCrystal = "{" & stCampoCrystal & "}"
            End If
            'comeco a parte do where
            ' se ainda nao iniciei, entao comeco com um parentesis
            If _stWhereCrystal = "" Then
                ' Later conditions get the join word from the row's ou flag through convertANDOR.
                _stWhereCrystal = _stWhereCrystal & "("
            Else
                _stWhereCrystal = _stWhereCrystal & " " & convertANDOR(rwLinhaFiltroAux.ou) & " "
            End If
            'adiciono campo IGUAL e valor

            'se nao for sem operadores e adiciono o valor
            If (Not rwLinhaFiltroAux.IstextoNull() And rwLinhaFiltroAux.IDOperador < 9) Then
                ' Operator codes below 9 compare against a value. Codes 9 and 10 are the null
                ' tests handled at the end and take no value.
                stValor = rwLinhaFiltroAux.texto
                If rwBibliotecaAux.hipoteses = "" Then
                    _stWhereCrystal = _stWhereCrystal & stCampoCrystal & " " & convertOperador(rwLinhaFiltroAux.IDOperador)
                Else
                    ' Fields with a fixed list of choices accept only codes 1 and 2 (equal or
                    ' different).
                    If (rwLinhaFiltroAux.IDOperador <> 1) And (rwLinhaFiltroAux.IDOperador <> 2) Then
                        _stErroParaImprimir = "o campo " & rwBibliotecaAux.nome & " tem de ter a condição de igual ou diferente no filtro"
                        Return
                    Else
                        _stWhereCrystal = _stWhereCrystal & stCampoCrystal & " " & convertOperador(rwLinhaFiltroAux.IDOperador)
                        ' hipoteses holds the display choices and hipotesesValores the stored
                        ' values, both separated by ":" and matched by position. For example,
                        ' choices "Sim:Não" with values "1:0" and typed text "não" give "0".
                        Array1 = rwBibliotecaAux.hipoteses.Split(":")
                        Array2 = rwBibliotecaAux.hipotesesValores.Split(":")
                        For i = 0 To Array1.Length - 1
                            ' The match is a case-insensitive "contains", tested against the
                            ' current stValor, which an earlier match may already have replaced.
                            If InStr(Array1(i).ToLower, stValor.ToLower) > 0 Then
                                stValor = Array2(i)
                                blPorDefeito = True
                            End If
                        Next
                        ' When no choice matches, the last stored value is used. In the example,
                        ' typed text "talvez" also gives "0".
                        If Not blPorDefeito Then
                            stValor = Array2(Array2.Length - 1)
                        End If

                    End If
                End If
                ' tipo holds a SqlDbType value, as constroiParametro casts it directly. The cases
                ' are 4 DateTime, 2 Bit, 12 NVarChar, 22 VarChar, and 0 BigInt, 6 Float and 8 Int.
                Select Case rwBibliotecaAux.tipo
                    Case 4 'data
                        Dim stDataInteligente As Date
                        ' Text containing "hoje" is a relative date resolved by
                        ' Funcoes.dataInteligente.
                        If InStr(stValor.ToLower(), "hoje") > 0 Then
                            stDataInteligente = Funcoes.dataInteligente(stValor.ToLower)
                        Else
                            ' Any other text goes through VB's implicit string-to-Date conversion
                            ' under the current culture, which raises an error on text it cannot
                            ' parse.
                            stDataInteligente = stValor
                        End If
                        ' Crystal needs a DATE(year,month,day) literal, so the parts are written
                        ' separately and the text does not depend on the culture's date format.
                        _stWhereCrystal = _stWhereCrystal & "DATE(" & stDataInteligente.Year & "," & stDataInteligente.Month & "," & stDataInteligente.Day & ")"
                    Case 2 'logico
                        ' Only "SIM", "S" or "1" (any case) count as true; every other text
                        ' becomes False.
                        If stValor.ToUpper = "SIM" Or stValor.ToUpper = "S" Or stValor.ToUpper = "1" Then
                            _stWhereCrystal = _stWhereCrystal & "True"
                        Else
                            _stWhereCrystal = _stWhereCrystal & "False"
                        End If
                    Case 12, 22 ' alfanumerico e texto
                        'trato o apostrofe
                        stValor = Replace(stValor, "'", "''")
                        If rwLinhaFiltroAux.IDOperador = 3 Then ' operador: contem
                            ' Spaces become wildcards, so "ana silva" becomes '*ana*silva*' and
                            ' matches the words with anything between them.
                            _stWhereCrystal = _stWhereCrystal & "'*" & Replace(stValor, " ", "*") & "*'"
                        ElseIf rwLinhaFiltroAux.IDOperador = 4 Then '  operador: começa por
                            ' A "starts with" search becomes 'ana*silva*': anchored at the start
                            ' and open at the end.
                            _stWhereCrystal = _stWhereCrystal & "'" & Replace(stValor, " ", "*") & "*'"
                        Else
                            _stWhereCrystal = _stWhereCrystal & "'" & stValor & "'"
                        End If
                    Case 0, 6, 8 ' numericos
                        ' CDbl parses with the current culture, and the comma is swapped for the
                        ' point Crystal expects. In a comma-decimal culture, "12,5" is written as
                        ' 12.5.
                        _stWhereCrystal = _stWhereCrystal & Replace(CDbl(stValor), ",", ".")
                    Case Else
                        _stWhereCrystal = _stWhereCrystal & stValor
                End Select
            End If
            ' The null tests write the whole condition themselves, because the field and operator
            ' were not written above for these codes.
            If rwLinhaFiltroAux.IDOperador = 9 Then
                _stWhereCrystal = _stWhereCrystal & "ISNULL(" & stCampoCrystal & ")"
            ElseIf rwLinhaFiltroAux.IDOperador = 10 Then
                _stWhereCrystal = _stWhereCrystal & "NOT ISNULL(" & stCampoCrystal & ")"
            End If
        End Sub
        ''' <summary>
        ''' Builds one SqlParameter for a filter row, adds it to clParametrosAux, and returns its
        ''' final name so the caller can place it in the WHERE text. slParametrosAux counts uses per
        ''' base name across calls.
        ''' </summary>
        Private Function constroiParametro(ByVal rwLinhaFiltroAux As dsApoio.FiltroRow, ByVal rwBiblioteca As dsApoio.BibliotecaRow, ByVal clParametrosAux As SqlParameterCollection, ByVal slParametrosAux As SortedList) As String
            Dim cmdParametro1 As New SqlParameter

            With cmdParametro1
                ' The alias is preferred as the parameter name so that it matches the SELECT
                ' alias. Otherwise the bare SQL column name is used.
                If rwBiblioteca.sinonimo <> "" Then
                    .ParameterName = "@" & rwBiblioteca.sinonimo
                Else
                    .ParameterName = "@" & rwBiblioteca.campoSQL
                End If
                ' aceitaSempreTexto forces NVarChar, so text such as "?" answers or partial
                ' patterns is never rejected by a numeric or date type.
                If rwBiblioteca.aceitaSempreTexto Then
                    .SqlDbType = SqlDbType.NVarChar
                Else
                    .SqlDbType = rwBiblioteca.tipo
                End If

                .SourceColumn = rwBiblioteca.campoSQLCompleto
                ' When the filter is only being edited, the value is DBNull, so the query can run
                ' without real criteria.
                If Not (_blExecutar) Then
                    .Value = DBNull.Value
                Else
                    .Value = rwLinhaFiltroAux.texto
                    If (rwLinhaFiltroAux.texto <> "") Then
                        ' SQL LIKE patterns are built here: "contains" turns "ana silva" into
                        ' "%ana%silva%", and "starts with" gives "ana%silva%".
                        If rwLinhaFiltroAux.IDOperador = 3 Then
                            .Value = "%" & Replace(rwLinhaFiltroAux.texto, " ", "%") & "%"
                        ElseIf rwLinhaFiltroAux.IDOperador = 4 Then
                            .Value = Replace(rwLinhaFiltroAux.texto, " ", "%") & "%"
                        End If
                        ' For Bit fields the text is reduced to 1 or 0. This also replaces any
                        ' LIKE pattern set just above.
                        If (rwBiblioteca.tipo = 2) Then
                            If rwLinhaFiltroAux.texto.ToUpper = "SIM" Or rwLinhaFiltroAux.texto.ToUpper = "S" Or rwLinhaFiltroAux.texto.ToUpper = "1" Then
                                .Value = 1
                            Else
                                .Value = 0
                            End If
                        End If
                        ' Relative dates containing "hoje" are resolved and passed as short date
                        ' text, overriding the earlier value.
                        If InStr(rwLinhaFiltroAux.texto.ToLower(), "hoje") > 0 Then
                            .Value = Funcoes.dataInteligente(rwLinhaFiltroAux.texto).ToShortDateString
                        End If
                    End If

                End If
            End With
            ' Repeated names get a counter suffix: the first @nome stays @nome, the second becomes
            ' @nome1 and the third becomes @nome2. This lets the same field appear in several
            ' conditions.
            If slParametrosAux.IndexOfKey(cmdParametro1.ParameterName) >= 0 Then
                Dim stNomeOriginal As String = cmdParametro1.ParameterName
                cmdParametro1.ParameterName = stNomeOriginal & slParametrosAux(stNomeOriginal)
                slParametrosAux(stNomeOriginal) = slParametrosAux(stNomeOriginal) + 1
            Else
                slParametrosAux.Add(cmdParametro1.ParameterName, 1)
            End If
            constroiParametro = cmdParametro1.ParameterName
            clParametrosAux.Add(cmdParametro1)
        End Function
        ''' <summary>
        ''' Appends one column to a SELECT list being built across calls. An empty input starts with
        ''' "SELECT ", and later calls add ", ". For example, "" with c.nome and alias Cliente gives
        ''' "SELECT c.nome AS Cliente".
        ''' </summary>
        Private Function constroiSelect(ByVal stSelectAux As String, ByVal rwLinhaBibliotecaAux As dsApoio.BibliotecaRow) As String
            If (stSelectAux = "") Then
                stSelectAux = "SELECT "
            Else
                stSelectAux = stSelectAux & ", "
            End If
            stSelectAux = stSelectAux & rwLinhaBibliotecaAux.campoSQLCompleto
            If (rwLinhaBibliotecaAux.sinonimo <> "") Then
                stSelectAux = stSelectAux & " AS " & rwLinhaBibliotecaAux.sinonimo
            End If
            constroiSelect = stSelectAux
        End Function
        ''' <summary>
        ''' Creates a detached Biblioteca row in _linhaBiblioteca with every column set, since the
        ''' typed row requires values. Callers fill the row's fields and then call
        ''' addLinhaBiblioteca.
        ''' </summary>
        Private Sub novaLinhaBiblioteca()

            _linhaBiblioteca = _dsApoio.Biblioteca.NewBibliotecaRow
            With _linhaBiblioteca
                .campoSQL = ""
                .campoSQLCompleto = ""
                .campoSQLCrystal = ""
                .campoSQLCrystalCompleto = ""
                .hipoteses = ""
                .hipotesesValores = ""
                .sinonimo = ""
                .nome = ""
                .formato = ""
                ' Plain text is the default type, which matches case 12 in whereCrystal.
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
                .complexo = False
                .valorSeNulo = ""
                .jaTratadoCrystal = False
            End With
        End Sub
        ''' <summary>
        ''' Adds the row prepared by novaLinhaBiblioteca to the Biblioteca table. When blParaFiltro
        ''' is set, the row is also listed in _dtCampos, the source of the field combo in the filter
        ''' grid.
        ''' </summary>
        Private Sub addLinhaBiblioteca(ByVal blParaFiltro As Boolean)
            _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
            If blParaFiltro Then
                Dim dr As DataRow = _dtCampos.NewRow
                ' The field id is copied only after the row joins the table, so the combo gets the
                ' id the row holds at that point.
                dr("IDCampo") = _linhaBiblioteca.IDCampo
                dr("Campo") = _linhaBiblioteca.nome
                _dtCampos.Rows.Add(dr)
            End If
        End Sub
        ''' <summary>
        ''' Builds the lookup tables for operators and sort orders, then a table style that maps
        ''' each Filtro column by its position. Column 0 is the field combo, 1 the operator, 3 the
        ''' sort order, and 4 and 5 are checkboxes. Every other column, index 2 included, is a text
        ''' box.
        ''' </summary>
        Private Sub preparaGrelhaFiltros()
            Dim tsTb1 As New DataGridTableStyle             'table style for grid
            Dim tdCampos As DataTable
            Dim tdOrdenacao As DataTable
            Dim drTemp As DataRow
            Dim i As Integer
            Dim cbCampos As DataGridTextBoxCombo.DataGridComboBoxColumn
            Dim cbOperador As DataGridTextBoxCombo.DataGridComboBoxColumn
            Dim cbOrdenacao As DataGridTextBoxCombo.DataGridComboBoxColumn
            Dim GridBool As DataGridBoolColumn
            Dim GridCol As DataGridTextBoxColumn
            tdCampos = New DataTable
            tdOrdenacao = New DataTable
            ' The operator rows are added in display order, and the combo stores the Operadores
            ' value, which is the code the query builders test.
            tdCampos.Columns.Add("IDOperador", GetType(Operadores))
            tdCampos.Columns.Add("Operador", GetType(String))
            tdOrdenacao.Columns.Add("IDOrdenacao", GetType(Ordenacoes))
            tdOrdenacao.Columns.Add("Ordenacao", GetType(String))
            drTemp = tdCampos.NewRow()
            drTemp("IDOperador") = Operadores.SemOperacao
            drTemp("Operador") = ""
            tdCampos.Rows.Add(drTemp)
            'igual
            drTemp = tdCampos.NewRow()
            drTemp("IDOperador") = Operadores.Igual
            drTemp("Operador") = "Igual"
            tdCampos.Rows.Add(drTemp)
            'diferente
            drTemp = tdCampos.NewRow()
            drTemp("IDOperador") = Operadores.Diferente
            drTemp("Operador") = "Diferente"
            tdCampos.Rows.Add(drTemp)
            'contem
            drTemp = tdCampos.NewRow()
            drTemp("IDOperador") = Operadores.Contem
            drTemp("Operador") = "Contém"
            tdCampos.Rows.Add(drTemp)
            'começapor
            drTemp = tdCampos.NewRow()
            drTemp("IDOperador") = Operadores.ComecaPor
            drTemp("Operador") = "Começa por"
            tdCampos.Rows.Add(drTemp)
            'maior
            drTemp = tdCampos.NewRow()
            drTemp("IDOperador") = Operadores.Maior
            drTemp("Operador") = "Maior"
            tdCampos.Rows.Add(drTemp)
            'maior ou igual
            drTemp = tdCampos.NewRow()
            drTemp("IDOperador") = Operadores.MaiorIgual
            drTemp("Operador") = "Maior ou igual"
            tdCampos.Rows.Add(drTemp)
            'menor
            drTemp = tdCampos.NewRow()
            drTemp("IDOperador") = Operadores.Menor
            drTemp("Operador") = "Menor"
            tdCampos.Rows.Add(drTemp)
            drTemp = tdCampos.NewRow()
            drTemp("IDOperador") = Operadores.MenorIgual
            drTemp("Operador") = "Menor ou igual"
            tdCampos.Rows.Add(drTemp)
            drTemp = tdCampos.NewRow()
            drTemp("IDOperador") = Operadores.Nulo
            drTemp("Operador") = "Nulo"
            tdCampos.Rows.Add(drTemp)
            drTemp = tdCampos.NewRow()
            drTemp("IDOperador") = Operadores.NaoNulo
            drTemp("Operador") = "Não nulo"
            tdCampos.Rows.Add(drTemp)
            'Ordenacoes
            drTemp = tdOrdenacao.NewRow()
            drTemp("IDOrdenacao") = Ordenacoes.SemOrdenacao
            drTemp("Ordenacao") = ""
            tdOrdenacao.Rows.Add(drTemp)
            drTemp = tdOrdenacao.NewRow()
            drTemp("IDOrdenacao") = Ordenacoes.Ascendente
            drTemp("Ordenacao") = "Ascendente"
            tdOrdenacao.Rows.Add(drTemp)
            drTemp = tdOrdenacao.NewRow()
            drTemp("IDOrdenacao") = Ordenacoes.Descendente
            drTemp("Ordenacao") = "Descendente"
            tdOrdenacao.Rows.Add(drTemp)


            'indico as colunas para a grelha e tabela
            tsTb1.MappingName = _dsApoio.Filtro.ToString()

            For i = 0 To _dsApoio.Filtro.Columns.Count - 1

                Select Case i

                    ' The field combo reads _dtCampos through a view sorted by name, so fields
                    ' added later through addLinhaBiblioteca also appear in the list.
                    Case 0 ' a coluna do campo é uma combo

                        cbCampos = New DataGridTextBoxCombo.DataGridComboBoxColumn()
                        With cbCampos
                            .MappingName = "IDCampo"
                            .HeaderText = _dsApoio.Filtro.Columns(i).Caption
                            .Width = 120
                            Dim dv As New DataView(_dtCampos)
                            dv.Sort = "Campo"
                            .ColumnComboBox.DataSource = dv
                            .ColumnComboBox.DisplayMember = "Campo"
                            .ColumnComboBox.ValueMember = "IDCampo"
                        End With
                        ' The rows are made tall enough for the combo controls. Each combo sets
                        ' this height again, and the last one set wins.
                        tsTb1.PreferredRowHeight = cbCampos.ColumnComboBox.Height + 2
                        tsTb1.GridColumnStyles.Add(cbCampos)

                    Case 1 ' a coluna do operador é uma combo que tem uma tabela como origem

                        cbOperador = New DataGridTextBoxCombo.DataGridComboBoxColumn()
                        With cbOperador
                            .MappingName = "IDOperador"
                            .HeaderText = _dsApoio.Filtro.Columns(i).Caption
                            .Width = 100
                            .ColumnComboBox.DataSource = tdCampos.DefaultView
                            .ColumnComboBox.DisplayMember = "Operador"
                            .ColumnComboBox.ValueMember = "IDOperador"
                        End With
                        tsTb1.PreferredRowHeight = cbOperador.ColumnComboBox.Height + 2
                        tsTb1.GridColumnStyles.Add(cbOperador)

                    Case 3

                        cbOrdenacao = New DataGridTextBoxCombo.DataGridComboBoxColumn()
                        With cbOrdenacao
                            .MappingName = "IDOrdem"
                            .HeaderText = _dsApoio.Filtro.Columns(i).Caption
                            .Width = 90
                            .ColumnComboBox.DataSource = tdOrdenacao.DefaultView
                            .ColumnComboBox.DisplayMember = "Ordenacao"
                            .ColumnComboBox.ValueMember = "IDOrdenacao"
                        End With
                        tsTb1.PreferredRowHeight = cbOrdenacao.ColumnComboBox.Height + 2
                        tsTb1.GridColumnStyles.Add(cbOrdenacao)

                    Case 4, 5
                        ' utilização do controle DataGridBoolColumn para representar campos Boolean

                        GridBool = New DataGridBoolColumn
                        With GridBool
                            .MappingName = _dsApoio.Filtro.Columns(i).ColumnName
                            .HeaderText = _dsApoio.Filtro.Columns(i).Caption
                            .AllowNull = False
                            .Width = 40
                        End With
                        tsTb1.GridColumnStyles.Add(GridBool)

                    Case Else 'resto

                        GridCol = New DataGridTextBoxColumn
                        With GridCol
                            .MappingName = _dsApoio.Filtro.Columns(i).ColumnName
                            .HeaderText = _dsApoio.Filtro.Columns(i).Caption
                            .NullText = ""
                            .TextBox.MaxLength = 255
                            .Width = 110
                        End With
                        tsTb1.GridColumnStyles.Add(GridCol)

                End Select

            Next

            ' Sorting is turned off so that the grid keeps the row order, which whereCrystal uses
            ' to chain the AND/OR conditions.
            tsTb1.AllowSorting = False

            With _dgFiltro
                .TableStyles.Clear()
                .TableStyles.Add(tsTb1)
                .DataSource = _dsApoio.Filtro
            End With
            ' The flag records that the grid is already styled and bound.
            _blPreparouGrelha = True

        End Sub
        ''' <summary>
        ''' For each column returned in the "Lista" table, shows the fields whose definition is
        ''' marked both for the grid and for initial display. Columns without a Biblioteca
        ''' definition are skipped.
        ''' </summary>
        Private Sub adicionaCamposIniciaisNaLista()
            Dim dcColuna As DataColumn
            Dim rwLinhaBiblioteca As dsApoio.BibliotecaRow
            For Each dcColuna In _dsLista.Tables("Lista").Columns
                rwLinhaBiblioteca = Funcoes.encontrarColuna(dcColuna.ColumnName, _dsApoio)
                If Not rwLinhaBiblioteca Is Nothing Then
                    If rwLinhaBiblioteca.grelha And rwLinhaBiblioteca.inicio Then
                        _lvLista.Columns.Add(New Quaritix.ColunaListView(rwLinhaBiblioteca))
                        _cbCamposProcura.Items.Add(rwLinhaBiblioteca.nome)
                    End If
                End If
            Next

        End Sub
        ''' <summary>
        ''' Rebuilds the list view columns and the search combo. With filter rows, each distinct
        ''' grid field used in the filter is shown once, in row order. With no rows, or if no rows
        ''' produce a column, the initial fields are shown instead.
        ''' </summary>
        Private Function configurarLista() As Boolean
            Dim dsFiltroItem As dsApoio.FiltroRow
            Dim rwLinhaBiblioteca As dsApoio.BibliotecaRow
            Dim stListaColunas As New SortedList
            _lvLista.Clear()
            _cbCamposProcura.Items.Clear()
            _cbCamposProcura.Items.Add("<Todos>")
            If _dsApoio.Filtro.Count = 0 Then
                adicionaCamposIniciaisNaLista()
            Else
                For Each dsFiltroItem In _dsApoio.Filtro.Rows
                    rwLinhaBiblioteca = (Funcoes.encontrarColuna(dsFiltroItem.IDCampo, _dsApoio))
                    If Not (IsNothing(rwLinhaBiblioteca)) Then
                        ' Fields are keyed by name, so several filter rows on the same field
                        ' produce one column.
                        If stListaColunas.IndexOfKey(rwLinhaBiblioteca.nome) < 0 Then
                            stListaColunas.Add(rwLinhaBiblioteca.nome, "")
                            If rwLinhaBiblioteca.grelha Then
                                _lvLista.Columns.Add(New Quaritix.ColunaListView(rwLinhaBiblioteca))
                                _cbCamposProcura.Items.Add(rwLinhaBiblioteca.nome)
                            End If
                        End If
                    End If
                Next
            End If
            If _lvLista.Columns.Count = 0 Then
                adicionaCamposIniciaisNaLista()
            End If
            _cbCamposProcura.SelectedIndex = 0
        End Function
        ''' <summary>
        ''' Runs _scCmdSelect into a new DataSet and replaces _dsLista only when the fill succeeds,
        ''' so a failed query leaves the previous results in place. Returns True only on success; if
        ''' the connection does not open, it returns False without showing anything.
        ''' </summary>
        Private Function consultaBD() As Boolean
            Dim cnCon As BD.Consultar
            Dim daadaper As New SqlDataAdapter(_scCmdSelect)
            Dim dsTempAux As New DataSet
            consultaBD = False

            _scCmdSelect.Connection = _lgLigacao.conexao
            If _lgLigacao.abrir() Then
                cnCon = New BD.Consultar()
                If cnCon.fillDA(daadaper, dsTempAux, "Lista", Not _blExecutar) = True Then
                    ' The old tables are cleared before the reference moves to the new DataSet.
                    _dsLista.Tables.Clear()
                    _dsLista = dsTempAux
                    consultaBD = True
                End If
                ' The connection is closed before any error is shown, whether or not the fill
                ' worked.
                _lgLigacao.fechar()
                cnCon.mostraErro(True)
            End If
        End Function
        ''' <summary>
        ''' For every Biblioteca row that matches the DataTable.Select expression stFiltroAux, adds
        ''' the column to the SELECT text and adds its FROM pieces once each. slFrom1Aux is passed
        ''' ByVal, but as a SortedList its added keys are still seen by the caller.
        ''' </summary>
        Private Sub constroiConsultaCamposIniciais(ByRef slSelAux As SortedList, ByRef stSelSQLAux As String, ByRef slFromAux As SortedList, ByVal slFrom1Aux As SortedList, ByRef stFromSQLAux As String, ByVal stFiltroAux As String)
            Dim rwLinhaBibliotecaAux As dsApoio.BibliotecaRow
            Dim rwCampoAux As DataRow
            For Each rwCampoAux In _dsApoio.Biblioteca.Select(stFiltroAux)
                rwLinhaBibliotecaAux = rwCampoAux
                ' SortedList.Add raises an error on a duplicate key, so slSelAux must not already
                ' contain this field name.
                slSelAux.Add(rwLinhaBibliotecaAux.nome, "")
                stSelSQLAux = constroiSelect(stSelSQLAux, rwLinhaBibliotecaAux)
                ' fromSQL and fromSQL1 are tracked in separate lists, and each new piece is
                ' followed by a space. Two fields sharing the same join text therefore add it only
                ' once.
                If (rwLinhaBibliotecaAux.fromSQL <> "") AndAlso (slFromAux.IndexOfKey(rwLinhaBibliotecaAux.fromSQL) < 0) Then
                    slFromAux.Add(rwLinhaBibliotecaAux.fromSQL, "")
                    stFromSQLAux = stFromSQLAux & (rwLinhaBibliotecaAux.fromSQL) & " "
                End If
                If ((rwLinhaBibliotecaAux.fromSQL1) <> "") AndAlso (slFrom1Aux.IndexOfKey(rwLinhaBibliotecaAux.fromSQL1) < 0) Then
                    slFrom1Aux.Add(rwLinhaBibliotecaAux.fromSQL1, "")
                    stFromSQLAux = stFromSQLAux & (rwLinhaBibliotecaAux.fromSQL1) & " "
                End If
            Next
        End Sub
        ''' <summary>
        ''' Prompts for every filter row whose text begins with "?" and whose operator is a value
        ''' comparison (codes 1 to 8). On OK, the typed value replaces the row's text. On cancel,
        ''' the "?" text stays in the row.
        ''' </summary>
        Private Sub pedeVariaveis()
            Dim rwLinhaFiltroAux As dsApoio.FiltroRow
            Dim rwBibliotecaAux As dsApoio.BibliotecaRow
            Dim rwTemp() As DataRow
            Dim frValor As Apoio.variavel
            For Each rwLinhaFiltroAux In _dsApoio.Filtro.Rows
                ' The AndAlso chain stops once the null check fails, so texto is read only when it
                ' holds a value.
                If Not (rwLinhaFiltroAux.IstextoNull()) And rwLinhaFiltroAux.IDOperador <> 0 AndAlso rwLinhaFiltroAux.texto.Length > 0 AndAlso ((New String(rwLinhaFiltroAux.texto.ToCharArray(0, 1)) = "?") And rwLinhaFiltroAux.IDOperador < 9) Then
                    ' se o primeiro caracter for ? entao temos de perguntar
                    rwTemp = _dsApoio.Biblioteca.Select("IDCampo = " & rwLinhaFiltroAux.IDCampo)
                    ' A row whose field id has no Biblioteca definition is skipped without a
                    ' prompt.
                    If (rwTemp.Length > 0) Then
                        rwBibliotecaAux = rwTemp.GetValue(0)
                        ' One dialog is created on first need and reused for every prompt, then
                        ' disposed after the loop.
                        If frValor Is Nothing Then
                            frValor = New Apoio.variavel
                        End If
                        With frValor
                            .lbCampo.Text = rwBibliotecaAux.nome
                            Select Case rwLinhaFiltroAux.IDOperador
                                Case 1
                                    .lbOperacao.Text = "Igual a"
                                Case 2
                                    .lbOperacao.Text = "Diferente de"
                                Case 3
                                    .lbOperacao.Text = "Contém"
                                Case 4
                                    .lbOperacao.Text = "Começa por"
                                Case 5
                                    .lbOperacao.Text = "Maior que"
                                Case 6
                                    .lbOperacao.Text = "Maior ou igual que"
                                Case 7
                                    .lbOperacao.Text = "Menor que"
                                Case 8
                                    .lbOperacao.Text = "Menor ou igual que"
                            End Select
                        End With
                        ' Text after the "?" is the prompt, so "?Qual o cliente" shows "Qual o
                        ' cliente". A bare "?" shows the default prompt.
                        If rwLinhaFiltroAux.texto.Length > 1 Then
                            frValor.lbDescricao.Text = Right(rwLinhaFiltroAux.texto, rwLinhaFiltroAux.texto.Length - 1)
                        Else
                            frValor.lbDescricao.Text = "Indique o texto para o campo:"
                        End If
                        If frValor.ShowDialog = Windows.Forms.DialogResult.OK Then
                            rwLinhaFiltroAux.texto = frValor.txValor.Text
                        End If
                    End If
                End If
            Next
            If Not frValor Is Nothing Then
                frValor.Dispose()
            End If
        End Sub
#End Region
    End Class
End Namespace
