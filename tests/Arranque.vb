Imports System.Windows.Forms
Imports Xunit

' The program's start, sign-in, session and licence, as Sub Main starts it. The licence
' stays in demonstration mode: no key is made, only wrong codes are entered.
Public Class Arranque
    Implements IClassFixture(Of Arranque.Base)

    ' A fresh demonstration database with an operator (password "segredo") in a group that may
    ' only see and create tomadores, and an inactive collaborator; made fresh again afterwards.
    Public Class Base
        Implements IDisposable
        Public Sub New()
            ' INA is inactive with no password, so it must not appear in the sign-in list. OPS
            ' grants only entidadesV and entidadesC.
            Programa.NovaBaseTestes()
            Bd.Executar(Programa.BaseTestes,
                "INSERT INTO grupos (IDGrupo, nome, activo, entidadesV, entidadesC) VALUES ('OPS', 'Operadores', 1, 1, 1) " &
                "INSERT INTO colaboradores (IDColaborador, nome, activo, administrador, password) VALUES ('OPE', 'Operador', 1, 0, 'segredo') " &
                "INSERT INTO colaboradores (IDColaborador, nome, activo, administrador, password) VALUES ('INA', 'Inactivo', 0, 0, NULL) " &
                "INSERT INTO colaboradoresGrupos (IDColaborador, IDGrupo) VALUES ('OPE', 'OPS')")
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Rebuilding after the class discards its rows and any password left changed, so later
            ' test classes start from the same base.
            Programa.NovaBaseTestes()
        End Sub
    End Class

    <Fact>
    Public Sub SemConfiguracaoAvisaEAbreAssistente()
        ' Removing all four connection keys leaves the start with no valid server settings.
        Registo.Apagar("ServidorBD", "BaseDadosBD", "UtilizadorBD", "PasswordBD")
        Dim avisos As New List(Of String)
        Dim assistente As Boolean
        Dim principalVisivel As Boolean

        Ui.Correr(Sub()
                      Dim p As New seguros.Principal
                      ' Each message box is answered OK, noting whether the main form was already
                      ' showing, and the wizard is closed. Only after the wizard has been seen is
                      ' the main form closed, which ends Application.Run.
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
                      ' Run blocks until p closes. The watcher's timer ticks are handled inside
                      ' this loop.
                      Application.Run(p)
                  End Sub)

        Assert.True(principalVisivel)
        Assert.Contains(avisos, Function(a) a.StartsWith("Configurações inválidas!"))
        Assert.True(assistente)
    End Sub

    ' A configured start: the tips, the demonstration labels and the sign-in panel with the active
    ' collaborators and the last ones chosen; Sair ends the message loop.
    <Fact>
    Public Sub ArranqueConfiguradoMostraDemonstracaoEPainelDeEntrada()
        Programa.Configurar(Programa.BaseTestes)
        Registo.Escrever("MostrarDicas", "1")
        ' These values decide which agent and collaborator the sign-in panel preselects.
        Registo.Escrever("UltimoAgente", "SF")
        Registo.Escrever("UltimoColaborador", "OPE")
        Dim visto As New List(Of String)
        Dim colaboradores As New List(Of String)
        Dim escolhido As String = Nothing

        Ui.Correr(Sub()
                      Dim p As New seguros.Principal
                      Ui.Vigiar(Sub(f)
                                    ' Any message box, or a form whose type is named Erro, is
                                    ' recorded as a warning and closed so the start can go on.
                                    If Ui.EMensagem(f) OrElse f.GetType.Name = "Erro" Then
                                        visto.Add("aviso: " & If(Ui.EMensagem(f), Ui.Mensagem(f), String.Join(" | ", Programa.Textos(f))))
                                        f.Close()
                                    ElseIf f Is p AndAlso p.btConfirmar.Enabled AndAlso visto.Count = 0 Then
                                        If Application.OpenForms.OfType(Of seguros.Apoio.Dicas).Any(Function(d) d.Visible) Then visto.Add("dicas")
                                        If p.lbDemonstracao.Visible AndAlso p.lbDemoErro.Visible Then visto.Add(p.lbDemonstracao.Text)
                                        If Not p.menuEntidade.Enabled Then visto.Add("sem sessão")
                                        For Each c As seguros.Quaritix.ListaElemento In p.ltColaborador.Items
                                            colaboradores.Add(CStr(c.pValor1))
                                        Next
                                        ' The preselected item must be the collaborator written to
                                        ' the registry before the start.
                                        escolhido = CStr(CType(p.ltColaborador.SelectedItem, seguros.Quaritix.ListaElemento).pValor1)
                                        p.btSair.PerformClick()
                                    End If
                                End Sub)
                      Application.Run(p)
                  End Sub, 60)
        ' Tips are turned off again so the next starts don't open that window.
        Registo.Escrever("MostrarDicas", "0")

        Assert.DoesNotContain(visto, Function(v) v.StartsWith("aviso"))
        Assert.Equal(3, visto.Count)
        Assert.Equal("dicas", visto(0))
        Assert.StartsWith("Em demonst", visto(1))
        Assert.Equal("sem sessão", visto(2))
        ' Only active collaborators are listed, so INA is left out.
        Assert.Equal({"ADM", "OPE"}, colaboradores.OrderBy(Function(c) c).ToArray)
        Assert.Equal("OPE", escolhido)
        ' Wrong codes or none leave the licence type at Nenhum.
        Assert.Equal(seguros.LicencaTipo.Nenhum, seguros.Funcoes._lcLicenca.pTipo)
    End Sub

    ' The operator's groups enable only what they allow; the status bar and the registry keep
    ' who signed in.
    <Fact>
    Public Sub EntradaComPalavraPasseAbreOQueOGrupoPermite()
        Dim erros As New List(Of String)
        Dim estado As New List(Of Boolean)
        Dim barra As String = Nothing
        Programa.Sessao(Sub(p)
                            barra = p.Agente.Text & "|" & p.Utilizador.Text
                            ' Read once signed in, in this order: session panel, then the five
                            ' menus and items checked below.
                            estado.AddRange({p.plSessao.Visible, p.menuEntidades.Enabled, p.miNovoSegurado.Enabled,
                                             p.menuCredores.Enabled, p.MenuIntervenientes.Enabled, p.menuTabelas.Enabled})
                        End Sub, erros, colaborador:="OPE", password:="segredo")

        Assert.Empty(erros)
        Assert.Equal(Bd.Escalar(Programa.BaseTestes, "SELECT nome FROM agentes WHERE IDAgente = 'SF'") & "|Operador", barra)
        ' The sign-in panel is hidden. Only the two True entries are on; they match the group's
        ' entidadesV and entidadesC rights.
        Assert.Equal({False, True, True, False, False, False}, estado.ToArray)
        Dim rg As New seguros.recursos.RegistryLocal
        rg.mAbrirChave(False)
        ' Signing in writes the agent and collaborator used back to the registry for the next
        ' start.
        Assert.Equal("SF", rg.mLerValor("UltimoAgente"))
        Assert.Equal("OPE", rg.mLerValor("UltimoColaborador"))
    End Sub

    ' A wrong password, and an empty one for a user who has one, are refused; the third
    ' failure closes the program.
    <Fact>
    Public Sub TresEntradasRecusadasFechamOPrograma()
        Dim erros As New List(Of String)
        Dim aberto As New List(Of Boolean)
        Programa.Sessao(Sub(p)
                            aberto.Add(p.Visible)
                            ' The sign-in inside Sessao already failed with "errada". This empty
                            ' password is the second refusal, and "outra" below is the third.
                            p.txPass.Text = ""
                            p.btConfirmar.PerformClick()
                            aberto.Add(p.Visible)
                            p.txPass.Text = "outra"
                            p.btConfirmar.PerformClick()
                            ' After the third refusal the form may be hidden or disposed, and
                            ' either counts as closed.
                            aberto.Add(Not p.IsDisposed AndAlso p.Visible)
                        End Sub, erros, colaborador:="OPE", password:="errada")

        Assert.Equal({True, True, False}, aberto.ToArray)
        ' Each of the three refusals shows the same message.
        Assert.Equal(3, erros.Count)
        Assert.All(erros, Sub(e) Assert.Equal("Acesso recusado!", e))
    End Sub

    ' Restarting the session closes the windows, signs out and lets another user in.
    <Fact>
    Public Sub ReiniciarSessaoTrocaDeUtilizador()
        Dim erros As New List(Of String)
        Dim depois As New List(Of Object)
        Programa.Sessao(Sub(p)
                            p.menuEntidades.PerformClick()
                            Application.DoEvents()
                            depois.Add(p.MdiChildren.Length > 0)
                            ' Restarting must close the MDI child opened above, show the sign-in
                            ' panel again, disable the entity menu and clear the login flag.
                            p.menuIniciarSessao.PerformClick()
                            Application.DoEvents()
                            depois.AddRange({p.MdiChildren.Length, p.plSessao.Visible, p.menuEntidade.Enabled, seguros.Funcoes._pmPermissoes.pLoginOk})
                            ' The second user's name and missing rights replace those of the first
                            ' session.
                            Programa.Escolher(p.ltColaborador, "OPE")
                            p.txPass.Text = "segredo"
                            p.btConfirmar.PerformClick()
                            depois.AddRange({p.Utilizador.Text, p.MenuIntervenientes.Enabled})
                        End Sub, erros)

        Assert.Empty(erros)
        ' Order: child window was open, none left, panel shown, menu off, not logged in, new
        ' user's name, its group lacking that menu.
        Assert.Equal(New Object() {True, 0, True, False, False, "Operador", False}, depois.ToArray)
    End Sub

    ' The old password is checked, the new one must be typed twice; then it signs in.
    <Fact>
    Public Sub AlterarPalavraPasse()
        Dim erros As New List(Of String)
        Dim resultado As DialogResult
        Dim entra As Boolean
        Programa.Sessao(Sub(p)
                            NoDialogo(Of seguros.Apoio.AlterarPass)(
                                Sub() p.MenuPassword.PerformClick(),
                                Sub(f)
                                    ' Three tries: a wrong old password, then a right one with a
                                    ' mismatched confirmation, then a match. txNova keeps "nova"
                                    ' from the first try throughout.
                                    f.txAntiga.Text = "errada" : f.txNova.Text = "nova" : f.txConfirmacao.Text = "nova"
                                    f.btConfirmar.PerformClick()
                                    f.txAntiga.Text = "segredo" : f.txConfirmacao.Text = "nov"
                                    f.btConfirmar.PerformClick()
                                    f.txConfirmacao.Text = "nova"
                                    f.btConfirmar.PerformClick()
                                    resultado = f.DialogResult
                                End Sub)
                            ' The new password must now pass the same check that sign-in uses.
                            entra = seguros.Funcoes._pmPermissoes.mLogIn("OPE", "nova")
                        End Sub, erros, colaborador:="OPE", password:="segredo")
        Dim guardada As Object = Bd.Escalar(Programa.BaseTestes, "SELECT password FROM colaboradores WHERE IDColaborador = 'OPE'")
        ' The class shares one database, so OPE's password is put back for the other tests.
        Bd.Executar(Programa.BaseTestes, "UPDATE colaboradores SET password = 'segredo' WHERE IDColaborador = 'OPE'")

        Assert.Equal({"A palavra-passe antiga está errada!", "A nova palavra-passe não está bem confirmada!"}, erros.ToArray)
        Assert.Equal(DialogResult.OK, resultado)
        ' The column holds the new password as it was typed.
        Assert.Equal("nova", guardada)
        Assert.True(entra)
    End Sub

    ' The legalise window (opened by the demonstration label) shows the machine code made
    ' from the volume serial, and refuses wrong codes without writing them.
    <Fact>
    Public Sub LegalizarRecusaCodigoErrado()
        ' Clearing these keys means nothing from an earlier run can be read back and mistaken for
        ' a write.
        Registo.Apagar("Licenca", "i", "a")
        Dim erros As New List(Of String)
        Dim codigo As String = Nothing
        Programa.Sessao(Sub(p)
                            NoDialogo(Of seguros.Apoio.fmLicenca)(
                                Sub() Invocar(p.lbDemonstracao, "OnClick", EventArgs.Empty),
                                Sub(f)
                                    codigo = f.txCodigo.Text
                                    ' Three wrong codes: an empty one, an encrypted "0000" in the
                                    ' default mode, and text that does not decrypt in import mode.
                                    ' Each one must be refused.
                                    f.txLicenca.Text = ""
                                    f.btLegalizar.PerformClick()
                                    f.txLicenca.Text = seguros.Funcoes.encriptar("0000")
                                    f.btLegalizar.PerformClick()
                                    f.rbImportacao.Checked = True
                                    f.txLicenca.Text = "codigo que não decifra"
                                    f.btLegalizar.PerformClick()
                                    f.Close()
                                End Sub)
                        End Sub, erros)

        ' The code shown must be exactly what encriptarSerial returns: an optional minus and one
        ' to ten digits from 2 to 9.
        Assert.Equal(seguros.Funcoes.encriptarSerial(), codigo)
        Assert.Matches("^-?[2-9]{1,10}$", codigo)
        Assert.Equal(3, erros.Count)
        Assert.All(erros, Sub(e) Assert.Contains("Licença inválida", e))
        Dim rg As New seguros.recursos.RegistryLocal
        rg.mAbrirChave(False)
        ' Neither key exists after the refusals, so no wrong code was stored.
        Assert.Null(rg.mLerValor("Licenca"))
        Assert.Null(rg.mLerValor("i"))
    End Sub

    ' The e-mail request and the web link go to the shell. A recording xdg-open is first on
    ' PATH: where the runtime hands the address to it, it must be the mailto: with the machine code
    ' and the http: link; where the runtime can't (Mono 6.8 never falls back to xdg-open), the
    ' program shows the runtime's error in its own message box, once a click.
    <Fact>
    Public Sub PedirLicencaPorEmailEPelaLigacao()
        ' The process id in the folder name keeps parallel runs from sharing a script or log.
        Dim pasta As String = IO.Path.Combine(IO.Path.GetTempPath, "abridor_" & Process.GetCurrentProcess.Id)
        Dim registo As String = IO.Path.Combine(pasta, "abertos")
        IO.Directory.CreateDirectory(pasta)
        IO.File.Delete(registo)
        ' The script appends each argument followed by a NUL, so addresses with spaces split back
        ' into whole entries.
        IO.File.WriteAllText(IO.Path.Combine(pasta, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s\0' ""$@"" >> """ & registo & """" & vbLf)
        Process.Start("chmod", "+x """ & IO.Path.Combine(pasta, "xdg-open") & """").WaitForExit()
        Dim caminho As String = Environment.GetEnvironmentVariable("PATH")
        ' Putting the folder first makes the shell find the recording script before any other
        ' xdg-open. The old PATH is restored in the Finally.
        Environment.SetEnvironmentVariable("PATH", pasta & ":" & caminho)
        Dim erros As New List(Of String)
        Dim codigo As String = Nothing
        Try
            Programa.Sessao(Sub(p)
                                NoDialogo(Of seguros.Apoio.fmLicenca)(
                                    Sub() p.miPedirLicenca.PerformClick(),
                                    Sub(f)
                                        codigo = f.txCodigo.Text
                                        f.btPedirLicenca.PerformClick()
                                        ' A LinkLabel has no PerformClick for its link, so
                                        ' OnLinkClicked is raised with the first link.
                                        Invocar(f.lkQuaritix, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(f.lkQuaritix.Links(0)))
                                        f.Close()
                                    End Sub)
                            End Sub, erros)
        Finally
            Environment.SetEnvironmentVariable("PATH", caminho)
        End Try
        Dim abertos As String() = {}
        ' The script runs in its own process and may write after the click returns, so the log is
        ' polled up to 50 times, 100 ms apart.
        For i As Integer = 1 To 50
            If IO.File.Exists(registo) Then abertos = IO.File.ReadAllText(registo).Split({ChrW(0)}, StringSplitOptions.RemoveEmptyEntries)
            If abertos.Length + erros.Count >= 2 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        IO.Directory.Delete(pasta, True)

        ' Each of the two clicks must give either one recorded address or one error message, never
        ' both or neither.
        Assert.Equal(2, abertos.Length + erros.Count)
        Assert.All(erros, Sub(e) Assert.NotEmpty(e))
        ' The addresses are only checked when both clicks reached the script.
        If abertos.Length = 2 Then
            Assert.StartsWith("mailto:", abertos(0))
            Assert.Contains("O código gerado é: " & codigo & ".", abertos(0))
            Assert.StartsWith("http://", abertos(1))
        End If
    End Sub

    ' The "?" label shows the HASP stand-in's error text.
    <Fact>
    Public Sub ErroDaChaveHasp()
        Dim erros As New List(Of String)
        ' One click on the label must give exactly one message, with the login error text.
        Programa.Sessao(Sub(p) Invocar(p.lbDemoErro, "OnClick", EventArgs.Empty), erros)

        Assert.Single(erros)
        Assert.Contains("Ocorreu um erro ao ler licença", erros(0))
        Assert.Contains("Notificação inicial: Chave HASP não encontrada", erros(0))
        Assert.Contains("O login falhou: No active NetHASP Licence Manager was found", erros(0))
    End Sub

    ' The demonstration limit: with 10 groups a new one is refused and the legalise window
    ' offered; changing an existing group is still allowed.
    <Fact>
    Public Sub LimiteDeDemonstracaoRecusaODecimoPrimeiroRegisto()
        For i As Integer = 1 To 8
            ' The groups go straight into the database, so the limit is reached without using the
            ' form.
            Bd.Executar(Programa.BaseTestes, "INSERT INTO grupos (IDGrupo, nome, activo) VALUES ('G" & i & "', 'Grupo " & i & "', 1)")
        Next
        Dim erros As New List(Of String)
        Dim legalizar As Integer
        Programa.Sessao(Sub(p)
                            ' Every licence window offered is counted and closed so the confirm
                            ' call can return.
                            Dim vigia As Timer = Ui.Vigiar(Sub(f)
                                                               If TypeOf f Is seguros.Apoio.fmLicenca Then legalizar += 1 : f.Close()
                                                           End Sub)
                            seguros.ArmazemIDs.IDsGrupos.mFicha(Nothing, p, False)
                            Dim g As seguros.fichas.FichaGrupo = p.MdiChildren.OfType(Of seguros.fichas.FichaGrupo).Single
                            ' The form reacts when focus leaves the id, which is raised here. A
                            ' new id is refused at confirm, while an existing one loads the group
                            ' for changing.
                            g.txIDGrupo.Text = "G11" : Invocar(g.txIDGrupo, "OnLeave", EventArgs.Empty)
                            g.txNome.Text = "Décimo primeiro"
                            g.btConfirmar.PerformClick()
                            g.txIDGrupo.Text = "G1" : Invocar(g.txIDGrupo, "OnLeave", EventArgs.Empty)
                            g.txNome.Text = "Primeiro"
                            g.btConfirmar.PerformClick()
                            ' The watcher is stopped so it can't act on forms after this session.
                            vigia.Stop()
                        End Sub, erros, resposta:=DialogResult.Yes)

        Assert.Equal(1, erros.Count)
        Assert.StartsWith("Está em versão de demonstração. Só pode inserir 10 registos.", erros(0))
        Assert.Equal(1, legalizar)
        Assert.Equal(0, CInt(Bd.Escalar(Programa.BaseTestes, "SELECT COUNT(*) FROM grupos WHERE IDGrupo = 'G11'")))
        Assert.Equal("Primeiro", Bd.Escalar(Programa.BaseTestes, "SELECT nome FROM grupos WHERE IDGrupo = 'G1'"))
        ' "G_" matches G plus exactly one character, so G1 to G8 go and OPS stays.
        Bd.Executar(Programa.BaseTestes, "DELETE FROM grupos WHERE IDGrupo LIKE 'G_'")
    End Sub

    ' Opens a modal dialog with abrir and, once the dialog of type T shows, runs accao on it.
    Friend Shared Sub NoDialogo(Of T As Form)(ByVal abrir As Action, ByVal accao As Action(Of T))
        Dim feito As Boolean
        ' The watcher is set up before abrir, because abrir blocks while the modal dialog is open.
        ' Its ticks run inside the dialog's loop, and the flag makes accao run only once.
        Dim vigia As Timer = Ui.Vigiar(Sub(f)
                                           If Not feito AndAlso TypeOf f Is T AndAlso f.Visible Then
                                               feito = True
                                               accao(DirectCast(f, T))
                                           End If
                                       End Sub)
        abrir()
        vigia.Stop()
        ' Fails when no visible dialog of type T appeared before abrir returned.
        Assert.True(feito)
    End Sub

    ' Raises a control's event as the user's action does (OnClick, OnLeave, OnLinkClicked).
    Friend Shared Sub Invocar(ByVal c As Control, ByVal metodo As String, ByVal e As EventArgs)
        ' The method is looked up by name and by e's exact runtime type, e.g.
        ' LinkLabelLinkClickedEventArgs for OnLinkClicked. With no match, GetMethod returns
        ' Nothing and Invoke throws.
        c.GetType.GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(c, {e})
    End Sub

End Class
