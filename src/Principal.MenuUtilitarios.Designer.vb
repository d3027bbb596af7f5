Partial Class Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents miRestaurarFiltros As System.Windows.Forms.MenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents miEditarFiltro As System.Windows.Forms.MenuItem
    Friend WithEvents miRestaurarRelatorios As System.Windows.Forms.MenuItem
    Friend WithEvents pcLogo As System.Windows.Forms.PictureBox
    Friend WithEvents miExecutarSQL As System.Windows.Forms.MenuItem
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
