' Defines a Windows Forms screen that shows the records belonging to one selected entity, grouped
' by section. The constructor builds the designer controls and then walks the section tree,
' storing a JanelasTipos value in the Tag of each node whose full path it recognises.
' configuracoes binds the tomador combo box to the entidades table for the current agent and fills
' it. The SQL text fields each take the same two parameters, @PIDAgente and @PIDEntidade, so any
' caller must supply both. The entity ID, entity name and selected node type are kept in private
' fields shared across the form.
Partial Public Class Cadastro
    Inherits seguros.Quaritix.QuaritixForm

#Region "Variaveis Privadas"

    ''' <summary>
    ''' Typed dataset created together with the form; _linhaBiblioteca is a typed row from its
    ''' Biblioteca table and stays Nothing until something assigns it.
    ''' </summary>
    Private _dsApoio As dsApoio = New dsApoio
    Private _linhaBiblioteca As dsApoio.BibliotecaRow

    '
    'Variavel que mantem o ID da entidade seleccionada para tratamento
    '
    Private _stIDEntidade As String
    '
    'variavel que mantem o nome da Entidade seleccionada, sendo apresentada no cabecalho do form
    '
    Private _stEntidadeNome As String

    ''' <summary>
    ''' Holds a JanelasTipos value, the same enum that prepararNos stores in each tree node's Tag,
    ''' so a node's Tag can be compared with or copied into this field directly.
    ''' </summary>
    Private _jtJanelaNo As JanelasTipos

    '
    'Instrucoes SQL para alimentar as linhas da vista
    '
    Const _stPremios As String = "SELECT recibos.IDAgente, recibos.IDCompanhia, recibos.IDRamo, recibos.IDApolice, recibos.IDRecibo, recibos.dtCriacao, recibosTipos.nome AS tipo, recibos.premioSimples, recibos.premioComercial, recibos.premioTotal, recibos.comissaoAngariacao, recibos.comissaoCobranca, recibos.comissaoCorretagem, recibos.comissaoAngariacao + recibos.comissaoCobranca + recibos.comissaoCorretagem AS comissaoTotal, recibos.dtLimitePagamento, recibos.prestacao, recibos.arquivado, recibos.directo, v_premiosDivida.divida FROM recibos INNER JOIN v_premiosDivida ON recibos.IDAgente = v_premiosDivida.IDAgente AND recibos.IDCompanhia = v_premiosDivida.IDCompanhia AND recibos.IDRamo = v_premiosDivida.IDRamo AND recibos.IDApolice = v_premiosDivida.IDApolice AND recibos.IDRecibo = v_premiosDivida.IDRecibo LEFT OUTER JOIN recibosTipos ON recibos.IDTipoRecibo = recibosTipos.IDTipoRecibo WHERE (recibos.IDAgente = @PIDAgente) AND (recibos.IDEntidade = @PIDEntidade) ORDER BY recibos.IDCompanhia, recibos.IDRamo, recibos.IDApolice, recibos.IDRecibo"
    ''' <summary>
    ''' Has the same column layout as the prémios query plus a motivo column from motivosEstornos.
    ''' The vbTab concatenated before ORDER BY only adds whitespace, so the text is still one valid
    ''' statement. Estornos with no divida row in v_estornosDivida are excluded by the INNER JOIN.
    ''' </summary>
    Const _stEstornos As String = "SELECT estornos.IDAgente, estornos.IDCompanhia, estornos.IDRamo, estornos.IDApolice, estornos.IDEstorno, estornos.dtCriacao, estornosTipos.nome AS tipo, estornos.premioSimples, estornos.premioComercial, estornos.premioTotal, estornos.comissaoAngariacao, estornos.comissaoCobranca, estornos.comissaoCorretagem, estornos.comissaoAngariacao + estornos.comissaoCobranca + estornos.comissaoCorretagem AS comissaoTotal, estornos.dtLimitePagamento, estornos.prestacao, estornos.arquivado, estornos.directo, motivosEstornos.nome AS motivo, v_estornosDivida.divida FROM estornos INNER JOIN v_estornosDivida ON estornos.IDAgente = v_estornosDivida.IDAgente AND estornos.IDCompanhia = v_estornosDivida.IDCompanhia AND estornos.IDRamo = v_estornosDivida.IDRamo AND estornos.IDApolice = v_estornosDivida.IDApolice AND estornos.IDEstorno = v_estornosDivida.IDEstorno LEFT OUTER JOIN motivosEstornos ON estornos.IDMotivoEstorno = motivosEstornos.IDMotivoEstorno LEFT OUTER JOIN estornosTipos ON estornos.IDTipoEstorno = estornosTipos.IDTipoEstorno WHERE (estornos.IDAgente = @PIDAgente) AND (estornos.IDEntidade = @PIDEntidade)" & vbTab & " ORDER BY estornos.IDCompanhia, estornos.IDRamo, estornos.IDApolice, estornos.IDEstorno"
    ''' <summary>
    ''' Mirrors the estornos query column for column, including motivo. A grid built for estornos
    ''' therefore lines up with sinistros, with IDSinistro in the place of IDEstorno.
    ''' </summary>
    Const _stSinistros As String = "SELECT sinistros.IDAgente, sinistros.IDCompanhia, sinistros.IDRamo, sinistros.IDApolice, sinistros.IDSinistro, sinistros.dtCriacao, sinistrosTipos.nome AS tipo, sinistros.premioSimples, sinistros.premioComercial, sinistros.premioTotal, sinistros.comissaoAngariacao, sinistros.comissaoCobranca, sinistros.comissaoCorretagem, sinistros.comissaoAngariacao + sinistros.comissaoCobranca + sinistros.comissaoCorretagem AS comissaoTotal, sinistros.dtLimitePagamento, sinistros.prestacao, sinistros.arquivado, sinistros.directo, motivosSinistros.nome AS motivo, v_sinistrosDivida.divida FROM sinistros INNER JOIN v_sinistrosDivida ON sinistros.IDAgente = v_sinistrosDivida.IDAgente AND sinistros.IDCompanhia = v_sinistrosDivida.IDCompanhia AND sinistros.IDRamo = v_sinistrosDivida.IDRamo AND sinistros.IDApolice = v_sinistrosDivida.IDApolice AND sinistros.IDSinistro = v_sinistrosDivida.IDSinistro LEFT OUTER JOIN motivosSinistros ON sinistros.IDMotivoSinistro = motivosSinistros.IDMotivoSinistro LEFT OUTER JOIN sinistrosTipos ON sinistros.IDTipoSinistro = sinistrosTipos.IDTipoSinistro WHERE (sinistros.IDAgente = @PIDAgente) AND (sinistros.IDEntidade = @PIDEntidade) ORDER BY sinistros.IDCompanhia, sinistros.IDRamo, sinistros.IDApolice, sinistros.IDSinistro"
    ''' <summary>
    ''' Only propostas with a row in v_propostasDtVencimento are returned, because of the INNER
    ''' JOIN. dtReprovacao is NULL when no propostasReprovacoes row matches. A proposta with several
    ''' matching reprovacao rows appears once per row. Credores are matched on IDAgente as well as
    ''' IDCredor.
    ''' </summary>
    Const _stPropostas As String = "SELECT propostas.IDAgente, propostas.IDCompanhia, propostas.IDRamo, propostas.IDProposta, propostas.dtCriacao, propostas.dtInicio, propostas.dtAlterar, propostas.dtTermo, duracoes.nome AS duracaoNome, pagamentos.nome AS pagamentoNome,  credores.nome AS credorNome, propostas.arquivado, propostasReprovacoes.dtReprovacao, v_propostasDtVencimento.DtVencimento FROM propostas INNER JOIN v_propostasDtVencimento ON propostas.IDAgente = v_propostasDtVencimento.IDAgente AND propostas.IDCompanhia = v_propostasDtVencimento.IDCompanhia AND propostas.IDRamo = v_propostasDtVencimento.IDRamo AND propostas.IDProposta = v_propostasDtVencimento.IDProposta LEFT OUTER JOIN pagamentos ON propostas.IDPagamento = pagamentos.IDPagamento LEFT OUTER JOIN credores ON propostas.IDAgente = credores.IDAgente AND propostas.IDCredor = credores.IDCredor LEFT OUTER JOIN duracoes ON propostas.IDDuracao = duracoes.IDDuracao LEFT OUTER JOIN propostasReprovacoes ON propostas.IDAgente = propostasReprovacoes.IDAgente AND propostas.IDProposta = propostasReprovacoes.IDProposta AND propostas.IDCompanhia = propostasReprovacoes.IDCompanhia AND propostas.IDRamo = propostasReprovacoes.IDRamo WHERE (propostas.IDEntidade = @PIDEntidade) AND (propostas.IDAgente = @PIDAgente) ORDER BY propostas.IDCompanhia, propostas.IDRamo, propostas.IDProposta"
    ''' <summary>
    ''' Same column order as the propostas query, with dtRescisao from apolicesRescisoes in place of
    ''' dtReprovacao. Unlike the four queries above, this and the following ones are instance fields
    ''' rather than Const, so their text can be reassigned at run time.
    ''' </summary>
    Private _stApolices As String = "SELECT apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice, apolices.dtCriacao, apolices.dtInicio, apolices.dtAlterar, apolices.dtTermo, duracoes.nome AS duracaoNome, pagamentos.nome AS pagamentoNome, credores.nome AS credorNome,  apolices.arquivado, apolicesRescisoes.dtRescisao, v_apolicesDtVencimento.DtVencimento FROM apolices INNER JOIN v_apolicesDtVencimento ON apolices.IDAgente = v_apolicesDtVencimento.IDAgente AND apolices.IDCompanhia = v_apolicesDtVencimento.IDCompanhia AND apolices.IDRamo = v_apolicesDtVencimento.IDRamo AND apolices.IDApolice = v_apolicesDtVencimento.IDApolice LEFT OUTER JOIN pagamentos ON apolices.IDPagamento = pagamentos.IDPagamento LEFT OUTER JOIN credores ON apolices.IDAgente = credores.IDAgente AND apolices.IDCredor = credores.IDCredor LEFT OUTER JOIN duracoes ON apolices.IDDuracao = duracoes.IDDuracao LEFT OUTER JOIN apolicesRescisoes ON apolices.IDAgente = apolicesRescisoes.IDAgente AND apolices.IDApolice = apolicesRescisoes.IDApolice AND apolices.IDCompanhia = apolicesRescisoes.IDCompanhia AND apolices.IDRamo = apolicesRescisoes.IDRamo WHERE (apolices.IDEntidade = @PIDEntidade) AND (apolices.IDAgente = @PIDAgente) ORDER BY apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice"
    ''' <summary>
    ''' Has no divida or vencimento view, so it uses no INNER JOIN. Every participacao of the entity
    ''' and agent is returned, with the type and motivo names NULL when the lookups find nothing.
    ''' </summary>
    Private _stParticipacoes As String = "SELECT participacoes.IDAgente, participacoes.IDCompanhia, participacoes.IDRamo, participacoes.IDApolice, participacoes.IDParticipacao, participacoes.dtCriacao, participacoes.processo, participacoes.dtSinistro, participacoes.dtParticipacao,  participacoesTipos.nome AS TipoParticipacaoNome, motivosParticipacoes.nome AS motivoParticipacaoNome FROM participacoes LEFT OUTER JOIN motivosParticipacoes ON participacoes.IDMotivoParticipacao = motivosParticipacoes.IDMotivoParticipacao LEFT OUTER JOIN participacoesTipos ON participacoes.IDTipoParticipacao = participacoesTipos.IDTipoParticipacao WHERE (participacoes.IDEntidade = @PIDEntidade) AND (participacoes.IDAgente = @PIDAgente) ORDER BY participacoes.IDCompanhia, participacoes.IDRamo, participacoes.IDApolice, participacoes.IDParticipacao"
    ''' <summary>
    ''' SELECT * means the returned columns follow the entidadesContactos table definition, in table
    ''' order.
    ''' </summary>
    Private _stContactos As String = "SELECT entidadesContactos.* FROM entidadesContactos WHERE (IDAgente = @PIDAgente) AND (IDEntidade = @PIDEntidade) ORDER BY entidadesContactos.IDContacto"
    ''' <summary>
    ''' The filter is applied to the parent recibos row, not to recibosCobrancas. A cobranca is
    ''' therefore listed through its recibo's IDEntidade, and a cobranca whose recibo does not match
    ''' on all five keys is dropped. Rows come newest dtCobranca first, then by the recibo keys.
    ''' </summary>
    Private _stCobrancasPremios As String = "SELECT recibosCobrancas.IDAgente, recibosCobrancas.IDCompanhia, recibosCobrancas.IDRamo, recibosCobrancas.IDApolice, recibosCobrancas.IDRecibo, recibosCobrancas.IDCobranca, recibosCobrancas.dtCobranca, recibosCobrancas.valor, cobrancasTipos.nome AS tipoCobrancaNome, recibosCobrancas.numeroDoc,  recibosCobrancas.dtDoc, recibosCobrancas.valorDoc, recibosCobrancas.descricao, colaboradores.nome AS colaboradorNome, recibos.arquivado, recibos.directo FROM recibosCobrancas INNER JOIN recibos ON recibosCobrancas.IDAgente = recibos.IDAgente AND recibosCobrancas.IDRecibo = recibos.IDRecibo AND recibosCobrancas.IDCompanhia = recibos.IDCompanhia And recibosCobrancas.IDApolice = recibos.IDApolice And recibosCobrancas.IDRamo = recibos.IDRamo LEFT OUTER JOIN colaboradores ON recibosCobrancas.IDColaborador = colaboradores.IDColaborador LEFT OUTER JOIN cobrancasTipos ON recibosCobrancas.IDTipoCobranca = cobrancasTipos.IDTipoCobranca WHERE (recibos.IDAgente = @PIDAgente) AND (recibos.IDEntidade = @PIDEntidade) ORDER BY recibosCobrancas.dtCobranca DESC, recibosCobrancas.IDCompanhia, recibosCobrancas.IDRamo, recibosCobrancas.IDApolice,  recibosCobrancas.IDRecibo, recibosCobrancas.IDCobranca"
    ''' <summary>
    ''' Built the same way as the prémios cobranças query, but joined to estornos on IDEstorno.
    ''' arquivado and directo come from the parent estorno.
    ''' </summary>
    Private _stCobrancasEstornos As String = "SELECT estornosCobrancas.IDAgente, estornosCobrancas.IDCompanhia, estornosCobrancas.IDRamo, estornosCobrancas.IDApolice, estornosCobrancas.IDEstorno, estornosCobrancas.IDCobranca, estornosCobrancas.dtCobranca, estornosCobrancas.valor, cobrancasTipos.nome AS tipoCobrancaNome, estornosCobrancas.numeroDoc,  estornosCobrancas.dtDoc, estornosCobrancas.valorDoc, estornosCobrancas.descricao, colaboradores.nome AS colaboradorNome, estornos.arquivado, estornos.directo FROM estornosCobrancas INNER JOIN estornos ON estornosCobrancas.IDAgente = estornos.IDAgente AND estornosCobrancas.IDEstorno = estornos.IDEstorno AND estornosCobrancas.IDCompanhia = estornos.IDCompanhia And estornosCobrancas.IDApolice = estornos.IDApolice And estornosCobrancas.IDRamo = estornos.IDRamo LEFT OUTER JOIN colaboradores ON estornosCobrancas.IDColaborador = colaboradores.IDColaborador LEFT OUTER JOIN cobrancasTipos ON estornosCobrancas.IDTipoCobranca = cobrancasTipos.IDTipoCobranca WHERE (estornos.IDAgente = @PIDAgente) AND (estornos.IDEntidade = @PIDEntidade) ORDER BY estornosCobrancas.dtCobranca DESC, estornosCobrancas.IDCompanhia, estornosCobrancas.IDRamo, estornosCobrancas.IDApolice,  estornosCobrancas.IDEstorno, estornosCobrancas.IDCobranca"
    ''' <summary>
    ''' Built the same way as the other cobranças queries, joined to sinistros on IDSinistro, with
    ''' arquivado and directo taken from the parent sinistro.
    ''' </summary>
    Private _stCobrancasSinistros As String = "SELECT sinistrosCobrancas.IDAgente, sinistrosCobrancas.IDCompanhia, sinistrosCobrancas.IDRamo, sinistrosCobrancas.IDApolice, sinistrosCobrancas.IDSinistro, sinistrosCobrancas.IDCobranca, sinistrosCobrancas.dtCobranca, sinistrosCobrancas.valor, cobrancasTipos.nome AS tipoCobrancaNome, sinistrosCobrancas.numeroDoc,  sinistrosCobrancas.dtDoc, sinistrosCobrancas.valorDoc, sinistrosCobrancas.descricao, colaboradores.nome AS colaboradorNome, sinistros.arquivado, sinistros.directo FROM sinistrosCobrancas INNER JOIN sinistros ON sinistrosCobrancas.IDAgente = sinistros.IDAgente AND sinistrosCobrancas.IDSinistro = sinistros.IDSinistro AND sinistrosCobrancas.IDCompanhia = sinistros.IDCompanhia And sinistrosCobrancas.IDApolice = sinistros.IDApolice And sinistrosCobrancas.IDRamo = sinistros.IDRamo LEFT OUTER JOIN colaboradores ON sinistrosCobrancas.IDColaborador = colaboradores.IDColaborador LEFT OUTER JOIN cobrancasTipos ON sinistrosCobrancas.IDTipoCobranca = cobrancasTipos.IDTipoCobranca WHERE (sinistros.IDAgente = @PIDAgente) AND (sinistros.IDEntidade = @PIDEntidade) ORDER BY sinistrosCobrancas.dtCobranca DESC, sinistrosCobrancas.IDCompanhia, sinistrosCobrancas.IDRamo, sinistrosCobrancas.IDApolice,  sinistrosCobrancas.IDSinistro, sinistrosCobrancas.IDCobranca"

#End Region

    ''' <summary>
    ''' The order matters here. InitializeComponent must run before prepararNos, because tvSeccoes
    ''' and its nodes only exist after the designer code has run. Tags are assigned once, at
    ''' construction, so nodes added later receive no Tag from this code.
    ''' </summary>
    Public Sub New()
        ' Runs the base form constructor before any control of this form is created.
        MyBase.new()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        '
        'como so existe uma vista por seccoes, podemos desde logo preparar os nos da treeview com a informacao necessaria
        '
        prepararNos(Me.tvSeccoes.Nodes)

        '
        'Nao necessario, mas garante uma maior facilidade de leitura durante a fase de desenvolvimento....
        '
        Me.tvSeccoes.ExpandAll()

    End Sub

