Namespace fichas
Partial Public Class FichaGrupo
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents chCobrancasV As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents chActivo As System.Windows.Forms.CheckBox
    Friend WithEvents chAgentesC As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents txIDGrupo As System.Windows.Forms.TextBox
    Friend WithEvents chAgentesV As System.Windows.Forms.CheckBox
    Friend WithEvents chCredoresV As System.Windows.Forms.CheckBox
    Friend WithEvents chEntidadesV As System.Windows.Forms.CheckBox
    Friend WithEvents chRamosV As System.Windows.Forms.CheckBox
    Friend WithEvents chCompanhiasV As System.Windows.Forms.CheckBox
    Friend WithEvents chPremiosV As System.Windows.Forms.CheckBox
    Friend WithEvents chEstornosV As System.Windows.Forms.CheckBox
    Friend WithEvents chSinistrosV As System.Windows.Forms.CheckBox
    Friend WithEvents chCompanhiasC As System.Windows.Forms.CheckBox
    Friend WithEvents tcTabulador As System.Windows.Forms.TabControl
    Friend WithEvents chRamosC As System.Windows.Forms.CheckBox
    Friend WithEvents lcodigo As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents chEntidadesC As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chCredoresC As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents chSinistradosC As System.Windows.Forms.CheckBox
    Friend WithEvents chPremiosC As System.Windows.Forms.CheckBox
    Friend WithEvents chParticipacoesV As System.Windows.Forms.CheckBox
    Friend WithEvents chEstornosC As System.Windows.Forms.CheckBox
    Friend WithEvents chColaboradoresV As System.Windows.Forms.CheckBox
    Friend WithEvents btAjuda As System.Windows.Forms.Button
    Friend WithEvents chConfiguracoesV As System.Windows.Forms.CheckBox
    Friend WithEvents btActualizar As System.Windows.Forms.Button
    Friend WithEvents chDevolucoesV As System.Windows.Forms.CheckBox
    Friend WithEvents btNovo As System.Windows.Forms.Button
    Friend WithEvents btFechar As System.Windows.Forms.Button
    Friend WithEvents chSinistrosC As System.Windows.Forms.CheckBox
    Friend WithEvents chParticipacoesC As System.Windows.Forms.CheckBox
    Friend WithEvents chColaboradoresC As System.Windows.Forms.CheckBox
    Friend WithEvents chRecibosCompanhiasV As System.Windows.Forms.CheckBox
    Friend WithEvents chConfiguracoesC As System.Windows.Forms.CheckBox
    Friend WithEvents chDevolucoesC As System.Windows.Forms.CheckBox
    Friend WithEvents chCobrancasC As System.Windows.Forms.CheckBox
    Friend WithEvents chRecibosCompanhiasC As System.Windows.Forms.CheckBox
    Friend WithEvents chGruposC As System.Windows.Forms.CheckBox
    Friend WithEvents btConfirmar As System.Windows.Forms.Button
    Friend WithEvents chGruposV As System.Windows.Forms.CheckBox
    Friend WithEvents txNome As System.Windows.Forms.TextBox
    Friend WithEvents chPrestacoesV As System.Windows.Forms.CheckBox
    Friend WithEvents chPrestacoesC As System.Windows.Forms.CheckBox
    Friend WithEvents chSinistradosV As System.Windows.Forms.CheckBox
    Friend WithEvents dpDtCriacao As System.Windows.Forms.DateTimePicker
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents chApolicesA As System.Windows.Forms.CheckBox
    Friend WithEvents chPropostasC As System.Windows.Forms.CheckBox
    Friend WithEvents chApolicesC As System.Windows.Forms.CheckBox
    Friend WithEvents chPropostasA As System.Windows.Forms.CheckBox
    Friend WithEvents chSinistradosA As System.Windows.Forms.CheckBox
    Friend WithEvents chCredoresA As System.Windows.Forms.CheckBox
    Friend WithEvents chEntidadesA As System.Windows.Forms.CheckBox
    Friend WithEvents chRamosA As System.Windows.Forms.CheckBox
    Friend WithEvents chCompanhiasA As System.Windows.Forms.CheckBox
    Friend WithEvents chApolicesV As System.Windows.Forms.CheckBox
    Friend WithEvents chPrestacoesA As System.Windows.Forms.CheckBox
    Friend WithEvents chAgentesA As System.Windows.Forms.CheckBox
    Friend WithEvents chPremiosA As System.Windows.Forms.CheckBox
    Friend WithEvents chGruposA As System.Windows.Forms.CheckBox
    Friend WithEvents chRecibosCompanhiasA As System.Windows.Forms.CheckBox
    Friend WithEvents chEstornosA As System.Windows.Forms.CheckBox
    Friend WithEvents chCobrancasA As System.Windows.Forms.CheckBox
    Friend WithEvents chDevolucoesA As System.Windows.Forms.CheckBox
    Friend WithEvents chPropostasV As System.Windows.Forms.CheckBox
    Friend WithEvents chSinistrosA As System.Windows.Forms.CheckBox
    Friend WithEvents chParticipacoesA As System.Windows.Forms.CheckBox
    Friend WithEvents chColaboradoresA As System.Windows.Forms.CheckBox
    Friend WithEvents chConfiguracoesA As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.Label4 = New System.Windows.Forms.Label
        Me.dpDtCriacao = New System.Windows.Forms.DateTimePicker
        Me.txNome = New System.Windows.Forms.TextBox
        Me.txIDGrupo = New System.Windows.Forms.TextBox
        Me.lcodigo = New System.Windows.Forms.Label
        Me.tcTabulador = New System.Windows.Forms.TabControl
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.chAgentesV = New System.Windows.Forms.CheckBox
        Me.chPremiosV = New System.Windows.Forms.CheckBox
        Me.chEstornosV = New System.Windows.Forms.CheckBox
        Me.chSinistrosV = New System.Windows.Forms.CheckBox
        Me.chParticipacoesV = New System.Windows.Forms.CheckBox
        Me.chColaboradoresV = New System.Windows.Forms.CheckBox
        Me.chConfiguracoesV = New System.Windows.Forms.CheckBox
        Me.chDevolucoesV = New System.Windows.Forms.CheckBox
        Me.chCobrancasV = New System.Windows.Forms.CheckBox
        Me.chRecibosCompanhiasV = New System.Windows.Forms.CheckBox
        Me.chGruposV = New System.Windows.Forms.CheckBox
        Me.chPrestacoesV = New System.Windows.Forms.CheckBox
        Me.chCompanhiasV = New System.Windows.Forms.CheckBox
        Me.chRamosV = New System.Windows.Forms.CheckBox
        Me.chEntidadesV = New System.Windows.Forms.CheckBox
        Me.chCredoresV = New System.Windows.Forms.CheckBox
        Me.chSinistradosV = New System.Windows.Forms.CheckBox
        Me.chPropostasV = New System.Windows.Forms.CheckBox
        Me.chApolicesV = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.chAgentesC = New System.Windows.Forms.CheckBox
        Me.chPremiosC = New System.Windows.Forms.CheckBox
        Me.chEstornosC = New System.Windows.Forms.CheckBox
        Me.chSinistrosC = New System.Windows.Forms.CheckBox
        Me.chParticipacoesC = New System.Windows.Forms.CheckBox
        Me.chColaboradoresC = New System.Windows.Forms.CheckBox
        Me.chConfiguracoesC = New System.Windows.Forms.CheckBox
        Me.chDevolucoesC = New System.Windows.Forms.CheckBox
        Me.chCobrancasC = New System.Windows.Forms.CheckBox
        Me.chRecibosCompanhiasC = New System.Windows.Forms.CheckBox
        Me.chGruposC = New System.Windows.Forms.CheckBox
        Me.chPrestacoesC = New System.Windows.Forms.CheckBox
        Me.chCompanhiasC = New System.Windows.Forms.CheckBox
        Me.chRamosC = New System.Windows.Forms.CheckBox
        Me.chEntidadesC = New System.Windows.Forms.CheckBox
        Me.chCredoresC = New System.Windows.Forms.CheckBox
        Me.chSinistradosC = New System.Windows.Forms.CheckBox
        Me.chPropostasC = New System.Windows.Forms.CheckBox
        Me.chApolicesC = New System.Windows.Forms.CheckBox
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.chAgentesA = New System.Windows.Forms.CheckBox
        Me.chPremiosA = New System.Windows.Forms.CheckBox
        Me.chEstornosA = New System.Windows.Forms.CheckBox
        Me.chSinistrosA = New System.Windows.Forms.CheckBox
        Me.chParticipacoesA = New System.Windows.Forms.CheckBox
        Me.chColaboradoresA = New System.Windows.Forms.CheckBox
        Me.chConfiguracoesA = New System.Windows.Forms.CheckBox
        Me.chDevolucoesA = New System.Windows.Forms.CheckBox
        Me.chCobrancasA = New System.Windows.Forms.CheckBox
        Me.chRecibosCompanhiasA = New System.Windows.Forms.CheckBox
        Me.chGruposA = New System.Windows.Forms.CheckBox
        Me.chPrestacoesA = New System.Windows.Forms.CheckBox
        Me.chCompanhiasA = New System.Windows.Forms.CheckBox
        Me.chRamosA = New System.Windows.Forms.CheckBox
        Me.chEntidadesA = New System.Windows.Forms.CheckBox
        Me.chCredoresA = New System.Windows.Forms.CheckBox
        Me.chSinistradosA = New System.Windows.Forms.CheckBox
        Me.chPropostasA = New System.Windows.Forms.CheckBox
        Me.chApolicesA = New System.Windows.Forms.CheckBox
        Me.chActivo = New System.Windows.Forms.CheckBox
        Me.btAjuda = New System.Windows.Forms.Button
        Me.btActualizar = New System.Windows.Forms.Button
        Me.btNovo = New System.Windows.Forms.Button
        Me.btFechar = New System.Windows.Forms.Button
        Me.btConfirmar = New System.Windows.Forms.Button
        Me.tcTabulador.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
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
        Me.Label4.Text = "Dt.Criação"
        '
        'dpDtCriacao
        '
        Me.dpDtCriacao.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpDtCriacao.Location = New System.Drawing.Point(472, 8)
        Me.dpDtCriacao.Name = "dpDtCriacao"
        Me.dpDtCriacao.Size = New System.Drawing.Size(88, 20)
        Me.dpDtCriacao.TabIndex = 2
        '
        'txNome
        '
        Me.txNome.Location = New System.Drawing.Point(136, 8)
        Me.txNome.MaxLength = 50
        Me.txNome.Name = "txNome"
        Me.txNome.Size = New System.Drawing.Size(264, 20)
        Me.txNome.TabIndex = 1
        Me.txNome.Text = ""
        '
        'txIDGrupo
        '
        Me.txIDGrupo.Location = New System.Drawing.Point(80, 8)
        Me.txIDGrupo.MaxLength = 10
        Me.txIDGrupo.Name = "txIDGrupo"
        Me.txIDGrupo.Size = New System.Drawing.Size(56, 20)
        Me.txIDGrupo.TabIndex = 0
        Me.txIDGrupo.Text = ""
        '
        'lcodigo
        '
        Me.lcodigo.Location = New System.Drawing.Point(8, 10)
        Me.lcodigo.Name = "lcodigo"
        Me.lcodigo.Size = New System.Drawing.Size(72, 16)
        Me.lcodigo.TabIndex = 25
        Me.lcodigo.Text = "Grupo"
        '
        'tcTabulador
        '
        Me.tcTabulador.Controls.Add(Me.TabPage4)
        Me.tcTabulador.Controls.Add(Me.TabPage2)
        Me.tcTabulador.Controls.Add(Me.TabPage1)
        Me.tcTabulador.Location = New System.Drawing.Point(8, 40)
        Me.tcTabulador.Name = "tcTabulador"
        Me.tcTabulador.SelectedIndex = 0
        Me.tcTabulador.Size = New System.Drawing.Size(560, 192)
        Me.tcTabulador.TabIndex = 3
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.chAgentesV)
        Me.TabPage4.Controls.Add(Me.chPremiosV)
        Me.TabPage4.Controls.Add(Me.chEstornosV)
        Me.TabPage4.Controls.Add(Me.chSinistrosV)
        Me.TabPage4.Controls.Add(Me.chParticipacoesV)
        Me.TabPage4.Controls.Add(Me.chColaboradoresV)
        Me.TabPage4.Controls.Add(Me.chConfiguracoesV)
        Me.TabPage4.Controls.Add(Me.chDevolucoesV)
        Me.TabPage4.Controls.Add(Me.chCobrancasV)
        Me.TabPage4.Controls.Add(Me.chRecibosCompanhiasV)
        Me.TabPage4.Controls.Add(Me.chGruposV)
        Me.TabPage4.Controls.Add(Me.chPrestacoesV)
        Me.TabPage4.Controls.Add(Me.chCompanhiasV)
        Me.TabPage4.Controls.Add(Me.chRamosV)
        Me.TabPage4.Controls.Add(Me.chEntidadesV)
        Me.TabPage4.Controls.Add(Me.chCredoresV)
        Me.TabPage4.Controls.Add(Me.chSinistradosV)
        Me.TabPage4.Controls.Add(Me.chPropostasV)
        Me.TabPage4.Controls.Add(Me.chApolicesV)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(552, 166)
        Me.TabPage4.TabIndex = 4
        Me.TabPage4.Text = "Pode ver registo de..."
        '
        'chAgentesV
        '
        Me.chAgentesV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chAgentesV.Location = New System.Drawing.Point(12, 11)
        Me.chAgentesV.Name = "chAgentesV"
        Me.chAgentesV.TabIndex = 0
        Me.chAgentesV.Text = "Agentes"
        '
        'chPremiosV
        '
        Me.chPremiosV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chPremiosV.Location = New System.Drawing.Point(148, 59)
        Me.chPremiosV.Name = "chPremiosV"
        Me.chPremiosV.TabIndex = 8
        Me.chPremiosV.Text = "Prémios"
        '
        'chEstornosV
        '
        Me.chEstornosV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chEstornosV.Location = New System.Drawing.Point(148, 83)
        Me.chEstornosV.Name = "chEstornosV"
        Me.chEstornosV.TabIndex = 9
        Me.chEstornosV.Text = "Estornos"
        '
        'chSinistrosV
        '
        Me.chSinistrosV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chSinistrosV.Location = New System.Drawing.Point(148, 107)
        Me.chSinistrosV.Name = "chSinistrosV"
        Me.chSinistrosV.TabIndex = 10
        Me.chSinistrosV.Text = "Sinistros"
        '
        'chParticipacoesV
        '
        Me.chParticipacoesV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chParticipacoesV.Location = New System.Drawing.Point(148, 131)
        Me.chParticipacoesV.Name = "chParticipacoesV"
        Me.chParticipacoesV.TabIndex = 11
        Me.chParticipacoesV.Text = "Participações"
        '
        'chColaboradoresV
        '
        Me.chColaboradoresV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chColaboradoresV.Location = New System.Drawing.Point(292, 131)
        Me.chColaboradoresV.Name = "chColaboradoresV"
        Me.chColaboradoresV.TabIndex = 17
        Me.chColaboradoresV.Text = "Colaboradores"
        '
        'chConfiguracoesV
        '
        Me.chConfiguracoesV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chConfiguracoesV.Location = New System.Drawing.Point(292, 107)
        Me.chConfiguracoesV.Name = "chConfiguracoesV"
        Me.chConfiguracoesV.TabIndex = 16
        Me.chConfiguracoesV.Text = "Configurações"
        '
        'chDevolucoesV
        '
        Me.chDevolucoesV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chDevolucoesV.Location = New System.Drawing.Point(292, 11)
        Me.chDevolucoesV.Name = "chDevolucoesV"
        Me.chDevolucoesV.TabIndex = 12
        Me.chDevolucoesV.Text = "Devoluções"
        '
        'chCobrancasV
        '
        Me.chCobrancasV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chCobrancasV.Location = New System.Drawing.Point(292, 35)
        Me.chCobrancasV.Name = "chCobrancasV"
        Me.chCobrancasV.TabIndex = 13
        Me.chCobrancasV.Text = "Cobranças"
        '
        'chRecibosCompanhiasV
        '
        Me.chRecibosCompanhiasV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chRecibosCompanhiasV.Location = New System.Drawing.Point(292, 83)
        Me.chRecibosCompanhiasV.Name = "chRecibosCompanhiasV"
        Me.chRecibosCompanhiasV.Size = New System.Drawing.Size(128, 24)
        Me.chRecibosCompanhiasV.TabIndex = 15
        Me.chRecibosCompanhiasV.Text = "Recibos companhia"
        '
        'chGruposV
        '
        Me.chGruposV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chGruposV.Location = New System.Drawing.Point(436, 11)
        Me.chGruposV.Name = "chGruposV"
        Me.chGruposV.TabIndex = 18
        Me.chGruposV.Text = "Grupos"
        '
        'chPrestacoesV
        '
        Me.chPrestacoesV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chPrestacoesV.Location = New System.Drawing.Point(292, 59)
        Me.chPrestacoesV.Name = "chPrestacoesV"
        Me.chPrestacoesV.TabIndex = 14
        Me.chPrestacoesV.Text = "Prestações"
        '
        'chCompanhiasV
        '
        Me.chCompanhiasV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chCompanhiasV.Location = New System.Drawing.Point(12, 35)
        Me.chCompanhiasV.Name = "chCompanhiasV"
        Me.chCompanhiasV.TabIndex = 1
        Me.chCompanhiasV.Text = "Companhias"
        '
        'chRamosV
        '
        Me.chRamosV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chRamosV.Location = New System.Drawing.Point(12, 59)
        Me.chRamosV.Name = "chRamosV"
        Me.chRamosV.TabIndex = 2
        Me.chRamosV.Text = "Ramos"
        '
        'chEntidadesV
        '
        Me.chEntidadesV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chEntidadesV.Location = New System.Drawing.Point(12, 83)
        Me.chEntidadesV.Name = "chEntidadesV"
        Me.chEntidadesV.TabIndex = 3
        Me.chEntidadesV.Text = "Segurados"
        '
        'chCredoresV
        '
        Me.chCredoresV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chCredoresV.Location = New System.Drawing.Point(12, 107)
        Me.chCredoresV.Name = "chCredoresV"
        Me.chCredoresV.TabIndex = 4
        Me.chCredoresV.Text = "Credores"
        '
        'chSinistradosV
        '
        Me.chSinistradosV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chSinistradosV.Location = New System.Drawing.Point(12, 131)
        Me.chSinistradosV.Name = "chSinistradosV"
        Me.chSinistradosV.TabIndex = 5
        Me.chSinistradosV.Text = "Sinistrados"
        '
        'chPropostasV
        '
        Me.chPropostasV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chPropostasV.Location = New System.Drawing.Point(148, 11)
        Me.chPropostasV.Name = "chPropostasV"
        Me.chPropostasV.TabIndex = 6
        Me.chPropostasV.Text = "Propostas"
        '
        'chApolicesV
        '
        Me.chApolicesV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chApolicesV.Location = New System.Drawing.Point(148, 35)
        Me.chApolicesV.Name = "chApolicesV"
        Me.chApolicesV.TabIndex = 7
        Me.chApolicesV.Text = "Apólices"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.chAgentesC)
        Me.TabPage2.Controls.Add(Me.chPremiosC)
        Me.TabPage2.Controls.Add(Me.chEstornosC)
        Me.TabPage2.Controls.Add(Me.chSinistrosC)
        Me.TabPage2.Controls.Add(Me.chParticipacoesC)
        Me.TabPage2.Controls.Add(Me.chColaboradoresC)
        Me.TabPage2.Controls.Add(Me.chConfiguracoesC)
        Me.TabPage2.Controls.Add(Me.chDevolucoesC)
        Me.TabPage2.Controls.Add(Me.chCobrancasC)
        Me.TabPage2.Controls.Add(Me.chRecibosCompanhiasC)
        Me.TabPage2.Controls.Add(Me.chGruposC)
        Me.TabPage2.Controls.Add(Me.chPrestacoesC)
        Me.TabPage2.Controls.Add(Me.chCompanhiasC)
        Me.TabPage2.Controls.Add(Me.chRamosC)
        Me.TabPage2.Controls.Add(Me.chEntidadesC)
        Me.TabPage2.Controls.Add(Me.chCredoresC)
        Me.TabPage2.Controls.Add(Me.chSinistradosC)
        Me.TabPage2.Controls.Add(Me.chPropostasC)
        Me.TabPage2.Controls.Add(Me.chApolicesC)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(552, 166)
        Me.TabPage2.TabIndex = 3
        Me.TabPage2.Text = "Pode criar/editar registo de..."
        '
        'chAgentesC
        '
        Me.chAgentesC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chAgentesC.Location = New System.Drawing.Point(12, 11)
        Me.chAgentesC.Name = "chAgentesC"
        Me.chAgentesC.TabIndex = 19
        Me.chAgentesC.Text = "Agentes"
        '
        'chPremiosC
        '
        Me.chPremiosC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chPremiosC.Location = New System.Drawing.Point(148, 59)
        Me.chPremiosC.Name = "chPremiosC"
        Me.chPremiosC.TabIndex = 27
        Me.chPremiosC.Text = "Prémios"
        '
        'chEstornosC
        '
        Me.chEstornosC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chEstornosC.Location = New System.Drawing.Point(148, 83)
        Me.chEstornosC.Name = "chEstornosC"
        Me.chEstornosC.TabIndex = 28
        Me.chEstornosC.Text = "Estornos"
        '
        'chSinistrosC
        '
        Me.chSinistrosC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chSinistrosC.Location = New System.Drawing.Point(148, 107)
        Me.chSinistrosC.Name = "chSinistrosC"
        Me.chSinistrosC.TabIndex = 29
        Me.chSinistrosC.Text = "Sinistros"
        '
        'chParticipacoesC
        '
        Me.chParticipacoesC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chParticipacoesC.Location = New System.Drawing.Point(148, 131)
        Me.chParticipacoesC.Name = "chParticipacoesC"
        Me.chParticipacoesC.TabIndex = 30
        Me.chParticipacoesC.Text = "Participações"
        '
        'chColaboradoresC
        '
        Me.chColaboradoresC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chColaboradoresC.Location = New System.Drawing.Point(292, 131)
        Me.chColaboradoresC.Name = "chColaboradoresC"
        Me.chColaboradoresC.TabIndex = 36
        Me.chColaboradoresC.Text = "Colaboradores"
        '
        'chConfiguracoesC
        '
        Me.chConfiguracoesC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chConfiguracoesC.Location = New System.Drawing.Point(292, 107)
        Me.chConfiguracoesC.Name = "chConfiguracoesC"
        Me.chConfiguracoesC.TabIndex = 35
        Me.chConfiguracoesC.Text = "Configurações"
        '
        'chDevolucoesC
        '
        Me.chDevolucoesC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chDevolucoesC.Location = New System.Drawing.Point(292, 11)
        Me.chDevolucoesC.Name = "chDevolucoesC"
        Me.chDevolucoesC.TabIndex = 31
        Me.chDevolucoesC.Text = "Devoluções"
        '
        'chCobrancasC
        '
        Me.chCobrancasC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chCobrancasC.Location = New System.Drawing.Point(292, 35)
        Me.chCobrancasC.Name = "chCobrancasC"
        Me.chCobrancasC.TabIndex = 32
        Me.chCobrancasC.Text = "Cobranças"
        '
        'chRecibosCompanhiasC
        '
        Me.chRecibosCompanhiasC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chRecibosCompanhiasC.Location = New System.Drawing.Point(292, 83)
        Me.chRecibosCompanhiasC.Name = "chRecibosCompanhiasC"
        Me.chRecibosCompanhiasC.Size = New System.Drawing.Size(128, 24)
        Me.chRecibosCompanhiasC.TabIndex = 34
        Me.chRecibosCompanhiasC.Text = "Recibos companhia"
        '
        'chGruposC
        '
        Me.chGruposC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chGruposC.Location = New System.Drawing.Point(436, 11)
        Me.chGruposC.Name = "chGruposC"
        Me.chGruposC.TabIndex = 37
        Me.chGruposC.Text = "Grupos"
        '
        'chPrestacoesC
        '
        Me.chPrestacoesC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chPrestacoesC.Location = New System.Drawing.Point(292, 59)
        Me.chPrestacoesC.Name = "chPrestacoesC"
        Me.chPrestacoesC.TabIndex = 33
        Me.chPrestacoesC.Text = "Prestações"
        '
        'chCompanhiasC
        '
        Me.chCompanhiasC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chCompanhiasC.Location = New System.Drawing.Point(12, 35)
        Me.chCompanhiasC.Name = "chCompanhiasC"
        Me.chCompanhiasC.TabIndex = 20
        Me.chCompanhiasC.Text = "Companhias"
        '
        'chRamosC
        '
        Me.chRamosC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chRamosC.Location = New System.Drawing.Point(12, 59)
        Me.chRamosC.Name = "chRamosC"
        Me.chRamosC.TabIndex = 21
        Me.chRamosC.Text = "Ramos"
        '
        'chEntidadesC
        '
        Me.chEntidadesC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chEntidadesC.Location = New System.Drawing.Point(12, 83)
        Me.chEntidadesC.Name = "chEntidadesC"
        Me.chEntidadesC.TabIndex = 22
        Me.chEntidadesC.Text = "Segurados"
        '
        'chCredoresC
        '
        Me.chCredoresC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chCredoresC.Location = New System.Drawing.Point(12, 107)
        Me.chCredoresC.Name = "chCredoresC"
        Me.chCredoresC.TabIndex = 23
        Me.chCredoresC.Text = "Credores"
        '
        'chSinistradosC
        '
        Me.chSinistradosC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chSinistradosC.Location = New System.Drawing.Point(12, 131)
        Me.chSinistradosC.Name = "chSinistradosC"
        Me.chSinistradosC.TabIndex = 24
        Me.chSinistradosC.Text = "Sinistrados"
        '
        'chPropostasC
        '
        Me.chPropostasC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chPropostasC.Location = New System.Drawing.Point(148, 11)
        Me.chPropostasC.Name = "chPropostasC"
        Me.chPropostasC.TabIndex = 25
        Me.chPropostasC.Text = "Propostas"
        '
        'chApolicesC
        '
        Me.chApolicesC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chApolicesC.Location = New System.Drawing.Point(148, 35)
        Me.chApolicesC.Name = "chApolicesC"
        Me.chApolicesC.TabIndex = 26
        Me.chApolicesC.Text = "Apólices"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.chAgentesA)
        Me.TabPage1.Controls.Add(Me.chPremiosA)
        Me.TabPage1.Controls.Add(Me.chEstornosA)
        Me.TabPage1.Controls.Add(Me.chSinistrosA)
        Me.TabPage1.Controls.Add(Me.chParticipacoesA)
        Me.TabPage1.Controls.Add(Me.chColaboradoresA)
        Me.TabPage1.Controls.Add(Me.chConfiguracoesA)
        Me.TabPage1.Controls.Add(Me.chDevolucoesA)
        Me.TabPage1.Controls.Add(Me.chCobrancasA)
        Me.TabPage1.Controls.Add(Me.chRecibosCompanhiasA)
        Me.TabPage1.Controls.Add(Me.chGruposA)
        Me.TabPage1.Controls.Add(Me.chPrestacoesA)
        Me.TabPage1.Controls.Add(Me.chCompanhiasA)
        Me.TabPage1.Controls.Add(Me.chRamosA)
        Me.TabPage1.Controls.Add(Me.chEntidadesA)
        Me.TabPage1.Controls.Add(Me.chCredoresA)
        Me.TabPage1.Controls.Add(Me.chSinistradosA)
        Me.TabPage1.Controls.Add(Me.chPropostasA)
        Me.TabPage1.Controls.Add(Me.chApolicesA)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(552, 166)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Pode apagar registos de..."
        '
        'chAgentesA
        '
        Me.chAgentesA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chAgentesA.Location = New System.Drawing.Point(12, 11)
        Me.chAgentesA.Name = "chAgentesA"
        Me.chAgentesA.TabIndex = 19
        Me.chAgentesA.Text = "Agentes"
        '
        'chPremiosA
        '
        Me.chPremiosA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chPremiosA.Location = New System.Drawing.Point(148, 59)
        Me.chPremiosA.Name = "chPremiosA"
        Me.chPremiosA.TabIndex = 27
        Me.chPremiosA.Text = "Prémios"
        '
        'chEstornosA
        '
        Me.chEstornosA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chEstornosA.Location = New System.Drawing.Point(148, 83)
        Me.chEstornosA.Name = "chEstornosA"
        Me.chEstornosA.TabIndex = 28
        Me.chEstornosA.Text = "Estornos"
        '
        'chSinistrosA
        '
        Me.chSinistrosA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chSinistrosA.Location = New System.Drawing.Point(148, 107)
        Me.chSinistrosA.Name = "chSinistrosA"
        Me.chSinistrosA.TabIndex = 29
        Me.chSinistrosA.Text = "Sinistros"
        '
        'chParticipacoesA
        '
        Me.chParticipacoesA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chParticipacoesA.Location = New System.Drawing.Point(148, 131)
        Me.chParticipacoesA.Name = "chParticipacoesA"
        Me.chParticipacoesA.TabIndex = 30
        Me.chParticipacoesA.Text = "Participações"
        '
        'chColaboradoresA
        '
        Me.chColaboradoresA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chColaboradoresA.Location = New System.Drawing.Point(292, 131)
        Me.chColaboradoresA.Name = "chColaboradoresA"
        Me.chColaboradoresA.TabIndex = 36
        Me.chColaboradoresA.Text = "Colaboradores"
        '
        'chConfiguracoesA
        '
        Me.chConfiguracoesA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chConfiguracoesA.Location = New System.Drawing.Point(292, 107)
        Me.chConfiguracoesA.Name = "chConfiguracoesA"
        Me.chConfiguracoesA.TabIndex = 35
        Me.chConfiguracoesA.Text = "Configurações"
        '
        'chDevolucoesA
        '
        Me.chDevolucoesA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chDevolucoesA.Location = New System.Drawing.Point(292, 11)
        Me.chDevolucoesA.Name = "chDevolucoesA"
        Me.chDevolucoesA.TabIndex = 31
        Me.chDevolucoesA.Text = "Devoluções"
        '
        'chCobrancasA
        '
        Me.chCobrancasA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chCobrancasA.Location = New System.Drawing.Point(292, 35)
        Me.chCobrancasA.Name = "chCobrancasA"
        Me.chCobrancasA.TabIndex = 32
        Me.chCobrancasA.Text = "Cobranças"
        '
        'chRecibosCompanhiasA
        '
        Me.chRecibosCompanhiasA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chRecibosCompanhiasA.Location = New System.Drawing.Point(292, 83)
        Me.chRecibosCompanhiasA.Name = "chRecibosCompanhiasA"
        Me.chRecibosCompanhiasA.Size = New System.Drawing.Size(128, 24)
        Me.chRecibosCompanhiasA.TabIndex = 34
        Me.chRecibosCompanhiasA.Text = "Recibos companhia"
        '
        'chGruposA
        '
        Me.chGruposA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chGruposA.Location = New System.Drawing.Point(436, 11)
        Me.chGruposA.Name = "chGruposA"
        Me.chGruposA.TabIndex = 37
        Me.chGruposA.Text = "Grupos"
        '
        'chPrestacoesA
        '
        Me.chPrestacoesA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chPrestacoesA.Location = New System.Drawing.Point(292, 59)
        Me.chPrestacoesA.Name = "chPrestacoesA"
        Me.chPrestacoesA.TabIndex = 33
        Me.chPrestacoesA.Text = "Prestações"
        '
        'chCompanhiasA
        '
        Me.chCompanhiasA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chCompanhiasA.Location = New System.Drawing.Point(12, 35)
        Me.chCompanhiasA.Name = "chCompanhiasA"
        Me.chCompanhiasA.TabIndex = 20
        Me.chCompanhiasA.Text = "Companhias"
        '
        'chRamosA
        '
        Me.chRamosA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chRamosA.Location = New System.Drawing.Point(12, 59)
        Me.chRamosA.Name = "chRamosA"
        Me.chRamosA.TabIndex = 21
        Me.chRamosA.Text = "Ramos"
        '
        'chEntidadesA
        '
        Me.chEntidadesA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chEntidadesA.Location = New System.Drawing.Point(12, 83)
        Me.chEntidadesA.Name = "chEntidadesA"
        Me.chEntidadesA.TabIndex = 22
        Me.chEntidadesA.Text = "Segurados"
        '
        'chCredoresA
        '
        Me.chCredoresA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chCredoresA.Location = New System.Drawing.Point(12, 107)
        Me.chCredoresA.Name = "chCredoresA"
        Me.chCredoresA.TabIndex = 23
        Me.chCredoresA.Text = "Credores"
        '
        'chSinistradosA
        '
        Me.chSinistradosA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chSinistradosA.Location = New System.Drawing.Point(12, 131)
        Me.chSinistradosA.Name = "chSinistradosA"
        Me.chSinistradosA.TabIndex = 24
        Me.chSinistradosA.Text = "Sinistrados"
        '
        'chPropostasA
        '
        Me.chPropostasA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chPropostasA.Location = New System.Drawing.Point(148, 11)
        Me.chPropostasA.Name = "chPropostasA"
        Me.chPropostasA.TabIndex = 25
        Me.chPropostasA.Text = "Propostas"
        '
        'chApolicesA
        '
        Me.chApolicesA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chApolicesA.Location = New System.Drawing.Point(148, 35)
        Me.chApolicesA.Name = "chApolicesA"
        Me.chApolicesA.TabIndex = 26
        Me.chApolicesA.Text = "Apólices"
        '
        'chActivo
        '
        Me.chActivo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chActivo.Location = New System.Drawing.Point(8, 240)
        Me.chActivo.Name = "chActivo"
        Me.chActivo.Size = New System.Drawing.Size(72, 24)
        Me.chActivo.TabIndex = 4
        Me.chActivo.Text = "Activo"
        '
        'btAjuda
        '
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(412, 240)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 8
        Me.btAjuda.Text = "A&juda"
        '
        'btActualizar
        '
        Me.btActualizar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btActualizar.Location = New System.Drawing.Point(332, 240)
        Me.btActualizar.Name = "btActualizar"
        Me.btActualizar.TabIndex = 7
        Me.btActualizar.Text = "&Actualizar"
        '
        'btNovo
        '
        Me.btNovo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btNovo.Location = New System.Drawing.Point(252, 240)
        Me.btNovo.Name = "btNovo"
        Me.btNovo.TabIndex = 6
        Me.btNovo.Text = "&Novo"
        '
        'btFechar
        '
        Me.btFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFechar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFechar.Location = New System.Drawing.Point(492, 240)
        Me.btFechar.Name = "btFechar"
        Me.btFechar.TabIndex = 9
        Me.btFechar.Text = "&Fechar"
        '
        'btConfirmar
        '
        Me.btConfirmar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btConfirmar.Location = New System.Drawing.Point(172, 240)
        Me.btConfirmar.Name = "btConfirmar"
        Me.btConfirmar.TabIndex = 5
        Me.btConfirmar.Text = "&Confirmar"
        '
        'FichaGrupo
        '
        Me.AcceptButton = Me.btConfirmar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btFechar
        Me.ClientSize = New System.Drawing.Size(574, 268)
        Me.ContextMenu = Me.ContextMenu1
        Me.Controls.Add(Me.tcTabulador)
        Me.Controls.Add(Me.btAjuda)
        Me.Controls.Add(Me.btActualizar)
        Me.Controls.Add(Me.btNovo)
        Me.Controls.Add(Me.btFechar)
        Me.Controls.Add(Me.btConfirmar)
        Me.Controls.Add(Me.lcodigo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dpDtCriacao)
        Me.Controls.Add(Me.txNome)
        Me.Controls.Add(Me.txIDGrupo)
        Me.Controls.Add(Me.chActivo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FichaGrupo"
        Me.Text = "Grupo"
        Me.tcTabulador.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
