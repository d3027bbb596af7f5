Namespace recursos
''' <summary>
''' Controlo derivado da datagrid que apresenta documentos (ficheiros)
''' para cada registo na base de dados
''' </summary>
''' <remarks>
'''   Cria também hiperligações para a importação digitalização
'''   de documentos. Estes documentos serão inseridos no repositório
'''   pretendido (configuração)
''' </remarks>
Public Class grelhaDocumentos
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Estilo da tabela
    ''' </summary>
    Private _tsTabelaEstilo As DataGridTableStyle

    ''' <summary>
    ''' InitializeComponent creates the grid and the four buttons. The grid has no column styles
    ''' until mActivarEstilo is called.
    ''' </summary>
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Cria uma coluna adicional, acesso ou a dados
    ''' </summary>
    ''' <param name="stMapaAux">coluna a macth</param>
    ''' <param name="stCabecalhoAux">descrição</param>
    ''' <param name="itTamanhoAux">largura no ecran</param>
    ''' <param name="itCaracteresAux">total de caracretes a aceitar</param>
    Private Sub criaColuna(ByVal stMapaAux As String, ByVal stCabecalhoAux As String, ByVal itTamanhoAux As Integer, ByVal itCaracteresAux As Integer)

        ' Needs _tsTabelaEstilo to exist already, so only call this from mActivarEstilo after the
        ' style is created. MaxLength limits what the user can type, not what the data source
        ' holds.
        Dim tcColuna As System.Windows.Forms.DataGridTextBoxColumn
        tcColuna = New System.Windows.Forms.DataGridTextBoxColumn
        With tcColuna
            .MappingName = stMapaAux  'nome do campo na tabela
            .HeaderText = stCabecalhoAux  'descrição
            ' An empty NullText shows DBNull cells as blank instead of the default "(null)".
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

        ' Clearing first lets this run more than once without stacking styles. The MappingName
        ' below must equal the bound DataTable's TableName, or the grid ignores this style and
        ' shows every column.
        dgGrelha.TableStyles.Clear()
        _tsTabelaEstilo = New DataGridTableStyle
        With _tsTabelaEstilo
            .MappingName = "documentos"

            criaColuna("IDDocumento", "Documento", 75, 10)
            criaColuna("nome", "Nome", 120, 100)
            criaColuna("dtDocumento", "Dt.Documento", 80, 10)
            criaColuna("nomeFicheiro", "Ficheiro", 75, 300)
            criaColuna("descricao", "Descrição", 120, 500)
            criaColuna("observacoes", "Observações", 120, 500)

        End With

        dgGrelha.TableStyles.Add(_tsTabelaEstilo)

    End Sub

    ''' <summary>
    ''' Finaliza edição de datagrid
    ''' </summary>
    ''' <remarks>
    ''' Este procedimento é chamado sempre que existir uma possibilidade
    ''' da linha em duplicado ter sido apagada por terceiros.
    ''' um cancelar...
    ''' </remarks>
    Public Sub mEndEdit()
        ' Discards uncommitted edits of the current row through the currency manager of the bound
        ' source, so DataSource must already be set.
        BindingContext.Item(dgGrelha.DataSource).CancelCurrentEdit()

    End Sub

    ''' <summary>
    ''' Validação a linha
    ''' </summary>
    Public Overloads Shared Sub validarLinha(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)

        ' IDDocumento is required. dtDocumento may be null, but when filled it must parse as a
        ' date. IsDate is False for DBNull, hence the separate null test.
        Dim bValidaErro As Boolean = False

        If e.Row.Item("IDDocumento") Is DBNull.Value Then
            bValidaErro = True
            e.Row.SetColumnError("IDDocumento", "Não pode ser nula")
        Else
            e.Row.SetColumnError("IDDocumento", String.Empty)
        End If

        If Not IsDate(e.Row.Item("dtDocumento")) And Not e.Row.Item("dtDocumento") Is DBNull.Value Then
            bValidaErro = True
            e.Row.SetColumnError("dtDocumento", "Data inválida")
        Else
            e.Row.SetColumnError("dtDocumento", String.Empty)
        End If

        If bValidaErro Then
            e.Row.RowError = "Existem erros nesta linha"
        Else
            ' ClearErrors also removes RowError and every column error on the row.
            e.Row.ClearErrors()
        End If

    End Sub

    ''' <summary>
    ''' Validação da coluna
    ''' </summary>
    Public Overloads Shared Sub validarColuna(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        'só vai validar os campos que são obrigatórios.

        If e.Column.Caption <> "IDDocumento" And e.Column.Caption <> "dtDocumento" Then Exit Sub

        Dim bValidaErro As Boolean = False

        ' Columns are matched by Caption, which equals the column name unless a caption was set on
        ' the DataTable.
        If e.Column.Caption = "IDDocumento" And e.ProposedValue Is DBNull.Value Then
            e.Row.SetColumnError(e.Column, "Não pode ser nula")
            bValidaErro = True
        End If

        If e.Column.Caption = "dtDocumento" And Not IsDate(e.ProposedValue) And Not e.ProposedValue Is DBNull.Value Then
            e.Row.SetColumnError(e.Column, "Data inválida")
            bValidaErro = True
        End If

        If Not bValidaErro Then e.Row.SetColumnError(e.Column, String.Empty)

        'neste campo são válidos 2 estados, ou é data invalida ou nula
        'o ultimo estado de campo podia ser que este fosse válido...
        'sendo assim vai retirar o erro do campo e da linha porque estes
        'só são actualizados nos eventos de Columnchanged e Rowchanged e 
        'é feita a validação da linha antes, aquando do Columnchanging
        If Not e.Row.Item("IDDocumento") Is DBNull.Value And (IsDate(e.Row.Item("dtDocumento")) Or e.Row.Item("dtDocumento") Is DBNull.Value) Then
            e.Row.ClearErrors()
        End If

    End Sub

    Private Sub btAbrir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAbrir.Click
        ' CurrentRowIndex is -1 when the grid has no current row, so each button does nothing
        ' then. DataSource must be a DataTable for the casts below.
        If dgGrelha.CurrentRowIndex < 0 Then Exit Sub
        Funcoes.Repositorio_abrir(CType(dgGrelha.DataSource, DataTable).DefaultView(dgGrelha.CurrentRowIndex).Row.Item("nomeFicheiro").ToString())
    End Sub

    Private Sub btImportar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btImportar.Click
        If dgGrelha.CurrentRowIndex < 0 Then Exit Sub
        Dim stNomeFicheiro As String = Funcoes.Repositorio_Importar(CType(dgGrelha.DataSource, DataTable).DefaultView(dgGrelha.CurrentRowIndex).Row.Item("nomeFicheiro").ToString())
        ' An empty result means nothing was imported, so the stored file name is kept.
        If stNomeFicheiro <> "" Then CType(dgGrelha.DataSource, DataTable).DefaultView(dgGrelha.CurrentRowIndex).Row.Item("nomeFicheiro") = stNomeFicheiro
    End Sub

    Private Sub btApagar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btApagar.Click
        If dgGrelha.CurrentRowIndex < 0 Then Exit Sub
        ' The file name field is cleared only when Repositorio_Apagar returns True.
        If Funcoes.Repositorio_Apagar(CType(dgGrelha.DataSource, DataTable).DefaultView(dgGrelha.CurrentRowIndex).Row.Item("nomeFicheiro").ToString()) Then
            ' apagou o ficheiro, logo limpar o campo
            CType(dgGrelha.DataSource, DataTable).DefaultView(dgGrelha.CurrentRowIndex).Row.Item("nomeFicheiro") = String.Empty
        End If
    End Sub

    Private Sub btExportar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExportar.Click
        If dgGrelha.CurrentRowIndex < 0 Then Exit Sub
        Funcoes.Repositorio_Exportar(CType(dgGrelha.DataSource, DataTable).DefaultView(dgGrelha.CurrentRowIndex).Row.Item("nomeFicheiro").ToString())
    End Sub

    ''' <summary>
    ''' Shows the documents hint each time the grid gains focus.
    ''' </summary>
    Private Sub dgGrelha_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrelha.Enter

        'DICA: Documentos
        Apoio.Dicas.mTexto("Pode guardar todo o tipo de documentos (ficheiros)." & vbCrLf & _
                     "Guarde por exemplo a fotografias de um sinistro, fotocopias de documentos, imagens, simulações efectuadas, cartas enviadas, e-mails, fax ou até mesmo páginas de internet" & vbCrLf & _
                     "Primar o botão ""importar"" para copiar e associar o ficheiro desejado." & vbCrLf & _
                     "Consulte também a ficha do Agente para saber onde ficam armazenados os ficheiros.")

    End Sub
End Class
End Namespace
