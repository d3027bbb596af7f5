Partial Class Lista

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tbPrincipal As System.Windows.Forms.TabControl
    Friend WithEvents lvLista As Quaritix.QuaritixListView
    Friend WithEvents lbTitulo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txNomeFiltro As System.Windows.Forms.TextBox
    Friend WithEvents dgFiltro As System.Windows.Forms.DataGrid
    Friend WithEvents cmPrestacao As System.Windows.Forms.ContextMenu
    Friend WithEvents miIncluir As System.Windows.Forms.MenuItem
    Friend WithEvents miRetirar As System.Windows.Forms.MenuItem
    Friend WithEvents cmMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents miPrestacao As System.Windows.Forms.MenuItem
    Friend WithEvents miPrestacaoSeparadorMenuBotao As System.Windows.Forms.MenuItem
    Friend WithEvents miActualizar As System.Windows.Forms.MenuItem
    Friend WithEvents miNovo As System.Windows.Forms.MenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txTextoProcura As System.Windows.Forms.TextBox
    Friend WithEvents btProcurar As System.Windows.Forms.Button
    Friend WithEvents cbCampoProcura As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btActualizar As System.Windows.Forms.Button
    Friend WithEvents btCarta As System.Windows.Forms.Button
    Friend WithEvents btApagar As System.Windows.Forms.Button
    Friend WithEvents btPrestacao As System.Windows.Forms.Button
    Friend WithEvents btNovo As System.Windows.Forms.Button
    Friend WithEvents btPropriedades As System.Windows.Forms.Button
    Friend WithEvents plFerramentas As System.Windows.Forms.Panel
    Friend WithEvents btImprimir As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btNovoFiltro As System.Windows.Forms.Button
    Friend WithEvents btGuardarfiltro As System.Windows.Forms.Button
    Friend WithEvents btFiltrar As System.Windows.Forms.Button
    Friend WithEvents miCadastro As System.Windows.Forms.MenuItem
    Friend WithEvents miSeparador As System.Windows.Forms.MenuItem
    Friend WithEvents miRelacoes As System.Windows.Forms.MenuItem
    Friend WithEvents miRelSeparador1 As System.Windows.Forms.MenuItem
    Friend WithEvents miRelSeparador2 As System.Windows.Forms.MenuItem
    Friend WithEvents miRelSeparador3 As System.Windows.Forms.MenuItem
    Friend WithEvents miPropostas As System.Windows.Forms.MenuItem
    Friend WithEvents miApolices As System.Windows.Forms.MenuItem
    Friend WithEvents miPremios As System.Windows.Forms.MenuItem
    Friend WithEvents miEstornos As System.Windows.Forms.MenuItem
    Friend WithEvents miSinistros As System.Windows.Forms.MenuItem
    Friend WithEvents miParticipacoes As System.Windows.Forms.MenuItem
    Friend WithEvents miContactos As System.Windows.Forms.MenuItem
    Friend WithEvents miRelSeparador4 As System.Windows.Forms.MenuItem
    Friend WithEvents tbFiltro As System.Windows.Forms.TabPage
    Friend WithEvents miPropriedades As System.Windows.Forms.MenuItem
    Friend WithEvents miCertificados As System.Windows.Forms.MenuItem
    Friend WithEvents miPropriedadesNova As System.Windows.Forms.MenuItem
    Friend WithEvents miApagar As System.Windows.Forms.MenuItem
    Friend WithEvents miImprimir As System.Windows.Forms.MenuItem
    Friend WithEvents miCarta As System.Windows.Forms.MenuItem
    Friend WithEvents miIncluirPrestAntiga As System.Windows.Forms.MenuItem
    Friend WithEvents miRetirarPrestAntiga As System.Windows.Forms.MenuItem
    Friend WithEvents miSinistrados As System.Windows.Forms.MenuItem
    Friend WithEvents miCobrancas As System.Windows.Forms.MenuItem
    Friend WithEvents miExportarTexto As System.Windows.Forms.MenuItem
    Friend WithEvents btLimpaFiltro As System.Windows.Forms.Button
    Friend WithEvents btApagaLinha As System.Windows.Forms.Button
    Friend WithEvents btSetaCima As System.Windows.Forms.Button
    Friend WithEvents btSetaBaixo As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Lista))
        Me.tbPrincipal = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.plFerramentas = New System.Windows.Forms.Panel
        Me.btImprimir = New System.Windows.Forms.Button
        Me.btPropriedades = New System.Windows.Forms.Button
        Me.btNovo = New System.Windows.Forms.Button
        Me.btPrestacao = New System.Windows.Forms.Button
        Me.btApagar = New System.Windows.Forms.Button
        Me.btCarta = New System.Windows.Forms.Button
        Me.btActualizar = New System.Windows.Forms.Button
        Me.cbCampoProcura = New System.Windows.Forms.ComboBox
        Me.btProcurar = New System.Windows.Forms.Button
        Me.txTextoProcura = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbTitulo = New System.Windows.Forms.Label
        Me.lvLista = New seguros.Quaritix.QuaritixListView
        Me.cmMenu = New System.Windows.Forms.ContextMenu
        Me.miActualizar = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.miNovo = New System.Windows.Forms.MenuItem
        Me.miPropriedades = New System.Windows.Forms.MenuItem
        Me.miPropriedadesNova = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.miApagar = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.miImprimir = New System.Windows.Forms.MenuItem
        Me.miCarta = New System.Windows.Forms.MenuItem
        Me.miExportarTexto = New System.Windows.Forms.MenuItem
        Me.miSeparador = New System.Windows.Forms.MenuItem
        Me.miPrestacao = New System.Windows.Forms.MenuItem
        Me.miRelacoes = New System.Windows.Forms.MenuItem
        Me.miCadastro = New System.Windows.Forms.MenuItem
        Me.miRelSeparador1 = New System.Windows.Forms.MenuItem
        Me.miPropostas = New System.Windows.Forms.MenuItem
        Me.miApolices = New System.Windows.Forms.MenuItem
        Me.miRelSeparador2 = New System.Windows.Forms.MenuItem
        Me.miPremios = New System.Windows.Forms.MenuItem
        Me.miEstornos = New System.Windows.Forms.MenuItem
        Me.miSinistros = New System.Windows.Forms.MenuItem
        Me.miRelSeparador3 = New System.Windows.Forms.MenuItem
        Me.miParticipacoes = New System.Windows.Forms.MenuItem
        Me.miRelSeparador4 = New System.Windows.Forms.MenuItem
        Me.miContactos = New System.Windows.Forms.MenuItem
        Me.miCertificados = New System.Windows.Forms.MenuItem
        Me.miSinistrados = New System.Windows.Forms.MenuItem
        Me.miCobrancas = New System.Windows.Forms.MenuItem
        Me.tbFiltro = New System.Windows.Forms.TabPage
        Me.btSetaBaixo = New System.Windows.Forms.Button
        Me.btSetaCima = New System.Windows.Forms.Button
        Me.btApagaLinha = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btNovoFiltro = New System.Windows.Forms.Button
        Me.btGuardarfiltro = New System.Windows.Forms.Button
        Me.btFiltrar = New System.Windows.Forms.Button
        Me.txNomeFiltro = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.dgFiltro = New System.Windows.Forms.DataGrid
        Me.btLimpaFiltro = New System.Windows.Forms.Button
        Me.cmPrestacao = New System.Windows.Forms.ContextMenu
        Me.miIncluir = New System.Windows.Forms.MenuItem
        Me.miRetirar = New System.Windows.Forms.MenuItem
        Me.miPrestacaoSeparadorMenuBotao = New System.Windows.Forms.MenuItem
        Me.miIncluirPrestAntiga = New System.Windows.Forms.MenuItem
        Me.miRetirarPrestAntiga = New System.Windows.Forms.MenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbPrincipal.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.plFerramentas.SuspendLayout()
        Me.tbFiltro.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgFiltro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbPrincipal
        '
        Me.tbPrincipal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tbPrincipal.Controls.Add(Me.TabPage1)
        Me.tbPrincipal.Controls.Add(Me.tbFiltro)
        Me.tbPrincipal.Location = New System.Drawing.Point(8, 8)
        Me.tbPrincipal.Name = "tbPrincipal"
        Me.tbPrincipal.SelectedIndex = 0
        Me.tbPrincipal.Size = New System.Drawing.Size(616, 316)
        Me.tbPrincipal.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.plFerramentas)
        Me.TabPage1.Controls.Add(Me.cbCampoProcura)
        Me.TabPage1.Controls.Add(Me.btProcurar)
        Me.TabPage1.Controls.Add(Me.txTextoProcura)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.lbTitulo)
        Me.TabPage1.Controls.Add(Me.lvLista)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(608, 290)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Registos"
        '
        'plFerramentas
        '
        Me.plFerramentas.Controls.Add(Me.btImprimir)
        Me.plFerramentas.Controls.Add(Me.btPropriedades)
        Me.plFerramentas.Controls.Add(Me.btNovo)
        Me.plFerramentas.Controls.Add(Me.btPrestacao)
        Me.plFerramentas.Controls.Add(Me.btApagar)
        Me.plFerramentas.Controls.Add(Me.btCarta)
        Me.plFerramentas.Controls.Add(Me.btActualizar)
        Me.plFerramentas.Dock = System.Windows.Forms.DockStyle.Left
        Me.plFerramentas.Location = New System.Drawing.Point(0, 0)
        Me.plFerramentas.Name = "plFerramentas"
        Me.plFerramentas.Size = New System.Drawing.Size(56, 290)
        Me.plFerramentas.TabIndex = 4
        '
        'btImprimir
        '
        Me.btImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btImprimir.Image = CType(resources.GetObject("btImprimir.Image"), System.Drawing.Image)
        Me.btImprimir.Location = New System.Drawing.Point(8, 208)
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.Size = New System.Drawing.Size(39, 36)
        Me.btImprimir.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btImprimir, "Imprimir")
        '
        'btPropriedades
        '
        Me.btPropriedades.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btPropriedades.Image = CType(resources.GetObject("btPropriedades.Image"), System.Drawing.Image)
        Me.btPropriedades.Location = New System.Drawing.Point(8, 48)
        Me.btPropriedades.Name = "btPropriedades"
        Me.btPropriedades.Size = New System.Drawing.Size(39, 36)
        Me.btPropriedades.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btPropriedades, "Propriedades")
        '
        'btNovo
        '
        Me.btNovo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btNovo.Image = CType(resources.GetObject("btNovo.Image"), System.Drawing.Image)
        Me.btNovo.Location = New System.Drawing.Point(8, 8)
        Me.btNovo.Name = "btNovo"
        Me.btNovo.Size = New System.Drawing.Size(39, 36)
        Me.btNovo.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.btNovo, "Novo")
        '
        'btPrestacao
        '
        Me.btPrestacao.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btPrestacao.Image = CType(resources.GetObject("btPrestacao.Image"), System.Drawing.Image)
        Me.btPrestacao.Location = New System.Drawing.Point(8, 248)
        Me.btPrestacao.Name = "btPrestacao"
        Me.btPrestacao.Size = New System.Drawing.Size(39, 36)
        Me.btPrestacao.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btPrestacao, "Prestação de contas")
        Me.btPrestacao.Visible = False
        '
        'btApagar
        '
        Me.btApagar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btApagar.Image = CType(resources.GetObject("btApagar.Image"), System.Drawing.Image)
        Me.btApagar.Location = New System.Drawing.Point(8, 168)
        Me.btApagar.Name = "btApagar"
        Me.btApagar.Size = New System.Drawing.Size(39, 36)
        Me.btApagar.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btApagar, "Apagar")
        '
        'btCarta
        '
        Me.btCarta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btCarta.Image = CType(resources.GetObject("btCarta.Image"), System.Drawing.Image)
        Me.btCarta.Location = New System.Drawing.Point(8, 128)
        Me.btCarta.Name = "btCarta"
        Me.btCarta.Size = New System.Drawing.Size(39, 36)
        Me.btCarta.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btCarta, "Fazer carta, fax, envelopes, e-mails...")
        '
        'btActualizar
        '
        Me.btActualizar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btActualizar.Image = CType(resources.GetObject("btActualizar.Image"), System.Drawing.Image)
        Me.btActualizar.Location = New System.Drawing.Point(8, 88)
        Me.btActualizar.Name = "btActualizar"
        Me.btActualizar.Size = New System.Drawing.Size(39, 36)
        Me.btActualizar.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btActualizar, "Actualizar")
        '
        'cbCampoProcura
        '
        Me.cbCampoProcura.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbCampoProcura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCampoProcura.Location = New System.Drawing.Point(184, 264)
        Me.cbCampoProcura.Name = "cbCampoProcura"
        Me.cbCampoProcura.Size = New System.Drawing.Size(144, 21)
        Me.cbCampoProcura.TabIndex = 1
        '
        'btProcurar
        '
        Me.btProcurar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btProcurar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btProcurar.Image = CType(resources.GetObject("btProcurar.Image"), System.Drawing.Image)
        Me.btProcurar.Location = New System.Drawing.Point(480, 264)
        Me.btProcurar.Name = "btProcurar"
        Me.btProcurar.Size = New System.Drawing.Size(23, 23)
        Me.btProcurar.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btProcurar, "Procurar texto")
        '
        'txTextoProcura
        '
        Me.txTextoProcura.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txTextoProcura.Location = New System.Drawing.Point(336, 264)
        Me.txTextoProcura.MaxLength = 200
        Me.txTextoProcura.Name = "txTextoProcura"
        Me.txTextoProcura.Size = New System.Drawing.Size(136, 20)
        Me.txTextoProcura.TabIndex = 2
        Me.txTextoProcura.Text = ""
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(64, 264)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 23)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Procurar texto na lista"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbTitulo
        '
        Me.lbTitulo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTitulo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbTitulo.Location = New System.Drawing.Point(56, 0)
        Me.lbTitulo.Name = "lbTitulo"
        Me.lbTitulo.Size = New System.Drawing.Size(552, 23)
        Me.lbTitulo.TabIndex = 6
        Me.lbTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lvLista
        '
        Me.lvLista.AllowColumnReorder = True
        Me.lvLista.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvLista.ContextMenu = Me.cmMenu
        Me.lvLista.FullRowSelect = True
        Me.lvLista.HideSelection = False
        Me.lvLista.Location = New System.Drawing.Point(56, 24)
        Me.lvLista.Name = "lvLista"
        Me.lvLista.Size = New System.Drawing.Size(552, 232)
        Me.lvLista.TabIndex = 0
        Me.lvLista.View = System.Windows.Forms.View.Details
        '
        'cmMenu
        '
        Me.cmMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miActualizar, Me.MenuItem9, Me.miNovo, Me.miPropriedades, Me.miPropriedadesNova, Me.MenuItem4, Me.miApagar, Me.MenuItem14, Me.miImprimir, Me.miCarta, Me.miExportarTexto, Me.miSeparador, Me.miPrestacao, Me.miRelacoes})
        '
        'miActualizar
        '
        Me.miActualizar.Index = 0
        Me.miActualizar.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.miActualizar.Text = "&Actualizar"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 1
        Me.MenuItem9.Text = "-"
        '
        'miNovo
        '
        Me.miNovo.Index = 2
        Me.miNovo.Text = "&Novo"
        '
        'miPropriedades
        '
        Me.miPropriedades.DefaultItem = True
        Me.miPropriedades.Index = 3
        Me.miPropriedades.Text = "&Propriedades"
        '
        'miPropriedadesNova
        '
        Me.miPropriedadesNova.Index = 4
        Me.miPropriedadesNova.Text = "Propriedades em nova &janela"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 5
        Me.MenuItem4.Text = "-"
        '
        'miApagar
        '
        Me.miApagar.Index = 6
        Me.miApagar.Shortcut = System.Windows.Forms.Shortcut.Del
        Me.miApagar.Text = "A&pagar"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 7
        Me.MenuItem14.Text = "-"
        '
        'miImprimir
        '
        Me.miImprimir.Index = 8
        Me.miImprimir.Text = "&Imprimir"
        '
        'miCarta
        '
        Me.miCarta.Index = 9
        Me.miCarta.Text = "Fazer &carta"
        '
        'miExportarTexto
        '
        Me.miExportarTexto.Index = 10
        Me.miExportarTexto.Text = "Exportar como &texto"
        '
        'miSeparador
        '
        Me.miSeparador.Index = 11
        Me.miSeparador.Text = "-"
        Me.miSeparador.Visible = False
        '
        'miPrestacao
        '
        Me.miPrestacao.Index = 12
        Me.miPrestacao.Text = "&Prestação de contas"
        Me.miPrestacao.Visible = False
        '
        'miRelacoes
        '
        Me.miRelacoes.Index = 13
        Me.miRelacoes.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miCadastro, Me.miRelSeparador1, Me.miPropostas, Me.miApolices, Me.miRelSeparador2, Me.miPremios, Me.miEstornos, Me.miSinistros, Me.miRelSeparador3, Me.miParticipacoes, Me.miRelSeparador4, Me.miContactos, Me.miCertificados, Me.miSinistrados, Me.miCobrancas})
        Me.miRelacoes.Text = "&Deste tom./seg. quero ver"
        Me.miRelacoes.Visible = False
        '
        'miCadastro
        '
        Me.miCadastro.Index = 0
        Me.miCadastro.Text = "&Cadastro completo"
        Me.miCadastro.Visible = False
        '
        'miRelSeparador1
        '
        Me.miRelSeparador1.Index = 1
        Me.miRelSeparador1.Text = "-"
        Me.miRelSeparador1.Visible = False
        '
        'miPropostas
        '
        Me.miPropostas.Index = 2
        Me.miPropostas.Text = "&Propostas"
        '
        'miApolices
        '
        Me.miApolices.Index = 3
        Me.miApolices.Text = "&Apóllices"
        '
        'miRelSeparador2
        '
        Me.miRelSeparador2.Index = 4
        Me.miRelSeparador2.Text = "-"
        '
        'miPremios
        '
        Me.miPremios.Index = 5
        Me.miPremios.Text = "P&rémios"
        '
        'miEstornos
        '
        Me.miEstornos.Index = 6
        Me.miEstornos.Text = "&Estornos"
        '
        'miSinistros
        '
        Me.miSinistros.Index = 7
        Me.miSinistros.Text = "&Sinistros"
        '
        'miRelSeparador3
        '
        Me.miRelSeparador3.Index = 8
        Me.miRelSeparador3.Text = "-"
        '
        'miParticipacoes
        '
        Me.miParticipacoes.Index = 9
        Me.miParticipacoes.Text = "Par&ticipações"
        '
        'miRelSeparador4
        '
        Me.miRelSeparador4.Index = 10
        Me.miRelSeparador4.Text = "-"
        '
        'miContactos
        '
        Me.miContactos.Index = 11
        Me.miContactos.Text = "C&ontactos"
        '
        'miCertificados
        '
        Me.miCertificados.Index = 12
        Me.miCertificados.Text = "C&etificados"
        '
        'miSinistrados
        '
        Me.miSinistrados.Index = 13
        Me.miSinistrados.Text = "S&inistrados"
        '
        'miCobrancas
        '
        Me.miCobrancas.Index = 14
        Me.miCobrancas.Text = "&Cobranças"
        Me.miCobrancas.Visible = False
        '
        'tbFiltro
        '
        Me.tbFiltro.Controls.Add(Me.btSetaBaixo)
        Me.tbFiltro.Controls.Add(Me.btSetaCima)
        Me.tbFiltro.Controls.Add(Me.btApagaLinha)
        Me.tbFiltro.Controls.Add(Me.Panel1)
        Me.tbFiltro.Controls.Add(Me.txNomeFiltro)
        Me.tbFiltro.Controls.Add(Me.Label1)
        Me.tbFiltro.Controls.Add(Me.dgFiltro)
        Me.tbFiltro.Controls.Add(Me.btLimpaFiltro)
        Me.tbFiltro.Location = New System.Drawing.Point(4, 22)
        Me.tbFiltro.Name = "tbFiltro"
        Me.tbFiltro.Size = New System.Drawing.Size(608, 290)
        Me.tbFiltro.TabIndex = 1
        Me.tbFiltro.Text = "Filtro"
        '
        'btSetaBaixo
        '
        Me.btSetaBaixo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSetaBaixo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btSetaBaixo.Image = CType(resources.GetObject("btSetaBaixo.Image"), System.Drawing.Image)
        Me.btSetaBaixo.Location = New System.Drawing.Point(580, 60)
        Me.btSetaBaixo.Name = "btSetaBaixo"
        Me.btSetaBaixo.Size = New System.Drawing.Size(24, 24)
        Me.btSetaBaixo.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btSetaBaixo, "Move linha para baixo")
        '
        'btSetaCima
        '
        Me.btSetaCima.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSetaCima.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btSetaCima.Image = CType(resources.GetObject("btSetaCima.Image"), System.Drawing.Image)
        Me.btSetaCima.Location = New System.Drawing.Point(580, 32)
        Me.btSetaCima.Name = "btSetaCima"
        Me.btSetaCima.Size = New System.Drawing.Size(24, 24)
        Me.btSetaCima.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btSetaCima, "Move linha para cima")
        '
        'btApagaLinha
        '
        Me.btApagaLinha.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btApagaLinha.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btApagaLinha.Image = CType(resources.GetObject("btApagaLinha.Image"), System.Drawing.Image)
        Me.btApagaLinha.Location = New System.Drawing.Point(580, 88)
        Me.btApagaLinha.Name = "btApagaLinha"
        Me.btApagaLinha.Size = New System.Drawing.Size(24, 24)
        Me.btApagaLinha.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btApagaLinha, "Apagar linha")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btNovoFiltro)
        Me.Panel1.Controls.Add(Me.btGuardarfiltro)
        Me.Panel1.Controls.Add(Me.btFiltrar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(56, 290)
        Me.Panel1.TabIndex = 6
        '
        'btNovoFiltro
        '
        Me.btNovoFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btNovoFiltro.Image = CType(resources.GetObject("btNovoFiltro.Image"), System.Drawing.Image)
        Me.btNovoFiltro.Location = New System.Drawing.Point(8, 8)
        Me.btNovoFiltro.Name = "btNovoFiltro"
        Me.btNovoFiltro.Size = New System.Drawing.Size(39, 36)
        Me.btNovoFiltro.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.btNovoFiltro, "Novo filtro")
        '
        'btGuardarfiltro
        '
        Me.btGuardarfiltro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btGuardarfiltro.Image = CType(resources.GetObject("btGuardarfiltro.Image"), System.Drawing.Image)
        Me.btGuardarfiltro.Location = New System.Drawing.Point(8, 48)
        Me.btGuardarfiltro.Name = "btGuardarfiltro"
        Me.btGuardarfiltro.Size = New System.Drawing.Size(39, 36)
        Me.btGuardarfiltro.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btGuardarfiltro, "Guardar")
        '
        'btFiltrar
        '
        Me.btFiltrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btFiltrar.Image = CType(resources.GetObject("btFiltrar.Image"), System.Drawing.Image)
        Me.btFiltrar.Location = New System.Drawing.Point(8, 112)
        Me.btFiltrar.Name = "btFiltrar"
        Me.btFiltrar.Size = New System.Drawing.Size(39, 36)
        Me.btFiltrar.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btFiltrar, "Filtrar")
        '
        'txNomeFiltro
        '
        Me.txNomeFiltro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txNomeFiltro.Location = New System.Drawing.Point(104, 8)
        Me.txNomeFiltro.MaxLength = 50
        Me.txNomeFiltro.Name = "txNomeFiltro"
        Me.txNomeFiltro.Size = New System.Drawing.Size(472, 20)
        Me.txNomeFiltro.TabIndex = 0
        Me.txNomeFiltro.Tag = "0"
        Me.txNomeFiltro.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(58, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Nome"
        '
        'dgFiltro
        '
        Me.dgFiltro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgFiltro.CaptionVisible = False
        Me.dgFiltro.DataMember = ""
        Me.dgFiltro.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgFiltro.Location = New System.Drawing.Point(56, 32)
        Me.dgFiltro.Name = "dgFiltro"
        Me.dgFiltro.RowHeadersVisible = False
        Me.dgFiltro.Size = New System.Drawing.Size(520, 256)
        Me.dgFiltro.TabIndex = 1
        '
        'btLimpaFiltro
        '
        Me.btLimpaFiltro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btLimpaFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btLimpaFiltro.Image = CType(resources.GetObject("btLimpaFiltro.Image"), System.Drawing.Image)
        Me.btLimpaFiltro.Location = New System.Drawing.Point(580, 116)
        Me.btLimpaFiltro.Name = "btLimpaFiltro"
        Me.btLimpaFiltro.Size = New System.Drawing.Size(24, 24)
        Me.btLimpaFiltro.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btLimpaFiltro, "Apagar tudo")
        '
        'cmPrestacao
        '
        Me.cmPrestacao.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miIncluir, Me.miRetirar, Me.miPrestacaoSeparadorMenuBotao, Me.miIncluirPrestAntiga, Me.miRetirarPrestAntiga})
        '
        'miIncluir
        '
        Me.miIncluir.Index = 0
        Me.miIncluir.Shortcut = System.Windows.Forms.Shortcut.CtrlF2
        Me.miIncluir.Text = "&Incluir na próxima prestação"
        '
        'miRetirar
        '
        Me.miRetirar.Index = 1
        Me.miRetirar.Shortcut = System.Windows.Forms.Shortcut.CtrlF3
        Me.miRetirar.Text = "&Retirar da próxima prestação"
        '
        'miPrestacaoSeparadorMenuBotao
        '
        Me.miPrestacaoSeparadorMenuBotao.Index = 2
        Me.miPrestacaoSeparadorMenuBotao.Text = "-"
        '
        'miIncluirPrestAntiga
        '
        Me.miIncluirPrestAntiga.Index = 3
        Me.miIncluirPrestAntiga.Text = "Incluir em &prestação antiga"
        '
        'miRetirarPrestAntiga
        '
        Me.miRetirarPrestAntiga.Index = 4
        Me.miRetirarPrestAntiga.Text = "Retirar de prestação &antiga"
        '
        'Lista
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(632, 330)
        Me.Controls.Add(Me.tbPrincipal)
        Me.MinimumSize = New System.Drawing.Size(544, 360)
        Me.Name = "Lista"
        Me.Text = "Lista"
        Me.tbPrincipal.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.plFerramentas.ResumeLayout(False)
        Me.tbFiltro.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgFiltro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
