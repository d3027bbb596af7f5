Namespace fichas
Partial Class FichaPrestacao
    Inherits seguros.Quaritix.QuaritixForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dpDtCriacao As System.Windows.Forms.DateTimePicker
    Friend WithEvents tcTabulador As System.Windows.Forms.TabControl
    Friend WithEvents btAjuda As System.Windows.Forms.Button
    Friend WithEvents btImprimir As System.Windows.Forms.Button
    Friend WithEvents btActualizar As System.Windows.Forms.Button
    Friend WithEvents btNovo As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents btConfirmar As System.Windows.Forms.Button
    Friend WithEvents lcodigo As System.Windows.Forms.Label
    Friend WithEvents cbCompanhia As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txObservacoes As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents rbEstornos As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents tbOutros As System.Windows.Forms.TabPage
    Friend WithEvents tbRecibos As System.Windows.Forms.TabPage
    Friend WithEvents tbResumo As System.Windows.Forms.TabPage
    Friend WithEvents rbPremios As System.Windows.Forms.RadioButton
    Friend WithEvents rbSinistros As System.Windows.Forms.RadioButton
    Friend WithEvents txImpSeloReter As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents txImpSeloDevolver As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents rbCaixa As System.Windows.Forms.RadioButton
    Friend WithEvents tbDocumentos As System.Windows.Forms.TabPage
    Friend WithEvents lvDocumentos As seguros.Quaritix.QuaritixListView
    Friend WithEvents lbPremiosCom As seguros.Quaritix.QuaritixLabel
    Friend WithEvents lbEstornosCom As seguros.Quaritix.QuaritixLabel
    Friend WithEvents lbIRSCom As seguros.Quaritix.QuaritixLabel
    Friend WithEvents lbCaixaCom As seguros.Quaritix.QuaritixLabel
    Friend WithEvents lbCaixaMed As seguros.Quaritix.QuaritixLabel
    Friend WithEvents lbPremiosMed As seguros.Quaritix.QuaritixLabel
    Friend WithEvents lbTotalCom As seguros.Quaritix.QuaritixLabel
    Friend WithEvents lbTotalMed As seguros.Quaritix.QuaritixLabel
    Friend WithEvents lbLiquido As seguros.Quaritix.QuaritixLabel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txCampo3 As System.Windows.Forms.TextBox
    Friend WithEvents txCampo2 As System.Windows.Forms.TextBox
    Friend WithEvents txCampo1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lvRecibos As seguros.Quaritix.QuaritixListView
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbColaborador As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents lbIRSDescricao As System.Windows.Forms.Label
    Friend WithEvents lbSinistrosMed As seguros.Quaritix.QuaritixLabel
    Friend WithEvents lbEstornosMed As seguros.Quaritix.QuaritixLabel
    Friend WithEvents cbIDPrestacao As System.Windows.Forms.ComboBox
    Friend WithEvents btRecibo As System.Windows.Forms.Button
    Friend WithEvents cbDirectos As System.Windows.Forms.ComboBox
    Friend WithEvents cmRecibos As System.Windows.Forms.ContextMenu
    Friend WithEvents miPropriedades As System.Windows.Forms.MenuItem
    Friend WithEvents miPropriedadesNJanela As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.Label4 = New System.Windows.Forms.Label
        Me.dpDtCriacao = New System.Windows.Forms.DateTimePicker
        Me.lcodigo = New System.Windows.Forms.Label
        Me.tcTabulador = New System.Windows.Forms.TabControl
        Me.tbResumo = New System.Windows.Forms.TabPage
        Me.lbLiquido = New seguros.Quaritix.QuaritixLabel
        Me.Label30 = New System.Windows.Forms.Label
        Me.lbTotalMed = New seguros.Quaritix.QuaritixLabel
        Me.lbTotalCom = New seguros.Quaritix.QuaritixLabel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lbSinistrosMed = New seguros.Quaritix.QuaritixLabel
        Me.Label9 = New System.Windows.Forms.Label
        Me.txImpSeloDevolver = New seguros.Quaritix.QuaritixTextBox
        Me.lbCaixaMed = New seguros.Quaritix.QuaritixLabel
        Me.lbEstornosMed = New seguros.Quaritix.QuaritixLabel
        Me.lbPremiosMed = New seguros.Quaritix.QuaritixLabel
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txImpSeloReter = New seguros.Quaritix.QuaritixTextBox
        Me.lbCaixaCom = New seguros.Quaritix.QuaritixLabel
        Me.lbIRSCom = New seguros.Quaritix.QuaritixLabel
        Me.lbEstornosCom = New seguros.Quaritix.QuaritixLabel
        Me.lbPremiosCom = New seguros.Quaritix.QuaritixLabel
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbIRSDescricao = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbRecibos = New System.Windows.Forms.TabPage
        Me.lvRecibos = New seguros.Quaritix.QuaritixListView
        Me.cmRecibos = New System.Windows.Forms.ContextMenu
        Me.miPropriedades = New System.Windows.Forms.MenuItem
        Me.miPropriedadesNJanela = New System.Windows.Forms.MenuItem
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbCaixa = New System.Windows.Forms.RadioButton
        Me.rbSinistros = New System.Windows.Forms.RadioButton
        Me.rbEstornos = New System.Windows.Forms.RadioButton
        Me.rbPremios = New System.Windows.Forms.RadioButton
        Me.tbDocumentos = New System.Windows.Forms.TabPage
        Me.lvDocumentos = New seguros.Quaritix.QuaritixListView
        Me.tbOutros = New System.Windows.Forms.TabPage
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbColaborador = New seguros.Quaritix.QuaritixComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txCampo3 = New System.Windows.Forms.TextBox
        Me.txCampo2 = New System.Windows.Forms.TextBox
        Me.txCampo1 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txObservacoes = New System.Windows.Forms.TextBox
        Me.btAjuda = New System.Windows.Forms.Button
        Me.btImprimir = New System.Windows.Forms.Button
        Me.btActualizar = New System.Windows.Forms.Button
        Me.btRecibo = New System.Windows.Forms.Button
        Me.btNovo = New System.Windows.Forms.Button
        Me.btFechar = New System.Windows.Forms.Button
        Me.btConfirmar = New System.Windows.Forms.Button
        Me.cbCompanhia = New seguros.Quaritix.QuaritixComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbIDPrestacao = New System.Windows.Forms.ComboBox
        Me.cbDirectos = New System.Windows.Forms.ComboBox
        Me.tcTabulador.SuspendLayout()
        Me.tbResumo.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tbRecibos.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tbDocumentos.SuspendLayout()
        Me.tbOutros.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Último &Utilizador"
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(416, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Dt.Criação"
        Me.dpDtCriacao.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dpDtCriacao.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dpDtCriacao.Location = New System.Drawing.Point(480, 8)
        Me.dpDtCriacao.Name = "dpDtCriacao"
        Me.dpDtCriacao.Size = New System.Drawing.Size(88, 20)
        Me.dpDtCriacao.TabIndex = 3
        Me.lcodigo.Location = New System.Drawing.Point(296, 10)
        Me.lcodigo.Name = "lcodigo"
        Me.lcodigo.Size = New System.Drawing.Size(56, 16)
        Me.lcodigo.TabIndex = 25
        Me.lcodigo.Text = "Prestação"
        Me.tcTabulador.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcTabulador.Controls.Add(Me.tbResumo)
        Me.tcTabulador.Controls.Add(Me.tbRecibos)
        Me.tcTabulador.Controls.Add(Me.tbDocumentos)
        Me.tcTabulador.Controls.Add(Me.tbOutros)
        Me.tcTabulador.Location = New System.Drawing.Point(8, 40)
        Me.tcTabulador.Name = "tcTabulador"
        Me.tcTabulador.SelectedIndex = 0
        Me.tcTabulador.Size = New System.Drawing.Size(560, 232)
        Me.tcTabulador.TabIndex = 4
        Me.tbResumo.Controls.Add(Me.lbLiquido)
        Me.tbResumo.Controls.Add(Me.Label30)
        Me.tbResumo.Controls.Add(Me.lbTotalMed)
        Me.tbResumo.Controls.Add(Me.lbTotalCom)
        Me.tbResumo.Controls.Add(Me.GroupBox4)
        Me.tbResumo.Controls.Add(Me.GroupBox3)
        Me.tbResumo.Location = New System.Drawing.Point(4, 22)
        Me.tbResumo.Name = "tbResumo"
        Me.tbResumo.Size = New System.Drawing.Size(552, 206)
        Me.tbResumo.TabIndex = 4
        Me.tbResumo.Text = "Resumo"
        Me.lbLiquido.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbLiquido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLiquido.Location = New System.Drawing.Point(376, 176)
        Me.lbLiquido.Name = "lbLiquido"
        Me.lbLiquido.pFormato = "N"
        Me.lbLiquido.Size = New System.Drawing.Size(160, 23)
        Me.lbLiquido.TabIndex = 48
        Me.lbLiquido.Text = "0,00"
        Me.lbLiquido.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label30.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label30.Location = New System.Drawing.Point(288, 176)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(88, 23)
        Me.Label30.TabIndex = 47
        Me.Label30.Text = "Líquido"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbTotalMed.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTotalMed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbTotalMed.Location = New System.Drawing.Point(416, 152)
        Me.lbTotalMed.Name = "lbTotalMed"
        Me.lbTotalMed.pFormato = "N"
        Me.lbTotalMed.Size = New System.Drawing.Size(120, 16)
        Me.lbTotalMed.TabIndex = 44
        Me.lbTotalMed.Text = "0,00"
        Me.lbTotalMed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbTotalCom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbTotalCom.Location = New System.Drawing.Point(144, 152)
        Me.lbTotalCom.Name = "lbTotalCom"
        Me.lbTotalCom.pFormato = "N"
        Me.lbTotalCom.Size = New System.Drawing.Size(120, 16)
        Me.lbTotalCom.TabIndex = 43
        Me.lbTotalCom.Text = "0,00"
        Me.lbTotalCom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.lbSinistrosMed)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.txImpSeloDevolver)
        Me.GroupBox4.Controls.Add(Me.lbCaixaMed)
        Me.GroupBox4.Controls.Add(Me.lbEstornosMed)
        Me.GroupBox4.Controls.Add(Me.lbPremiosMed)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Controls.Add(Me.Label23)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(280, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(264, 152)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "A favor do mediador (Crédito)"
        Me.lbSinistrosMed.Location = New System.Drawing.Point(136, 64)
        Me.lbSinistrosMed.Name = "lbSinistrosMed"
        Me.lbSinistrosMed.pFormato = "N"
        Me.lbSinistrosMed.Size = New System.Drawing.Size(120, 23)
        Me.lbSinistrosMed.TabIndex = 13
        Me.lbSinistrosMed.Text = "0,00"
        Me.lbSinistrosMed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label9.Location = New System.Drawing.Point(8, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 23)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Sinistros"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txImpSeloDevolver.Location = New System.Drawing.Point(136, 88)
        Me.txImpSeloDevolver.MaxLength = 10
        Me.txImpSeloDevolver.Name = "txImpSeloDevolver"
        Me.txImpSeloDevolver.pFormato = "N"
        Me.txImpSeloDevolver.Size = New System.Drawing.Size(120, 20)
        Me.txImpSeloDevolver.TabIndex = 11
        Me.txImpSeloDevolver.Text = "0,00"
        Me.txImpSeloDevolver.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lbCaixaMed.Location = New System.Drawing.Point(136, 112)
        Me.lbCaixaMed.Name = "lbCaixaMed"
        Me.lbCaixaMed.pFormato = "N"
        Me.lbCaixaMed.Size = New System.Drawing.Size(120, 23)
        Me.lbCaixaMed.TabIndex = 10
        Me.lbCaixaMed.Text = "0,00"
        Me.lbCaixaMed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbEstornosMed.Location = New System.Drawing.Point(136, 40)
        Me.lbEstornosMed.Name = "lbEstornosMed"
        Me.lbEstornosMed.pFormato = "N"
        Me.lbEstornosMed.Size = New System.Drawing.Size(120, 23)
        Me.lbEstornosMed.TabIndex = 8
        Me.lbEstornosMed.Text = "0,00"
        Me.lbEstornosMed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbPremiosMed.Location = New System.Drawing.Point(136, 16)
        Me.lbPremiosMed.Name = "lbPremiosMed"
        Me.lbPremiosMed.pFormato = "N"
        Me.lbPremiosMed.Size = New System.Drawing.Size(120, 23)
        Me.lbPremiosMed.TabIndex = 7
        Me.lbPremiosMed.Text = "0,00"
        Me.lbPremiosMed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label19.Location = New System.Drawing.Point(8, 112)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(120, 23)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = "Caixa (crédito)"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label20.Location = New System.Drawing.Point(8, 88)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 23)
        Me.Label20.TabIndex = 5
        Me.Label20.Text = "Imp.Selo a devolver"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label22.Location = New System.Drawing.Point(8, 40)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(120, 23)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = "Estornos"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label23.Location = New System.Drawing.Point(8, 16)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 23)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "Prémios (comissões)"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GroupBox3.Controls.Add(Me.txImpSeloReter)
        Me.GroupBox3.Controls.Add(Me.lbCaixaCom)
        Me.GroupBox3.Controls.Add(Me.lbIRSCom)
        Me.GroupBox3.Controls.Add(Me.lbEstornosCom)
        Me.GroupBox3.Controls.Add(Me.lbPremiosCom)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.lbIRSDescricao)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(264, 152)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "A favor da companhia (Débito)"
        Me.txImpSeloReter.Location = New System.Drawing.Point(136, 88)
        Me.txImpSeloReter.MaxLength = 10
        Me.txImpSeloReter.Name = "txImpSeloReter"
        Me.txImpSeloReter.pFormato = "N"
        Me.txImpSeloReter.Size = New System.Drawing.Size(120, 20)
        Me.txImpSeloReter.TabIndex = 11
        Me.txImpSeloReter.Text = "0,00"
        Me.txImpSeloReter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lbCaixaCom.Location = New System.Drawing.Point(136, 112)
        Me.lbCaixaCom.Name = "lbCaixaCom"
        Me.lbCaixaCom.pFormato = "N"
        Me.lbCaixaCom.Size = New System.Drawing.Size(120, 23)
        Me.lbCaixaCom.TabIndex = 10
        Me.lbCaixaCom.Text = "0,00"
        Me.lbCaixaCom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbIRSCom.Location = New System.Drawing.Point(136, 64)
        Me.lbIRSCom.Name = "lbIRSCom"
        Me.lbIRSCom.pFormato = "N"
        Me.lbIRSCom.Size = New System.Drawing.Size(120, 23)
        Me.lbIRSCom.TabIndex = 9
        Me.lbIRSCom.Text = "0,00"
        Me.lbIRSCom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbEstornosCom.Location = New System.Drawing.Point(136, 40)
        Me.lbEstornosCom.Name = "lbEstornosCom"
        Me.lbEstornosCom.pFormato = "N"
        Me.lbEstornosCom.Size = New System.Drawing.Size(120, 23)
        Me.lbEstornosCom.TabIndex = 8
        Me.lbEstornosCom.Text = "0,00"
        Me.lbEstornosCom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbPremiosCom.Location = New System.Drawing.Point(136, 16)
        Me.lbPremiosCom.Name = "lbPremiosCom"
        Me.lbPremiosCom.pFormato = "N"
        Me.lbPremiosCom.Size = New System.Drawing.Size(120, 23)
        Me.lbPremiosCom.TabIndex = 7
        Me.lbPremiosCom.Text = "0,00"
        Me.lbPremiosCom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Location = New System.Drawing.Point(8, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 23)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Caixa (débito)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label5.Location = New System.Drawing.Point(8, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 23)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Imp.Selo a reter"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbIRSDescricao.Location = New System.Drawing.Point(8, 64)
        Me.lbIRSDescricao.Name = "lbIRSDescricao"
        Me.lbIRSDescricao.Size = New System.Drawing.Size(120, 23)
        Me.lbIRSDescricao.TabIndex = 4
        Me.lbIRSDescricao.Text = "IRS"
        Me.lbIRSDescricao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 23)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Estornos (comissões)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Prémios"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tbRecibos.Controls.Add(Me.lvRecibos)
        Me.tbRecibos.Controls.Add(Me.Splitter1)
        Me.tbRecibos.Controls.Add(Me.Panel1)
        Me.tbRecibos.Location = New System.Drawing.Point(4, 22)
        Me.tbRecibos.Name = "tbRecibos"
        Me.tbRecibos.Size = New System.Drawing.Size(552, 206)
        Me.tbRecibos.TabIndex = 3
        Me.tbRecibos.Text = "Recibos afectos"
        Me.lvRecibos.AllowColumnReorder = True
        Me.lvRecibos.ContextMenu = Me.cmRecibos
        Me.lvRecibos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvRecibos.FullRowSelect = True
        Me.lvRecibos.Location = New System.Drawing.Point(89, 0)
        Me.lvRecibos.MultiSelect = False
        Me.lvRecibos.Name = "lvRecibos"
        Me.lvRecibos.Size = New System.Drawing.Size(463, 206)
        Me.lvRecibos.TabIndex = 4
        Me.lvRecibos.View = System.Windows.Forms.View.Details
        Me.cmRecibos.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miPropriedades, Me.miPropriedadesNJanela})
        Me.miPropriedades.DefaultItem = True
        Me.miPropriedades.Index = 0
        Me.miPropriedades.Text = "&Propriedades"
        Me.miPropriedadesNJanela.Index = 1
        Me.miPropriedadesNJanela.Text = "Propriedades em nova &janela"
        Me.Splitter1.Location = New System.Drawing.Point(86, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 206)
        Me.Splitter1.TabIndex = 3
        Me.Splitter1.TabStop = False
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.rbCaixa)
        Me.Panel1.Controls.Add(Me.rbSinistros)
        Me.Panel1.Controls.Add(Me.rbEstornos)
        Me.Panel1.Controls.Add(Me.rbPremios)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(86, 206)
        Me.Panel1.TabIndex = 2
        Me.rbCaixa.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbCaixa.Location = New System.Drawing.Point(8, 80)
        Me.rbCaixa.Name = "rbCaixa"
        Me.rbCaixa.Size = New System.Drawing.Size(88, 24)
        Me.rbCaixa.TabIndex = 3
        Me.rbCaixa.Text = "Caixa"
        Me.rbSinistros.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbSinistros.Location = New System.Drawing.Point(8, 56)
        Me.rbSinistros.Name = "rbSinistros"
        Me.rbSinistros.Size = New System.Drawing.Size(88, 24)
        Me.rbSinistros.TabIndex = 2
        Me.rbSinistros.Text = "Sinistros"
        Me.rbEstornos.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbEstornos.Location = New System.Drawing.Point(8, 32)
        Me.rbEstornos.Name = "rbEstornos"
        Me.rbEstornos.Size = New System.Drawing.Size(88, 24)
        Me.rbEstornos.TabIndex = 1
        Me.rbEstornos.Text = "Estornos"
        Me.rbPremios.Checked = True
        Me.rbPremios.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbPremios.Location = New System.Drawing.Point(8, 8)
        Me.rbPremios.Name = "rbPremios"
        Me.rbPremios.Size = New System.Drawing.Size(88, 24)
        Me.rbPremios.TabIndex = 0
        Me.rbPremios.TabStop = True
        Me.rbPremios.Text = "Prémios"
        Me.tbDocumentos.Controls.Add(Me.lvDocumentos)
        Me.tbDocumentos.Location = New System.Drawing.Point(4, 22)
        Me.tbDocumentos.Name = "tbDocumentos"
        Me.tbDocumentos.Size = New System.Drawing.Size(552, 206)
        Me.tbDocumentos.TabIndex = 5
        Me.tbDocumentos.Text = "Documentos"
        Me.lvDocumentos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvDocumentos.FullRowSelect = True
        Me.lvDocumentos.Location = New System.Drawing.Point(0, 0)
        Me.lvDocumentos.MultiSelect = False
        Me.lvDocumentos.Name = "lvDocumentos"
        Me.lvDocumentos.Size = New System.Drawing.Size(552, 206)
        Me.lvDocumentos.TabIndex = 5
        Me.lvDocumentos.View = System.Windows.Forms.View.Details
        Me.tbOutros.ContextMenu = Me.ContextMenu1
        Me.tbOutros.Controls.Add(Me.Label8)
        Me.tbOutros.Controls.Add(Me.cbColaborador)
        Me.tbOutros.Controls.Add(Me.GroupBox2)
        Me.tbOutros.Controls.Add(Me.GroupBox1)
        Me.tbOutros.Location = New System.Drawing.Point(4, 22)
        Me.tbOutros.Name = "tbOutros"
        Me.tbOutros.Size = New System.Drawing.Size(552, 206)
        Me.tbOutros.TabIndex = 0
        Me.tbOutros.Text = "Outros"
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.Location = New System.Drawing.Point(288, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 63
        Me.Label8.Text = "Colaborador"
        Me.cbColaborador.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbColaborador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColaborador.Location = New System.Drawing.Point(368, 112)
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
        Me.cbColaborador.Size = New System.Drawing.Size(168, 20)
        Me.cbColaborador.TabIndex = 62
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.txCampo3)
        Me.GroupBox2.Controls.Add(Me.txCampo2)
        Me.GroupBox2.Controls.Add(Me.txCampo1)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(280, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(264, 96)
        Me.GroupBox2.TabIndex = 50
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Compos auxiliares"
        Me.txCampo3.Location = New System.Drawing.Point(88, 64)
        Me.txCampo3.MaxLength = 20
        Me.txCampo3.Name = "txCampo3"
        Me.txCampo3.Size = New System.Drawing.Size(168, 20)
        Me.txCampo3.TabIndex = 6
        Me.txCampo3.Text = ""
        Me.txCampo2.Location = New System.Drawing.Point(88, 40)
        Me.txCampo2.MaxLength = 20
        Me.txCampo2.Name = "txCampo2"
        Me.txCampo2.Size = New System.Drawing.Size(168, 20)
        Me.txCampo2.TabIndex = 5
        Me.txCampo2.Text = ""
        Me.txCampo1.Location = New System.Drawing.Point(88, 16)
        Me.txCampo1.MaxLength = 20
        Me.txCampo1.Name = "txCampo1"
        Me.txCampo1.Size = New System.Drawing.Size(168, 20)
        Me.txCampo1.TabIndex = 4
        Me.txCampo1.Text = ""
        Me.Label13.Location = New System.Drawing.Point(8, 64)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 16)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Campo 3"
        Me.Label12.Location = New System.Drawing.Point(8, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 16)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Campo 2"
        Me.Label11.Location = New System.Drawing.Point(8, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 16)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Campo 1"
        Me.GroupBox1.Controls.Add(Me.txObservacoes)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(264, 192)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Observações"
        Me.txObservacoes.Location = New System.Drawing.Point(8, 16)
        Me.txObservacoes.Multiline = True
        Me.txObservacoes.Name = "txObservacoes"
        Me.txObservacoes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txObservacoes.Size = New System.Drawing.Size(248, 168)
        Me.txObservacoes.TabIndex = 16
        Me.txObservacoes.Text = ""
        Me.btAjuda.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(412, 280)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 10
        Me.btAjuda.Text = "A&juda"
        Me.btImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btImprimir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btImprimir.Location = New System.Drawing.Point(332, 280)
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.TabIndex = 9
        Me.btImprimir.Text = "&Imprimir"
        Me.btActualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btActualizar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btActualizar.Location = New System.Drawing.Point(172, 280)
        Me.btActualizar.Name = "btActualizar"
        Me.btActualizar.TabIndex = 7
        Me.btActualizar.Text = "&Actualizar"
        Me.btRecibo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btRecibo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btRecibo.Location = New System.Drawing.Point(252, 280)
        Me.btRecibo.Name = "btRecibo"
        Me.btRecibo.TabIndex = 8
        Me.btRecibo.Text = "&Recibo"
        Me.btNovo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btNovo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btNovo.Location = New System.Drawing.Point(92, 280)
        Me.btNovo.Name = "btNovo"
        Me.btNovo.TabIndex = 6
        Me.btNovo.Text = "&Novo"
        Me.btFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(493, 280)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 11
        Me.btFechar.Text = "&Fechar"
        Me.btConfirmar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(12, 280)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 5
        Me.btConfirmar.Text = "&Confirmar"
        Me.cbCompanhia.Location = New System.Drawing.Point(176, 8)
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
        Me.cbCompanhia.Size = New System.Drawing.Size(120, 21)
        Me.cbCompanhia.TabIndex = 1
        Me.Label6.Location = New System.Drawing.Point(112, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Companhia"
        Me.cbIDPrestacao.Items.AddRange(New Object() {"Nova"})
        Me.cbIDPrestacao.Location = New System.Drawing.Point(352, 8)
        Me.cbIDPrestacao.MaxLength = 10
        Me.cbIDPrestacao.Name = "cbIDPrestacao"
        Me.cbIDPrestacao.Size = New System.Drawing.Size(56, 21)
        Me.cbIDPrestacao.TabIndex = 2
        Me.cbDirectos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDirectos.Items.AddRange(New Object() {"Rec.Normais", "Rec.Directos"})
        Me.cbDirectos.Location = New System.Drawing.Point(8, 8)
        Me.cbDirectos.MaxLength = 12
        Me.cbDirectos.Name = "cbDirectos"
        Me.cbDirectos.Size = New System.Drawing.Size(96, 21)
        Me.cbDirectos.TabIndex = 0
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(574, 312)
        Me.ContextMenu = Me.ContextMenu1
        Me.Controls.Add(Me.cbDirectos)
        Me.Controls.Add(Me.cbIDPrestacao)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cbCompanhia)
        Me.Controls.Add(Me.tcTabulador)
        Me.Controls.Add(Me.btAjuda)
        Me.Controls.Add(Me.btImprimir)
        Me.Controls.Add(Me.btActualizar)
        Me.Controls.Add(Me.btRecibo)
        Me.Controls.Add(Me.btNovo)
        Me.Controls.Add(Me.btFechar)
        Me.Controls.Add(Me.btConfirmar)
        Me.Controls.Add(Me.lcodigo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dpDtCriacao)
        Me.MinimumSize = New System.Drawing.Size(580, 344)
        Me.Name = "FichaPrestacao"
        Me.Text = "Prestação de contas"
        Me.tcTabulador.ResumeLayout(False)
        Me.tbResumo.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.tbRecibos.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.tbDocumentos.ResumeLayout(False)
        Me.tbOutros.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
