Namespace recursos
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class grelhaModelosImportacao
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents dgGrelha As System.Windows.Forms.DataGrid
    Friend WithEvents ttAjuda As System.Windows.Forms.ToolTip

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(grelhaModelosImportacao))
        Me.dgGrelha = New System.Windows.Forms.DataGrid()
        Me.ttAjuda = New System.Windows.Forms.ToolTip(Me.components)
        Me.btSetaBaixo = New System.Windows.Forms.Button()
        Me.btSetaCima = New System.Windows.Forms.Button()
        Me.btApagaLinha = New System.Windows.Forms.Button()
        Me.btLimpaFiltro = New System.Windows.Forms.Button()
        CType(Me.dgGrelha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgGrelha
        '
        Me.dgGrelha.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgGrelha.CaptionVisible = False
        Me.dgGrelha.DataMember = ""
        Me.dgGrelha.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgGrelha.Location = New System.Drawing.Point(0, 0)
        Me.dgGrelha.Name = "dgGrelha"
        Me.dgGrelha.Size = New System.Drawing.Size(208, 104)
        Me.dgGrelha.TabIndex = 0
        '
        'btSetaBaixo
        '
        Me.btSetaBaixo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSetaBaixo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btSetaBaixo.Image = CType(resources.GetObject("btSetaBaixo.Image"), System.Drawing.Image)
        Me.btSetaBaixo.Location = New System.Drawing.Point(216, 24)
        Me.btSetaBaixo.Name = "btSetaBaixo"
        Me.btSetaBaixo.Size = New System.Drawing.Size(23, 23)
        Me.btSetaBaixo.TabIndex = 2
        Me.ttAjuda.SetToolTip(Me.btSetaBaixo, "Move linha para baixo")
        '
        'btSetaCima
        '
        Me.btSetaCima.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSetaCima.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btSetaCima.Image = CType(resources.GetObject("btSetaCima.Image"), System.Drawing.Image)
        Me.btSetaCima.Location = New System.Drawing.Point(216, 0)
        Me.btSetaCima.Name = "btSetaCima"
        Me.btSetaCima.Size = New System.Drawing.Size(23, 23)
        Me.btSetaCima.TabIndex = 1
        Me.ttAjuda.SetToolTip(Me.btSetaCima, "Move linha para cima")
        '
        'btApagaLinha
        '
        Me.btApagaLinha.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btApagaLinha.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btApagaLinha.Image = CType(resources.GetObject("btApagaLinha.Image"), System.Drawing.Image)
        Me.btApagaLinha.Location = New System.Drawing.Point(216, 48)
        Me.btApagaLinha.Name = "btApagaLinha"
        Me.btApagaLinha.Size = New System.Drawing.Size(23, 23)
        Me.btApagaLinha.TabIndex = 3
        Me.ttAjuda.SetToolTip(Me.btApagaLinha, "Apagar linha")
        '
        'btLimpaFiltro
        '
        Me.btLimpaFiltro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btLimpaFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btLimpaFiltro.Image = CType(resources.GetObject("btLimpaFiltro.Image"), System.Drawing.Image)
        Me.btLimpaFiltro.Location = New System.Drawing.Point(216, 72)
        Me.btLimpaFiltro.Name = "btLimpaFiltro"
        Me.btLimpaFiltro.Size = New System.Drawing.Size(23, 23)
        Me.btLimpaFiltro.TabIndex = 4
        Me.ttAjuda.SetToolTip(Me.btLimpaFiltro, "Apagar tudo")
        '
        'grelhaModelosImportacao
        '
        Me.Controls.Add(Me.btSetaBaixo)
        Me.Controls.Add(Me.btSetaCima)
        Me.Controls.Add(Me.btApagaLinha)
        Me.Controls.Add(Me.btLimpaFiltro)
        Me.Controls.Add(Me.dgGrelha)
        Me.Name = "grelhaModelosImportacao"
        Me.Size = New System.Drawing.Size(240, 104)
        CType(Me.dgGrelha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btSetaBaixo As System.Windows.Forms.Button
    Friend WithEvents btSetaCima As System.Windows.Forms.Button
    Friend WithEvents btApagaLinha As System.Windows.Forms.Button
    Friend WithEvents btLimpaFiltro As System.Windows.Forms.Button
End Class
End Namespace
