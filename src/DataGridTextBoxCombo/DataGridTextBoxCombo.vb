' Two DataGrid column styles that, while a cell is being edited, hide the grid's text box and put
' a combo box that ignores key-up messages in its place. Edit positions the combo over the cell
' and preloads it, SelectionChangeCommitted marks the column as editing, and leaving the combo or
' the grid calling Commit writes the combo's value back through SetColumnValueAtRow.
' QuaritixDataGridComboBoxColumn stores an ID in the cell but displays text, keeping ID-to-text
' pairs in a private table that SetColumnValueAtRow fills and that GetColumnValueAtRow and Edit
' read. DataGridComboBoxColumn instead looks the displayed text up in the DataView bound to its
' combo.
Imports System.Data
Imports System.Windows.Forms
Imports System.Drawing
Imports seguros.Quaritix


Namespace DataGridTextBoxCombo
Public Class QuaritixNoKeyUpCombo : Inherits QuaritixComboBox
    ' This is to cancel the KeyUp message
    Private WM_KEYUP As Integer = &H101

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Returning before MyBase.WndProc drops every key-up message, so neither the base combo's
        ' own key-up processing nor its KeyUp event runs; key-down and character messages still
        ' pass through.
        If m.Msg = WM_KEYUP Then Exit Sub
        MyBase.WndProc(m)
    End Sub
End Class

