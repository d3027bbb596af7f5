Namespace Apoio
Partial Class mailMerge
    Inherits System.Windows.Forms.Form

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

#Region "Formulário"

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lbDica As System.Windows.Forms.Label
    Friend WithEvents lbCabecalho As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btAnterior As System.Windows.Forms.Button
    Friend WithEvents btSeguinte As System.Windows.Forms.Button
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents plPainel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbCriarMailMerge As System.Windows.Forms.RadioButton
    Friend WithEvents rbCriarModelo As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents plPainel2 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents plPainel3 As System.Windows.Forms.Panel
    Friend WithEvents rbEditarModeloDocumento As System.Windows.Forms.RadioButton
    Friend WithEvents rbCriarModeloDocumento As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents plPainel5 As System.Windows.Forms.Panel
    Friend WithEvents plPainel4 As System.Windows.Forms.Panel
    Friend WithEvents grEmail As System.Windows.Forms.GroupBox
    Friend WithEvents chAnexo As System.Windows.Forms.CheckBox
    Friend WithEvents txAssunto As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbCampoEmail As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbDestino As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lfFicheiroModelo As seguros.recursos.localizarFicheiro
    Friend WithEvents lfFicheiroEditarModelo As seguros.recursos.localizarFicheiro
    Friend WithEvents btAjuda As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents llPastaModelos As System.Windows.Forms.LinkLabel
