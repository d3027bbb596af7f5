' Keeps a numeric text box shown in a display format while it is idle and as a plain number while
' it is being edited. The shared formatting routine runs when Text is assigned and when focus
' leaves. Entering the box undoes that formatting. While typing, the period key is replaced with
' the current culture's decimal separator.
Namespace Quaritix
	Public Class QuaritixTextBox
		Inherits System.Windows.Forms.TextBox
		
        ''' <summary>
        ''' Format string passed to Microsoft.VisualBasic.Format; an empty string turns both
        ''' formatting and unformatting off.
        ''' </summary>
        Private _stFormato As String = "N"
		
		Public Property pFormato() As String
			Get
                Return _stFormato
			End Get
			Set(ByVal Value As String)
                _stFormato = Value
			End Set
		End Property
		Public Overrides Property Text() As String
			Get
                Return MyBase.Text
			End Get
			Set(ByVal Value As String)
				MyBase.Text = Value
				' Formatting writes through MyBase.Text, so it does not go back through this
				' setter and cannot recurse.
				formatar()
			End Set
		End Property
		''' <summary>
		''' Formats the text with the current culture, for example "1234,5" becomes "1.234,50" under
		''' "N" where "," is the decimal mark. Text that is blank or not numeric is left unchanged,
		''' and any conversion error is swallowed.
		''' </summary>
		Private Sub formatar()
			Dim dbValor As Double

            If Text.Trim = "" Or _stFormato = "" Then Exit Sub
			
			Try
                dbValor = CDbl(Text)
				MyBase.Text = Microsoft.VisualBasic.Format(dbValor, _stFormato)
			Catch exc As System.Exception
			End Try
		End Sub

		Private Sub QuaritixTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
			formatar()
		End Sub
		
		Private Sub QuaritixTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
			Dim dbValor As Double
			
            If Text.Trim = "" Or _stFormato = "" Then Exit Sub
			
			Try
                dbValor = CDbl(Text)
                ' CStr drops the grouping and padding added by formatar, so "1.234,50" returns to
                ' "1234,5" for editing.
                MyBase.Text = CStr(dbValor)
			Catch exc As System.Exception
			End Try
		End Sub
		
        '   utilizador estava a introduzir "," num campo, mas app estava a interpretar como "."
		Private Sub QuaritixTextBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
			Dim vi As Integer
			Dim st As String
			
			st = System.Windows.Forms.Application.CurrentCulture.NumberFormat.NumberDecimalSeparator
			
			' botão de ponto (190) ou numpad (110), mas só se reconhecer língua com "," e não ponto "."
            If (e.KeyCode = System.Windows.Forms.Keys.OemPeriod Or e.KeyCode = System.Windows.Forms.Keys.Decimal) And (Not st = ".") Then
                vi = Me.SelectionStart
                ' Every "." in the text is replaced, not only the one just typed. The caret is
                ' restored afterwards because setting Text moves it.
                MyBase.Text = Replace(Text, ".", st, 1)
                Me.SelectionStart = vi
			End If
		End Sub
	End Class
End Namespace
