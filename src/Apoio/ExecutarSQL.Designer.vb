Namespace Apoio
Partial Class ExecutarSQL
    Friend WithEvents txSQL As System.Windows.Forms.TextBox
    Friend WithEvents btExecutar As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer.
    Private components As System.ComponentModel.IContainer

    'Dispose is required by the Windows Form Designer
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txSQL = New System.Windows.Forms.TextBox
        Me.btExecutar = New System.Windows.Forms.Button
        Me.btFechar = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txSQL
        '
        Me.txSQL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txSQL.Location = New System.Drawing.Point(8, 48)
        Me.txSQL.Multiline = True
        Me.txSQL.Name = "txSQL"
        Me.txSQL.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txSQL.Size = New System.Drawing.Size(448, 136)
        Me.txSQL.TabIndex = 0
        Me.txSQL.Text = ""
        Me.txSQL.WordWrap = False
        '
        'btExecutar
        '
        Me.btExecutar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btExecutar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btExecutar.Location = New System.Drawing.Point(304, 192)
        Me.btExecutar.Name = "btExecutar"
        Me.btExecutar.TabIndex = 1
        Me.btExecutar.Text = "&Executar"
        '
        'btFechar
        '
        Me.btFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(384, 192)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 2
        Me.btFechar.Text = "&Fechar"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(440, 32)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Utilize esta funcionar para executar comandos de SQL do tipo Insert, Update e Del" & _
        "ete. É necessário possuir conhecimentos de SQL."
        '
        'ExecutarSQL
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(464, 222)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btFechar)
        Me.Controls.Add(Me.btExecutar)
        Me.Controls.Add(Me.txSQL)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(472, 256)
        Me.Name = "ExecutarSQL"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Executar SQL"
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
