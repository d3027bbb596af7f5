' Event handlers for a form that loads one entity through the "cadastro" stored procedure and then
' shows its related records section by section. Picking a node in tvSeccoes stores the node's tag
' in _jtJanelaNo, and the rest of the form branches on that value: listing, opening detail
' windows, deleting and enabling buttons. mChamarCadastro must succeed before any list can load,
' because it is the only place that sets _stIDEntidade, and lista refuses to run while that is
' Nothing. lista rebuilds _dsApoio.Biblioteca, and that table then supplies the list columns, the
' search-field choices and the data for the mail merge dialog.
Imports System.Windows.Forms
Imports System.Data.SqlClient

Partial Public Class Cadastro
    Inherits Quaritix.QuaritixForm


#Region " Escrever informação"
    '              ----------------------------------------------------------
    '               INICIO
    '				Usar este espaço para escrever as funções dos botoes e fos itens dos menus.
    '				Este bloco e escrito pelos programadores


    Private Sub fichaEntidade(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        ' In the grid-based ficha methods below, the IDs variable is filled from the first
        ' selected row only when a row is selected and no new record is wanted. Otherwise it keeps
        ' its default value, and that default is what the shared mFicha receives for a new record.
        Dim idEntidade As ArmazemIDs.IDsEntidades

        ' Unlike the other ficha methods, this one reads no list selection. It always opens the
        ' entity already loaded in the form, even while the Contactos section is showing.
        If Not (_stIDEntidade Is Nothing) And Not blNovoAux Then
            idEntidade = New ArmazemIDs.IDsEntidades(_stIDAgente, _stIDEntidade)
        End If

        ' blForcarJanelaAux is True only for miPropriedadesNova, as set in botoesFicha_Click.
        ArmazemIDs.IDsEntidades.mFicha(idEntidade, _fmPrincipal, blForcarJanelaAux)

    End Sub


    Private Sub fichaProposta(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim idProposta As ArmazemIDs.IDsPropostas

        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            ' Only the first selected row is opened. Its pIDs object was attached by
            ' lvLista.mPreencherLista for the current section, so the cast holds only while the
            ' list shows that section.
            idProposta = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If

        ' With no selection and blNovoAux False, mFicha still runs, and it gets the default value
        ' just as it would for a new record.
        ArmazemIDs.IDsPropostas.mFicha(idProposta, _fmPrincipal, blForcarJanelaAux)

    End Sub


    Private Sub fichaApolice(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim idApolice As ArmazemIDs.IDsApolices

        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            ' Same pattern as fichaProposta, applied to the apólices section.
            idApolice = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If

        ArmazemIDs.IDsApolices.mFicha(idApolice, _fmPrincipal, blForcarJanelaAux)

    End Sub

    Private Sub fichaPremio(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim idpremio As ArmazemIDs.IDsPremios

        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            ' The same method serves the Prémios section; botoesFicha_Click sends Estornos and
            ' Sinistros to their own methods.
            idpremio = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If

        ArmazemIDs.IDsPremios.mFicha(idpremio, _fmPrincipal, blForcarJanelaAux)

    End Sub


    Private Sub fichaEstorno(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim idEstorno As ArmazemIDs.IDsEstornos

        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            ' Reached only when _jtJanelaNo is Estornos.
            idEstorno = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If

        ArmazemIDs.IDsEstornos.mFicha(idEstorno, _fmPrincipal, blForcarJanelaAux)

    End Sub

    Private Sub fichaSinistro(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim idsinistro As ArmazemIDs.IDsSinistros

        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            ' Reached only when _jtJanelaNo is Sinistros.
            idsinistro = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If


        ArmazemIDs.IDsSinistros.mFicha(idsinistro, _fmPrincipal, blForcarJanelaAux)

    End Sub

    Private Sub fichaParticipacoes(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim idParticipacao As ArmazemIDs.IDsParticipacoes

        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            ' Reached only when _jtJanelaNo is Participacoes.
            idParticipacao = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If

        ArmazemIDs.IDsParticipacoes.mFicha(idParticipacao, _fmPrincipal, blForcarJanelaAux)

    End Sub


    Private Sub fichaCobranca(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim idsCobranca As ArmazemIDs.IDsCobrancasRecibos

        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then
            ' One IDs type covers the three cobrança sections: prémios, estornos and sinistros.
            idsCobranca = CType(lvLista.SelectedItems(0), Quaritix.ListViewElemento).pIDs
        End If

        ' _jtJanelaNo is passed so the detail window knows which of the three cobrança kinds the
        ' row belongs to.
        ArmazemIDs.IDsCobrancasRecibos.mFicha(idsCobranca, _fmPrincipal, _jtJanelaNo, blForcarJanelaAux, "", "")

    End Sub

    ''' <summary>
    ''' Loads the entity chosen in cbTomador and returns True when no errors occurred. With nothing
    ''' chosen it returns True and only shows the Conta section, without touching the database.
    ''' </summary>
    Public Function mChamarCadastro() As Boolean
        'Por causa do cadastro lista

        Dim cmdLer As SqlClient.SqlCommand
        ' The reader is filled by executarReader and consumed by preencherInformacao before the
        ' connection is closed.
        Dim drLer As SqlClient.SqlDataReader
        Dim blSemErros As Boolean
        Dim objConsultar As BD.Consultar

        ' A missing selection is not treated as an error, so the callers that store the result in
        ' pSemErros keep the form open.
        If IsNothing(cbTomador.mValor1Seleccionado) Then
            mostraSeccoes(seccao.Conta)
            Return True
        End If

        ' The stored procedure takes the agent and the chosen entity, and the same two parameter
        ' names are reused by every list query in lista.
        cmdLer = New SqlCommand("cadastro", pLigacao.conexao)
        cmdLer.CommandType = CommandType.StoredProcedure

        With cmdLer.Parameters
            .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
            .Add(criarParametro("PIDEntidade", SqlDbType.NVarChar, cbTomador.mValor1SeleccionadoStr(True)))
        End With

        ' If the connection cannot be opened, the method returns False before the stored procedure
        ' runs, and _stIDEntidade keeps its earlier value.
        If Not pLigacao.abrir() Then
            Return False
        End If

        objConsultar = New BD.Consultar
        blSemErros = objConsultar.executarReader(drLer, cmdLer)

        If blSemErros Then
            ' _stIDEntidade is set only here, after a successful read, and lista and
            ' btImprimir_Click both depend on it.
            _stIDEntidade = cbTomador.mValor1SeleccionadoStr(True)
            preencherInformacao(drLer)
        Else
            ' On failure, the id and name are cleared and the information panel is emptied, so no
            ' list can load for the entity shown before.
            _stIDEntidade = Nothing
            _stEntidadeNome = Nothing
            preencherInformacao(Nothing)
        End If

        ' The connection is closed only after preencherInformacao has read drLer, because a data
        ' reader needs its connection to stay open.
        pLigacao.fechar()
        objConsultar.mostraErro(True)
        ' The section tree is locked whenever the load fails, so the user cannot move into lists
        ' for an entity that failed to load.
        tvSeccoes.Enabled = blSemErros

        Return (blSemErros)

    End Function


    ''' <summary>
    ''' Fills lvLista for the section in _jtJanelaNo and returns False for an unloaded entity, an
    ''' unknown section or a query failure. The tree handler then falls back to the information
    ''' view.
    ''' </summary>
    Private Function lista() As Boolean

        Dim objLer As BD.Consultar
        Dim fill As SqlClient.SqlDataAdapter
        Dim dsLer As New DataSet
        Dim drbLinha As dsApoio.BibliotecaRow
        Dim cmdLer As SqlClient.SqlCommand
        Dim stSQL As String

        'Proteccoes
        If _stIDEntidade Is Nothing Then Return False

        'Inicio
        _dsApoio.Biblioteca.Clear()

        ' All relation menu items are made visible first, and each branch below then hides what
        ' does not apply. Without this reset, items hidden for one section would stay hidden in
        ' the next.
        miPremios.Visible = True
        miEstornos.Visible = True
        miSinistros.Visible = True
        miRelSeparador1.Visible = True
        miParticipacoes.Visible = True
        miRelSeparador2.Visible = True
        miCertificados.Visible = True
        miCobrancas.Visible = True
        miSinistrados.Visible = True
        miSeparador.Visible = True
        miRelacoes.Visible = True

        ' Prémios, Estornos and Sinistros share this first round of hiding, before their own
        ' branches run.
        If _jtJanelaNo = JanelasTipos.Premios Or _jtJanelaNo = JanelasTipos.Estornos Or _jtJanelaNo = JanelasTipos.Sinistros Then
            miPremios.Visible = False
            miEstornos.Visible = False
            miSinistros.Visible = False
            miParticipacoes.Visible = False
            miRelSeparador1.Visible = False
            miRelSeparador2.Visible = False
            miCertificados.Visible = False
            miSinistrados.Visible = False
        End If

        If _jtJanelaNo = JanelasTipos.Premios Then

            ' Each CriarBiblio call refills _dsApoio.Biblioteca, and the columns built after the
            ' query come from those rows.
            CriarBiblioPremios(JanelasTipos.Premios)
            stSQL = _stPremios
            lbTitulo.Text = "Prémios"
            miRelacoes.Text = "&Deste prémio quero ver"

        ElseIf _jtJanelaNo = JanelasTipos.Estornos Then

            CriarBiblioPremios(JanelasTipos.Estornos)
            stSQL = _stEstornos
            lbTitulo.Text = "Estornos"
            miRelacoes.Text = "&Deste estorno quero ver"

        ElseIf _jtJanelaNo = JanelasTipos.Sinistros Then

            CriarBiblioPremios(JanelasTipos.Sinistros)
            stSQL = _stSinistros
            lbTitulo.Text = "Sinistros"
            miRelacoes.Text = "&Deste sinistro quero ver"

        ElseIf _jtJanelaNo = JanelasTipos.Propostas Then

            ' Propostas hides more relation items than the other sections, keeping only
            ' Apólices-type relations and Certificados visible.
            CriarBiblioPropostas()
            stSQL = _stPropostas
            lbTitulo.Text = "Propostas"
            miRelacoes.Text = "&Desta proposta quero ver"
            miPremios.Visible = False
            miEstornos.Visible = False
            miSinistros.Visible = False
            miParticipacoes.Visible = False
            miRelSeparador1.Visible = False
            miRelSeparador2.Visible = False
            miSinistrados.Visible = False
            miCobrancas.Visible = False

        ElseIf _jtJanelaNo = JanelasTipos.Apolices Then

            ' Apólices hides only Sinistrados and Cobranças.
            CriarBiblioApolices()
            stSQL = _stApolices
            lbTitulo.Text = "Apólices"
            miRelacoes.Text = "&Desta apólice quero ver"
            miSinistrados.Visible = False
            miCobrancas.Visible = False

        ElseIf _jtJanelaNo = JanelasTipos.Participacoes Then

            ' Participações keeps Sinistros and Sinistrados visible but hides Prémios, Estornos,
            ' Participações, Certificados and Cobranças.
            CriarBiblioParticipacoes()
            stSQL = _stParticipacoes
            lbTitulo.Text = "Participações"
            miRelacoes.Text = "&Desta participação quero ver"
            miPremios.Visible = False
            miEstornos.Visible = False
            miParticipacoes.Visible = False
            miRelSeparador2.Visible = False
            miCertificados.Visible = False
            miCobrancas.Visible = False

        ElseIf _jtJanelaNo = JanelasTipos.ContactosEntidades Then

            ' Contactos, and each cobrança section below, hide the whole relations menu together
            ' with its separator.
            CriarBiblioContactos()
            stSQL = _stContactos
            lbTitulo.Text = "Contactos"
            miSeparador.Visible = False
            miRelacoes.Visible = False

        ElseIf _jtJanelaNo = JanelasTipos.CobrancaPremios Then

            CriarBiblioCobrancas(JanelasTipos.CobrancaPremios)
            stSQL = _stCobrancasPremios
            lbTitulo.Text = "Cobranças de prémios"
            miSeparador.Visible = False
            miRelacoes.Visible = False

        ElseIf _jtJanelaNo = JanelasTipos.CobrancaEstornos Then

            CriarBiblioCobrancas(JanelasTipos.CobrancaEstornos)
            stSQL = _stCobrancasEstornos
            lbTitulo.Text = "Cobranças de estornos"
            miSeparador.Visible = False
            miRelacoes.Visible = False

        ElseIf _jtJanelaNo = JanelasTipos.CobrancaSinistros Then

            CriarBiblioCobrancas(JanelasTipos.CobrancaSinistros)
            stSQL = _stCobrancasSinistros
            lbTitulo.Text = "Cobranças de sinistros"
            miSeparador.Visible = False
            miRelacoes.Visible = False

        Else
            ' An unknown section returns before any query runs. The list and the column
            ' definitions then stay as left by the Clear above.
            Return False

        End If

        ' The command text is the section's stored SQL, run with the default text command type,
        ' and it receives the same two parameters as the cadastro procedure.
        cmdLer = New SqlClient.SqlCommand(stSQL, pLigacao.conexao)

        With cmdLer.Parameters

            .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
            .Add(criarParametro("PIDEntidade", SqlDbType.NVarChar, _stIDEntidade))

        End With

        ' The adapter opens no connection of its own here, because pLigacao.abrir is called just
        ' before the fill.
        fill = New SqlClient.SqlDataAdapter(cmdLer)

        If Not pLigacao.abrir() Then
            Return False
        End If

        objLer = New BD.Consultar
        ' On a failed fill, the connection is closed before the error is shown, and the list keeps
        ' its previous contents.
        If Not objLer.fillDA(fill, dsLer, Nothing, False) Then
            pLigacao.fechar()
            objLer.mostraErro(True)
            Return False
        End If

        pLigacao.fechar()

        ' The record count is appended to the title set above. For example, 12 rows give "Prémios
        ' 12 registo(s)".
        lbTitulo.Text += "   " & dsLer.Tables(0).Rows.Count & " registo(s)"

        'Titulos das colunas
        lvLista.Clear()
        cbCampoProcura.Items.Clear()
        cbCampoProcura.Items.Add("<Todos>")

        ' The Biblioteca rows set both the list columns and the search choices, in the same order,
        ' and that keeps the two indexes in step.
        For Each drbLinha In _dsApoio.Biblioteca.Rows
            lvLista.Columns.Add(New Quaritix.ColunaListView(drbLinha))
            cbCampoProcura.Items.Add(drbLinha.nome)
        Next

        cbCampoProcura.SelectedIndex = 0

        'Preencher a lista
        lvLista.mPreencherLista(_jtJanelaNo, dsLer.Tables(0))

        ' Deletion is never enabled for Contactos, whatever the permissions say. The edit and
        ' properties actions follow the create/edit permission of the section.
        btApagar.Enabled = _pmPermissoes.mPodeApagar(_jtJanelaNo) And Not (_jtJanelaNo = JanelasTipos.ContactosEntidades)
        btNovo.Enabled = _pmPermissoes.mPodeCriarEditar(_jtJanelaNo)
        btPropriedades.Enabled = btNovo.Enabled
        miApagar.Enabled = btApagar.Enabled
        miNovo.Enabled = btNovo.Enabled
        miPropriedades.Enabled = btNovo.Enabled
        miPropriedadesNova.Enabled = btNovo.Enabled

        Return True

    End Function

    '				FIM
    '              ----------------------------------------------------------

#End Region

#Region " Alteracao de Seccao"
    '              ----------------------------------------------------------
    '               INICIO
    '				Alteracao de Seccao
    '				Este bloco e gerado automaticamente

    Private Sub tvSeccoes_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvSeccoes.AfterSelect
        ' Nodes without a tag are ignored, so _jtJanelaNo keeps the last section.
        If e.Node.Tag Is Nothing Then Exit Sub

        ' The tag holds a JanelasTipos value, and from here on every handler branches on it.
        _jtJanelaNo = e.Node.Tag

        ' The Nenhuma section reloads the entity itself, and pSemErros records the outcome for
        ' sAbrirForm.
        If _jtJanelaNo = JanelasTipos.Nenhuma Then

            pSemErros = mChamarCadastro()
            If Not pSemErros Then mostraSeccoes(seccao.Conta)

        ElseIf _jtJanelaNo = JanelasTipos.Entidades Then

            ' The Entidades section shows information already loaded by mChamarCadastro, without
            ' any query.
            mostraSeccoes(seccao.Informacao)

        ElseIf lista() Then

            ' This branch runs only when lista returned True, meaning the list and its columns
            ' were rebuilt.
            mostraSeccoes(seccao.Lista)

        Else
            'Se clicou em participacoes
            tvSeccoes.SelectedNode = tvSeccoes.Nodes(1)
            ' Setting SelectedNode raises AfterSelect again for the second node before this line
            ' shows the information section.
            mostraSeccoes(seccao.Informacao)

        End If

    End Sub

    '				FIM
    '              ----------------------------------------------------------
#End Region

#Region " Botoes Ficha"
    '              ----------------------------------------------------------
    '				INICIO (Gerado automaticamente, excepto conteudo)
    '				Este bloco e gerado automaticamente com as alteraoes do utilizador.

    Private Sub botoesFicha_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        btPropriedades.Click, llPropriedades.Click, btNovo.Click, miPropriedades.Click, miNovo.Click, lvLista.DoubleClick, _
        miPropriedadesNova.Click

        ' The handler is shared by buttons, menu items, a link label and a double-click on the
        ' list. The sender alone decides whether a new record is created.
        Dim blForcarJanela As Boolean
        Dim blNovo As Boolean

        'Proteccoes


        If WindowState = FormWindowState.Minimized Then WindowState = FormWindowState.Normal

        'Inicio (conteudo)
        blNovo = (sender Is btNovo) Or (sender Is miNovo)
        ' From lvLista_KeyUp, sender is Nothing, so both flags are False and the selected record
        ' opens.
        blForcarJanela = (sender Is miPropriedadesNova)

        ' Entidades, Nenhuma and Contactos all open the loaded entity instead of a list row.
        If _jtJanelaNo = JanelasTipos.Entidades Or _jtJanelaNo = JanelasTipos.Nenhuma Or _jtJanelaNo = JanelasTipos.ContactosEntidades Then

            fichaEntidade(blNovo, blForcarJanela)

        ElseIf _jtJanelaNo = JanelasTipos.Premios Then

            fichaPremio(blNovo, blForcarJanela)

        ElseIf _jtJanelaNo = JanelasTipos.Estornos Then

            fichaEstorno(blNovo, blForcarJanela)

        ElseIf _jtJanelaNo = JanelasTipos.Sinistros Then

            fichaSinistro(blNovo, blForcarJanela)

        ElseIf _jtJanelaNo = JanelasTipos.Propostas Then

            fichaProposta(blNovo, blForcarJanela)

        ElseIf _jtJanelaNo = JanelasTipos.Apolices Then

            fichaApolice(blNovo, blForcarJanela)

        ElseIf _jtJanelaNo = JanelasTipos.Participacoes Then

            fichaParticipacoes(blNovo, blForcarJanela)

        ElseIf _jtJanelaNo = JanelasTipos.CobrancaPremios Or _jtJanelaNo = JanelasTipos.CobrancaEstornos Or _jtJanelaNo = JanelasTipos.CobrancaSinistros Then

            ' The three cobrança sections share one ficha. A section not listed here, such as
            ' Sinistrados, does nothing.
            fichaCobranca(blNovo, blForcarJanela)

        End If

    End Sub

    '				FIM
    '              ----------------------------------------------------------
#End Region

#Region " Botoes cadastro"
    '              ----------------------------------------------------------
    '				INICIO (Gerado automaticamente, excepto conteudo)
    '				Este bloco e gerado automaticamente com as alteraoes do utilizador.

    Private Sub btCadastro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCadastro.Click, _
       miActualizar.Click, btActualizar.Click

        'Proteccoes


        'Inicio (conteudo)
        If _jtJanelaNo <> JanelasTipos.Nenhuma Then
            ' Selecting the first node raises AfterSelect, and the reload happens through that
            ' node's tag.
            tvSeccoes.SelectedNode = tvSeccoes.Nodes(0)
        Else
            ' When the form is already on the Nenhuma section, the reload is called directly.
            mChamarCadastro()
        End If

    End Sub

    '				FIM
    '              ----------------------------------------------------------
#End Region

#Region " Botoes Carta"
    '              ----------------------------------------------------------
    '				INICIO (Gerado automaticamente, excepto conteudo)
    '				Este bloco e gerado automaticamente com as alteraoes do utilizador.

    Private Sub btCarta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miCarta.Click, btCarta.Click

        'Proteccoes
        If Not lvLista.Visible Then
            ' An invisible list means no list section is active, so there is nothing to merge.
            MessageBox.Show("Seleccione outra das secções, por exemplo: Prémios", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' An empty list returns without a message.
        If lvLista.Items.Count = 0 Then Exit Sub

        'Inicio (conteudo)
        Dim mailMergeCadastro As Apoio.mailMerge
        ' The mail merge gets the same column definitions that built the list, along with the list
        ' itself.
        mailMergeCadastro = New Apoio.mailMerge(_dsApoio.Biblioteca, lvLista)

        mailMergeCadastro.ShowDialog()

    End Sub

    '				FIM
    '              ----------------------------------------------------------
#End Region

#Region " Botoes apagar"
    '              ----------------------------------------------------------
    '				INICIO
    '				Este bloco e escerito pelos programadores

    Private Sub btApagar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btApagar.Click, _
       miApagar.Click

        ' Deletes the selected rows one by one, with a cancellable progress window, and then
        ' reloads the entity.
        Dim stResposta As String
        Dim blContinua As Boolean
        Dim objConsultar As BD.Consultar
        Dim apoioEstado As Apoio.Estado
        Dim i As Integer
        Dim iErrosApagarCabs As Integer
        Dim lviLinha As Windows.Forms.ListViewItem
        Dim cmd As SqlClient.SqlCommand
        Dim stID As String

        'Proteccoes
        If Not _jtJanelaNo = JanelasTipos.Premios And Not _jtJanelaNo = JanelasTipos.Estornos And Not _jtJanelaNo = JanelasTipos.Sinistros _
        And Not _jtJanelaNo = JanelasTipos.CobrancaPremios And Not _jtJanelaNo = JanelasTipos.CobrancaEstornos And Not _jtJanelaNo = JanelasTipos.CobrancaSinistros _
        And Not _jtJanelaNo = JanelasTipos.Propostas And Not _jtJanelaNo = JanelasTipos.Apolices Then

            ' Only the sections named in the test above can delete. Contactos and Participações
            ' get this message.
            MessageBox.Show("Seleccione outra das secções, por exemplo: Prémios", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' This check ensures that the Do loop below, which always runs once, has at least one row
        ' to read.
        If lvLista.SelectedItems.Count = 0 Then Exit Sub

        'Inicio (conteudo)
        stResposta = "Quer mesmo apagar " & lvLista.SelectedItems.Count & " registos?"

        ' The count shown is the number of selected rows, so a 3-row selection asks "Quer mesmo
        ' apagar 3 registos?".
        If MessageBox.Show(stResposta, AssemblyInfo.Title, MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
            Exit Sub
        End If

        blContinua = True
        i = 0
        iErrosApagarCabs = 0

        ' One command object is reused for every row, and each mConfigurarApagar call sets its
        ' text and parameters for that row.
        cmd = New SqlClient.SqlCommand("", pLigacao.conexao)

        ' If the connection fails, the method returns before the progress window appears.
        If Not pLigacao.abrir() Then Exit Sub
        objConsultar = New BD.Consultar
        apoioEstado = New Apoio.Estado
        With apoioEstado
            .btCancelar.Visible = True
            With .pbProgresso
                .Visible = True
                ' The bar runs from 1 up to the selected count, and it moves one step per row
                ' processed.
                .Maximum = lvLista.SelectedItems.Count
                .Step = 1
                .Value = IIf(lvLista.SelectedItems.Count > 0, 1, 0)
            End With
            .Show("A apagar registos", False)
        End With

        Do
            ' Rows are read by index from SelectedItems, and the loop condition checks the count
            ' again on each pass.
            lviLinha = lvLista.SelectedItems(i)
            ' Rows without pIDs are skipped, but they still advance the counter and the progress
            ' bar.
            If Not CType(lviLinha, Quaritix.ListViewElemento).pIDs Is Nothing Then

                'Preenche o comando cmd com os parametros 
                Select Case _jtJanelaNo
                    Case JanelasTipos.Premios
                        ' Each case casts pIDs to the IDs type of the current section, and the
                        ' same object supplies the id passed to registarAccoes.
                        CType(CType(lviLinha, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).mConfigurarApagar(cmd)
                        stID = CType(CType(lviLinha, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPremios).pIDs
                    Case JanelasTipos.Estornos
                        CType(CType(lviLinha, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).mConfigurarApagar(cmd)
                        stID = CType(CType(lviLinha, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsEstornos).pIDs
                    Case JanelasTipos.Sinistros
                        CType(CType(lviLinha, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).mConfigurarApagar(cmd)
                        stID = CType(CType(lviLinha, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsSinistros).pIDs
                    Case JanelasTipos.Participacoes
                        CType(CType(lviLinha, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsParticipacoes).mConfigurarApagar(cmd)
                        stID = CType(CType(lviLinha, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsParticipacoes).pIDs
                    Case JanelasTipos.Apolices
                        CType(CType(lviLinha, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsApolices).mConfigurarApagar(cmd)
                        stID = CType(CType(lviLinha, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsApolices).pIDs
                    Case JanelasTipos.Propostas
                        CType(CType(lviLinha, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPropostas).mConfigurarApagar(cmd)
                        stID = CType(CType(lviLinha, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsPropostas).pIDs
                    Case JanelasTipos.CobrancaPremios, JanelasTipos.CobrancaEstornos, JanelasTipos.CobrancaSinistros
                        ' Cobrança deletes also receive the section, because one IDs type covers
                        ' three kinds of records.
                        CType(CType(lviLinha, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCobrancasRecibos).mConfigurarApagar(cmd, _jtJanelaNo)
                        stID = CType(CType(lviLinha, Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCobrancasRecibos).pIDs
                    Case JanelasTipos.Sinistrados
                        ' Both exits leave at once, without closing the connection or the progress
                        ' window.
                        Exit Sub
                    Case Else
                        Exit Sub
                End Select

                'Apagar o registo
                blContinua = objConsultar.executarReader(cmd)
                ' The delete action is logged for each row, whether or not the row was actually
                ' removed.
                registarAccoes(pLigacao, Accoes.Apagar, _jtJanelaNo, stID)
                ' Zero rows affected counts as a miss. For example, 5 selected rows with 2 misses
                ' end with the warning "2 registos não foram apagados".
                If objConsultar.pRegistosAfectos = 0 Then iErrosApagarCabs += 1

            End If

            i += 1
            ' DoEvents lets the progress window repaint and its cancel button take clicks between
            ' deletes.
            Application.DoEvents()
            With apoioEstado
                .pbProgresso.PerformStep()
                .BringToFront()
                ' Cancelling stops the loop after the current row, and rows already deleted stay
                ' deleted.
                If .pCancelou Then blContinua = False
            End With

        Loop While i <= lvLista.SelectedItems.Count - 1 And blContinua

        ' The connection and the progress window are closed only after the last row.
        pLigacao.fechar()
        apoioEstado.Close()

        ' The miss warning is shown only when no database error occurred. Any errors are reported
        ' by mostraErro on the next line.
        If iErrosApagarCabs > 0 And objConsultar.pSemErros Then Apoio.Erro.mMostrar("Atenção", iErrosApagarCabs & " registos não foram apagados", "Podem não existirem", Apoio.Erro.IconCaixa.Aviso)
        objConsultar.mostraErro(True)

        'Se foi possivel apagar um registo mesmo que seja só um
        btCadastro_Click(sender, e)

    End Sub

    '				FIM
    '              ----------------------------------------------------------
#End Region

#Region " lista key up"
    '              ----------------------------------------------------------
    '              INICIO
    '				Este bloco e escerito pelos programadores

    Private Sub lvLista_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvLista.KeyUp

        'Proteccoes

        'Inicio
        'ENTER
        If e.KeyCode = 13 Then botoesFicha_Click(Nothing, Nothing)

    End Sub

    '				FIM
    '              ----------------------------------------------------------

#End Region

#Region " Botoes Procura"
    '              ----------------------------------------------------------
    '				INICIO (Gerado automaticamente, excepto conteudo)
    '				Este bloco e gerado automaticamente com as alteraoes do utilizador.

    Private Sub btProcurar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btProcurar.Click

        'Proteccoes

        'Inicio (conteudo)
        lvLista.mProcurarTexto(cbCampoProcura.SelectedIndex - 1, txTextoProcura.Text)
    End Sub

    '				FIM
    '              ----------------------------------------------------------
#End Region

#Region " Enter pesquisa"
    '              ----------------------------------------------------------
    '				INICIO (Gerado automaticamente, excepto conteudo)
    '				Este bloco e gerado automaticamente com as alteraoes do utilizador.

    Private Sub txTextoProcura_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txTextoProcura.Enter

        'Proteccoes

        'Inicio (conteudo)
        Apoio.Dicas.mTexto("Digite o texto a procurar na lista de registos." & vbCrLf & _
        "Nota: A aplicação utiliza o critério de ""contém""" & vbCrLf & _
        "Assim, se digitar um texto no meio de um nome, este será encontrado")

    End Sub

    ''' <summary>
    ''' Shows the search-column hint whenever the combo receives focus.
    ''' </summary>
    Private Sub cbCampoProcura_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCampoProcura.Enter
        'Inicio (conteudo)
        Apoio.Dicas.mTexto("Escolha a coluna onde quer procurar texto na lista." & vbCrLf & _
        "<Todos> procura em todas as colunas.")

    End Sub

    '				FIM
    '              ----------------------------------------------------------
#End Region

#Region " Exportar txt"
    '              ----------------------------------------------------------
    '				INICIO (Gerado automaticamente, excepto conteudo)
    '				Este bloco e gerado automaticamente com as alteraoes do utilizador.

    Private Sub miExportarTexto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miExportarTexto.Click

        'Proteccoes

        'Inicio (conteudo)
        Apoio.Dicas.mTexto("Ao exportar para formato de texto, as colunas serão separadas com o caracter ""separador de listas"" definido nas definições regionais do sistema operativo.")
        ' The hint above is shown before the dialog opens, so the user sees it while choosing a
        ' file.
        Dim fsdTexto As SaveFileDialog = New SaveFileDialog
        With fsdTexto
            .Title = "Exportar"
            .Filter = "Documentos de text (*.txt)|*.txt|Todos os ficheiros|*.*"
            ' RestoreDirectory puts the process's current directory back after the dialog closes.
            .RestoreDirectory = True
        End With

        ' Cancelling the dialog exits without writing anything.
        If fsdTexto.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        lvLista.mExportarTxt(fsdTexto.FileName)

    End Sub

    '				FIM
    '              ----------------------------------------------------------
#End Region

#Region " Tomador Enter"
    '              ----------------------------------------------------------
    '              INICIO
    '				Este bloco e escerito pelos programadores

    Private Sub cbTomadores_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbTomador.KeyUp

        'Proteccoes


        'Inicio
        'ENTER
        If e.KeyCode = 13 Then
            'Chamar o cadastro
            btCadastro.Focus()
            ' Focus moves to btCadastro first, so the combo loses focus before the reload. Nothing
            ' is passed as sender because btCadastro_Click does not read it.
            btCadastro_Click(Nothing, Nothing)
        End If

    End Sub

    '				FIM
    '              ----------------------------------------------------------

#End Region

#Region " Texto pesquisa Enter"
    '              ----------------------------------------------------------
    '              INICIO
    '				Este bloco e escerito pelos programadores
    Private Sub txTextoProcura_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txTextoProcura.KeyUp

        'Proteccoes


        'Inicio
        'ENTER
        If e.KeyCode = 13 Then
            ' Moving focus to the button before searching mirrors a click on it. btProcurar_Click
            ' then reads the current text and column.
            btProcurar.Focus()
            btProcurar_Click(Nothing, Nothing)
        End If

    End Sub

    '				FIM
    '              ----------------------------------------------------------

#End Region

#Region " Imprimir"

    Private Sub btImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btImprimir.Click, miImprimir.Click


        'Proteccoes
        If _stIDEntidade = Nothing Then
            ' The selection formula below needs a loaded entity, so printing is blocked until
            ' mChamarCadastro has succeeded.
            MessageBox.Show("Tem de escolher um tomador/segurado.", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        'Impressao
        Dim ArrayAux As ArrayList
        Dim stSeleccao As String

        'Definir o criteria
        ArrayAux = New ArrayList
        ' The field names listed here are the two fields that the selection formula below filters
        ' on.
        ArrayAux.Add("entidades.IDAgente")
        ArrayAux.Add("entidades.IDEntidade")
        ' Single quotes in the ids are doubled so each value stays inside its quoted literal; for
        ' example, a'b becomes a''b.
        stSeleccao = "{entidades.IDAgente} = '" & Replace(_stIDAgente, "'", "''") & "' AND " & _
        "{entidades.IDEntidade} = '" & Replace(_stIDEntidade, "'", "''") & "'"

        ' Printing uses the report selected for this window type, filtered to the loaded agent and
        ' entity.
        Apoio.relatorios.sAbrirLista(pLigacao, pJanela, ModoEdicao.Actualizar, stSeleccao, Nothing, Nothing, ArrayAux)
    End Sub

#End Region

    'Abre um form se já estiver aberto. Se não estiver cria uma nova janela
    'Este modulo não é gerado automaticamente, deve ser feito por medida
    Public Shared Sub sAbrirForm(ByVal stIDEntidadeAux As String)
        ' Opens the form on the given entity, or reuses an open one. A window whose load fails is
        ' disposed instead of being shown.
        Dim jnForm As Cadastro
        Dim cmbTomadorLocal As seguros.Quaritix.QuaritixComboBox

        'Proteccoes
        If Not _pmPermissoes.mPermissao(PermissoesTipos.entidadesV) Or Not _pmPermissoes.mPermissao(PermissoesTipos.premiosV) Or Not _pmPermissoes.mPermissao(PermissoesTipos.estornosV) Or Not _pmPermissoes.mPermissao(PermissoesTipos.sinistrosV) Or Not _pmPermissoes.mPermissao(PermissoesTipos.propostasV) Or Not _pmPermissoes.mPermissao(PermissoesTipos.apolicesV) Or Not _pmPermissoes.mPermissao(PermissoesTipos.participacoesV) Or Not _pmPermissoes.mPermissao(PermissoesTipos.cobrancasV) Then
            MessageBox.Show("Não tem permissões para tal", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        'Abre o form
        jnForm = formAberto(_fmPrincipal, JanelasTipos.Cadastro, False)


        ' formAberto returns an already open Cadastro window, or Nothing if none is open.
        If Not jnForm Is Nothing Then
            'Abrir um já aberto
            cmbTomadorLocal = jnForm.cbTomador
            cmbTomadorLocal.pValorInicialCampo1 = stIDEntidadeAux
            ' Setting the initial value before mPreencheLista makes the combo select the requested
            ' entity when it refills.
            cmbTomadorLocal.mPreencheLista(True)

            'Escolher a mesma secção
            If jnForm.pJanelaNO <> JanelasTipos.Nenhuma Then
                ' Selecting the first node raises AfterSelect, and that handler sets pSemErros
                ' when the node's tag is Nenhuma.
                jnForm.tvSeccoes.SelectedNode = jnForm.tvSeccoes.Nodes(0)
            Else
                jnForm.pSemErros = jnForm.mChamarCadastro()
            End If

            ' A failed reload closes even the window that was already open.
            If Not jnForm.pSemErros Then
                jnForm.Dispose()
            Else
                jnForm.BringToFront()
            End If

        Else
            'Ainda nao esta aberto, sera preciso criar uma nova janela
            jnForm = New Cadastro

            With jnForm
                .MdiParent = _fmPrincipal
                .pJanela = JanelasTipos.Cadastro
                ' The window type and connection must be set before configuracoes, and the combo
                ' filled before the first node is selected, so the load runs with a connection and
                ' an entity.
                .pLigacao = _fmPrincipal.pLigacao
                .configuracoes()

                cmbTomadorLocal = jnForm.cbTomador
                cmbTomadorLocal.pValorInicialCampo1 = stIDEntidadeAux
                cmbTomadorLocal.mPreencheLista(True)
                ' This selection is what triggers the first load, through tvSeccoes_AfterSelect.
                jnForm.tvSeccoes.SelectedNode = jnForm.tvSeccoes.Nodes(0)

                If Not .pSemErros Then
                    ' The new window is disposed before it is ever shown, so a failed load leaves
                    ' no window behind.
                    jnForm.Dispose()
                    Exit Sub
                End If

            End With
            jnForm.Show()

            ' The hint for the Cadastro window appears only when a new window is created.
            Apoio.Dicas.mTexto(JanelasTipos.Cadastro)

        End If

    End Sub


End Class
