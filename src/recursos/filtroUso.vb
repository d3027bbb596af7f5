' Manages a saved list filter for one window type. It loads a filter's condition rows from the
' database into the Filtro table of dsApoio and saves them back inside one transaction. It checks
' each condition against its field's Biblioteca row, then turns the conditions into a
' parameterised SELECT and a matching Crystal-style selection string. The form controls come from
' the Lista given to pFmLista, so that property must be set before any method touches the title,
' the name box or the list. mExecutarFiltro runs the usual order: prompt for variables, validate,
' build with mConstroiConsulta, query, and fill the list view.
Imports System.Data.SqlClient
Imports seguros.recursos
Imports seguros.BD
Imports seguros.Apoio

Namespace recursos
Partial Public Class filtroUso
    Private _lgLigacao As Ligacao
    Private _stTabelaSQL As String
    ''' <summary>
    ''' When set and the filter has no conditions, the query keeps only rows whose value in this
    ''' column is within 20 of the table's maximum, and the title reads as the last 20 days.
    ''' </summary>
    Private _stCampoSQLMax As String
    ''' <summary>
    ''' Shared by every method: Filtro holds the current conditions and Biblioteca the catalogue of
    ''' fields they refer to.
    ''' </summary>
    Private _dsApoio As New dsApoio
    Private _dsLista As New DataSet
    ''' <summary>
    ''' Replaced by a new command on each mConstroiConsulta call, so callers should read pSQLComand
    ''' again after rebuilding.
    ''' </summary>
    Private _scCmdSelect As New SqlCommand
    Private _linhaBiblioteca As dsApoio.BibliotecaRow
    Private _dtCampos As New DataTable
    ''' <summary>
    ''' 0 means the filter has not been saved yet, so mGravarFiltro inserts a new header instead of
    ''' updating an existing one.
    ''' </summary>
    Private _lgIDFiltro As Long
    Private _fmLista As Lista
    Private _lvLista As Quaritix.QuaritixListView
    Private _lbTitulo As Label
    Private _tbPrincipal As TabControl
    Private _txNomeFiltro As TextBox
    Private _dgFiltro As DataGrid
    Private _cbCamposProcura As ComboBox
    Private _blPreparouGrelha As Boolean = False
    Private _stSelectSQL, _stFromSQL, _stWhereSQL As String
    ''' <summary>
    ''' When False, database failures make the methods return quietly without showing the error.
    ''' </summary>
    Private _blMostrarErros As Boolean = True
    Private _jtJanela As JanelasTipos
    ''' <summary>
    ''' Distinct Crystal field names used in the selection string; cleared at the start of every
    ''' query build.
    ''' </summary>
    Private _alListaCamposWhere As New ArrayList
    Private _stWhereCrystal As String
    ''' <summary>
    ''' An empty or Nothing value means printing is allowed; whereCrystal sets a message when
    ''' printing must be blocked.
    ''' </summary>
    Private _stErroParaImprimir As String
    Private _stErroFiltroValido As String
    ''' <summary>
    ''' Set on each mExecutarFiltro call; False means edit mode, which skips the variable prompt and
    ''' validation and blocks printing.
    ''' </summary>
    Private _blExecutar As Boolean = True
    Public Sub New()
        ' The constructor creates only the two columns; the table starts with no rows.
        _dtCampos.Columns.Add("IDCampo", GetType(Integer))
        _dtCampos.Columns.Add("Campo", GetType(String))
    End Sub
    Public ReadOnly Property pPodeImprimir() As Boolean
        Get
            Return _stErroParaImprimir = "" Or _stErroParaImprimir Is Nothing
        End Get
    End Property
    Public ReadOnly Property pErroParaImprimir() As String
        Get
            Return _stErroParaImprimir
        End Get
    End Property
    Public ReadOnly Property pErroFiltroValido() As String
        Get
            Return _stErroFiltroValido
        End Get
    End Property
    ''' <summary>
    ''' Only the complex-field check writes a message, so mFiltroValido can return False while this
    ''' still reads True; rely on the function's return value.
    ''' </summary>
    Public ReadOnly Property pFiltroValido() As Boolean
        Get
            Return _stErroFiltroValido = "" Or _stErroFiltroValido Is Nothing
        End Get
    End Property
    Public ReadOnly Property pWhereCrystal() As String
        Get
            Return _stWhereCrystal
        End Get
    End Property
    Public ReadOnly Property pCamposNoWhere() As ArrayList
        Get
            Return _alListaCamposWhere
        End Get
    End Property
    Public ReadOnly Property pIDFiltro() As Long
        Get
            Return _lgIDFiltro
        End Get
    End Property
    Public ReadOnly Property pSQLComand() As SqlCommand
        Get
            Return _scCmdSelect
        End Get
    End Property

    Public Property pLigacao() As Ligacao
        Get
            Return _lgLigacao
        End Get
        Set(ByVal Value As Ligacao)
            _lgLigacao = Value
        End Set
    End Property
    Public Property pJanela() As JanelasTipos
        Get
            Return _jtJanela
        End Get
        Set(ByVal Value As JanelasTipos)
            _jtJanela = Value
        End Set
    End Property
    ''' <summary>
    ''' Besides the form, the setter caches its controls, connection and window type, overwriting
    ''' any values set earlier through pLigacao or pJanela.
    ''' </summary>
    Public Property pFmLista() As Lista
        Get
            Return _fmLista
        End Get
        Set(ByVal Value As Lista)
            _fmLista = Value
            _lvLista = _fmLista.lvLista
            _lbTitulo = _fmLista.lbTitulo
            _tbPrincipal = _fmLista.tbPrincipal
            _txNomeFiltro = _fmLista.txNomeFiltro
            _dgFiltro = _fmLista.dgFiltro
            _lgLigacao = _fmLista.pLigacao
            _cbCamposProcura = _fmLista.cbCampoProcura
            _jtJanela = _fmLista.pJanela
        End Set
    End Property
    Public Property pDsApoio() As dsApoio
        Get
            Return _dsApoio
        End Get
        Set(ByVal Value As dsApoio)
            _dsApoio = Value
        End Set
    End Property
    Public Property pLinhaBiblioteca() As dsApoio.BibliotecaRow
        Get
            Return _linhaBiblioteca
        End Get
        Set(ByVal Value As dsApoio.BibliotecaRow)
            _linhaBiblioteca = Value
        End Set
    End Property
    Public Property pTablaSQL() As String
        Get
            Return _stTabelaSQL
        End Get
        Set(ByVal Value As String)
            _stTabelaSQL = Value
        End Set
    End Property
    Public Property pCampoSQLMax() As String
        Get
            Return _stCampoSQLMax
        End Get
        Set(ByVal Value As String)
            _stCampoSQLMax = Value
        End Set
    End Property
    Public ReadOnly Property pSelectSQL() As String
        Get
            Return _stSelectSQL
        End Get
    End Property
    Public ReadOnly Property pFromSQL() As String
        Get
            Return _stFromSQL
        End Get
    End Property
    Public ReadOnly Property pWhereSQL() As String
        Get
            Return _stWhereSQL
        End Get
    End Property
    Public Property pMostraErros() As Boolean
        Get
            Return _blMostrarErros
        End Get
        Set(ByVal Value As Boolean)
            _blMostrarErros = Value
        End Set
    End Property
    ''' <summary>
    ''' Resetting the ID makes the next mGravarFiltro insert a new filter; needs the name box from
    ''' pFmLista.
    ''' </summary>
    Public Sub mNovoFiltro()
        _lgIDFiltro = 0
        _txNomeFiltro.Text = ""
        _dsApoio.Filtro.Clear()
    End Sub
    ''' <summary>
    ''' Calls filtros_select with the ID and window type and expects two result sets: a header row
    ''' with nome and IDFiltro, then the condition rows. Returns True even when nothing is found,
    ''' leaving the current state untouched, and False only when opening or filling fails.
    ''' </summary>
    Public Function mLerFiltro(ByVal lgIDFiltroAux As Long) As Boolean
        Dim cmdSelect As New SqlCommand("filtros_select", _lgLigacao.conexao)
        Dim blLeu As Boolean
        Dim daAdapter As SqlDataAdapter
        Dim rwDr As DataRow
        Dim rwFiltro As dsApoio.FiltroRow
        Dim dsSelect As DataSet
        Dim objIDFiltroAux As Object

        cmdSelect.CommandType = CommandType.StoredProcedure
        ' An ID of 0 is sent as NULL rather than as the number 0.
        If lgIDFiltroAux = 0 Then
            objIDFiltroAux = DBNull.Value
        Else
            objIDFiltroAux = lgIDFiltroAux
        End If
        With cmdSelect.Parameters
            .Add(criarParametro("PIDFiltro", SqlDbType.BigInt, objIDFiltroAux))
            .Add(criarParametro("Pjanela", SqlDbType.Int, _jtJanela))
        End With
        daAdapter = New SqlDataAdapter(cmdSelect)
        dsSelect = New DataSet
        If Not _lgLigacao.abrir Then
            Return False
        End If

        Dim objConsulta As New BD.Consultar
        blLeu = objConsulta.fillDA(daAdapter, dsSelect, Nothing, False)

        ' The connection is closed before any error is shown, so a dialog never holds it open.
        If Not blLeu Then
            _lgLigacao.fechar()
            If _blMostrarErros Then
                objConsulta.mostraErro(True)
            End If
            Return False
        End If

        _lgLigacao.fechar()

        'Se não leu nada sai
        If dsSelect.Tables(0).Rows.Count = 0 Then
            Return True
        End If

        ' Unlike mNovoFiltro and mGravarFiltro, this method tolerates a missing name box.
        If _txNomeFiltro IsNot Nothing Then
            _txNomeFiltro.Text = dsSelect.Tables(0).Rows(0)("nome").ToString
        End If
        ' The stored ID comes from the result rather than the argument, which matters when 0 was
        ' passed in.
        _lgIDFiltro = dsSelect.Tables(0).Rows(0)("IDFiltro")

        'Limpar o filtro actual
        _dsApoio.Filtro.Clear()

        'Coloca os dados no dataset
        For Each rwDr In dsSelect.Tables(1).Rows
            rwFiltro = _dsApoio.Filtro.NewFiltroRow
            With rwFiltro
                .IDCampo = rwDr("IDCampo")
                .IDOperador = rwDr("IDOperador")
                ' ToString turns a database NULL into an empty string, so loaded rows never hold a
                ' null texto.
                .texto = rwDr("texto").ToString
                .IDOrdem = rwDr("IDOrdem")
                .ou = rwDr("ou")
            End With
            _dsApoio.Filtro.AddFiltroRow(rwFiltro)
        Next

        Return True
    End Function
    ''' <summary>
    ''' Requires a non-blank name. Inside one transaction it writes the header, either inserting it
    ''' or clearing and renaming an existing one, then inserts every condition row. Any failure
    ''' rolls back, closes the connection and leaves without saving anything.
    ''' </summary>
    Public Sub mGravarFiltro()
        Dim trans As SqlTransaction
        Dim objConsulta As Consultar
        Dim objID_FiltroNovo As Object
        Dim rwFiltroAux As dsApoio.FiltroRow
        Dim lgOrdem As Integer
        Dim stTextoAux As String

        If _txNomeFiltro.Text.Trim = "" Then
            MessageBox.Show("O filtro tem de ter um nome", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If Not _lgLigacao.abrir Then Exit Sub

        Dim cmdGravar As New SqlCommand("", _lgLigacao.conexao)
        trans = _lgLigacao.conexao.BeginTransaction
        cmdGravar.Transaction = trans
        objConsulta = New Consultar

        If _lgIDFiltro = 0 Then
            ' The window type goes in as an integer literal and the name as a parameter; SELECT
            ' @@IDENTITY returns the new ID, which executarReader places in objID_FiltroNovo.
            cmdGravar.CommandText = "INSERT INTO filtros (nome, janela) VALUES (@Pnome," & _
                CType(_jtJanela, Integer).ToString & ") SELECT @@IDENTITY"
            cmdGravar.Parameters.Add(criarParametro("Pnome", SqlDbType.NVarChar, _txNomeFiltro.Text))
            If Not objConsulta.executarReader(cmdGravar, objID_FiltroNovo) Then
                trans.Rollback()
                _lgLigacao.fechar()
                If _blMostrarErros Then objConsulta.mostraErro(True)
                Exit Sub
            Else
                _lgIDFiltro = objID_FiltroNovo
            End If
        Else  'filtro já existe, tem de ser apagado o seu conteudo
            ' For an existing filter, one batch deletes its old conditions and renames the header;
            ' the window type stays as first saved.
            cmdGravar.CommandText = "DELETE filtrosConteudo WHERE (IDFiltro = " & _lgIDFiltro.ToString & ") " & _
                "UPDATE filtros SET nome = @Pnome " & _
                "WHERE (IDFiltro = " & _lgIDFiltro.ToString & ")"
            cmdGravar.Parameters.Add(criarParametro("Pnome", SqlDbType.NVarChar, _txNomeFiltro.Text))
            If Not objConsulta.executarReader(cmdGravar) Then
                trans.Rollback()
                _lgLigacao.fechar()
                If _blMostrarErros Then objConsulta.mostraErro(True)
                Exit Sub
            End If
        End If

        'Depois das tabelas correctas, Grava conteudo do filtro
        If _lgIDFiltro = 0 Then
            ' Reached when the insert reported success but produced an ID of 0; the header insert
            ' is undone so no content is written without a valid ID.
            trans.Rollback()
            _lgLigacao.fechar()
            If _blMostrarErros Then objConsulta.mostraErro(True)
            Exit Sub
        End If

        ' One command text serves every row; its parameters are cleared and rebuilt on each pass.
        cmdGravar.CommandText = "INSERT INTO filtrosConteudo " & _
            "(IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES " & _
            "(@PIDFiltro,@PIDCampo,@PIDOperador,@Ptexto,@PIDOrdem,@Pou,@Pimportancia)"
        ' importancia records each row's position in the Filtro table, so three rows are saved
        ' with 0, 1 and 2.
        lgOrdem = 0
        For Each rwFiltroAux In _dsApoio.Filtro.Rows
            With cmdGravar.Parameters
                .Clear()
                .Add(criarParametro("PIDFiltro", SqlDbType.BigInt, _lgIDFiltro))
                .Add(criarParametro("PIDCampo", SqlDbType.Int, rwFiltroAux.IDCampo))
                .Add(criarParametro("PIDOperador", SqlDbType.Int, rwFiltroAux.IDOperador))
                ' A null text is saved as an empty string.
                If rwFiltroAux.IstextoNull Then
                    stTextoAux = ""
                Else
                    stTextoAux = rwFiltroAux.texto
                End If

                .Add(criarParametro("Ptexto", SqlDbType.NVarChar, stTextoAux))
                .Add(criarParametro("PIDOrdem", SqlDbType.Int, rwFiltroAux.IDOrdem))
                ' The ou flag is stored as bit 1 for OR and 0 for AND.
                .Add(criarParametro("Pou", SqlDbType.Bit, IIf(rwFiltroAux.ou, 1, 0)))
                .Add(criarParametro("Pimportancia", SqlDbType.Int, lgOrdem))
            End With
            lgOrdem += 1
            If Not objConsulta.executarReader(cmdGravar) Then
                trans.Rollback()
                _lgLigacao.fechar()
                If _blMostrarErros Then objConsulta.mostraErro(True)
                Exit Sub
            End If
        Next

        ' Commits only after every condition row has been inserted.
        trans.Commit()
        _lgLigacao.fechar()
    End Sub
    ''' <summary>
    ''' Returns True only when validation, query building and the database read all succeed.
    ''' Otherwise it falls through with the default False and leaves the list unchanged. Passing
    ''' False skips the variable prompt and validation, as used when editing.
    ''' </summary>
    Public Function mExecutarFiltro(Optional ByVal blExecutarAux As Boolean = True) As Boolean
        Dim blFiltroValido As Boolean = True
        _blExecutar = blExecutarAux
        If _blExecutar Then
            pedeVariaveis()
        End If

        ' The help text has the complex-field message appended when there is one; an invalid
        ' filter still prepares the grid but runs no query.
        If _blExecutar AndAlso Not mFiltroValido() Then
            Erro.mMostrar("Filtro", "Filtro com condições inválidas", "Verifique as condições para cada campo. Por exemplo, um número não pode conter caracteres!" & vbCrLf & _
                "Para campos Sim/Não, escreva " & Chr(34) & "Sim" & Chr(34) & " ou " & Chr(34) & "S" & Chr(34) & " para " & Chr(34) & "Sim" & Chr(34) & vbCrLf & _
                "Para campos de data, escreva " & Chr(34) & "Hoje" & Chr(34) & " para colocar a data actual, " & Chr(34) & "Hoje - 10" & Chr(34) & " anda 10 dias para trás, o sinal + adiciona dias" & vbCrLf & _
                "Dica: Utilize o " & Chr(34) & "?" & Chr(34) & " para criar um parâmetro" & vbCrLf & vbCrLf & _
                _stErroFiltroValido, Erro.IconCaixa.Aviso)
            blFiltroValido = False
        End If

        ' The filter grid is prepared once per instance, even on a failed run.
        If Not _blPreparouGrelha Then preparaGrelhaFiltros()

        If blFiltroValido AndAlso mConstroiConsulta() AndAlso consultaBD() Then
            configurarLista()
            _lvLista.mPreencherLista(_jtJanela, _dsLista.Tables("Lista"))
            ' In execute mode the count is added to the title set by mFiltroValido, so a filter
            ' named Clientes with 12 rows shows "Clientes   12 registo(s)".
            If _blExecutar Then
                _lbTitulo.Text &= "   " & _dsLista.Tables("Lista").Rows.Count.ToString & " registo(s)"
            Else
                _lbTitulo.Text = _txNomeFiltro.Text
            End If
            ' Shows the results on the first tab.
            _tbPrincipal.SelectedIndex = 0
            Return True
        End If
    End Function
    ''' <summary>
    ''' An empty Filtro is valid. Otherwise each row's field is looked up in Biblioteca. A missing
    ''' field fails without a message, and a complex field with any operator fails with one. Rows
    ''' with operator 0 carry no condition and pass; the rest are checked by field type.
    ''' </summary>
    Public Function mFiltroValido() As Boolean
        Dim rwLinhaFiltro As dsApoio.FiltroRow
        Dim rwBiblioteca As dsApoio.BibliotecaRow
        Dim rwBibliotecaAux() As DataRow
        Dim inContador As Integer
        Dim blRetorno As Boolean = True

        _stErroFiltroValido = ""
        If _dsApoio.Filtro.Count = 0 Then
            ' Matches the last-20 restriction mConstroiConsulta adds when the filter is empty and
            ' _stCampoSQLMax is set.
            If _lbTitulo IsNot Nothing And _stCampoSQLMax <> "" Then
                _lbTitulo.Text = "Registos dos últimos 20 dias"
            ElseIf _lbTitulo IsNot Nothing Then
                _lbTitulo.Text = _txNomeFiltro.Text
            End If
            Return True
        End If

        If _lbTitulo IsNot Nothing Then _lbTitulo.Text = _txNomeFiltro.Text
        For inContador = 0 To _dsApoio.Filtro.Rows.Count - 1 And blRetorno
            rwLinhaFiltro = _dsApoio.Filtro.Rows(inContador)
            rwBibliotecaAux = _dsApoio.Biblioteca.Select("IDCampo = " & rwLinhaFiltro.IDCampo.ToString)
            If rwBibliotecaAux.Length = 0 Then
                blRetorno = False
                Exit For
            End If
            rwBiblioteca = CType(rwBibliotecaAux.GetValue(0), dsApoio.BibliotecaRow)
            If rwBiblioteca.complexo And rwLinhaFiltro.IDOperador <> 0 Then
                _stErroFiltroValido = "O campo " & rwBiblioteca.nome & " é complexo e não pode ter condições no filtro"
                Return False
            End If
            ' Writes back into the row itself, so after validation every checked row reports
            ' non-null text and mConstroiConsulta will build a comparison for it.
            If rwLinhaFiltro.IstextoNull Then rwLinhaFiltro.texto = ""

            If rwLinhaFiltro.IDOperador <> 0 Then
                ' And binds tighter than Or here, so a date condition passes when the date is
                ' valid, non-empty and uses an operator below 9, or when the text contains "hoje",
                ' or when the operator is 9 or above, or when the field accepts any non-empty
                ' text. For example, "Hoje - 10" passes through the "hoje" branch whether or not
                ' dataValida accepts it.
                Select Case rwBiblioteca.tipo
                    Case 4
                        blRetorno = dataValida(rwLinhaFiltro.texto, "", "") And _
                            rwLinhaFiltro.texto <> "" And rwLinhaFiltro.IDOperador < 9 Or _
                            InStr(rwLinhaFiltro.texto.ToLower, "hoje") > 0 Or _
                            rwLinhaFiltro.IDOperador >= 9 Or _
                            rwBiblioteca.aceitaSempreTexto And rwLinhaFiltro.texto <> ""
                    ' A number passes only with operator 1 or 2, or an operator from 5 to 8, and
                    ' non-empty text; operators 3 and 4 fail unless the operator is 9 or above or
                    ' the field always accepts text. Types 6 and 9 pass True as numeroValido's
                    ' fourth argument.
                    Case 0, 6, 8, 9
                        blRetorno = numeroValido(rwLinhaFiltro.texto, "", "", IIf(rwBiblioteca.tipo = 6 Or rwBiblioteca.tipo = 9, True, False)) And ( _
                            (rwLinhaFiltro.IDOperador <= 2 Or _
                            rwLinhaFiltro.IDOperador >= 5 And _
                            rwLinhaFiltro.IDOperador <= 8) And rwLinhaFiltro.texto <> "") Or _
                            rwLinhaFiltro.IDOperador >= 9 Or _
                            rwBiblioteca.aceitaSempreTexto
                    ' Type 2 accepts operators 1 and 2 with non-empty text, any operator from 9
                    ' up, or anything when the field always accepts text.
                    Case 2
                        blRetorno = (rwLinhaFiltro.IDOperador <= 2 Or _
                            rwLinhaFiltro.IDOperador >= 9) _
                            And (rwLinhaFiltro.texto <> "" Or rwLinhaFiltro.IDOperador >= 9) Or _
                            rwBiblioteca.aceitaSempreTexto
                    ' Other field types accept any condition.
                    Case Else
                        blRetorno = True
                End Select
            End If

            If Not blRetorno Then Exit For
        Next

        Return blRetorno
    End Function
    ''' <summary>
    ''' Always returns True after resetting the Crystal state and building SELECT, FROM, WHERE and
    ''' ORDER BY into a new command. With no conditions it selects mandatory and initial fields.
    ''' Otherwise it selects mandatory fields plus each filter field, using sorted lists so that
    ''' each field and join fragment appears only once.
    ''' </summary>
    Public Function mConstroiConsulta() As Boolean
        Dim rwLinhaFiltro As dsApoio.FiltroRow
        Dim rwBiblioteca As dsApoio.BibliotecaRow
        Dim blAux, blParent As Boolean
        Dim hsCamposTabela As New SortedList
        Dim hsFromSQL As New SortedList
        Dim hsFromSQL1 As New SortedList
        Dim cmdComando As New SqlCommand("", _lgLigacao.conexao)
        Dim hsVariaveis As New SortedList
        Dim stOrderBySQL As String
        Dim stSelectSQL As String
        Dim stFromSQL As String = "FROM " & _stTabelaSQL & " "
        Dim stWhereSQL As String

        _alListaCamposWhere.Clear()
        _stWhereCrystal = ""
        _stErroParaImprimir = ""

        'começar a tratar das campos a seleccionar
        If _dsApoio.Filtro.Count = 0 Then
            constroiConsultaCamposIniciais(hsCamposTabela, stSelectSQL, hsFromSQL, hsFromSQL1, stFromSQL, "obrigatorio=True OR inicio=True")
            If _stCampoSQLMax <> "" Then
                ' With _stCampoSQLMax "data" and table "T" this gives WHERE (data >= (SELECT
                ' MAX(data)-20 FROM T)).
                stWhereSQL = "WHERE (" & _stCampoSQLMax & " >= (SELECT MAX(" & _stCampoSQLMax & ")-20 FROM " & _stTabelaSQL & "))"
            End If
        Else

            constroiConsultaCamposIniciais(hsCamposTabela, stSelectSQL, hsFromSQL, hsFromSQL1, stFromSQL, "obrigatorio=True")

            'ir ao filtro
            For Each rwLinhaFiltro In _dsApoio.Filtro.Rows
                ' Rows whose field is not found are skipped here, whereas mFiltroValido rejects
                ' them.
                rwBiblioteca = encontrarColuna(rwLinhaFiltro.IDCampo, _dsApoio)
                If IsNothing(rwBiblioteca) Then
                    Continue For
                End If

                ' Starts as the field's mandatory flag and becomes True when this row adds the
                ' field to the SELECT; a later row for a non-mandatory field an earlier row
                ' already added keeps it False, so its sort order is ignored.
                blAux = rwBiblioteca.obrigatorio

                'preparar o  select
                If hsCamposTabela.IndexOfKey(rwBiblioteca.nome) < 0 Then
                    'não leu o campo ao select, necessário colocar
                    hsCamposTabela.Add(rwBiblioteca.nome, "")
                    blAux = True
                    stSelectSQL = constroiSelect(stSelectSQL, rwBiblioteca)
                End If

                'preparar o(s) from(s)
                If rwBiblioteca.fromSQL <> "" AndAlso hsFromSQL.IndexOfKey(rwBiblioteca.fromSQL) < 0 Then
                    hsFromSQL.Add(rwBiblioteca.fromSQL, "")
                    stFromSQL &= rwBiblioteca.fromSQL & " "
                End If

                If rwBiblioteca.fromSQL1 <> "" AndAlso hsFromSQL1.IndexOfKey(rwBiblioteca.fromSQL1) < 0 Then
                    hsFromSQL1.Add(rwBiblioteca.fromSQL1, "")
                    stFromSQL &= rwBiblioteca.fromSQL1 & " "
                End If

                'preparar o where
                If rwLinhaFiltro.IDOperador <> 0 Then
                    ' The first condition opens "WHERE (" and later ones take AND or OR from the
                    ' row's ou flag; connectors stay flat, so SQL precedence reads A AND B OR C as
                    ' (A AND B) OR C.
                    If Not rwLinhaFiltro.IstextoNull Or rwLinhaFiltro.IDOperador >= 9 Then
                        If stWhereSQL <> "" Then
                            'já tem where, "Juntar"
                            stWhereSQL &= " " & convertANDOR(rwLinhaFiltro.ou) & " "
                        Else
                            stWhereSQL = "WHERE ("
                            blParent = True
                        End If
                    End If

                    ' Operators below 9 compare the field with a value that constroiParametro adds
                    ' as a command parameter; 9 and 10 test for NULL and NOT NULL and need no
                    ' value.
                    If Not rwLinhaFiltro.IstextoNull And rwLinhaFiltro.IDOperador < 9 Then
                        stWhereSQL &= trataCampoWhereData(rwBiblioteca) & " " & convertOperador(rwLinhaFiltro.IDOperador)
                        stWhereSQL &= constroiParametro(rwLinhaFiltro, rwBiblioteca, cmdComando.Parameters, hsVariaveis)
                    ElseIf rwLinhaFiltro.IDOperador = 9 Then
                        stWhereSQL &= rwBiblioteca.campoSQLCompleto & " IS NULL"
                    ElseIf rwLinhaFiltro.IDOperador = 10 Then
                        stWhereSQL &= rwBiblioteca.campoSQLCompleto & " IS NOT NULL"
                    End If

                    whereCrystal(rwLinhaFiltro, rwBiblioteca)

                End If

                'preparar o  order by
                If rwLinhaFiltro.IDOrdem > 0 And blAux Then
                    If stOrderBySQL = "" Then
                        stOrderBySQL = "ORDER BY "
                    Else
                        stOrderBySQL &= ", "
                    End If
                    stOrderBySQL &= rwBiblioteca.campoSQLCompleto & " "
                    If rwLinhaFiltro.IDOrdem = 2 Then
                        stOrderBySQL &= "DESC"
                    End If
                End If

            Next
        End If

        If _stWhereCrystal <> "" Then
            _stWhereCrystal &= ")"
        End If
        ' The bracket is closed only when a filter condition opened it; the last-20 clause carries
        ' its own.
        If stWhereSQL <> "" And blParent Then
            stWhereSQL &= ")"
        End If

        'Ir a biblioteca para ver se não existe nenhum campo de valor fixo
        For Each rwBiblioteca In _dsApoio.Biblioteca.Rows
            If rwBiblioteca.valorInicio <> "" Then
                If stWhereSQL = String.Empty Then
                    stWhereSQL = "WHERE "
                Else
                    stWhereSQL &= " AND "
                End If
                stWhereSQL &= rwBiblioteca.campoSQLCompleto & "='" & Replace(rwBiblioteca.valorInicio, "'", "''") & "'"
                whereCrystal(rwBiblioteca)
            End If
        Next

        'Colocar o comando sql
        cmdComando.CommandText = stSelectSQL & " " & stFromSQL & " " & stWhereSQL & " " & stOrderBySQL

        _stSelectSQL = stSelectSQL
        _stFromSQL = stFromSQL
        _stWhereSQL = stWhereSQL

        ' The old command is emptied before being replaced, so any earlier reference obtained from
        ' pSQLComand loses its text and parameters.
        _scCmdSelect.CommandText = ""
        _scCmdSelect.Parameters.Clear()
        _scCmdSelect = cmdComando

        Return True
    End Function
    Private Function convertANDOR(ByVal blORAux As Boolean) As String
        Dim stRetorno As String = "AND"
        If blORAux Then stRetorno = "OR"
        Return stRetorno
    End Function
    ''' <summary>
    ''' Any operator not listed maps to "="; Contem and ComecaPor both map to LIKE, so the operator
    ''' string alone does not tell them apart.
    ''' </summary>
    Private Function convertOperador(ByVal opOperadorAux As filtroUso.Operadores) As String
        Dim stRetorno As String = "="

        Select Case opOperadorAux
            Case filtroUso.Operadores.Diferente
                stRetorno = "<>"
            Case filtroUso.Operadores.Contem
                stRetorno = "LIKE "
            Case filtroUso.Operadores.ComecaPor
                stRetorno = "LIKE "
            Case filtroUso.Operadores.Maior
                stRetorno = ">"
            Case filtroUso.Operadores.MaiorIgual
                stRetorno = ">="
            Case filtroUso.Operadores.Menor
                stRetorno = "<"
            Case filtroUso.Operadores.MenorIgual
                stRetorno = "<="
        End Select

        Return stRetorno
    End Function
    ''' <summary>
    ''' Type 4 values are cut to midnight through a float floor, so a time of 15:30 compares as
    ''' 00:00 of the same day and "=" matches the whole day.
    ''' </summary>
    Private Function trataCampoWhereData(ByVal rwBiblioteca As dsApoio.BibliotecaRow) As String
        Dim stCampo As String

        If rwBiblioteca.tipo = 4 Then
            stCampo = "CAST(FLOOR(CAST(" & rwBiblioteca.campoSQLCompleto & " AS FLOAT)) AS DATETIME)"
        Else
            stCampo = rwBiblioteca.campoSQLCompleto
        End If

        Return stCampo
    End Function
    ''' <summary>
    ''' Used for fixed-value fields. It stops once a print error is recorded and blocks printing in
    ''' edit mode. Otherwise it adds the field name to the list once and appends field ='value',
    ''' joined by AND.
    ''' </summary>
    Private Sub whereCrystal(ByVal rwBibliotecaAux As dsApoio.BibliotecaRow)
        Dim stCampo As String

        If Not pPodeImprimir Then Exit Sub

        'Se não executar então não pode ser impresso
        If Not _blExecutar Then
            _stErroParaImprimir = "O filtro não foi executado porque pediu para editar. Execute o filtro"
            Exit Sub
        End If

        If rwBibliotecaAux.campoSQLCrystal <> "" Then
            stCampo = rwBibliotecaAux.campoSQLCrystal
        Else
            stCampo = rwBibliotecaAux.campoSQLCompleto
        End If
        ' The list keeps the name chosen before the full Crystal name replaces it, so the listed
        ' name can differ from the one in the string.
        If _alListaCamposWhere.IndexOf(stCampo) < 0 Then _alListaCamposWhere.Add(stCampo)

        If _stWhereCrystal <> "" Then _stWhereCrystal &= " AND "
        If rwBibliotecaAux.campoSQLCrystalCompleto <> "" Then stCampo = rwBibliotecaAux.campoSQLCrystalCompleto
        ' Braces are added unless the row marks the name as already prepared, so T.nome with value
        ' A appends {T.nome} ='A'.
        If Not rwBibliotecaAux.jaTratadoCrystal Then stCampo = "{" & stCampo & "}"

        _stWhereCrystal &= stCampo & " ='" & Replace(rwBibliotecaAux.valorInicio, "'", "''") & "'"
    End Sub
End Class
End Namespace
