Imports System.Windows.Forms
Imports Xunit
Imports seguros.Quaritix

' Proposals, policies, certificates.
Public Class Producao

    ' The card or window of type T that the program opened inside its main window.
    Friend Shared Function Janela(Of T As Form)(ByVal p As seguros.Principal) As T
        Application.DoEvents()
        Return p.MdiChildren.OfType(Of T).LastOrDefault
    End Function

    ' Picks the entry with key chave, as the user does: types it and presses F2 in an editable box,
    ' or opens the list of a fixed one.
    Friend Shared Sub Escolher(ByVal cb As QuaritixComboBox, ByVal chave As String)
        If cb.DropDownStyle <> ComboBoxStyle.DropDownList Then
            cb.Text = chave
            cb.mPreencheLista(False)
            cb.DroppedDown = False
        End If
        For i As Integer = 0 To cb.Items.Count - 1
            If CStr(CType(cb.Items(i), ListaElemento).pValor1) = chave Then cb.SelectedIndex = i : Exit Sub
        Next
        Throw New Exception("sem " & chave & " em " & cb.Name)
    End Sub

    ' Clicks a button as the user does: its tab page is brought to the front first.
    Friend Shared Sub Clicar(ByVal bt As Button)
        Dim c As Control = bt
        While c IsNot Nothing
            If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
            c = c.Parent
        End While
        Application.DoEvents()
        bt.PerformClick()
        Application.DoEvents()
    End Sub

    ' Types the number, picks the company and the ramo, each field left in turn (the last Leave
    ' looks the record up).
    Friend Shared Sub Chaves(ByVal tx As TextBox, ByVal valor As String, ByVal cbCompanhia As QuaritixComboBox, ByVal companhia As String, ByVal cbRamo As QuaritixComboBox, ByVal ramo As String)
        tx.Focus() : Application.DoEvents()
        tx.Text = valor
        cbCompanhia.Focus() : Application.DoEvents()
        Escolher(cbCompanhia, companhia)
        cbRamo.Focus() : Application.DoEvents()
        Escolher(cbRamo, ramo)
        tx.Focus() : Application.DoEvents()
    End Sub

    ' Selects the list row whose keys read ids ("agente|companhia|ramo|número") and clicks
    ' Propriedades.
    Friend Shared Sub Abrir(ByVal lt As seguros.Lista, ByVal ids As String)
        Seleccionar(lt.lvLista, ids)
        If lt.lvLista.SelectedItems.Count = 0 Then Throw New Exception("sem " & ids & " em " & lt.Text)
        lt.btPropriedades.PerformClick()
        Application.DoEvents()
    End Sub

    ' Opens the list from its menu and refreshes it, as an open list is only brought forward.
    Friend Shared Function Lista(ByVal p As seguros.Principal, ByVal menu As MenuItem) As seguros.Lista
        menu.PerformClick()
        Dim lt As seguros.Lista = p.ActiveMdiChild
        lt.btActualizar.PerformClick()
        Application.DoEvents()
        Return lt
    End Function

    ' The keys of the list's rows (the totals row has none).
    Friend Shared Function Ids(ByVal lt As seguros.Lista) As String
        Return String.Join(",", lt.lvLista.Items.Cast(Of ListViewElemento).Where(Function(it) it.pIDs IsNot Nothing).Select(Function(it) CStr(it.pIDs.pIDs)))
    End Function

    Private Shared Function Valor(ByVal sql As String) As String
        Return Convert.ToString(Bd.Escalar(Programa.BaseTestes, sql))
    End Function

    ' Adds a row to a card's grid as the user types one.
    Friend Shared Sub NovaLinha(ByVal dg As DataGrid, ByVal ParamArray campos() As Object)
        Dim t As DataTable = CType(dg.DataSource, DataTable)
        Dim r As DataRow = t.NewRow()
        For i As Integer = 0 To campos.Length - 1 Step 2
            r(CStr(campos(i))) = campos(i + 1)
        Next
        t.Rows.Add(r)
    End Sub

    ' A new proposal from the list's Novo, with the tomador's address copied by "Morada de
    ' cobrança" and a certificate; the list and the card show it again. Without a tomador neither
    ' the address button nor Confirmar goes on.
    <Fact>
    Public Sub PropostaNovaComMoradaDoTomadorECertificado()
        Programa.NovaBaseTestes()
        Dim erros As New List(Of String)
        Dim visto As String = ""
        Programa.Sessao(Sub(p)
                            Dim lt = Lista(p, p.menuPropostasFicha)
                            lt.btNovo.PerformClick()
                            Dim f = Janela(Of seguros.fichas.FichaProposta)(p)
                            Chaves(f.txIDProposta, "P-9001", f.cbCompanhia, "ATL", f.cbRamo, "AUT")
                            Clicar(f.btMoradaCobranca)
                            Clicar(f.btConfirmar)
                            Escolher(f.cbEntidade, "2")
                            Clicar(f.btMoradaCobranca)
                            f.txDtInicio.Text = Format(New Date(2027, 1, 1), "d")
                            NovaLinha(f.dgCertificados, "IDCertificado", "C-1")
                            Clicar(f.btConfirmar)
                            Abrir(Lista(p, p.menuPropostasFicha), "SF|ATL|AUT|P-9001")
                            visto = f.pModo.ToString & "|" & f.txMoradaPagamento.Text & "|" & CType(f.dgCertificados.DataSource, DataTable).Rows.Count
                        End Sub, erros)
        Assert.Equal(2, erros.Count)
        Assert.Equal("Tem de escolher um tomador", erros(0))
        Assert.StartsWith("Erro: Existe informação incorrecta.", erros(1))
        Assert.Contains("- Tem de preencher um tomador", erros(1))
        Assert.Equal("Avenida Central, 40/Braga/4710-229 Braga/2027-01-01", Valor("SELECT CONCAT(moradaPagamento,'/',localidadePagamento,'/',codPostalPagamento,'/',DATE(dtInicio)) FROM propostas WHERE IDProposta='P-9001'"))
        Assert.Equal("C-1", Valor("SELECT IDCertificado FROM propostasCertificados WHERE IDProposta='P-9001'"))
        Assert.Equal("Actualizar|Avenida Central, 40|1", visto)
    End Sub

    ' "Converter" on the proposal's card approves it as a new policy (with its certificate);
    ' the approved list opens the approval again, its policy number locked, and saves a change.
    <Fact>
    Public Sub AprovarConverteAPropostaEmApolice()
        Programa.NovaBaseTestes()
        Dim erros As New List(Of String)
        Dim visto As New List(Of String)
        Programa.Sessao(Sub(p)
                            Abrir(Lista(p, p.menuPropostasFicha), "SF|HOR|ATR|P-3003")
                            Dim f = Janela(Of seguros.fichas.FichaProposta)(p)
                            NovaLinha(f.dgCertificados, "IDCertificado", "C-3")
                            Clicar(f.btConfirmar)
                            Abrir(Lista(p, p.menuPropostasFicha), "SF|HOR|ATR|P-3003")
                            Clicar(f.btConverter)
                            Dim a = Janela(Of seguros.fichas.Aprovar)(p)
                            visto.Add(a.txIDProposta.Text & "|" & a.cbCompanhia.mValor1SeleccionadoStr & "|" & a.cbRamo.mValor1SeleccionadoStr & "|" & a.pModo.ToString)
                            a.txIDApolice.Text = "AT-9001"
                            Escolher(a.cbMotivoAprovacao, "ACE")
                            Clicar(a.btConfirmar)
                            Dim lt = Lista(p, p.menuPropostasAprovacoes)
                            visto.Add(Ids(lt))
                            Abrir(lt, "SF|HOR|ATR|P-3003")
                            visto.Add(a.txIDApolice.Text & "|" & a.txIDApolice.Enabled & "|" & a.lbArquivado.Visible & "|" & a.pModo.ToString)
                            a.txObservacoes.Text = "Aceite por telefone"
                            Clicar(a.btConfirmar)
                            visto.Add(Ids(Lista(p, p.menuPropostasFicha)))
                            f.Activate()
                            Clicar(f.btActualizar)
                            visto.Add(f.lbArquivado.Visible & "|" & f.btConfirmar.Enabled & "|" & f.btConverter.Enabled)
                        End Sub, erros)
        Assert.Equal({"P-3003|HOR|ATR|Adicionar", "SF|HOR|ATR|P-3003,SF|MUT|VID|P-5001", "AT-9001|False|True|Actualizar", "", "True|False|False"}, visto)
        Assert.Equal("3/C-3", Valor("SELECT CONCAT(a.IDEntidade,'/',c.IDCertificado) FROM apolices a JOIN apolicesCertificados c ON c.IDApolice = a.IDApolice WHERE a.IDApolice='AT-9001' AND a.IDCompanhia='HOR'"))
        Assert.Equal("1/AT-9001/ACE/Aceite por telefone", Valor("SELECT CONCAT(p.arquivado,'/',p.IDApolice,'/',a.IDMotivoAprovacao,'/',a.observacoes) FROM propostas p JOIN propostasAprovacoes a ON a.IDProposta = p.IDProposta WHERE p.IDProposta='P-3003'"))
        Assert.Empty(erros)
    End Sub

    ' Approval rules: a policy number already in use stops the approval with the server's key error
    ' and leaves the proposal as it was; an archived (rejected) proposal is not approved again.
    <Fact>
    Public Sub AprovarRecusaNumeroEmUsoEPropostaArquivada()
        Programa.NovaBaseTestes()
        Dim erros As New List(Of String)
        Dim arquivada As Boolean
        Programa.Sessao(Sub(p)
                            Abrir(Lista(p, p.menuPropostasFicha), "SF|HOR|ATR|P-3003")
                            Clicar(Janela(Of seguros.fichas.FichaProposta)(p).btConverter)
                            Dim a = Janela(Of seguros.fichas.Aprovar)(p)
                            a.txIDApolice.Text = "AT-3001"
                            Clicar(a.btConfirmar)
                            Clicar(a.btNovo)
                            Chaves(a.txIDProposta, "P-1002", a.cbCompanhia, "ATL", a.cbRamo, "AUT")
                            arquivada = a.lbArquivado.Visible
                            a.txIDApolice.Text = "AU-9002"
                            Clicar(a.btConfirmar)
                        End Sub, erros)
        Assert.Equal(2, erros.Count)
        Assert.StartsWith("Erro: ", erros(0))
        Assert.Contains("AT-3001", erros(0))
        Assert.True(arquivada)
        Assert.StartsWith("Erro: ", erros(1))
        Assert.Contains("Pode estar arquivado", erros(1))
        Assert.Equal("0/0", Valor("SELECT CONCAT(arquivado,'/',(SELECT COUNT(*) FROM propostasAprovacoes WHERE IDProposta='P-3003')) FROM propostas WHERE IDProposta='P-3003'"))
        Assert.Equal("0", Valor("SELECT COUNT(*) FROM apolices WHERE IDApolice='AU-9002'"))
    End Sub

    ' "Reprovar" on the proposal's card; the rejection archives the proposal, shows in the
    ' rejected list, and deleting it there brings the proposal back.
    <Fact>
    Public Sub ReprovarArquivaAPropostaEApagarDesarquiva()
        Programa.NovaBaseTestes()
        Dim erros As New List(Of String)
        Dim visto As New List(Of String)
        Programa.Sessao(Sub(p)
                            Abrir(Lista(p, p.menuPropostasFicha), "SF|HOR|ATR|P-3003")
                            Clicar(Janela(Of seguros.fichas.FichaProposta)(p).btReprovar)
                            Dim d = Janela(Of seguros.fichas.Devolver)(p)
                            visto.Add(d.Text & "|" & d.txIDCodigo.Text & "|" & d.lbTomador.Text & "|" & d.txIDApolice.Visible)
                            Escolher(d.cbMotivo, "DES")
                            Clicar(d.btConfirmar)
                            visto.Add(Valor("SELECT CONCAT(p.arquivado,'/',r.IDMotivoReprovacao) FROM propostas p JOIN propostasReprovacoes r ON r.IDProposta = p.IDProposta WHERE p.IDProposta='P-3003'"))
                            Dim lt = Lista(p, p.MenuPropostasReprovacoes)
                            visto.Add(Ids(lt))
                            Abrir(lt, "SF|HOR|ATR||P-3003")
                            visto.Add(d.pModo.ToString & "|" & d.lbArquivado.Visible & "|" & d.cbMotivo.mValor1SeleccionadoStr)
                            lt.Activate()
                            lt.btApagar.PerformClick()
                            Application.DoEvents()
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Equal({"Reprovação de Proposta|P-3003|Padaria Central, Lda.|False", "1/DES", "SF|HOR|ATR||P-3003,SF|ATL|AUT||P-1002", "Actualizar|True|DES"}, visto)
        Assert.Equal("0/0", Valor("SELECT CONCAT(arquivado,'/',(SELECT COUNT(*) FROM propostasReprovacoes WHERE IDProposta='P-3003')) FROM propostas WHERE IDProposta='P-3003'"))
        Assert.Equal(1, erros.Count)
    End Sub

    ' A new policy from the list's Novo with the tomador's address and a certificate, and an
    ' existing one changed with another certificate; card and grid are saved together.
    <Fact>
    Public Sub ApoliceNovaEAlteradaComCertificados()
        Programa.NovaBaseTestes()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            Dim lt = Lista(p, p.menuApolicesFicha)
                            lt.btNovo.PerformClick()
                            Dim f = Janela(Of seguros.fichas.FichaApolice)(p)
                            Chaves(f.txIDApolice, "MR-9001", f.cbCompanhia, "ATL", f.cbRamo, "MRH")
                            Escolher(f.cbEntidade, "4")
                            Clicar(f.btMoradaCobranca)
                            f.txDtInicio.Text = Format(New Date(2027, 2, 1), "d")
                            NovaLinha(f.dgCertificados, "IDCertificado", "C-9")
                            Clicar(f.btConfirmar)
                            Abrir(Lista(p, p.menuApolicesFicha), "SF|ATL|AUT|AU-1001")
                            f.txObservacoes.Text = "Alterada"
                            NovaLinha(f.dgCertificados, "IDCertificado", "C-2")
                            Clicar(f.btConfirmar)
                        End Sub, erros)
        Assert.Empty(erros)
        Assert.Equal("4/Rua do Sol, 7/Faro/C-9", Valor("SELECT CONCAT(a.IDEntidade,'/',a.moradaPagamento,'/',a.localidadePagamento,'/',c.IDCertificado) FROM apolices a JOIN apolicesCertificados c ON c.IDApolice = a.IDApolice WHERE a.IDApolice='MR-9001'"))
        Assert.Equal("Alterada/C-2", Valor("SELECT CONCAT(a.observacoes,'/',GROUP_CONCAT(c.IDCertificado)) FROM apolices a JOIN apolicesCertificados c ON c.IDApolice = a.IDApolice WHERE a.IDApolice='AU-1001' GROUP BY a.observacoes"))
    End Sub

    ' "Rescindir" on the policy's card; the rescission archives the policy and shows in the
    ' rescinded list.
    <Fact>
    Public Sub RescindirArquivaAApolice()
        Programa.NovaBaseTestes()
        Dim erros As New List(Of String)
        Dim visto As New List(Of String)
        Programa.Sessao(Sub(p)
                            Abrir(Lista(p, p.menuApolicesFicha), "SF|ATL|MRH|MR-2001")
                            Clicar(Janela(Of seguros.fichas.FichaApolice)(p).btRescindir)
                            Dim d = Janela(Of seguros.fichas.Devolver)(p)
                            visto.Add(d.Text & "|" & d.txIDCodigo.Text & "|" & d.lbTomador.Text)
                            Clicar(d.btConfirmar)
                            visto.Add(Ids(Lista(p, p.MenuApolicesRescisoes)))
                            visto.Add(Ids(Lista(p, p.menuApolicesFicha)))
                        End Sub, erros)
        Assert.Empty(erros)
        Assert.Equal({"Rescisão de Apólice|MR-2001|Maria Teresa Santos", "SF|ATL|MRH||MR-2001,SF|HOR|AUT||AU-3002",
                      "SF|HOR|ATR|AT-3001,SF|ATL|AUT|AU-1001,SF|MUT|VID|VI-5001"}, visto)
        Assert.Equal("True", Valor("SELECT arquivado FROM apolices WHERE IDApolice='MR-2001'"))
    End Sub

    ' Answers the "Transforma" dialog of a policy with escolher.
    Private Shared Sub Transformar(ByVal p As seguros.Principal, ByVal ids As String, ByVal opcao As String, ByVal novo As String)
        Dim tm = Ui.Vigiar(Sub(fm)
                               Dim m = TryCast(fm, seguros.Apoio.MudarApolice)
                               If m Is Nothing OrElse Not m.Visible OrElse m.Tag IsNot Nothing Then Exit Sub
                               m.Tag = "respondido"
                               m.rbDuplicarAlterar.Checked = opcao <> "copiar"
                               m.rbCopiarCompanhia.Checked = opcao = "copiar"
                               m.rbDuplicar.Checked = opcao = "duplicar"
                               m.rbAlterar.Checked = opcao = "alterar"
                               If opcao = "copiar" Then Escolher(m.cbCompanhia, novo) Else m.txIDApolice.Text = novo
                               m.btOk.PerformClick()
                               If m.Visible Then m.Close()
                           End Sub)
        Abrir(Lista(p, p.menuApolicesFicha), ids)
        Clicar(Janela(Of seguros.fichas.FichaApolice)(p).btCopiar)
        tm.Stop()
    End Sub

    ' "Transforma" renumbers a policy (its receipts and claims follow), duplicates it (the
    ' copy keeps no receipts) and copies it to another company (which gets the ramo); a duplicate
    ' without a number is refused.
    <Fact>
    Public Sub TransformaRenumeraDuplicaECopiaParaOutraCompanhia()
        Programa.NovaBaseTestes()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            Transformar(p, "SF|ATL|AUT|AU-1001", "duplicar", "")
                            Transformar(p, "SF|ATL|AUT|AU-1001", "alterar", "AU-1009")
                            Transformar(p, "SF|ATL|AUT|AU-1009", "duplicar", "AU-1010")
                            Transformar(p, "SF|ATL|AUT|AU-1009", "copiar", "MUT")
                        End Sub, erros)
        Assert.Equal({"Tem de preencher o novo código/número"}, erros)
        Assert.Equal("ATL AU-1009 3,ATL AU-1010 0,MUT AU-1009 0", Valor("SELECT GROUP_CONCAT(CONCAT(a.IDCompanhia,' ',a.IDApolice,' ',(SELECT COUNT(*) FROM recibos r WHERE r.IDCompanhia = a.IDCompanhia AND r.IDApolice = a.IDApolice) + (SELECT COUNT(*) FROM estornos e WHERE e.IDCompanhia = a.IDCompanhia AND e.IDApolice = a.IDApolice) + (SELECT COUNT(*) FROM sinistros s WHERE s.IDCompanhia = a.IDCompanhia AND s.IDApolice = a.IDApolice)) ORDER BY a.IDCompanhia, a.IDApolice) FROM apolices a WHERE a.IDApolice LIKE 'AU-10%'"))
        Assert.Equal("Automóvel", Valor("SELECT nome FROM ramos WHERE IDCompanhia='MUT' AND IDRamo='AUT'"))
    End Sub

    ' The certificate lists of proposals and of policies (from the menu, and a policy's from
    ' "Certificados" in the list's related records) name the proposal or policy and the
    ' certificate; Propriedades opens the card.
    <Fact>
    Public Sub ListasDeCertificados()
        Programa.NovaBaseTestes()
        Dim erros As New List(Of String)
        Dim visto As New List(Of String)
        ' The first two columns of the list's first row: the proposal or policy, and the certificate.
        Dim colunas As Func(Of seguros.Lista, String) = Function(l) String.Join(";", l.lvLista.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(2).Select(Function(c) c.Text))
        Programa.Sessao(Sub(p)
                            Abrir(Lista(p, p.menuPropostasFicha), "SF|HOR|ATR|P-3003")
                            NovaLinha(Janela(Of seguros.fichas.FichaProposta)(p).dgCertificados, "IDCertificado", "C-3")
                            Clicar(Janela(Of seguros.fichas.FichaProposta)(p).btConfirmar)
                            Dim lt = Lista(p, p.miCertificadosPropostas)
                            visto.Add(Ids(lt) & "|" & colunas(lt))
                            Abrir(lt, "SF|HOR|ATR|P-3003")
                            visto.Add(p.ActiveMdiChild.GetType.Name & "|" & Janela(Of seguros.fichas.FichaProposta)(p).txIDProposta.Text)
                            Abrir(Lista(p, p.menuApolicesFicha), "SF|MUT|VID|VI-5001")
                            NovaLinha(Janela(Of seguros.fichas.FichaApolice)(p).dgCertificados, "IDCertificado", "C-5")
                            Clicar(Janela(Of seguros.fichas.FichaApolice)(p).btConfirmar)
                            lt = Lista(p, p.miCertificadosApolices)
                            visto.Add(Ids(lt) & "|" & colunas(lt))
                            Abrir(lt, "SF|MUT|VID|VI-5001")
                            visto.Add(p.ActiveMdiChild.GetType.Name & "|" & Janela(Of seguros.fichas.FichaApolice)(p).txIDApolice.Text)
                            lt = Lista(p, p.menuApolicesFicha)
                            Abrir(lt, "SF|MUT|VID|VI-5001")
                            lt.miCertificados.PerformClick()
                            Application.DoEvents()
                            visto.Add(CType(p.ActiveMdiChild, seguros.Lista).lbTitulo.Text & "|" & Ids(CType(p.ActiveMdiChild, seguros.Lista)))
                        End Sub, erros)
        Assert.Empty(erros)
        Assert.Equal({"SF|HOR|ATR|P-3003|P-3003;C-3", "FichaProposta|P-3003", "SF|MUT|VID|VI-5001|VI-5001;C-5", "FichaApolice|VI-5001", "Certificados de VI-5001   1 registo(s)|SF|MUT|VID|VI-5001"}, visto)
    End Sub

End Class
