' Runs a list window whose behaviour is picked by the pJanela value. Each ListView item carries an
' ArmazemIDs key object in pIDs, and each handler casts that object to the key type that matches
' the window. Opening a record goes through one of the ficha methods, which pass the key to that
' type's mFicha. Deleting, adding to or removing from an account statement, and emptying the audit
' table run SQL over pLigacao one selected row at a time, behind a cancellable Apoio.Estado
' progress form, and then call btFiltrar_Click to rebuild the list. The filter grid edits the
' Filtro table of the dataset held by _fuFiltro, while miLigacoes_Click opens a second Lista of a
' related type, writes rows into that window's Filtro table and runs its filter.
Imports System.Data.SqlClient
Public Class Lista : Inherits Quaritix.QuaritixForm

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The handler is attached after InitializeComponent and reaches the filtroUso that the
    ''' _fuFiltro field initializer has already created, because VB runs field initializers right
    ''' after MyBase.New(). If pFiltro is later set to another object, the handler stays on the
    ''' first object's Filtro table.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddHandler pFiltro.pDsApoio.Filtro.RowDeleted, AddressOf Me.linhaApagada

    End Sub

    ''' <summary>
    ''' Commits the table as soon as any Filtro row is deleted, so the row leaves Filtro.Rows at
    ''' once instead of staying there in the Deleted state. This keeps the positions in Filtro.Rows,
    ''' which butoesGrelha indexes with the grid's current row, free of deleted rows.
    ''' </summary>
    Public Sub linhaApagada(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)
        pFiltro.pDsApoio.Filtro.AcceptChanges()
    End Sub

#End Region

#Region "Filtro"
    ''' <summary>
    ''' Holds the filter state and its dsApoio dataset with the Filtro and Biblioteca tables;
    ''' handlers in this class use the field directly.
    ''' </summary>
    Private _fuFiltro As New recursos.filtroUso
    ''' <summary>
    ''' Other windows reach the filter through this property; miLigacoes_Click uses it on a second
    ''' Lista to rewrite that window's Filtro table.
    ''' </summary>
    Public Property pFiltro() As recursos.filtroUso
        Get
            Return Me._fuFiltro
        End Get
        Set(ByVal Value As recursos.filtroUso)
            Me._fuFiltro = Value
        End Set
    End Property
#End Region