#Region "Configuracoes e Inicializacoes"

    ''' <summary>
    ''' Walks the tree depth-first and sets a node's Tag when its FullPath is one of the listed
    ''' texts. Example: a node with text "Prémios" under a node with text "Recibos" has FullPath
    ''' "Recibos\Prémios" and gets JanelasTipos.Premios. The parent "Recibos" matches no case and
    ''' keeps its existing Tag. An empty collection ends the recursion.
    ''' </summary>
    Private Sub prepararNos(ByVal ncNosAux As TreeNodeCollection)

        ' Loop variable reused for each node of the collection being walked.
        Dim tnNo As TreeNode

        ' Visits only the direct children of the collection passed in; deeper levels are reached
        ' through the recursive call at the end of the loop.
        For Each tnNo In ncNosAux

            ' FullPath joins node texts with the TreeView's PathSeparator. The case strings assume
            ' a backslash separator and the exact accented node texts, so renaming a node or
            ' changing the separator leaves that node without a Tag.
            Select Case tnNo.FullPath
                Case "C/Corrente"
                    ' A matched top-level path can still receive the value Nenhuma, so Nenhuma on
                    ' a Tag is distinct from a Tag that was never set.
                    tnNo.Tag = JanelasTipos.Nenhuma

                ' Top-level path, so it has no separator; the entity details view gets the
                ' Entidades value.
                Case "Informação"
                    tnNo.Tag = JanelasTipos.Entidades

                Case "Contratos\Propostas"
                    tnNo.Tag = JanelasTipos.Propostas

                Case "Contratos\Apólices"
                    tnNo.Tag = JanelasTipos.Apolices

                Case "Recibos\Prémios"
                    tnNo.Tag = JanelasTipos.Premios

                Case "Recibos\Estornos"
                    tnNo.Tag = JanelasTipos.Estornos

                Case "Recibos\Sinistros"
                    tnNo.Tag = JanelasTipos.Sinistros

                Case "Cobranças\Prémios"
                    tnNo.Tag = JanelasTipos.CobrancaPremios

                Case "Cobranças\Estornos"
                    tnNo.Tag = JanelasTipos.CobrancaEstornos

                Case "Cobranças\Sinistros"
                    tnNo.Tag = JanelasTipos.CobrancaSinistros

                Case "Outros\Participações"
                    tnNo.Tag = JanelasTipos.Participacoes

                Case "Outros\Contactos"
                    tnNo.Tag = JanelasTipos.ContactosEntidades

            End Select

            ' The recursion runs after the Select whether or not the node matched. Unmatched
            ' parent nodes such as "Contratos" still have their children tagged.
            prepararNos(tnNo.Nodes)

        Next

    End Sub


    ''' <summary>
    ''' Reads pLigacao and _stIDAgente at the moment of the call, so both must already hold the
    ''' connection and the agent before it is invoked. It sets the combo's query, filter and field
    ''' mapping, and only then fills the list. Calling it again rebuilds the list with the values
    ''' current at that time.
    ''' </summary>
    Public Sub configuracoes()

        ' Local alias so the With block below configures the tomador combo box on the form.
        Dim cbLoc As Quaritix.QuaritixComboBox = Me.cbTomador
        Dim srCamposLoc As Quaritix.QuaritixComboBox._srCamposEstructura

        With cbLoc

            .pLigacao = Me.pLigacao

            .pTamanhoCampo = 5

            ' Two columns are selected: the key and the display text. pCampo1 and pCampo2 below
            ' name them in that same order.
            .pSelectSQL = "SELECT IDEntidade, nome FROM entidades"
            ' The agent ID is inserted as a quoted string literal. The list therefore contains
            ' only entities whose IDAgente equals the current agent's ID.
            .pWhereSQL = "IDAgente='" & _stIDAgente & "'"

            ' Both initial values are cleared before the list is filled.
            .pValorInicialCampo1 = Nothing
            .pValorInicialCampo2 = Nothing

            ' The first field maps to the IDEntidade column and is marked as non-integer, matching
            ' a text key.
            srCamposLoc.blTipoInteiro = False
            srCamposLoc.stCampoSQL = "IDEntidade"

            ' pCampo1 is assigned while srCamposLoc still holds the IDEntidade settings, before
            ' the same variable is reused for the second field.
            .pCampo1 = srCamposLoc

            ' The same variable is reloaded for the second field, the nome column, also marked as
            ' non-integer.
            srCamposLoc.blTipoInteiro = False
            srCamposLoc.stCampoSQL = "nome"

            .pCampo2 = srCamposLoc

            ' Called last, because filling the list depends on the connection, SQL, filter and
            ' field settings assigned above.
            .mPreencheLista(True)

        End With

    End Sub

