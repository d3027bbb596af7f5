Imports System.Data.SqlClient
Imports System.Drawing.Font
Imports seguros.Apoio
Namespace fichas
Public Class Tabelas
    Inherits seguros.Quaritix.QuaritixForm
    Private _dsLista As New DataSet
    Private _daAdapter As New SqlDataAdapter
    Private _stCampoID As String = ""
    Private _stTabela As String = ""

    ''' <summary>
    ''' Keys are tree node FullPath values joined by the TreeView's default "\" separator, so
    ''' renaming a node in the designer needs the matching Case changed here.
    ''' </summary>
    Private Function encontrarSelect(ByVal stNoAux As String) As String
        encontrarSelect = ""
        ' Only _stCampoID is cleared. An unmatched path, such as a group node like "Tipos",
        ' returns "" and leaves _stTabela naming the table still loaded, which gravar keeps using.
        _stCampoID = ""
        Select Case stNoAux
            Case "Tipos\Caixa"
                _stCampoID = "IDTipoCaixa"
                _stTabela = "caixasTipos"
            Case "Tipos\Cobranças"
                _stCampoID = "IDTipoCobranca"
                _stTabela = "cobrancasTipos"
            Case "Tipos\Colaboradores"
                _stCampoID = "IDTipoColaborador"
                _stTabela = "colaboradoresTipos"
            Case "Tipos\Credores"
                _stCampoID = "IDTipoCredor"
                _stTabela = "credoresTipos"
            Case "Tipos\Entidades"
                _stCampoID = "IDTipoEntidade"
                _stTabela = "entidadesTipos"
            Case "Tipos\Estornos"
                _stCampoID = "IDTipoEstorno"
                _stTabela = "estornosTipos"
            Case "Tipos\Prémios"
                _stCampoID = "IDTipoRecibo"
                _stTabela = "recibosTipos"
            Case "Tipos\Sinistros"
                _stCampoID = "IDTipoSinistro"
                _stTabela = "sinistrosTipos"
            Case "Tipos\Participações"
                _stCampoID = "IDTipoParticipacao"
                _stTabela = "participacoesTipos"
            Case "Tipos\Sinistrados"
                _stCampoID = "IDTipoSinistrado"
                _stTabela = "sinistradosTipos"

            Case "Motivos\Aprovações"
                _stCampoID = "IDMotivoAprovacao"
                _stTabela = "motivosAprovacoes"
            Case "Motivos\Devoluções"
                _stCampoID = "IDMotivoDevolucao"
                _stTabela = "motivosDevolucoes"
            Case "Motivos\Estornos"
                _stCampoID = "IDMotivoEstorno"
                _stTabela = "motivosEstornos"
            Case "Motivos\Reprovações"
                _stCampoID = "IDMotivoReprovacao"
                _stTabela = "motivosReprovacoes"
            Case "Motivos\Rescisões"
                _stCampoID = "IDMotivoRescisao"
                _stTabela = "motivosRescisoes"
            Case "Motivos\Estornos"
                _stCampoID = "IDMotivoEstorno"
                _stTabela = "motivosEstornos"
            Case "Motivos\Sinistros"
                _stCampoID = "IDMotivoSinistro"
                _stTabela = "motivosSinistros"
            Case "Motivos\Participações"
                _stCampoID = "IDMotivoParticipacao"
                _stTabela = "motivosParticipacoes"

                'Propostas
            Case "Propostas/Apólices\Durações"
                _stCampoID = "IDDuracao"
                _stTabela = "duracoes"
            Case "Propostas/Apólices\F.Pagamento"
                _stCampoID = "IDPagamento"
                _stTabela = "pagamentos"

                'Outros
            Case "Outros\Actividades"
                _stCampoID = "IDActividade"
                _stTabela = "actividades"

        End Select

        If _stCampoID <> "" Then
            encontrarSelect = "SELECT * FROM " & _stTabela
        End If

    End Function

    Private Sub configurarGrelha(ByVal stCaminhoAux As String)

        ' The table name comes from fillDA in mChamarRelacao, so _stTabela must match it here and
        ' in the style's MappingName.
        Me.dgGrelha.DataSource = _dsLista.Tables(_stTabela)
        Me.dgGrelha.CaptionText = stCaminhoAux

        'Estilos das tabelas para personalizar as grelhas
        Dim tsTabelaAuxD As New DataGridTableStyle
        Dim tbpColunaCodigoD As New DataGridTextBoxColumn
        With tbpColunaCodigoD
            .MappingName = _stCampoID
            .HeaderText = "Código"
            .NullText = ""
            .Width = 75
        End With
        tsTabelaAuxD.GridColumnStyles.Add(tbpColunaCodigoD)

        'Definir as caracteristicas das colunas que irao aparecer no grid
        Dim tbpColunaNomeD As New DataGridTextBoxColumn
        With tbpColunaNomeD
            .MappingName = "nome"
            .HeaderText = "Nome"
            .NullText = ""
            .TextBox.MaxLength = 100
            .Width = 200
        End With
        tsTabelaAuxD.GridColumnStyles.Add(tbpColunaNomeD)

        ' A new row would otherwise hold DBNull in mesesIntervalo and be flagged by validarLinha
        ' before the user reaches the column.
        If _stTabela = "duracoes" Then
            'definir que sempre que for criar um novo registo, o campo meses intervalo é logo preenchido com 0
            _dsLista.Tables(_stTabela).Columns("mesesIntervalo").DefaultValue = 0

            Dim tbpColunaCapitalD As New DataGridTextBoxColumn
            With tbpColunaCapitalD
                .MappingName = "mesesIntervalo"
                .HeaderText = "Meses Interv."
                .TextBox.MaxLength = 4
                .Width = 80
                .Alignment = HorizontalAlignment.Right
            End With
            tsTabelaAuxD.GridColumnStyles.Add(tbpColunaCapitalD)

        End If

        'fazer o dgGrelha com o novo estilo
        _dgGrelha.TableStyles.Clear()
        ' DataGrid applies a style only when its MappingName equals the bound table's name.
        ' Columns without a column style stay hidden, but validarLinha still checks them for
        ' nulls.
        tsTabelaAuxD.MappingName = _stTabela
        _dgGrelha.TableStyles.Add(tsTabelaAuxD)

    End Sub

    Private Function gravar(ByVal blPerguntaAux As Boolean) As Boolean
        'Inicializar dataset
        Dim dsAlterados As DataSet
        ' GetChanges returns Nothing when nothing was added, edited or deleted, so no save is
        ' attempted.
        dsAlterados = _dsLista.GetChanges()

        'Se não houver alterações nao tem que gravar, dá sempre com o gravar efectuado porque nao entra neste acto
        If dsAlterados Is Nothing Then
            ' True lets the tree change node or the form close. Answering No also returns True,
            ' and the next load replaces _dsLista, so those edits are dropped.
            gravar = True
            Exit Function
        End If

        If blPerguntaAux Then
            If MessageBox.Show("Fez alterações. Pretende gravar?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                gravar = True
                Exit Function
            End If
        End If

        'Dependendo das permissões do utilizador
        If Not Funcoes._pmPermissoes.mPodeCriarEditar(JanelasTipos.Tabelas) Then
            ' gravar stays False here and below, which cancels the node change and keeps the form
            ' open.
            MessageBox.Show("Não tem permissões para tal", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Else

            'Verificar se existe alguma linha com erro
            If dsAlterados.Tables(_stTabela).HasErrors Then
                ' Rows are flagged by validarLinha and validarColuna; only changed rows are
                ' checked.
                Erro.mMostrar("Validação", "Existem linhas invalidas", "Corrija a informação assinalada com uma marca", Erro.IconCaixa.Aviso)

            Else
                'Actualizar a BD
                Dim cbLimpa As New SqlCommandBuilder(_daAdapter)
                Dim uCons As New BD.Consultar

                gravar = uCons.updateDA(_daAdapter, dsAlterados, _dsLista, _stTabela)

                'caso tenha sido efectuado a alteração é registada a acção
                If gravar Then
                    If pLigacao.abrir Then
                        ' The tree path shown in the caption identifies which list was changed in
                        ' the log.
                        Funcoes.registarAccoes(pLigacao, Accoes.Alterar, pJanela, Me.dgGrelha.CaptionText)
                    End If
                    pLigacao.fechar()
                End If

                uCons.mostraErro(True)

            End If
        End If

    End Function

    Private Sub validarLinha(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)

        Dim i As Integer
        Dim blErro As Boolean = False

        With e.Row
            'Passar todas as coluneas a aparecer sem erro
            For i = 0 To e.Row.ItemArray.Length - 1

                ' Every column of the row is checked, including columns the grid does not show.
                If e.Row(i) Is DBNull.Value Then
                    e.Row.SetColumnError(i, "Não pode ser nula")
                    blErro = True
                Else
                    e.Row.SetColumnError(i, String.Empty)
                End If
            Next
            'se nao tiver erros nas colunas, deixar a linha sem erros
            If blErro Then
                e.Row.RowError = "Existem erros nesta linha"
            Else
                e.Row.ClearErrors()
            End If

        End With
    End Sub

    Private Sub validarColuna(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim i As Integer
        Dim blErro As Boolean

        With e.Row
            'Verificar a coluna que foi alterada
            If e.ProposedValue Is DBNull.Value Then
                ' This handler never sets RowError; it only clears it once no column holds DBNull.
                e.Row.SetColumnError(e.Column, "Não pode ser nula")
            Else
                e.Row.SetColumnError(e.Column, String.Empty)
            End If

            'Verificar se existem outros erros  nas colunas
            blErro = False
            For i = 0 To e.Row.ItemArray.Length - 1
                If e.Row(i) Is DBNull.Value Then blErro = True
            Next

            'se nao tiver erros nas colunas, deixar a linha sem erros
            If Not blErro Then e.Row.ClearErrors()
        End With
    End Sub


    Public Function mChamarRelacao(ByVal stCaminhoAux As String) As Boolean
        'Para retornar Erro
        pSemErros = True

        Dim stTabelaAnterior As String = _stTabela
        Dim stCampoAnterior As String = _stCampoID
        Dim cdAnterior As SqlCommand = _daAdapter.SelectCommand
        'Apanha a parte de baixo do campo (Nome da tabela a Apresentar
        Dim stNoAux As String = encontrarSelect(stCaminhoAux)
        If stNoAux = "" Then
            pSemErros = False
            Return False
        End If

        'Fazer as ligações com a base de dados
        Dim cdComando As New SqlCommand(stNoAux, pLigacao.conexao)
        ' Filling a new DataSet means a failed load leaves _dsLista and the grid on the previous
        ' list.
        _daAdapter.SelectCommand = cdComando
        'Limpar as tabelas o que vai ser preenchido
        Dim dsNovo As New DataSet

        If Not pLigacao.abrir Then
            _stTabela = stTabelaAnterior
            _stCampoID = stCampoAnterior
            _daAdapter.SelectCommand = cdAnterior
            pSemErros = False
            Return False
        End If

        Dim uCons As New BD.Consultar
        mChamarRelacao = uCons.fillDA(_daAdapter, dsNovo, _stTabela, False)
        pLigacao.fechar()
        uCons.mostraErro(True)

        'se tiver ocorrido um erro só mostra a página em branco e assinala erro
        If Not mChamarRelacao Then
            _stTabela = stTabelaAnterior
            _stCampoID = stCampoAnterior
            _daAdapter.SelectCommand = cdAnterior
            pSemErros = False
            Exit Function
        End If

        ' The old DataSet is dropped along with its handlers, so attaching them below never stacks
        ' handlers on one table.
        _dsLista.Tables.Clear()
        _dsLista = dsNovo
        'identificar o evento de validação das linhas e colunas da tabela
        'Para ver se podem ser guardados
        AddHandler _dsLista.Tables(_stTabela).RowChanged, AddressOf validarLinha
        AddHandler _dsLista.Tables(_stTabela).ColumnChanged, AddressOf validarColuna

        'configurar o grid com a informação que foi buscar à base de dados
        Me.configurarGrelha(stCaminhoAux)

    End Function

    Private Sub tvEscolha_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvEscolha.AfterSelect
        ' Selecting the node already shown would reload the table and throw away unsaved edits.
        If Me.dgGrelha.CaptionText = e.Node.FullPath Then
            Exit Sub
        End If
        'Chamar a classe a preencher a relacao de dados que é para apresentar
        Me.mChamarRelacao(e.Node.FullPath)
    End Sub

    Private Sub tvEscolha_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvEscolha.BeforeSelect
        ' Cancelling keeps the current node selected, so unsaved or invalid rows stay on screen.
        If gravar(True) = False Then e.Cancel = True
    End Sub

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        ' The form closes only after the save succeeds or when there was nothing to save.
        If Me.gravar(False) Then Me.btFechar_Click(sender, e)
    End Sub

End Class
End Namespace
