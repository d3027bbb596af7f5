' Grid for the "sinistrados" table of a claim: a combo column picks the injured person and three
' text columns hold description, damage and notes. `mActivarEstilo` builds the table style and
' must run before `criaColuna`, which adds to that style. The two shared validators have
' `DataTable` row/column change event signatures and flag a null injured-person value. Entering
' the grid shows a help hint.
Namespace recursos
Public Class grelhaSinistrados
    Inherits System.Windows.Forms.DataGrid

    Private _tsTabelaEstilo As DataGridTableStyle

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Appends a text column to `_tsTabelaEstilo`; `MaxLength` limits how many characters the user
    ''' can type, separately from the display width.
    ''' </summary>
    Private Sub criaColuna(ByVal stMapaAux As String, _
                           ByVal stCabecalhoAux As String, _
                           ByVal itTamanhoAux As Integer, _
                           ByVal itCaracteresAux As Integer)
        Dim tc As New DataGridTextBoxColumn

        With tc
            .MappingName = stMapaAux
            .HeaderText = stCabecalhoAux
            .NullText = ""
            .Width = itTamanhoAux
            .TextBox.MaxLength = itCaracteresAux
        End With

        _tsTabelaEstilo.GridColumnStyles.Add(tc)
    End Sub

    ''' <summary>
    ''' Clears existing styles first, so repeated calls do not stack styles. `DataGrid` applies a
    ''' style only when its `MappingName` matches the bound table's name, here "sinistrados".
    ''' </summary>
    Public Sub mActivarEstilo(ByVal lgLigacaoAux As seguros.BD.Ligacao)

        TableStyles.Clear()

        _tsTabelaEstilo = New DataGridTableStyle
        _tsTabelaEstilo.MappingName = "sinistrados"

        Dim cc As New DataGridTextBoxCombo.QuaritixDataGridComboBoxColumn

        With cc
            .MappingName = "IDSinistrado"
            .pCampoIDCompleto = "IDSinistrado"
            .pCampoNomeCompleto = "sinistradoNome"
            .HeaderText = "Sinistrado"
            .Width = 250
            .NullText = String.Empty
            With .ColumnComboBox
                .pLigacao = lgLigacaoAux
                .pTamanhoCampo = 5
                .pSelectSQL = "SELECT IDSinistrado, nome FROM sinistrados"
                ' The agent filter is built into the SQL text, so single quotes in the agent id
                ' are doubled.
                .pWhereSQL = "IDAgente='" & Replace(Funcoes._stIDAgente, "'", "''") & "'"
                .pValorInicialCampo1 = Nothing
                .pValorInicialCampo2 = Nothing
                'Campo 1
                Dim srCampo1 As New Quaritix.QuaritixComboBox._srCamposEstructura
                With srCampo1
                    .blTipoInteiro = False
                    .stCampoSQL = "IDSinistrado"
                End With
                .pCampo1 = srCampo1
                'Campo 2
                Dim srCampo2 As New Quaritix.QuaritixComboBox._srCamposEstructura
                With srCampo2
                    .blTipoInteiro = False
                    .stCampoSQL = "nome"
                End With
                .pCampo2 = srCampo2
                .mPreencheLista(True)
            End With
        End With


        ' Rows are made 2 pixels taller than the combo box so it fits inside a cell.
        _tsTabelaEstilo.PreferredRowHeight = cc.ColumnComboBox.Height + 2
        _tsTabelaEstilo.GridColumnStyles.Add(cc)
        criaColuna("descricao", "Descrição", 250, 300)
        criaColuna("danos", "Danos", 250, 500)
        criaColuna("observacoes", "Observações", 250, 500)

        TableStyles.Add(_tsTabelaEstilo)
    End Sub

    ''' <summary>
    ''' Checks the column by position 5, not by name. When it is not null, `ClearErrors` removes
    ''' every column error in the row, not only the one for column 5.
    ''' </summary>
    Public Shared Sub validarLinha(ByVal sender As Object, _
                                   ByVal e As DataRowChangeEventArgs)

        If e.Row(5) Is System.DBNull.Value Then
            e.Row.SetColumnError(5, "Não pode ser nula")
            e.Row.RowError = "Existem erros nesta linha"
        Else
            e.Row.SetColumnError(5, String.Empty)
            e.Row.ClearErrors()
        End If
    End Sub

    Public Shared Sub validarColuna(ByVal sender As Object, _
                                    ByVal e As DataColumnChangeEventArgs)
        ' Matches on `Caption`, not `ColumnName`, so the column's caption must be "IDSinistrado".
        If Not e.Column.Caption = "IDSinistrado" Then Exit Sub
        ' `ProposedValue` is the incoming value, so the error is attached to the change being
        ' made.
        If e.ProposedValue Is System.DBNull.Value Then
            With e.Row
                .SetColumnError(e.Column, "Não pode ser nula")
            End With
        Else
            e.Row.SetColumnError(e.Column, String.Empty)
            e.Row.ClearErrors()
        End If
    End Sub

    ''' <summary>
    ''' Shows a hint each time the grid gets focus.
    ''' </summary>
    Private Sub grelhaContactos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        Apoio.Dicas.mTexto("Guarde aqui os sinistrados associado à participação." & ControlChars.CrLf & _
        "Estes têm de estar previamente criados na secção de sinistrados.")
    End Sub
End Class
End Namespace
