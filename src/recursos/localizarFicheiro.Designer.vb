Namespace recursos
    Partial Class localizarFicheiro
        Inherits System.Windows.Forms.UserControl

        'UserControl substitui o Dispose para limpar a lista de componentes.
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Exigido pelo Windows Form Designer
        Private components As System.ComponentModel.IContainer

        'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
        'Pode ser modificado utilizando o Windows Form Designer.  
        'Não obstante, não o modifique usando o editor de código.
        Friend WithEvents btFicheiro As System.Windows.Forms.Button
        Friend WithEvents txFicheiro As System.Windows.Forms.TextBox
        Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(localizarFicheiro))
            Me.btFicheiro = New System.Windows.Forms.Button
            Me.txFicheiro = New System.Windows.Forms.TextBox
            Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
            Me.SuspendLayout()
            '
            'btFicheiro
            '
            Me.btFicheiro.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
            Me.btFicheiro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
            Me.btFicheiro.Image = CType(resources.GetObject("btFicheiro.Image"), System.Drawing.Bitmap)
            Me.btFicheiro.Location = New System.Drawing.Point(65, 0)
            Me.btFicheiro.Name = "btFicheiro"
            Me.btFicheiro.Size = New System.Drawing.Size(24, 23)
            Me.btFicheiro.TabIndex = 1
            Me.ToolTip1.SetToolTip(Me.btFicheiro, "Localizar ficheiro")
            '
            'txFicheiro
            '
            Me.txFicheiro.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)
            Me.txFicheiro.MaxLength = 300
            Me.txFicheiro.Name = "txFicheiro"
            Me.txFicheiro.Size = New System.Drawing.Size(64, 20)
            Me.txFicheiro.TabIndex = 0
            Me.txFicheiro.Text = ""
            '
            'localizarFicheiro
            '
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btFicheiro, Me.txFicheiro})
            Me.Name = "localizarFicheiro"
            Me.Size = New System.Drawing.Size(89, 23)
            Me.ResumeLayout(False)

        End Sub

    End Class
End Namespace
