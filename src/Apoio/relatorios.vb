' Lists the reports stored for one window type and lets the user choose one to print, add, edit or
' delete. mLerRelatorios reads the rows into a DataSet, builds the ListView columns from a small
' in-memory column library, fills the list and selects the first row. The shared sAbrirLista
' overloads drive the whole flow: they set the connection and window type, load the list, show the
' form modally and pass the chosen report's file, name and grouping flag to Impressao. The print,
' properties and delete actions all work on the first selected ListView item.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports seguros.Quaritix

Namespace Apoio
Public Class relatorios

    ''' <summary>
    ''' Holds the report rows from the last read; it is cleared before each fill so repeated reads
    ''' do not pile up rows.
    ''' </summary>
    Private _dsRelatorios As New DataSet
    ''' <summary>
    ''' Its Biblioteca table describes the ListView columns and is rebuilt on every read.
    ''' </summary>
    Private _dsApoio As New dsApoio
    ''' <summary>
    ''' Row being built by novaLinhaBiblioteca and finished by CriarBiblioRelatorio before it is
    ''' added.
    ''' </summary>
    Private _linhaBiblioteca As dsApoio.BibliotecaRow
    ''' <summary>
    ''' Window type used both as the query filter and in the form title, so it must be set before
    ''' mLerRelatorios.
    ''' </summary>
    Private _jtJanelaRelatorio As JanelasTipos
    ''' <summary>
    ''' Set by the print handlers; true only when the request came from the "new window" menu item.
    ''' </summary>
    Private _blForcarJanela As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' permissões para manutenção dos relatórios
        If Funcoes._pmPermissoes.pAdministrador = False Then
            ' Users who are not administrators can still choose and print, but cannot create, edit
            ' or delete reports.
            Me.miNovo.Enabled = False
            Me.miPropriedades.Enabled = False
            Me.miApagar.Enabled = False
        End If

        ' cria menu para a grelha
        Dim miMenu As Menu.MenuItemCollection = Me.cmLista.MenuItems
        ' Cloning happens after the permission check so the grid's context-menu copies keep the
        ' same Enabled state.
        miMenu.Add(Me.miNovo.CloneMenu)
        miMenu.Add(Me.miPropriedades.CloneMenu)
        miMenu.Add(Me.miApagar.CloneMenu)

        Dicas.mTexto("Escolha um relatório da lista para imprimir." & vbCrLf & _
                "Pode acrescentar mais relatórios à lista criados por si. Utilize o botão ""Configurações""")

    End Sub

#Region " Propriedades "

    Public ReadOnly Property pForcarJanela() As Boolean
        Get
            Return _blForcarJanela
        End Get
    End Property
    Public Property pJanelaRelatorio() As JanelasTipos
        Get
            Return _jtJanelaRelatorio
        End Get
        Set(ByVal Value As JanelasTipos)
            _jtJanelaRelatorio = Value
            ' Appends the description of the window type to the current title.
            Me.Text &= " - " & JanelasTiposDescricao(_jtJanelaRelatorio)
        End Set
    End Property

    Public ReadOnly Property pRelatorio() As seguros.ArmazemIDs.IDsRelatorios
        Get
            ' Returns Nothing with no selection; the shared openers only read it after an OK
            ' result, which requires a selection.
            If Me.lvLista.SelectedItems.Count = 0 Then
                Return Nothing
            End If
            Return CType(CType(Me.lvLista.SelectedItems.Item(0), seguros.Quaritix.ListViewElemento).pIDs, seguros.ArmazemIDs.IDsRelatorios)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Starts a fresh Biblioteca row with defaults: a 150-wide, left-aligned text column shown in
    ''' the grid. A new row is needed each time because the previous one already belongs to the
    ''' table.
    ''' </summary>
    Private Sub novaLinhaBiblioteca()

        ' início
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

    ''' <summary>
    ''' Defines four columns in this order: name, description and two narrow 40-wide Bit flags for
    ''' grouping and system reports. The ListView columns follow the same order.
    ''' </summary>
    Private Sub CriarBiblioRelatorio()

        ' NOME E DESCRIÇÂO
        ' -------------------------------------------
        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "nome"
            .nome = "Nome"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "descricao"
            .nome = "Descrição"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        ' FLAGS
        ' -------------------------------------------

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "mostraGrupos"
            .nome = "Mostrar grupos"
            .tipo = SqlDbType.Bit
            .tamanho = 40
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "sistema"
            .nome = "Sistema"
            .tipo = SqlDbType.Bit
            .tamanho = 40
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

    End Sub

    ''' <summary>
    ''' Returns True after filling the list. It returns False when the fill fails, and also when the
    ''' connection does not open, because the function then ends without a Return and yields the
    ''' Boolean default.
    ''' </summary>
    Public Function mLerRelatorios() As Boolean

        Dim sqlString As String
        Dim sqlComando As SqlClient.SqlCommand
        Dim sqlDA As SqlClient.SqlDataAdapter
        Dim consultar As BD.Consultar
        Dim linhaB As dsApoio.BibliotecaRow
        Dim lvDados As ListViewItem

        ' Reports are matched by the current agent or shared (IDAgente NULL) and by window type;
        ' preferencial DESC puts the preferred report first, and that row is selected below.
        sqlString = "SELECT IDRelatorio, nome, ficheiro, descricao, mostraGrupos, sistema " & _
                                "FROM relatorios " & _
                                "WHERE ((IDAgente = @IDAgente) OR (IDAgente IS NULL)) " & _
                                    "AND (janela = " & _jtJanelaRelatorio & ") " & _
                                "ORDER BY preferencial DESC"

        sqlComando = New SqlClient.SqlCommand(sqlString, pLigacao.conexao)
        ' When _stIDAgente is Nothing an empty string is sent instead, so the parameter always has
        ' a value.
        sqlComando.Parameters.AddWithValue("@IDAgente", If(_stIDAgente, ""))
        sqlDA = New SqlClient.SqlDataAdapter(sqlComando)

        If pLigacao.abrir Then
            consultar = New BD.Consultar
            _dsRelatorios.Clear()
            ' On failure the connection is closed before the error is shown, and the list is left
            ' as it was.
            If consultar.fillDA(sqlDA, _dsRelatorios, Nothing, False) = False Then
                pLigacao.fechar()
                consultar.mostraErro(True)
                Return False
            End If

            ' bibliotea da lista
            ' ----------------------------------------
            _dsApoio.Biblioteca.Clear()
            CriarBiblioRelatorio()

            ' cria colunas
            ' ----------------------------------------
            Me.lvLista.Clear()
            For Each linhaB In _dsApoio.Biblioteca.Rows
                Me.lvLista.Columns.Add(New ColunaListView(linhaB))
            Next

            ' preenche lista
            ' ----------------------------------------
            lvLista.mPreencherLista(Me.pJanela, _dsRelatorios.Tables(0))

            pLigacao.fechar()
            consultar.mostraErro(True)
            ' Selecting the first item lets the user print straight away with the default report.
            If lvLista.Items.Count > 0 Then
                lvDados = lvLista.Items.Item(0)
                lvDados.Selected = True
                lvDados.EnsureVisible()
            End If
            Return True
        End If

    End Function

