Namespace Apoio
Partial Class AvisoAgenda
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

    Friend WithEvents pcIcon As System.Windows.Forms.PictureBox
    Friend WithEvents chContinuarAvisado As System.Windows.Forms.CheckBox
    Friend WithEvents chAgendaActiva As System.Windows.Forms.CheckBox
    Friend WithEvents lkFrase As System.Windows.Forms.LinkLabel

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pcIcon = New System.Windows.Forms.PictureBox
        Me.lkFrase = New System.Windows.Forms.LinkLabel
        Me.chContinuarAvisado = New System.Windows.Forms.CheckBox
        Me.chAgendaActiva = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'pcIcon
        '
        Me.pcIcon.Location = New System.Drawing.Point(16, 16)
        Me.pcIcon.Name = "pcIcon"
        Me.pcIcon.Size = New System.Drawing.Size(32, 32)
        Me.pcIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pcIcon.TabIndex = 5
        Me.pcIcon.TabStop = False
        '
        'lkFrase
        '
        Me.lkFrase.Location = New System.Drawing.Point(72, 16)
        Me.lkFrase.Name = "lkFrase"
        Me.lkFrase.Size = New System.Drawing.Size(160, 56)
        Me.lkFrase.TabIndex = 6
        Me.lkFrase.TabStop = True
        Me.lkFrase.Text = "Existem resultados associados a filtros para agenda. Clique aqui para ver resumo"
        '
        'chContinuarAvisado
        '
        Me.chContinuarAvisado.Checked = True
        Me.chContinuarAvisado.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chContinuarAvisado.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chContinuarAvisado.Location = New System.Drawing.Point(8, 72)
        Me.chContinuarAvisado.Name = "chContinuarAvisado"
        Me.chContinuarAvisado.Size = New System.Drawing.Size(176, 24)
        Me.chContinuarAvisado.TabIndex = 7
        Me.chContinuarAvisado.Text = "Quero continuar a ser avisado"
        '
        'chAgendaActiva
        '
        Me.chAgendaActiva.Checked = True
        Me.chAgendaActiva.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chAgendaActiva.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chAgendaActiva.Location = New System.Drawing.Point(8, 96)
        Me.chAgendaActiva.Name = "chAgendaActiva"
        Me.chAgendaActiva.Size = New System.Drawing.Size(216, 24)
        Me.chAgendaActiva.TabIndex = 8
        Me.chAgendaActiva.Text = "Quero continuar com a agenda activa"
        '
        'AvisoAgenda
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(234, 127)
        Me.Controls.Add(Me.chAgendaActiva)
        Me.Controls.Add(Me.chContinuarAvisado)
        Me.Controls.Add(Me.lkFrase)
        Me.Controls.Add(Me.pcIcon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AvisoAgenda"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Aviso agenda"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
