' Registers the list of fields that filtroUso offers for the estornos table, as one part of the
' partial class. The method first sets the base table and the creation-date column. It then adds
' one entry per field in the same three steps: novaLinhaBiblioteca prepares pLinhaBiblioteca, a
' With block sets its properties, and addLinhaBiblioteca(True) adds it. pLinhaBiblioteca is shared
' between those calls, so every property has to be set after novaLinhaBiblioteca and before
' addLinhaBiblioteca for the same entry. Fields taken from other tables or views carry, in
' fromSQL, the join text that links them back to estornos, mostly through the IDAgente, IDRamo,
' IDCompanhia, IDApolice and IDEstorno columns.
Option Strict Off
Option Explicit On

Imports seguros.db.querys
Imports seguros.clsGeneralBD

Namespace recursos
Partial Public Class filtroUso

    ''' <summary>
    ''' Runs straight through with no branches or loops, so the entries are added in exactly the
    ''' order written here. Moving a block moves that field's position in the list.
    ''' </summary>
    Public Sub mCriarBiblioEstornos()

        ' Base table name. Every campoSQLCompleto on estornos and every ON condition in the
        ' fromSQL strings below refer to this same name, so renaming the table means editing all
        ' of those strings too.
        pTablaSQL = "estornos"
        ' The same qualified column is registered again below as the Dt.Criação entry.
        pCampoSQLMax = "estornos.dtCriacao"

        '-----------------------------------------
        '# ID agente
        novaLinhaBiblioteca()
        ' The five ID entries that follow (agente, ramo, companhia, apolice, estorno) are all
        ' obrigatorio and inicio. They are also the columns that the view and detail joins further
        ' down match on, so a change to them must be carried into those join conditions.
        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            ' campoSQL holds the bare column name and campoSQLCompleto the table-qualified one.
            ' For fields from joined tables, the qualifier (entidades, companhias, apo, a view
            ' name) must be the same name or alias that the entry's fromSQL introduces.
            .campoSQLCompleto = "estornos.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            ' Only this entry gets a valorInicio, and it reads _stIDAgente at the moment this
            ' method runs.
            .valorInicio = _stIDAgente
        End With
        addLinhaBiblioteca(True)

        '-----------------------------------------
        '# ID ramo
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDRamo"
            .campoSQLCompleto = "estornos.IDRamo"
            .nome = "Ramo"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        '-----------------------------------------
        '# ID companhia
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = "estornos.IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        '-----------------------------------------
        '# ID apolice
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDApolice"
            .campoSQLCompleto = "estornos.IDApolice"
            .nome = "Apolice"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        '# ID estorno
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDEstorno"
            .campoSQLCompleto = "estornos.IDEstorno"
            .nome = "Estorno"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        '-----------------------------------------
        '# Criado
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCriacao"
            .campoSQLCompleto = "estornos.dtCriacao"
            .nome = "Dt.Criação"
            ' Dt.Criação has the same tipo as the other date entries but sets no formato.
            ' Dt.Últ.Cobrança, Dt.Devolução and Dt.Última alteração also set none, while the
            ' limit, period and free dates set formato d.
            .tipo = 4
            .inicio = True
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        '-----------------------------------------
        '# Tomador.id
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDEntidade"
            ' Unlike the five key IDs above, IDEntidade is not obrigatorio. Together with
            ' IDAgente, it is the pair that every entidades join below matches on.
            .campoSQLCompleto = "estornos.IDEntidade"
            .nome = "Tomador"
            .inicio = True
            .tamanho = 60
        End With
        addLinhaBiblioteca(True)

        '# Tipo
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' campoSQL is "nome" in six entries here: Tipo, Motivo, Tomador, Pagamento,
            ' Colaborador and Companhia. The sinonimo gives each a distinct name, so a new lookup
            ' on a nome column needs a sinonimo not used by the others.
            .campoSQL = "nome"
            .campoSQLCompleto = "estornosTipos.nome"
            .sinonimo = "Tipo"
            .nome = "Tipo"
            ' A LEFT OUTER JOIN keeps estornos rows whose IDTipoEstorno has no match in
            ' estornosTipos. For such rows Tipo comes back NULL rather than the row being dropped.
            .fromSQL = "LEFT OUTER JOIN estornosTipos ON estornos.IDTipoEstorno = estornosTipos.IDTipoEstorno"
        End With
        addLinhaBiblioteca(True)

        '# Motivo
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "motivosEstornos.nome"
            .sinonimo = "Motivo"
            .nome = "Motivo"
            ' Same pattern as Tipo: the IDMotivoEstorno lookup leaves Motivo NULL when no motivo
            ' row matches.
            .fromSQL = "LEFT OUTER JOIN motivosEstornos ON estornos.IDMotivoEstorno = motivosEstornos.IDMotivoEstorno"
        End With
        addLinhaBiblioteca(True)

        '-----------------------------------------
        '# Tomador nome
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "entidades.nome"
            .sinonimo = "Entidade"
            .nome = "Tomador - nome"
            .inicio = True
            ' Entidades are matched on IDAgente and IDEntidade together, so an IDEntidade
            ' belonging to another agent never links here. The morada, localidade and codPostal
            ' entries repeat this join text character for character.
            .fromSQL = "LEFT OUTER JOIN entidades ON estornos.IDAgente = entidades.IDAgente AND estornos.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)


        '-----------------------------------------
        '# Tomador morada
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "entidades.morada"
            .sinonimo = "EntidadeMorada"
            .nome = "Tomador - morada"
            ' Tomador text columns use tamanho 200, against 60 for the ID entries.
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON estornos.IDAgente = entidades.IDAgente AND estornos.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        '# Tomador localidade
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "entidades.localidade"
            .sinonimo = "EntidadeLocalidade"
            .nome = "Tomador - localidade"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON estornos.IDAgente = entidades.IDAgente AND estornos.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        '# Tomador cod.postal
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "entidades.codPostal"
            .sinonimo = "EntidadeCodPostal"
            .nome = "Tomador - cód.Postal"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON estornos.IDAgente = entidades.IDAgente AND estornos.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        '# Simples
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' The amount entries from here on share one setup: tipo 6, alinhamento 1, formato N,
            ' soma True and tamanho 90. A new amount column should set all five to match its
            ' neighbours.
            .campoSQL = "premioSimples"
            .campoSQLCompleto = "estornos.premioSimples"
            .nome = "Prémio Simples"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        '# Comercial
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "premioComercial"
            .campoSQLCompleto = "estornos.premioComercial"
            .nome = "Prémio Comercial"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        '# Total
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "premioTotal"
            .campoSQLCompleto = "estornos.premioTotal"
            .sinonimo = "PremioTotal"
            .nome = "Prémio Total"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            ' Among the amounts, only Prémio Total and Comissão - total are marked inicio.
            .inicio = True
            .soma = True
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        '# Comissao angariação
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "comissaoAngariacao"
            .campoSQLCompleto = "estornos.comissaoAngariacao"
            .nome = "Comissão Angariação"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        '# Comissao cobranca
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "comissaoCobranca"
            .campoSQLCompleto = "estornos.comissaoCobranca"
            .nome = "Comissão Cobrança"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        '# Comissao corretagem
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "comissaoCorretagem"
            .campoSQLCompleto = "estornos.comissaoCorretagem"
            .nome = "Comissão Corretagem"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        '# Comissão total
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Here campoSQL is an expression, not a column. For a row with comissaoAngariacao 10,
            ' comissaoCobranca 5 and comissaoCorretagem 2 it gives 17. If any of the three is
            ' NULL, the SQL sum for that row is NULL, because adding NULL yields NULL.
            .campoSQL = "comissaoAngariacao + comissaoCobranca + comissaoCorretagem"
            .campoSQLCompleto = "estornos.comissaoAngariacao + estornos.comissaoCobranca + estornos.comissaoCorretagem"
            ' The report-side pair differs from the SQL pair. campoSQLCrystal names one real
            ' column, while campoSQLCrystalCompleto repeats the three-way sum with each field in
            ' braces. jaTratadoCrystal is set True on this entry and on no other in this method.
            .campoSQLCrystal = "estornos.comissaoAngariacao"
            .campoSQLCrystalCompleto = "{estornos.comissaoAngariacao} + {estornos.comissaoCobranca} + {estornos.comissaoCorretagem}"
            ' The sum has no column name of its own, so the sinonimo TotalComissao is the name
            ' that identifies this computed field.
            .sinonimo = "TotalComissao"
            .nome = "Comissão - total"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .inicio = True
            .soma = True
            .tamanho = 90
            .jaTratadoCrystal = True
        End With
        addLinhaBiblioteca(True)

        '# Limite pagamento
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtLimitePagamento"
            .campoSQLCompleto = "estornos.dtLimitePagamento"
            .nome = "Dt.Limite pag."
            ' The dates from Dt.Limite pag. through Dt.Livre 3 all set formato d and tamanho 70
            ' and come straight from estornos, so none needs a join.
            .tipo = 4
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        '# Inicio período
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtInicioPeriodo"
            .campoSQLCompleto = "estornos.dtInicioPeriodo"
            .nome = "Dt.Inicio período"
            .tipo = 4
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        '# Fim período
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtFimPeriodo"
            .campoSQLCompleto = "estornos.dtFimPeriodo"
            .nome = "Dt.Fim período"
            .tipo = 4
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        '# DT.Livre1
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtLivre1"
            .campoSQLCompleto = "estornos.dtLivre1"
            .nome = "Dt.Livre 1"
            .tipo = 4
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        '# DT.Livre2
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtLivre2"
            .campoSQLCompleto = "estornos.dtLivre2"
            .nome = "Dt.Livre 2"
            .tipo = 4
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        '# DT.Livre3
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtLivre3"
            .campoSQLCompleto = "estornos.dtLivre3"
            .nome = "Dt.Livre 3"
            .tipo = 4
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        '-----------------------------------------
        '# Prestação
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "prestacao"
            .campoSQLCompleto = "estornos.prestacao"
            .nome = "Próx.Prest."
            ' Prestação, Arquivado and Directo share tipo 2 and tamanho 40, and all three are
            ' inicio. Only Arquivado and Directo are obrigatorio.
            .tipo = 2
            .inicio = True
            .tamanho = 40
        End With
        addLinhaBiblioteca(True)

        '# ARQUIVADO
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "arquivado"
            .campoSQLCompleto = "estornos.arquivado"
            .nome = "Arquivado"
            .tipo = 2
            .inicio = True
            .obrigatorio = True
            .tamanho = 40
            .fromSQL = ""
        End With
        addLinhaBiblioteca(True)

        '# DIRECTO
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "directo"
            .campoSQLCompleto = "estornos.directo"
            .nome = "Directo"
            .tipo = 2
            .inicio = True
            .obrigatorio = True
            .tamanho = 40
        End With
        addLinhaBiblioteca(True)

        '# Data ultima cobranca
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCobranca"   'ultima cobranca
            .campoSQLCompleto = "v_estornosUltimaCobranca.dtCobranca"
            .nome = "Dt.Últ.Cobrança"
            .tipo = 4
            ' The view is matched on all five key columns, so each estorno links only to its own
            ' rows. If the view returned several rows for one key, that estorno would appear once
            ' per matching row.
            .fromSQL = "LEFT OUTER JOIN v_estornosUltimaCobranca ON estornos.IDEstorno = v_estornosUltimaCobranca.IDEstorno AND estornos.IDAgente = v_estornosUltimaCobranca.IDAgente AND estornos.IDApolice = v_estornosUltimaCobranca.IDApolice AND estornos.IDRamo = v_estornosUltimaCobranca.IDRamo AND estornos.IDCompanhia = v_estornosUltimaCobranca.IDCompanhia"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)


        '# Prestacao de contas
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDPrestacao"
            .campoSQLCompleto = "estornosPrestacao.IDPrestacao"
            .nome = "Prest.Contas"
            .tipo = 0
            .alinhamento = 1
            .tamanho = 80
            ' Prest.Contas uses the same five-column match against estornosPrestacao. An estorno
            ' with no prestação row shows NULL here, and one with several rows appears once per
            ' row.
            .fromSQL = "LEFT OUTER JOIN estornosPrestacao ON estornos.IDAgente = estornosPrestacao.IDAgente AND estornos.IDEstorno = estornosPrestacao.IDEstorno AND estornos.IDCompanhia = estornosPrestacao.IDCompanhia AND estornos.IDApolice = estornosPrestacao.IDApolice AND estornos.IDRamo = estornosPrestacao.IDRamo"
        End With
        addLinhaBiblioteca(True)


        '# Dt.Devolução
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtDevolucao"
            .campoSQLCompleto = "estornosDevolucoes.dtDevolucao"
            .nome = "Dt.Devolução"
            .tipo = 4
            ' Dt.Devolução follows the same five-column match against estornosDevolucoes, with the
            ' same NULL and repeated-row behaviour as Prest.Contas.
            .fromSQL = "LEFT OUTER JOIN estornosDevolucoes ON estornos.IDAgente = estornosDevolucoes.IDAgente AND estornos.IDEstorno = estornosDevolucoes.IDEstorno AND estornos.IDCompanhia = estornosDevolucoes.IDCompanhia AND estornos.IDApolice = estornosDevolucoes.IDApolice AND estornos.IDRamo = estornosDevolucoes.IDRamo"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        '# Pagamento
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "pagamentos.nome"
            .sinonimo = "Pagamento"
            .nome = "Pagamento"
            .tipo = 12
            ' Two joins in one string: apolices is matched on the four policy keys without
            ' IDEstorno, then pagamentos on apolices.IDPagamento. The pagamentos ON clause refers
            ' to apolices, so apolices must come first in the string for the SQL to resolve.
            .fromSQL = "LEFT OUTER JOIN apolices ON estornos.IDAgente = apolices.IDAgente AND estornos.IDApolice = apolices.IDApolice AND estornos.IDCompanhia = apolices.IDCompanhia AND  estornos.IDRamo = apolices.IDRamo LEFT OUTER JOIN pagamentos ON apolices.IDPagamento = pagamentos.IDPagamento"
        End With
        addLinhaBiblioteca(True)

        '# Pagamento detalhe
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "detalhesPagamento"
            .campoSQLCompleto = "apo.detalhesPagamento"
            .nome = "Pagamento - detalhe"
            .tipo = 12
            .tamanho = 300
            ' The detail, morada, localidade and cód.Postal entries read straight from apolices
            ' under the alias apo. Their join text differs from the unaliased apolices join of the
            ' Pagamento entry and is repeated verbatim in all four entries, so an edit to one
            ' needs the same edit in the others.
            .fromSQL = "LEFT OUTER JOIN apolices apo ON estornos.IDAgente = apo.IDAgente AND estornos.IDApolice = apo.IDApolice AND estornos.IDCompanhia = apo.IDCompanhia AND estornos.IDRamo = apo.IDRamo"
        End With
        addLinhaBiblioteca(True)

        '# Pagamento morada
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "moradaPagamento"
            .campoSQLCompleto = "apo.moradaPagamento"
            .nome = "Pagamento - morada"
            .tipo = 12
            .tamanho = 300
            .fromSQL = "LEFT OUTER JOIN apolices apo ON estornos.IDAgente = apo.IDAgente AND estornos.IDApolice = apo.IDApolice AND estornos.IDCompanhia = apo.IDCompanhia AND estornos.IDRamo = apo.IDRamo"
        End With
        addLinhaBiblioteca(True)

        '# Pagamento localidade
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidadePagamento"
            .campoSQLCompleto = "apo.localidadePagamento"
            .nome = "Pagamento - localidade"
            .tipo = 12
            .tamanho = 300
            .fromSQL = "LEFT OUTER JOIN apolices apo ON estornos.IDAgente = apo.IDAgente AND estornos.IDApolice = apo.IDApolice AND estornos.IDCompanhia = apo.IDCompanhia AND estornos.IDRamo = apo.IDRamo"
        End With
        addLinhaBiblioteca(True)

        '# Pagamento cod.Postal
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostalPagamento"
            .campoSQLCompleto = "apo.codPostalPagamento"
            .nome = "Pagamento - cód.Postal"
            .tipo = 12
            .tamanho = 300
            ' Like the other pagamento fields, this one has tipo 12 and tamanho 300.
            .fromSQL = "LEFT OUTER JOIN apolices apo ON estornos.IDAgente = apo.IDAgente AND estornos.IDApolice = apo.IDApolice AND estornos.IDCompanhia = apo.IDCompanhia AND estornos.IDRamo = apo.IDRamo"
        End With
        addLinhaBiblioteca(True)

        '-----------------------------------------
        '# Colaborador
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "Colaborador"
            .nome = "Colaborador"
            ' Colaboradores are matched on IDColaborador alone, without IDAgente, unlike the
            ' entidades and companhias joins.
            .fromSQL = "LEFT OUTER JOIN colaboradores ON estornos.IDColaborador = colaboradores.IDColaborador"
        End With
        addLinhaBiblioteca(True)

        '# Cod. Barras
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codBarras"
            .campoSQLCompleto = "estornos.codBarras"
            ' Cód.Barras and the three Campo entries set only the column names and the label, with
            ' no tipo, tamanho or join.
            .nome = "Cód.Barras"
        End With
        addLinhaBiblioteca(True)

        '# Observacoes
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "observacoes"
            .campoSQLCompleto = "estornos.observacoes"
            .nome = "Observações"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        '# Campo 1
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo1"
            .campoSQLCompleto = "estornos.campo1"
            .nome = "Campo 1"
        End With
        addLinhaBiblioteca(True)

        '# Campo 2
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = "estornos.campo2"
            .nome = "Campo 2"
        End With
        addLinhaBiblioteca(True)

        '# Campo 3
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = "estornos.campo3"
            .nome = "Campo 3"
        End With
        addLinhaBiblioteca(True)


        '-----------------------------------------
        '# Utilizador
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "utilizador"
            ' Utilizador and Dt.Última alteração are stored on estornos itself, so neither needs a
            ' join.
            .campoSQLCompleto = "estornos.utilizador"
            .nome = "Último utilizador"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        '# ultima alteracao
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "estornos.dtAlteracao"
            .nome = "Dt.Última alteração"
            .tipo = 4
        End With
        addLinhaBiblioteca(True)

        '-----------------------------------------------
        '# Em divida
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "divida"
            .campoSQLCompleto = "v_estornosDivida.divida"
            .nome = "Em divida"
            .tipo = 6
            .alinhamento = 1
            ' Unlike every other join in this method, this one is INNER. Whenever it is part of
            ' the query, estornos rows with no matching v_estornosDivida row drop out of the
            ' result instead of showing NULL. It matches on the same five key columns as the other
            ' views.
            .fromSQL = "INNER JOIN v_estornosDivida ON estornos.IDAgente = v_estornosDivida.IDAgente AND estornos.IDCompanhia = v_estornosDivida.IDCompanhia AND estornos.IDRamo = v_estornosDivida.IDRamo And estornos.IDApolice = v_estornosDivida.IDApolice And estornos.IDEstorno = v_estornosDivida.IDEstorno"
            .formato = "N"
            .tamanho = 90
            .soma = True
            ' valorSeNulo is set on this entry and on no other in this method.
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        '-----------------------------------------------
        '# Companhia.nome
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "companhias.nome"
            .sinonimo = "CompanhiaNome"
            .nome = "Companhia - Nome"
            ' Companhias are matched on IDCompanhia and IDAgente together. This exact join text is
            ' repeated in the morada, localidade and cód.Postal entries that follow, so any change
            ' must be made in all four.
            .fromSQL = "LEFT OUTER JOIN companhias ON estornos.IDCompanhia = companhias.IDCompanhia AND estornos.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        '# Companhia.morada
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "companhias.morada"
            .sinonimo = "CompanhiaMorada"
            .nome = "Companhia - Morada"
            .fromSQL = "LEFT OUTER JOIN companhias ON estornos.IDCompanhia = companhias.IDCompanhia AND estornos.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        '# Companhia.localidade
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "companhias.localidade"
            .sinonimo = "CompanhiaLocalidade"
            .nome = "Companhia - Localidade"
            .fromSQL = "LEFT OUTER JOIN companhias ON estornos.IDCompanhia = companhias.IDCompanhia AND estornos.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        '# Companhia.cod.Postal
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "companhias.codPostal"
            ' As with the other companhia fields, the sinonimo distinguishes this codPostal from
            ' the Tomador cód.Postal, which reads a column of the same name from entidades.
            .sinonimo = "CompanhiaCodPostal"
            .nome = "Companhia - Cód.Postal"
            .fromSQL = "LEFT OUTER JOIN companhias ON estornos.IDCompanhia = companhias.IDCompanhia AND estornos.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

    End Sub

End Class
End Namespace
