Namespace Apoio
Partial Class relatorios
    Inherits seguros.Quaritix.QuaritixForm

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btImprimir As System.Windows.Forms.Button
    Friend WithEvents btConfigurar As System.Windows.Forms.Button
    Friend WithEvents miNovo As System.Windows.Forms.MenuItem
    Friend WithEvents miPropriedades As System.Windows.Forms.MenuItem
    Friend WithEvents miApagar As System.Windows.Forms.MenuItem
    Friend WithEvents cmConfigurar As System.Windows.Forms.ContextMenu
    Friend WithEvents lvLista As Quaritix.QuaritixListView
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents miImprimirNovaJanela As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents btAjuda As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents miImprimir As System.Windows.Forms.MenuItem
    Friend WithEvents miActualizar As System.Windows.Forms.MenuItem
    Friend WithEvents cmLista As System.Windows.Forms.ContextMenu

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btCancelar = New System.Windows.Forms.Button
        Me.btImprimir = New System.Windows.Forms.Button
        Me.btConfigurar = New System.Windows.Forms.Button
        Me.cmConfigurar = New System.Windows.Forms.ContextMenu
        Me.miNovo = New System.Windows.Forms.MenuItem
        Me.miPropriedades = New System.Windows.Forms.MenuItem
        Me.miApagar = New System.Windows.Forms.MenuItem
        Me.lvLista = New seguros.Quaritix.QuaritixListView
        Me.cmLista = New System.Windows.Forms.ContextMenu
        Me.miActualizar = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.miImprimir = New System.Windows.Forms.MenuItem
        Me.miImprimirNovaJanela = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.btAjuda = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btCancelar
        '
        Me.btCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancelar.Location = New System.Drawing.Point(341, 256)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.TabIndex = 4
        Me.btCancelar.Text = "&Cancelar"
        '
        'btImprimir
        '
        Me.btImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btImprimir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btImprimir.Location = New System.Drawing.Point(101, 256)
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.TabIndex = 1
        Me.btImprimir.Text = "&Imprimir"
        '
        'btConfigurar
        '
        Me.btConfigurar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btConfigurar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfigurar.Location = New System.Drawing.Point(261, 256)
        Me.btConfigurar.Name = "btConfigurar"
        Me.btConfigurar.TabIndex = 3
        Me.btConfigurar.Text = "&Configurar"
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
        'lvLista
        '
        Me.lvLista.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvLista.ContextMenu = Me.cmLista
        Me.lvLista.FullRowSelect = True
        Me.lvLista.HideSelection = False
        Me.lvLista.Location = New System.Drawing.Point(8, 32)
        Me.lvLista.Name = "lvLista"
        Me.lvLista.Size = New System.Drawing.Size(408, 216)
        Me.lvLista.TabIndex = 0
        Me.lvLista.View = System.Windows.Forms.View.Details
        '
        'cmLista
        '
        Me.cmLista.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miActualizar, Me.MenuItem5, Me.miImprimir, Me.miImprimirNovaJanela, Me.MenuItem3})
        '
        'miActualizar
        '
        Me.miActualizar.Index = 0
        Me.miActualizar.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.miActualizar.Text = "&Actualizar"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 1
        Me.MenuItem5.Text = "-"
        '
        'miImprimir
        '
        Me.miImprimir.DefaultItem = True
        Me.miImprimir.Index = 2
        Me.miImprimir.Text = "&Imprimir"
        '
        'miImprimirNovaJanela
        '
        Me.miImprimirNovaJanela.Index = 3
        Me.miImprimirNovaJanela.Text = "Imprimir em &nova janela"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 4
        Me.MenuItem3.Text = "-"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 23)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Relatórios disponíveis"
        '
        'btAjuda
        '
        Me.btAjuda.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(181, 256)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 2
        Me.btAjuda.Text = "&Ajuda"
        '
        'relatorios
        '
        Me.AcceptButton = Me.btImprimir
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btCancelar
        Me.ClientSize = New System.Drawing.Size(424, 290)
        Me.Controls.Add(Me.btAjuda)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lvLista)
        Me.Controls.Add(Me.btConfigurar)
        Me.Controls.Add(Me.btImprimir)
        Me.Controls.Add(Me.btCancelar)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(432, 320)
        Me.Name = "relatorios"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Relatórios"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
