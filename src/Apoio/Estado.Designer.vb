Namespace Apoio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Estado
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lbEstado As System.Windows.Forms.Label
    Friend WithEvents pbProgresso As System.Windows.Forms.ProgressBar
    Friend WithEvents btCancelar As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lbEstado = New System.Windows.Forms.Label()
        Me.pbProgresso = New System.Windows.Forms.ProgressBar()
        Me.btCancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbEstado
        '
        Me.lbEstado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbEstado.Location = New System.Drawing.Point(0, 0)
        Me.lbEstado.Name = "lbEstado"
        Me.lbEstado.Size = New System.Drawing.Size(192, 77)
        Me.lbEstado.TabIndex = 0
        Me.lbEstado.Text = "Por favor aguarde..."
        Me.lbEstado.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbProgresso
        '
        Me.pbProgresso.Location = New System.Drawing.Point(0, 54)
        Me.pbProgresso.Name = "pbProgresso"
        Me.pbProgresso.Size = New System.Drawing.Size(104, 23)
        Me.pbProgresso.TabIndex = 1
        Me.pbProgresso.Visible = False
        '
        'btCancelar
        '
        Me.btCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancelar.Location = New System.Drawing.Point(112, 54)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.TabIndex = 2
        Me.btCancelar.Text = "&Cancelar"
        Me.btCancelar.Visible = False
        '
        'Estado
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btCancelar
        Me.ClientSize = New System.Drawing.Size(192, 77)
        Me.ControlBox = False
        Me.Controls.Add(Me.btCancelar)
        Me.Controls.Add(Me.pbProgresso)
        Me.Controls.Add(Me.lbEstado)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Estado"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Em processo"
        Me.ResumeLayout(False)

    End Sub

End Class
End namespace