#Region " Botões "

    Private Sub btConfigurar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btConfigurar.Click

        Me.cmConfigurar.Show(Me.btConfigurar, New Point(0, Me.btConfigurar.Height))

    End Sub
#End Region

#Region " Menus "

    Private Sub miNovoProp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miNovo.Click, miPropriedades.Click

        Dim f As New relatoriosNovo
        Dim lgID As Int64

        ' Comparison is by the item's text, not by reference, so a cloned properties item in the
        ' context menu is recognised too. lgID stays 0 for Novo or when nothing is selected.
        If CType(sender, System.Windows.Forms.MenuItem).ToString = miPropriedades.ToString Then
            If Me.lvLista.SelectedItems.Count > 0 Then
                lgID = CType(CType(Me.lvLista.SelectedItems.Item(0), seguros.Quaritix.ListViewElemento).pIDs, seguros.ArmazemIDs.IDsRelatorios).pIDRelatorio
            End If
        End If
        With f

            .Owner = Me.Owner
            .pLigacao = Me.pLigacao
            .pJanela = JanelasTipos.FichaRelatorio
            .pJanelaRelatorio = Me._jtJanelaRelatorio
            .pIDRelatorio = lgID

            ' If the record form cannot load, it is disposed without being shown.
            If .mChamarFicha = False Then
                .Dispose()
                Return
            End If
            ' The list is reread only when the edit form reports OK.
            If .ShowDialog = DialogResult.OK Then
                Me.mLerRelatorios()
            End If
            .Dispose()

        End With

    End Sub

    Private Sub miApagar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miApagar.Click

        Dim consultar As BD.Consultar
        Dim rl As seguros.ArmazemIDs.IDsRelatorios
        Dim sqlCom As SqlClient.SqlCommand

        ' verifica selecção
        If Me.lvLista.SelectedItems.Count = 0 Then
            Return
        End If

        ' Confirmation is asked before the system check, so a system report is refused only after
        ' the user says yes.
        If MessageBox.Show("Quer mesmo apagar o relatório da lista?", AssemblyInfo.Title, MessageBoxButtons.YesNo, _
                MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
            Return
        End If

        ' não pode apagar de sistema
        ' ------------------------------------------------
        rl = CType(CType(Me.lvLista.SelectedItems.Item(0), seguros.Quaritix.ListViewElemento).pIDs, seguros.ArmazemIDs.IDsRelatorios)
        If rl.pSistema Then
            MessageBox.Show("Não pode apagar um relatório de sistema", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' apaga relatórios da listas
        ' -------------------------------------------
        sqlCom = New SqlClient.SqlCommand("", pLigacao.conexao)
        ' The selected report object sets the delete statement on the empty command.
        rl.mConfigurarApagar(sqlCom)

        If pLigacao.abrir = False Then
            Return
        End If
        consultar = New BD.Consultar
        ' On a failed delete the list is not refreshed; on success it is reread so the deleted row
        ' disappears.
        If consultar.executarReader(sqlCom) = False Then
            pLigacao.fechar()
            consultar.mostraErro(True)
            Return
        End If
        pLigacao.fechar()

        ' actualiza lista
        ' -------------------------------------------
        Me.mLerRelatorios()

    End Sub


#End Region

#Region " Grelhas "

    Private Sub btImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btImprimir.Click, miImprimir.Click, _
                miImprimirNovaJanela.Click, lvLista.DoubleClick

        If Me.lvLista.SelectedItems.Count > 0 Then
            ' Setting DialogResult closes the modal form; without a selection it closes as Cancel,
            ' so the openers print nothing.
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If

        ' Recomputed on every print action, so only the last way of printing counts.
        _blForcarJanela = IIf(sender Is Me.miImprimirNovaJanela, True, False)

    End Sub

    Private Sub miActualizar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miActualizar.Click

        Me.mLerRelatorios()

    End Sub
#End Region

    Private Sub btAjuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAjuda.Click

        Funcoes.abrirAjuda(Me, "relatorios")

    End Sub

#Region " Shared "

    ''' <summary>
    ''' Connection and window type are set before mLerRelatorios, because the query uses both. The
    ''' form is disposed on every exit path.
    ''' </summary>
    Public Shared Sub sAbrirLista(ByVal lgLisgacaoAux As BD.Ligacao, ByVal jtJanelaRelatorioAux As JanelasTipos, _
                        ByVal slParametrosAux As SortedList, ByVal slFormulasAux As SortedList, _
                        ByVal fuFiltroAux As recursos.filtroUso)

        ' escolhe relatório
        Dim relatorios As New seguros.Apoio.relatorios
        With relatorios
            .pLigacao = lgLisgacaoAux
            .Owner = Funcoes._fmPrincipal
            .pJanela = JanelasTipos.RelatoriosListagem
            .pJanelaRelatorio = jtJanelaRelatorioAux
            ' Nothing is shown if the list cannot be read.
            If .mLerRelatorios() = False Then
                .Dispose()
                Return
            End If
            If .ShowDialog() <> DialogResult.OK Then
                .Dispose()
                Return
            End If
        End With

        ' abre relatório
        Dim relat As seguros.ArmazemIDs.IDsRelatorios = relatorios.pRelatorio
        ' Uses the overload of sAbrirRelatorio that takes a filter object.
        Impressao.sAbrirRelatorio(slParametrosAux, slFormulasAux, fuFiltroAux, relat.pFicheiro, relat.pNome, relat.pMostrarGrupos, relatorios.pForcarJanela)
        relatorios.Dispose()

    End Sub

    ''' <summary>
    ''' Same flow as the first overload, but it passes a report WHERE text and the list of fields
    ''' used in it.
    ''' </summary>
    Public Shared Sub sAbrirLista(ByVal lgLisgacaoAux As BD.Ligacao, ByVal jtJanelaRelatorioAux As JanelasTipos, _
                            ByVal mdModoAux As ModoEdicao, ByVal stWhereCrystalAux As String, _
                            ByVal slParametrosAux As SortedList, ByVal slFormulasAux As SortedList, _
                            ByVal arCamposNoWhereAux As ArrayList)

        ' verifica modo
        If mdModoAux = ModoEdicao.Adicionar Then
            ' A record still in Adicionar mode is not printed; the user must save it first.
            MessageBox.Show("Tem de confirmar o registo!", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' escolhe relatório
        Dim relatorios As New seguros.Apoio.relatorios
        With relatorios
            .pLigacao = lgLisgacaoAux
            .Owner = Funcoes._fmPrincipal
            .pJanela = JanelasTipos.RelatoriosListagem
            .pJanelaRelatorio = jtJanelaRelatorioAux
            If .mLerRelatorios() = False Then
                .Dispose()
                Return
            End If
            If .ShowDialog() <> DialogResult.OK Then
                .Dispose()
                Return
            End If
        End With

        ' abre relatório
        Dim relat As seguros.ArmazemIDs.IDsRelatorios = relatorios.pRelatorio
        ' Only the extra filter arguments differ from the first overload's call.
        Impressao.sAbrirRelatorio(slParametrosAux, slFormulasAux, stWhereCrystalAux, arCamposNoWhereAux, relat.pFicheiro, relat.pNome, relat.pMostrarGrupos, relatorios.pForcarJanela)
        relatorios.Dispose()

    End Sub

#End Region

End Class
End Namespace
