Namespace Apoio
Partial Class AlterarPass
    Inherits System.Windows.Forms.Form

    'Form1 substitui dispose para limpar a lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btConfirmar As System.Windows.Forms.Button
    Friend WithEvents txAntiga As System.Windows.Forms.TextBox
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents txNova As System.Windows.Forms.TextBox
    Friend WithEvents txConfirmacao As System.Windows.Forms.TextBox

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txAntiga = New System.Windows.Forms.TextBox
        Me.txNova = New System.Windows.Forms.TextBox
        Me.txConfirmacao = New System.Windows.Forms.TextBox
        Me.btConfirmar = New System.Windows.Forms.Button
        Me.btCancelar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Palavra-passe antiga"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Nova palavra-passe"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Confirmação da palavra-passe"
        '
        'txAntiga
        '
        Me.txAntiga.Location = New System.Drawing.Point(176, 24)
        Me.txAntiga.MaxLength = 10
        Me.txAntiga.Name = "txAntiga"
        Me.txAntiga.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txAntiga.Size = New System.Drawing.Size(152, 20)
        Me.txAntiga.TabIndex = 3
        Me.txAntiga.Text = ""
        '
        'txNova
        '
        Me.txNova.Location = New System.Drawing.Point(176, 48)
        Me.txNova.MaxLength = 10
        Me.txNova.Name = "txNova"
        Me.txNova.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txNova.Size = New System.Drawing.Size(152, 20)
        Me.txNova.TabIndex = 4
        Me.txNova.Text = ""
        '
        'txConfirmacao
        '
        Me.txConfirmacao.Location = New System.Drawing.Point(176, 72)
        Me.txConfirmacao.MaxLength = 10
        Me.txConfirmacao.Name = "txConfirmacao"
        Me.txConfirmacao.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txConfirmacao.Size = New System.Drawing.Size(152, 20)
        Me.txConfirmacao.TabIndex = 5
        Me.txConfirmacao.Text = ""
        '
        'btConfirmar
        '
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(176, 104)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 6
        Me.btConfirmar.Text = "&Confirmar"
        '
        'btCancelar
        '
        Me.btCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancelar.Location = New System.Drawing.Point(256, 104)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.TabIndex = 7
        Me.btCancelar.Text = "C&ancelar"
        '
        'AlterarPass
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btCancelar
        Me.ClientSize = New System.Drawing.Size(346, 144)
        Me.Controls.Add(Me.btCancelar)
        Me.Controls.Add(Me.btConfirmar)
        Me.Controls.Add(Me.txConfirmacao)
        Me.Controls.Add(Me.txNova)
        Me.Controls.Add(Me.txAntiga)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AlterarPass"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alterar palavra-passe"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