#End Region

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(mailMerge))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lbCabecalho = New System.Windows.Forms.Label()
        Me.lbDica = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.plPainel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rbCriarModelo = New System.Windows.Forms.RadioButton()
        Me.rbCriarMailMerge = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btAnterior = New System.Windows.Forms.Button()
        Me.btSeguinte = New System.Windows.Forms.Button()
        Me.btCancelar = New System.Windows.Forms.Button()
        Me.plPainel2 = New System.Windows.Forms.Panel()
        Me.llPastaModelos = New System.Windows.Forms.LinkLabel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lfFicheiroModelo = New seguros.recursos.localizarFicheiro()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.plPainel3 = New System.Windows.Forms.Panel()
        Me.lfFicheiroEditarModelo = New seguros.recursos.localizarFicheiro()
        Me.rbEditarModeloDocumento = New System.Windows.Forms.RadioButton()
        Me.rbCriarModeloDocumento = New System.Windows.Forms.RadioButton()
        Me.plPainel5 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.plPainel4 = New System.Windows.Forms.Panel()
        Me.grEmail = New System.Windows.Forms.GroupBox()
        Me.chAnexo = New System.Windows.Forms.CheckBox()
        Me.txAssunto = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbCampoEmail = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbDestino = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btAjuda = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.plPainel1.SuspendLayout()
        Me.plPainel2.SuspendLayout()
        Me.plPainel3.SuspendLayout()
        Me.plPainel5.SuspendLayout()
        Me.plPainel4.SuspendLayout()
        Me.grEmail.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.lbCabecalho)
        Me.Panel1.Controls.Add(Me.lbDica)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(498, 56)
        Me.Panel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(440, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'lbCabecalho
        '
        Me.lbCabecalho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCabecalho.Location = New System.Drawing.Point(16, 8)
        Me.lbCabecalho.Name = "lbCabecalho"
        Me.lbCabecalho.Size = New System.Drawing.Size(376, 16)
        Me.lbCabecalho.TabIndex = 1
        Me.lbCabecalho.Text = "Criar um documento"
        '
        'lbDica
        '
        Me.lbDica.Location = New System.Drawing.Point(48, 24)
        Me.lbDica.Name = "lbDica"
        Me.lbDica.Size = New System.Drawing.Size(352, 23)
        Me.lbDica.TabIndex = 0
        Me.lbDica.Text = "Criar um documento ou configurar um modelo de documento?"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel2.Location = New System.Drawing.Point(0, 312)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(504, 1)
        Me.Panel2.TabIndex = 1
        '
        'plPainel1
        '
        Me.plPainel1.Controls.Add(Me.Label3)
        Me.plPainel1.Controls.Add(Me.Label2)
        Me.plPainel1.Controls.Add(Me.rbCriarModelo)
        Me.plPainel1.Controls.Add(Me.rbCriarMailMerge)
        Me.plPainel1.Controls.Add(Me.Label1)
        Me.plPainel1.Location = New System.Drawing.Point(16, 64)
        Me.plPainel1.Name = "plPainel1"
        Me.plPainel1.Size = New System.Drawing.Size(464, 240)
        Me.plPainel1.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(48, 192)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(392, 32)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Configurar um modelo de documento com uma lista de campos disponíveis para mostrar" & _
        " a informação."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(48, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(400, 40)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Cria um novo documento com a informação da lista através de um modelo de document" & _
        "o já configurado. Carta, envelope..."
        '
        'rbCriarModelo
        '
        Me.rbCriarModelo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbCriarModelo.Location = New System.Drawing.Point(32, 160)
        Me.rbCriarModelo.Name = "rbCriarModelo"
        Me.rbCriarModelo.Size = New System.Drawing.Size(216, 24)
        Me.rbCriarModelo.TabIndex = 2
        Me.rbCriarModelo.Text = "Criar/Editar um modelo de documento"
        '
        'rbCriarMailMerge
        '
        Me.rbCriarMailMerge.Checked = True
        Me.rbCriarMailMerge.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbCriarMailMerge.Location = New System.Drawing.Point(32, 80)
        Me.rbCriarMailMerge.Name = "rbCriarMailMerge"
        Me.rbCriarMailMerge.Size = New System.Drawing.Size(272, 24)
        Me.rbCriarMailMerge.TabIndex = 1
        Me.rbCriarMailMerge.TabStop = True
        Me.rbCriarMailMerge.Text = "Criar um documento"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(32, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(408, 48)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Este assistente permite-lhe criar um documento através de um modelo de documento " & _
        "já configurado ou editar/criar novo modelo de documento para Mail Merge no Word." & _
        ""
        '
        'btAnterior
        '
        Me.btAnterior.Enabled = False
        Me.btAnterior.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAnterior.Location = New System.Drawing.Point(248, 328)
        Me.btAnterior.Name = "btAnterior"
        Me.btAnterior.TabIndex = 3
        Me.btAnterior.Text = "< Anterior"
        '
        'btSeguinte
        '
        Me.btSeguinte.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btSeguinte.Location = New System.Drawing.Point(328, 328)
        Me.btSeguinte.Name = "btSeguinte"
        Me.btSeguinte.TabIndex = 4
        Me.btSeguinte.Text = "Seguinte >"
        '
        'btCancelar
        '
        Me.btCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancelar.Location = New System.Drawing.Point(416, 328)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.TabIndex = 5
        Me.btCancelar.Text = "Cancelar"
        '
        'plPainel2
        '
        Me.plPainel2.Controls.Add(Me.llPastaModelos)
        Me.plPainel2.Controls.Add(Me.Label10)
        Me.plPainel2.Controls.Add(Me.lfFicheiroModelo)
        Me.plPainel2.Controls.Add(Me.Label6)
        Me.plPainel2.Location = New System.Drawing.Point(16, 64)
        Me.plPainel2.Name = "plPainel2"
        Me.plPainel2.Size = New System.Drawing.Size(464, 240)
        Me.plPainel2.TabIndex = 6
        Me.plPainel2.Visible = False
        '
        'llPastaModelos
        '
        Me.llPastaModelos.Location = New System.Drawing.Point(32, 128)
        Me.llPastaModelos.Name = "llPastaModelos"
        Me.llPastaModelos.Size = New System.Drawing.Size(264, 23)
        Me.llPastaModelos.TabIndex = 3
        Me.llPastaModelos.TabStop = True
        Me.llPastaModelos.Text = "Clique aqui para abrir a pasta de modelos exemplo"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(32, 88)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(408, 40)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Dica: Existem vários modelos de documentos exemplo na pasta 'Modelos' dentro da pa" & _
        "sta de instalação do Quaritix Seguros Profissional."
        '
        'lfFicheiroModelo
        '
        Me.lfFicheiroModelo.Location = New System.Drawing.Point(32, 40)
        Me.lfFicheiroModelo.Name = "lfFicheiroModelo"
        Me.lfFicheiroModelo.pFicheiro = ""
        Me.lfFicheiroModelo.pFiltro = "Documentos Microsoft Word (*.doc)|*.doc"
        Me.lfFicheiroModelo.pMaxCaracteres = 300
        Me.lfFicheiroModelo.pTitulo = "Abrir modelo"
        Me.lfFicheiroModelo.Size = New System.Drawing.Size(312, 23)
        Me.lfFicheiroModelo.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(32, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(320, 24)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Indique qual o modelo de documento para criar o documento"
        '
        'plPainel3
        '
        Me.plPainel3.Controls.Add(Me.lfFicheiroEditarModelo)
        Me.plPainel3.Controls.Add(Me.rbEditarModeloDocumento)
        Me.plPainel3.Controls.Add(Me.rbCriarModeloDocumento)
        Me.plPainel3.Location = New System.Drawing.Point(16, 64)
        Me.plPainel3.Name = "plPainel3"
        Me.plPainel3.Size = New System.Drawing.Size(464, 240)
        Me.plPainel3.TabIndex = 7
        Me.plPainel3.Visible = False
        '
        'lfFicheiroEditarModelo
        '
        Me.lfFicheiroEditarModelo.Enabled = False
        Me.lfFicheiroEditarModelo.Location = New System.Drawing.Point(32, 128)
        Me.lfFicheiroEditarModelo.Name = "lfFicheiroEditarModelo"
        Me.lfFicheiroEditarModelo.pFicheiro = ""
        Me.lfFicheiroEditarModelo.pFiltro = "Documentos Microsoft Word (*.doc)|*.doc"
        Me.lfFicheiroEditarModelo.pMaxCaracteres = 300
        Me.lfFicheiroEditarModelo.pTitulo = "Abrir modelo"
        Me.lfFicheiroEditarModelo.Size = New System.Drawing.Size(320, 23)
        Me.lfFicheiroEditarModelo.TabIndex = 3
        '
        'rbEditarModeloDocumento
        '
        Me.rbEditarModeloDocumento.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbEditarModeloDocumento.Location = New System.Drawing.Point(32, 96)
        Me.rbEditarModeloDocumento.Name = "rbEditarModeloDocumento"
        Me.rbEditarModeloDocumento.Size = New System.Drawing.Size(216, 24)
        Me.rbEditarModeloDocumento.TabIndex = 2
        Me.rbEditarModeloDocumento.Text = "Editar um modelo de documento"
        '
        'rbCriarModeloDocumento
        '
        Me.rbCriarModeloDocumento.Checked = True
        Me.rbCriarModeloDocumento.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbCriarModeloDocumento.Location = New System.Drawing.Point(32, 56)
        Me.rbCriarModeloDocumento.Name = "rbCriarModeloDocumento"
        Me.rbCriarModeloDocumento.Size = New System.Drawing.Size(272, 24)
        Me.rbCriarModeloDocumento.TabIndex = 1
        Me.rbCriarModeloDocumento.TabStop = True
        Me.rbCriarModeloDocumento.Text = "Criar um modelo de documento"
        '
        'plPainel5
        '
        Me.plPainel5.Controls.Add(Me.Label5)
        Me.plPainel5.Controls.Add(Me.Label4)
        Me.plPainel5.Location = New System.Drawing.Point(16, 64)
        Me.plPainel5.Name = "plPainel5"
        Me.plPainel5.Size = New System.Drawing.Size(464, 240)
        Me.plPainel5.TabIndex = 8
        Me.plPainel5.Visible = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(28, 200)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(408, 24)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Seleccione Finalizar para terminar o assistênte."
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(28, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(408, 32)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "O Word vai ser activado de acordo com a definições seleccionadas nos passos anter" & _
        "iores."
        '
        'plPainel4
        '
        Me.plPainel4.Controls.Add(Me.grEmail)
        Me.plPainel4.Controls.Add(Me.cbDestino)
        Me.plPainel4.Controls.Add(Me.Label7)
        Me.plPainel4.Location = New System.Drawing.Point(16, 64)
        Me.plPainel4.Name = "plPainel4"
        Me.plPainel4.Size = New System.Drawing.Size(464, 240)
        Me.plPainel4.TabIndex = 9
        Me.plPainel4.Visible = False
        '
        'grEmail
        '
        Me.grEmail.Controls.Add(Me.chAnexo)
        Me.grEmail.Controls.Add(Me.txAssunto)
        Me.grEmail.Controls.Add(Me.Label9)
        Me.grEmail.Controls.Add(Me.cbCampoEmail)
        Me.grEmail.Controls.Add(Me.Label8)
        Me.grEmail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grEmail.Location = New System.Drawing.Point(32, 72)
        Me.grEmail.Name = "grEmail"
        Me.grEmail.Size = New System.Drawing.Size(400, 152)
        Me.grEmail.TabIndex = 8
        Me.grEmail.TabStop = False
        Me.grEmail.Text = "Configuração para correio electrónico"
        Me.grEmail.Visible = False
        '
        'chAnexo
        '
        Me.chAnexo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chAnexo.Location = New System.Drawing.Point(16, 120)
        Me.chAnexo.Name = "chAnexo"
        Me.chAnexo.Size = New System.Drawing.Size(232, 24)
        Me.chAnexo.TabIndex = 4
        Me.chAnexo.Text = "Enviar documento como anexo ao e-mail"
        '
        'txAssunto
        '
        Me.txAssunto.Location = New System.Drawing.Point(16, 96)
        Me.txAssunto.MaxLength = 255
        Me.txAssunto.Name = "txAssunto"
        Me.txAssunto.Size = New System.Drawing.Size(368, 20)
        Me.txAssunto.TabIndex = 3
        Me.txAssunto.Text = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(16, 80)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 16)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Assunto"
        '
        'cbCampoEmail
        '
        Me.cbCampoEmail.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCampoEmail.Location = New System.Drawing.Point(16, 56)
        Me.cbCampoEmail.Name = "cbCampoEmail"
        Me.cbCampoEmail.Size = New System.Drawing.Size(368, 21)
        Me.cbCampoEmail.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(336, 40)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Campo de correio electrónico de destino. Dica: escolha o campo que contém o e-mail" & _
        " do(s) destinatário(s) para quem quer enviar o documento."
        '
        'cbDestino
        '
        Me.cbDestino.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDestino.Items.AddRange(New Object() {"Editar o documento resultante", "Imprimir o documento", "Enviar o documento por correio electrónico", "Enviar o documento por fax"})
        Me.cbDestino.Location = New System.Drawing.Point(32, 40)
        Me.cbDestino.Name = "cbDestino"
        Me.cbDestino.Size = New System.Drawing.Size(400, 21)
        Me.cbDestino.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(32, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(152, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Destino do docuemnto"
        '
        'btAjuda
        '
        Me.btAjuda.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAjuda.Location = New System.Drawing.Point(16, 328)
        Me.btAjuda.Name = "btAjuda"
        Me.btAjuda.TabIndex = 10
        Me.btAjuda.Text = "&Ajuda"
        '
        'mailMerge
        '
        Me.AcceptButton = Me.btSeguinte
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btCancelar
        Me.ClientSize = New System.Drawing.Size(498, 360)
        Me.ControlBox = False
        Me.Controls.Add(Me.plPainel1)
        Me.Controls.Add(Me.plPainel2)
        Me.Controls.Add(Me.plPainel5)
        Me.Controls.Add(Me.plPainel4)
        Me.Controls.Add(Me.plPainel3)
        Me.Controls.Add(Me.btAjuda)
        Me.Controls.Add(Me.btCancelar)
        Me.Controls.Add(Me.btSeguinte)
        Me.Controls.Add(Me.btAnterior)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "mailMerge"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Elaborar documento"
        Me.Panel1.ResumeLayout(False)
        Me.plPainel1.ResumeLayout(False)
        Me.plPainel2.ResumeLayout(False)
        Me.plPainel3.ResumeLayout(False)
        Me.plPainel5.ResumeLayout(False)
        Me.plPainel4.ResumeLayout(False)
        Me.grEmail.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
