' Shows the saved filters with how many records each one returns, and lets the user open a filter,
' delete it, take it off the agenda or search the list. The constructor builds a field catalogue
' in _dsApoio, and that catalogue defines both the list view columns and the search-field combo.
' mRefrescar reloads the shared _afAgendaFiltros data if asked and then refills the list. The form
' registers itself in _afAgendaFiltros.pFormAgenda when it is built and on every refresh, and
' clears that link when it closes.
Namespace recursos
Partial Public Class fmAgenda

#Region "Variaveis"
    ''' <summary>
    ''' Catalogue of field descriptions, one Biblioteca row per field, in the order they were added.
    ''' </summary>
    Private _dsApoio As New dsApoio
    ''' <summary>
    ''' Scratch row: each novaLinhaBiblioteca call replaces it, so it must be added to the table
    ''' before the next call.
    ''' </summary>
    Private _linhaBiblioteca As dsApoio.BibliotecaRow
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Call CriarBiblio()

        Dim linha As dsApoio.BibliotecaRow
        Me.cbCampoProcura.Items.Add("<Todos>")
        For Each linha In Me._dsApoio.Biblioteca.Rows
            ' Only rows with grelha True become columns, so IDFiltro and IDJanela stay hidden and
            ' the grid shows Filtro, Secção and Registos que retorna.
            If linha.grelha Then
                Me.lvLista.Columns.Add(New Quaritix.ColunaListView(linha))
                Me.cbCampoProcura.Items.Add(linha.nome)
            End If
        Next
        Me.cbCampoProcura.SelectedIndex = 0

        _afAgendaFiltros.pFormAgenda = Me
    End Sub

    'Faz o setup da linha que tem as caracteristicas de um campo
    Private Sub novaLinhaBiblioteca()
        ' Defaults for every field: VarChar, left-aligned, 150 wide, shown in the grid and not
        ' summed; CriarBiblio only sets what differs.
        _linhaBiblioteca = _dsApoio.Biblioteca.NewBibliotecaRow
        With _linhaBiblioteca
            .campoSQL = ""
            .campoSQLCompleto = ""
            .sinonimo = ""
            .nome = ""
            .formato = ""
            .tipo = SqlDbType.VarChar
            .alinhamento = HorizontalAlignment.Left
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

    'Adiciona os campos à biblioteca indicando as caracteristicas
    Private Sub CriarBiblio() 'sqlcompleto, campoSQL, sinonimo, nome, formato, alinhamento , inicio,tamanho , soma, tamanholinha , fromSQL
        ' The order rows are added here is the order of the list columns and the search combo
        ' entries.
        Call novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "IDFiltro"
            .campoSQLCompleto = "filtros.IDFiltro"
            .nome = "IDFiltro"
            .grelha = False
        End With
        Me._dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        Call novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "IDJanela"
            .campoSQLCompleto = "filtros.IDJanela"
            .nome = "IDJanela"
            .grelha = False
        End With
        Me._dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        Call novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "filtros.nome"
            .nome = "Filtro"
        End With
        Me._dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        Call novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "janela"
            .campoSQLCompleto = "filtros.janela"
            .nome = "Secção"
        End With
        Me._dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        Call novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "resultado"
            .campoSQLCompleto = "filtros.resultado"
            .nome = "Registos que retorna"
            ' The result count is numeric, so it is right-aligned in a narrower 120-wide column.
            .tipo = SqlDbType.Float
            .alinhamento = HorizontalAlignment.Right
            .tamanho = 120
        End With
        Me._dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
    End Sub

    ''' <summary>
    ''' Returns False if a forced reload fails, otherwise whatever mPreencherLista returns; with
    ''' False it redraws from the current pDtFiltros without reloading.
    ''' </summary>
    Public Function mRefrescar(ByVal blForcarAgendaAux As Boolean) As Boolean

        _afAgendaFiltros.pFormAgenda = Me

        If blForcarAgendaAux Then
            'Refrescar tabela auxiliar DtFiltrosAgenda
            Dim blAux As Boolean
            With _afAgendaFiltros
                'Desligar mostrar avisos senão a chamada a _refrescaAgenda dispara um MessageBox
                blAux = .pMostrarAviso : .pMostrarAviso = False
                If Not .mRefrescaAgenda(False) Then
                    .pMostrarAviso = blAux  'restor antiga funcao MostrarAvisos
                    .mostraErro(True)
                    Return False
                End If
                .pMostrarAviso = blAux  'restor antiga funcao MostrarAvisos
            End With
        End If
        Me.lvLista.Items.Clear()
        ' The count comes from the data table's rows, not from the items actually added to the
        ' list.
        Me.lbTitulo.Text = "Lista de filtros com resultados" & _
            "   " & _afAgendaFiltros.pDtFiltros.Rows.Count & " registo(s)"
        Return Me.lvLista.mPreencherLista(Me.pJanela, _afAgendaFiltros.pDtFiltros)

    End Function

    Private Sub botoesFicha_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAbrir.Click, miAbrirNova.Click, btAbrir.Click, lvLista.DoubleClick
        If Me.lvLista.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' Only miAbrirNova forces a new window; the other handlers, and Enter (sender Nothing),
        ' reuse an existing one.
        Dim blNovaJanela As Boolean = (sender Is miAbrirNova)

        ' Only the first selected item is opened, even when several are selected.
        With CType(CType(Me.lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsFiltros)
            Call Janelas.procuraCriaJanela(.pJanela, blNovaJanela, .pIDIDFiltro, _fmPrincipal, True)
        End With
    End Sub

    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miActualizar.Click, btActualizar.Click
        Call mRefrescar(True)
    End Sub

    Private Sub btApagar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btApagar.Click, btAgenda.Click, miApagar.Click, miRetirarAgenda.Click
        If Me.lvLista.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' A Nothing sender, as passed by the Delete key handler, matches neither button and so
        ' takes the remove-from-agenda branch.
        Dim blApagar As Boolean = (sender Is btApagar Or sender Is miApagar)
        Dim strPergunta As String
        If blApagar Then
            strPergunta = "Quer mesmo apagar " & Me.lvLista.SelectedItems.Count & " registos?"
        Else
            strPergunta = "Quer mesmo retirar da agenda " & Me.lvLista.SelectedItems.Count & " registos?"
        End If
        ' Any answer other than Yes leaves everything untouched.
        If MessageBox.Show(strPergunta, AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        Dim blOK As Boolean = True

        Dim i As Int32 = 0
        Dim objFiltro As ArmazemIDs.IDsFiltros

        Dim aviso As New Apoio.Estado
        With aviso
            .btCancelar.Visible = True
            With .pbProgresso
                .Visible = True
                .Maximum = Me.lvLista.SelectedItems.Count
                .Step = 1
                .Value = IIf(Me.lvLista.SelectedItems.Count > 0, 1, 0)
            End With
            .Show("A tratar registos", False)
        End With

        ' The loop runs its body before testing, and the earlier empty-selection check guarantees
        ' item 0 exists; it stops at the first failed call or cancel, leaving the rest
        ' unprocessed.
        Do
            objFiltro = CType(Me.lvLista.SelectedItems(i), Quaritix.ListViewElemento).pIDs

            If blApagar Then
                blOK = Principal.mApagarFiltro(objFiltro.pIDIDFiltro, Me.pLigacao)
            Else
                blOK = Principal.mAgendarFiltro(objFiltro.pIDIDFiltro, Me.pLigacao, True)
            End If

            i += 1
            ' Pumping messages lets a click on the progress dialog's cancel button register before
            ' pCancelou is read.
            Application.DoEvents()
            With aviso
                .pbProgresso.PerformStep()
                .BringToFront()
                If .pCancelou Then blOK = False
            End With

        Loop While i <= Me.lvLista.SelectedItems.Count - 1 And blOK

        ' The connection is closed once after all items, and the refresh reloads data even when
        ' the loop stopped early.
        Me.pLigacao.fechar()
        aviso.Close()

        Call Me.mRefrescar(True)
    End Sub

    Private Sub lvLista_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvLista.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Keyboard shortcuts call the click handlers with Nothing as sender, which changes the
            ' branch each handler takes.
            Call btApagar_Click(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.F5 Then
            Call btActualizar_Click(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.Enter Then
            Call botoesFicha_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btProcurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProcurar.Click
        Me.lvLista.mProcurarTexto(Me.cbCampoProcura.SelectedIndex - 1, Me.txTextoProcura.Text)
    End Sub

    Private Sub txTextoProcura_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txTextoProcura.Enter
        Apoio.Dicas.mTexto("Digite o texto a procurar na lista de registos." & vbNewLine & _
            "Nota: A aplicação utiliza o critério de ""contém""" & vbNewLine & _
            "Assim, se digitar um texto no meio de um nome, este será encontrado")
    End Sub

    Private Sub cbCampoProcura_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCampoProcura.Enter
        Apoio.Dicas.mTexto("Escolha a coluna onde quer procurar texto na lista." & vbNewLine & _
                           "<Todos> procura em todas as colunas.")
    End Sub

    Private Sub fmAgenda_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Clears the form from the shared object so it no longer holds a reference to a closing
        ' form.
        _afAgendaFiltros.pFormAgenda = Nothing
    End Sub
End Class
End Namespace
