Namespace fichas
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Devolver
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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents btAjuda As System.Windows.Forms.Button
    Friend WithEvents btActualizar As System.Windows.Forms.Button
    Friend WithEvents btNovo As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents btConfirmar As System.Windows.Forms.Button
    Friend WithEvents cbDocumento As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbRamo As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbCompanhia As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txObservacoes As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbColaborador As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents btFicha As System.Windows.Forms.Button
    Friend WithEvents txIDApolice As System.Windows.Forms.TextBox
    Friend WithEvents lbCodigo As System.Windows.Forms.Label
    Friend WithEvents lbIDApolice As System.Windows.Forms.Label
    Friend WithEvents txIDCodigo As System.Windows.Forms.TextBox
    Friend WithEvents lbDevolvido As System.Windows.Forms.Label
    Friend WithEvents lbArquivado As System.Windows.Forms.Label
    Friend WithEvents lbTomador As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbDtMovimento As System.Windows.Forms.Label
    Friend WithEvents dpDtMovimento As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbMotivo As seguros.Quaritix.QuaritixComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btAjuda = New System.Windows.Forms.Button
        Me.btActualizar = New System.Windows.Forms.Button
        Me.btNovo = New System.Windows.Forms.Button
        Me.btFechar = New System.Windows.Forms.Button
        Me.btConfirmar = New System.Windows.Forms.Button
        Me.cbDocumento = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lbTomador = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lbIDApolice = New System.Windows.Forms.Label
        Me.txIDApolice = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.cbRamo = New seguros.Quaritix.QuaritixComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbCompanhia = New seguros.Quaritix.QuaritixComboBox
        Me.lbCodigo = New System.Windows.Forms.Label
        Me.txIDCodigo = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbMotivo = New seguros.Quaritix.QuaritixComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cbColaborador = New seguros.Quaritix.QuaritixComboBox
        Me.lbDtMovimento = New System.Windows.Forms.Label
        Me.dpDtMovimento = New System.Windows.Forms.DateTimePicker
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.txObservacoes = New System.Windows.Forms.TextBox
        Me.lbArquivado = New System.Windows.Forms.Label
        Me.btFicha = New System.Windows.Forms.Button
        Me.lbDevolvido = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btAjuda
        '
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(328, 312)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 32
        Me.btAjuda.Text = "A&juda"
        '
        'btActualizar
        '
        Me.btActualizar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btActualizar.Location = New System.Drawing.Point(248, 312)
        Me.btActualizar.Name = "btActualizar"
        Me.btActualizar.TabIndex = 29
        Me.btActualizar.Text = "&Actualizar"
        '
        'btNovo
        '
        Me.btNovo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btNovo.Location = New System.Drawing.Point(168, 312)
        Me.btNovo.Name = "btNovo"
        Me.btNovo.TabIndex = 28
        Me.btNovo.Text = "&Novo"
        '
        'btFechar
        '
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(408, 312)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 33
        Me.btFechar.Text = "&Fechar"
        '
        'btConfirmar
        '
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(88, 312)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 27
        Me.btConfirmar.Text = "&Confirmar"
        '
        'cbDocumento
        '
        Me.cbDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDocumento.Items.AddRange(New Object() {"Proposta", "Apólice", "Prémio", "Estorno", "Sinistro"})
        Me.cbDocumento.Location = New System.Drawing.Point(80, 8)
        Me.cbDocumento.Name = "cbDocumento"
        Me.cbDocumento.Size = New System.Drawing.Size(176, 21)
        Me.cbDocumento.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Documento"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbTomador)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.lbIDApolice)
        Me.GroupBox1.Controls.Add(Me.txIDApolice)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.cbRamo)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cbCompanhia)
        Me.GroupBox1.Controls.Add(Me.lbCodigo)
        Me.GroupBox1.Controls.Add(Me.txIDCodigo)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(472, 112)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Identificação"
        '
        'lbTomador
        '
        Me.lbTomador.Location = New System.Drawing.Point(76, 80)
        Me.lbTomador.Name = "lbTomador"
        Me.lbTomador.Size = New System.Drawing.Size(384, 23)
        Me.lbTomador.TabIndex = 59
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(12, 80)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 23)
        Me.Label14.TabIndex = 58
        Me.Label14.Text = "Tomador"
        '
        'lbIDApolice
        '
        Me.lbIDApolice.Location = New System.Drawing.Point(240, 48)
        Me.lbIDApolice.Name = "lbIDApolice"
        Me.lbIDApolice.Size = New System.Drawing.Size(44, 16)
        Me.lbIDApolice.TabIndex = 52
        Me.lbIDApolice.Text = "Apólice"
        '
        'txIDApolice
        '
        Me.txIDApolice.Location = New System.Drawing.Point(304, 48)
        Me.txIDApolice.MaxLength = 10
        Me.txIDApolice.Name = "txIDApolice"
        Me.txIDApolice.Size = New System.Drawing.Size(156, 20)
        Me.txIDApolice.TabIndex = 3
        Me.txIDApolice.Text = ""
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(16, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 16)
        Me.Label11.TabIndex = 50
        Me.Label11.Text = "Ramo"
        '
        'cbRamo
        '
        Me.cbRamo.Location = New System.Drawing.Point(80, 48)
        Me.cbRamo.MaxLength = 255
        Me.cbRamo.Name = "cbRamo"
        Me.cbRamo.pLigacao = Nothing
        Me.cbRamo.pMostraSoCampo2 = False
        Me.cbRamo.pPodeSerNulo = False
        Me.cbRamo.pSelectSQL = " "
        Me.cbRamo.pTamanhoCampo = 4
        Me.cbRamo.pValorInicialCampo1 = Nothing
        Me.cbRamo.pValorInicialCampo2 = Nothing
        Me.cbRamo.pWhereSQL = ""
        Me.cbRamo.Size = New System.Drawing.Size(152, 21)
        Me.cbRamo.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(240, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 49
        Me.Label6.Text = "Companhia"
        '
        'cbCompanhia
        '
        Me.cbCompanhia.Location = New System.Drawing.Point(304, 24)
        Me.cbCompanhia.MaxLength = 255
        Me.cbCompanhia.Name = "cbCompanhia"
        Me.cbCompanhia.pLigacao = Nothing
        Me.cbCompanhia.pMostraSoCampo2 = False
        Me.cbCompanhia.pPodeSerNulo = False
        Me.cbCompanhia.pSelectSQL = " "
        Me.cbCompanhia.pTamanhoCampo = 4
        Me.cbCompanhia.pValorInicialCampo1 = Nothing
        Me.cbCompanhia.pValorInicialCampo2 = Nothing
        Me.cbCompanhia.pWhereSQL = ""
        Me.cbCompanhia.Size = New System.Drawing.Size(156, 21)
        Me.cbCompanhia.TabIndex = 1
        '
        'lbCodigo
        '
        Me.lbCodigo.Location = New System.Drawing.Point(16, 24)
        Me.lbCodigo.Name = "lbCodigo"
        Me.lbCodigo.Size = New System.Drawing.Size(64, 16)
        Me.lbCodigo.TabIndex = 48
        Me.lbCodigo.Text = "Código"
        '
        'txIDCodigo
        '
        Me.txIDCodigo.Location = New System.Drawing.Point(80, 24)
        Me.txIDCodigo.MaxLength = 10
        Me.txIDCodigo.Name = "txIDCodigo"
        Me.txIDCodigo.Size = New System.Drawing.Size(152, 20)
        Me.txIDCodigo.TabIndex = 0
        Me.txIDCodigo.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TabControl1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(8, 160)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(472, 144)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Detalhes"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(8, 16)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(456, 120)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.cbMotivo)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.cbColaborador)
        Me.TabPage1.Controls.Add(Me.lbDtMovimento)
        Me.TabPage1.Controls.Add(Me.dpDtMovimento)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(448, 94)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Datas"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "Motivo"
        '
        'cbMotivo
        '
        Me.cbMotivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMotivo.Location = New System.Drawing.Point(88, 32)
        Me.cbMotivo.MaxLength = 255
        Me.cbMotivo.Name = "cbMotivo"
        Me.cbMotivo.pLigacao = Nothing
        Me.cbMotivo.pMostraSoCampo2 = False
        Me.cbMotivo.pPodeSerNulo = False
        Me.cbMotivo.pSelectSQL = " "
        Me.cbMotivo.pTamanhoCampo = 4
        Me.cbMotivo.pValorInicialCampo1 = Nothing
        Me.cbMotivo.pValorInicialCampo2 = Nothing
        Me.cbMotivo.pWhereSQL = ""
        Me.cbMotivo.Size = New System.Drawing.Size(352, 21)
        Me.cbMotivo.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Colaborador"
        '
        'cbColaborador
        '
        Me.cbColaborador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColaborador.Location = New System.Drawing.Point(88, 56)
        Me.cbColaborador.MaxLength = 255
        Me.cbColaborador.Name = "cbColaborador"
        Me.cbColaborador.pLigacao = Nothing
        Me.cbColaborador.pMostraSoCampo2 = False
        Me.cbColaborador.pPodeSerNulo = False
        Me.cbColaborador.pSelectSQL = " "
        Me.cbColaborador.pTamanhoCampo = 4
        Me.cbColaborador.pValorInicialCampo1 = Nothing
        Me.cbColaborador.pValorInicialCampo2 = Nothing
        Me.cbColaborador.pWhereSQL = ""
        Me.cbColaborador.Size = New System.Drawing.Size(352, 21)
        Me.cbColaborador.TabIndex = 2
        '
        'lbDtMovimento
        '
        Me.lbDtMovimento.Location = New System.Drawing.Point(8, 8)
        Me.lbDtMovimento.Name = "lbDtMovimento"
        Me.lbDtMovimento.Size = New System.Drawing.Size(80, 16)
        Me.lbDtMovimento.TabIndex = 57
        Me.lbDtMovimento.Text = "Dt.Movimento"
        '
        'dpDtMovimento
        '
        Me.dpDtMovimento.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dpDtMovimento.Location = New System.Drawing.Point(88, 8)
        Me.dpDtMovimento.Name = "dpDtMovimento"
        Me.dpDtMovimento.Size = New System.Drawing.Size(88, 20)
        Me.dpDtMovimento.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txObservacoes)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(448, 94)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Detalhes"
        '
        'txObservacoes
        '
        Me.txObservacoes.Location = New System.Drawing.Point(8, 8)
        Me.txObservacoes.Multiline = True
        Me.txObservacoes.Name = "txObservacoes"
        Me.txObservacoes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txObservacoes.Size = New System.Drawing.Size(432, 80)
        Me.txObservacoes.TabIndex = 1
        Me.txObservacoes.Text = ""
        '
        'lbArquivado
        '
        Me.lbArquivado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbArquivado.ForeColor = System.Drawing.Color.Red
        Me.lbArquivado.Location = New System.Drawing.Point(312, 38)
        Me.lbArquivado.Name = "lbArquivado"
        Me.lbArquivado.Size = New System.Drawing.Size(152, 16)
        Me.lbArquivado.TabIndex = 47
        Me.lbArquivado.Text = "Documento arquivado"
        Me.lbArquivado.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbArquivado.Visible = False
        '
        'btFicha
        '
        Me.btFicha.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFicha.Location = New System.Drawing.Point(408, 8)
        Me.btFicha.Name = "btFicha"
        Me.btFicha.TabIndex = 34
        Me.btFicha.Text = "Ver ficha"
        '
        'lbDevolvido
        '
        Me.lbDevolvido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDevolvido.ForeColor = System.Drawing.Color.Red
        Me.lbDevolvido.Location = New System.Drawing.Point(256, 10)
        Me.lbDevolvido.Name = "lbDevolvido"
        Me.lbDevolvido.Size = New System.Drawing.Size(136, 16)
        Me.lbDevolvido.TabIndex = 48
        Me.lbDevolvido.Text = "Documento já devolvido"
        Me.lbDevolvido.Visible = False
        '
        'Devolver
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(490, 340)
        Me.Controls.Add(Me.lbDevolvido)
        Me.Controls.Add(Me.btFicha)
        Me.Controls.Add(Me.lbArquivado)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbDocumento)
        Me.Controls.Add(Me.btAjuda)
        Me.Controls.Add(Me.btActualizar)
        Me.Controls.Add(Me.btNovo)
        Me.Controls.Add(Me.btFechar)
        Me.Controls.Add(Me.btConfirmar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Devolver"
        Me.Text = "Devolver"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
End Namespace
