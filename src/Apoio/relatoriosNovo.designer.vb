Namespace Apoio
Partial Class relatoriosNovo
    Inherits seguros.Quaritix.QuaritixForm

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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btConfirmar As System.Windows.Forms.Button
    Friend WithEvents btAjuda As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents txNome As System.Windows.Forms.TextBox
    Friend WithEvents txDescricao As System.Windows.Forms.TextBox
    Friend WithEvents chPreferencial As System.Windows.Forms.CheckBox
    Friend WithEvents rbGeral As System.Windows.Forms.RadioButton
    Friend WithEvents rbParticular As System.Windows.Forms.RadioButton
    Friend WithEvents chMostraGrupos As System.Windows.Forms.CheckBox
    Friend WithEvents grPartilha As System.Windows.Forms.GroupBox
    Friend WithEvents lfFicheiro As seguros.recursos.localizarFicheiro
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.grPartilha = New System.Windows.Forms.GroupBox
        Me.rbParticular = New System.Windows.Forms.RadioButton
        Me.rbGeral = New System.Windows.Forms.RadioButton
        Me.txNome = New System.Windows.Forms.TextBox
        Me.txDescricao = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chPreferencial = New System.Windows.Forms.CheckBox
        Me.chMostraGrupos = New System.Windows.Forms.CheckBox
        Me.btConfirmar = New System.Windows.Forms.Button
        Me.btAjuda = New System.Windows.Forms.Button
        Me.btFechar = New System.Windows.Forms.Button
        Me.lfFicheiro = New seguros.recursos.localizarFicheiro
        Me.grPartilha.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nome"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Descrição"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Ficheiro"
        '
        'grPartilha
        '
        Me.grPartilha.Controls.Add(Me.rbParticular)
        Me.grPartilha.Controls.Add(Me.rbGeral)
        Me.grPartilha.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grPartilha.Location = New System.Drawing.Point(8, 88)
        Me.grPartilha.Name = "grPartilha"
        Me.grPartilha.Size = New System.Drawing.Size(272, 72)
        Me.grPartilha.TabIndex = 3
        Me.grPartilha.TabStop = False
        Me.grPartilha.Text = "Partilha"
        '
        'rbParticular
        '
        Me.rbParticular.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbParticular.Location = New System.Drawing.Point(16, 40)
        Me.rbParticular.Name = "rbParticular"
        Me.rbParticular.Size = New System.Drawing.Size(248, 24)
        Me.rbParticular.TabIndex = 1
        Me.rbParticular.Text = "Disponível apenas para o agente em sessão"
        '
        'rbGeral
        '
        Me.rbGeral.Checked = True
        Me.rbGeral.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbGeral.Location = New System.Drawing.Point(16, 16)
        Me.rbGeral.Name = "rbGeral"
        Me.rbGeral.Size = New System.Drawing.Size(192, 24)
        Me.rbGeral.TabIndex = 0
        Me.rbGeral.TabStop = True
        Me.rbGeral.Text = "Disponível para todos os agentes"
        '
        'txNome
        '
        Me.txNome.Location = New System.Drawing.Point(80, 8)
        Me.txNome.MaxLength = 100
        Me.txNome.Name = "txNome"
        Me.txNome.Size = New System.Drawing.Size(200, 20)
        Me.txNome.TabIndex = 0
        Me.txNome.Text = ""
        '
        'txDescricao
        '
        Me.txDescricao.Location = New System.Drawing.Point(80, 32)
        Me.txDescricao.MaxLength = 500
        Me.txDescricao.Name = "txDescricao"
        Me.txDescricao.Size = New System.Drawing.Size(200, 20)
        Me.txDescricao.TabIndex = 1
        Me.txDescricao.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chPreferencial)
        Me.GroupBox2.Controls.Add(Me.chMostraGrupos)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(8, 168)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(272, 56)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Opções"
        '
        'chPreferencial
        '
        Me.chPreferencial.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chPreferencial.Location = New System.Drawing.Point(128, 24)
        Me.chPreferencial.Name = "chPreferencial"
        Me.chPreferencial.Size = New System.Drawing.Size(136, 24)
        Me.chPreferencial.TabIndex = 1
        Me.chPreferencial.Text = "Relatório preferencial"
        '
        'chMostraGrupos
        '
        Me.chMostraGrupos.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chMostraGrupos.Location = New System.Drawing.Point(16, 24)
        Me.chMostraGrupos.Name = "chMostraGrupos"
        Me.chMostraGrupos.TabIndex = 0
        Me.chMostraGrupos.Text = "Mostrar grupos"
        '
        'btConfirmar
        '
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(45, 232)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 5
        Me.btConfirmar.Text = "&Confirmar"
        '
        'btAjuda
        '
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(125, 232)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 6
        Me.btAjuda.Text = "&Ajuda"
        '
        'btFechar
        '
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(205, 232)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 7
        Me.btFechar.Text = "&Fechar"
        '
        'lfFicheiro
        '
        Me.lfFicheiro.Location = New System.Drawing.Point(80, 56)
        Me.lfFicheiro.Name = "lfFicheiro"
        Me.lfFicheiro.pFicheiro = ""
        Me.lfFicheiro.pFiltro = "Crystal Reports (*.rpt)|*.rpt"
        Me.lfFicheiro.pMaxCaracteres = 300
        Me.lfFicheiro.pTitulo = "Localização de relatório"
        Me.lfFicheiro.Size = New System.Drawing.Size(200, 23)
        Me.lfFicheiro.TabIndex = 2
        '
        'relatoriosNovo
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(290, 268)
        Me.Controls.Add(Me.lfFicheiro)
        Me.Controls.Add(Me.btFechar)
        Me.Controls.Add(Me.btAjuda)
        Me.Controls.Add(Me.btConfirmar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.txDescricao)
        Me.Controls.Add(Me.txNome)
        Me.Controls.Add(Me.grPartilha)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "relatoriosNovo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ficha de relatório"
        Me.grPartilha.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
