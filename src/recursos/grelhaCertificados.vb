Namespace recursos
''' <summary>
''' Coontrolo derivado da datagrid, onde apresenta os
''' certificados associados a um determinado registo da
''' base de dados
''' </summary>
''' <remarks>
''' Um exemplo de uso é na associação de um certificado
''' aos colaboradores que irão conduzur, a meu ver o correcto!
''' </remarks>
Public Class grelhaCertificados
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
    Public Function mActivarEstilo(ByVal lgLigacaoAux As BD.Ligacao) As Boolean
        ' Returns False and leaves the current styles untouched when the connection cannot be
        ' opened or the employee query fails. It returns True only once the new style is applied.
        Dim tcComboColuna As DataGridTextBoxCombo.DataGridComboBoxColumn
        Dim dsCampos As DataSet
        Dim daCampos As SqlClient.SqlDataAdapter
        Dim cmCampos As SqlClient.SqlCommand
        Dim coConsultar As BD.Consultar
        Dim drNovaLinha As DataRow

        If Not lgLigacaoAux.abrir() Then Exit Function

        cmCampos = New SqlClient.SqlCommand( _
                      "SELECT * FROM colaboradores " & _
                            "ORDER BY nome", lgLigacaoAux.conexao)


        dsCampos = New DataSet()
        daCampos = New SqlClient.SqlDataAdapter(cmCampos)
        coConsultar = New BD.Consultar()

        ' The connection is closed on both the failure and the success path.
        If Not coConsultar.fillDA(daCampos, dsCampos, Nothing, False) Then
            lgLigacaoAux.fechar()
            coConsultar.mostraErro(True)
            Exit Function
        End If

        ' The combo reads from the filled DataSet, so the connection is not needed after this.
        lgLigacaoAux.fechar()

        TableStyles.Clear()
        _tsTabelaEstilo = New DataGridTableStyle
        With _tsTabelaEstilo
            .MappingName = "certificados"

            criaColuna("IDCertificado", "Certificado", 75, 10)
            ' 19 characters fits a date with time written as dd/MM/yyyy HH:mm:ss (10 + 1 + 8 =
            ' 19).
            criaColuna("dtEmissao", "Dt.Emissão", 80, 19)
            criaColuna("dtFim", "Dt.Fim", 80, 19)

            ' Adds a "Nenhum" entry with a null IDColaborador at the top of the list, only in the
            ' in-memory table, so a certificate can be left without an employee.
            drNovaLinha = dsCampos.Tables(0).NewRow()
            drNovaLinha.Item("IDColaborador") = DBNull.Value
            drNovaLinha.Item("nome") = "Nenhum"
            dsCampos.Tables(0).Rows.InsertAt(drNovaLinha, 0)

            tcComboColuna = New DataGridTextBoxCombo.DataGridComboBoxColumn()
            With tcComboColuna
                .MappingName = "IDColaborador"
                .HeaderText = "Colaborador"
                .Width = 120

                .ColumnComboBox.DataSource = dsCampos.Tables(0).DefaultView
                .ColumnComboBox.DisplayMember = "nome"
                .ColumnComboBox.ValueMember = "IDColaborador"

                ' Same text as the inserted entry, so a null IDColaborador reads "Nenhum" whether
                ' or not the combo is open.
                .NullText = "Nenhum"

            End With

            ' Makes rows tall enough to hold the combo. For example, a 21-pixel combo gives
            ' 23-pixel rows.
            _tsTabelaEstilo.PreferredRowHeight = tcComboColuna.ColumnComboBox.Height + 2

            _tsTabelaEstilo.GridColumnStyles.Add(tcComboColuna)

            criaColuna("observacoes", "Observações", 120, 500)
        End With

        TableStyles.Add(_tsTabelaEstilo)

        Return True

    End Function

    ''' <summary>
    ''' Validação a linha
    ''' </summary>
    Public Overloads Shared Sub validarLinha(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)

        Dim bValidaErro As Boolean = False

        If e.Row.Item("IDCertificado") Is DBNull.Value Then
            bValidaErro = True
            e.Row.SetColumnError("IDCertificado", "Não pode ser nula")
        Else
            e.Row.SetColumnError("IDCertificado", String.Empty)
        End If

        ' Only IDCertificado and dtEmissao are checked. dtEmissao may be null, but when filled it
        ' must parse as a date.
        If Not IsDate(e.Row.Item("dtEmissao")) And Not e.Row.Item("dtEmissao") Is DBNull.Value Then
            bValidaErro = True
            e.Row.SetColumnError("dtEmissao", "Data inválida")
        Else
            e.Row.SetColumnError("dtEmissao", String.Empty)
        End If

        If bValidaErro Then
            e.Row.RowError = "Existem erros nesta linha"
        Else
            e.Row.ClearErrors()
        End If

    End Sub

    ''' <summary>
    ''' Validação da coluna
    ''' </summary>
    Public Overloads Shared Sub validarColuna(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        'só vai validar os campos que são obrigatórios.

        If e.Column.Caption <> "IDCertificado" And e.Column.Caption <> "dtEmissao" Then Exit Sub

        Dim bValidaErro As Boolean = False

        ' Columns are matched by Caption, which equals the column name unless a caption was set.
        If e.Column.Caption = "IDCertificado" And e.ProposedValue Is DBNull.Value Then
            e.Row.SetColumnError(e.Column, "Não pode ser nula")
            bValidaErro = True
        End If

        If e.Column.Caption = "dtEmissao" And Not IsDate(e.ProposedValue) And Not e.ProposedValue Is DBNull.Value Then
            e.Row.SetColumnError(e.Column, "Data inválida")
            bValidaErro = True
        End If

        If Not bValidaErro Then e.Row.SetColumnError(e.Column, String.Empty)

        'neste campo são válidos 2 estados, ou é data invalida ou nula
        'o ultimo estado de campo podia ser que este fosse válido...
        'sendo assim vai retirar o erro do campo e da linha porque estes
        'só são actualizados nos eventos de Columnchanged e Rowchanged e 
        'é feita a validação da linha antes, aquando do Columnchanging
        If Not e.Row.Item("IDCertificado") Is DBNull.Value And (IsDate(e.Row.Item("dtEmissao")) Or e.Row.Item("dtEmissao") Is DBNull.Value) Then
            e.Row.ClearErrors()
        End If

    End Sub

    ''' <summary>
    ''' Shows the certificates hint each time the grid gains focus.
    ''' </summary>
    Private Sub grelhaCertificados_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter

        'DICA: Certificados
        Apoio.Dicas.mTexto("Utilize esta grelha para registar os certificados de seguros que vai passando ao cliente." & vbCrLf & _
                     "Um seguro pode ter vários certificados...")

    End Sub
End Class
End Namespace
