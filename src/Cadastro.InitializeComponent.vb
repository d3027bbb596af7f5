Imports seguros.Quaritix

Partial Public Class Cadastro
    Inherits QuaritixForm

#Region " Windows Form Designer generated code "

    'NOTA: o procedimento a seguir é obrigatório para o Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer. 
    'Não o modifique com o editor de códigos.
    'O controle a seguir é obrigatório para o Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Cadastro))
        Me.Label3 = New System.Windows.Forms.Label
        Me.plFerramentas = New System.Windows.Forms.Panel
        Me.btApagar = New System.Windows.Forms.Button
        Me.btImprimir = New System.Windows.Forms.Button
        Me.btPropriedades = New System.Windows.Forms.Button
        Me.btNovo = New System.Windows.Forms.Button
        Me.btCarta = New System.Windows.Forms.Button
        Me.btActualizar = New System.Windows.Forms.Button
        Me.cbCampoProcura = New System.Windows.Forms.ComboBox
        Me.btProcurar = New System.Windows.Forms.Button
        Me.txTextoProcura = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lvLista = New seguros.Quaritix.QuaritixListView
        Me.cmMenu = New System.Windows.Forms.ContextMenu
        Me.miActualizar = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.miNovo = New System.Windows.Forms.MenuItem
        Me.miPropriedades = New System.Windows.Forms.MenuItem
        Me.miPropriedadesNova = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.miApagar = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.miImprimir = New System.Windows.Forms.MenuItem
        Me.miCarta = New System.Windows.Forms.MenuItem
        Me.miExportarTexto = New System.Windows.Forms.MenuItem
        Me.miSeparador = New System.Windows.Forms.MenuItem
        Me.miRelacoes = New System.Windows.Forms.MenuItem
        Me.miPremios = New System.Windows.Forms.MenuItem
        Me.miEstornos = New System.Windows.Forms.MenuItem
        Me.miSinistros = New System.Windows.Forms.MenuItem
        Me.miRelSeparador1 = New System.Windows.Forms.MenuItem
        Me.miParticipacoes = New System.Windows.Forms.MenuItem
        Me.miRelSeparador2 = New System.Windows.Forms.MenuItem
        Me.miCertificados = New System.Windows.Forms.MenuItem
        Me.miCobrancas = New System.Windows.Forms.MenuItem
        Me.miSinistrados = New System.Windows.Forms.MenuItem
        Me.lbTitulo = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btCadastro = New System.Windows.Forms.Button
        Me.plInformacao = New System.Windows.Forms.Panel
        Me.llPropriedades = New System.Windows.Forms.LinkLabel
        Me.txBI = New System.Windows.Forms.TextBox
        Me.txContribuinte = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.txFax = New System.Windows.Forms.TextBox
        Me.txTelemovel = New System.Windows.Forms.TextBox
        Me.txInternet = New System.Windows.Forms.TextBox
        Me.txMail = New System.Windows.Forms.TextBox
        Me.txTelefone = New System.Windows.Forms.TextBox
        Me.txTipoEntidade = New System.Windows.Forms.TextBox
        Me.TxActividade = New System.Windows.Forms.TextBox
        Me.txCodPostal = New System.Windows.Forms.TextBox
        Me.txLocalidade = New System.Windows.Forms.TextBox
        Me.txMorada = New System.Windows.Forms.TextBox
        Me.txTomador = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbTomador = New seguros.Quaritix.QuaritixComboBox
        Me.plConta = New System.Windows.Forms.Panel
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.txSaldo = New seguros.Quaritix.QuaritixTextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txCredito = New seguros.Quaritix.QuaritixTextBox
        Me.txDebito = New seguros.Quaritix.QuaritixTextBox
        Me.txPagEstornosSin = New seguros.Quaritix.QuaritixTextBox
        Me.txPagPremios = New seguros.Quaritix.QuaritixTextBox
        Me.txEstornosSin = New seguros.Quaritix.QuaritixTextBox
        Me.txPremios = New seguros.Quaritix.QuaritixTextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.tvSeccoes = New System.Windows.Forms.TreeView
        Me.plFerramentas.SuspendLayout()
        Me.plInformacao.SuspendLayout()
        Me.plConta.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(64, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 23)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Tomador"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'plFerramentas
        '
        Me.plFerramentas.Controls.Add(Me.btApagar)
        Me.plFerramentas.Controls.Add(Me.btImprimir)
        Me.plFerramentas.Controls.Add(Me.btPropriedades)
        Me.plFerramentas.Controls.Add(Me.btNovo)
        Me.plFerramentas.Controls.Add(Me.btCarta)
        Me.plFerramentas.Controls.Add(Me.btActualizar)
        Me.plFerramentas.Dock = System.Windows.Forms.DockStyle.Left
        Me.plFerramentas.Location = New System.Drawing.Point(0, 0)
        Me.plFerramentas.Name = "plFerramentas"
        Me.plFerramentas.Size = New System.Drawing.Size(56, 350)
        Me.plFerramentas.TabIndex = 8
        '
        'btApagar
        '
        Me.btApagar.Enabled = False
        Me.btApagar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btApagar.Image = CType(resources.GetObject("btApagar.Image"), System.Drawing.Image)
        Me.btApagar.Location = New System.Drawing.Point(8, 168)
        Me.btApagar.Name = "btApagar"
        Me.btApagar.Size = New System.Drawing.Size(39, 36)
        Me.btApagar.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btApagar, "Apagar")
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
        Me.cbCampoProcura.Enabled = False
        Me.cbCampoProcura.Location = New System.Drawing.Point(184, 324)
        Me.cbCampoProcura.Name = "cbCampoProcura"
        Me.cbCampoProcura.Size = New System.Drawing.Size(144, 21)
        Me.cbCampoProcura.TabIndex = 5
        '
        'btProcurar
        '
        Me.btProcurar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btProcurar.Enabled = False
        Me.btProcurar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btProcurar.Image = CType(resources.GetObject("btProcurar.Image"), System.Drawing.Image)
        Me.btProcurar.Location = New System.Drawing.Point(480, 324)
        Me.btProcurar.Name = "btProcurar"
        Me.btProcurar.Size = New System.Drawing.Size(23, 23)
        Me.btProcurar.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btProcurar, "Procurar texto")
        '
        'txTextoProcura
        '
        Me.txTextoProcura.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txTextoProcura.Enabled = False
        Me.txTextoProcura.Location = New System.Drawing.Point(336, 324)
        Me.txTextoProcura.MaxLength = 200
        Me.txTextoProcura.Name = "txTextoProcura"
        Me.txTextoProcura.Size = New System.Drawing.Size(136, 20)
        Me.txTextoProcura.TabIndex = 6
        Me.txTextoProcura.Text = ""
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(64, 324)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 23)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Procurar texto na lista"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lvLista
        '
        Me.lvLista.AllowColumnReorder = True
        Me.lvLista.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right) _
                                    Or System.Windows.Forms.AnchorStyles.Bottom) _
                                   Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lvLista.ContextMenu = Me.cmMenu
        Me.lvLista.FullRowSelect = True
        Me.lvLista.HideSelection = False
        Me.lvLista.Location = New System.Drawing.Point(184, 64)
        Me.lvLista.Name = "lvLista"
        Me.lvLista.Size = New System.Drawing.Size(424, 252)
        Me.lvLista.TabIndex = 4
        Me.lvLista.View = System.Windows.Forms.View.Details
        Me.lvLista.Visible = False
        '
        'cmMenu
        '
        Me.cmMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miActualizar, Me.MenuItem9, Me.miNovo, Me.miPropriedades, Me.miPropriedadesNova, Me.MenuItem1, Me.miApagar, Me.MenuItem4, Me.miImprimir, Me.miCarta, Me.miExportarTexto, Me.miSeparador, Me.miRelacoes})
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
        'MenuItem1
        '
        Me.MenuItem1.Index = 5
        Me.MenuItem1.Text = "-"
        '
        'miApagar
        '
        Me.miApagar.Index = 6
        Me.miApagar.Shortcut = System.Windows.Forms.Shortcut.Del
        Me.miApagar.Text = "A&pagar"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 7
        Me.MenuItem4.Text = "-"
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
        '
        'miRelacoes
        '
        Me.miRelacoes.Index = 12
        Me.miRelacoes.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miPremios, Me.miEstornos, Me.miSinistros, Me.miRelSeparador1, Me.miParticipacoes, Me.miRelSeparador2, Me.miCertificados, Me.miCobrancas, Me.miSinistrados})
        Me.miRelacoes.Text = "&Desta proposta quero ver"
        '
        'miPremios
        '
        Me.miPremios.Index = 0
        Me.miPremios.Text = "&Prémios"
        '
        'miEstornos
        '
        Me.miEstornos.Index = 1
        Me.miEstornos.Text = "&Estornos"
        '
        'miSinistros
        '
        Me.miSinistros.Index = 2
        Me.miSinistros.Text = "&Sinistros"
        '
        'miRelSeparador1
        '
        Me.miRelSeparador1.Index = 3
        Me.miRelSeparador1.Text = "-"
        '
        'miParticipacoes
        '
        Me.miParticipacoes.Index = 4
        Me.miParticipacoes.Text = "Pa&rticipações"
        '
        'miRelSeparador2
        '
        Me.miRelSeparador2.Index = 5
        Me.miRelSeparador2.Text = "-"
        '
        'miCertificados
        '
        Me.miCertificados.Index = 6
        Me.miCertificados.Text = "&Certificados"
        '
        'miCobrancas
        '
        Me.miCobrancas.Index = 7
        Me.miCobrancas.Text = "&Cobranças"
        '
        'miSinistrados
        '
        Me.miSinistrados.Index = 8
        Me.miSinistrados.Text = "S&inistrados"
        '
        'lbTitulo
        '
        Me.lbTitulo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTitulo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbTitulo.Location = New System.Drawing.Point(184, 40)
        Me.lbTitulo.Name = "lbTitulo"
        Me.lbTitulo.Size = New System.Drawing.Size(424, 23)
        Me.lbTitulo.TabIndex = 6
        Me.lbTitulo.Text = "Conta Corrente"
        Me.lbTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolTip1
        '
        '
        'btCadastro
        '
        Me.btCadastro.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCadastro.Location = New System.Drawing.Point(526, 8)
        Me.btCadastro.Name = "btCadastro"
        Me.btCadastro.Size = New System.Drawing.Size(82, 23)
        Me.btCadastro.TabIndex = 2
        Me.btCadastro.Text = "&Ver cadastro"
        '
        'plInformacao
        '
        Me.plInformacao.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                                         Or System.Windows.Forms.AnchorStyles.Right) _
                                        Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.plInformacao.Controls.Add(Me.llPropriedades)
        Me.plInformacao.Controls.Add(Me.txBI)
        Me.plInformacao.Controls.Add(Me.txContribuinte)
        Me.plInformacao.Controls.Add(Me.Label24)
        Me.plInformacao.Controls.Add(Me.Label23)
        Me.plInformacao.Controls.Add(Me.txFax)
        Me.plInformacao.Controls.Add(Me.txTelemovel)
        Me.plInformacao.Controls.Add(Me.txInternet)
        Me.plInformacao.Controls.Add(Me.txMail)
        Me.plInformacao.Controls.Add(Me.txTelefone)
        Me.plInformacao.Controls.Add(Me.txTipoEntidade)
        Me.plInformacao.Controls.Add(Me.TxActividade)
        Me.plInformacao.Controls.Add(Me.txCodPostal)
        Me.plInformacao.Controls.Add(Me.txLocalidade)
        Me.plInformacao.Controls.Add(Me.txMorada)
        Me.plInformacao.Controls.Add(Me.txTomador)
        Me.plInformacao.Controls.Add(Me.Label19)
        Me.plInformacao.Controls.Add(Me.Label18)
        Me.plInformacao.Controls.Add(Me.Label17)
        Me.plInformacao.Controls.Add(Me.Label16)
        Me.plInformacao.Controls.Add(Me.Label15)
        Me.plInformacao.Controls.Add(Me.Label14)
        Me.plInformacao.Controls.Add(Me.Label13)
        Me.plInformacao.Controls.Add(Me.Label12)
        Me.plInformacao.Controls.Add(Me.Label11)
        Me.plInformacao.Controls.Add(Me.Label10)
        Me.plInformacao.Controls.Add(Me.Label1)
        Me.plInformacao.Location = New System.Drawing.Point(184, 64)
        Me.plInformacao.Name = "plInformacao"
        Me.plInformacao.Size = New System.Drawing.Size(424, 252)
        Me.plInformacao.TabIndex = 14
        Me.plInformacao.Visible = False
        '
        'llPropriedades
        '
        Me.llPropriedades.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llPropriedades.Location = New System.Drawing.Point(344, 224)
        Me.llPropriedades.Name = "llPropriedades"
        Me.llPropriedades.Size = New System.Drawing.Size(72, 23)
        Me.llPropriedades.TabIndex = 19
        Me.llPropriedades.TabStop = True
        Me.llPropriedades.Text = "Ver mais..."
        Me.llPropriedades.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txBI
        '
        Me.txBI.BackColor = System.Drawing.SystemColors.Control
        Me.txBI.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txBI.Location = New System.Drawing.Point(248, 224)
        Me.txBI.Name = "txBI"
        Me.txBI.ReadOnly = True
        Me.txBI.Size = New System.Drawing.Size(80, 13)
        Me.txBI.TabIndex = 12
        Me.txBI.Text = ""
        '
        'txContribuinte
        '
        Me.txContribuinte.BackColor = System.Drawing.SystemColors.Control
        Me.txContribuinte.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txContribuinte.Location = New System.Drawing.Point(88, 224)
        Me.txContribuinte.Name = "txContribuinte"
        Me.txContribuinte.ReadOnly = True
        Me.txContribuinte.Size = New System.Drawing.Size(120, 13)
        Me.txContribuinte.TabIndex = 11
        Me.txContribuinte.Text = ""
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(216, 224)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(24, 23)
        Me.Label24.TabIndex = 18
        Me.Label24.Text = "BI"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 224)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(72, 23)
        Me.Label23.TabIndex = 17
        Me.Label23.Text = "Contribuinte"
        '
        'txFax
        '
        Me.txFax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                                 Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txFax.BackColor = System.Drawing.SystemColors.Control
        Me.txFax.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txFax.Location = New System.Drawing.Point(328, 176)
        Me.txFax.Name = "txFax"
        Me.txFax.ReadOnly = True
        Me.txFax.Size = New System.Drawing.Size(84, 13)
        Me.txFax.TabIndex = 9
        Me.txFax.Text = ""
        '
        'txTelemovel
        '
        Me.txTelemovel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                                       Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txTelemovel.BackColor = System.Drawing.SystemColors.Control
        Me.txTelemovel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txTelemovel.Location = New System.Drawing.Point(328, 152)
        Me.txTelemovel.Name = "txTelemovel"
        Me.txTelemovel.ReadOnly = True
        Me.txTelemovel.Size = New System.Drawing.Size(84, 13)
        Me.txTelemovel.TabIndex = 7
        Me.txTelemovel.Text = ""
        '
        'txInternet
        '
        Me.txInternet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                                      Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txInternet.BackColor = System.Drawing.SystemColors.Control
        Me.txInternet.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txInternet.Location = New System.Drawing.Point(88, 200)
        Me.txInternet.Name = "txInternet"
        Me.txInternet.ReadOnly = True
        Me.txInternet.Size = New System.Drawing.Size(324, 13)
        Me.txInternet.TabIndex = 10
        Me.txInternet.Text = ""
        '
        'txMail
        '
        Me.txMail.BackColor = System.Drawing.SystemColors.Control
        Me.txMail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txMail.Location = New System.Drawing.Point(88, 176)
        Me.txMail.Name = "txMail"
        Me.txMail.ReadOnly = True
        Me.txMail.Size = New System.Drawing.Size(168, 13)
        Me.txMail.TabIndex = 8
        Me.txMail.Text = ""
        '
        'txTelefone
        '
        Me.txTelefone.BackColor = System.Drawing.SystemColors.Control
        Me.txTelefone.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txTelefone.Location = New System.Drawing.Point(88, 152)
        Me.txTelefone.Name = "txTelefone"
        Me.txTelefone.ReadOnly = True
        Me.txTelefone.Size = New System.Drawing.Size(168, 13)
        Me.txTelefone.TabIndex = 6
        Me.txTelefone.Text = ""
        '
        'txTipoEntidade
        '
        Me.txTipoEntidade.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                                           Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txTipoEntidade.BackColor = System.Drawing.SystemColors.Control
        Me.txTipoEntidade.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txTipoEntidade.Location = New System.Drawing.Point(88, 128)
        Me.txTipoEntidade.Name = "txTipoEntidade"
        Me.txTipoEntidade.ReadOnly = True
        Me.txTipoEntidade.Size = New System.Drawing.Size(324, 13)
        Me.txTipoEntidade.TabIndex = 5
        Me.txTipoEntidade.Text = ""
        '
        'TxActividade
        '
        Me.TxActividade.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxActividade.BackColor = System.Drawing.SystemColors.Control
        Me.TxActividade.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxActividade.Location = New System.Drawing.Point(88, 104)
        Me.TxActividade.Name = "TxActividade"
        Me.TxActividade.ReadOnly = True
        Me.TxActividade.Size = New System.Drawing.Size(324, 13)
        Me.TxActividade.TabIndex = 4
        Me.TxActividade.Text = ""
        '
        'txCodPostal
        '
        Me.txCodPostal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txCodPostal.BackColor = System.Drawing.SystemColors.Control
        Me.txCodPostal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txCodPostal.Location = New System.Drawing.Point(88, 80)
        Me.txCodPostal.Name = "txCodPostal"
        Me.txCodPostal.ReadOnly = True
        Me.txCodPostal.Size = New System.Drawing.Size(324, 13)
        Me.txCodPostal.TabIndex = 3
        Me.txCodPostal.Text = ""
        '
        'txLocalidade
        '
        Me.txLocalidade.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txLocalidade.BackColor = System.Drawing.SystemColors.Control
        Me.txLocalidade.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txLocalidade.Location = New System.Drawing.Point(88, 56)
        Me.txLocalidade.Name = "txLocalidade"
        Me.txLocalidade.ReadOnly = True
        Me.txLocalidade.Size = New System.Drawing.Size(324, 13)
        Me.txLocalidade.TabIndex = 2
        Me.txLocalidade.Text = ""
        '
        'txMorada
        '
        Me.txMorada.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txMorada.BackColor = System.Drawing.SystemColors.Control
        Me.txMorada.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txMorada.Location = New System.Drawing.Point(88, 32)
        Me.txMorada.Name = "txMorada"
        Me.txMorada.ReadOnly = True
        Me.txMorada.Size = New System.Drawing.Size(324, 13)
        Me.txMorada.TabIndex = 1
        Me.txMorada.Text = ""
        '
        'txTomador
        '
        Me.txTomador.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                                     Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txTomador.BackColor = System.Drawing.SystemColors.Control
        Me.txTomador.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txTomador.Location = New System.Drawing.Point(88, 8)
        Me.txTomador.Name = "txTomador"
        Me.txTomador.ReadOnly = True
        Me.txTomador.Size = New System.Drawing.Size(324, 13)
        Me.txTomador.TabIndex = 0
        Me.txTomador.Text = ""
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(264, 176)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(64, 23)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "Fax"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(264, 152)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(64, 23)
        Me.Label18.TabIndex = 15
        Me.Label18.Text = "Telemóvel"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 152)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(72, 23)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "Telefone"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 128)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(72, 23)
        Me.Label16.TabIndex = 13
        Me.Label16.Text = "T.Entidade"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 104)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(72, 23)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Actividade"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 80)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 23)
        Me.Label14.TabIndex = 11
        Me.Label14.Text = "Cód.Postal"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 56)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 23)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Localidade"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 23)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Morada"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 176)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 23)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "e-mail"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 200)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 23)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Internet"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tomador"
        '
        'cbTomador
        '
        Me.cbTomador.Location = New System.Drawing.Point(120, 8)
        Me.cbTomador.MaxLength = 255
        Me.cbTomador.Name = "cbTomador"
        Me.cbTomador.pLigacao = Nothing
        Me.cbTomador.pMostraSoCampo2 = False
        Me.cbTomador.pPodeSerNulo = False
        Me.cbTomador.pSelectSQL = " "
        Me.cbTomador.pTamanhoCampo = 4
        Me.cbTomador.pValorInicialCampo1 = Nothing
        Me.cbTomador.pValorInicialCampo2 = Nothing
        Me.cbTomador.pWhereSQL = ""
        Me.cbTomador.Size = New System.Drawing.Size(400, 21)
        Me.cbTomador.TabIndex = 1
        '
        'plConta
        '
        Me.plConta.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                                    Or System.Windows.Forms.AnchorStyles.Right) _
                                   Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.plConta.Controls.Add(Me.Label22)
        Me.plConta.Controls.Add(Me.Label21)
        Me.plConta.Controls.Add(Me.txSaldo)
        Me.plConta.Controls.Add(Me.Label20)
        Me.plConta.Controls.Add(Me.txCredito)
        Me.plConta.Controls.Add(Me.txDebito)
        Me.plConta.Controls.Add(Me.txPagEstornosSin)
        Me.plConta.Controls.Add(Me.txPagPremios)
        Me.plConta.Controls.Add(Me.txEstornosSin)
        Me.plConta.Controls.Add(Me.txPremios)
        Me.plConta.Controls.Add(Me.Label9)
        Me.plConta.Controls.Add(Me.Label8)
        Me.plConta.Controls.Add(Me.Label7)
        Me.plConta.Controls.Add(Me.Label6)
        Me.plConta.Controls.Add(Me.Label5)
        Me.plConta.Controls.Add(Me.Label4)
        Me.plConta.Location = New System.Drawing.Point(184, 64)
        Me.plConta.Name = "plConta"
        Me.plConta.Size = New System.Drawing.Size(424, 252)
        Me.plConta.TabIndex = 15
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(8, 136)
        Me.Label22.Name = "Label22"
        Me.Label22.TabIndex = 15
        Me.Label22.Text = "Situação actual"
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(8, 8)
        Me.Label21.Name = "Label21"
        Me.Label21.TabIndex = 14
        Me.Label21.Text = "Desde inicio"
        '
        'txSaldo
        '
        Me.txSaldo.BackColor = System.Drawing.SystemColors.Control
        Me.txSaldo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txSaldo.Location = New System.Drawing.Point(312, 208)
        Me.txSaldo.Name = "txSaldo"
        Me.txSaldo.pFormato = "N"
        Me.txSaldo.ReadOnly = True
        Me.txSaldo.Size = New System.Drawing.Size(104, 13)
        Me.txSaldo.TabIndex = 13
        Me.txSaldo.Text = ""
        Me.txSaldo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(8, 208)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(144, 23)
        Me.Label20.TabIndex = 12
        Me.Label20.Text = "SALDO (Débito-Crédito)"
        '
        'txCredito
        '
        Me.txCredito.BackColor = System.Drawing.SystemColors.Control
        Me.txCredito.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txCredito.Location = New System.Drawing.Point(312, 184)
        Me.txCredito.Name = "txCredito"
        Me.txCredito.pFormato = "N"
        Me.txCredito.ReadOnly = True
        Me.txCredito.Size = New System.Drawing.Size(104, 13)
        Me.txCredito.TabIndex = 11
        Me.txCredito.Text = ""
        Me.txCredito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txDebito
        '
        Me.txDebito.BackColor = System.Drawing.SystemColors.Control
        Me.txDebito.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txDebito.Location = New System.Drawing.Point(312, 160)
        Me.txDebito.Name = "txDebito"
        Me.txDebito.pFormato = "N"
        Me.txDebito.ReadOnly = True
        Me.txDebito.Size = New System.Drawing.Size(104, 13)
        Me.txDebito.TabIndex = 10
        Me.txDebito.Text = ""
        Me.txDebito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txPagEstornosSin
        '
        Me.txPagEstornosSin.BackColor = System.Drawing.SystemColors.Control
        Me.txPagEstornosSin.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txPagEstornosSin.Location = New System.Drawing.Point(312, 104)
        Me.txPagEstornosSin.Name = "txPagEstornosSin"
        Me.txPagEstornosSin.pFormato = "N"
        Me.txPagEstornosSin.ReadOnly = True
        Me.txPagEstornosSin.Size = New System.Drawing.Size(104, 13)
        Me.txPagEstornosSin.TabIndex = 9
        Me.txPagEstornosSin.Text = ""
        Me.txPagEstornosSin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txPagPremios
        '
        Me.txPagPremios.BackColor = System.Drawing.SystemColors.Control
        Me.txPagPremios.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txPagPremios.Location = New System.Drawing.Point(312, 80)
        Me.txPagPremios.Name = "txPagPremios"
        Me.txPagPremios.pFormato = "N"
        Me.txPagPremios.ReadOnly = True
        Me.txPagPremios.Size = New System.Drawing.Size(104, 13)
        Me.txPagPremios.TabIndex = 8
        Me.txPagPremios.Text = ""
        Me.txPagPremios.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txEstornosSin
        '
        Me.txEstornosSin.BackColor = System.Drawing.SystemColors.Control
        Me.txEstornosSin.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txEstornosSin.Location = New System.Drawing.Point(312, 56)
        Me.txEstornosSin.Name = "txEstornosSin"
        Me.txEstornosSin.pFormato = "N"
        Me.txEstornosSin.ReadOnly = True
        Me.txEstornosSin.Size = New System.Drawing.Size(104, 13)
        Me.txEstornosSin.TabIndex = 7
        Me.txEstornosSin.Text = ""
        Me.txEstornosSin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txPremios
        '
        Me.txPremios.BackColor = System.Drawing.SystemColors.Control
        Me.txPremios.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txPremios.Location = New System.Drawing.Point(312, 32)
        Me.txPremios.Name = "txPremios"
        Me.txPremios.pFormato = "N"
        Me.txPremios.ReadOnly = True
        Me.txPremios.Size = New System.Drawing.Size(104, 13)
        Me.txPremios.TabIndex = 6
        Me.txPremios.Text = ""
        Me.txPremios.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 104)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(296, 23)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Pagamentos efectuados ao tomador (estornos+sinistros)"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 184)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(296, 23)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Valor em dívida ao tomador (estornos+sinistros) - Crédito"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 160)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(288, 23)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Valor em dívida do tomador (prémios) - Débito"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 80)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(248, 23)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Pagamentos efectuados pelo tomador (prémios)"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(208, 23)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "A favor do tomador (estornos+sinistros)"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(168, 23)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "A favor do agente (prémios)"
        '
        'tvSeccoes
        '
        Me.tvSeccoes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                                      Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tvSeccoes.Enabled = False
        Me.tvSeccoes.HideSelection = False
        Me.tvSeccoes.ImageIndex = -1
        Me.tvSeccoes.Location = New System.Drawing.Point(56, 40)
        Me.tvSeccoes.Name = "tvSeccoes"
        Me.tvSeccoes.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("C/Corrente"), New System.Windows.Forms.TreeNode("Informação"), New System.Windows.Forms.TreeNode("Contratos", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Propostas"), New System.Windows.Forms.TreeNode("Apólices")}), New System.Windows.Forms.TreeNode("Recibos", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Prémios"), New System.Windows.Forms.TreeNode("Estornos"), New System.Windows.Forms.TreeNode("Sinistros")}), New System.Windows.Forms.TreeNode("Cobranças", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Prémios"), New System.Windows.Forms.TreeNode("Estornos"), New System.Windows.Forms.TreeNode("Sinistros")}), New System.Windows.Forms.TreeNode("Outros", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Participações"), New System.Windows.Forms.TreeNode("Contactos")})})
        Me.tvSeccoes.Scrollable = False
        Me.tvSeccoes.SelectedImageIndex = -1
        Me.tvSeccoes.Size = New System.Drawing.Size(121, 276)
        Me.tvSeccoes.TabIndex = 3
        '
        'Cadastro
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(612, 350)
        Me.Controls.Add(Me.plConta)
        Me.Controls.Add(Me.plInformacao)
        Me.Controls.Add(Me.tvSeccoes)
        Me.Controls.Add(Me.cbTomador)
        Me.Controls.Add(Me.lvLista)
        Me.Controls.Add(Me.txTextoProcura)
        Me.Controls.Add(Me.btCadastro)
        Me.Controls.Add(Me.lbTitulo)
        Me.Controls.Add(Me.cbCampoProcura)
        Me.Controls.Add(Me.btProcurar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.plFerramentas)
        Me.MinimumSize = New System.Drawing.Size(620, 384)
        Me.Name = "Cadastro"
        Me.Text = "Cadastro completo"
        Me.plFerramentas.ResumeLayout(False)
        Me.plInformacao.ResumeLayout(False)
        Me.plConta.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
