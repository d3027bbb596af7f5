Namespace Utilitarios
Partial Class modeloNovo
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
    Friend WithEvents btConfirmar As System.Windows.Forms.Button
    Friend WithEvents btAjuda As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents txNome As System.Windows.Forms.TextBox
    Friend WithEvents txDescricao As System.Windows.Forms.TextBox
    Friend WithEvents rbGeral As System.Windows.Forms.RadioButton
    Friend WithEvents rbParticular As System.Windows.Forms.RadioButton
    Friend WithEvents grPartilha As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lfFicheiro As seguros.recursos.localizarFicheiro
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbTabela As System.Windows.Forms.ComboBox
    Friend WithEvents chPreferencial As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents gmModelos As seguros.recursos.grelhaModelosImportacao
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.grPartilha = New System.Windows.Forms.GroupBox
        Me.rbParticular = New System.Windows.Forms.RadioButton
        Me.rbGeral = New System.Windows.Forms.RadioButton
        Me.txNome = New System.Windows.Forms.TextBox
        Me.txDescricao = New System.Windows.Forms.TextBox
        Me.btConfirmar = New System.Windows.Forms.Button
        Me.btAjuda = New System.Windows.Forms.Button
        Me.btFechar = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.lfFicheiro = New seguros.recursos.localizarFicheiro
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.gmModelos = New seguros.recursos.grelhaModelosImportacao
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbTabela = New System.Windows.Forms.ComboBox
        Me.chPreferencial = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txCaracterSeparador = New System.Windows.Forms.TextBox
        Me.rbFixo = New System.Windows.Forms.RadioButton
        Me.rbDelimitador = New System.Windows.Forms.RadioButton
        Me.grPartilha.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        'grPartilha
        '
        Me.grPartilha.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grPartilha.Controls.Add(Me.rbParticular)
        Me.grPartilha.Controls.Add(Me.rbGeral)
        Me.grPartilha.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grPartilha.Location = New System.Drawing.Point(328, 0)
        Me.grPartilha.Name = "grPartilha"
        Me.grPartilha.Size = New System.Drawing.Size(274, 72)
        Me.grPartilha.TabIndex = 4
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
        Me.txNome.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txNome.Location = New System.Drawing.Point(80, 8)
        Me.txNome.MaxLength = 100
        Me.txNome.Name = "txNome"
        Me.txNome.Size = New System.Drawing.Size(232, 20)
        Me.txNome.TabIndex = 0
        Me.txNome.Text = ""
        '
        'txDescricao
        '
        Me.txDescricao.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txDescricao.Location = New System.Drawing.Point(80, 32)
        Me.txDescricao.MaxLength = 500
        Me.txDescricao.Name = "txDescricao"
        Me.txDescricao.Size = New System.Drawing.Size(232, 20)
        Me.txDescricao.TabIndex = 1
        Me.txDescricao.Text = ""
        '
        'btConfirmar
        '
        Me.btConfirmar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(368, 296)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 10
        Me.btConfirmar.Text = "&Confirmar"
        '
        'btAjuda
        '
        Me.btAjuda.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(448, 296)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 11
        Me.btAjuda.Text = "&Ajuda"
        '
        'btFechar
        '
        Me.btFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(528, 296)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 12
        Me.btFechar.Text = "&Fechar"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Ficheiro"
        '
        'lfFicheiro
        '
        Me.lfFicheiro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lfFicheiro.Location = New System.Drawing.Point(80, 56)
        Me.lfFicheiro.Name = "lfFicheiro"
        Me.lfFicheiro.pFicheiro = ""
        Me.lfFicheiro.pFiltro = "Todos os ficheiros|*.*"
        Me.lfFicheiro.pMaxCaracteres = 300
        Me.lfFicheiro.pTitulo = "Localizar ficheiro"
        Me.lfFicheiro.Size = New System.Drawing.Size(232, 23)
        Me.lfFicheiro.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.gmModelos)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 112)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(594, 176)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Modelo de campos"
        '
        'gmModelos
        '
        Me.gmModelos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gmModelos.Location = New System.Drawing.Point(8, 16)
        Me.gmModelos.Name = "gmModelos"
        Me.gmModelos.Size = New System.Drawing.Size(578, 152)
        Me.gmModelos.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 23)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Tabela"
        '
        'cbTabela
        '
        Me.cbTabela.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbTabela.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTabela.Location = New System.Drawing.Point(80, 80)
        Me.cbTabela.Name = "cbTabela"
        Me.cbTabela.Size = New System.Drawing.Size(232, 21)
        Me.cbTabela.TabIndex = 3
        '
        'chPreferencial
        '
        Me.chPreferencial.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chPreferencial.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chPreferencial.Location = New System.Drawing.Point(16, 296)
        Me.chPreferencial.Name = "chPreferencial"
        Me.chPreferencial.Size = New System.Drawing.Size(136, 24)
        Me.chPreferencial.TabIndex = 9
        Me.chPreferencial.Text = "Modelo preferencial"
        '
        'txCaracterSeparador
        '
        Me.txCaracterSeparador.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txCaracterSeparador.Enabled = False
        Me.txCaracterSeparador.Location = New System.Drawing.Point(560, 80)
        Me.txCaracterSeparador.MaxLength = 1
        Me.txCaracterSeparador.Name = "txCaracterSeparador"
        Me.txCaracterSeparador.Size = New System.Drawing.Size(32, 20)
        Me.txCaracterSeparador.TabIndex = 7
        Me.txCaracterSeparador.Text = ""
        '
        'rbFixo
        '
        Me.rbFixo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbFixo.Checked = True
        Me.rbFixo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbFixo.Location = New System.Drawing.Point(344, 80)
        Me.rbFixo.Name = "rbFixo"
        Me.rbFixo.Size = New System.Drawing.Size(96, 24)
        Me.rbFixo.TabIndex = 5
        Me.rbFixo.TabStop = True
        Me.rbFixo.Text = "Tamanho fixo"
        '
        'rbDelimitador
        '
        Me.rbDelimitador.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbDelimitador.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbDelimitador.Location = New System.Drawing.Point(448, 80)
        Me.rbDelimitador.Name = "rbDelimitador"
        Me.rbDelimitador.Size = New System.Drawing.Size(112, 24)
        Me.rbDelimitador.TabIndex = 6
        Me.rbDelimitador.Text = "Com delimitador"
        '
        'modeloNovo
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(614, 332)
        Me.Controls.Add(Me.rbDelimitador)
        Me.Controls.Add(Me.rbFixo)
        Me.Controls.Add(Me.txCaracterSeparador)
        Me.Controls.Add(Me.txDescricao)
        Me.Controls.Add(Me.txNome)
        Me.Controls.Add(Me.chPreferencial)
        Me.Controls.Add(Me.cbTabela)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lfFicheiro)
        Me.Controls.Add(Me.btFechar)
        Me.Controls.Add(Me.btAjuda)
        Me.Controls.Add(Me.btConfirmar)
        Me.Controls.Add(Me.grPartilha)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(622, 362)
        Me.Name = "modeloNovo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ficha de modelo de importação"
        Me.grPartilha.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txCaracterSeparador As System.Windows.Forms.TextBox
    Friend WithEvents rbFixo As System.Windows.Forms.RadioButton
    Friend WithEvents rbDelimitador As System.Windows.Forms.RadioButton

End Class
End Namespace