#End Region

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True. The base Dispose is called
        ' in both cases.
        If disposing Then
            ' components can be Nothing when the designer created no component that needs it, so
            ' the check avoids calling Dispose on Nothing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txMail As System.Windows.Forms.TextBox
    Friend WithEvents txFax As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txTelemovel As System.Windows.Forms.TextBox
    Friend WithEvents txTelefone As System.Windows.Forms.TextBox
    ''' <summary>
    ''' List control of the Quaritix library that shows the rows of the selected section.
    ''' </summary>
    Friend WithEvents lvLista As seguros.Quaritix.QuaritixListView
    Friend WithEvents txCodPostal As System.Windows.Forms.TextBox
    Friend WithEvents lbTitulo As System.Windows.Forms.Label
    Friend WithEvents txLocalidade As System.Windows.Forms.TextBox
    Friend WithEvents cmMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents txMorada As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents miActualizar As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Combo box configured and filled by configuracoes, with IDEntidade as its first field and
    ''' nome as its second.
    ''' </summary>
    Friend WithEvents cbTomador As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents txTextoProcura As System.Windows.Forms.TextBox
    Friend WithEvents btProcurar As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cbCampoProcura As System.Windows.Forms.ComboBox
    Friend WithEvents miNovo As System.Windows.Forms.MenuItem
    Friend WithEvents plFerramentas As System.Windows.Forms.Panel
    Friend WithEvents btApagar As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents miApagar As System.Windows.Forms.MenuItem
    Friend WithEvents miImprimir As System.Windows.Forms.MenuItem
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents miSeparador As System.Windows.Forms.MenuItem
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents miPropriedadesNova As System.Windows.Forms.MenuItem
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents miCarta As System.Windows.Forms.MenuItem
    Friend WithEvents miExportarTexto As System.Windows.Forms.MenuItem
    Friend WithEvents btCarta As System.Windows.Forms.Button
    Friend WithEvents btPropriedades As System.Windows.Forms.Button
    Friend WithEvents btCadastro As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents plInformacao As System.Windows.Forms.Panel
    ''' <summary>
    ''' Text box declared next to the tomador combo box. No code here writes to it, so its content
    ''' comes from the designer setup or from code elsewhere in the class.
    ''' </summary>
    Friend WithEvents txTomador As System.Windows.Forms.TextBox
    Friend WithEvents btActualizar As System.Windows.Forms.Button
    Friend WithEvents btImprimir As System.Windows.Forms.Button
    Friend WithEvents TxActividade As System.Windows.Forms.TextBox
    Friend WithEvents btNovo As System.Windows.Forms.Button
    Friend WithEvents txTipoEntidade As System.Windows.Forms.TextBox
    Friend WithEvents txInternet As System.Windows.Forms.TextBox
    Friend WithEvents miPremios As System.Windows.Forms.MenuItem
    Friend WithEvents miEstornos As System.Windows.Forms.MenuItem
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents miSinistros As System.Windows.Forms.MenuItem
    Friend WithEvents miRelSeparador1 As System.Windows.Forms.MenuItem
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents miParticipacoes As System.Windows.Forms.MenuItem
    Friend WithEvents miRelSeparador2 As System.Windows.Forms.MenuItem
    Friend WithEvents miCertificados As System.Windows.Forms.MenuItem
    Friend WithEvents miCobrancas As System.Windows.Forms.MenuItem
    Friend WithEvents miSinistrados As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents miRelacoes As System.Windows.Forms.MenuItem
    Friend WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' Panel declared with plInformacao and plFerramentas as one of the form's layout containers.
    ''' Showing or hiding it is not done in the code here.
    ''' </summary>
    Friend WithEvents plConta As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' Tooltip component created by the designer. The designer adds it to the components container,
    ''' so Dispose releases it through that container.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents miPropriedades As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

End Class
