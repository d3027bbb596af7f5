Namespace Apoio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class variavel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txValor As System.Windows.Forms.TextBox
    Friend WithEvents lbCampo As System.Windows.Forms.Label
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btCancelar As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbOperacao As System.Windows.Forms.Label
    Friend WithEvents lbDescricao As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbDescricao = New System.Windows.Forms.Label
        Me.txValor = New System.Windows.Forms.TextBox
        Me.lbCampo = New System.Windows.Forms.Label
        Me.lbOperacao = New System.Windows.Forms.Label
        Me.btOk = New System.Windows.Forms.Button
        Me.btCancelar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lbDescricao
        '
        Me.lbDescricao.Location = New System.Drawing.Point(8, 8)
        Me.lbDescricao.Name = "lbDescricao"
        Me.lbDescricao.Size = New System.Drawing.Size(264, 23)
        Me.lbDescricao.TabIndex = 0
        Me.lbDescricao.Text = "Indique o texto para o campo:"
        '
        'txValor
        '
        Me.txValor.Location = New System.Drawing.Point(88, 56)
        Me.txValor.MaxLength = 255
        Me.txValor.Name = "txValor"
        Me.txValor.Size = New System.Drawing.Size(184, 20)
        Me.txValor.TabIndex = 0
        Me.txValor.Text = ""
        '
        'lbCampo
        '
        Me.lbCampo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCampo.Location = New System.Drawing.Point(8, 32)
        Me.lbCampo.Name = "lbCampo"
        Me.lbCampo.Size = New System.Drawing.Size(256, 16)
        Me.lbCampo.TabIndex = 2
        '
        'lbOperacao
        '
        Me.lbOperacao.Location = New System.Drawing.Point(8, 56)
        Me.lbOperacao.Name = "lbOperacao"
        Me.lbOperacao.Size = New System.Drawing.Size(80, 40)
        Me.lbOperacao.TabIndex = 3
        '
        'btOk
        '
        Me.btOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btOk.Location = New System.Drawing.Point(120, 88)
        Me.btOk.Name = "btOk"
        Me.btOk.TabIndex = 1
        Me.btOk.Text = "&Confirmar"
        '
        'btCancelar
        '
        Me.btCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancelar.Location = New System.Drawing.Point(200, 88)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.TabIndex = 2
        Me.btCancelar.Text = "C&ancelar"
        '
        'variavel
        '
        Me.AcceptButton = Me.btOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btCancelar
        Me.ClientSize = New System.Drawing.Size(282, 119)
        Me.Controls.Add(Me.btCancelar)
        Me.Controls.Add(Me.btOk)
        Me.Controls.Add(Me.lbOperacao)
        Me.Controls.Add(Me.lbCampo)
        Me.Controls.Add(Me.txValor)
        Me.Controls.Add(Me.lbDescricao)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "variavel"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Receber parâmetro"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
