' Provides a grid control for editing import-model rows, where each row maps a piece of the source
' text (start position, length, condition, value, format and flags) to a target field chosen from
' a dropdown. mActivarEstilo builds the grid's table style, with the field dropdown as its first
' column, and then calls mConfiguraCombo. mConfiguraCombo picks one of the configura methods from
' the window type. Each configura method refills _dtCampos and rebinds the dropdown through
' preencheDataSourceCombo, so the style must exist before any of them runs. The buttons commit
' pending edits, then delete, clear or reorder rows of the grid's DataTable.
Imports System.Windows.Forms

Namespace recursos
Public Class grelhaModelosImportacao

#Region "Declaracoes"
    ''' <summary>
    ''' Rebuilt on each mActivarEstilo call; both criaColuna overloads append to it, so it must be
    ''' created before either is called.
    ''' </summary>
    Private _tsTabelaEstilo As DataGridTableStyle

    ''' <summary>
    ''' Holds the target fields offered by the first grid column: campoSQL is the value stored in
    ''' the cell and nome is the label shown in the dropdown.
    ''' </summary>
    Private _dtCampos As DataTable
    ''' <summary>
    ''' Becomes True only at the end of mActivarEstilo and is never reset, so it tells callers the
    ''' grid style has been built at least once.
    ''' </summary>
    Private _blEstiloActivado As Boolean
    ''' <summary>
    ''' Shared, so one value serves every instance: the type set last by mConfiguraCombo on any grid
    ''' is reused when another grid calls mActivarEstilo. It starts as Premios.
    ''' </summary>
    Shared _jtTabela As JanelasTipos = JanelasTipos.Premios
#End Region

#Region "Construtor"
    Public Sub New()
        MyBase.New()

        'These calls are needed by the Windows Form Designer.
        InitializeComponent()

        ' The field table and its two columns are created here, before any configura method adds
        ' rows to it.
        _dtCampos = New DataTable
        _dtCampos.Columns.Add("campoSQL", GetType(String))
        _dtCampos.Columns.Add("nome", GetType(String))

    End Sub
