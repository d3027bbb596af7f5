<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Impressao
    Inherits seguros.Quaritix.QuaritixForm

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents crvRelatorio As CrystalDecisions.Windows.Forms.CrystalReportViewer

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.crvRelatorio = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.SuspendLayout()
        '
        'crvRelatorio
        '
        Me.crvRelatorio.ActiveViewIndex = -1
        Me.crvRelatorio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.crvRelatorio.Location = New System.Drawing.Point(0, 0)
        Me.crvRelatorio.Name = "crvRelatorio"
        Me.crvRelatorio.ReportSource = Nothing
        Me.crvRelatorio.ShowGroupTreeButton = False
        Me.crvRelatorio.ShowRefreshButton = False
        Me.crvRelatorio.Size = New System.Drawing.Size(464, 286)
        Me.crvRelatorio.TabIndex = 0
        '
        'Impressao
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(464, 286)
        Me.Controls.Add(Me.crvRelatorio)
        Me.MinimumSize = New System.Drawing.Size(472, 316)
        Me.Name = "Impressao"
        Me.Text = "Relatório"
        Me.ResumeLayout(False)

    End Sub

End Class
