' Fills a list control from a DataTable, then exports or searches its rows. mPreencherLista turns
' each DataRow into a ListViewElemento. The item's key object depends on the window type, and each
' cell is formatted by formatarElemento from its ColunaListView field definition. When any column
' is summed, a blank row and a "Totais" row are added. Both mExportarTxt overloads walk Items and
' their SubItems, relying on sub-item positions matching column positions; the second writes only
' key-bearing rows, which leaves out those two summary rows. mProcurarTexto scans the same items
' for text, and column clicks replace the sorter.
Imports System.ComponentModel
Imports System.Windows.Forms.ListView
Imports System.ComponentModel.Design
Imports System.IO


Namespace Quaritix
    Public Class QuaritixListView

        ''' <summary>
        ''' InitializeComponent runs before imIcons is read, and imIcons then becomes the
        ''' SmallImageList, so the ImageIndex values 0 to 5 chosen in mPreencherLista refer to its
        ''' images.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            'Chamada necessária pelo designer
            InitializeComponent()

            'Adicionar qualquer inicialização depois de InitializeComponent()
            Me.SmallImageList = Me.imIcons
        End Sub

        ''' <summary>
        ''' Turns one cell value into display text using the column's pDefinicoesCampo. DBNull gives
        ''' valorSeNulo when that is set and non-empty. Type 2 without aceitaSempreTexto shows "Sim"
        ''' or "Não". Other values go through the formato pattern when one is given, or through
        ''' CStr.
        ''' </summary>
        Private Function formatarElemento(ByVal ojValorAux As Object, ByVal clDefinicoesAux As ColunaListView) As String

            If ojValorAux Is DBNull.Value Then
                If Not clDefinicoesAux.pDefinicoesCampo.IsvalorSeNuloNull Then
                    If clDefinicoesAux.pDefinicoesCampo.valorSeNulo <> String.Empty Then
                        Return clDefinicoesAux.pDefinicoesCampo.valorSeNulo
                    End If
                End If
            Else
                If clDefinicoesAux.pDefinicoesCampo.tipo = 2 And Not clDefinicoesAux.pDefinicoesCampo.aceitaSempreTexto Then
                    'Boolean
                    Return IIf(CBool(ojValorAux) = True, "Sim", "Não")
                Else
                    ' Type 4 values are read as dates; one whose hour, minute and second are all
                    ' zero is shown with the short date pattern "d", so a midnight value drops its
                    ' time, while any other time falls through to formato or CStr below.
                    If clDefinicoesAux.pDefinicoesCampo.tipo = 4 Then
                        'Data
                        Dim dtDataAux As Date = ojValorAux
                        If dtDataAux.Hour = 0 And dtDataAux.Minute = 0 And dtDataAux.Second = 0 Then
                            'Data sem horas
                            Return Format(dtDataAux, "d")
                        End If
                    End If

                    ' The formato string is handed to VB Format, so it takes the usual .NET format
                    ' patterns; an empty one falls back to CStr, which follows the current
                    ' culture.
                    If clDefinicoesAux.pDefinicoesCampo.formato <> "" Then
                        Return Format(ojValorAux, clDefinicoesAux.pDefinicoesCampo.formato)
                    Else
                        Return CStr(ojValorAux)
                    End If
                End If
            End If
            ' Reached only for DBNull without a usable valorSeNulo; returning the function name
            ' returns its implicit result variable, which is still Nothing here, so the cell text
            ' is Nothing.
            Return formatarElemento

        End Function

        ''' <summary>
        ''' Picks the icon index from two flags: archived and direct gives 3, archived only gives 1,
        ''' direct only gives 2, neither gives 0. For example arquivado True with directo False
        ''' returns 1.
        ''' </summary>
        Private Function imagemItem(ByVal blArquivadoAux As Boolean, ByVal blDirectoAux As Boolean) As Integer
            If blArquivadoAux Then
                If blDirectoAux Then
                    Return 3
                Else
                    Return 1
                End If
            Else
                If blDirectoAux Then
                    Return 2
                Else
                    Return 0
                End If
            End If

        End Function

        Private Sub QuaritixListView_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles Me.ColumnClick
            ' Setting ListViewItemSorter makes the ListView sort at once with the new comparer,
            ' built from the clicked column index and the current Sorting value; each click builds
            ' a fresh comparer.
            Me.ListViewItemSorter = New ListViewItemComparer(e.Column, Me.Sorting)

        End Sub


        ''' <summary>
        ''' Appends one item per DataRow; nothing here clears Items first. Columns must already hold
        ''' ColunaListView headers whose sinonimo or campoSQL names exist in the table. Each row
        ''' must also hold the ID columns its window type reads, or the DataRow lookup throws.
        ''' </summary>
        Public Function mPreencherLista(ByVal jlSeccaoAux As JanelasTipos, ByVal dtTabelaAux As DataTable) As Boolean

            'Se não foi completado, deve ser apresentado uma mensagem de erro

            Dim blCompleto As Boolean = True

            ' Running totals per summed column, keyed by the column Index and holding Double
            ' values.
            Dim coListaSomas As New SortedList

            Dim clColunasAux As ColunaListView
            Dim cursorActual As Cursor = System.Windows.Forms.Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            For Each drLinhaAux As DataRow In dtTabelaAux.Rows
                Dim ojChaveAux As Object
                Dim stValor As String
                Dim itImagemAux As Integer = 0

                'screach das chaves
                Select Case jlSeccaoAux
                    ' The Select picks the key object stored with the item, plus an icon index
                    ' where the window type has one. A window type with no Case leaves the key
                    ' Nothing and the icon 0. Since jlSeccaoAux does not change inside the loop,
                    ' every row takes the same branch.
                    Case JanelasTipos.Entidades, JanelasTipos.ContactosEntidades
                        ojChaveAux = New ArmazemIDs.IDsEntidades( _
                        drLinhaAux("IDAgente").ToString, drLinhaAux("IDEntidade").ToString)

                    Case JanelasTipos.Sinistrados, JanelasTipos.ContactosSinistrados
                        ojChaveAux = New ArmazemIDs.IDsSinistrados( _
                        drLinhaAux("IDAgente").ToString, drLinhaAux("IDSinistrado").ToString)

                    Case JanelasTipos.Credores, JanelasTipos.ContactosCredores
                        ojChaveAux = New ArmazemIDs.IDsCredores(drLinhaAux("IDAgente").ToString, drLinhaAux("IDCredor").ToString)

                    Case JanelasTipos.Agentes
                        ojChaveAux = New ArmazemIDs.IDsAgentes(drLinhaAux("IDAgente").ToString)

                    Case JanelasTipos.Companhias, JanelasTipos.ContactosCompanhias
                        ojChaveAux = New ArmazemIDs.IDsCompanhias( _
                        drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString)

                    Case JanelasTipos.Apolices, JanelasTipos.CertificadosApolices
                        ojChaveAux = New ArmazemIDs.IDsApolices( _
                        drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, _
                        drLinhaAux("IDApolice").ToString, drLinhaAux("IDRamo").ToString)

                        ' Policies and proposals use icon 1 when archived and 0 otherwise.
                        itImagemAux = IIf(CBool(drLinhaAux("arquivado")), 1, 0)

                    Case JanelasTipos.Propostas, JanelasTipos.CertificadosPropostas
                        ojChaveAux = New ArmazemIDs.IDsPropostas( _
                        drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, _
                        drLinhaAux("IDProposta").ToString, drLinhaAux("IDRamo").ToString)

                        itImagemAux = IIf(CBool(drLinhaAux("arquivado")), 1, 0)

                    Case JanelasTipos.Ramos
                        ojChaveAux = New ArmazemIDs.IDsRamos( _
                        drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, _
                        drLinhaAux("IDRamo").ToString)

                    Case JanelasTipos.CobrancaPremios
                        ojChaveAux = New ArmazemIDs.IDsCobrancasRecibos(drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, _
                                                                 drLinhaAux("IDApolice").ToString, drLinhaAux("IDRamo").ToString, drLinhaAux("IDRecibo").ToString, CLng(drLinhaAux("IDCobranca")))
                        ' Collection rows combine both flags through imagemItem, and the last key
                        ' argument is the numeric collection ID converted with CLng.
                        itImagemAux = imagemItem(CBool(drLinhaAux("arquivado")), CBool(drLinhaAux("directo")))

                    Case JanelasTipos.CobrancaEstornos
                        ojChaveAux = New ArmazemIDs.IDsCobrancasRecibos(drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, drLinhaAux("IDApolice").ToString, _
                                                                    drLinhaAux("IDRamo").ToString, drLinhaAux("IDEstorno").ToString, CLng(drLinhaAux("IDCobranca")))
                        itImagemAux = imagemItem(CBool(drLinhaAux("arquivado")), CBool(drLinhaAux("directo")))

                    Case JanelasTipos.CobrancaSinistros
                        ojChaveAux = New ArmazemIDs.IDsCobrancasRecibos(drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, _
                                                        drLinhaAux("IDApolice").ToString, drLinhaAux("IDRamo").ToString, drLinhaAux("IDSinistro").ToString, CLng(drLinhaAux("IDCobranca")))
                        itImagemAux = imagemItem(CBool(drLinhaAux("arquivado")), CBool(drLinhaAux("directo")))

                    Case JanelasTipos.Premios
                        ojChaveAux = New ArmazemIDs.IDsPremios( _
                        drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, _
                        drLinhaAux("IDApolice").ToString, drLinhaAux("IDRamo").ToString, drLinhaAux("IDRecibo").ToString, CBool(drLinhaAux("Directo")))

                        itImagemAux = imagemItem(CBool(drLinhaAux("arquivado")), CBool(drLinhaAux("directo")))

                    Case JanelasTipos.Estornos
                        ojChaveAux = New ArmazemIDs.IDsEstornos( _
                        drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, _
                        drLinhaAux("IDApolice").ToString, drLinhaAux("IDRamo").ToString, drLinhaAux("IDEstorno").ToString, CBool(drLinhaAux("Directo")))

                        itImagemAux = imagemItem(CBool(drLinhaAux("arquivado")), CBool(drLinhaAux("directo")))

                    Case JanelasTipos.Sinistros
                        ojChaveAux = New ArmazemIDs.IDsSinistros(drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, _
                                                            drLinhaAux("IDApolice").ToString, drLinhaAux("IDRamo").ToString, drLinhaAux("IDSinistro").ToString, CBool(drLinhaAux("Directo")))

                        itImagemAux = imagemItem(CBool(drLinhaAux("arquivado")), CBool(drLinhaAux("directo")))

                    Case JanelasTipos.Prestacoes
                        ' Here the Directos column holds text: "Directos" sets the key's direct
                        ' flag, and the icon is 0 only for "Normais", 2 for any other text.
                        ojChaveAux = New ArmazemIDs.IDsPrestacoes( _
                        drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, _
                        CLng(drLinhaAux("IDPrestacao")), IIf(drLinhaAux("Directos").ToString = "Directos", True, False))

                        itImagemAux = IIf(drLinhaAux("directos").ToString = "Normais", 0, 2)

                    Case JanelasTipos.Caixa
                        ojChaveAux = New ArmazemIDs.IDsCaixa(drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, _
                                                                    CLng(drLinhaAux("IDCaixa")), CBool(drLinhaAux("Directo")))
                        itImagemAux = imagemItem(CBool(drLinhaAux("arquivado")), CBool(drLinhaAux("directo")))

                    ' Returns on proposals and policies pass Nothing in the third key position and
                    ' always show icon 1.
                    Case JanelasTipos.DevolucoesPropostas
                        ojChaveAux = New ArmazemIDs.IDsDevolucoes(drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, Nothing, drLinhaAux("IDRamo").ToString, drLinhaAux("IDProposta").ToString)
                        itImagemAux = 1

                    Case JanelasTipos.DevolucoesApolices
                        ojChaveAux = New ArmazemIDs.IDsDevolucoes(drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, Nothing, drLinhaAux("IDRamo").ToString, drLinhaAux("IDApolice").ToString)
                        itImagemAux = 1

                    ' Returns on premiums, reversals and claims fill the third key position with
                    ' IDApolice and show 3 when direct, 1 otherwise.
                    Case JanelasTipos.DevolucoesPremios
                        ojChaveAux = New ArmazemIDs.IDsDevolucoes(drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, drLinhaAux("IDApolice").ToString, drLinhaAux("IDRamo").ToString, drLinhaAux("IDRecibo").ToString)
                        itImagemAux = IIf(CBool(drLinhaAux("directo")), 3, 1)

                    Case JanelasTipos.DevolucoesEstornos
                        ojChaveAux = New ArmazemIDs.IDsDevolucoes(drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, drLinhaAux("IDApolice").ToString, drLinhaAux("IDRamo").ToString, drLinhaAux("IDEstorno").ToString)
                        itImagemAux = IIf(CBool(drLinhaAux("directo")), 3, 1)

                    Case JanelasTipos.DevolvucoesSinistros
                        ojChaveAux = New ArmazemIDs.IDsDevolucoes(drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, drLinhaAux("IDApolice").ToString, drLinhaAux("IDRamo").ToString, drLinhaAux("IDSinistro").ToString)
                        itImagemAux = IIf(CBool(drLinhaAux("directo")), 3, 1)

                    Case JanelasTipos.AprovarProposta
                        ojChaveAux = New ArmazemIDs.IDsAprovacoes( _
                        drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, _
                        drLinhaAux("IDRamo").ToString, drLinhaAux("IDProposta").ToString)

                    Case JanelasTipos.Participacoes, JanelasTipos.SinistradosParticipacoes
                        ojChaveAux = New ArmazemIDs.IDsParticipacoes( _
                        drLinhaAux("IDAgente").ToString, drLinhaAux("IDCompanhia").ToString, _
                        drLinhaAux("IDApolice").ToString, drLinhaAux("IDRamo").ToString, drLinhaAux("IDParticipacao").ToString, False)

                    Case JanelasTipos.RecibosCompanhia
                        ojChaveAux = New ArmazemIDs.IDsRecibosCompanhia(drLinhaAux("IDAgente").ToString, CLng(drLinhaAux("IDRecibo")))
                        ' Company receipts show icon 1 when nulo is true, 0 otherwise.
                        itImagemAux = IIf(CBool(drLinhaAux("nulo")), 1, 0)

                    Case JanelasTipos.AuditoriaAccoes
                        ' Audit rows all share this same string as key rather than an ID object.
                        ojChaveAux = "auditoria"

                    ' Filters always take icon 4; reports and import models further down take 5.
                    Case JanelasTipos.AgendaFiltros
                        itImagemAux = 4
                        ojChaveAux = New ArmazemIDs.IDsFiltros(CLng(drLinhaAux("IDFiltro")), CInt(drLinhaAux("IDJanela")))

                    Case JanelasTipos.Colaboradores
                        ojChaveAux = New ArmazemIDs.IDsColaboradores(drLinhaAux("IDColaborador").ToString)
                        ' Collaborators and groups show icon 0 when activo, 1 when not.
                        itImagemAux = IIf(CBool(drLinhaAux("activo")), 0, 1)

                    Case JanelasTipos.Grupos
                        ojChaveAux = New ArmazemIDs.IDsGrupos(drLinhaAux("IDGrupo").ToString)
                        itImagemAux = IIf(CBool(drLinhaAux("activo")), 0, 1)

                    Case JanelasTipos.RelatoriosListagem
                        ojChaveAux = New ArmazemIDs.IDsRelatorios(CLng(drLinhaAux("IDRelatorio")), drLinhaAux("Nome").ToString, drLinhaAux("Ficheiro").ToString, CBool(drLinhaAux("MostraGrupos")), CBool(drLinhaAux("Sistema")))
                        itImagemAux = 5

                    Case JanelasTipos.ImportacaoCompanhia
                        ojChaveAux = New ArmazemIDs.IDsModelos(CLng(drLinhaAux("IDModeloImportacao")), drLinhaAux("Nome").ToString, drLinhaAux("Ficheiro").ToString, CInt(drLinhaAux("Tabela")), drLinhaAux("caracterSeparador").ToString)
                        itImagemAux = 5

                End Select

                ' The first column supplies the item's main text; the DataRow column read is the
                ' field's sinonimo when non-empty, else campoSQL, the same rule used for the
                ' sub-items below.
                clColunasAux = CType(Me.Columns.Item(0), ColunaListView)

                If clColunasAux.pDefinicoesCampo.sinonimo = String.Empty Then
                    stValor = CStr(clColunasAux.pDefinicoesCampo.campoSQL)
                Else
                    stValor = CStr(clColunasAux.pDefinicoesCampo.sinonimo)
                End If

                Dim LiItemAux As New ListViewElemento(ojChaveAux, _
                                     formatarElemento(drLinhaAux.Item(stValor), clColunasAux))


                ' Every branch above leaves a value of 0 or more, so the index is set on each
                ' item.
                If itImagemAux >= 0 Then
                    LiItemAux.ImageIndex = itImagemAux
                End If

                'colocação dos restantos sub itens
                For Each clColunasAux In Me.Columns
                    ' Column 0 is skipped because its value is already the item text. The rest are
                    ' added in column order, so SubItems index n lines up with Columns index n,
                    ' which both export routines depend on.
                    If clColunasAux.Index > 0 Then
                        With LiItemAux.SubItems
                            If clColunasAux.pDefinicoesCampo.sinonimo <> "" Then
                                stValor = CStr(clColunasAux.pDefinicoesCampo.sinonimo)
                            Else
                                stValor = CStr(clColunasAux.pDefinicoesCampo.campoSQL)
                            End If

                            .Add(formatarElemento(drLinhaAux.Item(stValor), clColunasAux))
                        End With

                        ' Summed columns add the raw row value, not the formatted text. DBNull
                        ' counts as 0, and a value CDbl cannot convert throws. For example, a
                        ' column holding 10.5, DBNull and 4 ends with a total of 14.5.
                        If clColunasAux.pDefinicoesCampo.soma Then
                            'É necessário somar
                            Dim doValorAuxiliar As Double
                            If IsDBNull(drLinhaAux.Item(stValor)) Then
                                doValorAuxiliar = 0
                            Else
                                doValorAuxiliar = CDbl(drLinhaAux.Item(stValor))
                            End If

                            ' The first value for a column creates its entry; later rows add to
                            ' it.
                            If coListaSomas.IndexOfKey(clColunasAux.Index) > -1 Then coListaSomas.Item(clColunasAux.Index) += doValorAuxiliar _
                            Else coListaSomas.Add(clColunasAux.Index, doValorAuxiliar)
                        End If
                    End If
                Next
                Me.Items.Add(LiItemAux)
            Next

            ' Totals are added only when at least one column is summed: first a blank row, then a
            ' row labelled "Totais". Both have a Nothing key, which is how the second mExportarTxt
            ' recognizes and skips them.
            If coListaSomas.Count > 0 Then
                'coloca a linha de totais
                clColunasAux = CType(Me.Columns.Item(0), ColunaListView)
                Dim liSeparadorAux As New ListViewElemento(Nothing, "")
                For Each clColunasAux In Me.Columns
                    If clColunasAux.Index > 0 Then liSeparadorAux.SubItems.Add("")
                Next
                Me.Items.Add(liSeparadorAux)

                clColunasAux = CType(Me.Columns.Item(0), ColunaListView)
                Dim liTotaisAux As New ListViewElemento(Nothing, "Totais")

                'Adiciona os totais
                For Each clColunasAux In Me.Columns
                    If clColunasAux.Index > 0 Then
                        If coListaSomas.IndexOfKey(clColunasAux.Index) > -1 Then
                            ' Each total is formatted with that column's own definition, so a
                            ' formato applies to it as to the cells; unsummed columns get an empty
                            ' cell.
                            liTotaisAux.SubItems.Add(formatarElemento(coListaSomas.Item(clColunasAux.Index), clColunasAux))
                        Else
                            liTotaisAux.SubItems.Add("")
                        End If
                    End If
                Next
                Me.Items.Add(liTotaisAux)
            End If

            ' Puts back the cursor saved on entry.
            Cursor.Current = cursorActual

            ' The method sets no other value, so a normal return gives True.
            Return blCompleto
        End Function
        ''' <summary>
        ''' Writes every list row, summary rows included, as plain text. The first line holds the
        ''' column captions, and each following line holds one item's sub-item texts. All values are
        ''' joined by the current culture's list separator, with no quoting. Returns False when
        ''' there are no columns or items, when the user cancels, or when writing fails after the
        ''' error is shown.
        ''' </summary>
        Public Function mExportarTxt(ByVal stFicheiroAux As String) As Boolean
            Dim blExportado As Boolean = True 'valor de retorno

            If Me.Columns.Count = 0 Or Me.Items.Count = 0 Then
                blExportado = False
            Else
                Dim fsFicheiroAux As System.IO.FileStream
                Dim swFluxoAux As System.IO.StreamWriter

                Dim stLinhaAux As String


                'Estado
                Dim faEstadoAux As New Apoio.Estado
                ' The progress form is shown with a visible cancel button; its bar starts at 1 and
                ' steps once per row written, up to the item count.
                With faEstadoAux
                    .Show("A criar ficheiro de exportação", True)
                    .btCancelar.Visible = True
                    'Define as características da barra de estado
                    With .pbProgresso
                        .Visible = True
                        .Maximum = Me.Items.Count
                        .Step = 1
                        .Value = CInt(IIf(Me.Items.Count > 0, 1, 0))
                    End With
                End With
                'Inicia o processo de exportação

                apagarFicheiro(stFicheiroAux, False)

                Try
                    ' OpenOrCreate does not truncate an existing file, and the Seek places writing
                    ' at its start.
                    fsFicheiroAux = New FileStream(stFicheiroAux, FileMode.OpenOrCreate, FileAccess.Write)
                    swFluxoAux = New StreamWriter(fsFicheiroAux)
                    swFluxoAux.BaseStream.Seek(0, SeekOrigin.Begin)

                    'Escolhe o cabeçalho
                    Dim ehItemAux As ColumnHeader

                    For Each ehItemAux In Me.Columns
                        ' The unset line starts as Nothing, which VB compares equal to "", so no
                        ' separator goes before the first caption.
                        If stLinhaAux <> "" Then stLinhaAux += Application.CurrentCulture.TextInfo.ListSeparator
                        stLinhaAux += ehItemAux.Text
                    Next

                    swFluxoAux.WriteLine(stLinhaAux)

                    'Escolhe as linhas
                    With faEstadoAux
                        Dim lvItemAux As ListViewItem
                        Dim lviSubItemAux As ListViewItem.ListViewSubItem
                        For Each lvItemAux In Me.Items
                            stLinhaAux = "" 'limpa a linha
                            ' The status text uses a 1-based position: the third of ten items
                            ' shows "A guardar o registo 3 de 10".
                            .lbEstado.Text = "A guardar o registo " & CStr(lvItemAux.Index + 1) & " de " & CStr(Me.Items.Count)
                            For Each lviSubItemAux In lvItemAux.SubItems
                                ' By position, not by the text so far, so that empty leading cells
                                ' keep their separators and the columns stay in line.
                                If lvItemAux.SubItems.IndexOf(lviSubItemAux) > 0 Then stLinhaAux += Application.CurrentCulture.TextInfo.ListSeparator
                                stLinhaAux += lviSubItemAux.Text
                            Next

                            swFluxoAux.WriteLine(stLinhaAux)
                            ' DoEvents lets the cancel button set pCancelou. Cancelling stops at
                            ' the current row, removes the partial file and the function
                            ' returns False.
                            System.Windows.Forms.Application.DoEvents()

                            With faEstadoAux
                                .pbProgresso.PerformStep()
                                .BringToFront()
                                If .pCancelou Then blExportado = False : Exit For
                            End With
                        Next
                    End With
                    ' The writer is closed before the stream so its buffered text reaches the file
                    ' before the partial-file removal below.
                    swFluxoAux.Close()
                    fsFicheiroAux.Close()
                    If Not blExportado Then apagarFicheiro(stFicheiroAux, False)

                    ' Clearing both references means the Finally closes the stream only when an
                    ' exception came before this point.
                    swFluxoAux = Nothing
                    fsFicheiroAux = Nothing
                Catch excepcaoAux As Exception
                    'Apresenta mensagem de erro
                    faEstadoAux.Hide()

                    blExportado = False
                    ' The error is shown here to the user; the caller only receives False.
                    Apoio.Erro.mMostrar("Ficheiro", "Impossível criar/escrever no ficheiro de exportação", excepcaoAux.Message, Apoio.Erro.IconCaixa.Erro)
                Finally
                    If fsFicheiroAux IsNot Nothing Then fsFicheiroAux.Close()
                    ' The progress form is closed on every path, success, cancel or failure.
                    faEstadoAux.Close()
                End Try
            End If

            Return blExportado

        End Function

        ''' <summary>
        ''' Writes rows in the field order given by the Biblioteca table instead of the list's
        ''' column order. The header lists each entry's nome in double quotes. Each item with a
        ''' non-Nothing pIDs gets one quoted cell per entry, taken from the sub-item whose column's
        ''' field nome matches; with no match the cell is empty. This overload shows no cancel
        ''' button and checks no cancel flag, so it runs to the end once started.
        ''' </summary>
        Public Function mExportarTxt(ByVal stFicheiroAux As String, ByVal dtBibliotecaAux As dsApoio.BibliotecaDataTable) As Boolean
            Dim blExportado As Boolean = True 'valor de retorno

            If Me.Columns.Count = 0 Or Me.Items.Count = 0 Then
                blExportado = False
            Else
                Dim fsFicheiroAux As System.IO.FileStream
                Dim swFluxoAux As System.IO.StreamWriter

                Dim stLinhaAux As String
                ' Marks that a cell slot was opened but left empty, so the next slot still gets
                ' its separator even while the line text is empty.
                Dim blAdicionadoVirgula As Boolean 'guarda a informação se foi adicionado o caracter ; 

                'Estado
                Dim faEstadoAux As New Apoio.Estado
                With faEstadoAux
                    .Show("A criar ficheiro de exportação", True)

                    'Define as características da barra de estado
                    With .pbProgresso
                        .Visible = True
                        .Maximum = Me.Items.Count
                        .Step = 1
                        .Value = CInt(IIf(Me.Items.Count > 0, 1, 0))
                    End With
                End With
                'Inicia o processo de exportação

                apagarFicheiro(stFicheiroAux, False)

                Try
                    fsFicheiroAux = New FileStream(stFicheiroAux, FileMode.OpenOrCreate, FileAccess.Write)
                    swFluxoAux = New StreamWriter(fsFicheiroAux)
                    swFluxoAux.BaseStream.Seek(0, SeekOrigin.Begin)

                    'Apresenta o cabeçalho
                    For Each Biblioteca As dsApoio.BibliotecaRow In dtBibliotecaAux
                        ' Escreve os nomes das colunas nos ficheiros
                        If stLinhaAux <> "" Then stLinhaAux += Application.CurrentCulture.TextInfo.ListSeparator
                        ' Header names are wrapped in double quotes, as the row cells are below.
                        stLinhaAux += """" + Biblioteca.nome + """"
                    Next
                    swFluxoAux.WriteLine(stLinhaAux)

                    'Escolhe as linhas
                    With faEstadoAux
                        Dim lvItemAux As ListViewItem
                        Dim lviSubItemAux As ListViewItem.ListViewSubItem

                        For Each lvItemAux In Me.Items

                            If CType(lvItemAux, ListViewElemento).pIDs IsNot Nothing Then
                                'só se estiver preenchido é que é para guardar

                                stLinhaAux = "" 'limpa a linha
                                blAdicionadoVirgula = False

                                .lbEstado.Text = "A guardar o registo " & CStr(lvItemAux.Index + 1) & " de " & CStr(Me.Items.Count)

                                For Each Biblioteca As dsApoio.BibliotecaRow In dtBibliotecaAux

                                    ' With entries A, B, C, a list holding only A and C, and ";"
                                    ' as separator: A adds "a", B adds ";" and finds nothing, C
                                    ' adds ";" and "c", giving "a";;"c". If A were missing, the
                                    ' line is still empty at B and the flag alone adds the
                                    ' separator, giving ;"b";"c".
                                    If stLinhaAux <> "" Or blAdicionadoVirgula = True Then stLinhaAux += Application.CurrentCulture.TextInfo.ListSeparator
                                    blAdicionadoVirgula = True

                                    For Each lviSubItemAux In lvItemAux.SubItems
                                        ' Looking the column up by sub-item position relies on
                                        ' mPreencherLista having added one sub-item per column in
                                        ' order; the first match ends the inner search.
                                        If CType(Me.Columns.Item(lvItemAux.SubItems.IndexOf(lviSubItemAux)), Quaritix.ColunaListView).pDefinicoesCampo.nome = Biblioteca.nome Then
                                            stLinhaAux += """" + lviSubItemAux.Text + """"
                                            blAdicionadoVirgula = False 'referência que foi encontrada uma vírgula e é para tirar
                                            Exit For
                                        End If
                                    Next

                                Next
                                swFluxoAux.WriteLine(stLinhaAux)

                                .pbProgresso.PerformStep()
                                .BringToFront()
                            End If
                        Next
                    End With
                    swFluxoAux.Close()
                    fsFicheiroAux.Close()

                    swFluxoAux = Nothing
                    fsFicheiroAux = Nothing
                Catch excepcaoAux As Exception
                    'Apresenta mensagem de erro
                    faEstadoAux.Hide()

                    blExportado = False
                    Apoio.Erro.mMostrar("Ficheiro", "Impossível criar/escrever no ficheiro de exportação", excepcaoAux.Message, Apoio.Erro.IconCaixa.Erro)
                Finally
                    ' Closes the stream only if an exception left it open, then closes the
                    ' progress form on every path.
                    If fsFicheiroAux IsNot Nothing Then fsFicheiroAux.Close()
                    faEstadoAux.Close()
                End Try
            End If

            Return blExportado

        End Function

        ''' <summary>
        ''' Finds the first item whose text contains stTextoProcuraAux, ignoring case through
        ''' ToUpper on both sides, and selects it. An itColunaAux of -1 searches every sub-item, the
        ''' first column included; any other value searches only that sub-item index. The scan
        ''' starts at the first item each time, so repeated calls land on the same match. Empty
        ''' search text returns at once.
        ''' </summary>
        Public Sub mProcurarTexto(ByVal itColunaAux As Integer, ByVal stTextoProcuraAux As String)

            If stTextoProcuraAux = String.Empty Then Exit Sub

            Dim blEncontrou As Boolean 'variável de retorno

            'Inicia a class de progresso
            Dim faEstadoAux As New Apoio.Estado
            Dim lviListaAux As ListViewItem

            With faEstadoAux
                .btCancelar.Visible = True

                'Define as características da barra de estado
                With .pbProgresso
                    .Visible = True
                    .Maximum = Me.Items.Count
                    .Step = 1
                    .Value = CInt(IIf(Me.Items.Count > 0, 1, 0))
                End With
                .Show("A localizar texto", False)
            End With 'termina a class de progresso

            For Each lviListaAux In Me.Items
                If itColunaAux = -1 Then
                    'vê em todas as colunas
                    Dim lvssEtiquetaAux As ListViewItem.ListViewSubItem
                    For Each lvssEtiquetaAux In lviListaAux.SubItems
                        If InStr(lvssEtiquetaAux.Text.ToUpper, stTextoProcuraAux.ToUpper) > 0 Then
                            'para o ciclo
                            blEncontrou = True
                            Exit For
                        End If
                    Next

                Else
                    'procura só nesta coluna
                    If InStr(lviListaAux.SubItems(itColunaAux).Text.ToUpper, stTextoProcuraAux.ToUpper) > 0 Then
                        'para encontrou este item
                        blEncontrou = True
                    End If
                End If

                If blEncontrou Then
                    'para o ciclo
                    Exit For
                Else
                    'Atualiza a barra de estado
                    System.Windows.Forms.Application.DoEvents()

                    ' Between non-matching items, DoEvents lets the cancel button be handled; a
                    ' cancel ends the scan with no match.
                    With faEstadoAux
                        .pbProgresso.PerformStep()
                        .BringToFront()
                        If .pCancelou Then
                            Exit For
                        End If
                    End With
                End If
            Next

            faEstadoAux.Close()

            ' After Exit For the loop variable still holds the matched item, which is selected
            ' alone, scrolled into view and focused. A cancelled or fruitless search shows "Texto
            ' não encontrado".
            If blEncontrou Then
                Me.SelectedItems.Clear()
                lviListaAux.Selected = True
                lviListaAux.EnsureVisible()
                Me.Focus()
            Else
                System.Windows.Forms.MessageBox.Show("Texto não encontrado", AssemblyInfo.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)

            End If
        End Sub


    End Class

End Namespace
