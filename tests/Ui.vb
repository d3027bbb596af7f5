Imports System.Threading
Imports System.Windows.Forms

' Runs a scenario as the program runs it (on a UI thread with a message loop) and answers the
' dialogs that it opens, as a user would.
Public Module Ui

    ' Runs accao on its own STA thread; its exception, or a time-out, fails the test.
    Public Sub Correr(ByVal accao As Action, Optional ByVal segundos As Integer = 120)
        Dim erro As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    accao()
                                Catch ex As Exception
                                    erro = ex
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(segundos * 1000) Then Throw New TimeoutException("O cenário não terminou em " & segundos & " s")
        If erro IsNot Nothing Then Throw New Exception(erro.Message, erro)
    End Sub

    ' Every 100 ms hands each open form to responder, which may answer or close it.
    Public Function Vigiar(ByVal responder As Action(Of Form)) As System.Windows.Forms.Timer
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                    If Not f.IsDisposed Then responder(f)
                                Next
                            End Sub
        tm.Start()
        Return tm
    End Function

    ' True for a MessageBox window.
    Public Function EMensagem(ByVal f As Form) As Boolean
        Return f.GetType.Name = "MessageBoxForm"
    End Function

    ' The text a MessageBox shows (Mono keeps it in a private field).
    Public Function Mensagem(ByVal f As Form) As String
        Return CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
    End Function

    ' Answers a MessageBox with the given button.
    Public Sub Responder(ByVal f As Form, ByVal resposta As DialogResult)
        f.DialogResult = resposta
    End Sub

End Module
