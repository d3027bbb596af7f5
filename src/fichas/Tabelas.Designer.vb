Namespace fichas
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Tabelas
    Inherits seguros.Quaritix.QuaritixForm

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

    Friend WithEvents btConfirmar As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tvEscolha As System.Windows.Forms.TreeView
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents dgGrelha As System.Windows.Forms.DataGrid
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btFechar = New System.Windows.Forms.Button
        Me.btConfirmar = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.dgGrelha = New System.Windows.Forms.DataGrid
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.tvEscolha = New System.Windows.Forms.TreeView
        Me.Panel1.SuspendLayout()
        CType(Me.dgGrelha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btFechar
        '
        Me.btFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(472, 256)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 2
        Me.btFechar.Text = "&Fechar"
        '
        'btConfirmar
        '
        Me.btConfirmar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(392, 256)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 3
        Me.btConfirmar.Text = "&Confirmar"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.dgGrelha)
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.tvEscolha)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(552, 248)
        Me.Panel1.TabIndex = 0
        '
        'dgGrelha
        '
        Me.dgGrelha.CaptionBackColor = System.Drawing.SystemColors.Control
        Me.dgGrelha.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.dgGrelha.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgGrelha.DataMember = ""
        Me.dgGrelha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgGrelha.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgGrelha.Location = New System.Drawing.Point(131, 0)
        Me.dgGrelha.Name = "dgGrelha"
        Me.dgGrelha.Size = New System.Drawing.Size(421, 248)
        Me.dgGrelha.TabIndex = 5
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(128, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 248)
        Me.Splitter1.TabIndex = 4
        Me.Splitter1.TabStop = False
        '
        'tvEscolha
        '
        Me.tvEscolha.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvEscolha.HideSelection = False
        Me.tvEscolha.ImageIndex = -1
        Me.tvEscolha.Location = New System.Drawing.Point(0, 0)
        Me.tvEscolha.Name = "tvEscolha"
        Me.tvEscolha.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Tipos", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Caixa"), New System.Windows.Forms.TreeNode("Cobranças"), New System.Windows.Forms.TreeNode("Colaboradores"), New System.Windows.Forms.TreeNode("Credores"), New System.Windows.Forms.TreeNode("Entidades"), New System.Windows.Forms.TreeNode("Estornos"), New System.Windows.Forms.TreeNode("Prémios"), New System.Windows.Forms.TreeNode("Sinistros"), New System.Windows.Forms.TreeNode("Sinistrados"), New System.Windows.Forms.TreeNode("Participações")}), New System.Windows.Forms.TreeNode("Motivos", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Aprovações"), New System.Windows.Forms.TreeNode("Devoluções"), New System.Windows.Forms.TreeNode("Estornos"), New System.Windows.Forms.TreeNode("Reprovações"), New System.Windows.Forms.TreeNode("Rescisões"), New System.Windows.Forms.TreeNode("Sinistros"), New System.Windows.Forms.TreeNode("Participações")}), New System.Windows.Forms.TreeNode("Propostas/Apólices", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Durações"), New System.Windows.Forms.TreeNode("F.Pagamento")}), New System.Windows.Forms.TreeNode("Outros", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Actividades")})})
        Me.tvEscolha.SelectedImageIndex = -1
        Me.tvEscolha.Size = New System.Drawing.Size(128, 248)
        Me.tvEscolha.TabIndex = 3
        '
        'Tabelas
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(552, 286)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btConfirmar)
        Me.Controls.Add(Me.btFechar)
        Me.MinimumSize = New System.Drawing.Size(304, 160)
        Me.Name = "Tabelas"
        Me.Text = "Tabelas"
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgGrelha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
