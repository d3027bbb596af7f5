' Shows a three-column grid of question, answer and notes, backed by one string DataTable that the
' constructor builds once and every method shares. mDefineTextos splits three multi-line texts
' into aligned rows and rebuilds the grid style each time. mRetornaTexto joins one column back
' into a multi-line text. The buttons clear the table, delete the current row or move it up or
' down. Deletions are committed at once, so the table holds only live rows.
Namespace recursos
Public Class grelhaCaracteristicas

    Dim _tsTabelaEstilo As DataGridTableStyle
    Dim _dtTabela As New DataTable

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


        'Construir nova tabela a incluir na grelha
        Dim dcColuna As New DataColumn("Campo1", GetType(String))
        _dtTabela.Columns.Add(dcColuna)

        dcColuna = New DataColumn("Campo2", GetType(String))
        _dtTabela.Columns.Add(dcColuna)

        dcColuna = New DataColumn("Campo3", GetType(String))
        _dtTabela.Columns.Add(dcColuna)

        'o dataset tem de ter um evento para deteção de eliminação
        AddHandler _dtTabela.RowDeleted, AddressOf linhaApagada

    End Sub

    ''' <summary>
    ''' Committing right after a delete, including one made in the grid itself, removes the row from
    ''' the table, so later index-based reads do not reach a row in the Deleted state.
    ''' </summary>
    Sub linhaApagada(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)
        _dtTabela.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Needs _tsTabelaEstilo to exist already, which ActivarEstilo ensures; the mapping name must
    ''' match a column of _dtTabela for the column to display.
    ''' </summary>
    Private Sub criaColuna(ByVal stMapaAux As String, ByVal stCabecalhoAux As String)

        Dim dgTabelaCollum As DataGridTextBoxColumn = New DataGridTextBoxColumn()

        With dgTabelaCollum
            .MappingName = stMapaAux
            .HeaderText = stCabecalhoAux
            .NullText = String.Empty
            .Width = 148
            .TextBox.MaxLength = 255
        End With

        _tsTabelaEstilo.GridColumnStyles.Add(dgTabelaCollum)

    End Sub

    ''' <summary>
    ''' Clears the old styles first, so repeated calls replace the style instead of adding another
    ''' one.
    ''' </summary>
    Private Sub ActivarEstilo()
        'apaga estilos e colunas antiores
        dgGrelha.TableStyles.Clear()

        _tsTabelaEstilo = New DataGridTableStyle

        ' DataTable.ToString gives the table name, which the style's mapping must match for the
        ' grid to apply it.
        _tsTabelaEstilo.MappingName = _dtTabela.ToString()


        criaColuna("Campo1", "Pergunta")
        criaColuna("Campo2", "Resposta")
        criaColuna("Campo3", "Observações")

        ' Sorting is off so the grid keeps row order, and mRetornaTexto turns that order into line
        ' order.
        _tsTabelaEstilo.AllowSorting = False
        dgGrelha.TableStyles.Add(_tsTabelaEstilo)

    End Sub

    Public Sub mDefineTextos(ByVal stTextoCampo1Aux As String, ByVal stTextoCampo2Aux As String, ByVal stTextoCampo3Aux As String)

        'Definir Estilo
        _dtTabela.Rows.Clear() 'mesmo sem existir não dá erro
        Call ActivarEstilo()

        ' If any text is Nothing, or all three are empty, the grid is bound to the now empty table
        ' and no rows are added.
        If (stTextoCampo1Aux Is Nothing) Or (stTextoCampo2Aux Is Nothing) Or (stTextoCampo3Aux Is Nothing) _
            Or (stTextoCampo1Aux = String.Empty And stTextoCampo2Aux = String.Empty And stTextoCampo3Aux = String.Empty) Then

            'limpa grelha
            dgGrelha.DataSource = _dtTabela
            Exit Sub

        End If

        ' The loop below strips any leftover line feed from each piece, so every row holds clean
        ' text whichever way the separator is split.
        Dim stCampo1() As String = stTextoCampo1Aux.Split(vbCrLf)
        Dim stCampo2() As String = stTextoCampo2Aux.Split(vbCrLf)
        Dim stCampo3() As String = stTextoCampo3Aux.Split(vbCrLf)

        Dim drNovaLinha As System.Data.DataRow

        Dim nItem As Integer = 0

        ' Makes one row per line of the longest text and fills missing lines with empty strings.
        ' For example, texts of 3, 1 and 2 lines give 3 rows, with Campo2 empty in rows 2 and 3.
        Do

            Dim stTxtCampo1 As String = String.Empty
            Dim stTxtCampo2 As String = String.Empty
            Dim stTxtCampo3 As String = String.Empty

            If (stCampo1.Length > nItem) Then
                stCampo1(nItem) = stCampo1(nItem).Replace(vbLf, String.Empty)
                stTxtCampo1 = stCampo1(nItem)
            End If
            If (stCampo2.Length > nItem) Then
                stCampo2(nItem) = stCampo2(nItem).Replace(vbLf, String.Empty)
                stTxtCampo2 = stCampo2(nItem)
            End If
            If (stCampo3.Length > nItem) Then
                stCampo3(nItem) = stCampo3(nItem).Replace(vbLf, String.Empty)
                stTxtCampo3 = stCampo3(nItem)
            End If


            'acrescentar linha à tabela
            drNovaLinha = _dtTabela.NewRow()

            drNovaLinha(0) = stTxtCampo1
            drNovaLinha(1) = stTxtCampo2
            drNovaLinha(2) = stTxtCampo3

            _dtTabela.Rows.Add(drNovaLinha)

            nItem = nItem + 1

        Loop While (stCampo1.Length > nItem Or stCampo2.Length > nItem Or stCampo3.Length > nItem)


        'Associar datagrid ao datatable
        dgGrelha.DataSource = _dtTabela
    End Sub
    ''' <summary>
    ''' Walks the rows backwards, prepending each value, so the lines come out in row order joined
    ''' by CRLF. For example, rows "a" and "b" give "a" CRLF "b"; an empty table gives an empty
    ''' string.
    ''' </summary>
    Public Function mRetornaTexto(ByVal itColunaAux As Integer) As String

        Dim i As Integer
        Dim stResultado As String = String.Empty

        For i = _dtTabela.Rows.Count - 1 To 0 Step -1
            If i = _dtTabela.Rows.Count - 1 Then
                stResultado = _dtTabela.Rows(i).Item(itColunaAux).ToString
            Else
                stResultado = _dtTabela.Rows(i).Item(itColunaAux).ToString & vbCrLf & stResultado
            End If
        Next

        Return stResultado

    End Function


    Private Sub butoesGrelha(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSetaCima.Click, btSetaBaixo.Click, btLimpaFiltro.Click, btApagaLinha.Click

        ' Does nothing when there is no current row or the cursor is past the table's rows, such
        ' as on the grid's blank new-row line.
        If dgGrelha.CurrentRowIndex < 0 Or dgGrelha.CurrentRowIndex > _dtTabela.Rows.Count - 1 Then Exit Sub

        If sender Is btLimpaFiltro Then
            If MessageBox.Show("Quer mesmo apagar todas as linhas?", _
                       AssemblyInfo.Title, MessageBoxButtons.YesNo, _
                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
            'remove todas as linhas
            _dtTabela.Rows.Clear()
            _dtTabela.AcceptChanges()

        ElseIf sender Is btApagaLinha Then
            'remove linha activa
            _dtTabela.Rows.RemoveAt(dgGrelha.CurrentRowIndex)
            _dtTabela.AcceptChanges()

        ElseIf sender Is btSetaCima Then
            Funcoes.MoveRowDePara(dgGrelha.CurrentRowIndex, dgGrelha.CurrentRowIndex - 1, _dtTabela)
            ' Moves the cursor up only when a row exists above it.
            If dgGrelha.CurrentRowIndex - 1 >= 0 Then dgGrelha.CurrentRowIndex = dgGrelha.CurrentRowIndex - 1

        ElseIf sender Is btSetaBaixo Then
            Funcoes.MoveRowDePara(dgGrelha.CurrentRowIndex, dgGrelha.CurrentRowIndex + 1, _dtTabela)
            dgGrelha.CurrentRowIndex = dgGrelha.CurrentRowIndex + 1
        End If

        dgGrelha.Focus()

    End Sub

    ''' <summary>
    ''' When the grid gains focus, it passes a usage hint with a worked example to
    ''' Apoio.Dicas.mTexto.
    ''' </summary>
    Private Sub grelhaCaracteristicas_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrelha.Enter
        Apoio.Dicas.mTexto("Registe as características da apólice colocando e respondendo a perguntas." & vbCrLf & _
                     "Por exemplo:" & vbCrLf & _
                     "Pergunta: ""Qual a cilindrada do veículo?""" & vbCrLf & _
                     "Resposta: ""2500""" & vbCrLf & _
                     "Observações: É uma máquina!" _
                     )
    End Sub
End Class
End Namespace
