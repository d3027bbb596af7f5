Partial Public Class Cadastro
    Inherits seguros.Quaritix.QuaritixForm

    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txSaldo As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents txCredito As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents txDebito As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents txPagEstornosSin As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents txPagPremios As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents txEstornosSin As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents txPremios As seguros.Quaritix.QuaritixTextBox
    Friend WithEvents tvSeccoes As System.Windows.Forms.TreeView
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents txBI As System.Windows.Forms.TextBox
    Friend WithEvents llPropriedades As System.Windows.Forms.LinkLabel
End Class
