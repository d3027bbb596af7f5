' Loads a cash sheet for the agent in _stIDAgente and the picked date through the "folhaCaixa"
' stored procedure into _dsFolhaCaixa, shows its totals in labels, and lists one of four result
' tables in lvLista. Four radio buttons pick the view. Each switch rebuilds the column library in
' _dsApoio.Biblioteca, and that library drives the list columns, the search combo and the mail
' merge. The form's buttons open, delete, search, export, merge and print from that list.
' mChamarFolha must succeed before radios does anything, because radios exits while the DataSet
' has no tables.
Option Strict On
Option Explicit On 

Imports System.Data.SqlClient

Public Class FolhaCaixa
    Inherits Quaritix.QuaritixForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Holds the procedure's result sets. radios reads them by position: 0 for prémios, 1 for
    ''' estornos, 2 for sinistros and 3 for caixa. The DataSet has no tables until the first
    ''' successful fill.
    ''' </summary>
    Private _dsFolhaCaixa As New DataSet
    ''' <summary>
    ''' Its Biblioteca table describes the columns of the current view. radios clears and rebuilds
    ''' it on every view switch, and btCarta_Click passes it to the mail merge form.
    ''' </summary>
    Dim _dsApoio As New dsApoio
    ''' <summary>
    ''' Shared scratch row. Each column definition calls novaLinhaBiblioteca first, sets fields
    ''' inside the With block, then adds the row. Skipping the new-row call would re-add a row that
    ''' already belongs to the table, which ADO.NET rejects.
    ''' </summary>
    Dim _linhaBiblioteca As dsApoio.BibliotecaRow

    ''' <summary>
    ''' Gives every field of the new row a default so none stays DBNull. Typed DataSet properties
    ''' throw when they read DBNull. The defaults make an NVarChar column, 150 wide, left aligned,
    ''' shown in the grid, not summed and not required; callers override only what differs.
    ''' </summary>
    Private Sub novaLinhaBiblioteca()
        _linhaBiblioteca = _dsApoio.Biblioteca.NewBibliotecaRow
        With _linhaBiblioteca
            .campoSQL = "" : .campoSQLCompleto = "" : .sinonimo = ""
            .nome = "" : .formato = "" : .tipo = SqlDbType.NVarChar
            .alinhamento = 0 : .inicio = False : .soma = False
            .tamanho = 150
            .fromSQL = "" : .fromSQL1 = ""
            .grelha = True : .obrigatorio = False : .aceitaSempreTexto = False
            .valorInicio = ""
        End With
    End Sub

    ''' <summary>
    ''' Builds the column library for the three cobrança views. The Select picks the table prefix
    ''' and the ID column. For example, CobrancaEstornos gives "estornosCobrancas.IDEstorno"
    ''' captioned "Estorno". Case Else takes CobrancaSinistros and any other value. Rows are added
    ''' in display order, and that order also sets the search combo indexes.
    ''' </summary>
    Private Sub CriarBiblioCobrancas(ByVal jtJAnelaTipoAux As JanelasTipos)
        Dim strTabelaAux, strID, strNomeID As String
        Select Case jtJAnelaTipoAux
            Case JanelasTipos.CobrancaPremios
                strTabelaAux = "recibos"
                strID = "Recibo" : strNomeID = "Prémio"
            Case JanelasTipos.CobrancaEstornos
                strTabelaAux = "estornos"
                strID = "Estorno" : strNomeID = "Estorno"
            Case Else ' sinistros
                strTabelaAux = "sinistros"
                strID = "Sinistro" : strNomeID = "Sinistro"
        End Select

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = strTabelaAux & "Cobrancas.IDAgente"
            .nome = "Agente"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "IDRamo"
            .campoSQLCompleto = strTabelaAux & "Cobrancas.IDRamo"
            .nome = "Ramo"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = strTabelaAux & "Cobrancas.IDCompanhia"
            .nome = "Companhia"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "IDApolice"
            .campoSQLCompleto = strTabelaAux & "Cobrancas.IDApolice"
            .nome = "Apolice"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "ID" & strID
            .campoSQLCompleto = strTabelaAux & "Cobrancas.ID" & strID
            .nome = strNomeID
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "IDCobranca"
            .campoSQLCompleto = strTabelaAux & "Cobrancas.IDCobranca"
            .nome = "Cobrança"
            ' Number columns are right aligned; the default 0 left-aligns text.
            .alinhamento = HorizontalAlignment.Right
            .tamanho = 60
            .tipo = SqlDbType.Int
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "dtCobranca"
            .campoSQLCompleto = strTabelaAux & "Cobrancas.dtCobranca"
            .nome = "Dt.Cobrança"
            .tipo = SqlDbType.DateTime
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "Valor"
            .campoSQLCompleto = strTabelaAux & "Cobrancas.valor"
            .nome = "Valor"
            .tipo = SqlDbType.Money
            .alinhamento = HorizontalAlignment.Right
            .formato = "N"
            ' soma flags the column for a total; only Valor is flagged in this view.
            .soma = True
            .tamanho = 90
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "IDEntidade"
            ' The tomador columns come from the entidades table, not from the cobranças table, so
            ' no prefix is used.
            .campoSQLCompleto = "entidades.IDEntidade"
            .nome = "Tomador"
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "entidades.nome"
            ' Three columns share the SQL name "nome" (entidades, cobrancasTipos and
            ' colaboradores), so each gets its own sinonimo to keep the columns apart.
            .sinonimo = "entidadeNome"
            .nome = "Tomador - nome"
            .tamanho = 200
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "cobrancasTipos.nome"
            .sinonimo = "cobrancaTipoNome"
            .nome = "Tipo"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "descricao"
            .campoSQLCompleto = strTabelaAux & "Cobrancas.descricao"
            .nome = "Descricao"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "numeroDoc"
            .campoSQLCompleto = strTabelaAux & "Cobrancas.numeroDoc"
            .nome = "N.Documento"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "dtDoc"
            .campoSQLCompleto = strTabelaAux & "Cobrancas.dtDoc"
            .nome = "Dt.Documento"
            .tipo = SqlDbType.DateTime
            .formato = "d"
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "arquivado"
            ' arquivado and directo are read from the base table (for example
            ' "recibos.arquivado"), not from the Cobrancas table like the columns around them.
            .campoSQLCompleto = strTabelaAux & ".arquivado"
            .nome = "Rec.arquivado"
            .tipo = SqlDbType.Bit
            .tamanho = 40
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "directo"
            .campoSQLCompleto = strTabelaAux & ".directo"
            .nome = "Rec.directo"
            .tipo = SqlDbType.Bit
            .tamanho = 40
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "aparecePrestacao"
            .campoSQLCompleto = strTabelaAux & "Cobrancas.aparecePrestacao"
            .nome = "Aparece prest."
            .tipo = SqlDbType.Bit
            .tamanho = 40
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "colaboradorNome"
            .nome = "Colaborador"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
    End Sub

    ''' <summary>
    ''' Builds the fixed column library for the caixa view. It takes no parameter because every
    ''' column is qualified with caixa, caixasTipos, caixaPrestacao or colaboradores. Both débito
    ''' and crédito are flagged for totals.
    ''' </summary>
    Private Sub CriarBiblioCaixa()
        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "caixa.IDAgente"
            .nome = "Agente"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = "caixa.IDCompanhia"
            .nome = "Companhia"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "IDCaixa"
            .campoSQLCompleto = "caixa.IDCaixa"
            .alinhamento = HorizontalAlignment.Right
            .nome = "Caixa"
            .tipo = SqlDbType.Int
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "dtCaixa"
            .campoSQLCompleto = "caixa.dtCaixa"
            .nome = "Dt.Caixa"
            .tipo = SqlDbType.DateTime
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "debito"
            .campoSQLCompleto = "caixa.debito"
            .nome = "Débito"
            .tipo = SqlDbType.Money
            .alinhamento = HorizontalAlignment.Right
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "credito"
            .campoSQLCompleto = "caixa.credito"
            .nome = "Crédito"
            .tipo = SqlDbType.Money
            .alinhamento = HorizontalAlignment.Right
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "caixasTipos.nome"
            .sinonimo = "caixaTipoNome"
            .nome = "Tipo"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "descricao"
            .campoSQLCompleto = "caixa.descricao"
            .nome = "Descrição"
            .tamanho = 200
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "numeroDoc"
            .campoSQLCompleto = "caixa.numeroDoc"
            .nome = "N.Documento"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "dtDoc"
            .campoSQLCompleto = "caixa.dtDoc"
            .nome = "Dt.Documento"
            .tipo = SqlDbType.DateTime
            .formato = "d"
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "prestacao"
            .campoSQLCompleto = "caixa.prestacao"
            .nome = "Próx.Prest."
            .tipo = SqlDbType.Bit
            .tamanho = 40
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "arquivado"
            .campoSQLCompleto = "caixa.arquivado"
            .nome = "Arquivado"
            .tipo = SqlDbType.Bit
            .tamanho = 40
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "directo"
            .campoSQLCompleto = "caixa.directo"
            .nome = "Directo"
            .tipo = SqlDbType.Bit
            .tamanho = 40
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "IDPrestacao"
            ' Unlike the rest, the prestação number comes from the caixaPrestacao table.
            .campoSQLCompleto = "caixaPrestacao.IDPrestacao"
            .nome = "Prest.Contas"
            .tipo = SqlDbType.Int
            .alinhamento = HorizontalAlignment.Right
            .tamanho = 80
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "colabooradorNome"
            .nome = "Colaborador"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "observacoes"
            .campoSQLCompleto = "caixa.observacoes"
            .nome = "Observações"
            .tamanho = 200
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "campo1"
            .campoSQLCompleto = "caixa.campo1"
            .nome = "Campo 1"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = "caixa.campo2"
            .nome = "Campo 2"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = "caixa.campo3"
            .nome = "Campo 3"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "utilizador"
            .campoSQLCompleto = "caixa.utilizador"
            .nome = "Último utilizador"
            .tamanho = 200
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "caixa.dtAlteracao"
            .nome = "Dt.Última alteração"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
    End Sub

    ''' <summary>
    ''' Opens a caixa record window. IDsCaixaAux stays Nothing for a new record or an empty
    ''' selection, and mFicha receives it that way. Only the first selected item is used. The cast
    ''' assumes the list holds Quaritix.ListViewElemento items, as mPreencherLista fills it.
    ''' </summary>
    Private Sub fichaCaixa(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsCaixaAux As seguros.ArmazemIDs.IDsCaixa
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then IDsCaixaAux = CType(CType(lvLista.SelectedItems.Item(0), Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCaixa)
        ArmazemIDs.IDsCaixa.mFicha(IDsCaixaAux, Funcoes._fmPrincipal, blForcarJanelaAux)
    End Sub

    ''' <summary>
    ''' Same as fichaCaixa, for cobranças. The window type comes from the checked radio, and the
    ''' Else branch covers sinistros. This method is reached only when rbCaixa is not checked.
    ''' </summary>
    Private Sub fichaCobranca(ByVal blNovoAux As Boolean, ByVal blForcarJanelaAux As Boolean)
        Dim IDsCobrancasAux As seguros.ArmazemIDs.IDsCobrancasRecibos
        Dim jtJanelasTipoAux As JanelasTipos
        If rbPremios.Checked Then
            jtJanelasTipoAux = JanelasTipos.CobrancaPremios
        ElseIf rbEstornos.Checked Then
            jtJanelasTipoAux = JanelasTipos.CobrancaEstornos
        Else
            jtJanelasTipoAux = JanelasTipos.CobrancaSinistros
        End If
        If lvLista.SelectedItems.Count > 0 And Not blNovoAux Then IDsCobrancasAux = CType(CType(lvLista.SelectedItems.Item(0), Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsCobrancasRecibos)
        ArmazemIDs.IDsCobrancasRecibos.mFicha(IDsCobrancasAux, Funcoes._fmPrincipal, jtJanelasTipoAux, blForcarJanelaAux, "", "")
    End Sub

    ''' <summary>
    ''' Runs the stored procedure and fills _dsFolhaCaixa. It returns False, with nothing changed,
    ''' if the connection fails to open. On success it fills the four total labels from the output
    ''' parameters and switches the list back to the prémios view.
    ''' </summary>
    Public Function mChamarFolha() As Boolean
        Dim consFolhaCaixa As BD.Consultar
        Dim cmFolhaCaixa As New SqlCommand("folhaCaixa", pLigacao.conexao)
        cmFolhaCaixa.CommandType = CommandType.StoredProcedure
        With cmFolhaCaixa.Parameters
            ' Parameter names are given here without "@" but read back below as "@..."; those
            ' lookups depend on criarParametro adding the prefix.
            .Add(Funcoes.criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
            .Add(Funcoes.criarParametro("PdtFolhaCaixa", SqlDbType.DateTime, Funcoes.dataSemHoras(dtDtFolhaCaixa.Value)))
            .Add(Funcoes.criarParametro("PtotalFolhaCaixa", SqlDbType.Money, Nothing))
            .Add(Funcoes.criarParametro("Pliquido", SqlDbType.Money, Nothing))
            .Add(Funcoes.criarParametro("Pdebito", SqlDbType.Money, Nothing))
            .Add(Funcoes.criarParametro("Pcredito", SqlDbType.Money, Nothing))

            ' SqlClient fills output parameter values only after the result sets are fully read.
            ' That is why the labels are set after fillDA returns.
            .Item("@PtotalFolhaCaixa").Direction = ParameterDirection.Output
            .Item("@Pliquido").Direction = ParameterDirection.Output
            .Item("@Pdebito").Direction = ParameterDirection.Output
            .Item("@Pcredito").Direction = ParameterDirection.Output
        End With
        Dim daAux As New SqlClient.SqlDataAdapter(cmFolhaCaixa)

        Dim blResult As Boolean
        If pLigacao.abrir() Then
            consFolhaCaixa = New BD.Consultar
            ' Clearing the DataSet removes the rows but keeps the tables. After the first load,
            ' Tables.Count stays above zero, and the fill adds rows into the existing tables.
            _dsFolhaCaixa.Clear()
            blResult = consFolhaCaixa.fillDA(daAux, _dsFolhaCaixa, Nothing, False)
            If blResult Then
                lbTotal.Text = CStr(cmFolhaCaixa.Parameters("@PtotalFolhaCaixa").Value)
                lbLiquido.Text = CStr(cmFolhaCaixa.Parameters("@Pliquido").Value)
                lbDebito.Text = CStr(cmFolhaCaixa.Parameters("@Pdebito").Value)
                lbCredito.Text = CStr(cmFolhaCaixa.Parameters("@Pcredito").Value)
            End If
            ' The connection is closed before any error is shown, so a dialog never keeps it open.
            pLigacao.fechar()
            consFolhaCaixa.mostraErro(True)

            ' Checking rbPremios raises CheckedChanged, which calls radios. If rbPremios is
            ' already checked, no event fires, so radios is called directly to show the new data.
            ' Either way, every reload ends on the prémios view.
            If blResult Then
                If Not rbPremios.Checked Then
                    rbPremios.Checked = True
                Else
                    radios(rbPremios, Nothing)
                End If
            End If

        End If
        Return blResult
    End Function

    ''' <summary>
    ''' One handler serves six controls. btNovo and miNovo ask for a new record, and
    ''' miPropriedadesNova forces a new window. When lvLista_KeyUp calls it with Nothing, both flags
    ''' are False and the selected record opens. A minimized form is restored first.
    ''' </summary>
    Private Sub botoesFicha_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miPropriedades.Click, lvLista.DoubleClick, btPropriedades.Click, btNovo.Click, miPropriedadesNova.Click, miNovo.Click
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
        Dim blNovoAux As Boolean = (sender Is Me.btNovo) Or (sender Is Me.miNovo)
        ' Only the caixa view opens caixa records; the three other views open cobranças.
        If Me.rbCaixa.Checked Then
            fichaCaixa(blNovoAux, sender Is Me.miPropriedadesNova)
        Else
            fichaCobranca(blNovoAux, sender Is Me.miPropriedadesNova)
        End If
    End Sub

    ''' <summary>
    ''' Every refresh source reloads the whole sheet, which also resets the view to prémios.
    ''' </summary>
    Private Sub btFolhaCaixa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miActualizar.Click, btFolhaCaixa.Click, btActualizar.Click

        Me.mChamarFolha()

    End Sub

    ''' <summary>
    ''' The merge receives the current column library and the list as shown, so it follows the
    ''' active view. An empty list does nothing.
    ''' </summary>
    Private Sub btCarta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miCarta.Click, btCarta.Click
        If lvLista.Items.Count = 0 Then Exit Sub
        Dim ffMailMerge As New seguros.Apoio.mailMerge(_dsApoio.Biblioteca, lvLista)
        ffMailMerge.ShowDialog()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the selected records one at a time on a single open
    ''' connection. A progress window lets the user stop between items. Afterwards it reports rows
    ''' that were not removed and reloads the sheet.
    ''' </summary>
    Private Sub btApagar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btApagar.Click, miApagar.Click
        If lvLista.SelectedItems.Count = 0 Then Exit Sub

        Dim strTextoAux As String
        strTextoAux = "Quer mesmo apagar " & lvLista.SelectedItems.Count & " registos?"
        If MessageBox.Show(strTextoAux, AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub

        Dim blResult As Boolean = True
        Dim i As Integer = 0, intQuantReg As Integer = 0
        ' One command is reused; each item's mConfigurarApagar sets it up again before it runs.
        Dim comAux As New SqlCommand("", pLigacao.conexao)
        If Not pLigacao.abrir() Then Exit Sub

        Dim consApagar As New seguros.BD.Consultar
        Dim ffEstado As New Apoio.Estado
        With ffEstado
            .btCancelar.Visible = True
            With .pbProgresso
                .Visible = True
                .Maximum = lvLista.SelectedItems.Count
                .Step = 1
                ' The earlier exit ensures at least one selected item, so the bar starts at 1.
                ' Example with 3 selected: Maximum is 3, and Value goes 1, 2, 3, with the last
                ' step held at the maximum.
                .Value = CInt(IIf(lvLista.SelectedItems.Count > 0, 1, 0))
            End With
            .Show("A apagar registos", False)
        End With

        ' The checked radio sets the delete type and the action type logged; caixa is the
        ' fallback.
        Dim jtCobrancaTipoAux As JanelasTipos
        If rbPremios.Checked Then
            jtCobrancaTipoAux = JanelasTipos.CobrancaPremios
        ElseIf rbEstornos.Checked Then
            jtCobrancaTipoAux = JanelasTipos.CobrancaEstornos
        ElseIf rbSinistros.Checked Then
            jtCobrancaTipoAux = JanelasTipos.CobrancaSinistros
        Else
            jtCobrancaTipoAux = JanelasTipos.Caixa
        End If
        Dim strIDAux As String
        Dim lviIDAuxViews As ListViewItem
        ' Do...Loop Until runs its body before testing, which is fine because at least one item is
        ' selected. Items whose pIDs is Nothing are skipped but still advance the index and the
        ' progress bar.
        Do
            lviIDAuxViews = lvLista.SelectedItems(i)
            If Not CType(lviIDAuxViews, Quaritix.ListViewElemento).pIDs Is Nothing Then
                Select Case jtCobrancaTipoAux
                    Case JanelasTipos.CobrancaPremios, JanelasTipos.CobrancaEstornos, JanelasTipos.CobrancaSinistros
                        CType(CType(lviIDAuxViews, Quaritix.ListViewElemento).pIDs, seguros.ArmazemIDs.IDsCobrancasRecibos).mConfigurarApagar(comAux, jtCobrancaTipoAux)
                        strIDAux = CType(CType(lviIDAuxViews, Quaritix.ListViewElemento).pIDs, seguros.ArmazemIDs.IDsCobrancasRecibos).pIDs
                    Case JanelasTipos.Caixa
                        CType(CType(lviIDAuxViews, Quaritix.ListViewElemento).pIDs, seguros.ArmazemIDs.IDsCaixa).mConfigurarApagar(comAux)
                        strIDAux = CType(CType(lviIDAuxViews, Quaritix.ListViewElemento).pIDs, seguros.ArmazemIDs.IDsCaixa).pIDs
                    Case Else
                        Exit Sub
                End Select

                ' The action is logged for every processed item, whatever executarReader returned.
                blResult = consApagar.executarReader(comAux)
                Funcoes.registarAccoes(pLigacao, seguros.Accoes.Apagar, jtCobrancaTipoAux, strIDAux)

                ' An item whose command affected zero rows counts as not deleted. Example: 5
                ' selected, 2 already gone, gives intQuantReg = 2 in the later warning.
                If consApagar.pRegistosAfectos = 0 Then intQuantReg += 1
            End If
            i += 1
            ' DoEvents lets the progress window handle the cancel click between deletions.
            Application.DoEvents()
            With ffEstado
                .pbProgresso.PerformStep()
                .BringToFront()
                ' Cancelling, like a failed execution, sets blResult to False. The loop then stops
                ' after the current item.
                If .pCancelou Then blResult = False
            End With
        Loop Until i > lvLista.SelectedItems.Count - 1 Or Not blResult
        pLigacao.fechar()
        ffEstado.Close()

        ' The count warning appears only when the query object reports no errors; otherwise
        ' mostraErro below shows the errors instead.
        If intQuantReg > 0 And consApagar.pSemErros Then
            seguros.Apoio.Erro.mMostrar("Atenção", intQuantReg & " registos não foram apagados", "Podem não existirem", Apoio.Erro.IconCaixa.Aviso)
        End If

        consApagar.mostraErro(True)

        ' Reloads through the refresh handler so totals and list reflect the deletions. The view
        ' returns to prémios.
        Me.btFolhaCaixa_Click(sender, e)
    End Sub

    Private Sub lvLista_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvLista.KeyUp
        ' Enter opens the selected record, as a double-click does.
        If e.KeyCode = Keys.Enter Then Me.botoesFicha_Click(Nothing, Nothing)

    End Sub

    Private Sub btProcurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProcurar.Click
        lvLista.mProcurarTexto(Me.cbCampoProcura.SelectedIndex - 1, Me.txTextoProcura.Text)
    End Sub

    Private Sub txTextoProcura_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txTextoProcura.Enter
        seguros.Apoio.Dicas.mTexto("Digite o texto a procurar na lista de registos." & vbNewLine & _
                        "Nota: A aplicação utiliza o critério de ""contém""" & vbNewLine & _
                        "Assim, se digitar um texto no meio de um nome, este será encontrado")
    End Sub

    Private Sub cbCampoProcura_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCampoProcura.Enter
        seguros.Apoio.Dicas.mTexto("Escolha a coluna onde quer procurar texto na lista." & vbNewLine & _
                    "<Todos> procura em todas as colunas.")
    End Sub

    Private Sub miExportarTexto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miExportarTexto.Click
        ' Shows the separator tip before asking where to save; a cancelled dialog exports nothing.
        Apoio.Dicas.mTexto("Ao exportar para formato de texto, as colunas serão separadas com o caracter ""separador de listas"" definido nas definições regionais do sistema operativo.")

        Dim dlgGuardarAux As New SaveFileDialog
        With dlgGuardarAux
            .Title = "Exportar"
            .Filter = "Documentos de text (*.txt)|*.txt|" & _
                        "Todos os ficheiros|*.*"
            .RestoreDirectory = True
        End With
        If dlgGuardarAux.ShowDialog <> DialogResult.OK Then Exit Sub

        lvLista.mExportarTxt(dlgGuardarAux.FileName)
    End Sub

    ''' <summary>
    ''' Rebuilds the list for the checked radio. CheckedChanged fires for both the radio losing its
    ''' check and the one gaining it, and the Checked test keeps it to a single rebuild. Before the
    ''' first load there are no tables, so it exits.
    ''' </summary>
    Private Sub radios(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCaixa.CheckedChanged, rbEstornos.CheckedChanged, rbPremios.CheckedChanged, rbSinistros.CheckedChanged
        If _dsFolhaCaixa.Tables.Count = 0 Then Exit Sub
        Dim intIndexAux As Integer, jtJAnelaTipoAux As JanelasTipos

        Dim rbRadio As RadioButton = CType(sender, RadioButton)
        If Not rbRadio.Checked Then Exit Sub

        ' The library is cleared before the builders run, because each builder only appends rows.
        _dsApoio.Biblioteca.Clear()
        If rbRadio Is rbPremios Then
            Me.CriarBiblioCobrancas(JanelasTipos.CobrancaPremios)
            intIndexAux = 0 : jtJAnelaTipoAux = JanelasTipos.CobrancaPremios
            lbTitulo.Text = "Valores de prémios"
        ElseIf rbRadio Is rbEstornos Then
            Me.CriarBiblioCobrancas(JanelasTipos.CobrancaEstornos)
            intIndexAux = 1 : jtJAnelaTipoAux = JanelasTipos.CobrancaEstornos
            lbTitulo.Text = "Valores de estornos"
        ElseIf rbRadio Is rbSinistros Then
            Me.CriarBiblioCobrancas(JanelasTipos.CobrancaSinistros)
            intIndexAux = 2 : jtJAnelaTipoAux = JanelasTipos.CobrancaSinistros
            lbTitulo.Text = "Valores sinistros"
        ElseIf rbRadio Is rbCaixa Then
            Me.CriarBiblioCaixa()
            intIndexAux = 3 : jtJAnelaTipoAux = JanelasTipos.Caixa
            lbTitulo.Text = "Valores em caixa"
        End If

        ' intIndexAux selects the result table matching the view. Example: on the estornos view
        ' with 12 rows, the title reads "Valores de estornos   12 registo(s)".
        lbTitulo.Text &= "   " & CStr(_dsFolhaCaixa.Tables(intIndexAux).Rows.Count) & " registo(s)"
        ' ListView.Clear removes columns as well as items, so the loop below rebuilds the columns
        ' from the new library.
        lvLista.Clear()
        cbCampoProcura.Items.Clear() : cbCampoProcura.Items.Add("<Todos>")
        For Each linha As dsApoio.BibliotecaRow In _dsApoio.Biblioteca.Rows
            lvLista.Columns.Add(New Quaritix.ColunaListView(linha))
            cbCampoProcura.Items.Add(linha.nome)
        Next
        cbCampoProcura.SelectedIndex = 0
        lvLista.mPreencherLista(jtJAnelaTipoAux, _dsFolhaCaixa.Tables(intIndexAux))
        ' Delete and new are enabled per record type, and the menu items mirror the buttons.
        Me.btApagar.Enabled = _pmPermissoes.mPodeApagar(jtJAnelaTipoAux)
        Me.btNovo.Enabled = _pmPermissoes.mPodeCriarEditar(jtJAnelaTipoAux)
        miApagar.Enabled = Me.btApagar.Enabled
        miNovo.Enabled = Me.btNovo.Enabled

    End Sub

    Private Sub txTextoProcura_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txTextoProcura.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus to the search button and runs the search.
            Me.btProcurar.Focus() : Me.btProcurar_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Opens the report list with the agent and the sheet date. The date is rebuilt from year,
    ''' month and day so its time is midnight.
    ''' </summary>
    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click, miImprimir.Click
        Dim saParametros As New SortedList

        With saParametros
            .Add("IDAgente", _stIDAgente)
            .Add("dtFolhaCaixa", New Date(dtDtFolhaCaixa.Value.Year, dtDtFolhaCaixa.Value.Month, dtDtFolhaCaixa.Value.Day))
        End With

        seguros.Apoio.relatorios.sAbrirLista(pLigacao, Me.pJanela, ModoEdicao.Actualizar, Nothing, saParametros, Nothing, Nothing)
    End Sub

End Class
