Namespace Apoio
Partial Public Class fmConfiguracoes
    Inherits seguros.Quaritix.QuaritixForm

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btConfirmar As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents ndIntervalo As System.Windows.Forms.NumericUpDown
    Friend WithEvents chNovaJanela As System.Windows.Forms.CheckBox
    Friend WithEvents chDicas As System.Windows.Forms.CheckBox
    Friend WithEvents chFiltros As System.Windows.Forms.CheckBox
    Friend WithEvents chBarraFerramentas As System.Windows.Forms.CheckBox
    Friend WithEvents chAgenda As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chAgenda = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ndIntervalo = New System.Windows.Forms.NumericUpDown
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.chBarraFerramentas = New System.Windows.Forms.CheckBox
        Me.chNovaJanela = New System.Windows.Forms.CheckBox
        Me.chDicas = New System.Windows.Forms.CheckBox
        Me.chFiltros = New System.Windows.Forms.CheckBox
        Me.btConfirmar = New System.Windows.Forms.Button
        Me.btFechar = New System.Windows.Forms.Button
        Me.GroupBox3.SuspendLayout()
        CType(Me.ndIntervalo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chAgenda)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.ndIntervalo)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(312, 80)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Agenda de filtros"
        '
        'chAgenda
        '
        Me.chAgenda.Checked = True
        Me.chAgenda.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chAgenda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chAgenda.Location = New System.Drawing.Point(20, 20)
        Me.chAgenda.Name = "chAgenda"
        Me.chAgenda.Size = New System.Drawing.Size(216, 24)
        Me.chAgenda.TabIndex = 3
        Me.chAgenda.Text = "Activar agenda ao iniciar aplicação"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(256, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 23)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "min."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(168, 23)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Intervalo para refrescar agenda"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ndIntervalo
        '
        Me.ndIntervalo.Location = New System.Drawing.Point(200, 48)
        Me.ndIntervalo.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.ndIntervalo.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.ndIntervalo.Name = "ndIntervalo"
        Me.ndIntervalo.Size = New System.Drawing.Size(56, 20)
        Me.ndIntervalo.TabIndex = 0
        Me.ndIntervalo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ndIntervalo.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chBarraFerramentas)
        Me.GroupBox4.Controls.Add(Me.chNovaJanela)
        Me.GroupBox4.Controls.Add(Me.chDicas)
        Me.GroupBox4.Controls.Add(Me.chFiltros)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(8, 96)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(312, 72)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Janelas"
        '
        'chBarraFerramentas
        '
        Me.chBarraFerramentas.Checked = True
        Me.chBarraFerramentas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chBarraFerramentas.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chBarraFerramentas.Location = New System.Drawing.Point(128, 40)
        Me.chBarraFerramentas.Name = "chBarraFerramentas"
        Me.chBarraFerramentas.Size = New System.Drawing.Size(176, 24)
        Me.chBarraFerramentas.TabIndex = 3
        Me.chBarraFerramentas.Text = "Mostrar barra de ferramentas"
        '
        'chNovaJanela
        '
        Me.chNovaJanela.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chNovaJanela.Location = New System.Drawing.Point(128, 16)
        Me.chNovaJanela.Name = "chNovaJanela"
        Me.chNovaJanela.Size = New System.Drawing.Size(168, 24)
        Me.chNovaJanela.TabIndex = 2
        Me.chNovaJanela.Text = "Abrir sempre em nova janela"
        '
        'chDicas
        '
        Me.chDicas.Checked = True
        Me.chDicas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chDicas.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chDicas.Location = New System.Drawing.Point(16, 40)
        Me.chDicas.Name = "chDicas"
        Me.chDicas.TabIndex = 1
        Me.chDicas.Text = "Mostrar dicas"
        '
        'chFiltros
        '
        Me.chFiltros.Checked = True
        Me.chFiltros.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chFiltros.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chFiltros.Location = New System.Drawing.Point(16, 16)
        Me.chFiltros.Name = "chFiltros"
        Me.chFiltros.TabIndex = 0
        Me.chFiltros.Text = "Mostrar filtros"
        '
        'btConfirmar
        '
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(165, 176)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 4
        Me.btConfirmar.Text = "&Confirmar"
        '
        'btFechar
        '
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(245, 176)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 5
        Me.btFechar.Text = "C&ancelar"
        '
        'fmConfiguracoes
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(328, 208)
        Me.Controls.Add(Me.btFechar)
        Me.Controls.Add(Me.btConfirmar)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fmConfiguracoes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações gerais"
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.ndIntervalo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