#Region "Ficha"
    ''' <summary>
    ''' Every ficha method follows this pattern. When a row is selected and blNovoAux is False, the
    ''' first selected item's pIDs becomes the key; otherwise IDsAux keeps its default Nothing, and
    ''' that Nothing is what mFicha receives. blForcarJanelaAux is passed through unchanged. The
    ''' CType expects the items of the current window to hold this key type.
    ''' </summary>
    Private Sub fichaEntidade(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsEntidades
        ' With several rows selected, only the first selected item is used.
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsEntidades.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub

    Private Sub fichaColaborador(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsColaboradores
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsColaboradores.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub

    Private Sub fichaCredor(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsCredores
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsCredores.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub

    Private Sub fichaSinistrado(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsSinistrados
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsSinistrados.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub

    Private Sub fichaParticipacoes(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsParticipacoes
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsParticipacoes.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub

    Private Sub fichaRamo(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsRamos
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsRamos.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub

    Private Sub fichaAgente(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsAgentes
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsAgentes.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub

    Private Sub fichaCompanhia(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsCompanhias
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsCompanhias.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub


    Private Sub fichaProposta(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsPropostas
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsPropostas.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub

    ''' <summary>
    ''' This mFicha takes two extra string arguments after the window flag, and both are passed as
    ''' empty strings here.
    ''' </summary>
    Private Sub fichaPropostaAprovacao(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsAprovacoes
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsAprovacoes.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux, "", "")
    End Sub

    Private Sub fichaApolice(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsApolices
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsApolices.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub

    Private Sub fichaPremio(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsPremios
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsPremios.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub

    Private Sub fichaEstorno(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsEstornos
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsEstornos.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub

    Private Sub fichaSinistro(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsSinistros
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsSinistros.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub

    Private Sub fichaCaixa(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsCaixa
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsCaixa.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub
    ''' <summary>
    ''' pJanela is passed to mFicha as well, so the sheet gets which of CobrancaPremios,
    ''' CobrancaEstornos or CobrancaSinistros this list shows; botoesFicha_Click routes all three
    ''' here.
    ''' </summary>
    Private Sub fichaCobranca(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsCobrancasRecibos
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsCobrancasRecibos.mFicha(IDsAux, _fmPrincipal, pJanela, blForcarJanelaAux, "", "")
    End Sub

    ''' <summary>
    ''' As with cobranças, pJanela goes to mFicha so the one sheet knows which of the five
    ''' Devolucoes window types called it.
    ''' </summary>
    Private Sub fichaDevolucao(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsDevolucoes
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsDevolucoes.mFicha(IDsAux, _fmPrincipal, pJanela, blForcarJanelaAux, "", "")
    End Sub

    Private Sub fichaPrestacao(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsPrestacoes
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsPrestacoes.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub

    Private Sub fichaRecibosCompanhia(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsRecibosCompanhia

        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If

        ' When no key came from the list (new record, empty selection, or an item whose pIDs is
        ' Nothing), a key is built from _stIDAgente and 0. This mFicha therefore never receives
        ' Nothing, unlike the other ficha methods.
        If IDsAux Is Nothing Then
            IDsAux = New ArmazemIDs.IDsRecibosCompanhia(_stIDAgente, 0)
        End If

        ArmazemIDs.IDsRecibosCompanhia.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux, "", "")
    End Sub

    Private Sub fichaGrupos(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsAux As ArmazemIDs.IDsGrupos
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            IDsAux = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If
        ArmazemIDs.IDsGrupos.mFicha(IDsAux, _fmPrincipal, blForcarJanelaAux)
    End Sub

    ''' <summary>
    ''' Empties the accoes table after a Yes/No confirmation and then refreshes the list. The DELETE
    ''' has no WHERE clause, so neither the current filter nor the selection limits it, and every
    ''' row is removed. The command is built on pLigacao.conexao before abrir is called, and fechar
    ''' runs right after the single execution.
    ''' </summary>
    Private Sub apagarAuditoriaAccoes()
        Dim sSQL As String
        Dim cmdAux As SqlClient.SqlCommand

        If MessageBox.Show("Irá apagar todos os registo de auditoria. Deseja continuar?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        sSQL = "DELETE FROM accoes"
        cmdAux = New SqlClient.SqlCommand(sSQL, pLigacao.conexao)

        ' If abrir returns False, nothing is executed and the list is not refreshed.
        If Not pLigacao.abrir Then
            Exit Sub
        End If

        Dim bdDados As New BD.Consultar
        bdDados.executarReader(cmdAux)
        pLigacao.fechar()

        ' Errors that bdDados collected during executarReader are reported only here, after the
        ' connection has been closed.
        bdDados.mostraErro(True)

        'actualiza lista
        btFiltrar_Click(Nothing, Nothing)

    End Sub


#End Region

#Region "Botões da barra do Lista"

    ''' <summary>
    ''' Shared handler for the new and properties buttons and menu items, the open-in-new-window
    ''' item and double-click on the list; lvLista_KeyUp also calls it with Nothing as sender.
    ''' Window types that are not in the Select below do nothing.
    ''' </summary>
    Private Sub botoesFicha_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miNovo.Click, miPropriedades.Click, miPropriedadesNova.Click, btNovo.Click, btPropriedades.Click, lvLista.DoubleClick
        ' The audit window opens no sheet, whatever the sender.
        If pJanela = JanelasTipos.AuditoriaAccoes Then
            'não permite editar uma auditoria
            Exit Sub
        End If

        ' A maximized list is set back to Normal before any sheet opens.
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        End If

        ' blNovo is True only for btNovo and miNovo, and blNovaJanela only for miPropriedadesNova.
        ' A double-click, or Enter with sender Nothing, therefore opens the selected record with
        ' both flags False.
        Dim blNovo As Boolean = (sender Is btNovo) Or (sender Is miNovo)
        Dim blNovaJanela As Boolean = (sender Is miPropriedadesNova)

        ' Related windows are routed to the sheet of their parent kind. For example,
        ' ContactosEntidades opens fichaEntidade, CertificadosApolices opens fichaApolice and
        ' SinistradosParticipacoes opens fichaParticipacoes, so the cast in that method expects
        ' the parent's key type in their items.
        Select Case Me.pJanela
            Case JanelasTipos.Entidades, JanelasTipos.ContactosEntidades
                fichaEntidade(blNovo, blNovaJanela)
            Case JanelasTipos.Credores, JanelasTipos.ContactosCredores
                fichaCredor(blNovo, blNovaJanela)
            Case JanelasTipos.Agentes
                fichaAgente(blNovo, blNovaJanela)
            Case JanelasTipos.Ramos
                fichaRamo(blNovo, blNovaJanela)
            Case JanelasTipos.Companhias, JanelasTipos.ContactosCompanhias
                fichaCompanhia(blNovo, blNovaJanela)
            Case JanelasTipos.Propostas, JanelasTipos.CertificadosPropostas
                fichaProposta(blNovo, blNovaJanela)
            Case JanelasTipos.Apolices, JanelasTipos.CertificadosApolices
                fichaApolice(blNovo, blNovaJanela)
            Case JanelasTipos.Premios
                fichaPremio(blNovo, blNovaJanela)
            Case JanelasTipos.Estornos
                fichaEstorno(blNovo, blNovaJanela)
            Case JanelasTipos.Sinistros
                fichaSinistro(blNovo, blNovaJanela)
            Case JanelasTipos.CobrancaPremios, JanelasTipos.CobrancaEstornos, JanelasTipos.CobrancaSinistros
                fichaCobranca(blNovo, blNovaJanela)
            Case JanelasTipos.Prestacoes
                fichaPrestacao(blNovo, blNovaJanela)
            Case JanelasTipos.Sinistrados, JanelasTipos.ContactosSinistrados
                fichaSinistrado(blNovo, blNovaJanela)
            Case JanelasTipos.Caixa
                fichaCaixa(blNovo, blNovaJanela)
            Case JanelasTipos.DevolucoesPropostas, JanelasTipos.DevolucoesApolices, JanelasTipos.DevolucoesPremios, JanelasTipos.DevolucoesEstornos, JanelasTipos.DevolvucoesSinistros
                fichaDevolucao(blNovo, blNovaJanela)
            Case JanelasTipos.AprovarProposta
                fichaPropostaAprovacao(blNovo, blNovaJanela)
            Case JanelasTipos.Participacoes, JanelasTipos.SinistradosParticipacoes
                fichaParticipacoes(blNovo, blNovaJanela)
            Case JanelasTipos.RecibosCompanhia
                fichaRecibosCompanhia(blNovo, blNovaJanela)
            Case JanelasTipos.Colaboradores
                fichaColaborador(blNovo, blNovaJanela)
            Case JanelasTipos.Grupos
                fichaGrupos(blNovo, blNovaJanela)
            Case Else
                'outro tipo de janela. não faz nada

        End Select


    End Sub

    ''' <summary>
    ''' Reruns the filter while keeping the chosen search column. Several handlers call this method
    ''' directly after changing data, some with Nothing arguments, so it must not depend on sender
    ''' or e.
    ''' </summary>
    Private Sub btFiltrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFiltrar.Click, btActualizar.Click, miActualizar.Click
        Dim intIndiceAux As Integer = cbCampoProcura.SelectedIndex
        'isto dispara a actualização do filtro
        _fuFiltro.mExecutarFiltro(True)
        ' The saved index is restored only if the combo still has more items than that index.
        ' Example: with index 3 saved and 5 items after the refresh, 3 is restored; with only 3
        ' items, the combo keeps whatever the refresh left.
        If cbCampoProcura.Items.Count > intIndiceAux Then
            cbCampoProcura.SelectedIndex = intIndiceAux
        End If
    End Sub

    ''' <summary>
    ''' An empty list returns without showing anything; otherwise the mail merge dialog gets the
    ''' Biblioteca table and the list view itself, and opens modally.
    ''' </summary>
    Private Sub btCarta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCarta.Click, miCarta.Click
        Dim frm As Apoio.mailMerge

        If lvLista.Items.Count = 0 Then Exit Sub
        frm = New Apoio.mailMerge(pFiltro.pDsApoio.Biblioteca, lvLista)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Saving a filter and starting a new one are left entirely to _fuFiltro.
    ''' </summary>
    Private Sub btGuardarfiltro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btGuardarfiltro.Click
        _fuFiltro.mGravarFiltro()
    End Sub

    Private Sub btNovoFiltro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btNovoFiltro.Click
        _fuFiltro.mNovoFiltro()
    End Sub

    ''' <summary>
    ''' Point(0, Height) is in the button's coordinates, so the menu's top-left corner sits at the
    ''' button's bottom-left corner.
    ''' </summary>
    Private Sub btPrestacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrestacao.Click
        cmPrestacao.Show(btPrestacao, New Point(0, btPrestacao.Height))

    End Sub

    ''' <summary>
    ''' Sets or clears the prestacao bit of each selected recibos, estornos, sinistros or caixa row
    ''' through an UPDATE on that table. The connection is opened once, and one SqlCommand is reused
    ''' with new text and parameters for each item. The progress form is pumped with DoEvents
    ''' between items. Items whose UPDATE matches no row are counted and reported afterwards; then
    ''' the list is refreshed and focus returns to the search box.
    ''' </summary>
    Private Sub miPrestacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miIncluir.Click, miRetirar.Click
        ' The Do loop below runs its body before testing, so this early exit is what stops
        ' SelectedItems(0) from being read on an empty selection.
        If lvLista.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim blIncluir As Boolean = CType(sender, MenuItem).ToString = miIncluir.ToString
        ' blIncluir compares the string forms of the clicked item and miIncluir, not the object
        ' references. intAplicar is the bit value written: 1 to include, changed to 0 below for
        ' removal.
        Dim intAplicar As Integer = 1
        Dim intRegistosNaoAlterados As Integer = 0
        Dim lvItemAux As ListViewItem
        Dim sqlComando As SqlCommand
        Dim stIDCompanhia, stIDAgente, stIDApolice, stIDRamo, stIDPremioEstornoSinistro As String
        Dim stTipoRegisto, stCampoDocumento As String
        Dim lIDCaixaAux As Long
        Dim blContinua As Boolean = True
        Dim stMensagem As String

        If blIncluir Then
            stMensagem = "Quer mesmo incluir " & lvLista.SelectedItems.Count & " registos na próxima prestação de contas?"
        Else
            stMensagem = "Quer mesmo retirar " & lvLista.SelectedItems.Count & " registos da próxima prestação de contas?"
            intAplicar = 0
        End If

        If MessageBox.Show(stMensagem, AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        ' Defaults before the loop: the agent comes from _stIDAgente and the other keys start as
        ' Nothing. Each processed item overwrites them from its own key object, except that Caixa
        ' items leave stIDRamo and stIDApolice as they were, and the Caixa statement does not use
        ' them.
        stIDAgente = _stIDAgente
        stIDCompanhia = Nothing
        stIDRamo = Nothing
        stIDApolice = Nothing
        stIDPremioEstornoSinistro = Nothing

        blContinua = True
        Dim intIndice2 As Integer = 0

        'define o comando que vai dar em princípio cabeça de linha
        sqlComando = New SqlCommand("", pLigacao.conexao)

        ' A failed open returns before the progress form exists, with nothing changed.
        If Not pLigacao.abrir Then
            Exit Sub
        End If

        Dim dabd As New BD.Consultar
        Dim frmEstado As New Apoio.Estado

        'inicia a barra de estados
        With frmEstado
            .btCancelar.Visible = True
            With .pbProgresso
                .Visible = True
                .Maximum = lvLista.SelectedItems.Count
                .Step = 1
                ' Maximum equals the selection count and Value starts at 1, so the bar shows one
                ' step before any work. With three items it goes 1, 2, 3, and the last PerformStep
                ' is held at Maximum.
                .Value = IIf(lvLista.SelectedItems.Count > 0, 1, 0)
            End With
            .Show("A actualizar registos", False)
        End With

        ' One pass per selected item, indexed by intIndice2. Items whose pIDs is Nothing jump to
        ' SeguintePaV, which still advances the index and the bar, so they are skipped without
        ' being counted as not updated.
        Do
            lvItemAux = lvLista.SelectedItems(intIndice2)

            If CType(lvItemAux, Quaritix.ListViewElemento).pIDs Is Nothing Then
                GoTo SeguintePaV
            End If

            'organiza as strings consoante a janela
            Select Case pJanela
                ' Each case reads the keys, the table name and the key column from the item.
                ' Example: a Premios item gives table recibos and column IDRecibo, with the
                ' document key taken from pIDPremio.
                Case JanelasTipos.Premios
                    stIDAgente = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pIDAgente
                    stIDCompanhia = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pIDCompanhia
                    stIDRamo = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pIDRamo
                    stIDApolice = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pIDApolice
                    stIDPremioEstornoSinistro = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pIDPremio
                    stTipoRegisto = "recibos"
                    stCampoDocumento = "IDRecibo"
                Case JanelasTipos.Estornos
                    stIDAgente = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pIDAgente
                    stIDCompanhia = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pIDCompanhia
                    stIDRamo = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pIDRamo
                    stIDApolice = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pIDApolice
                    stIDPremioEstornoSinistro = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pIDEstorno
                    stTipoRegisto = "estornos"
                    stCampoDocumento = "IDEstorno"
                Case JanelasTipos.Sinistros
                    stIDAgente = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pIDAgente
                    stIDCompanhia = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pIDCompanhia
                    stIDRamo = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pIDRamo
                    stIDApolice = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pIDApolice
                    stIDPremioEstornoSinistro = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pIDSinistro
                    stTipoRegisto = "sinistros"
                    stCampoDocumento = "IDSinistro"
                ' pIDCaixa is read into a Long and turned into a string, so it goes in as the same
                ' NVarChar document parameter the other cases use.
                Case JanelasTipos.Caixa
                    stIDAgente = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCaixa).pIDAgente
                    stIDCompanhia = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCaixa).pIDCompanhia
                    lIDCaixaAux = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCaixa).pIDCaixa
                    stIDPremioEstornoSinistro = lIDCaixaAux.ToString
                    stTipoRegisto = "caixa"
                    stCampoDocumento = "IDCaixa"
            End Select

            With sqlComando
                ' Only the fixed table and column strings set above are joined into the SQL text;
                ' every value goes in as a parameter. arquivado = 0 limits the change to rows that
                ' are not archived, which is why an archived record is reported as not updated.
                ' Caixa matches on document, agent and company only; the other tables also match
                ' IDApolice and IDRamo.
                If pJanela = JanelasTipos.Caixa Then
                    sqlComando.CommandText = "UPDATE " & stTipoRegisto & " SET prestacao = @Pprestacao WHERE (arquivado = 0) AND (" & _
                            stCampoDocumento & "= @PIDDocumento) AND (IDAgente = @PIDAgente) AND (IDCompanhia = @PIDCompanhia)"
                Else
                    sqlComando.CommandText = "UPDATE " & stTipoRegisto & " SET prestacao = @Pprestacao WHERE (arquivado = 0) AND (" & _
                            stCampoDocumento & "= @PIDDocumento) AND (IDAgente = @PIDAgente) AND (IDCompanhia = @PIDCompanhia) AND (IDApolice = @PIDApolice) AND (IDRamo = @PIDRamo)"
                End If

                With sqlComando.Parameters
                    ' The command is shared by every iteration, so the previous item's parameters
                    ' are cleared first. The parameters added must match the @ placeholders in the
                    ' text just built, which is why the last two are skipped for Caixa.
                    .Clear()

                    ' Pprestacao is a Bit: 1 sets the flag and 0 clears it.
                    .Add(criarParametro("Pprestacao", SqlDbType.Bit, intAplicar))
                    .Add(criarParametro("PIDDocumento", SqlDbType.NVarChar, stIDPremioEstornoSinistro))
                    .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, stIDCompanhia))
                    .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, stIDAgente))
                    If pJanela <> JanelasTipos.Caixa Then
                        .Add(criarParametro("PIDApolice", SqlDbType.NVarChar, stIDApolice))
                        .Add(criarParametro("PIDRamo", SqlDbType.NVarChar, stIDRamo))
                    End If

                End With
            End With

            ' A False return from executarReader ends the loop after this item. pRegistosAfectos =
            ' 0 means the WHERE matched nothing, and that item is counted.
            blContinua = dabd.executarReader(sqlComando)

            If dabd.pRegistosAfectos = 0 Then
                intRegistosNaoAlterados = intRegistosNaoAlterados + 1
            End If
SeguintePaV:
            intIndice2 = intIndice2 + 1

            ' DoEvents lets the progress form repaint and handle its cancel button. A cancel seen
            ' here stops the loop before the next item; no transaction wraps the loop, so items
            ' already updated keep their change.
            Application.DoEvents()
            With frmEstado
                .pbProgresso.PerformStep()
                .BringToFront()
                If .pCancelou Then
                    blContinua = False
                End If
            End With
        Loop While intIndice2 <= (lvLista.SelectedItems.Count - 1) And blContinua
        ' Reached whether the loop ran to the end, was cancelled or stopped on a False execution:
        ' the connection is closed and the progress form removed.
        pLigacao.fechar()
        frmEstado.Close()

        ' The warning appears only when dabd recorded no error, so a failed run is reported by
        ' mostraErro instead. Example: five items, two of them archived and no errors, gives "2
        ' registos não foram actualizados".
        If intRegistosNaoAlterados > 0 And dabd.pSemErros Then
            Apoio.Erro.mMostrar("Atenção", intRegistosNaoAlterados & " registos não foram actualizados", "Estão arquivados ou não existem", Apoio.Erro.IconCaixa.Exclamacao)
        End If

        dabd.mostraErro(True)

        'actualiza lista
        btFiltrar_Click(sender, e)

        ' After the refresh, focus goes back to the search box with its text selected.
        txTextoProcura.Focus()
        txTextoProcura.SelectAll()

    End Sub

    ''' <summary>
    ''' Deletes the selected records one by one. For each item, the key object of the window's type
    ''' fills sqlComando through mConfigurarApagar; the cobrança and devolução keys also get
    ''' pJanela. The command then runs, and an Apagar entry with the document key is written through
    ''' registarAccoes. It reuses the single command, the cancellable progress form and the count of
    ''' unaffected rows described for miPrestacao_Click.
    ''' </summary>
    Private Sub btApagar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btApagar.Click, miApagar.Click
        ' In the audit window the selection is ignored; apagarAuditoriaAccoes asks for its own
        ' confirmation and removes every row.
        If pJanela = JanelasTipos.AuditoriaAccoes Then
            'apaga tudo da tabela de auditoria de accoes
            apagarAuditoriaAccoes()
            Exit Sub
        End If

        ' This guard is needed because the Do body reads SelectedItems(0) before any test.
        If lvLista.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim blContinua As Boolean
        Dim dabd As BD.Consultar
        Dim frmEstado As Apoio.Estado 'indicação de progresso ao utilizador
        Dim intIndiceEstadoAux As Integer
        Dim intRegistosNaoAlterados As Integer
        Dim lvItemAux As ListViewItem
        Dim sqlComando As SqlClient.SqlCommand
        Dim stIDDocumento As String

        If MessageBox.Show("Quer mesmo apagar " & lvLista.SelectedItems.Count & " registos?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        blContinua = True
        intIndiceEstadoAux = 0
        intRegistosNaoAlterados = 0

        'define o comando que vai dar em princípio cabeça de linha
        sqlComando = New SqlClient.SqlCommand("", pLigacao.conexao)

        If Not pLigacao.abrir Then
            Exit Sub
        End If

        dabd = New BD.Consultar
        frmEstado = New Apoio.Estado

        'inicia a barra de estados
        With frmEstado
            .btCancelar.Visible = True
            With .pbProgresso
                .Visible = True
                .Maximum = lvLista.SelectedItems.Count
                .Step = 1
                .Value = IIf(lvLista.SelectedItems.Count > 0, 1, 0)
            End With
            .Show("A apagar registos", False)
        End With

        Do
            lvItemAux = lvLista.SelectedItems(intIndiceEstadoAux)

            If CType(lvItemAux, Quaritix.ListViewElemento).pIDs Is Nothing Then
                GoTo SeguintePaV
            End If

            'organiza as strings consoante a janela
            Select Case pJanela
                ' Most cases use the key object's pIDs as the audit key; Agentes uses pIDAgente.
                ' Windows such as the Contactos and Certificados ones are not listed and fall to
                ' Case Else.
                Case JanelasTipos.Entidades
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEntidades).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEntidades).pIDs
                Case JanelasTipos.Credores
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCredores).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCredores).pIDs
                Case JanelasTipos.Sinistrados
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistrados).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistrados).pIDs
                Case JanelasTipos.Agentes
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsAgentes).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsAgentes).pIDAgente
                Case JanelasTipos.Ramos
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsRamos).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsRamos).pIDs
                Case JanelasTipos.Companhias
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCompanhias).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCompanhias).pIDs
                Case JanelasTipos.Propostas
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPropostas).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPropostas).pIDs
                Case JanelasTipos.Apolices
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsApolices).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsApolices).pIDs
                Case JanelasTipos.Premios
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pIDs
                Case JanelasTipos.Estornos
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pIDs
                Case JanelasTipos.Sinistros
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pIDs
                Case JanelasTipos.CobrancaPremios, JanelasTipos.CobrancaEstornos, JanelasTipos.CobrancaSinistros
                    ' One key type covers several window types here, so pJanela goes to
                    ' mConfigurarApagar to tell them apart.
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCobrancasRecibos).mConfigurarApagar(sqlComando, Me.pJanela)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCobrancasRecibos).pIDs
                Case JanelasTipos.Caixa
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCaixa).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCaixa).pIDs
                Case JanelasTipos.DevolucoesPropostas, JanelasTipos.DevolucoesApolices, JanelasTipos.DevolucoesPremios, JanelasTipos.DevolucoesEstornos, JanelasTipos.DevolvucoesSinistros
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsDevolucoes).mConfigurarApagar(sqlComando, Me.pJanela)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsDevolucoes).pIDs
                Case JanelasTipos.AprovarProposta
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsAprovacoes).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsAprovacoes).pIDs
                Case JanelasTipos.Participacoes
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsParticipacoes).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsParticipacoes).pIDs
                Case JanelasTipos.Colaboradores
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsColaboradores).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsColaboradores).pIDs
                Case JanelasTipos.Grupos
                    CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsGrupos).mConfigurarApagar(sqlComando)
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsGrupos).pIDs
                ' An unlisted window sets blContinua to False and jumps to SeguintePaV, so the
                ' loop ends after the first item with nothing deleted and nothing logged.
                Case Else
                    blContinua = False
                    GoTo SeguintePaV

            End Select

            ' registarAccoes runs after every execution that gets this far, whatever
            ' executarReader returned or however many rows were affected. It receives pLigacao
            ' while the connection is still open.
            blContinua = dabd.executarReader(sqlComando)
            'regista a accção na tabela de auditoria
            registarAccoes(pLigacao, Accoes.Apagar, Me.pJanela, stIDDocumento)

            If dabd.pRegistosAfectos = 0 Then
                intRegistosNaoAlterados = intRegistosNaoAlterados + 1
            End If
