Imports System.Windows.Forms
Imports Xunit

' J1: the program's start, as Sub Main starts it.
Public Class Arranque

    <Fact>
    Public Sub SemConfiguracaoAvisaEAbreAssistente()
        Registo.Apagar("ServidorBD", "BaseDadosBD", "UtilizadorBD", "PasswordBD")
        Dim avisos As New List(Of String)
        Dim assistente As Boolean
        Dim principalVisivel As Boolean

        Ui.Correr(Sub()
                      Dim p As New seguros.Principal
                      Ui.Vigiar(Sub(f)
                                    If Ui.EMensagem(f) Then
                                        principalVisivel = p.Visible
                                        avisos.Add(Ui.Mensagem(f))
                                        Ui.Responder(f, DialogResult.OK)
                                    ElseIf TypeOf f Is seguros.Apoio.servidor Then
                                        assistente = True
                                        f.Close()
                                    ElseIf f Is p AndAlso assistente Then
                                        p.Close()
                                    End If
                                End Sub)
                      Application.Run(p)
                  End Sub)

        Assert.True(principalVisivel)
        Assert.Contains(avisos, Function(a) a.StartsWith("Configurações inválidas!"))
        Assert.True(assistente)
    End Sub

End Class
