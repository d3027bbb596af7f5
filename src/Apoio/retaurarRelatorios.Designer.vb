Imports seguros.Quaritix
Namespace Apoio
Partial Class retaurarRelatorios
    Inherits QuaritixForm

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btConfirmar = New System.Windows.Forms.Button
        Me.btCancelar = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lpRelatorios = New seguros.recursos.localizarPasta
        Me.SuspendLayout()
        '
        'btConfirmar
        '
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(176, 104)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 1
        Me.btConfirmar.Text = "&Confirmar"
        '
        'btCancelar
        '
        Me.btCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancelar.Location = New System.Drawing.Point(256, 104)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.TabIndex = 2
        Me.btCancelar.Text = "C&ancelar"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(312, 48)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Escolha a pasta onde estão localizados os relatórios. Pode utilizar uma pasta par" & _
        "tilhada, caso esteja a trabalhar em rede."
        '
        'lpRelatorios
        '
        Me.lpRelatorios.Location = New System.Drawing.Point(16, 72)
        Me.lpRelatorios.Name = "lpRelatorios"
        Me.lpRelatorios.pMaxCaracteres = 300
        Me.lpRelatorios.pPasta = ""
        Me.lpRelatorios.pTitulo = "Escolha uma pasta:"
        Me.lpRelatorios.Size = New System.Drawing.Size(312, 23)
        Me.lpRelatorios.TabIndex = 0
        '
        'retaurarRelatorios
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btCancelar
        Me.ClientSize = New System.Drawing.Size(346, 144)
        Me.Controls.Add(Me.lpRelatorios)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btCancelar)
        Me.Controls.Add(Me.btConfirmar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "retaurarRelatorios"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Restaurar relatórios"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lpRelatorios As seguros.recursos.localizarPasta
    Friend WithEvents btConfirmar As System.Windows.Forms.Button
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace
