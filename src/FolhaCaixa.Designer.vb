Partial Class FolhaCaixa

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lvLista As Quaritix.QuaritixListView
    Friend WithEvents lbTitulo As System.Windows.Forms.Label
    Friend WithEvents cmMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents miActualizar As System.Windows.Forms.MenuItem
    Friend WithEvents miNovo As System.Windows.Forms.MenuItem
    Friend WithEvents miPropriedades As System.Windows.Forms.MenuItem
    Friend WithEvents miPropriedadesNova As System.Windows.Forms.MenuItem
    Friend WithEvents miImprimir As System.Windows.Forms.MenuItem
    Friend WithEvents miCarta As System.Windows.Forms.MenuItem
    Friend WithEvents miExportarTexto As System.Windows.Forms.MenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txTextoProcura As System.Windows.Forms.TextBox
    Friend WithEvents btProcurar As System.Windows.Forms.Button
    Friend WithEvents cbCampoProcura As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btActualizar As System.Windows.Forms.Button
    Friend WithEvents btCarta As System.Windows.Forms.Button
    Friend WithEvents btNovo As System.Windows.Forms.Button
    Friend WithEvents btPropriedades As System.Windows.Forms.Button
    Friend WithEvents plFerramentas As System.Windows.Forms.Panel
    Friend WithEvents btImprimir As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtDtFolhaCaixa As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbTotal As seguros.Quaritix.QuaritixLabel
    Friend WithEvents btFolhaCaixa As System.Windows.Forms.Button
    Friend WithEvents rbCaixa As System.Windows.Forms.RadioButton
    Friend WithEvents rbPremios As System.Windows.Forms.RadioButton
    Friend WithEvents rbEstornos As System.Windows.Forms.RadioButton
    Friend WithEvents rbSinistros As System.Windows.Forms.RadioButton
    Friend WithEvents btApagar As System.Windows.Forms.Button
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents miApagar As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbDebito As seguros.Quaritix.QuaritixLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbCredito As seguros.Quaritix.QuaritixLabel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbLiquido As seguros.Quaritix.QuaritixLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FolhaCaixa))
        Me.dtDtFolhaCaixa = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rbSinistros = New System.Windows.Forms.RadioButton
        Me.rbEstornos = New System.Windows.Forms.RadioButton
        Me.rbPremios = New System.Windows.Forms.RadioButton
        Me.rbCaixa = New System.Windows.Forms.RadioButton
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
        Me.lbTitulo = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label4 = New System.Windows.Forms.Label
        Me.lbTotal = New seguros.Quaritix.QuaritixLabel
        Me.btFolhaCaixa = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbDebito = New seguros.Quaritix.QuaritixLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.lbLiquido = New seguros.Quaritix.QuaritixLabel
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbCredito = New seguros.Quaritix.QuaritixLabel
        Me.Panel2.SuspendLayout()
        Me.plFerramentas.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtDtFolhaCaixa
        '
        Me.dtDtFolhaCaixa.CustomFormat = ""
        Me.dtDtFolhaCaixa.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDtFolhaCaixa.Location = New System.Drawing.Point(184, 8)
        Me.dtDtFolhaCaixa.Name = "dtDtFolhaCaixa"
        Me.dtDtFolhaCaixa.Size = New System.Drawing.Size(88, 20)
        Me.dtDtFolhaCaixa.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(64, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 23)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Folha de caixa do dia"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.rbSinistros)
        Me.Panel2.Controls.Add(Me.rbEstornos)
        Me.Panel2.Controls.Add(Me.rbPremios)
        Me.Panel2.Controls.Add(Me.rbCaixa)
        Me.Panel2.Location = New System.Drawing.Point(56, 40)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(84, 184)
        Me.Panel2.TabIndex = 2
        '
        'rbSinistros
        '
        Me.rbSinistros.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbSinistros.Location = New System.Drawing.Point(8, 56)
        Me.rbSinistros.Name = "rbSinistros"
        Me.rbSinistros.Size = New System.Drawing.Size(72, 24)
        Me.rbSinistros.TabIndex = 2
        Me.rbSinistros.Text = "Sinistros"
        '
        'rbEstornos
        '
        Me.rbEstornos.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbEstornos.Location = New System.Drawing.Point(8, 32)
        Me.rbEstornos.Name = "rbEstornos"
        Me.rbEstornos.Size = New System.Drawing.Size(72, 24)
        Me.rbEstornos.TabIndex = 1
        Me.rbEstornos.Text = "Estornos"
        '
        'rbPremios
        '
        Me.rbPremios.Checked = True
        Me.rbPremios.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbPremios.Location = New System.Drawing.Point(8, 8)
        Me.rbPremios.Name = "rbPremios"
        Me.rbPremios.Size = New System.Drawing.Size(72, 24)
        Me.rbPremios.TabIndex = 0
        Me.rbPremios.TabStop = True
        Me.rbPremios.Text = "Prémios"
        '
        'rbCaixa
        '
        Me.rbCaixa.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbCaixa.Location = New System.Drawing.Point(8, 80)
        Me.rbCaixa.Name = "rbCaixa"
        Me.rbCaixa.Size = New System.Drawing.Size(72, 24)
        Me.rbCaixa.TabIndex = 3
        Me.rbCaixa.Text = "Caixa"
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
        Me.plFerramentas.Size = New System.Drawing.Size(56, 338)
        Me.plFerramentas.TabIndex = 8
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
        Me.cbCampoProcura.Location = New System.Drawing.Point(184, 312)
        Me.cbCampoProcura.Name = "cbCampoProcura"
        Me.cbCampoProcura.Size = New System.Drawing.Size(144, 21)
        Me.cbCampoProcura.TabIndex = 5
        '
        'btProcurar
        '
        Me.btProcurar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btProcurar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btProcurar.Image = CType(resources.GetObject("btProcurar.Image"), System.Drawing.Image)
        Me.btProcurar.Location = New System.Drawing.Point(480, 312)
        Me.btProcurar.Name = "btProcurar"
        Me.btProcurar.Size = New System.Drawing.Size(23, 23)
        Me.btProcurar.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btProcurar, "Procurar texto")
        '
        'txTextoProcura
        '
        Me.txTextoProcura.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txTextoProcura.Location = New System.Drawing.Point(336, 312)
        Me.txTextoProcura.MaxLength = 200
        Me.txTextoProcura.Name = "txTextoProcura"
        Me.txTextoProcura.Size = New System.Drawing.Size(136, 20)
        Me.txTextoProcura.TabIndex = 6
        Me.txTextoProcura.Text = ""
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(64, 312)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 23)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Procurar texto na lista"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lvLista
        '
        Me.lvLista.AllowColumnReorder = True
        Me.lvLista.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvLista.ContextMenu = Me.cmMenu
        Me.lvLista.FullRowSelect = True
        Me.lvLista.HideSelection = False
        Me.lvLista.Location = New System.Drawing.Point(144, 64)
        Me.lvLista.Name = "lvLista"
        Me.lvLista.Size = New System.Drawing.Size(464, 160)
        Me.lvLista.TabIndex = 3
        Me.lvLista.View = System.Windows.Forms.View.Details
        '
        'cmMenu
        '
        Me.cmMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miActualizar, Me.MenuItem9, Me.miNovo, Me.miPropriedades, Me.miPropriedadesNova, Me.MenuItem1, Me.miApagar, Me.MenuItem4, Me.miImprimir, Me.miCarta, Me.miExportarTexto})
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
        'lbTitulo
        '
        Me.lbTitulo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTitulo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbTitulo.Location = New System.Drawing.Point(144, 40)
        Me.lbTitulo.Name = "lbTitulo"
        Me.lbTitulo.Size = New System.Drawing.Size(464, 23)
        Me.lbTitulo.TabIndex = 6
        Me.lbTitulo.Text = "Titulo"
        Me.lbTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 23)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Soma de controlo"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbTotal
        '
        Me.lbTotal.BackColor = System.Drawing.SystemColors.Info
        Me.lbTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbTotal.Location = New System.Drawing.Point(8, 40)
        Me.lbTotal.Name = "lbTotal"
        Me.lbTotal.pFormato = "N"
        Me.lbTotal.Size = New System.Drawing.Size(120, 23)
        Me.lbTotal.TabIndex = 0
        Me.lbTotal.Text = "0,00"
        Me.lbTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btFolhaCaixa
        '
        Me.btFolhaCaixa.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFolhaCaixa.Location = New System.Drawing.Point(278, 6)
        Me.btFolhaCaixa.Name = "btFolhaCaixa"
        Me.btFolhaCaixa.TabIndex = 1
        Me.btFolhaCaixa.Text = "&Ver resumo"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(288, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 23)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Débito (Companhia)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbDebito
        '
        Me.lbDebito.BackColor = System.Drawing.SystemColors.Info
        Me.lbDebito.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDebito.Location = New System.Drawing.Point(288, 40)
        Me.lbDebito.Name = "lbDebito"
        Me.lbDebito.pFormato = "N"
        Me.lbDebito.Size = New System.Drawing.Size(120, 23)
        Me.lbDebito.TabIndex = 1
        Me.lbDebito.Text = "0,00"
        Me.lbDebito.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lbLiquido)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lbCredito)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lbTotal)
        Me.GroupBox1.Controls.Add(Me.lbDebito)
        Me.GroupBox1.Location = New System.Drawing.Point(64, 232)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(544, 72)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Totais da folha de caixa"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(136, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 23)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Líquido (Déb-Créd)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbLiquido
        '
        Me.lbLiquido.BackColor = System.Drawing.SystemColors.Info
        Me.lbLiquido.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbLiquido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLiquido.Location = New System.Drawing.Point(136, 40)
        Me.lbLiquido.Name = "lbLiquido"
        Me.lbLiquido.pFormato = "N"
        Me.lbLiquido.Size = New System.Drawing.Size(120, 23)
        Me.lbLiquido.TabIndex = 18
        Me.lbLiquido.Text = "0,00"
        Me.lbLiquido.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(416, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 23)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Crédito (Mediador)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbCredito
        '
        Me.lbCredito.BackColor = System.Drawing.SystemColors.Info
        Me.lbCredito.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbCredito.Location = New System.Drawing.Point(416, 40)
        Me.lbCredito.Name = "lbCredito"
        Me.lbCredito.pFormato = "N"
        Me.lbCredito.Size = New System.Drawing.Size(120, 23)
        Me.lbCredito.TabIndex = 16
        Me.lbCredito.Text = "0,00"
        Me.lbCredito.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FolhaCaixa
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(612, 338)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btFolhaCaixa)
        Me.Controls.Add(Me.lbTitulo)
        Me.Controls.Add(Me.lvLista)
        Me.Controls.Add(Me.dtDtFolhaCaixa)
        Me.Controls.Add(Me.txTextoProcura)
        Me.Controls.Add(Me.cbCampoProcura)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.btProcurar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.plFerramentas)
        Me.MinimumSize = New System.Drawing.Size(620, 360)
        Me.Name = "FolhaCaixa"
        Me.Text = "Folha de caixa"
        Me.Panel2.ResumeLayout(False)
        Me.plFerramentas.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
