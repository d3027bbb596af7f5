Namespace recursos
''' <summary>
''' Controlo derivado da datagrid, onde apresenta os
''' contactos associados a um determinado registo da
''' base de dados
''' </summary>
''' <remarks>
''' Os contactos são: nome, telefone, fax, e-mail, cargo, entre outros
''' </remarks>
Public Class grelhaContactos
    Inherits System.Windows.Forms.DataGrid

    ''' <summary>
    ''' Estilo da tabela
    ''' </summary>
    Private _tsTabelaEstilo As DataGridTableStyle

    Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Cria uma coluna adicional, acesso ou a dados
    ''' </summary>
    ''' <param name="stMapaAux">coluna a macth</param>
    ''' <param name="stCabecalhoAux">descrição</param>
    ''' <param name="itTamanhoAux">largura no ecran</param>
    ''' <param name="itCaracteresAux">total de caracretes a aceitar</param>
    Private Sub criaColuna(ByVal stMapaAux As String, ByVal stCabecalhoAux As String, ByVal itTamanhoAux As Integer, ByVal itCaracteresAux As Integer)

        Dim tcColuna As System.Windows.Forms.DataGridTextBoxColumn
        tcColuna = New System.Windows.Forms.DataGridTextBoxColumn
        With tcColuna
            .MappingName = stMapaAux  'nome do campo na tabela
            .HeaderText = stCabecalhoAux  'descrição
            .NullText = ""
            .Width = itTamanhoAux      'largura
            .TextBox.MaxLength = itCaracteresAux 'total de caracteres
        End With

        _tsTabelaEstilo.GridColumnStyles.Add(tcColuna)

    End Sub

    ''' <summary>
    ''' Activa o estilo da datagrid
    ''' </summary>
    ''' <remarks>
    ''' Este procedimento é chamado de outro ponto do programa
    ''' </remarks>
    Public Sub mActivarEstilo()

        ' Clearing avoids stacking styles on repeated calls. "contactos" must match the bound
        ' table's TableName, or this style is ignored.
        TableStyles.Clear()
        _tsTabelaEstilo = New DataGridTableStyle
        With _tsTabelaEstilo
            .MappingName = "contactos"

            criaColuna("IDContacto", "Contacto", 75, 10)
            criaColuna("nome", "Nome", 120, 100)
            criaColuna("relacao", "Relação/Cargo", 80, 50)
            criaColuna("telefone", "Telefone", 75, 20)
            criaColuna("telemovel", "Telemóvel", 75, 20)
            criaColuna("fax", "Fax", 75, 20)
            criaColuna("mail", "e-mail", 75, 50)
            criaColuna("observacoes", "Observações", 120, 500)
        End With

        TableStyles.Add(_tsTabelaEstilo)

    End Sub

    ''' <summary>
    ''' Validação a linha
    ''' </summary>
    Public Overloads Shared Sub validarLinha(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)

        'somente uma coluna pode ser considerada obrigatória
        If e.Row(2) Is DBNull.Value Then
            ' The required column is taken by position 2, the third column of the DataTable, so
            ' reordering the table's columns changes which field is checked.
            e.Row.SetColumnError(2, "Não pode ser nula")
            e.Row.RowError = "Existem erros nesta linha"
        Else
            e.Row.SetColumnError(2, String.Empty)
            ' ClearErrors also drops the RowError and every other column error on the row.
            e.Row.ClearErrors()
        End If

    End Sub

    ''' <summary>
    ''' Validação da coluna
    ''' </summary>
    Public Overloads Shared Sub validarColuna(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        ' Only IDContacto is checked, matched by Caption. A null here sets only the column error;
        ' the row error comes from validarLinha.
        If e.Column.Caption <> "IDContacto" Then Exit Sub

        If e.ProposedValue Is DBNull.Value Then
            With e.Row
                .SetColumnError(e.Column, "Não pode ser nula")
            End With
        Else
            e.Row.SetColumnError(e.Column, String.Empty)
            e.Row.ClearErrors()
        End If

    End Sub

    ''' <summary>
    ''' Shows the contacts hint each time the grid gains focus.
    ''' </summary>
    Private Sub grelhaContactos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter

        'DICA: Contactos
        Apoio.Dicas.mTexto("Guarde aqui os contactos associado a este registo." & vbCrLf & _
                     "Registe o contacto do técnico comercial, gestor de clientes e outros que ache relevante.")

    End Sub
End Class
End Namespace
