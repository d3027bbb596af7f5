Namespace recursos
Partial Class fmAgenda
    Inherits seguros.Quaritix.QuaritixForm

    Friend WithEvents lvLista As seguros.Quaritix.QuaritixListView
    Friend WithEvents lbTitulo As System.Windows.Forms.Label
    Friend WithEvents cmMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents miActualizar As System.Windows.Forms.MenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txTextoProcura As System.Windows.Forms.TextBox
    Friend WithEvents btProcurar As System.Windows.Forms.Button
    Friend WithEvents cbCampoProcura As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btActualizar As System.Windows.Forms.Button
    Friend WithEvents plFerramentas As System.Windows.Forms.Panel
    Friend WithEvents btApagar As System.Windows.Forms.Button
    Friend WithEvents miApagar As System.Windows.Forms.MenuItem
    Friend WithEvents btAbrir As System.Windows.Forms.Button
    Friend WithEvents btAgenda As System.Windows.Forms.Button
    Friend WithEvents miAbrir As System.Windows.Forms.MenuItem
    Friend WithEvents miAbrirNova As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents miSeparador As System.Windows.Forms.MenuItem
    Friend WithEvents miRetirarAgenda As System.Windows.Forms.MenuItem

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'OBS: The following procedure is required by the Windows Form Designer
    'it can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private components As System.ComponentModel.IContainer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Resr As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(fmAgenda))
        Me.plFerramentas = New System.Windows.Forms.Panel
        Me.btApagar = New System.Windows.Forms.Button
        Me.btAbrir = New System.Windows.Forms.Button
        Me.btAgenda = New System.Windows.Forms.Button
        Me.btActualizar = New System.Windows.Forms.Button
        Me.cbCampoProcura = New System.Windows.Forms.ComboBox
        Me.btProcurar = New System.Windows.Forms.Button
        Me.txTextoProcura = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lvLista = New seguros.Quaritix.QuaritixListView
        Me.cmMenu = New System.Windows.Forms.ContextMenu
        Me.miActualizar = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.miAbrir = New System.Windows.Forms.MenuItem
        Me.miAbrirNova = New System.Windows.Forms.MenuItem
        Me.miSeparador = New System.Windows.Forms.MenuItem
        Me.miRetirarAgenda = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.miApagar = New System.Windows.Forms.MenuItem
        Me.lbTitulo = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.plFerramentas.SuspendLayout()
        Me.SuspendLayout()
        '
        'plFerramentas
        '
        Me.plFerramentas.Controls.Add(Me.btApagar)
        Me.plFerramentas.Controls.Add(Me.btAbrir)
        Me.plFerramentas.Controls.Add(Me.btAgenda)
        Me.plFerramentas.Controls.Add(Me.btActualizar)
        Me.plFerramentas.Dock = System.Windows.Forms.DockStyle.Left
        Me.plFerramentas.Location = New System.Drawing.Point(0, 0)
        Me.plFerramentas.Name = "plFerramentas"
        Me.plFerramentas.Size = New System.Drawing.Size(56, 330)
        Me.plFerramentas.TabIndex = 6
        '
        'btApagar
        '
        Me.btApagar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btApagar.Image = CType(Resr.GetObject("btApagar.Image"), System.Drawing.Image)
        Me.btApagar.Location = New System.Drawing.Point(8, 128)
        Me.btApagar.Name = "btApagar"
        Me.btApagar.Size = New System.Drawing.Size(39, 36)
        Me.btApagar.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btApagar, "Apagar filtro")
        '
        'btAbrir
        '
        Me.btAbrir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btAbrir.Image = CType(Resr.GetObject("btAbrir.Image"), System.Drawing.Image)
        Me.btAbrir.Location = New System.Drawing.Point(8, 8)
        Me.btAbrir.Name = "btAbrir"
        Me.btAbrir.Size = New System.Drawing.Size(39, 36)
        Me.btAbrir.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.btAbrir, "Abrir filtro")
        '
        'btAgenda
        '
        Me.btAgenda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btAgenda.Image = CType(Resr.GetObject("btAgenda.Image"), System.Drawing.Image)
        Me.btAgenda.Location = New System.Drawing.Point(8, 88)
        Me.btAgenda.Name = "btAgenda"
        Me.btAgenda.Size = New System.Drawing.Size(39, 36)
        Me.btAgenda.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btAgenda, "Retirar da agenda")
        '
        'btActualizar
        '
        Me.btActualizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btActualizar.Image = CType(Resr.GetObject("btActualizar.Image"), System.Drawing.Image)
        Me.btActualizar.Location = New System.Drawing.Point(8, 48)
        Me.btActualizar.Name = "btActualizar"
        Me.btActualizar.Size = New System.Drawing.Size(39, 36)
        Me.btActualizar.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btActualizar, "Actualizar")
        '
        'cbCampoProcura
        '
        Me.cbCampoProcura.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbCampoProcura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCampoProcura.Location = New System.Drawing.Point(184, 304)
        Me.cbCampoProcura.Name = "cbCampoProcura"
        Me.cbCampoProcura.Size = New System.Drawing.Size(144, 21)
        Me.cbCampoProcura.TabIndex = 3
        '
        'btProcurar
        '
        Me.btProcurar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btProcurar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btProcurar.Image = CType(Resr.GetObject("btProcurar.Image"), System.Drawing.Image)
        Me.btProcurar.Location = New System.Drawing.Point(480, 304)
        Me.btProcurar.Name = "btProcurar"
        Me.btProcurar.Size = New System.Drawing.Size(23, 23)
        Me.btProcurar.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btProcurar, "Procurar texto")
        '
        'txTextoProcura
        '
        Me.txTextoProcura.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txTextoProcura.Location = New System.Drawing.Point(336, 304)
        Me.txTextoProcura.MaxLength = 200
        Me.txTextoProcura.Name = "txTextoProcura"
        Me.txTextoProcura.Size = New System.Drawing.Size(136, 20)
        Me.txTextoProcura.TabIndex = 4
        Me.txTextoProcura.Text = ""
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(64, 304)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 23)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Procurar texto na lista"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lvLista
        '
        Me.lvLista.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvLista.ContextMenu = Me.cmMenu
        Me.lvLista.FullRowSelect = True
        Me.lvLista.HideSelection = False
        Me.lvLista.Location = New System.Drawing.Point(56, 32)
        Me.lvLista.Name = "lvLista"
        Me.lvLista.Size = New System.Drawing.Size(452, 264)
        Me.lvLista.TabIndex = 0
        Me.lvLista.View = System.Windows.Forms.View.Details
        '
        'cmMenu
        '
        Me.cmMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miActualizar, Me.MenuItem9, Me.miAbrir, Me.miAbrirNova, Me.miSeparador, Me.miRetirarAgenda, Me.MenuItem3, Me.miApagar})
        '
        'miActualizar
        '
        Me.miActualizar.Index = 0
        Me.miActualizar.Text = "&Actualizar"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 1
        Me.MenuItem9.Text = "-"
        '
        'miAbrir
        '
        Me.miAbrir.DefaultItem = True
        Me.miAbrir.Index = 2
        Me.miAbrir.Text = "&Abrir"
        '
        'miAbrirNova
        '
        Me.miAbrirNova.Index = 3
        Me.miAbrirNova.Text = "Abrir em nova &janela"
        '
        'miSeparador
        '
        Me.miSeparador.Index = 4
        Me.miSeparador.Text = "-"
        '
        'miRetirarAgenda
        '
        Me.miRetirarAgenda.Index = 5
        Me.miRetirarAgenda.Text = "&Retirar da agenda"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 6
        Me.MenuItem3.Text = "-"
        '
        'miApagar
        '
        Me.miApagar.Index = 7
        Me.miApagar.Text = "A&pagar"
        '
        'lbTitulo
        '
        Me.lbTitulo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTitulo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbTitulo.Location = New System.Drawing.Point(56, 8)
        Me.lbTitulo.Name = "lbTitulo"
        Me.lbTitulo.Size = New System.Drawing.Size(452, 23)
        Me.lbTitulo.TabIndex = 6
        Me.lbTitulo.Text = "Lista de filtros com resultados"
        Me.lbTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fmAgenda
        '
        Me.AcceptButton = Me.btProcurar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(512, 330)
        Me.Controls.Add(Me.lbTitulo)
        Me.Controls.Add(Me.lvLista)
        Me.Controls.Add(Me.txTextoProcura)
        Me.Controls.Add(Me.cbCampoProcura)
        Me.Controls.Add(Me.btProcurar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.plFerramentas)
        Me.MinimumSize = New System.Drawing.Size(520, 200)
        Me.Name = "fmAgenda"
        Me.Text = "Agenda de filtros"
        Me.plFerramentas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