Public Class QuaritixDataGridComboBoxColumn
    Inherits DataGridTextBoxColumn

    ''' <summary>
    ''' Edit reparents and repositions this single combo for whichever cell is being edited, so all
    ''' rows of the column share it.
    ''' </summary>
    Public ColumnComboBox As QuaritixNoKeyUpCombo

    ''' <summary>
    ''' _source and _rowNum remember the cell opened by the last Edit, because LeaveComboBox gets no
    ''' row arguments and needs them to know where to write.
    ''' </summary>
    Private _source As CurrencyManager
    Private _rowNum As Integer
    ''' <summary>
    ''' Set only by SelectionChangeCommitted, so leaving or committing without the user choosing an
    ''' item writes nothing.
    ''' </summary>
    Private _isEditing As Boolean

    Public Shared _RowCount As Integer
    ''' <summary>
    ''' Cache shared by every row of this column. ID is the stored cell value; Texto and Conjunto
    ''' are the combo's second value and full text, captured when that ID was last written. Because
    ''' it is keyed by ID alone, two rows holding the same ID display the same Conjunto.
    ''' </summary>
    Private _dtConteudo As New DataTable

    ''' <summary>
    ''' Names of columns in the grid's DataTable that Edit and GetColumnValueAtRow pass to
    ''' ListaElemento.sMostraTexto when the cache has no entry; they must be set before a cell
    ''' without a cached ID is displayed or edited.
    ''' </summary>
    Private _stCampoIDCompleto As String
    Private _stCampoNomeCompleto As String

    Property pCampoIDCompleto() As String
        Get
            Return (_stCampoIDCompleto)
        End Get
        Set(ByVal value As String)
            _stCampoIDCompleto = value
        End Set
    End Property

    Property pCampoNomeCompleto() As String
        Get
            Return (_stCampoNomeCompleto)
        End Get
        Set(ByVal value As String)
            _stCampoNomeCompleto = value
        End Set
    End Property

    Sub New()
        Me._source = Nothing
        Me._isEditing = False
        ' Shared field, so constructing any instance resets it for all of them.
        _RowCount = -1

        _dtConteudo.Columns.Add("ID", GetType(String))
        _dtConteudo.Columns.Add("Texto", GetType(String))
        _dtConteudo.Columns.Add("Conjunto", GetType(String))

        ' Initialize the ComboBox control
        Me.ColumnComboBox = New QuaritixNoKeyUpCombo()
        ' SelectionChangeCommitted fires only on a user choice, not on the programmatic preload in
        ' Edit, so only a real pick marks the column as editing and tells the grid through
        ' ColumnStartedEditing.
        AddHandler Me.ColumnComboBox.Leave, AddressOf Me.LeaveComboBox
        AddHandler Me.ColumnComboBox.SelectionChangeCommitted, AddressOf Me.ComboStartEditing

    End Sub
    ''' <summary>
    ''' The combo sits at the location the cell had before the scroll, so it is hidden rather than
    ''' left floating over another row.
    ''' </summary>
    Private Sub HandleScroll(ByVal sender As Object, ByVal e As EventArgs)
        If Me.ColumnComboBox.Visible Then
            Me.ColumnComboBox.Hide()
        End If
    End Sub
    Private Sub ComboStartEditing(ByVal sender As Object, ByVal e As EventArgs)
        Me._isEditing = True
        MyBase.ColumnStartedEditing(sender)
    End Sub
    Private Sub LeaveComboBox(ByVal sender As Object, ByVal e As EventArgs)
        If _isEditing Then
            ' Goes through this class's own SetColumnValueAtRow, which records the combo's texts
            ' in the cache before storing the ID; Invalidate then repaints so the cell shows the
            ' new Conjunto.
            Me.SetColumnValueAtRow(Me._source, Me._rowNum, Me.ColumnComboBox.mValor1Seleccionado) '(saves input to datasource)
            Me._isEditing = False
            Me.Invalidate()
        End If

        Me.ColumnComboBox.Hide()

        AddHandler Me.DataGridTableStyle.DataGrid.Scroll, AddressOf HandleScroll

    End Sub

    ' This method is called when it is time 
    ' for the ComboBox to be displayed.
    ' The Edit method positions the combo's Bounds, 
    '  fills the combo's Items collection, 
    ' and sets the selected index.
    Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)

        ' MyBase.Edit runs first because it places the hidden text box and fills it with the
        ' displayed value, the Conjunto text; the combo then takes the text box's parent, location
        ' and width but keeps its own height.
        MyBase.Edit(source, rowNum, bounds, [readOnly], instantText, cellIsVisible)
        Me._rowNum = rowNum
        Me._source = source

        Me.ColumnComboBox.Parent = Me.TextBox.Parent
        Me.ColumnComboBox.Location = Me.TextBox.Location

        Me.ColumnComboBox.Size = New Size(Me.TextBox.Size.Width, Me.ColumnComboBox.Size.Height)

        Dim drRows() As DataRow
        Dim dtAux As DataTable

        ' Finds the cached pair by its displayed text, doubling single quotes so a text like
        ' d'Ouro becomes 'd''Ouro' inside the filter expression.
        drRows = _dtConteudo.Select("Conjunto = '" & Replace(Me.TextBox.Text, "'", "''") & "'")

        With Me.ColumnComboBox
            .mLimpar(True)
            If drRows.Length > 0 Then
                .pValorInicialCampo1 = drRows(0)("ID")
                .pValorInicialCampo2 = drRows(0)("Texto")
                .mPreencheLista(True)
            Else
                dtAux = (CType(Me.DataGridTableStyle.DataGrid.DataSource, DataTable))

                ' A row index past the end of the table means a new row that is not yet in the
                ' DataTable: with 5 rows, rowNum 5 gives 5 < 6, and the list is filled with no
                ' initial value.
                If dtAux.Rows.Count < rowNum + 1 Then
                    .mPreencheLista(True)
                Else

                    If IsDBNull(dtAux.Rows(rowNum)(Me.MappingName)) Then
                        .mPreencheLista(True)
                    Else
                        ' Builds the combo text from the row's full ID and name columns, the same
                        ' text GetColumnValueAtRow falls back to.
                        .Text = ListaElemento.sMostraTexto(dtAux.Rows(rowNum)(_stCampoIDCompleto), dtAux.Rows(rowNum)(_stCampoNomeCompleto), Me.ColumnComboBox.pTamanhoCampo, False)
                    End If
                End If
            End If

        End With


        ' Hide the TextBox, show the ComboBox
        Me.TextBox.Visible = False
        Me.ColumnComboBox.Visible = True
        AddHandler Me.DataGridTableStyle.DataGrid.Scroll, AddressOf HandleScroll
        Me.ColumnComboBox.BringToFront()
        ' The focus is what later lets Leave fire, which commits the choice and hides the combo.
        Me.ColumnComboBox.Focus()

    End Sub

    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        ' This will accept changes made by the combo, 
        ' and push them to the grid's DataSource.
        If Me._isEditing Then
            ' Clearing the flag before writing stops a later Leave from writing the same value
            ' again. Returning True even when nothing was chosen reports the edit as accepted.
            Me._isEditing = False
            Me.SetColumnValueAtRow(dataSource, rowNum, Me.ColumnComboBox.mValor1Seleccionado)
        End If
        Return True
    End Function
    Protected Overrides Sub ConcedeFocus()
        ' Surrender control to the parent grid
        Console.WriteLine("ConcedeFocus")
        MyBase.ConcedeFocus()
    End Sub
    Protected Overrides Function GetColumnValueAtRow(ByVal source As CurrencyManager, ByVal rowNum As Integer) As Object

        Dim obj As Object
        Dim drRows() As DataRow
        Dim dtAux As DataTable

        obj = MyBase.GetColumnValueAtRow(source, rowNum)

        ' Empty cells display as DBNull without touching the cache.
        If IsNothing(obj) Or IsDBNull(obj) Then
            Return (System.DBNull.Value)
        End If

        ' The stored value is concatenated into the filter as text, so a numeric ID 42 is matched
        ' as '42' against the string ID column.
        drRows = _dtConteudo.Select("ID = '" & obj & "'")

        If drRows.Length > 0 Then
            Return (drRows(0)("Conjunto"))
        End If

        ' On a cache miss, the grid's DataSource must be a DataTable that holds row rowNum with
        ' both full-name columns set.
        dtAux = (CType(Me.DataGridTableStyle.DataGrid.DataSource, DataTable))
        Return (ListaElemento.sMostraTexto(dtAux.Rows(rowNum)(_stCampoIDCompleto), dtAux.Rows(rowNum)(_stCampoNomeCompleto), Me.ColumnComboBox.pTamanhoCampo, False))

    End Function
    Protected Overrides Sub SetColumnValueAtRow(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal value As Object)
        Dim obj As Object
        Dim drRows() As DataRow

        ' Before storing, records the combo's current second value and text under this ID, so the
        ' cell later displays what was visible when the value was chosen. Nothing is stored as
        ' DBNull and leaves the cache unchanged.
        obj = value

        If IsNothing(obj) Then
            obj = System.DBNull.Value
        Else
            drRows = _dtConteudo.Select("ID = '" & obj & "'")

            ' An unknown ID adds a cache row; a known ID has its texts overwritten with the
            ' combo's current ones.
            If drRows.Length = 0 Then
                Dim drNEw As DataRow
                drNEw = _dtConteudo.NewRow

                drNEw("ID") = obj
                drNEw("Texto") = Me.ColumnComboBox.mValor2SeleccionadoStr(True)
                drNEw("Conjunto") = Me.ColumnComboBox.mTexto

                _dtConteudo.Rows.Add(drNEw)

            Else

                drRows(0)("Texto") = Me.ColumnComboBox.mValor2SeleccionadoStr(True)
                drRows(0)("Conjunto") = Me.ColumnComboBox.mTexto
            End If
        End If

        MyBase.SetColumnValueAtRow(source, rowNum, obj)
    End Sub

