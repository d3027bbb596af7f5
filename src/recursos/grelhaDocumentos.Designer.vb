Namespace recursos
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class grelhaDocumentos
    Inherits System.Windows.Forms.UserControl

    'grelhaDocumentos overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Código gerado pelo Windows Form Designer "

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dgGrelha As System.Windows.Forms.DataGrid
    Friend WithEvents ttAjuda As System.Windows.Forms.ToolTip
    Friend WithEvents btAbrir As System.Windows.Forms.Button
    Friend WithEvents btImportar As System.Windows.Forms.Button
    'NOTA: o procedimento que se segue é obrigatório para o Windows Form Designer
    'Pode ser modificado utilizando o Windows Form Designer. 
    'Não o modifique utilizando o editor de código.
    Friend WithEvents btExportar As System.Windows.Forms.Button
    Friend WithEvents btApagar As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(grelhaDocumentos))
        Me.dgGrelha = New System.Windows.Forms.DataGrid()
        Me.btAbrir = New System.Windows.Forms.Button()
        Me.ttAjuda = New System.Windows.Forms.ToolTip(Me.components)
        Me.btImportar = New System.Windows.Forms.Button()
        Me.btExportar = New System.Windows.Forms.Button()
        Me.btApagar = New System.Windows.Forms.Button()
        CType(Me.dgGrelha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgGrelha
        '
        Me.dgGrelha.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgGrelha.CaptionVisible = False
        Me.dgGrelha.DataMember = ""
        Me.dgGrelha.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgGrelha.Name = "dgGrelha"
        Me.dgGrelha.Size = New System.Drawing.Size(208, 104)
        Me.dgGrelha.TabIndex = 0
        '
        'btAbrir
        '
        Me.btAbrir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAbrir.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btAbrir.Image = CType(resources.GetObject("btAbrir.Image"), System.Drawing.Image)
        Me.btAbrir.Location = New System.Drawing.Point(216, 0)
        Me.btAbrir.Name = "btAbrir"
        Me.btAbrir.Size = New System.Drawing.Size(23, 23)
        Me.btAbrir.TabIndex = 1
        Me.ttAjuda.SetToolTip(Me.btAbrir, "Abrir ficheiro")
        '
        'btImportar
        '
        Me.btImportar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btImportar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btImportar.Image = CType(resources.GetObject("btImportar.Image"), System.Drawing.Image)
        Me.btImportar.Location = New System.Drawing.Point(216, 24)
        Me.btImportar.Name = "btImportar"
        Me.btImportar.Size = New System.Drawing.Size(23, 23)
        Me.btImportar.TabIndex = 2
        Me.ttAjuda.SetToolTip(Me.btImportar, "Importar ficheiro")
        '
        'btExportar
        '
        Me.btExportar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btExportar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btExportar.Image = CType(resources.GetObject("btExportar.Image"), System.Drawing.Image)
        Me.btExportar.Location = New System.Drawing.Point(216, 48)
        Me.btExportar.Name = "btExportar"
        Me.btExportar.Size = New System.Drawing.Size(23, 23)
        Me.btExportar.TabIndex = 3
        Me.ttAjuda.SetToolTip(Me.btExportar, "Exportar ficheiro")
        '
        'btApagar
        '
        Me.btApagar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btApagar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btApagar.Image = CType(resources.GetObject("btApagar.Image"), System.Drawing.Image)
        Me.btApagar.Location = New System.Drawing.Point(216, 72)
        Me.btApagar.Name = "btApagar"
        Me.btApagar.Size = New System.Drawing.Size(23, 23)
        Me.btApagar.TabIndex = 4
        Me.ttAjuda.SetToolTip(Me.btApagar, "Apagar ficheiro")
        '
        'grelhaDocumentos
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btApagar, Me.btExportar, Me.btImportar, Me.btAbrir, Me.dgGrelha})
        Me.Name = "grelhaDocumentos"
        Me.Size = New System.Drawing.Size(240, 104)
        CType(Me.dgGrelha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
