Namespace Apoio
Partial Class Erro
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents btDetalhe As System.Windows.Forms.Button
    Friend WithEvents txDetalhes As System.Windows.Forms.TextBox
    Friend WithEvents pcIcon As System.Windows.Forms.PictureBox
    Friend WithEvents txMensagem As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btFechar = New System.Windows.Forms.Button()
        Me.btDetalhe = New System.Windows.Forms.Button()
        Me.txDetalhes = New System.Windows.Forms.TextBox()
        Me.pcIcon = New System.Windows.Forms.PictureBox()
        Me.txMensagem = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btFechar
        '
        Me.btFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(232, 88)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 0
        Me.btFechar.Text = "Fechar"
        '
        'btDetalhe
        '
        Me.btDetalhe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDetalhe.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btDetalhe.Location = New System.Drawing.Point(152, 88)
        Me.btDetalhe.Name = "btDetalhe"
        Me.btDetalhe.TabIndex = 1
        Me.btDetalhe.Text = "Ver detalhe"
        '
        'txDetalhes
        '
        Me.txDetalhes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txDetalhes.BackColor = System.Drawing.SystemColors.Control
        Me.txDetalhes.Location = New System.Drawing.Point(8, 120)
        Me.txDetalhes.Multiline = True
        Me.txDetalhes.Name = "txDetalhes"
        Me.txDetalhes.ReadOnly = True
        Me.txDetalhes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txDetalhes.Size = New System.Drawing.Size(296, 158)
        Me.txDetalhes.TabIndex = 2
        Me.txDetalhes.Text = ""
        Me.txDetalhes.Visible = False
        '
        'pcIcon
        '
        Me.pcIcon.Location = New System.Drawing.Point(8, 8)
        Me.pcIcon.Name = "pcIcon"
        Me.pcIcon.Size = New System.Drawing.Size(32, 32)
        Me.pcIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pcIcon.TabIndex = 4
        Me.pcIcon.TabStop = False
        '
        'txMensagem
        '
        Me.txMensagem.BackColor = System.Drawing.SystemColors.Control
        Me.txMensagem.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txMensagem.Location = New System.Drawing.Point(64, 8)
        Me.txMensagem.Multiline = True
        Me.txMensagem.Name = "txMensagem"
        Me.txMensagem.ReadOnly = True
        Me.txMensagem.Size = New System.Drawing.Size(240, 72)
        Me.txMensagem.TabIndex = 3
        Me.txMensagem.Text = ""
        '
        'Erro
        '
        Me.AcceptButton = Me.btFechar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(314, 286)
        Me.Controls.Add(Me.txMensagem)
        Me.Controls.Add(Me.pcIcon)
        Me.Controls.Add(Me.txDetalhes)
        Me.Controls.Add(Me.btDetalhe)
        Me.Controls.Add(Me.btFechar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(314, 152)
        Me.Name = "Erro"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mensagem"
        Me.ResumeLayout(False)

    End Sub

End Class

End Namespace
