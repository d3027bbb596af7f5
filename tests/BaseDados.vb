Imports System.Windows.Forms
Imports Xunit

' The wizard creating the database, and signing in on it.
Public Class BaseDados

    <Fact>
    Public Sub AssistenteCriaBaseDeDemonstracao()
        ' The quick demonstration database is dropped before the wizard runs, so the wizard has to
        ' create it from nothing. The Finally block drops it again so that no later test finds it.
        Programa.Apagar(Programa.BaseDemo)
        Try
            ' The setup action ticks the quick demonstration option before the wizard goes on. The
            ' returned list holds the messages the wizard showed, and the assertions below read
            ' that list.
            Dim avisos As List(Of String) = Programa.Assistente(Sub(s) s.rbDemoRapido.Checked = True)
            Assert.Contains(avisos, Function(a) a.StartsWith("As definições do servidor foram actualizadas"))
            Assert.DoesNotContain(avisos, Function(a) a.StartsWith("Erro"))
            ' The wizard stores the connection settings in the local registry. The test checks the
            ' database name and the user there.
            Dim rg As New seguros.recursos.RegistryLocal
            rg.mAbrirChave(False)
            Assert.Equal(Programa.BaseDemo, rg.mLerValor("BaseDadosBD"))
            Assert.Equal("SA", rg.mLerValor("UtilizadorBD"))
            ' The password is stored encrypted, so it is decrypted before being compared with the
            ' server password the tests use.
            Assert.Equal(Bd.PasswordSA, seguros.Funcoes.desencriptar(rg.mLerValor("PasswordBD")))
            ' A demonstration database comes with entities and with initial system filters. Both
            ' counts must be above zero.
            Assert.True(CInt(Bd.Escalar(Programa.BaseDemo, "SELECT COUNT(*) FROM entidades")) > 0)
            Assert.True(CInt(Bd.Escalar(Programa.BaseDemo, "SELECT COUNT(*) FROM filtros WHERE sistema = 1 AND inicial = 1")) > 0)
        Finally
            Programa.Apagar(Programa.BaseDemo)
        End Try
    End Sub

    <Fact>
    Public Sub AssistenteCriaBaseVaziaComOsIntervenientesDados()
        Const nome As String = "testes_vazia"
        ' Before confirming, the setup action fills in the agent and the collaborator that the new
        ' empty database starts with.
        Dim avisos As List(Of String) = Programa.Criar(nome, False,
            Sub(s)
                s.txIDAgente.Text = "AG"
                s.txNomeAgente.Text = "Agência O'Neil"
                s.txIDColaborador.Text = "CHEFE"
                s.txNomeColaborador.Text = "Chefe"
            End Sub)
        Assert.Contains(avisos, Function(a) a.StartsWith("As definições do servidor foram actualizadas"))
        ' The apostrophe in the agent's name has to come back unchanged from the agentes table.
        ' Escalar returns an Object, so the text is compared directly.
        Assert.Equal("Agência O'Neil", Bd.Escalar(nome, "SELECT nome FROM agentes WHERE IDAgente = 'AG'"))
        ' The collaborator typed in the wizard is saved as an administrator.
        Assert.Equal(1, CInt(Bd.Escalar(nome, "SELECT COUNT(*) FROM colaboradores WHERE IDColaborador = 'CHEFE' AND administrador = 1")))
        ' An empty database has no entities, unlike the demonstration one.
        Assert.Equal(0, CInt(Bd.Escalar(nome, "SELECT COUNT(*) FROM entidades")))
    End Sub

    <Fact>
    Public Sub AdministradorEntraSemPalavraPasseEAsListasAbrem()
        Dim erros As New List(Of String)
        Dim vistas As New List(Of String)
        ' Sessao signs in and runs the action with the main window. Any message shown during the
        ' session goes into erros, which must stay empty.
        Programa.Sessao(Sub(p)
                            Assert.True(p.menuIniciarSessao.Enabled)
                            ' The sign-in used no password, yet the permissions hold the ADM
                            ' collaborator.
                            Assert.Equal("ADM", seguros.Funcoes._pmPermissoes.pIDColaborador)
                            For Each jt As seguros.JanelasTipos In ListasComFiltroInicial
                                ' Each list window is created through the program's own window
                                ' factory. DoEvents lets its pending messages run before the items
                                ' are counted.
                                Dim lt As seguros.Lista = seguros.Janelas.procuraCriaJanela(jt, False, 0, p)
                                Application.DoEvents()
                                ' Only whether each list opened matters here; the item count is
                                ' recorded but never checked.
                                vistas.Add(jt.ToString & ":" & lt.lvLista.Items.Count)
                                ' Each list is closed before the next one is opened.
                                lt.Close()
                            Next
                        End Sub, erros)
        Assert.Empty(erros)
        ' There is one entry per list type, so every list in the array opened without throwing.
        ' The first entry is Entidades because the array starts with it.
        Assert.Equal(ListasComFiltroInicial.Length, vistas.Count)
        Assert.Contains("Entidades:", vistas.First)
    End Sub

    ''' <summary>
    ''' These are the list windows opened at sign-in, in the order the test opens them.
    ''' </summary>
    Private Shared ReadOnly ListasComFiltroInicial As seguros.JanelasTipos() = {
        seguros.JanelasTipos.Entidades, seguros.JanelasTipos.Credores, seguros.JanelasTipos.Agentes, seguros.JanelasTipos.Ramos,
        seguros.JanelasTipos.Companhias, seguros.JanelasTipos.Propostas, seguros.JanelasTipos.Apolices, seguros.JanelasTipos.Premios,
        seguros.JanelasTipos.Estornos, seguros.JanelasTipos.Sinistros, seguros.JanelasTipos.Sinistrados, seguros.JanelasTipos.Participacoes,
        seguros.JanelasTipos.CobrancaPremios, seguros.JanelasTipos.CobrancaEstornos, seguros.JanelasTipos.CobrancaSinistros,
        seguros.JanelasTipos.DevolucoesPropostas, seguros.JanelasTipos.DevolucoesApolices, seguros.JanelasTipos.DevolucoesPremios,
        seguros.JanelasTipos.DevolucoesEstornos, seguros.JanelasTipos.DevolvucoesSinistros, seguros.JanelasTipos.AprovarProposta,
        seguros.JanelasTipos.Prestacoes, seguros.JanelasTipos.Caixa, seguros.JanelasTipos.RecibosCompanhia,
        seguros.JanelasTipos.AuditoriaAccoes, seguros.JanelasTipos.Colaboradores, seguros.JanelasTipos.Grupos,
        seguros.JanelasTipos.ContactosEntidades, seguros.JanelasTipos.ContactosCredores, seguros.JanelasTipos.ContactosSinistrados,
        seguros.JanelasTipos.ContactosCompanhias, seguros.JanelasTipos.CertificadosPropostas}

End Class