SeguintePaV:
            ' Deleted, skipped and unlisted items all pass through here, so the index and the
            ' progress bar advance for each of them.
            intIndiceEstadoAux = intIndiceEstadoAux + 1

            Application.DoEvents()
            With frmEstado
                .pbProgresso.PerformStep()
                .BringToFront()
                If .pCancelou Then
                    blContinua = False
                End If
            End With
        Loop While intIndiceEstadoAux <= (lvLista.SelectedItems.Count - 1) And blContinua
        pLigacao.fechar()
        frmEstado.Close()

        ' Only items that reached the DELETE can be counted, and as in miPrestacao_Click the
        ' warning is suppressed when dabd holds errors.
        If intRegistosNaoAlterados > 0 And dabd.pSemErros Then
            Apoio.Erro.mMostrar("Atenção", intRegistosNaoAlterados & " registos não foram apagados", "Podem não existirem", Apoio.Erro.IconCaixa.Exclamacao)
        End If

        dabd.mostraErro(True)

        'actualiza lista
        btFiltrar_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Enter on the list opens the selected record the same way a double-click does; with sender
    ''' Nothing, both flags in botoesFicha_Click come out False.
    ''' </summary>
    Private Sub lvLista_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvLista.KeyUp
        If e.KeyCode = Keys.Enter Then
            botoesFicha_Click(Nothing, Nothing)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Calls per-type stored procedures that, as the confirmation texts describe, put one record
    ''' into a statement chosen in Apoio.EscolherPrestacoes, or take any number of records out of
    ''' the statements they were in. Only an administrator may run it, and including allows a single
    ''' selected record. The loop reuses one command with the same progress, cancel and not-updated
    ''' handling as miPrestacao_Click.
    ''' </summary>
    Private Sub miPrestAntiga_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRetirarPrestAntiga.Click, miIncluirPrestAntiga.Click
        If lvLista.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' As in miPrestacao_Click, include versus remove is decided by comparing string forms,
        ' here with miIncluirPrestAntiga.
        Dim blIncluir As Boolean = CType(sender, MenuItem).ToString = miIncluirPrestAntiga.ToString
        Dim blDirectos As Boolean

        ' This is checked before the permission test, so an include with several rows selected is
        ' refused even for an administrator.
        If blIncluir And lvLista.SelectedItems.Count > 1 Then
            MessageBox.Show("Só é permitido seleccionar um registo para esta operação", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' _pmPermissoes.pAdministrador gates both include and remove.
        If Not _pmPermissoes.pAdministrador Then
            MessageBox.Show("Só o administrador pode fazer esta operação", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        'DECLARAÇÃO DE VARIÁVEIS
        Dim bdDados As BD.Consultar
        Dim dlgPrestacao As Apoio.EscolherPrestacoes
        Dim frmEstado As Apoio.Estado
        Dim intRegistosNaoAlterados As Integer
        Dim intEstadosIndice As Integer
        Dim lvItemAux As ListViewItem
        Dim sqlComando As SqlClient.SqlCommand
        Dim stCampoDocumento As String
        Dim stIDAgente As String = _stIDAgente
        Dim stIDCompanhia As String = Nothing
        Dim stIDDocumento As String
        Dim stIDRamo As String = Nothing
        Dim stIDApolice As String = Nothing
        Dim stMensagem As String
        Dim stTabelaIncluir, stTabelaRetirar As String
        Dim blContinua As Boolean = True

        ' Only the include path needs agent, company and the direct flag before the loop, to open
        ' the statement dialog; the loop reads them again for each item.
        If blIncluir Then
            lvItemAux = lvLista.SelectedItems(0)

            If CType(lvItemAux, Quaritix.ListViewElemento).pIDs Is Nothing Then
                Exit Sub
            End If

            'organiza as strings consoante a janela
            Select Case pJanela
                Case JanelasTipos.Premios
                    stIDAgente = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pIDAgente
                    stIDCompanhia = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pIDCompanhia
                    blDirectos = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pDirecto
                Case JanelasTipos.Estornos
                    stIDAgente = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pIDAgente
                    stIDCompanhia = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pIDCompanhia
                    blDirectos = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pDirecto
                Case JanelasTipos.Sinistros
                    stIDAgente = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pIDAgente
                    stIDCompanhia = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pIDCompanhia
                    blDirectos = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pDirecto
                Case JanelasTipos.Caixa
                    stIDAgente = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCaixa).pIDAgente
                    stIDCompanhia = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCaixa).pIDCompanhia
                    blDirectos = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCaixa).pDirecto
            End Select
        End If

        ' Cancelling the dialog returns with nothing changed and the connection not yet opened.
        ' The statement key is the dialog's txIDPrestacao text, which is used both in the message
        ' and as a parameter.
        If blIncluir Then
            dlgPrestacao = New Apoio.EscolherPrestacoes(stIDAgente, stIDCompanhia, blDirectos)
            dlgPrestacao.pLigacao = Me.pLigacao

            If dlgPrestacao.ShowDialog <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            'imprime a string que confirma a operação a realizar
            stMensagem = "Quer mesmo incluir " & lvLista.SelectedItems.Count & " registo(s) na prestação " & dlgPrestacao.txIDPrestacao.Text & "?" & vbCrLf & _
                        "A prestação em causa irá ficar com valores diferentes." & vbCrLf & _
                        "Tem a certeza que quer efectuar a operação?"
        Else
            ' Removal allows several records. Both messages go to a Yes/No box whose default is No
            ' (Button2), unlike the other confirmations in this class, so pressing Enter cancels.
            stMensagem = "Quer mesmo retirar " & lvLista.SelectedItems.Count & " registos das prestações de contas onde saíram?" & vbCrLf & _
                        "Esta operação retira os registos das prestações de contas onde saíram!" & vbCrLf & _
                        "As prestações em causa irão ficar com valores diferentes." & vbCrLf & _
                        "Tem a certeza que quer efectuar a operação?"
        End If

        'AVISA O UTILIZADOR
        If MessageBox.Show(stMensagem, AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        'INICIA VARIÁVEIS
        sqlComando = New SqlClient.SqlCommand("", pLigacao.conexao)  'actualiza o banco de dados
        ' With CommandType set to StoredProcedure, the CommandText set in the loop is a procedure
        ' name, not SQL, and the parameters bind by name to the procedure's own parameters.
        sqlComando.CommandType = CommandType.StoredProcedure

        If Not pLigacao.abrir Then
            Exit Sub
        End If

        bdDados = New BD.Consultar
        frmEstado = New Apoio.Estado

        'inicia a barra de estados
        With frmEstado
            .btCancelar.Visible = True
            With .pbProgresso
                .Visible = True
                .Maximum = lvLista.SelectedItems.Count
                .Step = 1
                .Value = IIf(lvLista.SelectedItems.Count > 0, 1, 0)
            End With
            .Show("A actualizar registos", False)
        End With

        ' intEstadosIndice starts at 0, the Integer default, and the loop has the same shape as in
        ' miPrestacao_Click.
        Do
            lvItemAux = lvLista.SelectedItems(intEstadosIndice)

            If CType(lvItemAux, Quaritix.ListViewElemento).pIDs Is Nothing Then
                GoTo SeguintePaV
            End If

            Select Case Me.pJanela
                ' Each case chooses the include and remove procedure names and the key column.
                ' Example: a Sinistros item gives sinistrosIncluirPrestacao or
                ' sinistrosRetirarPrestacao, with the document key from pIDSinistro.
                Case JanelasTipos.Premios
                    stIDAgente = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pIDAgente
                    stIDCompanhia = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pIDCompanhia
                    stIDRamo = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pIDRamo
                    stIDApolice = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pIDApolice
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pIDPremio
                    blDirectos = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pDirecto
                    stTabelaIncluir = "recibosIncluirPrestacao"
                    stTabelaRetirar = "recibosRetirarPrestacao"
                    stCampoDocumento = "IDRecibo"
                Case JanelasTipos.Estornos
                    stIDAgente = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pIDAgente
                    stIDCompanhia = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pIDCompanhia
                    stIDRamo = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pIDRamo
                    stIDApolice = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pIDApolice
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pIDEstorno
                    blDirectos = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pDirecto
                    stTabelaIncluir = "estornosIncluirPrestacao"
                    stTabelaRetirar = "estornosRetirarPrestacao"
                    stCampoDocumento = "IDEstorno"
                Case JanelasTipos.Sinistros
                    stIDAgente = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pIDAgente
                    stIDCompanhia = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pIDCompanhia
                    stIDRamo = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pIDRamo
                    stIDApolice = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pIDApolice
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pIDSinistro
                    blDirectos = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pDirecto
                    stTabelaIncluir = "sinistrosIncluirPrestacao"
                    stTabelaRetirar = "sinistrosRetirarPrestacao"
                    stCampoDocumento = "IDSinistro"
                Case JanelasTipos.Caixa
                    stIDAgente = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCaixa).pIDAgente
                    stIDCompanhia = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCaixa).pIDCompanhia
                    stIDDocumento = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCaixa).pIDCaixa
                    blDirectos = CType(CType(lvItemAux, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCaixa).pDirecto
                    stTabelaIncluir = "caixasIncluirPrestacao"
                    stTabelaRetirar = "caixasRetirarPrestacao"
                    stCampoDocumento = "IDCaixa"
            End Select

            With sqlComando
                ' blIncluir picks the procedure name. The document parameter's name is built from
                ' the key column, so "P" and "IDRecibo" give PIDRecibo.
                If blIncluir Then : .CommandText = stTabelaIncluir
                Else : .CommandText = stTabelaRetirar
                End If

                With .Parameters
                    .Clear()
                    'NOTA: se a stored procedure for alterada, estes campos podem terum tamanho diferente do que define em SQL
                    .Add(criarParametro("P" & stCampoDocumento, SqlDbType.NVarChar, stIDDocumento))
                    .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, stIDCompanhia))
                    .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, stIDAgente))
                    If Me.pJanela <> JanelasTipos.Caixa Then
                        .Add(criarParametro("PIDApolice", SqlDbType.NVarChar, stIDApolice))
                        .Add(criarParametro("PIDRamo", SqlDbType.NVarChar, stIDRamo))
                    End If
                    ' Only the include procedures take the statement key and the direct flag:
                    ' txIDPrestacao's text is passed typed as BigInt, and blDirectos becomes 1 or
                    ' 0 for the Bit. dlgPrestacao is assigned only on the include path, the one
                    ' path that reads it here.
                    If blIncluir Then
                        .Add(criarParametro("PIDPrestacao", SqlDbType.BigInt, dlgPrestacao.txIDPrestacao.Text))
                        .Add(criarParametro("PDirectos", SqlDbType.Bit, IIf(blDirectos, 1, 0)))
                    End If
                End With
            End With

            ' As in the other loops, a False return ends the loop after this item, and an item for
            ' which no row is reported affected is counted.
            blContinua = bdDados.executarReader(sqlComando)

            If bdDados.pRegistosAfectos = 0 Then
                intRegistosNaoAlterados = intRegistosNaoAlterados + 1
            End If
SeguintePaV:
            intEstadosIndice = intEstadosIndice + 1

            Application.DoEvents()

            With frmEstado
                .pbProgresso.PerformStep()
                .BringToFront()
                If .pCancelou Then
                    blContinua = False
                End If
            End With
        Loop While intEstadosIndice <= (lvLista.SelectedItems.Count - 1) And blContinua
        ' The connection is closed and the progress form removed whether the loop finished, was
        ' cancelled or stopped on a False execution.
        pLigacao.fechar()
        frmEstado.Close()

        ' The warning gives returned or missing records as the cause, and it is shown only when
        ' bdDados recorded no error.
        If intRegistosNaoAlterados > 0 And bdDados.pSemErros Then
            Apoio.Erro.mMostrar("Atenção", intRegistosNaoAlterados & " registos não foram actualizados", "Estão devolvidos ou não existem", Apoio.Erro.IconCaixa.Exclamacao)
        End If

        bdDados.mostraErro(True)

        'actualiza lista
        btFiltrar_Click(sender, e)
    End Sub

#Region "Procura Texto"

    Private Sub btProcurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProcurar.Click
        lvLista.mProcurarTexto(cbCampoProcura.SelectedIndex - 1, txTextoProcura.Text)
    End Sub

    ''' <summary>
    ''' Entering the search box or the column combo only shows a tip through Apoio.Dicas.
    ''' </summary>
    Private Sub txTextoProcura_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txTextoProcura.Enter
        Apoio.Dicas.mTexto("Digite o texto a procurar na lista de registos." & Chr(13) & Chr(10) & "Nota: A aplicação utiliza o critério de ""contém""" & Chr(13) & Chr(10) & "Assim, se digitar um texto no meio de um nome, este será encontrado")
    End Sub

    Private Sub cbCampoProcura_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCampoProcura.Enter
        Apoio.Dicas.mTexto("Escolha a coluna onde quer procurar texto na lista." & Chr(13) & Chr(10) & "<Todos> procura em todas as colunas.")
    End Sub

