' Defines the column library for queries rooted at the recibos table: mCriarBiblioPremios first
' sets the base table and pCampoSQLMax, then builds each entry with the same three steps. Those
' steps are calling novaLinhaBiblioteca, filling the shared pLinhaBiblioteca inside a With block,
' and handing it over with addLinhaBiblioteca(True). Each entry pairs a bare column (campoSQL)
' with its table-qualified form (campoSQLCompleto), a label (nome) and display settings such as
' tipo, formato, alinhamento and tamanho. Entries that read from another table or view carry their
' own LEFT OUTER JOIN text in fromSQL. Columns whose bare name repeats across tables get a
' distinct sinonimo.
Namespace recursos
Partial Public Class filtroUso

#Region "Biblioteca"

    ''' <summary>
    ''' Runs straight through with no branches, so the entries are always produced in the order
    ''' written here. Each block sets only the properties it needs; any property a block leaves
    ''' untouched keeps whatever value novaLinhaBiblioteca leaves on pLinhaBiblioteca.
    ''' </summary>
    Public Sub mCriarBiblioPremios()

        ' Every campoSQLCompleto and every join condition below refers to recibos, so this base
        ' table must stay in step with them.
        pTablaSQL = "recibos"
        ' Points at the same qualified column as the Dt.Criação entry further down, so renaming
        ' that column means changing both places.
        pCampoSQLMax = "recibos.dtCriacao"

        ' Each entry starts from novaLinhaBiblioteca because all the With blocks write into the
        ' one shared pLinhaBiblioteca.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "recibos.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            ' Only the agent column gets a starting value, taken from the class field _stIDAgente;
            ' the other key columns begin without one.
            .valorInicio = _stIDAgente
        End With
        ' The True argument is passed on every addLinhaBiblioteca call in this method, so all
        ' entries are added the same way.
        Me.addLinhaBiblioteca(True)

        ' IDAgente, IDRamo, IDCompanhia, IDApolice and IDRecibo are all marked inicio and
        ' obrigatorio. These are the same five columns the joins to v_recibosUltimaCobranca,
        ' recibosPrestacao, recibosDevolucoes and v_premiosDivida match on together.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDRamo"
            .campoSQLCompleto = "recibos.IDRamo"
            .nome = "Ramo"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = "recibos.IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDApolice"
            .campoSQLCompleto = "recibos.IDApolice"
            .nome = "Apólice"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDRecibo"
            .campoSQLCompleto = "recibos.IDRecibo"
            ' The label Prémio is shown for the IDRecibo column; the column itself is the receipt
            ' identifier used in the five-column joins below.
            .nome = "Prémio"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCriacao"
            .campoSQLCompleto = "recibos.dtCriacao"
            .nome = "Dt.Criação"
            ' This date sets no formato, unlike the period and free dates below, which use "d";
            ' the same holds for dtAlteracao.
            .tipo = SqlDbType.DateTime
            .inicio = True
            .tamanho = 70
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "recibosTipos.nome"
            ' Four other tables also expose a column called nome (entidades, pagamentos,
            ' colaboradores, companhias), so each of these entries carries a different sinonimo to
            ' tell them apart. For example, Tipo is used here and Entidade for the tomador name.
            .sinonimo = "Tipo"
            .nome = "Tipo"
            ' Joins on IDTipoRecibo alone, and the join is outer, so receipts with no matching
            ' type row stay in the result with a NULL Tipo.
            .fromSQL = "LEFT OUTER JOIN recibosTipos ON recibos.IDTipoRecibo = recibosTipos.IDTipoRecibo"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDEntidade"
            .campoSQLCompleto = "recibos.IDEntidade"
            ' Holds the raw IDEntidade from recibos; the name, address, locality and postcode of
            ' that entity come from the four joined entries that follow.
            .nome = "Tomador"
            .inicio = True
            .tamanho = 60
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "entidades.nome"
            .sinonimo = "Entidade"
            .nome = "Tomador - nome"
            .inicio = True
            .tamanho = 200
            ' The entidades key is the pair IDAgente and IDEntidade, so the join matches on both.
            ' The same text appears on all four Tomador entries, and a change to the condition
            ' belongs in each of them.
            .fromSQL = "LEFT OUTER JOIN entidades ON recibos.IDAgente = entidades.IDAgente AND recibos.IDEntidade = entidades.IDEntidade"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "entidades.morada"
            ' The bare column morada also appears again under companhias, which is why the
            ' sinonimo carries the Entidade prefix.
            .sinonimo = "EntidadeMorada"
            .nome = "Tomador - morada"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON recibos.IDAgente = entidades.IDAgente AND recibos.IDEntidade = entidades.IDEntidade"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "entidades.localidade"
            .sinonimo = "EntidadeLocalidade"
            .nome = "Tomador - localidade"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON recibos.IDAgente = entidades.IDAgente AND recibos.IDEntidade = entidades.IDEntidade"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "entidades.codPostal"
            .sinonimo = "EntidadeCodPostal"
            .nome = "Tomador - cód.Postal"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON recibos.IDAgente = entidades.IDAgente AND recibos.IDEntidade = entidades.IDEntidade"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' The six money columns share a right alignment, formato "N", soma = True and a width
            ' of 90.
            .campoSQL = "premioSimples"
            .campoSQLCompleto = "recibos.premioSimples"
            .nome = "Prémio Simples"
            .tipo = SqlDbType.Money
            .alinhamento = HorizontalAlignment.Right
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "premioComercial"
            .campoSQLCompleto = "recibos.premioComercial"
            .nome = "Prémio Comercial"
            .tipo = SqlDbType.Money
            .alinhamento = HorizontalAlignment.Right
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "premioTotal"
            .campoSQLCompleto = "recibos.premioTotal"
            .nome = "Prémio Total"
            .tipo = SqlDbType.Money
            .alinhamento = HorizontalAlignment.Right
            .formato = "N"
            ' Among the money columns, only Prémio Total and Comissão - total are also flagged
            ' inicio; the simple, commercial and per-type commission columns are not.
            .inicio = True
            .soma = True
            .tamanho = 90
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "comissaoAngariacao"
            .campoSQLCompleto = "recibos.comissaoAngariacao"
            .nome = "Comissão Angariação"
            .tipo = SqlDbType.Money
            .alinhamento = HorizontalAlignment.Right
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "comissaoCobranca"
            .campoSQLCompleto = "recibos.comissaoCobranca"
            .nome = "Comissão Cobrança"
            .tipo = SqlDbType.Money
            .alinhamento = HorizontalAlignment.Right
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "comissaoCorretagem"
            .campoSQLCompleto = "recibos.comissaoCorretagem"
            .nome = "Comissão Corretagem"
            .tipo = SqlDbType.Money
            .alinhamento = HorizontalAlignment.Right
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' An SQL expression rather than a single column. For a row with comissaoAngariacao 10,
            ' comissaoCobranca 5 and comissaoCorretagem 2.5, it yields 17.5. Under SQL arithmetic,
            ' a NULL in any one of the three makes the sum NULL for that row.
            .campoSQL = "comissaoAngariacao + comissaoCobranca + comissaoCorretagem"
            .campoSQLCompleto = "recibos.comissaoAngariacao + recibos.comissaoCobranca + recibos.comissaoCorretagem"
            ' Crystal gets two separate values: campoSQLCrystal names one real column, while
            ' campoSQLCrystalCompleto writes the same three-way sum in Crystal's braced field
            ' syntax. The sinonimo TotalComissao gives the computed expression a name, since it
            ' has no column name of its own.
            .campoSQLCrystal = "recibos.comissaoAngariacao"
            .campoSQLCrystalCompleto = "{recibos.comissaoAngariacao} + {recibos.comissaoCobranca} + {recibos.comissaoCorretagem}"
            .sinonimo = "TotalComissao"
            .nome = "Comissão - total"
            .tipo = SqlDbType.Money
            .alinhamento = HorizontalAlignment.Right
            .formato = "N"
            .inicio = True
            .soma = True
            .tamanho = 90
            ' Set only on this entry, which is also the only one that fills the two Crystal
            ' fields.
            .jaTratadoCrystal = True
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtLimitePagamento"
            .campoSQLCompleto = "recibos.dtLimitePagamento"
            .nome = "Dt.Limite pag."
            ' The period, limit and free dates all use the short-date formato "d" and a width of
            ' 70.
            .formato = "d"
            .tipo = SqlDbType.DateTime
            .tamanho = 70
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtInicioPeriodo"
            .campoSQLCompleto = "recibos.dtInicioPeriodo"
            .nome = "Dt.Inicio período"
            .formato = "d"
            .tipo = SqlDbType.DateTime
            .tamanho = 70
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtFimPeriodo"
            .campoSQLCompleto = "recibos.dtFimPeriodo"
            .nome = "Dt.Fim período"
            .formato = "d"
            .tipo = SqlDbType.DateTime
            .tamanho = 70
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtLivre1"
            .campoSQLCompleto = "recibos.dtLivre1"
            .nome = "Dt.Livre 1"
            .formato = "d"
            .tipo = SqlDbType.DateTime
            .tamanho = 70
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtLivre2"
            .campoSQLCompleto = "recibos.dtLivre2"
            .nome = "Dt.Livre 2"
            .formato = "d"
            .tipo = SqlDbType.DateTime
            .tamanho = 70
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtLivre3"
            .campoSQLCompleto = "recibos.dtLivre3"
            .nome = "Dt.Livre 3"
            .formato = "d"
            .tipo = SqlDbType.DateTime
            .tamanho = 70
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "prestacao"
            .campoSQLCompleto = "recibos.prestacao"
            .nome = "Próx.Prest."
            ' The three Bit flags share a width of 40. Only arquivado and directo are also
            ' obrigatorio; prestacao is inicio but not obligatory.
            .tipo = SqlDbType.Bit
            .inicio = True
            .tamanho = 40
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "arquivado"
            .campoSQLCompleto = "recibos.arquivado"
            .nome = "Arquivado"
            .tipo = SqlDbType.Bit
            .inicio = True
            .obrigatorio = True
            .tamanho = 40
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "directo"
            .campoSQLCompleto = "recibos.directo"
            .nome = "Directo"
            .tipo = SqlDbType.Bit
            .inicio = True
            .obrigatorio = True
            .tamanho = 40
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCobranca"
            ' Reads from the view v_recibosUltimaCobranca rather than a table. Its campoSQL is
            ' dtCobranca, which sits under the same join as the rest of this entry.
            .campoSQLCompleto = "v_recibosUltimaCobranca.dtCobranca"
            .nome = "Dt.Últ.Cobrança"
            .tipo = SqlDbType.DateTime
            ' Matches on all five receipt key columns, so each receipt is paired only with view
            ' rows for that exact receipt. Receipts the view lacks keep a NULL date.
            .fromSQL = "LEFT OUTER JOIN v_recibosUltimaCobranca ON recibos.IDRecibo = v_recibosUltimaCobranca.IDRecibo AND recibos.IDAgente = v_recibosUltimaCobranca.IDAgente AND recibos.IDApolice = v_recibosUltimaCobranca.IDApolice AND recibos.IDRamo = v_recibosUltimaCobranca.IDRamo AND recibos.IDCompanhia = v_recibosUltimaCobranca.IDCompanhia"
            .tamanho = 70
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDPrestacao"
            .campoSQLCompleto = "recibosPrestacao.IDPrestacao"
            .nome = "Prest.Contas"
            ' Typed Int and aligned right like the money columns, but with no formato or soma.
            .tipo = SqlDbType.Int
            .alinhamento = HorizontalAlignment.Right
            .tamanho = 80
            ' Uses the same five-column match as the last-collection view. A receipt with no
            ' recibosPrestacao row still appears, with IDPrestacao NULL.
            .fromSQL = "LEFT OUTER JOIN recibosPrestacao ON recibos.IDAgente = recibosPrestacao.IDAgente AND recibos.IDRecibo = recibosPrestacao.IDRecibo AND recibos.IDCompanhia = recibosPrestacao.IDCompanhia AND recibos.IDApolice = recibosPrestacao.IDApolice AND recibos.IDRamo = recibosPrestacao.IDRamo"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtDevolucao"
            .campoSQLCompleto = "recibosDevolucoes.dtDevolucao"
            .nome = "Dt.Devolução"
            .tipo = SqlDbType.DateTime
            .formato = "d"
            ' Same five-column outer join shape, against recibosDevolucoes; receipts with no
            ' return row show an empty Dt.Devolução.
            .fromSQL = "LEFT OUTER JOIN recibosDevolucoes ON recibos.IDAgente = recibosDevolucoes.IDAgente AND recibos.IDRecibo = recibosDevolucoes.IDRecibo AND recibos.IDCompanhia = recibosDevolucoes.IDCompanhia AND recibos.IDApolice = recibosDevolucoes.IDApolice AND recibos.IDRamo = recibosDevolucoes.IDRamo"
            .tamanho = 70
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "pagamentos.nome"
            .sinonimo = "Pagamento"
            .nome = "Pagamento"
            .tipo = SqlDbType.NVarChar
            ' Chains two outer joins. recibos reaches apolices through IDAgente, IDApolice,
            ' IDCompanhia and IDRamo, and from there pagamentos is reached through
            ' apolices.IDPagamento. The payment name can therefore be NULL at either step.
            .fromSQL = "LEFT OUTER JOIN apolices ON recibos.IDAgente = apolices.IDAgente AND recibos.IDApolice = apolices.IDApolice AND recibos.IDCompanhia = apolices.IDCompanhia AND  recibos.IDRamo = apolices.IDRamo LEFT OUTER JOIN pagamentos ON apolices.IDPagamento = pagamentos.IDPagamento"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "detalhesPagamento"
            .campoSQLCompleto = "apo.detalhesPagamento"
            .nome = "Pagamento - detalhes"
            .tipo = SqlDbType.NVarChar
            .tamanho = 300
            ' Aliases apolices as apo, which keeps this join's table name distinct from the
            ' unaliased apolices joined by the Pagamento entry when both appear in one query. The
            ' four Pagamento detail entries repeat this exact text.
            .fromSQL = "LEFT OUTER JOIN apolices apo ON recibos.IDAgente = apo.IDAgente AND recibos.IDApolice = apo.IDApolice AND recibos.IDCompanhia = apo.IDCompanhia AND recibos.IDRamo = apo.IDRamo"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "moradaPagamento"
            .campoSQLCompleto = "apo.moradaPagamento"
            .nome = "Pagamento - morada"
            .tipo = SqlDbType.NVarChar
            .tamanho = 300
            .fromSQL = "LEFT OUTER JOIN apolices apo ON recibos.IDAgente = apo.IDAgente AND recibos.IDApolice = apo.IDApolice AND recibos.IDCompanhia = apo.IDCompanhia AND recibos.IDRamo = apo.IDRamo"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidadePagamento"
            .campoSQLCompleto = "apo.localidadePagamento"
            .nome = "Pagamento - localidade"
            .tipo = SqlDbType.NVarChar
            .tamanho = 300
            .fromSQL = "LEFT OUTER JOIN apolices apo ON recibos.IDAgente = apo.IDAgente AND recibos.IDApolice = apo.IDApolice AND recibos.IDCompanhia = apo.IDCompanhia AND recibos.IDRamo = apo.IDRamo"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostalPagamento"
            .campoSQLCompleto = "apo.codPostalPagamento"
            .nome = "Pagamento - cód.Postal"
            .tipo = SqlDbType.NVarChar
            .tamanho = 300
            .fromSQL = "LEFT OUTER JOIN apolices apo ON recibos.IDAgente = apo.IDAgente AND recibos.IDApolice = apo.IDApolice AND recibos.IDCompanhia = apo.IDCompanhia AND recibos.IDRamo = apo.IDRamo"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "Colaborador"
            .nome = "Colaborador"
            ' Joins on IDColaborador only; this entry sets no tipo or tamanho.
            .fromSQL = "LEFT OUTER JOIN colaboradores ON recibos.IDColaborador = colaboradores.IDColaborador"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codBarras"
            .campoSQLCompleto = "recibos.codBarras"
            ' From here to Campo 3 the entries are plain recibos columns with no tipo, join or
            ' sinonimo.
            .nome = "Cód.Barras"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "observacoes"
            .campoSQLCompleto = "recibos.observacoes"
            .nome = "Observações"
            .tamanho = 200
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo1"
            .campoSQLCompleto = "recibos.campo1"
            .nome = "Campo 1"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = "recibos.campo2"
            .nome = "Campo 2"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = "recibos.campo3"
            .nome = "Campo 3"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "utilizador"
            .campoSQLCompleto = "recibos.utilizador"
            .nome = "Último utilizador"
            .tamanho = 200
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "recibos.dtAlteracao"
            .nome = "Dt.Última alteração"
            ' Sets only tipo and no tamanho; together with utilizador above, it reads the
            ' last-change data stored on the recibos row.
            .tipo = SqlDbType.DateTime
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "divida"
            ' Reads from the view v_premiosDivida, using the same five receipt key columns as the
            ' other receipt-level joins.
            .campoSQLCompleto = "v_premiosDivida.divida"
            .nome = "Em divida"
            .tipo = SqlDbType.Money
            .alinhamento = HorizontalAlignment.Right
            ' A LEFT OUTER JOIN keeps receipts without a row in v_premiosDivida, leaving divida
            ' NULL for them whenever this column is part of the query.
            .fromSQL = "LEFT OUTER JOIN v_premiosDivida ON recibos.IDAgente = v_premiosDivida.IDAgente AND recibos.IDCompanhia = v_premiosDivida.IDCompanhia AND recibos.IDRamo = v_premiosDivida.IDRamo And recibos.IDApolice = v_premiosDivida.IDApolice And recibos.IDRecibo = v_premiosDivida.IDRecibo"
            .formato = "N"
            .tamanho = 90
            .soma = True
            ' Supplies "0", given as text, as the value for this column when divida is NULL. That
            ' case follows from the outer join above.
            .valorSeNulo = "0"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "companhias.nome"
            .sinonimo = "CompanhiaNome"
            .nome = "Companhia - Nome"
            ' companhias is keyed by IDCompanhia together with IDAgente, so the join needs both.
            ' All four Companhia entries repeat this text, and each carries a Companhia-prefixed
            ' sinonimo to stay distinct from the entidades columns of the same bare name.
            .fromSQL = "LEFT OUTER JOIN companhias ON recibos.IDCompanhia = companhias.IDCompanhia AND recibos.IDAgente = companhias.IDAgente"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "companhias.morada"
            .sinonimo = "CompanhiaMorada"
            .nome = "Companhia - Morada"
            .fromSQL = "LEFT OUTER JOIN companhias ON recibos.IDCompanhia = companhias.IDCompanhia AND recibos.IDAgente = companhias.IDAgente"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "companhias.localidade"
            .sinonimo = "CompanhiaLocalidade"
            .nome = "Companhia - Localidade"
            .fromSQL = "LEFT OUTER JOIN companhias ON recibos.IDCompanhia = companhias.IDCompanhia AND recibos.IDAgente = companhias.IDAgente"
        End With
        Me.addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "companhias.codPostal"
            .sinonimo = "CompanhiaCodPostal"
            .nome = "Companhia - Cód.Postal"
            ' Last entry; nothing follows the final addLinhaBiblioteca call in this method.
            .fromSQL = "LEFT OUTER JOIN companhias ON recibos.IDCompanhia = companhias.IDCompanhia AND recibos.IDAgente = companhias.IDAgente"
        End With
        Me.addLinhaBiblioteca(True)

    End Sub

#End Region

End Class
End Namespace
