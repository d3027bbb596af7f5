Namespace Apoio
Partial Class EscolherPrestacoes
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents lbTipo As System.Windows.Forms.Label
    Friend WithEvents txIDPrestacao As System.Windows.Forms.TextBox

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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btOk = New System.Windows.Forms.Button
        Me.btCancelar = New System.Windows.Forms.Button
        Me.lbTipo = New System.Windows.Forms.Label
        Me.txIDPrestacao = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(296, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Escolha a prestação de contas para incluir (o)s registo(s)"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Tipo recibos"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Prestação"
        '
        'btOk
        '
        Me.btOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btOk.Location = New System.Drawing.Point(144, 128)
        Me.btOk.Name = "btOk"
        Me.btOk.TabIndex = 5
        Me.btOk.Text = "&Confirmar"
        '
        'btCancelar
        '
        Me.btCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancelar.Location = New System.Drawing.Point(224, 128)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.TabIndex = 6
        Me.btCancelar.Text = "C&ancelar"
        '
        'lbTipo
        '
        Me.lbTipo.Location = New System.Drawing.Point(112, 56)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.Size = New System.Drawing.Size(104, 23)
        Me.lbTipo.TabIndex = 7
        '
        'txIDPrestacao
        '
        Me.txIDPrestacao.Location = New System.Drawing.Point(112, 80)
        Me.txIDPrestacao.MaxLength = 12
        Me.txIDPrestacao.Name = "txIDPrestacao"
        Me.txIDPrestacao.Size = New System.Drawing.Size(104, 20)
        Me.txIDPrestacao.TabIndex = 8
        Me.txIDPrestacao.Text = ""
        Me.txIDPrestacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'EscolherPrestacoes
        '
        Me.AcceptButton = Me.btOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btCancelar
        Me.ClientSize = New System.Drawing.Size(314, 164)
        Me.Controls.Add(Me.txIDPrestacao)
        Me.Controls.Add(Me.lbTipo)
        Me.Controls.Add(Me.btCancelar)
        Me.Controls.Add(Me.btOk)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EscolherPrestacoes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Escolher Prestação"
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