#End Region

    ''' <summary>
    ''' The tip about the list separator shows before the save dialog opens. Cancelling exports
    ''' nothing, and RestoreDirectory puts the working directory back after the dialog closes.
    ''' </summary>
    Private Sub miExportarTexto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miExportarTexto.Click
        Apoio.Dicas.mTexto("Ao exportar para formato de texto, as colunas serão separadas com o caracter ""separador de listas"" definido nas definições regionais do sistema operativo.")
        Dim dlgSalvar As New SaveFileDialog

        With dlgSalvar
            .Title = "Exportar"
            .Filter = "Documentos de text (*.txt)|*.txt|Todos os ficheiros|*.*"
            .RestoreDirectory = True
        End With

        If dlgSalvar.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        lvLista.mExportarTxt(dlgSalvar.FileName)
    End Sub

    ''' <summary>
    ''' With no filter rows the message warns that every record is printed, so the user must
    ''' confirm, with No as the default. The report gets the connection, the window type and the
    ''' filter object.
    ''' </summary>
    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click, miImprimir.Click
        If _fuFiltro.pDsApoio.Filtro.Rows.Count = 0 Then
            If MessageBox.Show("Não escolheu condições para o filtro. Serão impressos todos os registos." & vbCrLf & _
                                "Deseja continuar?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If

        Apoio.relatorios.sAbrirLista(pLigacao, pJanela, Nothing, Nothing, _fuFiltro)
    End Sub

    ''' <summary>
    ''' Enter in the search box moves focus to btProcurar and runs the search, the same as clicking
    ''' it.
    ''' </summary>
    Private Sub txTextoProcura_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txTextoProcura.KeyUp
        If e.KeyCode = Keys.Enter Then
            btProcurar.Focus()
            btProcurar_Click(Nothing, Nothing)
        End If
    End Sub

#Region "Filtro"
    ''' <summary>
    ''' Edits the filter grid: clear every row, remove the current row, or move it up or down
    ''' through MoveRowDePara. All four actions need a current row inside 0 to Rows.Count - 1, so
    ''' with an empty table even the clear button does nothing. After a clear or a removal,
    ''' AcceptChanges commits the table.
    ''' </summary>
    Private Sub butoesGrelha(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSetaCima.Click, btSetaBaixo.Click, btLimpaFiltro.Click, btApagaLinha.Click
        ' Example: with three filter rows, index 3 exits and index -1 (no current row) exits;
        ' indexes 0 to 2 go on.
        If dgFiltro.CurrentRowIndex < 0 Or dgFiltro.CurrentRowIndex > _fuFiltro.pDsApoio.Filtro.Rows.Count - 1 Then
            Exit Sub
        End If

        'apaga todas as linhas do dataview do filtrar
        If sender Is btLimpaFiltro Then
            If MessageBox.Show("Quer mesmo apagar todas as linhas?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            _fuFiltro.pDsApoio.Filtro.Rows.Clear()
            _fuFiltro.pDsApoio.Filtro.AcceptChanges()
        ElseIf sender Is btApagaLinha Then
            ' The grid's current index is used directly as the position in Filtro.Rows.
            _fuFiltro.pDsApoio.Filtro.Rows.RemoveAt(dgFiltro.CurrentRowIndex)
            _fuFiltro.pDsApoio.Filtro.AcceptChanges()
            'sobe elemento
        ElseIf sender Is btSetaCima Then
            ' The cursor follows the moved row. At the top row, index 0, MoveRowDePara is still
            ' called with target -1, and the cursor stays at 0.
            MoveRowDePara(dgFiltro.CurrentRowIndex, dgFiltro.CurrentRowIndex - 1, _fuFiltro.pDsApoio.Filtro)
            If dgFiltro.CurrentRowIndex - 1 >= 0 Then
                dgFiltro.CurrentRowIndex = dgFiltro.CurrentRowIndex - 1
            End If
            'desce elemento
        ElseIf sender Is btSetaBaixo Then
            ' Unlike the upward move, the cursor is set to index + 1 for every row, with no check
            ' against the last one.
            MoveRowDePara(dgFiltro.CurrentRowIndex, dgFiltro.CurrentRowIndex + 1, _fuFiltro.pDsApoio.Filtro)
            dgFiltro.CurrentRowIndex = dgFiltro.CurrentRowIndex + 1
        End If
        dgFiltro.Focus()
    End Sub
#End Region

    ''' <summary>
    ''' Opens Cadastro for the first selected item, read as an IDsEntidades key. With no selection,
    ''' ID stays Nothing and that is what sAbrirForm receives.
    ''' </summary>
    Private Sub miCadastro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCadastro.Click
        Dim ID As String
        If lvLista.SelectedItems.Count > 0 Then
            ID = CType(CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEntidades).pIDEntidade
        End If
        Cadastro.sAbrirForm(ID)
    End Sub

    ''' <summary>
    ''' Opens a list related to the selected record. The clicked menu item and this window's type
    ''' choose the target window type and a filter name such as "Apólices de " followed by the
    ''' selected ID. The target Lista's Filtro table is rebuilt from that window's own Biblioteca
    ''' fields, with this record's keys written into the matching fields, and then its filter runs.
    ''' </summary>
    Private Sub miLigacoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPropostas.Click, miApolices.Click, miPremios.Click, miEstornos.Click, miSinistros.Click, miParticipacoes.Click, miContactos.Click, miCertificados.Click, miSinistrados.Click, miCobrancas.Click
        Dim stIDObjecto As Object
        Dim jtAux As JanelasTipos
        Dim stFiltro As String
        Dim dsApoioAux As dsApoio
        Dim frmAux As Lista
        Dim rwBiblioteca As dsApoio.BibliotecaRow
        Dim rwsAux As DataRow() 'linhas de quais campos que estão na grelha
        Dim rwFiltro As dsApoio.FiltroRow
        Dim dtBiblioteca As dsApoio.BibliotecaDataTable
        Dim dtFiltro As dsApoio.FiltroDataTable

        If lvLista.SelectedItems.Count = 0 Then
            MessageBox.Show("Tem de seleccionar um registo", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The key object is kept as Object and cast below according to pJanela; only the first
        ' selected item is used.
        stIDObjecto = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs


        ' In each branch, Entidades uses the entity key and any other window is read as the second
        ' type named there. For example, miPremios from any window other than Entidades casts to
        ' IDsApolices.
        If sender Is miPropostas Then
            jtAux = JanelasTipos.Propostas
            If pJanela = JanelasTipos.Entidades Then
                stFiltro = "Propostas de " & CType(stIDObjecto, ArmazemIDs.IDsEntidades).pIDEntidade

            Else
                stFiltro = "Propostas de " & CType(stIDObjecto, ArmazemIDs.IDsCredores).pIDCredor
            End If
        ElseIf sender Is miApolices Then
            jtAux = JanelasTipos.Apolices
            If pJanela = JanelasTipos.Entidades Then
                stFiltro = "Apólices de " & CType(stIDObjecto, ArmazemIDs.IDsEntidades).pIDEntidade

            Else
                stFiltro = "Apólices de " & CType(stIDObjecto, ArmazemIDs.IDsCredores).pIDCredor
            End If
        ElseIf sender Is miPremios Then
            jtAux = JanelasTipos.Premios
            If pJanela = JanelasTipos.Entidades Then
                stFiltro = "Prémios de " & CType(stIDObjecto, ArmazemIDs.IDsEntidades).pIDEntidade
            Else
                stFiltro = "Prémios de " & CType(stIDObjecto, ArmazemIDs.IDsApolices).pIDApolice
            End If
        ElseIf sender Is miEstornos Then
            jtAux = JanelasTipos.Estornos
            If pJanela = JanelasTipos.Entidades Then
                stFiltro = "Estornos de " & CType(stIDObjecto, ArmazemIDs.IDsEntidades).pIDEntidade
            Else
                stFiltro = "Estornos de " & CType(stIDObjecto, ArmazemIDs.IDsApolices).pIDApolice
            End If
        ElseIf sender Is miSinistros Then
            jtAux = JanelasTipos.Sinistros
            If pJanela = JanelasTipos.Entidades Then
                stFiltro = "Sinistros de " & CType(stIDObjecto, ArmazemIDs.IDsEntidades).pIDEntidade
            ElseIf pJanela = JanelasTipos.Apolices Then
                stFiltro = "Sinistros de " & CType(stIDObjecto, ArmazemIDs.IDsApolices).pIDApolice
            Else
                'é a janela de participações
                stFiltro = "Sinistros de " & CType(stIDObjecto, ArmazemIDs.IDsParticipacoes).pIDParticipacao
            End If
        ElseIf sender Is miParticipacoes Then
            jtAux = JanelasTipos.Participacoes
            If pJanela = JanelasTipos.Entidades Then
                stFiltro = "Participações de " & CType(stIDObjecto, ArmazemIDs.IDsEntidades).pIDEntidade
            Else
                stFiltro = "Participações de " & CType(stIDObjecto, ArmazemIDs.IDsApolices).pIDApolice
            End If
        ElseIf sender Is miContactos Then
            If pJanela = JanelasTipos.Entidades Then
                jtAux = JanelasTipos.ContactosEntidades
                stFiltro = "Contactos de " & CType(stIDObjecto, ArmazemIDs.IDsEntidades).pIDEntidade
            ElseIf pJanela = JanelasTipos.Credores Then
                jtAux = JanelasTipos.ContactosCredores
                stFiltro = "Contactos de " & CType(stIDObjecto, ArmazemIDs.IDsCredores).pIDCredor
            ElseIf pJanela = JanelasTipos.Sinistrados Then
                jtAux = JanelasTipos.ContactosSinistrados
                stFiltro = "Contactos de " & CType(stIDObjecto, ArmazemIDs.IDsSinistrados).pIDSinistrado
            End If
        ElseIf sender Is miCertificados Then
            If pJanela = JanelasTipos.Propostas Then
                jtAux = JanelasTipos.CertificadosPropostas
                stFiltro = "Certificados de " & CType(stIDObjecto, ArmazemIDs.IDsPropostas).pIDProposta
            ElseIf pJanela = JanelasTipos.Apolices Then
                jtAux = JanelasTipos.CertificadosApolices
                stFiltro = "Certificados de " & CType(stIDObjecto, ArmazemIDs.IDsApolices).pIDApolice
            End If
        ElseIf sender Is miSinistrados Then
            jtAux = JanelasTipos.SinistradosParticipacoes
            stFiltro = "Contactos de " & CType(stIDObjecto, ArmazemIDs.IDsParticipacoes).pIDParticipacao
        ElseIf sender Is miCobrancas Then
            If pJanela = JanelasTipos.Premios Then
                jtAux = JanelasTipos.CobrancaPremios
                stFiltro = "Cobranças de " & CType(stIDObjecto, ArmazemIDs.IDsPremios).pIDPremio
            ElseIf pJanela = JanelasTipos.Estornos Then
                jtAux = JanelasTipos.CobrancaEstornos
                stFiltro = "Cobranças de " & CType(stIDObjecto, ArmazemIDs.IDsEstornos).pIDEstorno
            ElseIf pJanela = JanelasTipos.Sinistros Then
                jtAux = JanelasTipos.CobrancaSinistros
                stFiltro = "Cobranças de " & CType(stIDObjecto, ArmazemIDs.IDsSinistros).pIDSinistro
            End If
        Else
            'botão não implementado
            Exit Sub
        End If
        ' The window returned is treated as a Lista so that its pFiltro and txNomeFiltro can be
        ' reached; only jtAux and _fmPrincipal vary in the call.
        frmAux = Janelas.procuraCriaJanela(jtAux, False, 0, _fmPrincipal, True)

        'descobrir que campos é que estão na grelha do outro lado
        dsApoioAux = frmAux.pFiltro.pDsApoio
        dtFiltro = frmAux.pFiltro.pDsApoio.Filtro
        dtBiblioteca = frmAux.pFiltro.pDsApoio.Biblioteca

        'procura pelo indice do tipo
        rwsAux = dtBiblioteca.Select("(obrigatorio=True or inicio=True) AND grelha=True")

        'testa se não há campos escolhidos e sai se não os houver
        If rwsAux.Length = 0 Then
            ' When the target has no field that is in the grid and either mandatory or initial,
            ' the method returns here. The target window is already open, and its filter is left
            ' as it was because the Clear below has not run.
            Exit Sub
        End If

        ' The target's existing filter rows are discarded, and one row is added for each selected
        ' Biblioteca field, in the order Select returned them.
        dtFiltro.Clear()
        For Each rwBiblioteca In rwsAux
            rwFiltro = dtFiltro.NewFiltroRow
            ' Every field gets a row. Only fields whose campoSQL matches a key of the source
            ' record get IDOperador 1 and a texto value; the others carry just IDCampo.
            rwFiltro.IDCampo = rwBiblioteca.IDCampo
            'define o operador e expessao para cada campo

            If pJanela = JanelasTipos.Entidades And rwBiblioteca.campoSQL = "IDEntidade" Then
                rwFiltro.IDOperador = 1
                rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsEntidades).pIDEntidade
            ElseIf pJanela = JanelasTipos.Credores And rwBiblioteca.campoSQL = "IDCredor" Then
                rwFiltro.IDOperador = 1
                rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsCredores).pIDCredor
            ElseIf pJanela = JanelasTipos.Sinistrados And rwBiblioteca.campoSQL = "IDSinistrado" Then
                rwFiltro.IDOperador = 1
                rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsSinistrados).pIDSinistrado
            ElseIf pJanela = JanelasTipos.Apolices Then
                If rwBiblioteca.campoSQL = "IDCompanhia" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsApolices).pIDCompanhia
                End If
                If rwBiblioteca.campoSQL = "IDRamo" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsApolices).pIDRamo
                End If
                If rwBiblioteca.campoSQL = "IDApolice" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsApolices).pIDApolice
                End If
            ElseIf pJanela = JanelasTipos.Propostas Then
                If rwBiblioteca.campoSQL = "IDCompanhia" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsPropostas).pIDCompanhia
                End If
                If rwBiblioteca.campoSQL = "IDRamo" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsPropostas).pIDRamo
                End If
                If rwBiblioteca.campoSQL = "IDProposta" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsPropostas).pIDProposta
                End If
            ElseIf pJanela = JanelasTipos.Participacoes Then
                If rwBiblioteca.campoSQL = "IDCompanhia" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsParticipacoes).pIDCompanhia
                End If
                If rwBiblioteca.campoSQL = "IDRamo" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsParticipacoes).pIDRamo
                End If
                If rwBiblioteca.campoSQL = "IDApolice" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsParticipacoes).pIDApolice
                End If
                If rwBiblioteca.campoSQL = "IDParticipacao" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsParticipacoes).pIDParticipacao
                End If
            ElseIf pJanela = JanelasTipos.Premios Then
                If rwBiblioteca.campoSQL = "IDCompanhia" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsPremios).pIDCompanhia
                End If
                If rwBiblioteca.campoSQL = "IDRamo" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsPremios).pIDRamo
                End If
                If rwBiblioteca.campoSQL = "IDApolice" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsPremios).pIDApolice
                End If
                ' The IDRecibo field is paired with pIDPremio, the same pairing miPrestacao_Click
                ' uses for the recibos table.
                If rwBiblioteca.campoSQL = "IDRecibo" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsPremios).pIDPremio
                End If
            ElseIf pJanela = JanelasTipos.Estornos Then
                If rwBiblioteca.campoSQL = "IDCompanhia" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsEstornos).pIDCompanhia
                End If
                If rwBiblioteca.campoSQL = "IDRamo" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsEstornos).pIDRamo
                End If
                If rwBiblioteca.campoSQL = "IDApolice" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsEstornos).pIDApolice
                End If
                If rwBiblioteca.campoSQL = "IDEstorno" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsEstornos).pIDEstorno
                End If
            ElseIf pJanela = JanelasTipos.Sinistros Then
                If rwBiblioteca.campoSQL = "IDCompanhia" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsSinistros).pIDCompanhia
                End If
                If rwBiblioteca.campoSQL = "IDRamo" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsSinistros).pIDRamo
                End If
                If rwBiblioteca.campoSQL = "IDApolice" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsSinistros).pIDApolice
                End If
                If rwBiblioteca.campoSQL = "IDSinistro" Then
                    rwFiltro.IDOperador = 1
                    rwFiltro.texto = CType(stIDObjecto, ArmazemIDs.IDsSinistros).pIDSinistro
                End If
            End If

            dtFiltro.Rows.Add(rwFiltro)
        Next


        ' The filter name is set before the filter runs, and the run uses the same
        ' mExecutarFiltro(True) call as btFiltrar_Click.
        frmAux.txNomeFiltro.Text = stFiltro

        frmAux.pFiltro.mExecutarFiltro(True)

    End Sub
End Class