End Class

'######################################################################################
'### Combobox agrupada sem sincronização com KeyUp do controlo quariTix #
'######################################################################################
Public Class NoKeyUpCombo : Inherits ComboBox
    ' This is to cancel the KeyUp message
    Private WM_KEYUP As Integer = &H101

    ''' <summary>
    ''' Same key-up suppression as QuaritixNoKeyUpCombo, over a plain ComboBox.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = WM_KEYUP Then Exit Sub
        MyBase.WndProc(m)
    End Sub
End Class
''' <summary>
''' Plain-ComboBox twin of QuaritixDataGridComboBoxColumn: the combo is bound through DataSource,
''' DisplayMember and ValueMember; the cell stores the ValueMember and shows the DisplayMember.
''' </summary>
Public Class DataGridComboBoxColumn
    Inherits DataGridTextBoxColumn

    Public ColumnComboBox As NoKeyUpCombo

    Private _source As CurrencyManager
    Private _rowNum As Integer
    Private _isEditing As Boolean

    Sub New()
        Me.ColumnComboBox = New NoKeyUpCombo()
        ' DropDownList forbids free typing, so SelectedValue is either a value from the bound list
        ' or Nothing.
        Me.ColumnComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        AddHandler Me.ColumnComboBox.Leave, AddressOf Me.LeaveComboBox
        AddHandler Me.ColumnComboBox.SelectionChangeCommitted, AddressOf Me.ComboStartEditing
    End Sub
    Private Sub HandleScroll(ByVal sender As Object, ByVal e As EventArgs)
        If Me.ColumnComboBox.Visible Then Me.ColumnComboBox.Hide()
    End Sub
    Private Sub ComboStartEditing(ByVal sender As Object, ByVal e As EventArgs)
        Me._isEditing = True
        MyBase.ColumnStartedEditing(sender)
    End Sub
    Private Sub LeaveComboBox(ByVal sender As Object, ByVal e As EventArgs)
        If _isEditing Then
            ' SelectedValue is Nothing when no item is selected; SetColumnValueAtRow turns that
            ' into DBNull.
            Me.SetColumnValueAtRow(Me._source, Me._rowNum, Me.ColumnComboBox.SelectedValue)
            Me._isEditing = False
            Me.Invalidate()
        End If
        Me.ColumnComboBox.Hide()
    End Sub

    ' The combo takes the cell's place and shows the stored value's entry.
    Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
        MyBase.Edit(source, rowNum, bounds, [readOnly], instantText, cellIsVisible)
        Me._rowNum = rowNum
        Me._source = source

        Me.ColumnComboBox.Parent = Me.TextBox.Parent
        Me.ColumnComboBox.Location = Me.TextBox.Location
        Me.ColumnComboBox.Size = New Size(Me.TextBox.Size.Width, Me.ColumnComboBox.Size.Height)

        ' Reads the raw stored value through MyBase rather than this class's override, because
        ' SelectedValue has to match the ValueMember, not the display text.
        Dim obj As Object = MyBase.GetColumnValueAtRow(source, rowNum)
        If IsNothing(obj) Or IsDBNull(obj) Then
            Me.ColumnComboBox.SelectedIndex = -1
        Else
            Me.ColumnComboBox.SelectedValue = obj
        End If

        Me.TextBox.Visible = False
        Me.ColumnComboBox.Visible = True
        AddHandler Me.DataGridTableStyle.DataGrid.Scroll, AddressOf HandleScroll
        Me.ColumnComboBox.BringToFront()
        Me.ColumnComboBox.Focus()
    End Sub

    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        If Me._isEditing Then
            Me._isEditing = False
            Me.SetColumnValueAtRow(dataSource, rowNum, Me.ColumnComboBox.SelectedValue)
        End If
        Return True
    End Function

    ' The cell shows the DisplayMember of the combo entry whose ValueMember is the stored value.
    Protected Overrides Function GetColumnValueAtRow(ByVal source As CurrencyManager, ByVal rowNum As Integer) As Object
        Dim obj As Object = MyBase.GetColumnValueAtRow(source, rowNum)
        Dim dvLista As DataView = TryCast(Me.ColumnComboBox.DataSource, DataView)
        ' For empty cells, or when the combo is not bound to a DataView, the raw value is shown as
        ' it is.
        If IsNothing(obj) Or IsDBNull(obj) Or dvLista Is Nothing Then Return obj

        ' Linear scan comparing string forms, so an Integer 3 matches a ValueMember "3": with a
        ' list row (3, "Norte") the cell shows Norte, while an unmatched value shows itself.
        For Each drvLinha As DataRowView In dvLista
            If drvLinha(Me.ColumnComboBox.ValueMember).ToString = obj.ToString Then Return drvLinha(Me.ColumnComboBox.DisplayMember)
        Next
        Return obj
    End Function

    Protected Overrides Sub SetColumnValueAtRow(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal value As Object)
        If IsNothing(value) Then value = System.DBNull.Value
        MyBase.SetColumnValueAtRow(source, rowNum, value)
    End Sub

End Class
End Namespace
