Option Explicit On 
Option Strict On

Namespace recursos
Partial Class localizarPasta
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
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btPasta As System.Windows.Forms.Button
    Friend WithEvents txPasta As System.Windows.Forms.TextBox
    Private components As System.ComponentModel.IContainer

    'Required by the Windows Form Designer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(localizarPasta))
        Me.btPasta = New System.Windows.Forms.Button
        Me.txPasta = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'btPasta
        '
        Me.btPasta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btPasta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btPasta.Image = CType(resources.GetObject("btPasta.Image"), System.Drawing.Image)
        Me.btPasta.Location = New System.Drawing.Point(65, 0)
        Me.btPasta.Name = "btPasta"
        Me.btPasta.Size = New System.Drawing.Size(24, 23)
        Me.btPasta.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btPasta, "Localizar pasta")
        '
        'txPasta
        '
        Me.txPasta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txPasta.Location = New System.Drawing.Point(0, 0)
        Me.txPasta.MaxLength = 300
        Me.txPasta.Name = "txPasta"
        Me.txPasta.Size = New System.Drawing.Size(64, 20)
        Me.txPasta.TabIndex = 0
        Me.txPasta.Text = ""
        '
        'localizarPasta
        '
        Me.Controls.Add(Me.btPasta)
        Me.Controls.Add(Me.txPasta)
        Me.Name = "localizarPasta"
        Me.Size = New System.Drawing.Size(89, 23)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
