Namespace fichas
Partial Public Class ReciboCompanhia
  Inherits seguros.Quaritix.QuaritixForm

  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  Private components As System.ComponentModel.IContainer

  Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
  Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents tcTabulador As System.Windows.Forms.TabControl
  Friend WithEvents btAjuda As System.Windows.Forms.Button
  Friend WithEvents btActualizar As System.Windows.Forms.Button
  Friend WithEvents btNovo As System.Windows.Forms.Button
  Friend WithEvents btFechar As System.Windows.Forms.Button
  Friend WithEvents btConfirmar As System.Windows.Forms.Button
  Friend WithEvents lcodigo As System.Windows.Forms.Label
  Friend WithEvents cbCompanhia As seguros.Quaritix.QuaritixComboBox
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents tbOutros As System.Windows.Forms.TabPage
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents cbColaborador As seguros.Quaritix.QuaritixComboBox
  Friend WithEvents cbIDRecibo As System.Windows.Forms.ComboBox
  Friend WithEvents dpDtRecibo As System.Windows.Forms.DateTimePicker
  Friend WithEvents lbNulo As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents lbIRS As System.Windows.Forms.Label
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents btImprimir As System.Windows.Forms.Button
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents txIliquido As seguros.Quaritix.QuaritixTextBox
  Friend WithEvents txImpostoSelo As seguros.Quaritix.QuaritixTextBox
  Friend WithEvents lbLiquido As seguros.Quaritix.QuaritixLabel
  Friend WithEvents lbIRSValor As seguros.Quaritix.QuaritixLabel
  Friend WithEvents txObservacoes As System.Windows.Forms.TextBox
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents txExtenso As System.Windows.Forms.TextBox
  Friend WithEvents chNulo As System.Windows.Forms.CheckBox
  Friend WithEvents lbAvisoNulo As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents txProveniente As System.Windows.Forms.TextBox
  Friend WithEvents tbRecibos As System.Windows.Forms.TabPage

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
    Me.MenuItem1 = New System.Windows.Forms.MenuItem
    Me.Label4 = New System.Windows.Forms.Label
    Me.dpDtRecibo = New System.Windows.Forms.DateTimePicker
    Me.lcodigo = New System.Windows.Forms.Label
    Me.tcTabulador = New System.Windows.Forms.TabControl
    Me.tbRecibos = New System.Windows.Forms.TabPage
    Me.Label3 = New System.Windows.Forms.Label
    Me.txProveniente = New System.Windows.Forms.TextBox
    Me.lbAvisoNulo = New System.Windows.Forms.Label
    Me.chNulo = New System.Windows.Forms.CheckBox
    Me.txExtenso = New System.Windows.Forms.TextBox
    Me.Label7 = New System.Windows.Forms.Label
    Me.lbIRSValor = New seguros.Quaritix.QuaritixLabel
    Me.lbLiquido = New seguros.Quaritix.QuaritixLabel
    Me.Label2 = New System.Windows.Forms.Label
    Me.Panel2 = New System.Windows.Forms.Panel
    Me.Label9 = New System.Windows.Forms.Label
    Me.txImpostoSelo = New seguros.Quaritix.QuaritixTextBox
    Me.lbIRS = New System.Windows.Forms.Label
    Me.Label1 = New System.Windows.Forms.Label
    Me.txIliquido = New seguros.Quaritix.QuaritixTextBox
    Me.tbOutros = New System.Windows.Forms.TabPage
    Me.Label5 = New System.Windows.Forms.Label
    Me.txObservacoes = New System.Windows.Forms.TextBox
    Me.Label8 = New System.Windows.Forms.Label
    Me.cbColaborador = New seguros.Quaritix.QuaritixComboBox
    Me.btAjuda = New System.Windows.Forms.Button
    Me.btActualizar = New System.Windows.Forms.Button
    Me.btNovo = New System.Windows.Forms.Button
    Me.btFechar = New System.Windows.Forms.Button
    Me.btConfirmar = New System.Windows.Forms.Button
    Me.cbCompanhia = New seguros.Quaritix.QuaritixComboBox
    Me.Label6 = New System.Windows.Forms.Label
    Me.cbIDRecibo = New System.Windows.Forms.ComboBox
    Me.lbNulo = New System.Windows.Forms.Label
    Me.btImprimir = New System.Windows.Forms.Button
    Me.tcTabulador.SuspendLayout()
    Me.tbRecibos.SuspendLayout()
    Me.tbOutros.SuspendLayout()
    Me.SuspendLayout()
    '
    'ContextMenu1
    '
    Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
    '
    'MenuItem1
    '
    Me.MenuItem1.Index = 0
    Me.MenuItem1.Text = "Último &Utilizador"
    '
    'Label4
    '
    Me.Label4.Location = New System.Drawing.Point(408, 10)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(64, 16)
    Me.Label4.TabIndex = 24
    Me.Label4.Text = "Dt.Recibo"
    '
    'dpDtRecibo
    '
    Me.dpDtRecibo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dpDtRecibo.Location = New System.Drawing.Point(472, 8)
    Me.dpDtRecibo.Name = "dpDtRecibo"
    Me.dpDtRecibo.Size = New System.Drawing.Size(88, 20)
    Me.dpDtRecibo.TabIndex = 2
    '
    'lcodigo
    '
    Me.lcodigo.Location = New System.Drawing.Point(256, 10)
    Me.lcodigo.Name = "lcodigo"
    Me.lcodigo.Size = New System.Drawing.Size(56, 16)
    Me.lcodigo.TabIndex = 25
    Me.lcodigo.Text = "Recibo"
    '
    'tcTabulador
    '
    Me.tcTabulador.Controls.Add(Me.tbRecibos)
    Me.tcTabulador.Controls.Add(Me.tbOutros)
    Me.tcTabulador.Location = New System.Drawing.Point(8, 40)
    Me.tcTabulador.Name = "tcTabulador"
    Me.tcTabulador.SelectedIndex = 0
    Me.tcTabulador.Size = New System.Drawing.Size(560, 232)
    Me.tcTabulador.TabIndex = 3
    '
    'tbRecibos
    '
    Me.tbRecibos.Controls.Add(Me.Label3)
    Me.tbRecibos.Controls.Add(Me.txProveniente)
    Me.tbRecibos.Controls.Add(Me.lbAvisoNulo)
    Me.tbRecibos.Controls.Add(Me.chNulo)
    Me.tbRecibos.Controls.Add(Me.txExtenso)
    Me.tbRecibos.Controls.Add(Me.Label7)
    Me.tbRecibos.Controls.Add(Me.lbIRSValor)
    Me.tbRecibos.Controls.Add(Me.lbLiquido)
    Me.tbRecibos.Controls.Add(Me.Label2)
    Me.tbRecibos.Controls.Add(Me.Panel2)
    Me.tbRecibos.Controls.Add(Me.Label9)
    Me.tbRecibos.Controls.Add(Me.txImpostoSelo)
    Me.tbRecibos.Controls.Add(Me.lbIRS)
    Me.tbRecibos.Controls.Add(Me.Label1)
    Me.tbRecibos.Controls.Add(Me.txIliquido)
    Me.tbRecibos.Location = New System.Drawing.Point(4, 22)
    Me.tbRecibos.Name = "tbRecibos"
    Me.tbRecibos.Size = New System.Drawing.Size(552, 206)
    Me.tbRecibos.TabIndex = 3
    Me.tbRecibos.Text = "Descrição e movimento"
    '
    'Label3
    '
    Me.Label3.Location = New System.Drawing.Point(16, 128)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(72, 23)
    Me.Label3.TabIndex = 90
    Me.Label3.Text = "Proveniente"
    '
    'txProveniente
    '
    Me.txProveniente.Location = New System.Drawing.Point(96, 128)
    Me.txProveniente.Multiline = True
    Me.txProveniente.Name = "txProveniente"
    Me.txProveniente.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txProveniente.Size = New System.Drawing.Size(432, 64)
    Me.txProveniente.TabIndex = 2
    Me.txProveniente.Text = ""
    '
    'lbAvisoNulo
    '
    Me.lbAvisoNulo.ForeColor = System.Drawing.Color.Red
    Me.lbAvisoNulo.Location = New System.Drawing.Point(400, 40)
    Me.lbAvisoNulo.Name = "lbAvisoNulo"
    Me.lbAvisoNulo.Size = New System.Drawing.Size(128, 16)
    Me.lbAvisoNulo.TabIndex = 88
    Me.lbAvisoNulo.Text = "Só pode anular o recibo"
    Me.lbAvisoNulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'chNulo
    '
    Me.chNulo.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.chNulo.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.chNulo.Location = New System.Drawing.Point(392, 16)
    Me.chNulo.Name = "chNulo"
    Me.chNulo.Size = New System.Drawing.Size(136, 24)
    Me.chNulo.TabIndex = 4
    Me.chNulo.Text = "Anular este recibo?"
    '
    'txExtenso
    '
    Me.txExtenso.Location = New System.Drawing.Point(272, 64)
    Me.txExtenso.MaxLength = 500
    Me.txExtenso.Multiline = True
    Me.txExtenso.Name = "txExtenso"
    Me.txExtenso.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txExtenso.Size = New System.Drawing.Size(256, 56)
    Me.txExtenso.TabIndex = 3
    Me.txExtenso.Text = ""
    '
    'Label7
    '
    Me.Label7.Location = New System.Drawing.Point(272, 40)
    Me.Label7.Name = "Label7"
    Me.Label7.TabIndex = 86
    Me.Label7.Text = "Valor por extenso"
    Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lbIRSValor
    '
    Me.lbIRSValor.Location = New System.Drawing.Point(128, 40)
    Me.lbIRSValor.Name = "lbIRSValor"
    Me.lbIRSValor.pFormato = "N"
    Me.lbIRSValor.Size = New System.Drawing.Size(136, 23)
    Me.lbIRSValor.TabIndex = 85
    Me.lbIRSValor.Text = "0,00"
    Me.lbIRSValor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lbLiquido
    '
    Me.lbLiquido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbLiquido.Location = New System.Drawing.Point(128, 96)
    Me.lbLiquido.Name = "lbLiquido"
    Me.lbLiquido.pFormato = "N"
    Me.lbLiquido.Size = New System.Drawing.Size(136, 23)
    Me.lbLiquido.TabIndex = 84
    Me.lbLiquido.Text = "0,00"
    Me.lbLiquido.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(16, 96)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(104, 16)
    Me.Label2.TabIndex = 83
    Me.Label2.Text = "Líquido"
    '
    'Panel2
    '
    Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Panel2.Location = New System.Drawing.Point(128, 88)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(135, 1)
    Me.Panel2.TabIndex = 82
    '
    'Label9
    '
    Me.Label9.Location = New System.Drawing.Point(16, 64)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(104, 16)
    Me.Label9.TabIndex = 80
    Me.Label9.Text = "Imposto de selo"
    '
    'txImpostoSelo
    '
    Me.txImpostoSelo.Location = New System.Drawing.Point(128, 64)
    Me.txImpostoSelo.MaxLength = 10
    Me.txImpostoSelo.Name = "txImpostoSelo"
    Me.txImpostoSelo.pFormato = "N"
    Me.txImpostoSelo.Size = New System.Drawing.Size(136, 20)
    Me.txImpostoSelo.TabIndex = 1
    Me.txImpostoSelo.Text = ""
    Me.txImpostoSelo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'lbIRS
    '
    Me.lbIRS.Location = New System.Drawing.Point(16, 40)
    Me.lbIRS.Name = "lbIRS"
    Me.lbIRS.Size = New System.Drawing.Size(104, 16)
    Me.lbIRS.TabIndex = 78
    Me.lbIRS.Text = "IRS"
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(16, 16)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(104, 16)
    Me.Label1.TabIndex = 76
    Me.Label1.Text = "Comissões ilíquidas"
    '
    'txIliquido
    '
    Me.txIliquido.Location = New System.Drawing.Point(128, 16)
    Me.txIliquido.MaxLength = 10
    Me.txIliquido.Name = "txIliquido"
    Me.txIliquido.pFormato = "N"
    Me.txIliquido.Size = New System.Drawing.Size(136, 20)
    Me.txIliquido.TabIndex = 0
    Me.txIliquido.Text = ""
    Me.txIliquido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'tbOutros
    '
    Me.tbOutros.ContextMenu = Me.ContextMenu1
    Me.tbOutros.Controls.Add(Me.Label5)
    Me.tbOutros.Controls.Add(Me.txObservacoes)
    Me.tbOutros.Controls.Add(Me.Label8)
    Me.tbOutros.Controls.Add(Me.cbColaborador)
    Me.tbOutros.Location = New System.Drawing.Point(4, 22)
    Me.tbOutros.Name = "tbOutros"
    Me.tbOutros.Size = New System.Drawing.Size(552, 206)
    Me.tbOutros.TabIndex = 0
    Me.tbOutros.Text = "Outros"
    '
    'Label5
    '
    Me.Label5.Location = New System.Drawing.Point(16, 16)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(72, 23)
    Me.Label5.TabIndex = 89
    Me.Label5.Text = "Observações"
    '
    'txObservacoes
    '
    Me.txObservacoes.Location = New System.Drawing.Point(96, 16)
    Me.txObservacoes.MaxLength = 200
    Me.txObservacoes.Multiline = True
    Me.txObservacoes.Name = "txObservacoes"
    Me.txObservacoes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txObservacoes.Size = New System.Drawing.Size(432, 144)
    Me.txObservacoes.TabIndex = 1
    Me.txObservacoes.Text = ""
    '
    'Label8
    '
    Me.Label8.Location = New System.Drawing.Point(16, 168)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(72, 16)
    Me.Label8.TabIndex = 63
    Me.Label8.Text = "Colaborador"
    '
    'cbColaborador
    '
    Me.cbColaborador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbColaborador.Location = New System.Drawing.Point(96, 168)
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
    Me.cbColaborador.Size = New System.Drawing.Size(432, 21)
    Me.cbColaborador.TabIndex = 2
    '
    'btAjuda
    '
    Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btAjuda.Location = New System.Drawing.Point(412, 280)
    Me.btAjuda.Name = "btAjuda"
    Me.btAjuda.TabIndex = 8
    Me.btAjuda.Text = "A&juda"
    '
    'btActualizar
    '
    Me.btActualizar.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btActualizar.Location = New System.Drawing.Point(252, 280)
    Me.btActualizar.Name = "btActualizar"
    Me.btActualizar.TabIndex = 6
    Me.btActualizar.Text = "&Actualizar"
    '
    'btNovo
    '
    Me.btNovo.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btNovo.Location = New System.Drawing.Point(172, 280)
    Me.btNovo.Name = "btNovo"
    Me.btNovo.TabIndex = 5
    Me.btNovo.Text = "&Novo"
    '
    'btFechar
    '
    Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btFechar.Location = New System.Drawing.Point(492, 280)
    Me.btFechar.Name = "btFechar"
    Me.btFechar.TabIndex = 9
    Me.btFechar.Text = "&Fechar"
    '
    'btConfirmar
    '
    Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btConfirmar.Location = New System.Drawing.Point(92, 280)
    Me.btConfirmar.Name = "btConfirmar"
    Me.btConfirmar.TabIndex = 4
    Me.btConfirmar.Text = "&Confirmar"
    '
    'cbCompanhia
    '
    Me.cbCompanhia.Location = New System.Drawing.Point(72, 8)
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
    Me.cbCompanhia.Size = New System.Drawing.Size(176, 21)
    Me.cbCompanhia.TabIndex = 0
    '
    'Label6
    '
    Me.Label6.Location = New System.Drawing.Point(8, 10)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(64, 16)
    Me.Label6.TabIndex = 35
    Me.Label6.Text = "Companhia"
    '
    'cbIDRecibo
    '
    Me.cbIDRecibo.Items.AddRange(New Object() {"Novo"})
    Me.cbIDRecibo.Location = New System.Drawing.Point(320, 8)
    Me.cbIDRecibo.MaxLength = 12
    Me.cbIDRecibo.Name = "cbIDRecibo"
    Me.cbIDRecibo.Size = New System.Drawing.Size(72, 21)
    Me.cbIDRecibo.TabIndex = 1
    '
    'lbNulo
    '
    Me.lbNulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbNulo.ForeColor = System.Drawing.Color.Red
    Me.lbNulo.Location = New System.Drawing.Point(8, 282)
    Me.lbNulo.Name = "lbNulo"
    Me.lbNulo.Size = New System.Drawing.Size(72, 16)
    Me.lbNulo.TabIndex = 39
    Me.lbNulo.Text = "Anulado"
    '
    'btImprimir
    '
    Me.btImprimir.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btImprimir.Location = New System.Drawing.Point(332, 280)
    Me.btImprimir.Name = "btImprimir"
    Me.btImprimir.TabIndex = 7
    Me.btImprimir.Text = "&Imprimir"
    '
    'ReciboCompanhia
    '
    Me.AcceptButton = Me.btConfirmar
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.CancelButton = Me.btFechar
    Me.ClientSize = New System.Drawing.Size(574, 312)
    Me.ContextMenu = Me.ContextMenu1
    Me.Controls.Add(Me.btImprimir)
    Me.Controls.Add(Me.lbNulo)
    Me.Controls.Add(Me.cbIDRecibo)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.cbCompanhia)
    Me.Controls.Add(Me.tcTabulador)
    Me.Controls.Add(Me.btAjuda)
    Me.Controls.Add(Me.btActualizar)
    Me.Controls.Add(Me.btNovo)
    Me.Controls.Add(Me.btFechar)
    Me.Controls.Add(Me.btConfirmar)
    Me.Controls.Add(Me.lcodigo)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.dpDtRecibo)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.MaximizeBox = False
    Me.Name = "ReciboCompanhia"
    Me.Text = "Ficha de recibo para companhia"
    Me.tcTabulador.ResumeLayout(False)
    Me.tbRecibos.ResumeLayout(False)
    Me.tbOutros.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
End Namespace
