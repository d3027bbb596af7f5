Namespace Apoio
Partial Class Sobre
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Sobre))
        Me.lbNome = New System.Windows.Forms.Label()
        Me.pcIcon = New System.Windows.Forms.PictureBox()
        Me.lbVersao = New System.Windows.Forms.Label()
        Me.lbCopyRigth = New System.Windows.Forms.Label()
        Me.lbDescricao = New System.Windows.Forms.Label()
        Me.pcQuaritix = New System.Windows.Forms.PictureBox()
        Me.btFechar = New System.Windows.Forms.Button()
        Me.lkTermos = New System.Windows.Forms.LinkLabel()
        Me.lkQuaritix = New System.Windows.Forms.LinkLabel()
        Me.lkMail = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'lbNome
        '
        Me.lbNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNome.Location = New System.Drawing.Point(72, 16)
        Me.lbNome.Name = "lbNome"
        Me.lbNome.Size = New System.Drawing.Size(264, 24)
        Me.lbNome.TabIndex = 0
        '
        'pcIcon
        '
        Me.pcIcon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pcIcon.Location = New System.Drawing.Point(24, 16)
        Me.pcIcon.Name = "pcIcon"
        Me.pcIcon.Size = New System.Drawing.Size(32, 32)
        Me.pcIcon.TabIndex = 1
        Me.pcIcon.TabStop = False
        '
        'lbVersao
        '
        Me.lbVersao.Location = New System.Drawing.Point(72, 48)
        Me.lbVersao.Name = "lbVersao"
        Me.lbVersao.Size = New System.Drawing.Size(264, 24)
        Me.lbVersao.TabIndex = 2
        '
        'lbCopyRigth
        '
        Me.lbCopyRigth.Location = New System.Drawing.Point(72, 80)
        Me.lbCopyRigth.Name = "lbCopyRigth"
        Me.lbCopyRigth.Size = New System.Drawing.Size(264, 32)
        Me.lbCopyRigth.TabIndex = 3
        '
        'lbDescricao
        '
        Me.lbDescricao.Location = New System.Drawing.Point(72, 128)
        Me.lbDescricao.Name = "lbDescricao"
        Me.lbDescricao.Size = New System.Drawing.Size(264, 32)
        Me.lbDescricao.TabIndex = 4
        '
        'pcQuaritix
        '
        Me.pcQuaritix.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pcQuaritix.Image = CType(resources.GetObject("pcQuaritix.Image"), System.Drawing.Image)
        Me.pcQuaritix.Location = New System.Drawing.Point(16, 168)
        Me.pcQuaritix.Name = "pcQuaritix"
        Me.pcQuaritix.Size = New System.Drawing.Size(100, 26)
        Me.pcQuaritix.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pcQuaritix.TabIndex = 5
        Me.pcQuaritix.TabStop = False
        '
        'btFechar
        '
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(248, 208)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 6
        Me.btFechar.Text = "&Fechar"
        '
        'lkTermos
        '
        Me.lkTermos.Location = New System.Drawing.Point(144, 176)
        Me.lkTermos.Name = "lkTermos"
        Me.lkTermos.Size = New System.Drawing.Size(192, 23)
        Me.lkTermos.TabIndex = 7
        Me.lkTermos.TabStop = True
        Me.lkTermos.Text = "Ler os termos de responsabilidade"
        '
        'lkQuaritix
        '
        Me.lkQuaritix.Location = New System.Drawing.Point(16, 200)
        Me.lkQuaritix.Name = "lkQuaritix"
        Me.lkQuaritix.Size = New System.Drawing.Size(96, 23)
        Me.lkQuaritix.TabIndex = 8
        Me.lkQuaritix.TabStop = True
        Me.lkQuaritix.Text = "www.vendor.example"
        Me.lkQuaritix.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lkMail
        '
        Me.lkMail.Location = New System.Drawing.Point(8, 224)
        Me.lkMail.Name = "lkMail"
        Me.lkMail.Size = New System.Drawing.Size(120, 16)
        Me.lkMail.TabIndex = 9
        Me.lkMail.TabStop = True
        Me.lkMail.Text = "suporte@vendor.example"
        '
        'Sobre
        '
        Me.AcceptButton = Me.btFechar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(346, 248)
        Me.Controls.Add(Me.lkMail)
        Me.Controls.Add(Me.lkQuaritix)
        Me.Controls.Add(Me.lkTermos)
        Me.Controls.Add(Me.btFechar)
        Me.Controls.Add(Me.pcQuaritix)
        Me.Controls.Add(Me.lbDescricao)
        Me.Controls.Add(Me.lbCopyRigth)
        Me.Controls.Add(Me.lbVersao)
        Me.Controls.Add(Me.pcIcon)
        Me.Controls.Add(Me.lbNome)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Sobre"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sobre"
        Me.ResumeLayout(False)

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

    Friend WithEvents lbNome As System.Windows.Forms.Label
    Friend WithEvents pcIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lbVersao As System.Windows.Forms.Label
    Friend WithEvents lbCopyRigth As System.Windows.Forms.Label
    Friend WithEvents lbDescricao As System.Windows.Forms.Label
    Friend WithEvents pcQuaritix As System.Windows.Forms.PictureBox
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents lkTermos As System.Windows.Forms.LinkLabel
    Friend WithEvents lkQuaritix As System.Windows.Forms.LinkLabel
    Friend WithEvents lkMail As System.Windows.Forms.LinkLabel

End Class
End Namespace
