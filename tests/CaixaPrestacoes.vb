Imports System.Windows.Forms
Imports Xunit

' Cash, the daily cash sheet, statements of account to the companies, company
' receipts and the import from company files, as their user runs them.
Public Class CaixaPrestacoes

    ''' <summary>
    ''' xUnit builds a new instance of this class for each Fact. NovaBaseTestes therefore gives
    ''' every test a freshly seeded test database.
    ''' </summary>
    Public Sub New()
        Programa.NovaBaseTestes()
    End Sub

    ' Novo > Caixa, a company chosen (F2 and a pick), the movement filled in and confirmed;
    ' then the same movement opened from the Caixa list, changed and confirmed.
    <Fact>
    Public Sub CaixaNovaEActualizada()
        ' erros collects the texts of the messages shown during the session, and the assertions
        ' after the session check them.
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            ' The menu item opens the cash movement window as a child of the main
                            ' window. Janela then finds it.
                            p.miNovoCaixa.PerformClick()
                            Dim f As seguros.fichas.Caixa = Janela(Of seguros.fichas.Caixa)(p)
                            Companhia(f.cbCompanhia, "HOR")
                            ' The next free number for HOR is 2, because the seed already holds
                            ' movement 1 for that company.
                            Assert.Equal("2", f.cbIDCaixa.Text)
                            f.txDescricao.Text = "Selos"
                            f.txDebito.Text = "7"
                            f.txCredito.Text = "0"
                            ' The documents grid is bound to a DataTable. Adding a row to that
                            ' table is how a document is typed in.
                            Dim doc As DataRow = Documentos(f.gdDocumentos).NewRow
                            doc("IDDocumento") = "D1"
                            doc("nome") = "Talão"
                            Documentos(f.gdDocumentos).Rows.Add(doc)
                            f.btConfirmar.PerformClick()

                            ' The Caixa list is opened while the movement window stays open.
                            p.menuCaixa.PerformClick()
                            Dim l As seguros.Lista = Janela(Of seguros.Lista)(p)
                            ' List keys read agent|company|number.
                            Seleccionar(l.lvLista, "SF|HOR|2")
                            l.btPropriedades.PerformClick()
                            ' The assertions read f, so Propriedades loads the saved movement into
                            ' the movement window that is already open, together with its
                            ' document.
                            Assert.Equal("Selos", f.txDescricao.Text)
                            Assert.Equal(1, Documentos(f.gdDocumentos).Rows.Count)
                            f.txDescricao.Text = "Selos de correio"
                            f.btConfirmar.PerformClick()
                        End Sub, erros)
        Assert.Empty(erros)
        ' The change made through the window has to reach the caixa table. The document has to
        ' reach caixaDocumentos under the same company and number.
        Assert.Equal("Selos de correio", Bd.Escalar(Programa.BaseTestes, "SELECT descricao FROM caixa WHERE IDCompanhia = 'HOR' AND IDCaixa = 2"))
        Assert.Equal("Talão", Bd.Escalar(Programa.BaseTestes, "SELECT nome FROM caixaDocumentos WHERE IDCompanhia = 'HOR' AND IDCaixa = 2 AND IDDocumento = 'D1'"))
    End Sub

    ' Análise > Folha de caixa for today: the totals, the four lists, a cash movement opened,
    ' a new one, one deleted, the list exported, printed and a letter.
    <Fact>
    Public Sub FolhaDeCaixa()
        Dim erros As New List(Of String)
        Dim formas As New List(Of String)
        ' The export goes to a fixed file in the temporary folder. It is deleted first, so the
        ' read at the end only sees what this run wrote.
        Dim exportado As String = IO.Path.Combine(IO.Path.GetTempPath, "folhaCaixa.txt")
        IO.File.Delete(exportado)
        Programa.Sessao(Sub(p)
                            ' The watcher handles dialogs as they appear. The file dialog gets the
                            ' export path, the report dialog is printed and the mail merge is
                            ' closed. Every form type it sees is recorded in formas.
                            Ui.Vigiar(Sub(d)
                                          If Not formas.Contains(d.GetType.FullName) Then formas.Add(d.GetType.FullName)
                                          If d.GetType.Name = "DialogForm" Then
                                              Ficheiro(d, exportado)
                                          ElseIf TypeOf d Is seguros.Apoio.relatorios Then
                                              CType(d, seguros.Apoio.relatorios).btImprimir.PerformClick()
                                          ElseIf TypeOf d Is seguros.Apoio.mailMerge Then
                                              d.Close()
                                          End If
                                      End Sub)
                            p.menuFolhaCaixa.PerformClick()
                            Dim f As seguros.FolhaCaixa = Janela(Of seguros.FolhaCaixa)(p)
                            ' The day's totals are debit 362.9 and credit 795. Net is 362.9 − 795
                            ' = −432.1, and total is 362.9 + 795 = 1157.9.
                            Assert.Equal({362.9D, 795D, -432.1D, 1157.9D}, {CDec(f.lbDebito.Text), CDec(f.lbCredito.Text), CDec(f.lbLiquido.Text), CDec(f.lbTotal.Text)})
                            ' The sheet opens on the premiums list. Each radio button switches the
                            ' list, and Linhas leaves out the totals rows.
                            Assert.Equal(1, Linhas(f.lvLista))
                            f.rbEstornos.Checked = True
                            Assert.Equal(1, Linhas(f.lvLista))
                            f.rbSinistros.Checked = True
                            Assert.Equal(1, Linhas(f.lvLista))
                            f.rbCaixa.Checked = True
                            Assert.Equal(2, Linhas(f.lvLista))
                            ' The HOR cash movement 1 is opened from the sheet, in its own
                            ' movement window.
                            Seleccionar(f.lvLista, "SF|HOR|1")
                            f.btPropriedades.PerformClick()
                            Dim c As seguros.fichas.Caixa = Janela(Of seguros.fichas.Caixa)(p)
                            Assert.Equal("Adiantamento de comissões", c.txDescricao.Text)
                            ' The delete confirmation is answered Yes through resposta. Credit
                            ' falls from 795 to 645, so the deleted movement carried the 150
                            ' credit.
                            f.btApagar.PerformClick()
                            Assert.Equal(645D, CDec(f.lbCredito.Text))
                            f.rbCaixa.Checked = True
                            ' Novo reuses the open movement window and clears it, so its number
                            ' goes back to 0.
                            f.btNovo.PerformClick()
                            Assert.Equal(0L, c.pIDCaixa)
                            ' Carta opens the mail merge window. The watcher closes it, and formas
                            ' must contain its type.
                            f.btCarta.PerformClick()
                            ' The text export opens the file dialog, which the watcher answers
                            ' with the temporary path.
                            f.miExportarTexto.PerformClick()
                            f.btImprimir.PerformClick()
                            ' Printing opens the print window with the cash sheet report, for
                            ' agent SF and today's date.
                            Dim r As seguros.Impressao = Janela(Of seguros.Impressao)(p)
                            Assert.EndsWith("folhaCaixa.rpt", r.pRelatorioFicheiro)
                            Assert.Equal({"SF", Today}, {r.pParametros("IDAgente"), r.pParametros("dtFolhaCaixa")})
                        End Sub, erros, resposta:=DialogResult.Yes)
        ' The reports are made for the quick demonstration database's name, and the print warns.
        Assert.Equal(2, erros.Count)
        ' The first message is the delete confirmation for the single selected movement.
        Assert.Equal("Quer mesmo apagar 1 registos?", erros(0))
        Assert.StartsWith("A sua base de dados não se chama", erros(1))
        Assert.Contains("seguros.Apoio.mailMerge", formas)
        ' The exported text is comma separated and holds the description of a listed movement.
        Assert.Contains(",Portes de correio das apólices,", IO.File.ReadAllText(exportado))
        ' The HOR movement was deleted and the blank one was never confirmed, so HOR has no cash
        ' movements left.
        Assert.Equal(0, Bd.Escalar(Programa.BaseTestes, "SELECT COUNT(*) FROM caixa WHERE IDCompanhia = 'HOR'"))
    End Sub

    ' Novo > Prestação de contas for Horizonte: the documents marked for the next statement,
    ' the stamp duty, Confirmar (the documents go into statement 1 and are archived), "Recibo" (in
    ' the company receipt window already open).
    <Fact>
    Public Sub PrestacaoNova()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            p.miNovoPrestacaoContas.PerformClick()
                            Dim f As seguros.fichas.FichaPrestacao = Janela(Of seguros.fichas.FichaPrestacao)(p)
                            Companhia(f.cbCompanhia, "HOR")
                            ' HOR has no statement yet, so the next number proposed is 1.
                            Assert.Equal("1", f.cbIDPrestacao.Text)
                            ' Ticking the cash option keeps the one receipt and adds the one cash
                            ' document to its own list.
                            Assert.Equal(1, Linhas(f.lvRecibos))
                            f.rbCaixa.Checked = True
                            Assert.Equal(1, Linhas(f.lvRecibos))
                            Assert.Equal(1, Linhas(f.lvDocumentos))
                            ' R-30001: 620 to the company, 67.5 commission (5% stamp duty on it, to the cent), 150 cash credit.
                            Assert.Equal({620D, 67.5D, 150D, 3.38D}, {CDec(f.lbPremiosCom.Text), CDec(f.lbPremiosMed.Text), CDec(f.lbCaixaMed.Text), CDec(f.txImpSeloReter.Text)})
                            ' The amount to return enters the mediator's side of the totals.
                            f.txImpSeloDevolver.Text = "1"
                            ' Company total is 620 + 3.38 = 623.38. Mediator total is 67.5 + 150 +
                            ' 1 = 218.5. Net is 623.38 − 218.5 = 404.88.
                            Assert.Equal({623.38D, 218.5D, 404.88D}, {CDec(f.lbTotalCom.Text), CDec(f.lbTotalMed.Text), CDec(f.lbLiquido.Text)})
                            ' The confirmation is answered Yes and the statement is saved. The
                            ' window stays open, now in update mode.
                            f.btConfirmar.PerformClick()
                            Assert.Equal(seguros.ModoEdicao.Actualizar, f.pModo)
                            ' A saved company receipt is open: "Recibo" turns that window into the new one.
                            p.menuReciboCompanhia.PerformClick()
                            Seleccionar(Janela(Of seguros.Lista)(p).lvLista, "SF||1")
                            Janela(Of seguros.Lista)(p).btPropriedades.PerformClick()
                            Dim aberto As seguros.fichas.ReciboCompanhia = Janela(Of seguros.fichas.ReciboCompanhia)(p)
                            f.BringToFront()
                            ' Recibo is pressed on the statement window, which has been brought
                            ' back to the front.
                            f.btRecibo.PerformClick()
                            Dim r As seguros.fichas.ReciboCompanhia = Janela(Of seguros.fichas.ReciboCompanhia)(p)
                            ' No second receipt window opens: the one already open is reused.
                            Assert.Same(aberto, r)
                            Assert.Equal("HOR", r.cbCompanhia.mValor1SeleccionadoStr)
                            ' The receipt takes the 67.5 commission. Its stamp duty is 3.38 − 1 =
                            ' 2.38.
                            Assert.Equal({67.5D, 2.38D}, {CDec(r.txIliquido.Text), CDec(r.txImpostoSelo.Text)})
                        End Sub, erros, resposta:=DialogResult.Yes)
        ' Besides the Yes answer, the messages are the creation question and the note about
        ' printing and about the Recibo button.
        Assert.Equal({"Criar a prestação de contas? Os recibos serão arquivados.", _
                      "Pode imprimir a prestação com o botão ""Imprimir"" e criar o recibo de comissões, utilize o botão ""Recibo"""}, erros)
        ' The saved statement keeps both stamp duty figures.
        Assert.Equal(1, CInt(Bd.Escalar(Programa.BaseTestes, "SELECT COUNT(*) FROM prestacao WHERE IDCompanhia = 'HOR' AND IDPrestacao = 1 AND impSeloReter = 3.38 AND impSeloDevolver = 1")))
        ' R-30001 is linked to statement 1 and is now archived.
        Assert.Equal(1, CInt(Bd.Escalar(Programa.BaseTestes, "SELECT COUNT(*) FROM recibosPrestacao r INNER JOIN recibos ON r.IDRecibo = recibos.IDRecibo WHERE r.IDPrestacao = 1 AND r.IDRecibo = 'R-30001' AND recibos.arquivado = 1")))
        ' The HOR cash movement 1 is linked to the same statement.
        Assert.Equal(1, CInt(Bd.Escalar(Programa.BaseTestes, "SELECT COUNT(*) FROM caixaPrestacao WHERE IDCompanhia = 'HOR' AND IDCaixa = 1 AND IDPrestacao = 1")))
    End Sub

    ' Statement 1 of Mútua do Centro opened from the Prestações list (prestacaoAntiga), a
    ' document of it opened, printed and changed.
    <Fact>
    Public Sub PrestacaoAntiga()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            ' Report dialogs opened by printing are printed at once.
                            Ui.Vigiar(Sub(d)
                                          If TypeOf d Is seguros.Apoio.relatorios Then CType(d, seguros.Apoio.relatorios).btImprimir.PerformClick()
                                      End Sub)
                            p.menuPrestacao.PerformClick()
                            Dim l As seguros.Lista = Janela(Of seguros.Lista)(p)
                            ' Statement keys read agent|company|number|series.
                            Seleccionar(l.lvLista, "SF|MUT|1|Normais")
                            l.btPropriedades.PerformClick()
                            Dim f As seguros.fichas.FichaPrestacao = Janela(Of seguros.fichas.FichaPrestacao)(p)
                            Assert.Equal({"1", "MUT"}, {f.cbIDPrestacao.Text, f.cbCompanhia.mValor1SeleccionadoStr})
                            ' The third column of the receipts list holds the receipt number.
                            Assert.Equal("R-50001", f.lvRecibos.Items(0).SubItems(2).Text)
                            Assert.Equal({95D, 13.5D, 20D}, {CDec(f.lbPremiosCom.Text), CDec(f.lbPremiosMed.Text), CDec(f.lbCaixaCom.Text)})
                            ' The receipts tab is shown and its first row is selected before
                            ' Propriedades, so the premium window opens for that receipt.
                            f.tcTabulador.SelectedTab = f.tbRecibos
                            f.lvRecibos.Items(0).Selected = True
                            f.miPropriedades.PerformClick()
                            Assert.Equal("R-50001", Janela(Of seguros.fichas.FichaPremio)(p).pIDRecibo)
                            ' The print window filters the report by this statement's number.
                            f.btImprimir.PerformClick()
                            Dim r As seguros.Impressao = Janela(Of seguros.Impressao)(p)
                            Assert.Contains("{prestacao.IDPrestacao} = 1", r.pWhereCrystal)
                            ' Confirmar on an existing statement saves the observation typed.
                            f.txObservacoes.Text = "Conferida"
                            f.btConfirmar.PerformClick()
                        End Sub, erros, resposta:=DialogResult.Yes)
        ' The only message expected is the database-name warning raised by printing.
        Assert.Single(erros, Function(e) e.StartsWith("A sua base de dados não se chama"))
        Assert.Equal("Conferida", Bd.Escalar(Programa.BaseTestes, "SELECT observacoes FROM prestacao WHERE IDCompanhia = 'MUT' AND IDPrestacao = 1"))
    End Sub

    ' "Incluir na próxima prestação" from the Prémios, Estornos, Sinistros and Caixa lists,
    ' and "Retirar da próxima prestação" from the Prémios list.
    <Fact>
    Public Sub ProximaPrestacao()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            ' The Prémios, Estornos, Sinistros and Caixa lists are opened in turn.
                            ' Incluir is clicked on each, and the confirmation is answered Yes
                            ' through resposta.
                            For Each l In {AbrirLista(p, p.menuPremios, "SF|ATL|AUT|AU-1001|R-10001"), AbrirLista(p, p.menuEstornos, "SF|ATL|AUT|AU-1001|E-10001"), _
                                           AbrirLista(p, p.menuSinistros, "SF|ATL|AUT|AU-1001|S-10001"), AbrirLista(p, p.menuCaixa, "SF|ATL|1")}
                                l.miIncluir.PerformClick()
                            Next
                            ' Retirar is used on R-30001, which the seed had marked for the next
                            ' statement.
                            AbrirLista(p, p.menuPremios, "SF|HOR|ATR|AT-3001|R-30001").miRetirar.PerformClick()
                        End Sub, erros, resposta:=DialogResult.Yes)
        ' The third word of each confirmation names the action. For example, "Quer mesmo incluir
        ' …" splits into "Quer", "mesmo" and "incluir".
        Assert.Equal({"incluir", "incluir", "incluir", "incluir", "retirar"}, erros.Select(Function(e) e.Split(" "c)(2)))
        ' The five flags are joined in order. The four included documents read 1, and R-30001,
        ' which was taken out, reads 0.
        Assert.Equal("1,1,1,1,0", Bd.Escalar(Programa.BaseTestes, "SELECT CONCAT((SELECT prestacao FROM recibos WHERE IDRecibo = 'R-10001'), ',', " & _
            "(SELECT prestacao FROM estornos WHERE IDEstorno = 'E-10001'), ',', (SELECT prestacao FROM sinistros WHERE IDSinistro = 'S-10001'), ',', " & _
            "(SELECT prestacao FROM caixa WHERE IDCompanhia = 'ATL' AND IDCaixa = 1), ',', (SELECT prestacao FROM recibos WHERE IDRecibo = 'R-30001'))"))
    End Sub

    ' R-50001 taken out of statement 1 of Mútua do Centro ("Retirar de prestação antiga") and
    ' put back into it ("Incluir em prestação antiga", statement 1 picked in the dialog).
    <Fact>
    Public Sub PrestacaoAntigaIncluirRetirar()
        Dim erros As New List(Of String)
        Dim arquivado As Object = Nothing
        Programa.Sessao(Sub(p)
                            Ui.Vigiar(Sub(d)
                                          ' The choose-statement dialog is answered with statement
                                          ' 1 and confirmed.
                                          If TypeOf d Is seguros.Apoio.EscolherPrestacoes Then
                                              CType(d, seguros.Apoio.EscolherPrestacoes).txIDPrestacao.Text = "1"
                                              CType(d, seguros.Apoio.EscolherPrestacoes).btOk.PerformClick()
                                          End If
                                      End Sub)
                            p.menuPremios.PerformClick()
                            Dim l As seguros.Lista = Janela(Of seguros.Lista)(p)
                            ' The list opens with the unarchived ones.
                            Todos(l)
                            ' Receipt keys read agent|company|branch|policy|receipt.
                            Seleccionar(l.lvLista, "SF|MUT|VID|VI-5001|R-50001")
                            l.miRetirarPrestAntiga.PerformClick()
                            ' The archived flag is read between the two actions, after the receipt
                            ' has left its old statement.
                            arquivado = Bd.Escalar(Programa.BaseTestes, "SELECT arquivado FROM recibos WHERE IDRecibo = 'R-50001'")
                            ' The receipt is selected again before the second action.
                            Seleccionar(l.lvLista, "SF|MUT|VID|VI-5001|R-50001")
                            l.miIncluirPrestAntiga.PerformClick()
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Equal(2, erros.Count)
        Assert.StartsWith("Quer mesmo retirar 1 registos das prestações de contas onde saíram?", erros(0))
        Assert.StartsWith("Quer mesmo incluir 1 registo(s) na prestação 1?", erros(1))
        ' Taking R-50001 out of the statement also unarchived it.
        Assert.Equal(False, arquivado)
        ' Putting it back links it to statement 1 again and archives it once more.
        Assert.Equal(1L, Bd.Escalar(Programa.BaseTestes, "SELECT IDPrestacao FROM recibosPrestacao WHERE IDRecibo = 'R-50001'"))
        Assert.Equal(True, Bd.Escalar(Programa.BaseTestes, "SELECT arquivado FROM recibos WHERE IDRecibo = 'R-50001'"))
    End Sub

    ' Novo > Recibo para companhia: net and amount in words, Confirmar (the agent's next
    ' number), "Proveniente" offered again on the next receipt, printed, then voided.
    <Fact>
    Public Sub ReciboParaCompanhia()
        Dim erros As New List(Of String)
        Dim extenso As String = Nothing
        Dim proveniente As String = Nothing
        Programa.Sessao(Sub(p)
                            Ui.Vigiar(Sub(d)
                                          If TypeOf d Is seguros.Apoio.relatorios Then CType(d, seguros.Apoio.relatorios).btImprimir.PerformClick()
                                      End Sub)
                            p.miNovoReciboCompanhia.PerformClick()
                            Dim f As seguros.fichas.ReciboCompanhia = Janela(Of seguros.fichas.ReciboCompanhia)(p)
                            ' The seed holds receipt 1, so the next company receipt is 2.
                            Assert.Equal("2", f.cbIDRecibo.Text)
                            Companhia(f.cbCompanhia, "ATL")
                            f.txProveniente.Text = "Comissões de Novembro"
                            f.txIliquido.Text = "125.25"
                            f.txImpostoSelo.Text = "5"
                            ' Net is 125.25 − 5 = 120.25.
                            Assert.Equal(120.25D, CDec(f.lbLiquido.Text))
                            ' The amount in words is read before Confirmar and checked against
                            ' what was saved.
                            extenso = f.txExtenso.Text
                            f.btConfirmar.PerformClick()
                            Assert.Equal(seguros.ModoEdicao.Actualizar, f.pModo)
                            f.btImprimir.PerformClick()
                            Assert.Contains("{recibosCompanhias.IDRecibo} = 2", Janela(Of seguros.Impressao)(p).pWhereCrystal)
                            ' A saved receipt can only be voided. Ticking the void option and
                            ' confirming saves it as void.
                            f.chNulo.Checked = True
                            f.btConfirmar.PerformClick()
                            ' The origin text is read after voiding. The assertion below expects
                            ' the text that was typed.
                            proveniente = f.txProveniente.Text
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Equal("Cento e vinte euros e vinte e cinco cêntimos", extenso)
        Assert.Equal("Comissões de Novembro", proveniente)
        ' The four messages are, in order: the save question, the print note, the database-name
        ' warning from printing, and the note about voiding.
        Assert.Equal(4, erros.Count)
        Assert.StartsWith("Quer mesmo gravar o recibo?", erros(0))
        Assert.StartsWith("Pode imprimir o recibo", erros(1))
        Assert.StartsWith("A sua base de dados não se chama", erros(2))
        Assert.StartsWith("Um recibo no fim de criado só pode ser anulado. O restantes dados", erros(3))
        ' The saved row holds the company, the gross amount, the stamp duty and the void flag,
        ' with nulo now set.
        Assert.Equal("ATL,125.25,5,1", Bd.Escalar(Programa.BaseTestes, "SELECT CONCAT(IDCompanhia, ',', iliquido, ',', impostoSelo, ',', nulo) FROM recibosCompanhias WHERE IDRecibo = 2"))
        Assert.Equal(extenso, Bd.Escalar(Programa.BaseTestes, "SELECT extenso FROM recibosCompanhias WHERE IDRecibo = 2"))
    End Sub

    ' ImportarCompanhia > Configurar > Novo: a delimited model of premiums with its field
    ' grid; then Propriedades (fixed width, one field less), Propriedades with another table, and Apagar.
    <Fact>
    Public Sub ModelosDeImportacao()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            Dim f As seguros.Utilitarios.ImportarCompanhia = Importacao(p)
                            Modelo(f.miNovo, Sub(m)
                                                 m.txNome.Text = "Prémios delimitados"
                                                 m.rbDelimitador.Checked = True
                                                 m.txCaracterSeparador.Text = ";"
                                                 ' IDAgente has no position in the file and takes the
                                                 ' default value SF.
                                                 Campo(m, "IDAgente", Nothing, Nothing, "SF")
                                                 Campo(m, "IDCompanhia", 1)
                                                 Campo(m, "IDRamo", 2)
                                             End Sub)
                            Assert.Equal("Prémios delimitados", f.lvModelos.Items(0).Text)
                            Modelo(f.miPropriedades, Sub(m)
                                                         ' The grid reloads the saved fields in the order
                                                         ' they were typed.
                                                         Assert.Equal({"IDAgente", "IDCompanhia", "IDRamo"}, Campos(m).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("campoSQL"))))
                                                         m.txNome.Text = "Prémios fixos"
                                                         m.rbFixo.Checked = True
                                                         ' The third field, IDRamo, is deleted from the grid
                                                         ' before the model is confirmed again.
                                                         Campos(m).Rows(2).Delete()
                                                     End Sub)
                            Assert.Equal("Prémios fixos", f.lvModelos.Items(0).Text)
                            ' The expected row reads name, table code 8, an empty separator for
                            ' the fixed-width model, SF as the default of IDAgente, start 1 of
                            ' IDCompanhia, and the fields that are left, in order.
                            Assert.Equal("Prémios fixos,8,,SF,1,IDAgente;IDCompanhia", Bd.Escalar(Programa.BaseTestes, "SELECT CONCAT(nome, ',', tabela, ',', ISNULL(caracterSeparador, ''), ',', " & _
                                "(SELECT valor FROM modelosImportacaoCampos c WHERE c.IDModeloImportacao = m.IDModeloImportacao AND campoSQL = 'IDAgente'), ',', " & _
                                "(SELECT caracterInicio FROM modelosImportacaoCampos c WHERE c.IDModeloImportacao = m.IDModeloImportacao AND campoSQL = 'IDCompanhia'), ',', " & _
                                "(SELECT GROUP_CONCAT(campoSQL ORDER BY ordem SEPARATOR ';') FROM modelosImportacaoCampos c WHERE c.IDModeloImportacao = m.IDModeloImportacao)) FROM modelosImportacao m"))
                            ' Another table: the fields of the old one go from the database too.
                            Modelo(f.miPropriedades, Sub(m)
                                                         ' Choosing another table index makes Confirmar drop
                                                         ' the old table's fields from the database. The one
                                                         ' new field is then the only row stored.
                                                         m.cbTabela.SelectedIndex = 9
                                                         Campo(m, "IDRamo", 1)
                                                     End Sub)
                            Assert.Equal("IDRamo", Bd.Escalar(Programa.BaseTestes, "SELECT GROUP_CONCAT(campoSQL) FROM modelosImportacaoCampos"))
                            ' Apagar asks for confirmation, which is answered Yes, and the list of
                            ' models is left empty.
                            f.miApagar.PerformClick()
                            Assert.Equal(0, f.lvModelos.Items.Count)
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Equal({"Quer mesmo apagar o modelo de importação?"}, erros)
    End Sub

    ' Produção > Importação da companhia, a delimited model of premiums and its file: Abrir,
    ' Verificar (one is there already), Importar. Without the "i" licence only the first row goes.
    <Fact>
    Public Sub ImportacaoDelimitada()
        Dim erros As New List(Of String)
        ' The file has three lines. R-10001 in the second line already exists in the seed.
        Dim ficheiro As String = IO.Path.Combine(IO.Path.GetTempPath, "premios.txt")
        IO.File.WriteAllLines(ficheiro, {"ATL;AUT;AU-1001;R-10009;123.45", "ATL;AUT;AU-1001;R-10001;350.40", "ATL;MRH;MR-2001;R-20009;80.00"})
        Dim estados As String() = Nothing
        Programa.Sessao(Sub(p)
                            Dim f As seguros.Utilitarios.ImportarCompanhia = Importacao(p)
                            Modelo(f.miNovo, Sub(m)
                                                 m.txNome.Text = "Prémios"
                                                 m.rbDelimitador.Checked = True
                                                 m.txCaracterSeparador.Text = ";"
                                                 ' The file set on the model becomes the import
                                                 ' window's file once the model is chosen.
                                                 m.lfFicheiro.pFicheiro = ficheiro
                                                 Campo(m, "IDAgente", Nothing, Nothing, "SF")
                                                 Campo(m, "IDCompanhia", 1)
                                                 Campo(m, "IDRamo", 2)
                                                 Campo(m, "IDApolice", 3)
                                                 Campo(m, "IDRecibo", 4)
                                                 ' premioTotal is read as currency with two decimals
                                                 ' and a decimal separator.
                                                 Dim r As DataRow = Campo(m, "premioTotal", 5)
                                                 r("formatarTipo") = seguros.FormatarTipoImportacao.Moeda
                                                 r("casasDecimais") = 2
                                                 r("comSeparador") = True
                                                 ' IDEntidade has no position in the file and is
                                                 ' looked up through the policy's owner.
                                                 Campo(m, "IDEntidade", Nothing)("procuraNoDono") = True
                                             End Sub)
                            Assert.Equal(ficheiro, f.lfFicheiro.pFicheiro)
                            f.btAbrir.PerformClick()
                            Assert.Equal(3, f.lvRegistos.Items.Count)
                            ' The columns are the status, then the fields in the order typed, so
                            ' SubItems(7) is IDEntidade. The first line's owner is entity 1.
                            Assert.Equal("1", f.lvRegistos.Items(0).SubItems(7).Text)
                            ' Verificar finds the one existing receipt and reports it.
                            f.btVerificar.PerformClick()
                            ' Without the licence, only the first row is imported. The others keep
                            ' their verified status.
                            f.btImportar.PerformClick()
                            estados = f.lvRegistos.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Equal({"Importado com sucesso", "Já existe", "Pronto a importar"}, estados)
        Assert.Equal(3, erros.Count)
        Assert.Equal("Já existem: 1", erros(0))
        Assert.StartsWith("Não tem permissões para executar este modulo.", erros(1))
        Assert.Equal("Resultado: " & vbNewLine & "Sucessos: 1" & vbNewLine & "Falhas: 0" & vbNewLine & "Já existiam: 0", erros(2))
        ' The imported receipt takes the entity found through the owner and the amount read from
        ' the file.
        Assert.Equal("1,123.45", Bd.Escalar(Programa.BaseTestes, "SELECT CONCAT(IDEntidade, ',', premioTotal) FROM recibos WHERE IDRecibo = 'R-10009'"))
        ' The third line was never imported.
        Assert.Equal(0, CInt(Bd.Escalar(Programa.BaseTestes, "SELECT COUNT(*) FROM recibos WHERE IDRecibo = 'R-20009'")))
    End Sub

    ' Produção > Importação da companhia.
    Private Shared Function Importacao(ByVal p As seguros.Principal) As seguros.Utilitarios.ImportarCompanhia
        ' The import window opens from the menu as a child of the main window.
        p.miImportacaoCompanhia.PerformClick()
        Return Janela(Of seguros.Utilitarios.ImportarCompanhia)(p)
    End Function

    ' Configurar > Novo or Propriedades: the model's window is filled in by preencher and confirmed.
    Private Shared Sub Modelo(ByVal menu As MenuItem, ByVal preencher As Action(Of seguros.Utilitarios.modeloNovo))
        ' The returned timer keeps watching while PerformClick waits on the model dialog. It runs
        ' the fill action on the first modelNovo it sees and then presses Confirmar.
        Dim vigia As Timer = Ui.Vigiar(Sub(d)
                                           If TypeOf d Is seguros.Utilitarios.modeloNovo AndAlso preencher IsNot Nothing Then
                                               Dim m As seguros.Utilitarios.modeloNovo = CType(d, seguros.Utilitarios.modeloNovo)
                                               preencher(m)
                                               ' preencher is cleared so the fill runs only once,
                                               ' even if the watcher sees the window again.
                                               preencher = Nothing
                                               m.btConfirmar.PerformClick()
                                               ' When Confirmar is refused, the window stays
                                               ' visible. Closing it lets the menu's click return.
                                               If m.Visible Then m.Close()
                                           End If
                                       End Sub)
        menu.PerformClick()
        ' The timer is stopped so the watcher does not act on the next model window.
        vigia.Stop()
    End Sub

    ' The field grid of an import model.
    Private Shared Function Campos(ByVal m As seguros.Utilitarios.modeloNovo) As DataTable
        ' The grid's DataSource is a DataTable, so rows added or deleted here are what Confirmar
        ' saves.
        Return CType(m.gmModelos.dgGrelha.DataSource, DataTable)
    End Function

    ' A line typed in the model's field grid: the field, its block or first character, its length
    ' and the value it takes when the file gives none.
    Private Shared Function Campo(ByVal m As seguros.Utilitarios.modeloNovo, ByVal campoSQL As String, ByVal inicio As Object, Optional ByVal tamanho As Object = Nothing, Optional ByVal valor As Object = Nothing) As DataRow
        ' The new row goes into the grid's bound table. Callers set further columns on the
        ' returned row.
        Dim r As DataRow = Campos(m).NewRow
        r("campoSQL") = campoSQL
        ' An argument left as Nothing is stored as DBNull.
        r("caracterInicio") = If(inicio, DBNull.Value)
        r("tamanho") = If(tamanho, DBNull.Value)
        r("valor") = If(valor, DBNull.Value)
        ' Every field starts with no formatting, and callers override that for currency or dates.
        r("formatarTipo") = seguros.FormatarTipoImportacao.Nenhum
        Campos(m).Rows.Add(r)
        Return r
    End Function

    ' Cash movement rules: a movement needs a company; an archived one can't be confirmed; when
    ' another workstation took the proposed number the movement gets the next one, with a warning.
    <Fact>
    Public Sub CaixaRegras()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            p.miNovoCaixa.PerformClick()
                            Dim f As seguros.fichas.Caixa = Janela(Of seguros.fichas.Caixa)(p)
                            ' Confirmar without a company is refused with a validation message.
                            f.btConfirmar.PerformClick()
                            Companhia(f.cbCompanhia, "ATL")
                            Assert.Equal("2", f.cbIDCaixa.Text)
                            ' Another workstation is imitated by inserting ATL movement 2 straight
                            ' into the database, after the window has proposed 2.
                            Bd.Executar(Programa.BaseTestes, "INSERT INTO caixa (IDAgente, IDCompanhia, IDCaixa, dtCaixa, debito, credito) VALUES ('SF', 'ATL', 2, '2026-01-01', 1, 0)")
                            f.txDescricao.Text = "Fotocópias"
                            ' On Confirmar the movement is saved as 3, with a warning that names
                            ' both numbers.
                            f.btConfirmar.PerformClick()
                            Dim l As seguros.Lista = AbrirLista(p, p.menuCaixa)
                            ' The Caixa list hides archived movements, so its conditions are
                            ' cleared to reach MUT 1.
                            Todos(l)
                            Seleccionar(l.lvLista, "SF|MUT|1")
                            l.btPropriedades.PerformClick()
                            ' The archived movement opens in the same window, showing the archived
                            ' label and with Confirmar disabled.
                            Assert.True(f.lbArquivado.Visible)
                            Assert.False(f.btConfirmar.Enabled)
                        End Sub, erros)
        Assert.Equal(2, erros.Count)
        Assert.Contains("Existe informação incorrecta. | - Tem de preencher uma Companhia", erros(0))
        Assert.Equal("O identificador ficou 3 em vez de 2", erros(1))
        Assert.Equal("Fotocópias", Bd.Escalar(Programa.BaseTestes, "SELECT descricao FROM caixa WHERE IDCompanhia = 'ATL' AND IDCaixa = 3"))
    End Sub

    ' The cash sheet's rules: the sheet of another day holds only that day's collections and
    ' movements, whatever the time the picker holds.
    <Fact>
    Public Sub FolhaDeCaixaOutroDia()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            ' A toolbar has no PerformClick, so its protected OnButtonClick is
                            ' invoked by reflection with the cash sheet button.
                            p.tbFerramentas.GetType.GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(p.tbFerramentas, {New ToolBarButtonClickEventArgs(p.tbFolhaCaixa)})
                            Dim f As seguros.FolhaCaixa = Janela(Of seguros.FolhaCaixa)(p)
                            ' The picker holds yesterday at 23:59. Only the day must count.
                            f.dtDtFolhaCaixa.Value = Today.AddDays(-1).AddHours(23).AddMinutes(59)
                            f.btFolhaCaixa.PerformClick()
                            ' That day has a 100 debit and nothing else: net 100 − 0 = 100.
                            Assert.Equal({100D, 0D, 100D, 100D}, {CDec(f.lbDebito.Text), CDec(f.lbCredito.Text), CDec(f.lbLiquido.Text), CDec(f.lbTotal.Text)})
                            ' The fifth column of the premiums list holds the receipt number.
                            Assert.Equal("R-20001", f.lvLista.Items(0).SubItems(4).Text)
                            f.rbCaixa.Checked = True
                            ' No cash movement falls on that day.
                            Assert.Equal(0, Linhas(f.lvLista))
                        End Sub, erros)
        Assert.Empty(erros)
    End Sub

    ' The statement's rules: the next statement's number and documents go by company and series
    ' (directos); a stamp duty that is not a number zeroes the totals and stops Confirmar.
    <Fact>
    Public Sub PrestacaoRegras()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            p.miNovoPrestacaoContas.PerformClick()
                            Dim f As seguros.fichas.FichaPrestacao = Janela(Of seguros.fichas.FichaPrestacao)(p)
                            Companhia(f.cbCompanhia, "MUT")
                            ' MUT already has statement 1, so 2 is proposed, and no receipt is
                            ' waiting for it.
                            Assert.Equal("2", f.cbIDPrestacao.Text)
                            Assert.Equal(0, Linhas(f.lvRecibos))
                            ' Typing Nova and choosing the other series, then leaving the combo,
                            ' restarts the number for that series at 1.
                            f.cbIDPrestacao.Text = "Nova"
                            f.cbDirectos.SelectedIndex = 1
                            Sair(f.cbDirectos)
                            Assert.Equal("1", f.cbIDPrestacao.Text)
                            f.cbIDPrestacao.Text = "Nova"
                            ' HOR in that series has no receipts, although it has one in the
                            ' normal series.
                            Companhia(f.cbCompanhia, "HOR")
                            Assert.Equal(0, Linhas(f.lvRecibos))
                            ' Text that is not a number in the stamp duty zeroes the net.
                            f.txImpSeloReter.Text = "x"
                            Assert.Equal(0D, CDec(f.lbLiquido.Text))
                            ' Confirmar is refused with a message that names the stamp duty field.
                            f.btConfirmar.PerformClick()
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Equal(2, erros.Count)
        Assert.Contains("Imposto de selo a reter", erros(1))
        ' Only the seeded statement exists.
        Assert.Equal(1, CInt(Bd.Escalar(Programa.BaseTestes, "SELECT COUNT(*) FROM prestacao")))
    End Sub

    ' An archived document is not put into the next statement, and the user is told.
    <Fact>
    Public Sub ProximaPrestacaoArquivado()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            Dim l As seguros.Lista = AbrirLista(p, p.menuPremios)
                            Todos(l)
                            Seleccionar(l.lvLista, "SF|MUT|VID|VI-5001|R-50001")
                            l.miIncluir.PerformClick()
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Equal(2, erros.Count)
        ' The second message reports the archived receipt that was not updated.
        Assert.Contains("1 registos não foram actualizados", erros(1))
        ' The next-statement flag of R-50001 is still off.
        Assert.Equal(False, Bd.Escalar(Programa.BaseTestes, "SELECT prestacao FROM recibos WHERE IDRecibo = 'R-50001'"))
    End Sub

    ' One document at a time into an old statement; the statement typed must be a
    ' number and exist for that company and series; a document in no statement is not taken out.
    <Fact>
    Public Sub PrestacaoAntigaRegras()
        Dim erros As New List(Of String)
        ' The dialog is answered first with x and then with 9. When the queue is empty, it is
        ' cancelled.
        Dim tentativas As New Queue(Of String)({"x", "9"})
        Programa.Sessao(Sub(p)
                            Ui.Vigiar(Sub(d)
                                          Dim e As seguros.Apoio.EscolherPrestacoes = TryCast(d, seguros.Apoio.EscolherPrestacoes)
                                          ' The watcher may still see the dialog after it has
                                          ' closed, so only a visible dialog is answered.
                                          If e Is Nothing OrElse Not e.Visible Then Return
                                          If tentativas.Count = 0 Then
                                              e.btCancelar.PerformClick()
                                          Else
                                              e.txIDPrestacao.Text = tentativas.Dequeue()
                                              e.btOk.PerformClick()
                                          End If
                                      End Sub)
                            ' Two receipts are selected, so the first Incluir em prestação antiga
                            ' is refused.
                            Dim l As seguros.Lista = AbrirLista(p, p.menuPremios, "SF|ATL|AUT|AU-1001|R-10001", "SF|ATL|MRH|MR-2001|R-20001")
                            l.miIncluirPrestAntiga.PerformClick()
                            Seleccionar(l.lvLista, "SF|ATL|AUT|AU-1001|R-10001")
                            ' With one receipt selected, x is refused as not a number and 9 as a
                            ' statement that does not exist. The dialog is then cancelled.
                            l.miIncluirPrestAntiga.PerformClick()
                            ' R-10001 is in no statement, so Retirar leaves it as it was and
                            ' reports it.
                            l.miRetirarPrestAntiga.PerformClick()
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Equal({"Só é permitido seleccionar um registo para esta operação", "x não é uma prestação de contas", _
                      "Prestações de contas 9 não existe ou não é do tipo recibos normais"}, erros.Take(3))
        ' The fifth message is the count of records not updated by Retirar.
        Assert.Equal(5, erros.Count)
        Assert.Contains("1 registos não foram actualizados", erros(4))
    End Sub

    ' The company receipt's rules: the agent's IRS comes off the net; text that is not a number
    ' leaves the figures; a saved receipt is only voided with "Anular este recibo" ticked.
    <Fact>
    Public Sub ReciboParaCompanhiaRegras()
        Dim erros As New List(Of String)
        ' Every agent gets an IRS rate of 20% before the session opens.
        Bd.Executar(Programa.BaseTestes, "UPDATE agentes SET irs = 20")
        Programa.Sessao(Sub(p)
                            p.menuReciboCompanhia.PerformClick()
                            Dim l As seguros.Lista = Janela(Of seguros.Lista)(p)
                            l.btNovo.PerformClick()
                            Dim f As seguros.fichas.ReciboCompanhia = Janela(Of seguros.fichas.ReciboCompanhia)(p)
                            Assert.Equal("IRS 20%", f.lbIRS.Text)
                            f.txIliquido.Text = "100"
                            f.txImpostoSelo.Text = "5"
                            ' IRS is 20% of 100 = 20. Net is 100 − 20 − 5 = 75.
                            Assert.Equal({20D, 75D}, {CDec(f.lbIRSValor.Text), CDec(f.lbLiquido.Text)})
                            Assert.Equal("Setenta e cinco euros", f.txExtenso.Text)
                            ' A stamp duty that is not a number leaves the last figures in place.
                            f.txImpostoSelo.Text = "cinco"
                            Assert.Equal(75D, CDec(f.lbLiquido.Text))
                            ' Receipt 1 is opened in the same receipt window, showing its own
                            ' amount in words.
                            Seleccionar(l.lvLista, "SF||1")
                            l.btPropriedades.PerformClick()
                            Assert.Equal("Treze euros e cinquenta cêntimos", f.txExtenso.Text)
                            ' Confirmar on a saved receipt that is not ticked for voiding is
                            ' refused.
                            f.btConfirmar.PerformClick()
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Equal({"Um recibo no fim de criado só pode ser anulado. Tem de seleccionar a opção ""Anular este recibo""!"}, erros)
        ' The seeded receipt stays not void.
        Assert.Equal(False, Bd.Escalar(Programa.BaseTestes, "SELECT nulo FROM recibosCompanhias WHERE IDRecibo = 1"))
    End Sub

    ' The import's rules: a fixed-width file; a line of another kind (its condition fails) and a
    ' line without its keys are left out; leading zeros, implied decimals and a date without
    ' separators; a missing file, and nothing checked to verify.
    <Fact>
    Public Sub ImportacaoFixa()
        Dim erros As New List(Of String)
        Dim ficheiro As String = IO.Path.Combine(IO.Path.GetTempPath, "premios-fixo.txt")
        ' The first line matches the model. The second fails the PR condition, and the third stops
        ' before the receipt and amount.
        IO.File.WriteAllLines(ficheiro, {"PRATLAUTAU-1001R-100080001234520261111", "XXATLAUTAU-1001R-100070001234520261111", "PRATLAUTAU-1001"})
        Dim valores As String() = Nothing
        Programa.Sessao(Sub(p)
                            Dim f As seguros.Utilitarios.ImportarCompanhia = Importacao(p)
                            Modelo(f.miNovo, Sub(m)
                                                 m.txNome.Text = "Prémios fixos"
                                                 Campo(m, "IDAgente", Nothing, Nothing, "SF")
                                                 ' campo1 takes the first two characters, and a line
                                                 ' is kept only when they read PR.
                                                 Campo(m, "campo1", 1, 2)("condicao") = "PR"
                                                 Campo(m, "IDCompanhia", 3, 3)
                                                 Campo(m, "IDRamo", 6, 3)
                                                 Campo(m, "IDApolice", 9, 7)
                                                 Campo(m, "IDRecibo", 16, 7)
                                                 ' The eight amount characters 00012345 lose their
                                                 ' leading zeros, giving 12345. Two implied decimals
                                                 ' then make 123.45.
                                                 Dim r As DataRow = Campo(m, "premioTotal", 23, 8)
                                                 r("formatarTipo") = seguros.FormatarTipoImportacao.Moeda
                                                 r("casasDecimais") = 2
                                                 r("retirarZerosAntes") = True
                                                 ' The eight date characters are read as a date with
                                                 ' a four-digit year.
                                                 r = Campo(m, "dtCriacao", 31, 8)
                                                 r("formatarTipo") = seguros.FormatarTipoImportacao.Data
                                                 r("ano4Digitos") = True
                                             End Sub)
                            ' A missing file is reported by Abrir. The existing file is then
                            ' opened.
                            f.lfFicheiro.pFicheiro = ficheiro & ".falta"
                            f.btAbrir.PerformClick()
                            f.lfFicheiro.pFicheiro = ficheiro
                            f.btAbrir.PerformClick()
                            ' Only the first line is kept.
                            Assert.Equal(1, f.lvRegistos.Items.Count)
                            ' Every column of the kept row is captured as text and checked after
                            ' the session.
                            valores = f.lvRegistos.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(i) i.Text).ToArray
                            ' Verificar runs with selection option 1. The message shows that this
                            ' option leaves nothing checked to verify.
                            f.cbSeleccao.SelectedIndex = 1
                            f.btVerificar.PerformClick()
                            f.cbSeleccao.SelectedIndex = 0
                            ' Importar runs with selection option 0.
                            f.btImportar.PerformClick()
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Equal({"Não verificado", "SF", "PR", "ATL", "AUT", "AU-1001", "R-10008"}, valores.Take(7))
        Assert.Equal({123.45, #11/11/2026#}, {CObj(CDbl(valores(7))), CObj(CDate(valores(8)))})
        Assert.Equal(4, erros.Count)
        Assert.Equal("O ficheiro " & ficheiro & ".falta não existe", erros(0))
        Assert.Equal("Não seleccionou nenhum registo para verificar", erros(1))
        ' The database holds the condition field, the amount with its decimals restored, and the
        ' date read from the file.
        Assert.Equal("PR,123.45,2026-11-11", Bd.Escalar(Programa.BaseTestes, "SELECT CONCAT(campo1, ',', premioTotal, ',', CAST(dtCriacao AS date)) FROM recibos WHERE IDRecibo = 'R-10008'"))
    End Sub

    ' The import's rules: tomadores found by name: a known name takes its number (and is there
    ' already), an unknown one the agent's next free number.
    <Fact>
    Public Sub ImportacaoTomadoresPorNome()
        Dim erros As New List(Of String)
        Dim ficheiro As String = IO.Path.Combine(IO.Path.GetTempPath, "tomadores.txt")
        IO.File.WriteAllLines(ficheiro, {"Ana Rita Costa|Évora", "JOÃO MANUEL SILVA|Lisboa"})
        Programa.Sessao(Sub(p)
                            Dim f As seguros.Utilitarios.ImportarCompanhia = Importacao(p)
                            Modelo(f.miNovo, Sub(m)
                                                 m.txNome.Text = "Tomadores"
                                                 ' The model uses another table, chosen by index, for
                                                 ' entities.
                                                 m.cbTabela.SelectedIndex = 6
                                                 m.rbDelimitador.Checked = True
                                                 m.txCaracterSeparador.Text = "|"
                                                 Campo(m, "IDAgente", Nothing, Nothing, "SF")
                                                 ' IDEntidade is taken from the first column, looked
                                                 ' up by name.
                                                 Campo(m, "IDEntidade", 1)("procuraComNome") = True
                                                 Campo(m, "nome", 1)
                                                 Campo(m, "localidade", 2)
                                             End Sub)
                            f.lfFicheiro.pFicheiro = ficheiro
                            f.btAbrir.PerformClick()
                            ' SubItems(2) is IDEntidade, after the status and IDAgente columns.
                            ' The first name is unknown and gets 5, and the second is known and
                            ' gets 1.
                            Assert.Equal({"5", "1"}, f.lvRegistos.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text))
                            f.btImportar.PerformClick()
                        End Sub, erros, resposta:=DialogResult.Yes)
        Assert.Equal(2, erros.Count)
        ' The unknown name was saved under its new number with its locality.
        Assert.Equal("Ana Rita Costa,Évora", Bd.Escalar(Programa.BaseTestes, "SELECT CONCAT(nome, ',', localidade) FROM entidades WHERE IDEntidade = '5'"))
    End Sub

    ' The import models' rules: a model needs a name, and a default file that exists; the preferred
    ' model comes first in the list.
    <Fact>
    Public Sub ModelosRegras()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            Dim f As seguros.Utilitarios.ImportarCompanhia = Importacao(p)
                            ' A model with no name and a default file that does not exist is
                            ' refused once, with both problems in one message.
                            Modelo(f.miNovo, Sub(m) m.lfFicheiro.pFicheiro = "/nenhum/ficheiro.txt")
                            Modelo(f.miNovo, Sub(m) m.txNome.Text = "Estornos")
                            Modelo(f.miNovo, Sub(m)
                                                 m.txNome.Text = "Credores"
                                                 m.chPreferencial.Checked = True
                                             End Sub)
                            Modelo(f.miNovo, Sub(m) m.txNome.Text = "Ramos")
                            ' Only the three named models are saved.
                            Assert.Equal(3, f.lvModelos.Items.Count)
                            ' The preferred model is listed first, although it was not saved
                            ' first.
                            Assert.Equal("Credores", f.lvModelos.Items(0).Text)
                        End Sub, erros)
        Assert.Single(erros)
        Assert.Contains("- O ficheiro não existe", erros(0))
        Assert.Contains("Tem de preencher um nome", erros(0))
    End Sub

    ' On the filter's page the list's conditions go (its fields stay), and it is filtered again.
    Private Shared Sub Todos(ByVal l As seguros.Lista)
        ' The filter page is shown, and every condition's operator is set to 0. The fields stay,
        ' and the list is filtered again.
        l.tbPrincipal.SelectedTab = l.tbFiltro
        For Each c As DataRow In l.pFiltro.pDsApoio.Tables("Filtro").Rows
            c("IDOperador") = 0
        Next
        l.btFiltrar.PerformClick()
    End Sub

    ' Answers Mono's file dialog with the file's path, as a user types it and presses Save/Open.
    Private Shared Sub Ficheiro(ByVal d As Form, ByVal caminho As String)
        ' The file dialog's form keeps its FileDialog in a private owner field. The path box and
        ' the button are private fields of FileDialog.
        Dim fl As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim dialogo As Object = d.GetType.GetField("owner", fl).GetValue(d)
        CType(GetType(FileDialog).GetField("fileNameComboBox", fl).GetValue(dialogo), ComboBox).Text = caminho
        CType(GetType(FileDialog).GetField("openSaveButton", fl).GetValue(dialogo), Button).PerformClick()
    End Sub

    ' The rows a list shows, without its totals.
    Private Shared Function Linhas(ByVal l As ListView) As Integer
        Dim n As Integer = l.Items.Count
        ' When the last item reads Totais, two rows belong to the totals. For example, 4 items
        ' ending in Totais give 2.
        Return If(n > 0 AndAlso l.Items(n - 1).Text = "Totais", n - 2, n)
    End Function

    ' The window of type T among the main window's children.
    Private Shared Function Janela(Of T As Form)(ByVal p As seguros.Principal) As T
        ' DoEvents lets a window opened by a click finish loading before the children are
        ' searched.
        Application.DoEvents()
        ' When T is missing, the exception lists every open form with up to eight of its texts.
        If Not p.MdiChildren.OfType(Of T).Any Then Throw New Exception("Não abriu " & GetType(T).Name & ": " & String.Join(" | ", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType.Name & " " & String.Join(";", Programa.Textos(f).Take(8)))))
        ' Single throws if two windows of type T are open.
        Return p.MdiChildren.OfType(Of T).Single
    End Function

    ' The rows a documents grid shows.
    Private Shared Function Documentos(ByVal g As seguros.recursos.grelhaDocumentos) As DataTable
        ' The grid's DataSource is a DataTable, which the tests read and add rows to.
        Return CType(g.dgGrelha.DataSource, DataTable)
    End Function

    ' Types the company's code in the combo, presses F2, picks it and leaves the field.
    Private Shared Sub Companhia(ByVal cb As seguros.Quaritix.QuaritixComboBox, ByVal codigo As String)
        cb.Text = codigo
        ' The list is filled for the typed code, as F2 does, and the dropdown is closed again.
        cb.mPreencheLista(False)
        cb.DroppedDown = False
        For i As Integer = 0 To cb.Items.Count - 1
            ' The item whose first value equals the code is selected. If several match, the last
            ' one wins.
            If CStr(CType(cb.Items(i), seguros.Quaritix.ListaElemento).pValor1) = codigo Then cb.SelectedIndex = i
        Next
        ' Leaving the combo runs the handlers that load the company's data.
        Sair(cb)
    End Sub

    ' The focus leaves the control.
    Private Shared Sub Sair(ByVal c As Control)
        ' OnLeave is protected, so it is invoked by reflection. The Leave handlers run without
        ' moving the focus.
        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

End Class
