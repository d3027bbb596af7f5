Imports System.Windows.Forms
Imports Xunit
Imports seguros.Quaritix

' Receipts, collections, returns, claim reports.
Public Class Recibos

    ' Types the receipt's keys in the order of the card (number, company, ramo, policy) and leaves.
    Friend Shared Sub Chaves(ByVal tx As TextBox, ByVal valor As String, ByVal cbCompanhia As QuaritixComboBox, ByVal companhia As String, ByVal cbRamo As QuaritixComboBox, ByVal ramo As String, ByVal txApolice As TextBox, ByVal apolice As String)
        ' Each key field gets focus and a DoEvents pump before it is filled, so the card's focus
        ' handlers for the field just left run in the card's order (number, company, ramo, policy)
        ' before the next value is typed; without the pump those handlers would not run between
        ' fields.
        tx.Focus() : Application.DoEvents()
        tx.Text = valor
        cbCompanhia.Focus() : Application.DoEvents()
        Producao.Escolher(cbCompanhia, companhia)
        cbRamo.Focus() : Application.DoEvents()
        Producao.Escolher(cbRamo, ramo)
        txApolice.Focus() : Application.DoEvents()
        txApolice.Text = apolice
        ' Moving focus back to the first field makes the policy box lose focus, so the card reacts
        ' to the complete key; without this step the last value is typed but never left.
        tx.Focus() : Application.DoEvents()
    End Sub

    ' The row of the list with keys ids, as "column=text; ...".
    Friend Shared Function Linha(ByVal lt As seguros.Lista, ByVal ids As String) As String
        ' Header captions are read once so that each subitem can be labelled with its column.
        Dim cab = lt.lvLista.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text).ToList
        For Each it As ListViewElemento In lt.lvLista.Items
            ' Rows without a key object are skipped; the comparison uses the row key's own pIDs, a
            ' "|"-joined string such as "SF|ATL|AUT|AU-1001|R-90001".
            If it.pIDs IsNot Nothing AndAlso CStr(it.pIDs.pIDs) = ids Then
                ' A row with more subitems than headers labels the extras "?": with three headers
                ' and four subitems the result ends "...; ?=text".
                Return String.Join("; ", Enumerable.Range(0, it.SubItems.Count).Select(Function(i) If(i < cab.Count, cab(i), "?") & "=" & it.SubItems(i).Text))
            End If
        Next
        ' A missing row yields "sem " plus the key, so an assertion on it fails and shows which
        ' key was absent instead of throwing.
        Return "sem " & ids
    End Function

    ''' <summary>
    ''' Reads the first column of the first row from the test database; Convert.ToString turns a
    ''' Nothing or DBNull result into "", so an absent row compares as an empty string.
    ''' </summary>
    Private Shared Function Valor(ByVal sql As String) As String
        Return Convert.ToString(Bd.Escalar(Programa.BaseTestes, sql))
    End Function

    ' Adds the named fields of the list's field library to its filter, as the user does on the
    ' "Filtro" tab, and runs it.
    Friend Shared Sub Colunas(ByVal lt As seguros.Lista, ByVal ParamArray nomes() As String)
        ' The filter is built in the list's support DataSet: "Biblioteca" holds the fields that
        ' can be chosen, and each row added to "Filtro" becomes one filter line.
        Dim ds As DataSet = lt.pFiltro.pDsApoio
        For Each nome In nomes
            Dim r As DataRow = ds.Tables("Filtro").NewRow()
            ' The field's id is looked up by its visible name; a name not in the library leaves
            ' Select empty and the (0) index throws.
            r("IDCampo") = ds.Tables("Biblioteca").Select("nome = '" & nome & "'")(0)("IDCampo")
            r("IDOperador") = 0 : r("texto") = "" : r("IDOrdem") = 0 : r("ou") = False
            ds.Tables("Filtro").Rows.Add(r)
        Next
        ' Running the filter reloads the list, so the added columns appear in the rows that Linha
        ' reads.
        Producao.Clicar(lt.btFiltrar)
    End Sub

    ' A new premium from the list's Novo: the tomador comes from the policy, the commission
    ' total follows each commission typed, the barcode and a document are kept; the list shows its
    ' debt and last collection from the views.
    <Fact>
    Public Sub PremioNovoComComissoesCodigoDeBarrasEDocumento()
        ' The test database is recreated through the wizard, so the demonstration rows the
        ' assertions rely on are not affected by what other tests changed.
        Programa.NovaBaseTestes()
        Dim erros As New List(Of String)
        Dim visto As New List(Of String)
        ' Sessao records every message box or error form in erros, which must stay empty here.
        Programa.Sessao(Sub(p)
                            Dim lt = Producao.Lista(p, p.menuPremios)
                            lt.btNovo.PerformClick()
                            Dim f = Producao.Janela(Of seguros.fichas.FichaPremio)(p)
                            ' Typing the keys of an existing policy is what fills lbTomador, which
                            ' is read next together with the card's mode.
                            Chaves(f.txIDRecibo, "R-90001", f.cbCompanhia, "ATL", f.cbRamo, "AUT", f.txIDApolice, "AU-1001")
                            visto.Add(f.lbTomador.Text & "|" & f.pModo.ToString)
                            Producao.Escolher(f.cbTipoRecibo, "ADI")
                            f.txPremioSimples.Text = "100" : f.txPremioComercial.Text = "110" : f.txPremioTotal.Text = "120"
                            f.txComissaoAngariacao.Text = "10"
                            ' The commission total is read after each commission: 10 alone, then
                            ' 10 + 2.5 = 12.5, showing it follows every change.
                            visto.Add(f.lbTotalComissoes.Text)
                            ' CStr(2.5) writes the decimal with the current culture's separator,
                            ' the same separator the card parses.
                            f.txComissaoCobranca.Text = CStr(2.5)
                            visto.Add(f.lbTotalComissoes.Text)
                            f.txCodBarras.Text = "9000100090001"
                            ' One row is added to the documents grid; it has to reach
                            ' recibosDocumentos on save for the final query to return a row.
                            Producao.NovaLinha(f.gdDocumentos.dgGrelha, "IDDocumento", "D1", "nome", "Aviso")
                            Producao.Clicar(f.btConfirmar)
                            ' The list is asked for again after the save, so the new receipt is
                            ' among its rows.
                            lt = Producao.Lista(p, p.menuPremios)
                            ' Both view-backed columns are added to the filter so that each row
                            ' read below carries them.
                            Colunas(lt, "Dt.Últ.Cobrança", "Em divida")
                            visto.Add(Linha(lt, "SF|ATL|AUT|AU-1001|R-90001"))
                            visto.Add(Linha(lt, "SF|ATL|MRH|MR-2001|R-20001"))
                        End Sub, erros)
        Assert.Empty(erros)
        Assert.Equal("João Manuel Silva|Adicionar", visto(0))
        ' Both sides pass through CDbl and ToString, so the label's own number format (trailing
        ' zeros, for instance) does not affect the comparison.
        Assert.Equal({CStr(10), CStr(12.5)}, {CDbl(visto(1)).ToString, CDbl(visto(2)).ToString})
        ' The new premium has no collection yet: its last-collection date is empty and its whole
        ' total of 120 is owed.
        Assert.EndsWith("Dt.Últ.Cobrança=; Em divida=" & Format(120, "N"), visto(3))
        ' The demonstration receipt R-20001 was last collected the day before today and still owes
        ' 80, formatted with "N" as the list shows it.
        Assert.EndsWith("Dt.Últ.Cobrança=" & Format(Date.Today.AddDays(-1), "d") & "; Em divida=" & Format(80, "N"), visto(4))
        ' The saved record joins receipt and document; 12.5 is the sum of the two commission
        ' columns (10 + 2.5), and 1 is the entity brought in by the policy.
        Assert.Equal("ADI/120/12.5/9000100090001/1/Aviso", Valor("SELECT CONCAT(r.IDTipoRecibo,'/',r.premioTotal,'/',r.comissaoAngariacao + r.comissaoCobranca,'/',r.codBarras,'/',r.IDEntidade,'/',d.nome) FROM recibos r JOIN recibosDocumentos d ON d.IDRecibo = r.IDRecibo WHERE r.IDRecibo='R-90001'"))
    End Sub

    ' A new refund from the Novo menu, saved and opened again from the list.
    <Fact>
    Public Sub EstornoNovo()
        Programa.NovaBaseTestes()
        Dim erros As New List(Of String)
        Dim visto As String = ""
        Programa.Sessao(Sub(p)
                            ' The refund card is opened from the main menu's Novo entry instead of
                            ' from a list.
                            p.miNovoEstorno.PerformClick()
                            Dim f = Producao.Janela(Of seguros.fichas.FichaEstorno)(p)
                            Chaves(f.txIDEstorno, "E-90001", f.cbCompanhia, "ATL", f.cbRamo, "MRH", f.txIDApolice, "MR-2001")
                            Producao.Escolher(f.cbTipoEstorno, "EST")
                            Producao.Escolher(f.cbMotivoEstorno, "DUP")
                            f.txPremioTotal.Text = "30" : f.txComissaoAngariacao.Text = "3"
                            Producao.Clicar(f.btConfirmar)
                            ' Opening the saved refund from its list reloads card f, whose mode
                            ' becomes Actualizar and whose fields are read back from the database.
                            Producao.Abrir(Producao.Lista(p, p.menuEstornos), "SF|ATL|MRH|MR-2001|E-90001")
                            visto = f.pModo.ToString & "|" & f.lbTomador.Text & "|" & f.cbMotivoEstorno.mValor1SeleccionadoStr & "|" & CDbl(f.lbTotalComissoes.Text)
                        End Sub, erros)
        Assert.Empty(erros)
        Assert.Equal("Actualizar|Maria Teresa Santos|DUP|3", visto)
        ' The stored total, entity and type confirm the save; entity 2 comes from the policy
        ' MR-2001.
        Assert.Equal("30/2/EST", Valor("SELECT CONCAT(premioTotal,'/',IDEntidade,'/',IDTipoEstorno) FROM estornos WHERE IDEstorno='E-90001'"))
    End Sub

    ' A new claim receipt tied to a claim report; "Ver ficha da participação" opens that report
    ' (and asks for one when none is given), "Lista de participações" opens their list.
    <Fact>
    Public Sub SinistroNovoComParticipacao()
        Programa.NovaBaseTestes()
        Dim erros As New List(Of String)
        Dim visto As New List(Of String)
        Programa.Sessao(Sub(p)
                            Dim lt = Producao.Lista(p, p.menuSinistros)
                            lt.btNovo.PerformClick()
                            Dim f = Producao.Janela(Of seguros.fichas.FichaSinistro)(p)
                            ' Pressing "Ver ficha da participação" before any report is identified
                            ' raises the message expected as the only entry of erros.
                            Producao.Clicar(f.btFichaParticipacao)
                            Chaves(f.txIDSinistro, "S-90001", f.cbCompanhia, "ATL", f.cbRamo, "AUT", f.txIDApolice, "AU-1001")
                            Producao.Escolher(f.cbTipoSinistro, "IND")
                            Producao.Escolher(f.cbMotivoSinistro, "DM")
                            f.txPremioTotal.Text = "500"
                            f.txIDParticipacao.Text = "PA-1001"
                            Producao.Clicar(f.btConfirmar)
                            ' Reopening the saved claim loads it into f, so the second click opens
                            ' the report stored with it.
                            Producao.Abrir(Producao.Lista(p, p.menuSinistros), "SF|ATL|AUT|AU-1001|S-90001")
                            Producao.Clicar(f.btFichaParticipacao)
                            Dim fp = Producao.Janela(Of seguros.fichas.FichaParticipacao)(p)
                            visto.Add(fp.txIDParticipacao.Text & "|" & fp.pModo.ToString & "|" & fp.lbTomador.Text)
                            ' The claim card is activated again so the next button acts on it and
                            ' not on the report card that is now active.
                            f.Activate()
                            Producao.Clicar(f.btListaParticipacoes)
                            ' The report list opened by the button is the active child; its keys
                            ' are read in the list's own order.
                            visto.Add(Producao.Ids(CType(p.ActiveMdiChild, seguros.Lista)))
                        End Sub, erros)
        Assert.Equal({"Tem de identificar uma participação"}, erros)
        ' Both demonstration reports are listed, PA-2001 before PA-1001, in the list's order.
        Assert.Equal({"PA-1001|Actualizar|João Manuel Silva", "SF|ATL|MRH|MR-2001|PA-2001,SF|ATL|AUT|AU-1001|PA-1001"}, visto)
        Assert.Equal("500/1/PA-1001/IND", Valor("SELECT CONCAT(premioTotal,'/',IDEntidade,'/',IDParticipacao,'/',IDTipoSinistro) FROM sinistros WHERE IDSinistro='S-90001'"))
    End Sub

    ''' <summary>
    ''' Summarises the collection card as code|policy|collection|amount|tomador|mode; the amount
    ''' passes through CDbl so formatting does not matter, and an empty amount stays empty.
    ''' </summary>
    Private Shared Function Cobranca(ByVal c As seguros.fichas.Cobrar) As String
        Return c.txIDCodigo.Text & "|" & c.txIDApolice.Text & "|" & c.cbIDCobranca.Text & "|" & If(c.txValor.Text = "", "", CStr(CDbl(c.txValor.Text))) & "|" & c.lbTomador.Text & "|" & c.pModo.ToString
    End Function

    ' "Cobrar" on the premium's card proposes collection 1 for what is owed; a second one is
    ' found by scanning the receipt's barcode; the debt view then shows the receipt paid; an
    ' existing collection opens from its list and is changed, "Ver ficha" opens the receipt; the
    ' three lists show them, and the
    ' premium list's "Cobranças" (related records) shows the receipt's own.
    <Fact>
    Public Sub CobrarPremioPeloCartaoEPeloCodigoDeBarras()
        Programa.NovaBaseTestes()
        Dim erros As New List(Of String)
        Dim visto As New List(Of String)
        Programa.Sessao(Sub(p)
                            Producao.Abrir(Producao.Lista(p, p.menuPremios), "SF|HOR|ATR|AT-3001|R-30001")
                            Producao.Clicar(Producao.Janela(Of seguros.fichas.FichaPremio)(p).btCobrar)
                            Dim c = Producao.Janela(Of seguros.fichas.Cobrar)(p)
                            ' The title is kept together with the proposal: collection 1 for the
                            ' 620 owed.
                            visto.Add(c.Text & "|" & Cobranca(c))
                            c.txValor.Text = "600"
                            Producao.Escolher(c.cbTipoCobranca, "MB")
                            Producao.Clicar(c.btConfirmar)
                            ' After 600 of 620 is paid, the debt view shows 20 left.
                            visto.Add(Valor("SELECT divida FROM v_premiosDivida WHERE IDRecibo='R-30001'"))
                            ' The barcode field gets focus first, as when a reader types into it,
                            ' and CodigoLido then sends the Enter.
                            c.txCodBarras.Focus()
                            c.txCodBarras.Text = "3000100030001"
                            CodigoLido(c)
                            ' The barcode lookup proposes collection 2 of the same receipt for the
                            ' remaining 20.
                            visto.Add(Cobranca(c))
                            Producao.Clicar(c.btConfirmar)
                            ' With both collections saved, the views show a debt of 0 and today's
                            ' date, compared in yyyy-MM-dd form.
                            visto.Add(Valor("SELECT CONCAT(d.divida,'/',DATE(u.dtCobranca)) FROM v_premiosDivida d JOIN v_recibosUltimaCobranca u ON u.IDRecibo = d.IDRecibo WHERE d.IDRecibo='R-30001'"))
                            Dim lt = Producao.Lista(p, p.MenuCobrancasPremios)
                            ' The key ending in |1 opens the first collection, which loads into
                            ' card c in Actualizar mode, still at 600 and with its payment type.
                            Producao.Abrir(lt, "SF|HOR|ATR|AT-3001|R-30001|1")
                            visto.Add(Cobranca(c) & "|" & c.cbTipoCobranca.mValor1SeleccionadoStr)
                            c.txValor.Text = "610"
                            ' Collection 1 is saved as 610; the final query expects 1:610 and
                            ' 2:20.
                            Producao.Clicar(c.btConfirmar)
                            Producao.Abrir(lt, "SF|HOR|ATR|AT-3001|R-30001|2")
                            ' "Ver ficha" on collection 2 opens its receipt's card, which becomes
                            ' the active child.
                            Producao.Clicar(c.btFicha)
                            visto.Add(p.ActiveMdiChild.GetType.Name & "|" & Producao.Janela(Of seguros.fichas.FichaPremio)(p).txIDRecibo.Text)
                            ' Premiums, refunds and claims each have their own collection list;
                            ' each is opened in turn and its keys are kept.
                            For Each m In {p.MenuCobrancasPremios, p.MenuCobrancasEstornos, p.MenuCobrancasSinistros}
                                visto.Add(Producao.Ids(Producao.Lista(p, m)))
                            Next
                            lt = Producao.Lista(p, p.menuPremios)
                            Producao.Abrir(lt, "SF|HOR|ATR|AT-3001|R-30001")
                            ' The premium list's Cobranças shows only the collections of the
                            ' selected receipt, which are R-30001's two.
                            lt.miCobrancas.PerformClick()
                            Application.DoEvents()
                            visto.Add(Producao.Ids(CType(p.ActiveMdiChild, seguros.Lista)))
                        End Sub, erros)
        Assert.Empty(erros)
        ' The expected sequence traces the amounts: a proposal of 620, 20 owed after 600 is paid,
        ' a second proposal of 20, 0 owed, then collection 1 reopened at 600.
        Assert.Equal({"Cobrança de Prémio|R-30001|AT-3001|1|620|Padaria Central, Lda.|Adicionar", "20",
                      "R-30001|AT-3001|2|20|Padaria Central, Lda.|Adicionar", "0/" & Date.Today.ToString("yyyy-MM-dd"),
                      "R-30001|AT-3001|1|600|Padaria Central, Lda.|Actualizar|MB", "FichaPremio|R-30001",
                      "SF|ATL|AUT|AU-1001|R-10001|1,SF|HOR|ATR|AT-3001|R-30001|1,SF|HOR|ATR|AT-3001|R-30001|2,SF|ATL|MRH|MR-2001|R-20001|1,SF|MUT|VID|VI-5001|R-50001|1",
                      "SF|ATL|AUT|AU-1001|E-10001|1", "SF|ATL|AUT|AU-1001|S-10001|1", "SF|HOR|ATR|AT-3001|R-30001|1,SF|HOR|ATR|AT-3001|R-30001|2"}, visto)
        ' ORDER BY inside GROUP_CONCAT puts the collections in number order, so the string is
        ' stable.
        Assert.Equal("1:610,2:20", Valor("SELECT GROUP_CONCAT(CONCAT(IDCobranca,':',valor) ORDER BY IDCobranca) FROM recibosCobrancas WHERE IDRecibo='R-30001'"))
    End Sub

    ' The barcode reader's Enter on the collection card.
    Private Shared Sub CodigoLido(ByVal c As seguros.fichas.Cobrar)
        ' The card's private key handler is called by reflection with an Enter key, which stands
        ' for the reader's final key; if the handler is renamed, GetMethod returns Nothing and the
        ' call fails.
        c.GetType.GetMethod("txCodBarras_KeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {c.txCodBarras, New KeyEventArgs(Keys.Enter)})
        ' The pump lets whatever the handler queued run before the card is read.
        Application.DoEvents()
    End Sub

    ' Collection lookups: an unknown barcode is reported and leaves a blank card; a refund of a
    ' rescinded policy (the user is warned and may go on) and a claim receipt are collected in full.
    <Fact>
    Public Sub CobrarEstornoESinistroEDocumentoDesconhecido()
        Programa.NovaBaseTestes()
        Dim erros As New List(Of String)
        Dim visto As New List(Of String)
        Programa.Sessao(Sub(p)
                            Dim lt = Producao.Lista(p, p.MenuCobrancasEstornos)
                            lt.btNovo.PerformClick()
                            Dim c = Producao.Janela(Of seguros.fichas.Cobrar)(p)
                            visto.Add(c.Text)
                            ' An unknown barcode brings the program's error form, recorded by
                            ' Sessao, and leaves the card blank with collection "Nova".
                            c.txCodBarras.Text = "0000000000000"
                            CodigoLido(c)
                            visto.Add(Cobranca(c))
                            ' The refund's policy is rescinded; the warning is answered by the
                            ' session and the card proposes collection 1 for 30.
                            Chaves(c.txIDCodigo, "E-30001", c.cbCompanhia, "HOR", c.cbRamo, "AUT", c.txIDApolice, "AU-3002")
                            visto.Add(Cobranca(c))
                            Producao.Clicar(c.btConfirmar)
                            ' Cobrar on the claim card reuses card c, and its title changes to the
                            ' claim one.
                            Producao.Abrir(Producao.Lista(p, p.menuSinistros), "SF|ATL|MRH|MR-2001|S-20001")
                            Producao.Clicar(Producao.Janela(Of seguros.fichas.FichaSinistro)(p).btCobrar)
                            visto.Add(c.Text & "|" & Cobranca(c))
                            Producao.Clicar(c.btConfirmar)
                        End Sub, erros)
        ' Three entries: the error form for the barcode, then the rescinded-policy warning twice,
        ' which Distinct reduces to one.
        Assert.Equal(3, erros.Count)
        Assert.StartsWith("Erro: Registo não encontrado | Pode criar novo", erros(0))
        Assert.Equal({"Esta apólice está rescindida, no entanto pode continuar"}, erros.Skip(1).Distinct)
        Assert.Equal("Cobrança de Estorno", visto(0))
        Assert.Equal("||Nova|||Adicionar", visto(1))
        Assert.Equal("E-30001|AU-3002|1|30|Carlos Alberto Ferreira|Adicionar", visto(2))
        Assert.StartsWith("Cobrança de Sinistro|S-20001|MR-2001|1|", visto(3))
        ' Both documents are collected in full, so both debt views show 0.
        Assert.Equal("0", Valor("SELECT divida FROM v_estornosDivida WHERE IDEstorno='E-30001'"))
        Assert.Equal("0", Valor("SELECT divida FROM v_sinistrosDivida WHERE IDSinistro='S-20001'"))
    End Sub

    ' "Devolver" on the premium's and claim receipt's cards, and Novo > Devolução with the
    ' document switched to Estorno, return them to the company: each is archived (its card can no
    ' longer be saved) and shows in its returns list, which opens the return again ("Ver ficha"
    ' then opens the receipt).
    <Fact>
    Public Sub DevolverPremioEstornoESinistro()
        Programa.NovaBaseTestes()
        Dim erros As New List(Of String)
        Dim visto As New List(Of String)
        Programa.Sessao(Sub(p)
                            Producao.Abrir(Producao.Lista(p, p.menuPremios), "SF|HOR|ATR|AT-3001|R-30001")
                            Dim fp = Producao.Janela(Of seguros.fichas.FichaPremio)(p)
                            ' "Devolver" on the premium card opens the return card filled with
                            ' receipt, policy and tomador.
                            Producao.Clicar(fp.btDevolver)
                            Dim d = Producao.Janela(Of seguros.fichas.Devolver)(p)
                            visto.Add(d.Text & "|" & d.txIDCodigo.Text & "|" & d.txIDApolice.Text & "|" & d.lbTomador.Text)
                            Producao.Escolher(d.cbMotivo, "FPG")
                            Producao.Clicar(d.btConfirmar)
                            ' The premium card is refreshed so it shows the archived state:
                            ' lbArquivado visible and Confirmar disabled.
                            fp.Activate()
                            Producao.Clicar(fp.btActualizar)
                            visto.Add(fp.lbArquivado.Visible & "|" & fp.btConfirmar.Enabled)
                            p.miNovoDevolucao.PerformClick()
                            ' Novo > Devolução reuses card d; index 3 of cbDocumento is the
                            ' Estorno entry here, so reordering that list would change the
                            ' document type.
                            d.cbDocumento.SelectedIndex = 3
                            Chaves(d.txIDCodigo, "E-10001", d.cbCompanhia, "ATL", d.cbRamo, "AUT", d.txIDApolice, "AU-1001")
                            ' The reason list's query is read to show that refund returns use the
                            ' same reasons.
                            visto.Add(d.Text & "|" & d.lbTomador.Text & "|" & d.cbMotivo.pSelectSQL.Trim)
                            Producao.Clicar(d.btConfirmar)
                            Producao.Abrir(Producao.Lista(p, p.menuSinistros), "SF|ATL|AUT|AU-1001|S-10001")
                            ' The claim card's Devolver loads S-10001 into the same return card.
                            Producao.Clicar(Producao.Janela(Of seguros.fichas.FichaSinistro)(p).btDevolver)
                            visto.Add(d.Text & "|" & d.txIDCodigo.Text)
                            Producao.Clicar(d.btConfirmar)
                            ' Each returns list shows what was returned; the premium list also
                            ' holds the demonstration return R-30002.
                            For Each m In {p.MenuRecibosDevolucoes, p.MenuEstornosDevolucoes, p.MenuSinistrosDevolucoes}
                                visto.Add(Producao.Ids(Producao.Lista(p, m)))
                            Next
                            ' Reopening the premium's return puts d in Actualizar with its saved
                            ' reason, and "Ver ficha" then opens the premium card.
                            Producao.Abrir(Producao.Lista(p, p.MenuRecibosDevolucoes), "SF|HOR|ATR|AT-3001|R-30001")
                            Producao.Clicar(d.btFicha)
                            visto.Add(d.pModo.ToString & "|" & d.cbMotivo.mValor1SeleccionadoStr & "|" & p.ActiveMdiChild.GetType.Name)
                        End Sub, erros)
        Assert.Empty(erros)
        Assert.Equal({"Devolução de Prémio|R-30001|AT-3001|Padaria Central, Lda.", "True|False", "Devolução de Estorno|João Manuel Silva|SELECT IDMotivoDevolucao, nome FROM motivosDevolucoes", "Devolução de Sinistro|S-10001",
                      "SF|HOR|ATR|AT-3001|R-30001,SF|HOR|AUT|AU-3002|R-30002", "SF|ATL|AUT|AU-1001|E-10001", "SF|ATL|AUT|AU-1001|S-10001", "Actualizar|FPG|FichaPremio"}, visto)
        ' All three documents are stored as archived (1), and the return keeps the reason FPG.
        Assert.Equal("FPG/1/1/1", Valor("SELECT CONCAT(d.IDMotivoDevolucao,'/',r.arquivado,'/',(SELECT arquivado FROM estornos WHERE IDEstorno='E-10001'),'/',(SELECT arquivado FROM sinistros WHERE IDSinistro='S-10001')) FROM recibosDevolucoes d JOIN recibos r ON r.IDRecibo = d.IDRecibo WHERE d.IDRecibo='R-30001'"))
    End Sub

    ' A new claim report with an injured party and a document, listed under "sinistrados em
    ' participações" and opened again with its grid.
    <Fact>
    Public Sub ParticipacaoNovaComSinistrados()
        Programa.NovaBaseTestes()
        Dim erros As New List(Of String)
        Dim visto As New List(Of String)
        Programa.Sessao(Sub(p)
                            Dim lt = Producao.Lista(p, p.menuParticipacoes)
                            lt.btNovo.PerformClick()
                            Dim f = Producao.Janela(Of seguros.fichas.FichaParticipacao)(p)
                            ' The keys of an existing policy fill the tomador before the rest of
                            ' the card is typed.
                            Chaves(f.txIDParticipacao, "PA-9001", f.cbCompanhia, "HOR", f.cbRamo, "ATR", f.txIDApolice, "AT-3001")
                            visto.Add(f.lbTomador.Text & "|" & f.pModo.ToString)
                            Producao.Escolher(f.cbTipoParticipacao, "ATR")
                            Producao.Escolher(f.cbMotivoParticipacao, "QUE")
                            ' The date is written in the current culture's short format, which the
                            ' card parses; the database returns it in yyyy-MM-dd.
                            f.txDtSinistro.Text = Format(New Date(2026, 12, 10), "d")
                            ' The injured-party row carries only an id and a description; its name
                            ' is read after the report is reopened.
                            Producao.NovaLinha(f.dgSinistrados, "IDSinistrado", 1, "descricao", "Empregado de balcão")
                            Producao.NovaLinha(f.gdDocumentos.dgGrelha, "IDDocumento", "D1", "nome", "Relatório médico")
                            Producao.Clicar(f.btConfirmar)
                            lt = Producao.Lista(p, p.miSinistradosParticipacoes)
                            visto.Add(Producao.Ids(lt))
                            Producao.Abrir(lt, "SF|HOR|ATR|AT-3001|PA-9001")
                            ' After reopening, the grid's DataSource is a DataTable whose
                            ' sinistradoNome column holds the party's name loaded with the report.
                            Dim ts As DataTable = CType(f.dgSinistrados.DataSource, DataTable)
                            visto.Add(f.pModo.ToString & "|" & ts.Rows.Count & "|" & ts.Rows(0)("sinistradoNome").ToString)
                        End Sub, erros)
        Assert.Empty(erros)
        ' The list's order is not asserted, so its keys are split, sorted and joined again before
        ' the comparison.
        Assert.Equal({"Padaria Central, Lda.|Adicionar", "SF|ATL|AUT|AU-1001|PA-1001,SF|ATL|MRH|MR-2001|PA-2001,SF|HOR|ATR|AT-3001|PA-9001", "Actualizar|1|Rui Pedro Costa"},
                     {visto(0), String.Join(",", visto(1).Split(","c).OrderBy(Function(x) x)), visto(2)})
        ' The inner joins return a row only if the report, the injured party and the document were
        ' all saved; entity 3 comes from the policy.
        Assert.Equal("3/2026-12-10/ATR/Empregado de balcão/Relatório médico", Valor("SELECT CONCAT(p.IDEntidade,'/',DATE(p.dtSinistro),'/',p.IDTipoParticipacao,'/',s.descricao,'/',d.nome) FROM participacoes p JOIN participacoes_sinistrados s ON s.IDParticipacao = p.IDParticipacao JOIN participacoesDocumentos d ON d.IDParticipacao = p.IDParticipacao WHERE p.IDParticipacao='PA-9001'"))
    End Sub

End Class
