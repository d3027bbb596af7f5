Namespace fichas
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnaliseConjunta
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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btAjuda As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents cbCompanhia As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btImprimir As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbColaborador As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Tomador As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbTomador As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents cbCredor As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents cbRamo As seguros.Quaritix.QuaritixComboBox
    Friend WithEvents txIDApolice As System.Windows.Forms.TextBox
    Friend WithEvents txDtInicio As System.Windows.Forms.TextBox
    Friend WithEvents txDtFim As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbTabela As System.Windows.Forms.ComboBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label4 = New System.Windows.Forms.Label
        Me.btAjuda = New System.Windows.Forms.Button
        Me.btFechar = New System.Windows.Forms.Button
        Me.cbCompanhia = New seguros.Quaritix.QuaritixComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.btImprimir = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbColaborador = New seguros.Quaritix.QuaritixComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Tomador = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cbRamo = New seguros.Quaritix.QuaritixComboBox
        Me.cbTomador = New seguros.Quaritix.QuaritixComboBox
        Me.cbCredor = New seguros.Quaritix.QuaritixComboBox
        Me.txDtInicio = New System.Windows.Forms.TextBox
        Me.txDtFim = New System.Windows.Forms.TextBox
        Me.txIDApolice = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cbTabela = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(192, 272)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 23)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "a"
        '
        'btAjuda
        '
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(300, 304)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 10
        Me.btAjuda.Text = "A&juda"
        '
        'btFechar
        '
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(381, 304)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 11
        Me.btFechar.Text = "&Fechar"
        '
        'cbCompanhia
        '
        Me.cbCompanhia.Location = New System.Drawing.Point(120, 104)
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
        Me.cbCompanhia.Size = New System.Drawing.Size(336, 21)
        Me.cbCompanhia.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 104)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Companhia"
        '
        'btImprimir
        '
        Me.btImprimir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btImprimir.Location = New System.Drawing.Point(220, 304)
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.TabIndex = 9
        Me.btImprimir.Text = "&Imprimir"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 224)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 65
        Me.Label8.Text = "Colaborador"
        '
        'cbColaborador
        '
        Me.cbColaborador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColaborador.Location = New System.Drawing.Point(120, 224)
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
        Me.cbColaborador.Size = New System.Drawing.Size(336, 21)
        Me.cbColaborador.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(448, 40)
        Me.Label1.TabIndex = 66
        Me.Label1.Text = "Existem vários relatórios que analisam a informação conjugada. Utilize-os para analisar a produção, rendimentos gerados por um segurado, apólice, colaborador, entre outros critérios possíveis."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 67
        Me.Label2.Text = "Apólice"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 68
        Me.Label3.Text = "Ramo"
        '
        'Tomador
        '
        Me.Tomador.Location = New System.Drawing.Point(8, 176)
        Me.Tomador.Name = "Tomador"
        Me.Tomador.Size = New System.Drawing.Size(104, 23)
        Me.Tomador.TabIndex = 69
        Me.Tomador.Text = "Tomador/Segurado"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 272)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 23)
        Me.Label7.TabIndex = 70
        Me.Label7.Text = "Registos entre data"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 200)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 71
        Me.Label9.Text = "Credor"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 56)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(448, 40)
        Me.Label10.TabIndex = 72
        Me.Label10.Text = "Dos possíveis critérios em baixo, preencha aqueles que pretende filtrar para a analise conjunta."
        '
        'cbRamo
        '
        Me.cbRamo.Location = New System.Drawing.Point(120, 128)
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
        Me.cbRamo.Size = New System.Drawing.Size(336, 21)
        Me.cbRamo.TabIndex = 1
        '
        'cbTomador
        '
        Me.cbTomador.Location = New System.Drawing.Point(120, 176)
        Me.cbTomador.MaxLength = 255
        Me.cbTomador.Name = "cbTomador"
        Me.cbTomador.pLigacao = Nothing
        Me.cbTomador.pMostraSoCampo2 = False
        Me.cbTomador.pPodeSerNulo = False
        Me.cbTomador.pSelectSQL = " "
        Me.cbTomador.pTamanhoCampo = 4
        Me.cbTomador.pValorInicialCampo1 = Nothing
        Me.cbTomador.pValorInicialCampo2 = Nothing
        Me.cbTomador.pWhereSQL = ""
        Me.cbTomador.Size = New System.Drawing.Size(336, 21)
        Me.cbTomador.TabIndex = 3
        '
        'cbCredor
        '
        Me.cbCredor.Location = New System.Drawing.Point(120, 200)
        Me.cbCredor.MaxLength = 255
        Me.cbCredor.Name = "cbCredor"
        Me.cbCredor.pLigacao = Nothing
        Me.cbCredor.pMostraSoCampo2 = False
        Me.cbCredor.pPodeSerNulo = False
        Me.cbCredor.pSelectSQL = " "
        Me.cbCredor.pTamanhoCampo = 4
        Me.cbCredor.pValorInicialCampo1 = Nothing
        Me.cbCredor.pValorInicialCampo2 = Nothing
        Me.cbCredor.pWhereSQL = ""
        Me.cbCredor.Size = New System.Drawing.Size(336, 21)
        Me.cbCredor.TabIndex = 4
        '
        'txDtInicio
        '
        Me.txDtInicio.Location = New System.Drawing.Point(120, 272)
        Me.txDtInicio.MaxLength = 10
        Me.txDtInicio.Name = "txDtInicio"
        Me.txDtInicio.Size = New System.Drawing.Size(64, 20)
        Me.txDtInicio.TabIndex = 7
        Me.txDtInicio.Text = ""
        '
        'txDtFim
        '
        Me.txDtFim.Location = New System.Drawing.Point(208, 272)
        Me.txDtFim.MaxLength = 10
        Me.txDtFim.Name = "txDtFim"
        Me.txDtFim.Size = New System.Drawing.Size(64, 20)
        Me.txDtFim.TabIndex = 8
        Me.txDtFim.Text = ""
        '
        'txIDApolice
        '
        Me.txIDApolice.Location = New System.Drawing.Point(120, 152)
        Me.txIDApolice.MaxLength = 10
        Me.txIDApolice.Name = "txIDApolice"
        Me.txIDApolice.TabIndex = 2
        Me.txIDApolice.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 248)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(192, 23)
        Me.Label5.TabIndex = 73
        Me.Label5.Text = "Utilizar as datas seguintes na tabela"
        '
        'cbTabela
        '
        Me.cbTabela.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTabela.Location = New System.Drawing.Point(208, 248)
        Me.cbTabela.Name = "cbTabela"
        Me.cbTabela.Size = New System.Drawing.Size(208, 21)
        Me.cbTabela.TabIndex = 6
        '
        'AnaliseConjunta
        '
        Me.AcceptButton = Me.btImprimir
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(466, 336)
        Me.Controls.Add(Me.cbTabela)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txIDApolice)
        Me.Controls.Add(Me.txDtFim)
        Me.Controls.Add(Me.txDtInicio)
        Me.Controls.Add(Me.cbCredor)
        Me.Controls.Add(Me.cbTomador)
        Me.Controls.Add(Me.cbRamo)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Tomador)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cbColaborador)
        Me.Controls.Add(Me.btImprimir)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cbCompanhia)
        Me.Controls.Add(Me.btAjuda)
        Me.Controls.Add(Me.btFechar)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(472, 364)
        Me.Name = "AnaliseConjunta"
        Me.Text = "Análise conjunta"
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
