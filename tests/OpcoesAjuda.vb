Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit

' The general options, the workspace (Novo, windows, toolbar, tips), help, links
' and About, and a card's last user.
Public Class OpcoesAjuda

    ' A button of the main toolbar pressed, as the toolbar reports it.
    Private Shared Sub Premir(ByVal p As seguros.Principal, ByVal botao As ToolBarButton)
        ' ToolBarButton has no PerformClick of its own, so the protected ToolBar.OnButtonClick is
        ' called by reflection. This raises the toolbar's ButtonClick with the given button, just
        ' as a real press reaches the main window's handler.
        GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(p.tbFerramentas, {New ToolBarButtonClickEventArgs(botao)})
        ' Lets the window that the handler opened or closed be processed, so callers reading
        ' ActiveMdiChild next see it.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub NovoAbreUmaFichaEmBrancoDeCadaTipoEORecorda()
        ' Programa.Sessao fills erros and the test expects it to stay empty. The other results are
        ' copied into outer variables because the assertions run only after the session returns.
        Dim erros As New List(Of String)
        Dim abertas As New List(Of String)
        Dim repetida As String = Nothing, dica As String = Nothing
        Programa.Sessao(Sub(p)
                            ' Before any choice the button opens a new insured party.
                            Premir(p, p.tbNovos)
                            ' Each title is recorded, then the card is closed so the next one
                            ' opened becomes the active child.
                            abertas.Add(p.ActiveMdiChild.Text)
                            p.ActiveMdiChild.Close()
                            ' Fifteen menu choices in a fixed order. Together with the toolbar
                            ' press before them, they give the sixteen titles expected below,
                            ' position by position.
                            For Each mi As MenuItem In {p.miNovoSegurado, p.miNovoSinistrado, p.miNovoProposta, p.miNovoApolice, p.miNovoPremio, _
                                                        p.miNovoEstorno, p.miNovoSinistro, p.miNovoCobPremio, p.miNovoCobEstorno, p.miNovoCobSinistro, _
                                                        p.miNovoParticipacao, p.miNovoCaixa, p.miNovoDevolucao, p.miNovoPrestacaoContas, p.miNovoReciboCompanhia}
                                mi.PerformClick()
                                Application.DoEvents()
                                ' The cast needs every card to be a QuaritixForm; any other form
                                ' type fails the test with a cast error.
                                Dim f As seguros.Quaritix.QuaritixForm = CType(p.ActiveMdiChild, seguros.Quaritix.QuaritixForm)
                                abertas.Add(f.Text)
                                ' Each card must open blank, in add mode, not showing an existing
                                ' record.
                                Assert.Equal(seguros.ModoEdicao.Adicionar, f.pModo)
                                f.Close()
                            Next
                            ' The toolbar button now repeats the last menu choice, so it opens the
                            ' last card type chosen instead of the insured party it opened at the
                            ' start.
                            Premir(p, p.tbNovos)
                            repetida = p.ActiveMdiChild.Text
                            ' Text and image index are joined with ":" so one assertion checks
                            ' that the button took both from the last choice.
                            dica = p.tbNovos.ToolTipText & ":" & p.tbNovos.ImageIndex
                        End Sub, erros)
        Assert.Empty(erros)
        Assert.Equal({"Ficha de tomador/segurado", "Ficha de tomador/segurado", "Ficha de sinistrados", "Ficha de proposta", "Ficha de apólice", "Ficha de prémio", _
                      "Ficha de estorno", "Ficha de sinistro", "Cobrança de Prémio", "Cobrança de Estorno", "Cobrança de Sinistro", _
                      "Ficha de participação", "Ficha de caixa", "Rescisão de Apólice", "Ficha de prestação", "Ficha de recibos para companhia"}, abertas)
        Assert.Equal("Ficha de recibos para companhia", repetida)
        Assert.Equal("Novo recibo para companhia:26", dica)
    End Sub

    ''' <summary>
    ''' Registry value names of the options dialog, in the same order as its controls and as the
    ''' expected values read back through Ler. They are deleted before and after the test, so the
    ''' first opening shows the defaults.
    ''' </summary>
    Private Shared ReadOnly Opcoes As String() = {"TempoFiltros", "AgendaInicial", "MostrarFiltros", "MostrarDicas", "NovasJanelas", "BarraFerramentas"}

    ''' <summary>
    ''' Opens the program's registry key and returns the stored value as text, e.g. "45" for the
    ''' interval or "0"/"1" for a check box.
    ''' </summary>
    Private Shared Function Ler(ByVal nome As String) As String
        Dim rg As New seguros.recursos.RegistryLocal
        rg.mAbrirChave(False)
        Return CStr(rg.mLerValor(nome))
    End Function

    ' The options are written to the registry; the interval and new windows apply at once, the
    ' toolbar and filters panel at the next sign-in, and the dialog shows them when opened again.
    <Fact>
    Public Sub OpcoesGeraisGravadasEAplicadas()
        Dim erros As New List(Of String)
        Dim vistas As New List(Of String)
        Dim listas As Integer, intervalo As Integer, barra As Boolean, filtros As Boolean
        Registo.Apagar(Opcoes)
        Try
            Programa.Sessao(Sub(p)
                                Dim vez As Integer = 0
                                ' The watcher may see the same dialog more than once. Tagging it
                                ' ensures each instance is answered only once, and vez counts the
                                ' instances.
                                Ui.Vigiar(Sub(f)
                                              Dim c As seguros.Apoio.fmConfiguracoes = TryCast(f, seguros.Apoio.fmConfiguracoes)
                                              If c Is Nothing OrElse Not c.Visible OrElse c.Tag IsNot Nothing Then Exit Sub
                                              c.Tag = "visto"
                                              vez += 1
                                              ' The interval followed by five booleans in one
                                              ' string. With the registry cleared, the first
                                              ' showing gives "30TrueTrueFalseFalseTrue".
                                              vistas.Add(c.ndIntervalo.Value & c.chAgenda.Checked & c.chFiltros.Checked & c.chDicas.Checked & c.chNovaJanela.Checked & c.chBarraFerramentas.Checked)
                                              ' The first showing inverts every check box, sets
                                              ' the interval to 45 and confirms. The second only
                                              ' records what it shows and closes, so the saved
                                              ' values are not touched.
                                              If vez = 1 Then
                                                  c.ndIntervalo.Value = 45
                                                  c.chAgenda.Checked = False
                                                  c.chFiltros.Checked = False
                                                  c.chDicas.Checked = True
                                                  c.chNovaJanela.Checked = True
                                                  c.chBarraFerramentas.Checked = False
                                                  c.btConfirmar.PerformClick()
                                              Else
                                                  c.Close()
                                              End If
                                          End Sub)
                                p.MenuConfigGerais.PerformClick()
                                ' The timer interval is in milliseconds. A 45-minute setting gives
                                ' 45 × 60000 = 2700000.
                                intervalo = seguros.Funcoes._afAgendaFiltros.pTimer.Interval
                                ' With new windows turned on, each click opens another list, so
                                ' two children are counted. Otherwise the second click would only
                                ' bring the first list forward.
                                p.menuEntidades.PerformClick()
                                p.menuEntidades.PerformClick()
                                Application.DoEvents()
                                listas = p.MdiChildren.Length
                                p.MenuConfigGerais.PerformClick()

                                ' Signing in again is what applies the toolbar and filters-panel
                                ' options, which are read only after it.
                                p.menuIniciarSessao.PerformClick()
                                Application.DoEvents()
                                p.btConfirmar.PerformClick()
                                Application.DoEvents()
                                barra = p.tbFerramentas.Visible
                                filtros = p.miFiltros.Checked
                            End Sub, erros)
            Assert.Empty(erros)
            Assert.Equal({"30TrueTrueFalseFalseTrue", "45FalseFalseTrueTrueFalse"}, vistas)
            ' Booleans are stored as "0"/"1", so the inverted check boxes read back as 0,0,1,1,0
            ' after the interval of 45.
            Assert.Equal({"45", "0", "0", "1", "1", "0"}, Opcoes.Select(AddressOf Ler))
            Assert.Equal(45 * 60000, intervalo)
            Assert.Equal(2, listas)
            Assert.False(barra)
            Assert.False(filtros)
        Finally
            ' Runs even when an assertion fails, so later tests do not inherit these options.
            Registo.Apagar(Opcoes)
        End Try
    End Sub

    ' Tile, cascade and close all on the list windows; the toolbar shown and hidden.
    <Fact>
    Public Sub JanelasAlinhadasFechadasEBarra()
        Dim erros As New List(Of String)
        Dim posicoes As New List(Of String)
        Dim restantes As Integer, barra As New List(Of Boolean)
        Programa.Sessao(Sub(p)
                            p.menuEntidades.PerformClick()
                            p.menuApolicesFicha.PerformClick()
                            Application.DoEvents()
                            For Each mi As MenuItem In {p.MenuAlinhaV, p.MenuAlinhaH, p.MenuAlinhaC}
                                mi.PerformClick()
                                Application.DoEvents()
                                ' The layout is told from the first two children. Equal tops mean
                                ' side by side, equal lefts mean stacked, and neither means
                                ' cascade.
                                Dim a As Form = p.MdiChildren(0), b As Form = p.MdiChildren(1)
                                posicoes.Add(If(a.Top = b.Top, "lado a lado", If(a.Left = b.Left, "um sobre o outro", "em cascata")))
                            Next
                            p.MenuFecharTudo.PerformClick()
                            Application.DoEvents()
                            restantes = p.MdiChildren.Length
                            ' Each click toggles the toolbar. It starts visible, so the two
                            ' readings are hidden and then shown again, with the menu check
                            ' following.
                            For i As Integer = 1 To 2
                                p.miBarra.PerformClick()
                                barra.Add(p.tbFerramentas.Visible And p.miBarra.Checked)
                            Next
                        End Sub, erros)
        Assert.Empty(erros)
        Assert.Equal({"lado a lado", "um sobre o outro", "em cascata"}, posicoes)
        Assert.Equal(0, restantes)
        Assert.Equal({False, True}, barra)
    End Sub

    ' The desktop's opener (xdg-open) replaced, first on PATH, by one that writes down what it is
    ' given; returns the file it writes to.
    Private Shared Function Abridor() As String
        Dim pasta As String = IO.Path.Combine(IO.Path.GetTempPath, "abridor")
        IO.Directory.CreateDirectory(pasta)
        Dim registo As String = IO.Path.Combine(pasta, "aberto.txt")
        ' A shell script that appends all its arguments as one line to the log, giving one line
        ' per call.
        IO.File.WriteAllText(IO.Path.Combine(pasta, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s\n' ""$*"" >> '" & registo & "'" & vbLf)
        ' Without the executable bit the shell would not run the script in place of the real
        ' opener.
        Process.Start("chmod", "+x " & IO.Path.Combine(pasta, "xdg-open")).WaitForExit()
        ' The folder is prepended only once, so repeated calls do not keep lengthening PATH. ":"
        ' is the Unix PATH separator.
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(pasta) Then
            Environment.SetEnvironmentVariable("PATH", pasta & ":" & Environment.GetEnvironmentVariable("PATH"))
        End If
        ' The old log is removed so only calls made during this test are counted. File.Delete does
        ' not fail when the file is absent.
        IO.File.Delete(registo)
        Return registo
    End Function

    ' What the opener was given, once it has written n lines (or after 10 s); with n = 0, at once.
    Private Shared Function Abertos(ByVal registo As String, ByVal n As Integer) As String()
        ' With n = 0 the range is 1 To 0 and the loop does not run. Otherwise there are at most
        ' 100 polls of 100 ms each.
        For i As Integer = 1 To If(n = 0, 0, 100)
            If IO.File.Exists(registo) AndAlso IO.File.ReadAllLines(registo).Length >= n Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' A log that was never written gives an empty array rather than an error.
        Return If(IO.File.Exists(registo), IO.File.ReadAllLines(registo), New String() {})
    End Function

    ' Title, version, copyright and description from the assembly; the terms link.
    <Fact>
    Public Sub Sobre()
        Dim erros As New List(Of String)
        Dim textos As New List(Of String)
        Programa.Sessao(Sub(p)
                            Ui.Vigiar(Sub(f)
                                          Dim s As seguros.Apoio.Sobre = TryCast(f, seguros.Apoio.Sobre)
                                          ' Same guard as in the options test: each About window
                                          ' is read once.
                                          If s Is Nothing OrElse Not s.Visible OrElse s.Tag IsNot Nothing Then Exit Sub
                                          s.Tag = "visto"
                                          textos.AddRange({s.Text, s.lbNome.Text, s.lbVersao.Text, s.lbCopyRigth.Text, s.lbDescricao.Text})
                                          ' Raises the link label's click for its first link, as
                                          ' the user clicking the terms link would.
                                          Arranque.Invocar(s.lkTermos, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(s.lkTermos.Links(0)))
                                          s.Close()
                                      End Sub)
                            p.menuSobre.PerformClick()
                        End Sub, erros)
        ' The expected version is read from the program's assembly at run time, so the test
        ' follows whatever version is built.
        Assert.Equal({"Sobre Seguros", "Seguros", "Versão " & GetType(seguros.Principal).Assembly.GetName.Version.ToString, _
                      "Copyright © 2026", "Gestão de mediação de seguros"}, textos)
        ' The terms file is beside the exe: Mono's shell execute finds it and tries to run it
        ' (a missing file gives "Cannot find the specified file").
        Assert.True(IO.File.Exists(Application.StartupPath & "/Condicoes.txt"))
        ' The only message collected is the one raised by the terms link; the About texts raise
        ' none.
        Assert.Equal({"Access denied"}, erros)
    End Sub

    ' Mono 6.8's Help.ShowHelp(control, file), the Tópicos menu, runs the program named by
    ' MONO_HELP_VIEWER (chmsee when unset) with the help file, and shows the runtime's message when
    ' it cannot; ShowHelp(control, file, Topic, page), every Ajuda button, is a stub that does
    ' nothing.
    <Fact>
    Public Sub AjudaEntregueAoLeitorDoMono()
        Dim registo As String = Abridor()
        Dim erros As New List(Of String)
        Dim pasta As String = Application.StartupPath & "/"
        ' The same steps run in both sessions: Tópicos from the menu, then a blank entity card and
        ' its Ajuda button.
        Dim cenario = Sub(p As seguros.Principal)
                          p.menuTopicos.PerformClick()
                          seguros.ArmazemIDs.IDsEntidades.mFicha(Nothing, p, False)
                          Application.DoEvents()
                          CType(p.ActiveMdiChild, seguros.fichas.FichaEntidade).btAjuda.PerformClick()
                      End Sub
        Programa.Sessao(cenario, erros)
        ' Only Tópicos reports a failure; the Ajuda button adds nothing.
        Assert.Equal(1, erros.Count)
        Assert.Contains("have chmsee installed or haven't set MONO_HELP_VIEWER", erros(0))
        ' The quoted command line starts with the program folder, so the help file is looked up
        ' beside the executable.
        Assert.Contains("CommandLine='""" & pasta, erros(0))

        ' The second session points the help viewer at the recording script created by Abridor.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", IO.Path.Combine(IO.Path.GetDirectoryName(registo), "xdg-open"))
        Try
            erros.Clear()
            Programa.Sessao(cenario, erros)
        Finally
            ' Cleared in Finally so other tests keep the runtime's default viewer.
            Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Nothing)
        End Try
        Assert.Empty(erros)
        Dim lidos As String() = Abertos(registo, 1)
        ' Exactly one line shows that only Tópicos called the viewer; Ajuda made no call.
        Assert.Single(lidos)
        Assert.StartsWith(pasta, lidos(0))
        Assert.EndsWith(".chm", lidos(0))
        Assert.True(IO.File.Exists(lidos(0)))
    End Sub

    ' The tips window: a tip at once and another on each tick of its 15 s clock, the hints the
    ' windows give, its place and size saved on closing and its place taken again on opening.
    <Fact>
    Public Sub DicasRodamRecebemDicasDasJanelasEGuardamOLugar()
        ' With the saved place removed, the tips window opens at its default place, read back as Y
        ' = 120.
        Registo.Apagar("DicasX", "DicasY", "DicasW", "DicasH")
        Dim erros As New List(Of String)
        Dim vistos As New List(Of String)
        Programa.Sessao(Sub(p)
                            p.miDicas.PerformClick()
                            Dim d As seguros.Apoio.Dicas = seguros.Funcoes._fmDicas
                            ' The clock and the tips array are private, so they are read through
                            ' reflection.
                            Dim relogio As Timer = CType(GetType(seguros.Apoio.Dicas).GetField("_tmRelogio", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d), Timer)
                            Dim dicas As String() = CType(GetType(seguros.Apoio.Dicas).GetField("_stDicas", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d), String())
                            vistos.Add(CStr(d.Location.Y = 120))
                            ' The first tip must come from the array, in normal type, with the
                            ' clock running every 15000 ms.
                            vistos.Add(CStr(dicas.Contains(d.txTexto.Text) AndAlso Not d.txTexto.Font.Bold AndAlso relogio.Enabled AndAlso relogio.Interval = 15000))
                            ' Opening a policy card sends that card's hint, shown in bold. Only
                            ' the text before the first carriage return is compared.
                            p.miNovoApolice.PerformClick()
                            Application.DoEvents()
                            vistos.Add(d.txTexto.Text.Split(CChar(vbCr))(0) & ":" & d.txTexto.Font.Bold)
                            ' OnTick is invoked directly instead of waiting 15 s. The tick
                            ' replaces the hint with an ordinary tip, no longer bold.
                            GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(relogio, {EventArgs.Empty})
                            vistos.Add(CStr(dicas.Contains(d.txTexto.Text) AndAlso Not d.txTexto.Font.Bold))

                            ' (Mono scales a form's width by its font when it is shown, so the size
                            ' read back grows; the position and the saved values are what is kept.)
                            d.Location = New Point(210, 160)
                            d.Size = New Size(330, 220)
                            ' Closing from the toolbar must clear the shared reference, uncheck
                            ' the menu item, release the button and save the place and size.
                            Premir(p, p.tbDicas)
                            vistos.Add(CStr(seguros.Funcoes._fmDicas Is Nothing AndAlso Not p.miDicas.Checked AndAlso Not p.tbDicas.Pushed))
                            vistos.Add(String.Join(",", {"DicasX", "DicasY", "DicasW", "DicasH"}.Select(AddressOf Ler)))
                            p.miDicas.PerformClick()
                            d = seguros.Funcoes._fmDicas
                            ' On reopening, the saved position and height are applied again, and
                            ' the menu and button show the window as open.
                            vistos.Add(d.Location.ToString & d.Height & p.miDicas.Checked & p.tbDicas.Pushed)
                            d.Close()
                        End Sub, erros)
        Assert.Empty(erros)
        Assert.Equal({"True", "True", "Ao digitar um código existente, será redireccionado para esse registo.:True", "True", "True", _
                      "210,160,330,220", New Point(210, 160).ToString & "220TrueTrue"}, vistos)
    End Sub

    ' "Último Utilizador" on a card shows who changed the record and when, as the row holds them;
    ' on a blank card, nobody and now.
    <Fact>
    Public Sub UltimoUtilizadorDaFicha()
        ' Built from the same values as the SQL literal, so its string form matches the date text
        ' the card shows.
        Dim quando As New Date(2025, 3, 4, 5, 6, 7)
        ' Writes the user and the change date on entity SF/2 directly in the test database, before
        ' the card reads them.
        Bd.Executar(Programa.BaseTestes, "UPDATE entidades SET utilizador = N'Marta Gomes', dtAlteracao = '2025-03-04 05:06:07' WHERE IDAgente = 'SF' AND IDEntidade = '2'")
        Dim erros As New List(Of String)
        Dim antes As Date
        Programa.Sessao(Sub(p)
                            seguros.ArmazemIDs.IDsEntidades.mFicha(New seguros.ArmazemIDs.IDsEntidades("SF", "2"), p, False)
                            Application.DoEvents()
                            Dim ficha As seguros.fichas.FichaEntidade = CType(p.ActiveMdiChild, seguros.fichas.FichaEntidade)
                            ' The "Último Utilizador" message is collected in erros, where the
                            ' assertions read it.
                            ficha.MenuItem1.PerformClick()
                            ' One second is taken off because the date shown has no fractions of a
                            ' second and could read earlier than Now.
                            antes = Now.AddSeconds(-1)
                            ' Novo blanks the card, so the second message has an empty user and
                            ' the current time.
                            ficha.btNovo.PerformClick()
                            ficha.MenuItem1.PerformClick()
                        End Sub, erros)
        Assert.Equal("Último utilizador a editar este registo:" & vbNewLine & "Utilizador: Marta Gomes" & vbNewLine & "Data: " & quando, erros(0))
        Assert.StartsWith("Último utilizador a editar este registo:" & vbNewLine & "Utilizador: " & vbNewLine & "Data: ", erros(1))
        ' "Data: " is 6 characters long, so the date text starts 6 characters after its index and
        ' is parsed back into a date.
        Assert.InRange(CDate(erros(1).Substring(erros(1).IndexOf("Data: ") + 6)), antes, Now)
    End Sub

End Class
