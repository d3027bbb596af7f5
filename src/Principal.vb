Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports seguros.BD

Partial Public Class Principal
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Because this field is declared WithEvents, any member of this partial class can bind to its
    ''' events with a Handles clause. Assigning a new control to it moves those handlers to the new
    ''' object and detaches them from the old one.
    ''' </summary>
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The bar lays out its panels in the order they sit in its Panels collection, not in the order
    ''' the fields below are declared.
    ''' </summary>
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    ''' <summary>
    ''' StatusBarPanels show only while the StatusBar's ShowPanels is True. Otherwise the bar shows
    ''' its own Text and these panels stay hidden.
    ''' </summary>
    Friend WithEvents Agente As System.Windows.Forms.StatusBarPanel
    ''' <summary>
    ''' Holds Nothing until it is assigned, so reading its Text or Width before then throws a
    ''' NullReferenceException.
    ''' </summary>
    Friend WithEvents Utilizador As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Estado As System.Windows.Forms.StatusBarPanel
    ''' <summary>
    ''' A MenuItem appears only once it is added somewhere under this MainMenu or under a
    ''' ContextMenu. Declaring the field alone shows nothing.
    ''' </summary>
    Friend WithEvents MenuPrincipal As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' Menu order and nesting come from the MenuItems collection each item is added to. Moving a
    ''' declaration here changes neither.
    ''' </summary>
    Friend WithEvents menuEntidades As System.Windows.Forms.MenuItem
    Friend WithEvents menuCredores As System.Windows.Forms.MenuItem
    Friend WithEvents menuSair As System.Windows.Forms.MenuItem
    Friend WithEvents menuSinistrados As System.Windows.Forms.MenuItem
    Friend WithEvents menuPropostas As System.Windows.Forms.MenuItem
    Friend WithEvents menuApolices As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Pressing Enter clicks this button only if it is assigned to the form's AcceptButton
    ''' property. Otherwise only a mouse click or keyboard focus raises its Click event.
    ''' </summary>
    Friend WithEvents btConfirmar As System.Windows.Forms.Button
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents menuPrestacao As System.Windows.Forms.MenuItem
    Friend WithEvents menuAgentes As System.Windows.Forms.MenuItem
    Friend WithEvents menuCompanhias As System.Windows.Forms.MenuItem
    Friend WithEvents menuColaboradores As System.Windows.Forms.MenuItem
    Friend WithEvents menuPremios As System.Windows.Forms.MenuItem
    Friend WithEvents menuEstornos As System.Windows.Forms.MenuItem
    Friend WithEvents menuSinistros As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Any Handles clause naming one of these items stops compiling if the field is renamed or
    ''' removed, so handlers have to be updated along with it.
    ''' </summary>
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents menuTabelas As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents menuOpcoes As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents menuTopicos As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents menuSobre As System.Windows.Forms.MenuItem
    Friend WithEvents menuRamos As System.Windows.Forms.MenuItem
    Friend WithEvents menuIniciarSessao As System.Windows.Forms.MenuItem
    Friend WithEvents menuEntidade As System.Windows.Forms.MenuItem
    Friend WithEvents menuProducao As System.Windows.Forms.MenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents menuConfiguracoes As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLegalizar As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCadastro As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCobrancasPremios As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCobrancasEstornos As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCobrancasSinistros As System.Windows.Forms.MenuItem
    Friend WithEvents menuCaixa As System.Windows.Forms.MenuItem
    Friend WithEvents menuFolhaCaixa As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents menuParticipacoes As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A MenuItem raises Click only while its Enabled property is True. Disabled items stay visible
    ''' but ignore selection.
    ''' </summary>
    Friend WithEvents MenuAlinhaH As System.Windows.Forms.MenuItem
    Friend WithEvents MenuAlinhaV As System.Windows.Forms.MenuItem
    Friend WithEvents MenuAlinhaC As System.Windows.Forms.MenuItem
    Friend WithEvents MenuAlinhaR As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFecharTudo As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Setting a Panel's Visible property to False also hides every control placed inside it,
    ''' whichever field refers to them.
    ''' </summary>
    Friend WithEvents plSessao As System.Windows.Forms.Panel
    ''' <summary>
    ''' The TextBox shows typed characters as they are unless its PasswordChar or
    ''' UseSystemPasswordChar property is set.
    ''' </summary>
    Friend WithEvents txPass As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A ListBox reports SelectedIndex as -1 and SelectedItem as Nothing while no row is selected,
    ''' so code that reads the selection must handle that case.
    ''' </summary>
    Friend WithEvents ltColaborador As System.Windows.Forms.ListBox
    Friend WithEvents ltAgente As System.Windows.Forms.ListBox
    ''' <summary>
    ''' Pressing Escape clicks this button only if it is assigned to the form's CancelButton
    ''' property.
    ''' </summary>
    Friend WithEvents btSair As System.Windows.Forms.Button
    ''' <summary>
    ''' Starts as Nothing until assigned, so code that disposes it has to allow for Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

End Class