#End Region

    Public ReadOnly Property pEstiloActivado() As Boolean
        Get
            Return _blEstiloActivado
        End Get
    End Property

    ''' <summary>
    ''' Text-column overload. It returns the column so the caller can chain settings such as
    ''' Alignment. For example, ("tamanho", "Tamanho", 50, 4) gives a 50-pixel column whose edit box
    ''' accepts at most 4 characters.
    ''' </summary>
    Private Function criaColuna(ByVal stMapaAux As String, _
                                ByVal stCabecalhoAux As String, _
                                ByVal itTamanhoAux As Integer, _
                                ByVal itCaracteresAux As Integer) As DataGridTextBoxColumn
        Dim dtcTabelaAux As DataGridTextBoxColumn = New DataGridTextBoxColumn

        With dtcTabelaAux

            .MappingName = stMapaAux
            .HeaderText = stCabecalhoAux
            ' An empty NullText makes DBNull cells show blank instead of the grid's default null
            ' marker.
            .NullText = String.Empty
            .Width = itTamanhoAux
            .TextBox.MaxLength = itCaracteresAux
        End With

        'Coloca as colunas no objecto... 
        _tsTabelaEstilo.GridColumnStyles.Add(dtcTabelaAux)


        Return dtcTabelaAux
    End Function
    ''' <summary>
    ''' Boolean-column overload with a fixed width of 50. AllowNull False keeps the checkbox to True
    ''' and False, with no third null state when clicked.
    ''' </summary>
    Private Function criaColuna(ByVal stMapaAux As String, _
                                ByVal stCabecalhoAux As String) As DataGridBoolColumn
        Dim dtcTabelaAux As DataGridBoolColumn = New DataGridBoolColumn

        With dtcTabelaAux

            .MappingName = stMapaAux
            .HeaderText = stCabecalhoAux
            .AllowNull = False
            .Width = 50
        End With

        'Coloca as colunas no objecto... 
        _tsTabelaEstilo.GridColumnStyles.Add(dtcTabelaAux)

        Return dtcTabelaAux
    End Function
    ''' <summary>
    ''' Appends one field without checking for duplicates. Insertion order does not matter for
    ''' display, because the dropdown reads a view sorted by nome.
    ''' </summary>
    Private Sub addLinhaCampo(ByVal stCampoSQLAux As String, ByVal stNomeAux As String)
        Dim drLinhaAux As DataRow = _dtCampos.NewRow

        drLinhaAux.Item("campoSQL") = stCampoSQLAux
        drLinhaAux.Item("nome") = stNomeAux
        _dtCampos.Rows.Add(drLinhaAux)

    End Sub

    ''' <summary>
    ''' Casts the first column of the first table style to the combo column. This relies on
    ''' mActivarEstilo having added the campoSQL combo before any other column.
    ''' </summary>
    Private Sub preencheDataSourceCombo()
        With CType(CType(dgGrelha.TableStyles(0).GridColumnStyles(0), _
            DataGridTextBoxCombo.DataGridComboBoxColumn).ColumnComboBox, _
            DataGridTextBoxCombo.NoKeyUpCombo)

            ' The view is sorted by label, so the list is alphabetical while the cell keeps the
            ' SQL name. For example, picking "Agente" stores "IDAgente".
            Dim dvAux As DataView = New DataView(_dtCampos)
            dvAux.Sort = "nome"

            .DataSource = dvAux
            .DisplayMember = "nome"
            .ValueMember = "campoSQL"
        End With

    End Sub
    ''' <summary>
    ''' Shared field list for the receipt-like types. The table name picked from _jtTabela builds
    ''' the ID and type field names: for Estornos these are "IDEstorno" and "IDTipoEstorno",
    ''' labelled "Estorno" and "Tipo Estorno".
    ''' </summary>
    Public Sub configuraRecibos()

        ' Clearing first stops a type switch from piling the new fields onto the previous list.
        _dtCampos.Clear()


        Dim stTabelaAux As String
        Dim stNomeTabelaAux As String

        Select Case _jtTabela
            Case JanelasTipos.Premios
                stTabelaAux = "Recibo"
                stNomeTabelaAux = "Prémio"
            Case JanelasTipos.Estornos
                stTabelaAux = "Estorno"
                stNomeTabelaAux = "Estorno"
            Case JanelasTipos.Sinistros
                stTabelaAux = "Sinistro"
                stNomeTabelaAux = "Sinistro"

        End Select

        addLinhaCampo("IDAgente", "Agente")
        addLinhaCampo("IDCompanhia", "Companhia")
        addLinhaCampo("IDRamo", "Ramo")
        addLinhaCampo("IDApolice", "Apólice")
        addLinhaCampo("ID" & stTabelaAux, stNomeTabelaAux)
        addLinhaCampo("IDTipo" & stTabelaAux, "Tipo " & stNomeTabelaAux)
        addLinhaCampo("IDEntidade", "Tomador")
        addLinhaCampo("dtCriacao", "Dt.Criação")

        addLinhaCampo("premioSimples", "Prémio simples")
        addLinhaCampo("premioComercial", "Prémio comercial")
        addLinhaCampo("premioTotal", "Prémio total")

        addLinhaCampo("comissaoAngariacao", "Comissão angariação")
        addLinhaCampo("comissaoCobranca", "Comissão cobrança")
        addLinhaCampo("comissaoCorretagem", "Comissão corretagem")

        addLinhaCampo("dtLimitePagamento", "Dt.Limite pagamento")
        addLinhaCampo("dtInicioPeriodo", "Dt.Inicio per.")
        addLinhaCampo("dtFimPeriodo", "Dt.Fim per.")

        addLinhaCampo("IDColaborador", "Colaborador")

        ' These two date and reason fields are offered only for claims (Sinistros).
        If _jtTabela = JanelasTipos.Sinistros Then
            addLinhaCampo("dtSinistro", "Dt.Sinistro")
            addLinhaCampo("IDMotivoSinistro", "Motivo sinistro")
        End If

        addLinhaCampo("dtLivre1", "Dt.Livre 1")
        addLinhaCampo("dtLivre2", "Dt.Livre 2")
        addLinhaCampo("dtLivre3", "Dt.Livre 3")

        addLinhaCampo("observacoes", "Observações")

        addLinhaCampo("directo", "Directo")
        addLinhaCampo("codBarras", "Cód.Barras")

        addLinhaCampo("campo1", "Campo 1")
        addLinhaCampo("campo2", "Campo 2")
        addLinhaCampo("campo3", "Campo 3")

        preencheDataSourceCombo()
    End Sub

    ''' <summary>
    ''' Participations have a single fixed list, so this method does not branch on the type.
    ''' </summary>
    Public Sub configuraParticipacoes()

        _dtCampos.Clear()

        addLinhaCampo("IDAgente", "Agente")
        addLinhaCampo("IDCompanhia", "Companhia")
        addLinhaCampo("IDRamo", "Ramo")
        addLinhaCampo("IDApolice", "Apólice")
        addLinhaCampo("IDParticipacao", "Participação")
        addLinhaCampo("IDTipoParticipacao", "Tipo Participação")
        addLinhaCampo("processo", "Processo")

        addLinhaCampo("IDEntidade", "Tomador")
        addLinhaCampo("dtCriacao", "Dt.Criação")

        addLinhaCampo("dtParticipacao", "Dt.Participação")

        addLinhaCampo("dtSinistro", "Dt.Sinistro")

        addLinhaCampo("IDColaborador", "Colaborador")

        addLinhaCampo("IDMotivoParticipacao", "Motivo participação")

        addLinhaCampo("dtLivre1", "Dt.Livre 1")
        addLinhaCampo("dtLivre2", "Dt.Livre 2")
        addLinhaCampo("dtLivre3", "Dt.Livre 3")

        addLinhaCampo("observacoes", "Observações")

        addLinhaCampo("campo1", "Campo 1")
        addLinhaCampo("campo2", "Campo 2")
        addLinhaCampo("campo3", "Campo 3")

        preencheDataSourceCombo()
    End Sub

    ''' <summary>
    ''' Contracts cover Propostas and Apolices. The type gives the ID field, for example "IDApolice"
    ''' labelled "Apólice".
    ''' </summary>
    Public Sub configuraContratos()

        _dtCampos.Clear()


        Dim stTabelaAux As String
        Dim stNomeTabelaAux As String

        Select Case _jtTabela
            Case JanelasTipos.Propostas
                stTabelaAux = "Proposta"
                stNomeTabelaAux = "Proposta"
            Case JanelasTipos.Apolices
                stTabelaAux = "Apolice"
                stNomeTabelaAux = "Apólice"
        End Select

        addLinhaCampo("IDAgente", "Agente")
        addLinhaCampo("IDCompanhia", "Companhia")
        addLinhaCampo("IDRamo", "Ramo")
        addLinhaCampo("ID" & stTabelaAux, stNomeTabelaAux)

        addLinhaCampo("IDEntidade", "Tomador")
        addLinhaCampo("IDCredor", "Credor")
        addLinhaCampo("IDSegurado", "Segurado")

        addLinhaCampo("dtCriacao", "Dt.Criação")
        addLinhaCampo("dtInicio", "Dt.Inicio")
        addLinhaCampo("dtTermo", "Dt.Termo")

        addLinhaCampo("dtAlterar", "Dt.Alteração")

        addLinhaCampo("acertoVencimento", "Acerto vencimento")
        addLinhaCampo("acertarPeriodo", "Acertar c/período")

        addLinhaCampo("descricao1", "Caract.-Pergunta")
        addLinhaCampo("descricao2", "Caract.-Resposta")
        addLinhaCampo("descricao3", "Caract.-Observ.")

        addLinhaCampo("outros1", "Outros-Pergunta")
        addLinhaCampo("outros2", "Outros-Resposta")
        addLinhaCampo("outros3", "Outros-Observ.")

        addLinhaCampo("IDDuracao", "Duração")

        addLinhaCampo("IDColaborador", "Colaborador")

        addLinhaCampo("dtLivre", "Dt.Livre")

        addLinhaCampo("IDPagamento", "Pagamento")
        addLinhaCampo("detalhesPagamento", "Pag.-Detalhes")
        addLinhaCampo("moradaPagamento", "Pag.-Morada")
        addLinhaCampo("localidadePagamento", "Pag.-Localidade")
        addLinhaCampo("codPostalPagamento", "Pag.-Cód.Postal")

        addLinhaCampo("observacoes", "Observações")

        addLinhaCampo("campo1", "Campo 1")
        addLinhaCampo("campo2", "Campo 2")
        addLinhaCampo("campo3", "Campo 3")

        preencheDataSourceCombo()
    End Sub

    ''' <summary>
    ''' Entity-like types share this list. For Entidades the fields become "IDEntidade" and
    ''' "IDTipoEntidade", labelled "Tomador" and "Tipo Tomador".
    ''' </summary>
    Public Sub configuraEntidades()

        _dtCampos.Clear()


        Dim stTabelaAux As String
        Dim stNomeTabelaAux As String

        Select Case _jtTabela
            Case JanelasTipos.Entidades
                stTabelaAux = "Entidade"
                stNomeTabelaAux = "Tomador"
            Case JanelasTipos.Credores
                stTabelaAux = "Credor"
                stNomeTabelaAux = "Credor"
            Case JanelasTipos.Sinistrados
                stTabelaAux = "Sinistrado"
                stNomeTabelaAux = "Sinistrado"
        End Select

        addLinhaCampo("IDAgente", "Agente")
        addLinhaCampo("ID" & stTabelaAux, stNomeTabelaAux)

        addLinhaCampo("IDTipo" & stTabelaAux, "Tipo " & stNomeTabelaAux)

        addLinhaCampo("dtCriacao", "Dt.Criação")

        addLinhaCampo("nome", "Nome")

        addLinhaCampo("morada", "Morada")
        addLinhaCampo("localidade", "Localidade")
        addLinhaCampo("codPostal", "Cód.Postal")

        addLinhaCampo("telefone", "Telefone")
        addLinhaCampo("telemovel", "Telemóvel")
        addLinhaCampo("fax", "Fax")

        addLinhaCampo("contribuinte", "Contribuinte")
        addLinhaCampo("pColectiva", "P.colectiva")
        addLinhaCampo("cae", "CAE")

        addLinhaCampo("www", "Internet")
        addLinhaCampo("mail", "e-mail")

        ' Driving-licence fields are offered only for Entidades, not for creditors or injured
        ' parties.
        If _jtTabela = JanelasTipos.Entidades Then
            addLinhaCampo("cartaCiclo", "Carta ciclo.")
            addLinhaCampo("dtCartaCiclo", "Dt.Exame ciclo.")
            addLinhaCampo("cartaAuto", "Carta auto.")
            addLinhaCampo("catA", "Dt.Cat. A")
            addLinhaCampo("catB", "Dt.Cat. B")
            addLinhaCampo("catC", "Dt.Cat. C")
            addLinhaCampo("catD", "Dt.Cat. D")
            addLinhaCampo("catE", "Dt.Cat. E")
        End If

        addLinhaCampo("IDActividade", "Actividade")

        ' Identity-card and birth-date fields apply to Entidades and Sinistrados but not to
        ' Credores.
        If _jtTabela = JanelasTipos.Entidades Or _jtTabela = JanelasTipos.Sinistrados Then
            addLinhaCampo("bi", "Nº.BI")
            addLinhaCampo("dtBi", "Dt.BI")
            addLinhaCampo("dtValidadeBi", "Dt.Valid.BI")
            addLinhaCampo("biVitalicio", "BI vital.")
            addLinhaCampo("localBi", "Local emiss.BI")
            addLinhaCampo("dtNascimento", "Dt.Nascimento")
        End If

        addLinhaCampo("observacoes", "Observações")

        addLinhaCampo("campo1", "Campo 1")
        addLinhaCampo("campo2", "Campo 2")
        addLinhaCampo("campo3", "Campo 3")

        preencheDataSourceCombo()
    End Sub

    ''' <summary>
    ''' Fixed list for insurance lines, with no type-dependent names.
    ''' </summary>
    Public Sub configuraRamos()

        _dtCampos.Clear()

        addLinhaCampo("IDAgente", "Agente")
        addLinhaCampo("IDCompanhia", "Companhia")
        addLinhaCampo("IDRamo", "Ramo")
        addLinhaCampo("dtCriacao", "Dt.Criação")

        addLinhaCampo("nome", "Nome")
        addLinhaCampo("descricao", "Descrição")

        addLinhaCampo("descricao1", "Caract.-Pergunta")
        addLinhaCampo("descricao2", "Caract.-Resposta")
        addLinhaCampo("descricao3", "Caract.-Observ.")

        addLinhaCampo("outros1", "Outros-Pergunta")
        addLinhaCampo("outros2", "Outros-Resposta")
        addLinhaCampo("outros3", "Outros-Observ.")

        addLinhaCampo("impostoSelo", "Imp.Selo")


        addLinhaCampo("campo1", "Campo 1")
        addLinhaCampo("campo2", "Campo 2")
        addLinhaCampo("campo3", "Campo 3")

        preencheDataSourceCombo()
    End Sub

    ''' <summary>
    ''' Builds the whole grid layout from scratch, replacing any existing style. It ends by loading
    ''' the field list for the current shared type.
    ''' </summary>
    Public Sub mActivarEstilo()

        Dim dtcCombo As DataGridTextBoxCombo.DataGridComboBoxColumn
        'Crear uma tabela para popular a combo de formatos...


        Dim dtFormatarParaAux As DataTable = New DataTable
        ' The column is typed as FormatarTipoImportacao, so the combo's ValueMember writes enum
        ' values into the formatarTipo cell.
        dtFormatarParaAux.Columns.Add("IDFormatarTipo", GetType(FormatarTipoImportacao))
        dtFormatarParaAux.Columns.Add("Formato", GetType(String))

        Dim drLinhaAux As DataRow

        drLinhaAux = dtFormatarParaAux.NewRow
        ' The Nenhum option has an empty label, so choosing it leaves the cell looking blank.
        drLinhaAux.Item("IDFormatarTipo") = FormatarTipoImportacao.Nenhum
        drLinhaAux.Item("Formato") = ""
        dtFormatarParaAux.Rows.Add(drLinhaAux)

        drLinhaAux = dtFormatarParaAux.NewRow
        drLinhaAux.Item("IDFormatarTipo") = FormatarTipoImportacao.Data
        drLinhaAux.Item("Formato") = "Data"
        dtFormatarParaAux.Rows.Add(drLinhaAux)

        drLinhaAux = dtFormatarParaAux.NewRow
        drLinhaAux.Item("IDFormatarTipo") = FormatarTipoImportacao.Moeda
        drLinhaAux.Item("Formato") = "Moeda"
        dtFormatarParaAux.Rows.Add(drLinhaAux)
        'CRIAR UMA COLUNA DO TIPO COMBO...
        dgGrelha.TableStyles.Clear()
        ' MappingName "Campos" makes the DataGrid apply this style only when the bound DataTable's
        ' TableName is "Campos".
        _tsTabelaEstilo = New DataGridTableStyle
        _tsTabelaEstilo.MappingName = "Campos"


        dtcCombo = New DataGridTextBoxCombo.DataGridComboBoxColumn

        With dtcCombo
            .MappingName = "campoSQL"
            .HeaderText = "Campo"
            .Width = 140
            .NullText = String.Empty
        End With

        ' The row height follows the embedded combo's height plus 2 pixels, so the dropdown fits
        ' inside a row while editing.
        _tsTabelaEstilo.PreferredRowHeight = dtcCombo.ColumnComboBox.Height + 2
        _tsTabelaEstilo.GridColumnStyles.Add(dtcCombo)

        ' The right-aligned numeric columns are added after the field combo, keeping that combo at
        ' index 0 as preencheDataSourceCombo expects.
        criaColuna("caracterInicio", "Bloco/Car.Inicio", 50, 4).Alignment = HorizontalAlignment.Right
        criaColuna("tamanho", "Tamanho", 50, 4).Alignment = HorizontalAlignment.Right

        criaColuna("condicao", "Condição", 110, 50)
        criaColuna("valor", "Valor", 110, 50)

        Dim dvFormatarParaAux As DataView
        dtcCombo = New DataGridTextBoxCombo.DataGridComboBoxColumn

        With dtcCombo
            .MappingName = "formatarTipo"
            .HeaderText = "Formatar para"
            .Width = 140
            .NullText = String.Empty

            ' The format options are sorted by label, the same way the field dropdown is.
            dvFormatarParaAux = New DataView(dtFormatarParaAux)
            dvFormatarParaAux.Sort = "Formato"

            .ColumnComboBox.DataSource = dvFormatarParaAux
            .ColumnComboBox.DisplayMember = "Formato"
            .ColumnComboBox.ValueMember = "IDFormatarTipo"
        End With

        _tsTabelaEstilo.GridColumnStyles.Add(dtcCombo)

        ' Column order from here sets the left-to-right order in the grid: decimals, then the
        ' Boolean option flags.
        criaColuna("casasDecimais", "Casa decimais", 50, 3).Alignment = HorizontalAlignment.Right
        criaColuna("procuraNoDono", "Procura")
        criaColuna("procuraComNome", "Proc.C/Nome")
        criaColuna("ano4Digitos", "Ano 4 dig.")
        criaColuna("anoNoFim", "Ano no fim")
        criaColuna("comSeparador", "C/separador")
        criaColuna("retirarZerosAntes", "Ret.zeros antes")

        dgGrelha.TableStyles.Add(_tsTabelaEstilo)

        ' The flag is set before the field list loads, so it is already True while mConfiguraCombo
        ' runs.
        _blEstiloActivado = True


        mConfiguraCombo(_jtTabela)
    End Sub

    ''' <summary>
    ''' Stores the type in the shared field, then refills the field list for it. Types not listed
    ''' here leave the current list unchanged.
    ''' </summary>
    Public Sub mConfiguraCombo(ByVal jtTabelaAux As JanelasTipos)
        _jtTabela = jtTabelaAux
        Select Case _jtTabela
            Case JanelasTipos.Premios, JanelasTipos.Estornos, JanelasTipos.Sinistros
                configuraRecibos()
            Case JanelasTipos.Propostas, JanelasTipos.Apolices
                configuraContratos()
            Case JanelasTipos.Participacoes
                configuraParticipacoes()
            Case JanelasTipos.Entidades, JanelasTipos.Credores, JanelasTipos.Sinistrados
                configuraEntidades()
            Case JanelasTipos.Ramos
                configuraRamos()
        End Select
    End Sub
    ''' <summary>
    ''' String overload that maps exact lowercase table names to window types. For example,
    ''' "recibos" maps to Premios. Any other string does nothing.
    ''' </summary>
    Public Sub mConfiguraCombo(ByVal stTabelaAux As String)


        Select Case stTabelaAux
            Case "entidades"
                mConfiguraCombo(JanelasTipos.Entidades)
            Case "credores"
                mConfiguraCombo(JanelasTipos.Credores)
            Case "sinistrados"
                mConfiguraCombo(JanelasTipos.Sinistrados)
            Case "recibos"
                mConfiguraCombo(JanelasTipos.Premios)
            Case "estornos"
                mConfiguraCombo(JanelasTipos.Estornos)
            Case "sinistros"
                mConfiguraCombo(JanelasTipos.Sinistros)
            Case "propostas"
                mConfiguraCombo(JanelasTipos.Propostas)
            Case "apolices"
                mConfiguraCombo(JanelasTipos.Apolices)
            Case "participacoes"
                mConfiguraCombo(JanelasTipos.Participacoes)
            Case "ramos"
                mConfiguraCombo(JanelasTipos.Ramos)
        End Select
    End Sub
    Public Sub mEndEdit()
        ' Commits the edit rather than cancelling it, so whatever is being typed in the current
        ' cell is kept.
        BindingContext.Item(dgGrelha.DataSource).EndCurrentEdit()

    End Sub

    ''' <summary>
    ''' One handler serves all four buttons and branches on which button raised the click.
    ''' </summary>
    Private Sub butoesGrelha(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btSetaCima.Click, btSetaBaixo.Click, _
        btApagaLinha.Click, btLimpaFiltro.Click

        Dim dtTabelaMasterAux As DataTable


        ' Pending cell edits are committed before rows are deleted or moved, so no row is left half
        ' edited.
        mEndEdit()

        ' The grid's DataSource is expected to be a DataTable; row positions below are read
        ' through its DefaultView.
        dtTabelaMasterAux = CType(dgGrelha.DataSource, DataTable)

        ' Nothing is done when there is no current row or the index is past the end, and this
        ' check also applies to clearing all rows.
        If dgGrelha.CurrentRowIndex < 0 Or dgGrelha.CurrentRowIndex > dtTabelaMasterAux.Rows.Count - 1 Then Exit Sub

        If sender Is btLimpaFiltro Then
            If MessageBox.Show("Quer mesmo apagar todas as linhas?", _
                          AssemblyInfo.Title, _
                          MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                          MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub

            Dim drLinhaAuxiliar As DataRow

            ' Select() returns an array snapshot, so deleting rows inside the loop does not change
            ' what is being enumerated.
            For Each drLinhaAuxiliar In dtTabelaMasterAux.Select()
                drLinhaAuxiliar.Delete()
            Next
        ElseIf sender Is btApagaLinha Then

            ' The row is deleted through DefaultView at the grid's row index, so the index refers
            ' to the order the user sees.
            dtTabelaMasterAux.DefaultView(dgGrelha.CurrentRowIndex).Delete()

        ElseIf sender Is btSetaCima Then

            'movendo para cima
            Funcoes.MoveRowDePara(dgGrelha.CurrentRowIndex, dgGrelha.CurrentRowIndex - 1, dtTabelaMasterAux)

            ' The selection follows the row moved up; on the first row it stays at 0.
            If dgGrelha.CurrentRowIndex - 1 >= 0 Then
                dgGrelha.CurrentRowIndex = dgGrelha.CurrentRowIndex - 1
            End If
        ElseIf sender Is btSetaBaixo Then

            'movendo para baixo
            Funcoes.MoveRowDePara(dgGrelha.CurrentRowIndex, dgGrelha.CurrentRowIndex + 1, dtTabelaMasterAux)

            ' The selection moves down with the row; on the last row it stays where it is.
            If dgGrelha.CurrentRowIndex + 1 <= dtTabelaMasterAux.DefaultView.Count - 1 Then
                dgGrelha.CurrentRowIndex = dgGrelha.CurrentRowIndex + 1
            End If

        End If

        ' Focus goes back to the grid so the user can keep editing after pressing a button.
        dgGrelha.Focus()
    End Sub

    ''' <summary>
    ''' When the grid gains focus, this shows the help text that explains each column.
    ''' </summary>
    Private Sub grelhaCaracteristicas_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgGrelha.Enter
        seguros.Apoio.Dicas.mTexto("Campo - informação a importar para." & vbCrLf & "Car.Inicio - Lê a partir do caracter x" & vbCrLf & "Car.Fim - Lê até ao caracter x" & vbCrLf & "Condição - Só importar se a informação for igual a x." & vbCrLf & "Valor - informação a importar para o campo escolhido.." & vbCrLf & "Procura - Procura o campo na tabela dona. Só para o Tomador.")

    End Sub
End Class
End Namespace
