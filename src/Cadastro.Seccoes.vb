' Fills an entity's detail fields from a data reader, switches the form between its list,
' information and account sections, and builds column definitions as rows of
' `_dsApoio.Biblioteca`. `preencherInformacao` copies one reader row into the text boxes, stores
' the name in `_stEntidadeNome` and then calls `mostraSeccoes` with the account section.
' `mostraSeccoes` reads that name and `_stIDEntidade` to decide whether `cbTomador` must be
' refilled. Each `CriarBiblio` method repeats one pattern on the shared `_linhaBiblioteca` field:
' `novaLinhaBiblioteca` creates a row with default values, a `With` block overrides a few fields,
' and `AddBibliotecaRow` appends the row. The rows are appended in the order the code lists them.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class Cadastro
    Inherits Quaritix.QuaritixForm

#Region "Propriedades"


    ''' <summary>
    ''' Read-only: it returns `_jtJanelaNo` and has no setter, so callers can read the window type
    ''' through it but cannot change it.
    ''' </summary>
    Public ReadOnly Property pJanelaNO() As JanelasTipos
        Get
            Return _jtJanelaNo
        End Get
    End Property


#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' The caller keeps ownership of the reader, because this method only reads from it and never
    ''' closes it. Passing Nothing clears every field and leaves the current section and
    ''' `_stEntidadeNome` as they are.
    ''' </summary>
    Private Sub preencherInformacao(ByVal drResultAux As SqlDataReader)

        ' The Nothing branch blanks the same twenty text boxes that the success path fills. Both
        ' lists must be kept in step when a field is added.
        If drResultAux Is Nothing Then
            txTomador.Text = String.Empty
            txMorada.Text = String.Empty
            txLocalidade.Text = String.Empty
            txCodPostal.Text = String.Empty
            Me.TxActividade.Text = String.Empty
            Me.txTipoEntidade.Text = String.Empty
            Me.txTelefone.Text = String.Empty
            Me.txTelemovel.Text = String.Empty
            Me.txFax.Text = String.Empty
            Me.txMail.Text = String.Empty
            Me.txInternet.Text = String.Empty
            Me.txContribuinte.Text = String.Empty
            Me.txBI.Text = String.Empty
            Me.txPremios.Text = String.Empty
            Me.txEstornosSin.Text = String.Empty
            Me.txPagPremios.Text = String.Empty
            Me.txPagEstornosSin.Text = String.Empty
            Me.txDebito.Text = String.Empty
            Me.txCredito.Text = String.Empty
            Me.txSaldo.Text = String.Empty
            ' Leaving here skips `mostraSeccoes`, so clearing the fields does not move the form to
            ' the account section or refill `cbTomador`.
            Exit Sub
        End If


        ' Only the first row is read. If the result is empty, the method returns with the previous
        ' entity's text still showing and without switching sections.
        If Not drResultAux.Read() Then Exit Sub
        ' The name is stored before `mostraSeccoes` runs, because that method compares it with
        ' `cbTomador`'s selected text to decide on a refill.
        _stEntidadeNome = drResultAux("Nome").ToString()
        ' The id and name are joined with four spaces. For example, IDEntidade 15 and Nome "ABC"
        ' give "15    ABC".
        Me.txTomador.Text = drResultAux("IDEntidade").ToString() & "    " & _
                            drResultAux("Nome").ToString()
        Me.txMorada.Text = drResultAux("morada").ToString()
        Me.txLocalidade.Text = drResultAux("localidade").ToString()
        Me.txCodPostal.Text = drResultAux("codPostal").ToString()
        Me.TxActividade.Text = drResultAux("actividadeNome").ToString()
        Me.txTipoEntidade.Text = drResultAux("entidadeTipoNome").ToString()
        Me.txTelefone.Text = drResultAux("telefone").ToString()
        Me.txTelemovel.Text = drResultAux("telemovel").ToString()
        Me.txFax.Text = drResultAux("fax").ToString()
        Me.txMail.Text = drResultAux("mail").ToString()
        Me.txInternet.Text = drResultAux("www").ToString()
        Me.txContribuinte.Text = drResultAux("contribuinte").ToString()
        Me.txBI.Text = drResultAux("bi").ToString()
        ' Amounts are shown with a plain ToString and no number format, so they appear as the
        ' reader's value converts by default.
        Me.txPremios.Text = drResultAux("premios").ToString()
        Me.txEstornosSin.Text = drResultAux("estornosSinistros").ToString()
        Me.txPagPremios.Text = drResultAux("pagPremios").ToString()
        Me.txPagEstornosSin.Text = drResultAux("pagEstornosSinistros").ToString()
        Me.txDebito.Text = drResultAux("debito").ToString()
        Me.txCredito.Text = drResultAux("credito").ToString()
        Me.txSaldo.Text = drResultAux("saldo").ToString()


        ' After a successful load the form always lands on the account section, not on the
        ' information section.
        mostraSeccoes(seccao.Conta)
    End Sub

    Private Sub mostraSeccoes(ByVal scSeccaoAux As seccao)

        If scSeccaoAux = seccao.Lista Then
            ' These two assignments are overwritten by the IIf lines below, which set the
            ' visibility for every section value.
            Me.lvLista.Visible = True
            Me.plInformacao.Visible = False

            'activa-se 
            Me.btProcurar.Enabled = True
            Me.cbCampoProcura.Enabled = True
            Me.txTextoProcura.Enabled = True
        Else

            'desactivamos o MODO Lista
            Me.btProcurar.Enabled = False
            Me.cbCampoProcura.Enabled = False
            Me.txTextoProcura.Enabled = False
            Me.btApagar.Enabled = False
            ' Permission is checked for the Entidades window whatever `_jtJanelaNo` holds. The
            ' properties button and the menu items follow this result.
            Me.btNovo.Enabled = _pmPermissoes.mPodeCriarEditar(JanelasTipos.Entidades)
            Me.btPropriedades.Enabled = Me.btNovo.Enabled
            ' `miApagar` copies `btApagar`, which was just set to False, so delete stays off in
            ' both the toolbar and the menu outside list mode.
            Me.miApagar.Enabled = Me.btApagar.Enabled
            Me.miNovo.Enabled = Me.btNovo.Enabled
            Me.miPropriedades.Enabled = Me.btNovo.Enabled
            Me.miPropriedadesNova.Enabled = Me.btNovo.Enabled

        End If

        ' IIf returns Object, which is converted back to Boolean. For Lista only `lvLista` is
        ' shown, for Informacao only `plInformacao`, and for Conta only `plConta`.
        Me.plConta.Visible = IIf(scSeccaoAux = seccao.Conta, True, False)

        Me.plInformacao.Visible = IIf(scSeccaoAux = seccao.Informacao, True, False)
        Me.lvLista.Visible = IIf(scSeccaoAux = seccao.Lista, True, False)

        ' Lista has no branch here, so the title keeps whatever text it had before.
        If scSeccaoAux = seccao.Informacao Then
            lbTitulo.Text = "Informação sobre o Tomador"
        ElseIf scSeccaoAux = seccao.Conta Then
            lbTitulo.Text = "Conta corrente"
        End If

        'verifica se o cbTomador tem de ser ACTUALIZADO

        If cbTomador.mValor1SeleccionadoStr(True) = _stIDEntidade = False Or cbTomador.mValor2SeleccionadoStr(True) = _stEntidadeNome = False Then

            ' `A = B = False` parses as `(A = B) = False`, so this block runs when the selected id
            ' or the selected name differs from `_stIDEntidade` or `_stEntidadeNome`. Because `Or`
            ' does not short-circuit, both comparisons are always evaluated.
            With cbTomador
                .pValorInicialCampo1 = _stIDEntidade
                .pValorInicialCampo2 = _stEntidadeNome
                ' Both initial values are assigned before `mPreencheLista(True)` is called, so the
                ' refill sees the current entity's id and name.
                .mPreencheLista(True)
            End With

        End If

    End Sub


    ''' <summary>
    ''' Creates a detached row and gives every column the same starting values. Callers then
    ''' override some fields and add the row. Calling this again before adding replaces
    ''' `_linhaBiblioteca`, and the unadded row is simply dropped. A fresh row is needed for each
    ''' column, because ADO.NET throws when a row already in the table is added again.
    ''' </summary>
    Private Sub novaLinhaBiblioteca()
        _linhaBiblioteca = _dsApoio.Biblioteca.NewBibliotecaRow

        With _linhaBiblioteca
            .campoSQL = ""
            .campoSQLCompleto = ""
            .sinonimo = ""
            .nome = ""
            .formato = ""
            ' Columns that do not override these fields keep tipo 12, alinhamento 0 and tamanho
            ' 150. For example, the "Tipo" row at 224 ends up with size 150.
            .tipo = 12
            .alinhamento = 0
            .inicio = False
            .soma = False
            .tamanho = 150
            .fromSQL = ""
            .fromSQL1 = ""
            .grelha = True
            .obrigatorio = False
            .aceitaSempreTexto = False
            .valorInicio = ""
        End With
    End Sub

    ''' <summary>
    ''' Builds the premium-type columns. Premios adds 18 rows and any other value adds 19, because
    ''' of the extra Motivo row. Only the fourth row's field and label depend on the argument.
    ''' </summary>
    Private Sub CriarBiblioPremios(ByVal jtJAnelaTipoAux As JanelasTipos)

        Dim strCodigoAUX As String
        Dim strNomeAux As String

        ' Premios maps to "Recibo"/"Prémio" and Estornos to "Estorno"/"Estorno". Every other
        ' value, including any window type not listed, falls to "Sinistro".
        Select Case jtJAnelaTipoAux
            Case JanelasTipos.Premios
                strCodigoAUX = "Recibo"
                strNomeAux = "Prémio"
            Case JanelasTipos.Estornos
                strCodigoAUX = "Estorno"
                strNomeAux = "Estorno"
            Case Else
                strCodigoAUX = "Sinistro"
                strNomeAux = "Sinistro"
        End Select

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDCompanhia"
            .nome = "Companhia"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDRamo"
            .nome = "Ramo"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)




        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDApolice"
            .nome = "Apolice"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' The key field is built by prefixing "ID". For example, Estornos gives "IDEstorno"
            ' and the Else case gives "IDSinistro".
            .campoSQL = "ID" & strCodigoAUX
            .nome = strNomeAux
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "dtCriacao"
            .nome = "Dt.Criação"
            .tipo = 4
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "Tipo"
            .nome = "Tipo"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        'Adicionar motivo nos estornos
        If Not jtJAnelaTipoAux = JanelasTipos.Premios Then
            ' The Motivo row is added for every window type except Premios. It is the only row in
            ' this file that sets sinonimo, giving the generic field "nome" the alias "Motivo".
            novaLinhaBiblioteca()

            With _linhaBiblioteca
                .campoSQL = "nome"
                .sinonimo = "Motivo"
                .nome = "Motivo"
            End With
            _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
        End If


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' The eight amount columns from here to `comissaoTotal` share the same settings: tipo
            ' 6, alinhamento 1, the standard .NET "N" numeric format, size 90 and soma True.
            .campoSQL = "premioSimples"
            .nome = "Prémio Simples"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "premioComercial"
            .nome = "Prémio Comercial"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "premioTotal"
            .nome = "Prémio Total"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "divida"
            .nome = "Em dívida"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "comissaoAngariacao"
            .nome = "Comissão Angariação"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "comissaoCobranca"
            .nome = "Comissão Cobrança"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "comissaoCorretagem"
            .nome = "Comissão Corretagem"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "comissaoTotal"
            .nome = "Comissão - total"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "dtLimitePagamento"
            .nome = "Dt.Limite pag."
            ' "d" is the .NET short-date format. The `dtCriacao` row above has the same tipo but
            ' keeps the default empty formato.
            .formato = "d"
            .tipo = 4
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "prestacao"
            .nome = "Próx.Prest."
            ' `prestacao`, `arquivado` and `directo` all use tipo 2 with size 40.
            .tipo = 2
            .tamanho = 40

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "arquivado"
            .nome = "Arquivado"
            .tipo = 2
            .tamanho = 40

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "directo"
            .nome = "Directo"
            .tipo = 2
            .tamanho = 40

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


    End Sub

    ''' <summary>
    ''' Public counterpart for collection windows that always adds 15 rows. It differs from
    ''' `CriarBiblioPremios` in its Select values: passing Premios here falls to Else and yields
    ''' "IDSinistro".
    ''' </summary>
    Public Sub CriarBiblioCobrancas(ByVal jtJAnelaTipoAux As JanelasTipos)

        Dim strCodigoAUX As String
        Dim strNomeAux As String

        ' Only CobrancaPremios and CobrancaEstornos are matched. Every other argument produces the
        ' Sinistro key and label.
        Select Case jtJAnelaTipoAux
            Case JanelasTipos.CobrancaPremios
                strCodigoAUX = "Recibo"
                strNomeAux = "Prémio"
            Case JanelasTipos.CobrancaEstornos
                strCodigoAUX = "Estorno"
                strNomeAux = "Estorno"
            Case Else
                strCodigoAUX = "Sinistro"
                strNomeAux = "Sinistro"
        End Select

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDCompanhia"
            .nome = "Companhia"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDRamo"
            .nome = "Ramo"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)




        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDApolice"
            .nome = "Apolice"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "ID" & strCodigoAUX
            .nome = strNomeAux
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' `IDCobranca` sets tipo 0 and alinhamento 1, unlike the other ID rows, which keep the
            ' defaults of 12 and 0.
            .campoSQL = "IDCobranca"
            .nome = "Cobrança"
            .alinhamento = 1
            .tamanho = 60
            .tipo = 0

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "dtCobranca"
            .nome = "Dt.Cobrança"
            .tipo = 4
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "Valor"
            .nome = "Valor"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "tipoCobrancaNome"
            ' This is the only row in the file with a non-empty `campoSQLCompleto`. It pairs the
            ' short name `tipoCobrancaNome` with the qualified `cobrancasTipos.nome`.
            .campoSQLCompleto = "cobrancasTipos.nome"
            .nome = "Tipo"

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "numeroDoc"
            .nome = "N.Documento"

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "dtDoc"
            .nome = "Dt.Documento"
            .tipo = 4
            .formato = "d"
            .tamanho = 70

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' `valorDoc` is also summed, so this layout has two summed amount columns, Valor and
            ' `valorDoc`, with identical settings.
            .campoSQL = "valorDoc"
            .nome = "Val.Documento"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .tamanho = 90
            .soma = True
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "descricao"
            .nome = "Descricao"

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' The fields are the same as the premium layout's `arquivado`/`directo`, but the
            ' labels carry a "Rec." prefix.
            .campoSQL = "arquivado"
            .nome = "Rec.arquivado"
            .tipo = 2
            .tamanho = 40

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "directo"
            .nome = "Rec.directo"
            .tipo = 2
            .tamanho = 40

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' `colaboradorNome` keeps the default size of 150 and tipo 12.
            .campoSQL = "colaboradorNome"
            .nome = "Colaborador"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

    End Sub


    ''' <summary>
    ''' Takes no argument and always adds the same 10 rows. None of them is summed or right-aligned.
    ''' </summary>
    Private Sub CriarBiblioParticipacoes()


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDCompanhia"
            .nome = "Companhia"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDRamo"
            .nome = "Ramo"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDApolice"
            .nome = "Apolice"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDParticipacao"
            .nome = "Participação"
            .tamanho = 60

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "dtCriacao"
            .nome = "Dt.Criação"
            .tipo = 4
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' `processo` overrides only the field and label, so it keeps tipo 12 and size 150.
            .campoSQL = "processo"
            .nome = "Processo"

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' The three date rows here all use tipo 4 with size 70 and leave formato empty.
            .campoSQL = "dtSinistro"
            .nome = "Dt.Sinistro"
            .tipo = 4
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "dtParticipacao"
            .nome = "Dt.Participação"
            .tipo = 4
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' The type and motive rows use name fields, and no sinonimo is set, unlike the Motivo
            ' row in `CriarBiblioPremios`.
            .campoSQL = "TipoParticipacaoNome"
            .nome = "Tipo"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "motivoParticipacaoNome"
            .nome = "Motivo"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

    End Sub

    ''' <summary>
    ''' Always adds 13 rows. The first three are the same Companhia/Ramo/IDApolice rows used by the
    ''' premium and collection layouts, except that the label here is "Apólice" with an accent.
    ''' </summary>
    Private Sub CriarBiblioApolices()

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDCompanhia"
            .nome = "Companhia"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDRamo"
            .nome = "Ramo"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDApolice"
            .nome = "Apólice"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "dtCriacao"
            .nome = "Dt.Criação"
            .tipo = 4
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "dtInicio"
            .nome = "Dt.Inicio"
            .tipo = 4
            .tamanho = 70

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' `dtVencimento` keeps the default tipo 12, while the other Dt. rows in this method
            ' set tipo 4.
            .campoSQL = "dtVencimento"
            .nome = "Dt.Vencimento"
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "dtAlterar"
            .nome = "Dt.Alteração"
            .tipo = 4
            .tamanho = 70

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "dtTermo"
            .nome = "Dt.Termo"
            .tipo = 4
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' The duration and payment rows show name fields with default size and tipo.
            .campoSQL = "DuracaoNome"
            .nome = "Duração"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "PagamentoNome"
            .nome = "Pagamento"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "dtRescisao"
            .nome = "Dt.Rescisão"
            .tipo = 4
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' `CredorNome` is given size 200, the largest set anywhere in this file.
            .campoSQL = "CredorNome"
            .nome = "Credor"
            .tamanho = 200
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' The field name here starts with a capital A, unlike the lowercase "arquivado" in the
            ' premium and collection layouts.
            .campoSQL = "Arquivado"
            .nome = "Arquivado"
            .tipo = 2
            .tamanho = 40

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
    End Sub


    ''' <summary>
    ''' Always adds 13 rows. It mirrors `CriarBiblioApolices`, but uses an `IDProposta` key instead
    ''' of `IDApolice`, has `dtReprovacao` in place of `dtRescisao`, and keeps the default size on
    ''' several rows.
    ''' </summary>
    Private Sub CriarBiblioPropostas()
        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDCompanhia"
            .nome = "Companhia"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDRamo"
            .nome = "Ramo"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "IDProposta"
            .nome = "Proposta"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "dtCriacao"
            .nome = "Dt.Criação"
            .tipo = 4
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "dtInicio"
            .nome = "Dt.Inicio"
            .tipo = 4
            ' `dtInicio` is the only row in the file that sets inicio to True. All others keep the
            ' False default.
            .inicio = True
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "dtVencimento"
            .nome = "Dt.Vencimento"
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' Unlike in the policy layout, `dtAlterar` and `dtTermo` here set no size and so keep
            ' 150.
            .campoSQL = "dtAlterar"
            .nome = "Dt.Alteração"
            .tipo = 4
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "dtTermo"
            .nome = "Dt.Termo"
            .tipo = 4

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "DuracaoNome"
            .nome = "Duração"

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "PagamentoNome"
            .nome = "Pagamento"


        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "CredorNome"
            .nome = "Credor"
            .tamanho = 200
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' `dtReprovacao` sits between Credor and Arquivado, matching where `dtRescisao`
            ' appears in the policy layout.
            .campoSQL = "dtReprovacao"
            .nome = "Dt.Reprovação"
            .tipo = 4
            .tamanho = 70

        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "Arquivado"
            .nome = "Arquivado"
            .tipo = 2
            .tamanho = 40
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
    End Sub


    ''' <summary>
    ''' Public and parameterless, it always adds 8 contact rows. Only `IDContacto` sets a size (60).
    ''' The other seven keep tipo 12 and size 150.
    ''' </summary>
    Public Sub CriarBiblioContactos()

        novaLinhaBiblioteca()

        'codigo
        With _linhaBiblioteca
            .campoSQL = "IDContacto"
            .nome = "Contacto"
            .tamanho = 60
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        'designacao
        With _linhaBiblioteca
            ' The field "nome" is added here without a sinonimo, so it carries no alias, unlike
            ' the Motivo row.
            .campoSQL = "nome"
            .nome = "Nome"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)


        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "relacao"
            .nome = "Relação"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "telefone"
            .nome = "Telefone"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "telemovel"
            .nome = "Telemóvel"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "fax"
            .nome = "Fax"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            .campoSQL = "mail"
            .nome = "e-mail"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()

        With _linhaBiblioteca
            ' `observacoes` is the last row appended, so it ends the contact layout.
            .campoSQL = "observacoes"
            .nome = "Observações"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
    End Sub


#End Region

End Class
