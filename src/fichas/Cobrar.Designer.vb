Namespace fichas
Partial Class Cobrar

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btAjuda As System.Windows.Forms.Button
    Friend WithEvents btActualizar As System.Windows.Forms.Button
    Friend WithEvents btNovo As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents btConfirmar As System.Windows.Forms.Button
    Friend WithEvents cbDocumento As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbRamo As Quaritix.QuaritixComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbCompanhia As Quaritix.QuaritixComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lbArquivado As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbColaborador As Quaritix.QuaritixComboBox
    Friend WithEvents btFicha As System.Windows.Forms.Button
    Friend WithEvents txIDApolice As System.Windows.Forms.TextBox
    Friend WithEvents lbCodigo As System.Windows.Forms.Label
    Friend WithEvents lbIDApolice As System.Windows.Forms.Label
    Friend WithEvents txIDCodigo As System.Windows.Forms.TextBox
    Friend WithEvents chAparecePrestacao As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents txObservacoes As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txDtDoc As System.Windows.Forms.TextBox
    Friend WithEvents txDescricao As System.Windows.Forms.TextBox
    Friend WithEvents cbTipoCobranca As Quaritix.QuaritixComboBox
    Friend WithEvents txNumeroDoc As System.Windows.Forms.TextBox
    Friend WithEvents dpDtCobranca As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbIDCobranca As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txCodBarras As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbTomador As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txValorDoc As Quaritix.QuaritixTextBox
    Friend WithEvents txValor As Quaritix.QuaritixTextBox
    Friend WithEvents chMemoDoc As System.Windows.Forms.CheckBox
    Friend WithEvents chMemoColaborador As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txEntidade As System.Windows.Forms.TextBox

    'Obrigatória para o Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTA: o procedimento que se segue é obrigatório para o Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer. 
    'Não o modifique usando o editor de código.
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
        Me.txCodBarras = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.cbIDCobranca = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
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
        Me.chMemoColaborador = New System.Windows.Forms.CheckBox
        Me.txValor = New seguros.Quaritix.QuaritixTextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txDescricao = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.chAparecePrestacao = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cbColaborador = New seguros.Quaritix.QuaritixComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.dpDtCobranca = New System.Windows.Forms.DateTimePicker
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.txEntidade = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.chMemoDoc = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbTipoCobranca = New seguros.Quaritix.QuaritixComboBox
        Me.txValorDoc = New seguros.Quaritix.QuaritixTextBox
        Me.txDtDoc = New System.Windows.Forms.TextBox
        Me.txNumeroDoc = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.txObservacoes = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbArquivado = New System.Windows.Forms.Label
        Me.btFicha = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btAjuda
        '
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(328, 336)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 32
        Me.btAjuda.Text = "A&juda"
        '
        'btActualizar
        '
        Me.btActualizar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btActualizar.Location = New System.Drawing.Point(248, 336)
        Me.btActualizar.Name = "btActualizar"
        Me.btActualizar.TabIndex = 29
        Me.btActualizar.Text = "&Actualizar"
        '
        'btNovo
        '
        Me.btNovo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btNovo.Location = New System.Drawing.Point(168, 336)
        Me.btNovo.Name = "btNovo"
        Me.btNovo.TabIndex = 28
        Me.btNovo.Text = "&Novo"
        '
        'btFechar
        '
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(408, 336)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 33
        Me.btFechar.Text = "&Fechar"
        '
        'btConfirmar
        '
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(88, 336)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 27
        Me.btConfirmar.Text = "&Confirmar"
        '
        'cbDocumento
        '
        Me.cbDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDocumento.Items.AddRange(New Object() {"Prémio", "Estorno", "Sinistro"})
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
        Me.GroupBox1.Controls.Add(Me.txCodBarras)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.cbIDCobranca)
        Me.GroupBox1.Controls.Add(Me.Label2)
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
        Me.GroupBox1.Size = New System.Drawing.Size(472, 120)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Identificação"
        '
        'lbTomador
        '
        Me.lbTomador.Location = New System.Drawing.Point(72, 88)
        Me.lbTomador.Name = "lbTomador"
        Me.lbTomador.Size = New System.Drawing.Size(384, 23)
        Me.lbTomador.TabIndex = 57
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 88)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 23)
        Me.Label14.TabIndex = 56
        Me.Label14.Text = "Tomador"
        '
        'txCodBarras
        '
        Me.txCodBarras.Location = New System.Drawing.Point(304, 16)
        Me.txCodBarras.Name = "txCodBarras"
        Me.txCodBarras.Size = New System.Drawing.Size(152, 20)
        Me.txCodBarras.TabIndex = 5
        Me.txCodBarras.TabStop = False
        Me.txCodBarras.Tag = "d"
        Me.txCodBarras.Text = ""
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(240, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 23)
        Me.Label13.TabIndex = 55
        Me.Label13.Text = "Cód.Barras"
        '
        'cbIDCobranca
        '
        Me.cbIDCobranca.Items.AddRange(New Object() {"Nova"})
        Me.cbIDCobranca.Location = New System.Drawing.Point(72, 16)
        Me.cbIDCobranca.MaxLength = 12
        Me.cbIDCobranca.Name = "cbIDCobranca"
        Me.cbIDCobranca.Size = New System.Drawing.Size(160, 21)
        Me.cbIDCobranca.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Cobrança"
        '
        'lbIDApolice
        '
        Me.lbIDApolice.Location = New System.Drawing.Point(240, 64)
        Me.lbIDApolice.Name = "lbIDApolice"
        Me.lbIDApolice.Size = New System.Drawing.Size(44, 16)
        Me.lbIDApolice.TabIndex = 52
        Me.lbIDApolice.Text = "Apólice"
        '
        'txIDApolice
        '
        Me.txIDApolice.Location = New System.Drawing.Point(304, 64)
        Me.txIDApolice.MaxLength = 10
        Me.txIDApolice.Name = "txIDApolice"
        Me.txIDApolice.Size = New System.Drawing.Size(152, 20)
        Me.txIDApolice.TabIndex = 4
        Me.txIDApolice.Text = ""
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 16)
        Me.Label11.TabIndex = 50
        Me.Label11.Text = "Ramo"
        '
        'cbRamo
        '
        Me.cbRamo.Location = New System.Drawing.Point(72, 64)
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
        Me.cbRamo.Size = New System.Drawing.Size(160, 21)
        Me.cbRamo.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(240, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 49
        Me.Label6.Text = "Companhia"
        '
        'cbCompanhia
        '
        Me.cbCompanhia.Location = New System.Drawing.Point(304, 40)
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
        Me.cbCompanhia.Size = New System.Drawing.Size(152, 21)
        Me.cbCompanhia.TabIndex = 2
        '
        'lbCodigo
        '
        Me.lbCodigo.Location = New System.Drawing.Point(8, 40)
        Me.lbCodigo.Name = "lbCodigo"
        Me.lbCodigo.Size = New System.Drawing.Size(64, 16)
        Me.lbCodigo.TabIndex = 48
        Me.lbCodigo.Text = "Código"
        '
        'txIDCodigo
        '
        Me.txIDCodigo.Location = New System.Drawing.Point(72, 40)
        Me.txIDCodigo.MaxLength = 10
        Me.txIDCodigo.Name = "txIDCodigo"
        Me.txIDCodigo.Size = New System.Drawing.Size(160, 20)
        Me.txIDCodigo.TabIndex = 1
        Me.txIDCodigo.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TabControl1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(8, 168)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(472, 160)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Detalhes"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(8, 16)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(456, 136)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.chMemoColaborador)
        Me.TabPage1.Controls.Add(Me.txValor)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.txDescricao)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.chAparecePrestacao)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.cbColaborador)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.dpDtCobranca)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(448, 110)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Descrição"
        '
        'chMemoColaborador
        '
        Me.chMemoColaborador.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chMemoColaborador.Location = New System.Drawing.Point(304, 80)
        Me.chMemoColaborador.Name = "chMemoColaborador"
        Me.chMemoColaborador.Size = New System.Drawing.Size(136, 24)
        Me.chMemoColaborador.TabIndex = 5
        Me.chMemoColaborador.Tag = "d"
        Me.chMemoColaborador.Text = "Memo. para próx.cob."
        '
        'txValor
        '
        Me.txValor.Location = New System.Drawing.Point(96, 56)
        Me.txValor.MaxLength = 15
        Me.txValor.Name = "txValor"
        Me.txValor.pFormato = "N"
        Me.txValor.Size = New System.Drawing.Size(136, 20)
        Me.txValor.TabIndex = 2
        Me.txValor.Text = ""
        Me.txValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 56)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 16)
        Me.Label15.TabIndex = 71
        Me.Label15.Text = "Valor a cobrar"
        '
        'txDescricao
        '
        Me.txDescricao.Location = New System.Drawing.Point(96, 32)
        Me.txDescricao.MaxLength = 100
        Me.txDescricao.Name = "txDescricao"
        Me.txDescricao.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txDescricao.Size = New System.Drawing.Size(344, 20)
        Me.txDescricao.TabIndex = 1
        Me.txDescricao.Text = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 16)
        Me.Label9.TabIndex = 70
        Me.Label9.Text = "Descrição"
        '
        'chAparecePrestacao
        '
        Me.chAparecePrestacao.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chAparecePrestacao.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chAparecePrestacao.Location = New System.Drawing.Point(248, 8)
        Me.chAparecePrestacao.Name = "chAparecePrestacao"
        Me.chAparecePrestacao.Size = New System.Drawing.Size(192, 24)
        Me.chAparecePrestacao.TabIndex = 4
        Me.chAparecePrestacao.Text = "Aparece na prestação de contas"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Colaborador"
        '
        'cbColaborador
        '
        Me.cbColaborador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColaborador.Location = New System.Drawing.Point(96, 80)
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
        Me.cbColaborador.Size = New System.Drawing.Size(204, 21)
        Me.cbColaborador.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 57
        Me.Label4.Text = "Dt.Cobrança"
        '
        'dpDtCobranca
        '
        Me.dpDtCobranca.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpDtCobranca.Location = New System.Drawing.Point(96, 8)
        Me.dpDtCobranca.Name = "dpDtCobranca"
        Me.dpDtCobranca.Size = New System.Drawing.Size(88, 20)
        Me.dpDtCobranca.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txEntidade)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.chMemoDoc)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.cbTipoCobranca)
        Me.TabPage2.Controls.Add(Me.txValorDoc)
        Me.TabPage2.Controls.Add(Me.txDtDoc)
        Me.TabPage2.Controls.Add(Me.txNumeroDoc)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(448, 110)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Documento de cobrança"
        '
        'txEntidade
        '
        Me.txEntidade.Location = New System.Drawing.Point(304, 32)
        Me.txEntidade.MaxLength = 20
        Me.txEntidade.Name = "txEntidade"
        Me.txEntidade.Size = New System.Drawing.Size(136, 20)
        Me.txEntidade.TabIndex = 2
        Me.txEntidade.Text = ""
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(240, 34)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 16)
        Me.Label16.TabIndex = 69
        Me.Label16.Text = "Entidade"
        '
        'chMemoDoc
        '
        Me.chMemoDoc.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chMemoDoc.Location = New System.Drawing.Point(280, 72)
        Me.chMemoDoc.Name = "chMemoDoc"
        Me.chMemoDoc.Size = New System.Drawing.Size(160, 32)
        Me.chMemoDoc.TabIndex = 5
        Me.chMemoDoc.Tag = "d"
        Me.chMemoDoc.Text = "Memorizar este documento para próxima cobrança"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 80)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 16)
        Me.Label12.TabIndex = 68
        Me.Label12.Text = "Valor doc."
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 56)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 16)
        Me.Label10.TabIndex = 67
        Me.Label10.Text = "Dt.Documento"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 66
        Me.Label3.Text = "T.Cobrança"
        '
        'cbTipoCobranca
        '
        Me.cbTipoCobranca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoCobranca.Location = New System.Drawing.Point(96, 8)
        Me.cbTipoCobranca.MaxLength = 255
        Me.cbTipoCobranca.Name = "cbTipoCobranca"
        Me.cbTipoCobranca.pLigacao = Nothing
        Me.cbTipoCobranca.pMostraSoCampo2 = False
        Me.cbTipoCobranca.pPodeSerNulo = False
        Me.cbTipoCobranca.pSelectSQL = " "
        Me.cbTipoCobranca.pTamanhoCampo = 4
        Me.cbTipoCobranca.pValorInicialCampo1 = Nothing
        Me.cbTipoCobranca.pValorInicialCampo2 = Nothing
        Me.cbTipoCobranca.pWhereSQL = ""
        Me.cbTipoCobranca.Size = New System.Drawing.Size(344, 21)
        Me.cbTipoCobranca.TabIndex = 0
        '
        'txValorDoc
        '
        Me.txValorDoc.Location = New System.Drawing.Point(96, 80)
        Me.txValorDoc.MaxLength = 15
        Me.txValorDoc.Name = "txValorDoc"
        Me.txValorDoc.pFormato = "N"
        Me.txValorDoc.Size = New System.Drawing.Size(136, 20)
        Me.txValorDoc.TabIndex = 4
        Me.txValorDoc.Text = ""
        Me.txValorDoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txDtDoc
        '
        Me.txDtDoc.Location = New System.Drawing.Point(96, 56)
        Me.txDtDoc.MaxLength = 10
        Me.txDtDoc.Name = "txDtDoc"
        Me.txDtDoc.Size = New System.Drawing.Size(64, 20)
        Me.txDtDoc.TabIndex = 3
        Me.txDtDoc.Text = ""
        '
        'txNumeroDoc
        '
        Me.txNumeroDoc.Location = New System.Drawing.Point(96, 32)
        Me.txNumeroDoc.MaxLength = 50
        Me.txNumeroDoc.Name = "txNumeroDoc"
        Me.txNumeroDoc.Size = New System.Drawing.Size(136, 20)
        Me.txNumeroDoc.TabIndex = 1
        Me.txNumeroDoc.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 58
        Me.Label8.Text = "Número"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txObservacoes)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(448, 110)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Observações"
        '
        'txObservacoes
        '
        Me.txObservacoes.Location = New System.Drawing.Point(88, 8)
        Me.txObservacoes.MaxLength = 200
        Me.txObservacoes.Multiline = True
        Me.txObservacoes.Name = "txObservacoes"
        Me.txObservacoes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txObservacoes.Size = New System.Drawing.Size(352, 88)
        Me.txObservacoes.TabIndex = 67
        Me.txObservacoes.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 16)
        Me.Label5.TabIndex = 68
        Me.Label5.Text = "Observações"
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
        'Cobrar
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(490, 364)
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
        Me.Name = "Cobrar"
        Me.Text = "Cobrar"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
