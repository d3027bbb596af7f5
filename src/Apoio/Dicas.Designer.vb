Namespace Apoio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dicas
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txTexto As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txTexto = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'txTexto
        '
        Me.txTexto.BackColor = System.Drawing.SystemColors.Info
        Me.txTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txTexto.Location = New System.Drawing.Point(0, 0)
        Me.txTexto.Multiline = True
        Me.txTexto.Name = "txTexto"
        Me.txTexto.ReadOnly = True
        Me.txTexto.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txTexto.Size = New System.Drawing.Size(232, 86)
        Me.txTexto.TabIndex = 0
        Me.txTexto.Text = ""
        '
        'Dicas
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(232, 86)
        Me.Controls.Add(Me.txTexto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(72, 64)
        Me.Name = "Dicas"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Dicas"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
