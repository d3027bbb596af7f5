Namespace Utilitarios
Partial Class ImportarCompanhia
    Inherits Quaritix.QuaritixForm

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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btImportar As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents btAjuda As System.Windows.Forms.Button
    Friend WithEvents btAbrir As System.Windows.Forms.Button
    Friend WithEvents btVerificar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btConfigurarModelos As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lvModelos As Quaritix.QuaritixListView
    Friend WithEvents lfFicheiro As recursos.localizarFicheiro
    Friend WithEvents cmConfigurar As System.Windows.Forms.ContextMenu
    Friend WithEvents miNovo As System.Windows.Forms.MenuItem
    Friend WithEvents miPropriedades As System.Windows.Forms.MenuItem
    Friend WithEvents miApagar As System.Windows.Forms.MenuItem
    Friend WithEvents cmModelos As System.Windows.Forms.ContextMenu
    Friend WithEvents miActualizar As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents lvRegistos As System.Windows.Forms.ListView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbTitulo As System.Windows.Forms.Label
    Friend WithEvents cbSeleccao As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lbTitulo = New System.Windows.Forms.Label
        Me.lvRegistos = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.btImportar = New System.Windows.Forms.Button
        Me.btFechar = New System.Windows.Forms.Button
        Me.btAjuda = New System.Windows.Forms.Button
        Me.btAbrir = New System.Windows.Forms.Button
        Me.btVerificar = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.lvModelos = New seguros.Quaritix.QuaritixListView
        Me.cmModelos = New System.Windows.Forms.ContextMenu
        Me.miActualizar = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.btConfigurarModelos = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.lfFicheiro = New seguros.recursos.localizarFicheiro
        Me.cmConfigurar = New System.Windows.Forms.ContextMenu
        Me.miNovo = New System.Windows.Forms.MenuItem
        Me.miPropriedades = New System.Windows.Forms.MenuItem
        Me.miApagar = New System.Windows.Forms.MenuItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cbSeleccao = New System.Windows.Forms.ComboBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(40, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(216, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Escolha o modelo de importação"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.Location = New System.Drawing.Point(40, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(126, 19)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Ficheiro da companhia"
        '
        'lbTitulo
        '
        Me.lbTitulo.Location = New System.Drawing.Point(40, 16)
        Me.lbTitulo.Name = "lbTitulo"
        Me.lbTitulo.Size = New System.Drawing.Size(560, 23)
        Me.lbTitulo.TabIndex = 3
        Me.lbTitulo.Text = "Registos a importar"
        '
        'lvRegistos
        '
        Me.lvRegistos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvRegistos.CheckBoxes = True
        Me.lvRegistos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvRegistos.FullRowSelect = True
        Me.lvRegistos.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvRegistos.HideSelection = False
        Me.lvRegistos.Location = New System.Drawing.Point(40, 40)
        Me.lvRegistos.MultiSelect = False
        Me.lvRegistos.Name = "lvRegistos"
        Me.lvRegistos.Size = New System.Drawing.Size(560, 152)
        Me.lvRegistos.TabIndex = 0
        Me.lvRegistos.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Estado/Verificação"
        Me.ColumnHeader1.Width = 184
        '
        'btImportar
        '
        Me.btImportar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btImportar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btImportar.Location = New System.Drawing.Point(368, 8)
        Me.btImportar.Name = "btImportar"
        Me.btImportar.TabIndex = 2
        Me.btImportar.Text = "&Importar"
        '
        'btFechar
        '
        Me.btFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(528, 8)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 4
        Me.btFechar.Text = "&Fechar"
        '
        'btAjuda
        '
        Me.btAjuda.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(448, 8)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 3
        Me.btAjuda.Text = "&Ajuda"
        '
        'btAbrir
        '
        Me.btAbrir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAbrir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAbrir.Location = New System.Drawing.Point(448, 134)
        Me.btAbrir.Name = "btAbrir"
        Me.btAbrir.Size = New System.Drawing.Size(152, 23)
        Me.btAbrir.TabIndex = 2
        Me.btAbrir.Text = "A&brir ficheiro de importação"
        '
        'btVerificar
        '
        Me.btVerificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btVerificar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btVerificar.Location = New System.Drawing.Point(288, 8)
        Me.btVerificar.Name = "btVerificar"
        Me.btVerificar.TabIndex = 1
        Me.btVerificar.Text = "&Verificar"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 33)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "1."
        '
        'lvModelos
        '
        Me.lvModelos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvModelos.ContextMenu = Me.cmModelos
        Me.lvModelos.FullRowSelect = True
        Me.lvModelos.HideSelection = False
        Me.lvModelos.Location = New System.Drawing.Point(40, 32)
        Me.lvModelos.MultiSelect = False
        Me.lvModelos.Name = "lvModelos"
        Me.lvModelos.Size = New System.Drawing.Size(560, 94)
        Me.lvModelos.TabIndex = 0
        Me.lvModelos.View = System.Windows.Forms.View.Details
        '
        'cmModelos
        '
        Me.cmModelos.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miActualizar, Me.MenuItem2})
        '
        'miActualizar
        '
        Me.miActualizar.Index = 0
        Me.miActualizar.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.miActualizar.Text = "&Actualizar"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'btConfigurarModelos
        '
        Me.btConfigurarModelos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btConfigurarModelos.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfigurarModelos.Location = New System.Drawing.Point(525, 6)
        Me.btConfigurarModelos.Name = "btConfigurarModelos"
        Me.btConfigurarModelos.Size = New System.Drawing.Size(75, 24)
        Me.btConfigurarModelos.TabIndex = 3
        Me.btConfigurarModelos.Text = "Configurar"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 32)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "2."
        '
        'lfFicheiro
        '
        Me.lfFicheiro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lfFicheiro.Location = New System.Drawing.Point(168, 134)
        Me.lfFicheiro.Name = "lfFicheiro"
        Me.lfFicheiro.pFicheiro = ""
        Me.lfFicheiro.pFiltro = "Todos os ficheiros|*.*"
        Me.lfFicheiro.pMaxCaracteres = 300
        Me.lfFicheiro.pTitulo = "Localizar ficheiro"
        Me.lfFicheiro.Size = New System.Drawing.Size(272, 23)
        Me.lfFicheiro.TabIndex = 1
        '
        'cmConfigurar
        '
        Me.cmConfigurar.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miNovo, Me.miPropriedades, Me.miApagar})
        '
        'miNovo
        '
        Me.miNovo.Index = 0
        Me.miNovo.Text = "&Novo"
        '
        'miPropriedades
        '
        Me.miPropriedades.Index = 1
        Me.miPropriedades.Text = "&Propriedades"
        '
        'miApagar
        '
        Me.miApagar.Index = 2
        Me.miApagar.Shortcut = System.Windows.Forms.Shortcut.Del
        Me.miApagar.Text = "&Apagar"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btAbrir)
        Me.Panel1.Controls.Add(Me.lfFicheiro)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.lvModelos)
        Me.Panel1.Controls.Add(Me.btConfigurarModelos)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(612, 160)
        Me.Panel1.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 160)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(612, 3)
        Me.Splitter1.TabIndex = 18
        Me.Splitter1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lbTitulo)
        Me.Panel2.Controls.Add(Me.lvRegistos)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 163)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(612, 235)
        Me.Panel2.TabIndex = 1
        '
        'cbSeleccao
        '
        Me.cbSeleccao.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbSeleccao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSeleccao.Items.AddRange(New Object() {"Seleccionar todos", "Remover selecção", "Inverter selecção"})
        Me.cbSeleccao.Location = New System.Drawing.Point(40, 8)
        Me.cbSeleccao.Name = "cbSeleccao"
        Me.cbSeleccao.Size = New System.Drawing.Size(152, 21)
        Me.cbSeleccao.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btVerificar)
        Me.Panel3.Controls.Add(Me.btAjuda)
        Me.Panel3.Controls.Add(Me.btFechar)
        Me.Panel3.Controls.Add(Me.btImportar)
        Me.Panel3.Controls.Add(Me.cbSeleccao)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 358)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(612, 40)
        Me.Panel3.TabIndex = 2
        '
        'ImportarCompanhia
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(612, 398)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel1)
        Me.MinimumSize = New System.Drawing.Size(620, 400)
        Me.Name = "ImportarCompanhia"
        Me.ShowInTaskbar = False
        Me.Text = "Importação da companhia"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
