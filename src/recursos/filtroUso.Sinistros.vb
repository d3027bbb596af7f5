' Builds the field catalogue for claims ("sinistros"): it names the main table and one of its
' columns, then registers one entry for each column the catalogue offers. Every entry follows the
' same three steps. novaLinhaBiblioteca is called, the shared pLinhaBiblioteca object is filled
' inside a With block, and addLinhaBiblioteca(True) receives it, so all of an entry's properties
' must be set between those two calls. Columns from other tables carry their own fromSQL join,
' keyed mostly by the claim's agent, company, branch, policy and claim identifiers. Where several
' tables share a column name such as nome, a sinonimo tells the entries apart.
Imports System.Data.SqlClient
Imports seguros.recursos.funcoes
Imports seguros.recursos.dbc
Imports seguros.recursos.utils
Imports seguros.recursos.FuncoesSql
Imports seguros.recursos.constantes


Namespace recursos
Partial Public Class filtroUso

#Region "Métodos de Instância"

#Region "Criar biblioteca"

    ''' <summary>
    ''' Takes no arguments, and the only non-literal value it reads is the _stIDAgente field. Adding
    ''' a column therefore means copying one novaLinhaBiblioteca / With / addLinhaBiblioteca block
    ''' and changing its strings.
    ''' </summary>
    Public Sub mCriarBiblioSinistros()
        ' A tabela principal deve ser a impressa nos records de pesquisa
        pTablaSQL = "sinistros"
        ' pCampoSQLMax names the same qualified column that the Dt.Criação entry below registers,
        ' so renaming dtCriacao means changing both places.
        pCampoSQLMax = "sinistros.dtCriacao"

        '***************************************************************
        ' Campos que vão aparecer no inicio do resumo de cada registo 
        ' (Código,Nome,Morada,Localidade,CodigoPostal,Telefone,Email,N.Contribuinte)
        '***************************************************************
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' campoSQL holds the bare column or expression and campoSQLCompleto its qualified
            ' form. The qualifier is "sinistros." for the claim's own columns and the joined table
            ' or alias, such as "apo.", for looked-up ones.
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "sinistros.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            ' Only this entry sets valorInicio, taking whatever _stIDAgente holds when the method
            ' runs.
            .valorInicio = _stIDAgente
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDRamo"
            .campoSQLCompleto = "sinistros.IDRamo"
            .nome = "Ramo"
            .inicio = True
            .tamanho = 60
            ' obrigatorio is True on seven entries: the five identifiers Agente, Ramo, Companhia,
            ' Apolice and Sinistro, plus Arquivado and Directo.
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = "sinistros.IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDApolice"
            .campoSQLCompleto = "sinistros.IDApolice"
            .nome = "Apolice"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' These five identifiers together tie a row to one claim. The joins for
            ' Dt.Últ.Cobrança, Prest.Contas, Dt.Devolução and Em divida below match on all five of
            ' them.
            .campoSQL = "IDSinistro"
            .campoSQLCompleto = "sinistros.IDSinistro"
            .nome = "Sinistro"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCriacao"
            .campoSQLCompleto = "sinistros.dtCriacao"
            .nome = "Dt.Criação"
            ' Dt.Criação is the column that pCampoSQLMax points to; keep the two in step.
            .tipo = SqlDbType.DateTime
            .inicio = True
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDEntidade"
            .campoSQLCompleto = "sinistros.IDEntidade"
            .nome = "Tomador"
            .inicio = True
            .tamanho = 60
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "sinistrosTipos.nome"
            ' Six joined tables expose a column called nome: sinistrosTipos, motivosSinistros,
            ' entidades, pagamentos, colaboradores and companhias. Each of those entries sets a
            ' distinct sinonimo, since their bare campoSQL is the same "nome".
            .sinonimo = "Tipo"
            .nome = "Tipo"
            ' With a LEFT OUTER JOIN, a claim whose IDTipoSinistro has no match still appears,
            ' with Tipo as NULL.
            .fromSQL = "LEFT OUTER JOIN sinistrosTipos ON sinistros.IDTipoSinistro = sinistrosTipos.IDTipoSinistro"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "motivosSinistros.nome"
            .sinonimo = "Motivo"
            .nome = "Motivo"
            ' Same pattern as Tipo: the motive name is looked up by IDMotivoSinistro alone, and an
            ' unmatched motive gives NULL.
            .fromSQL = "LEFT OUTER JOIN motivosSinistros ON sinistros.IDMotivoSinistro = motivosSinistros.IDMotivoSinistro"
        End With
        addLinhaBiblioteca(True)

        'Nome do tomador
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "entidades.nome"
            .sinonimo = "Entidade"
            .nome = "Tomador - nome"
            .inicio = True
            .tamanho = 200
            ' entidades is matched on both IDAgente and IDEntidade, so an entity number is
            ' resolved within the claim's own agent rather than by IDEntidade alone.
            .fromSQL = "LEFT OUTER JOIN entidades ON sinistros.IDAgente = entidades.IDAgente AND sinistros.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        'Morada do tomador
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "entidades.morada"
            .sinonimo = "EntidadeMorada"
            .nome = "Tomador - morada"
            .tamanho = 200
            ' This join text is identical to the one on Tomador - nome, and the localidade and
            ' cód.Postal entries repeat it too. An edit to the entidades join should be copied to
            ' all four.
            .fromSQL = "LEFT OUTER JOIN entidades ON sinistros.IDAgente = entidades.IDAgente AND sinistros.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        'Localidade do tomador
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "entidades.localidade"
            .sinonimo = "EntidadeLocalidade"
            .nome = "Tomador - localidade"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON sinistros.IDAgente = entidades.IDAgente AND sinistros.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        'CodPostal do tomador
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "entidades.codPostal"
            .sinonimo = "EntidadeCodPostal"
            .nome = "Tomador - cód.Postal"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON sinistros.IDAgente = entidades.IDAgente AND sinistros.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Each money column shares the same settings: tipo Float, alinhamento 1, formato "N",
            ' soma True and tamanho 90. A new amount column should copy that group.
            .campoSQL = "premioSimples"
            .campoSQLCompleto = "sinistros.premioSimples"
            .nome = "Prémio Simples"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "premioComercial"
            .campoSQLCompleto = "sinistros.premioComercial"
            .nome = "Prémio Comercial"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "premioTotal"
            .campoSQLCompleto = "sinistros.premioTotal"
            .sinonimo = "PremioTotal"
            .nome = "Prémio Total"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .formato = "N"
            ' Of the three premium entries, only Prémio Total is marked inicio and only it has a
            ' sinonimo.
            .inicio = True
            .soma = True
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "comissaoAngariacao"
            .campoSQLCompleto = "sinistros.comissaoAngariacao"
            .nome = "Comissão Angariação"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "comissaoCobranca"
            .campoSQLCompleto = "sinistros.comissaoCobranca"
            .nome = "Comissão Cobrança"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "comissaoCorretagem"
            .campoSQLCompleto = "sinistros.comissaoCorretagem"
            .nome = "Comissão Corretagem"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .formato = "N"
            .soma = True
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' The total commission is an expression rather than a column. For comissaoAngariacao
            ' 10, comissaoCobranca 5 and comissaoCorretagem 2.5, the SQL yields 17.5. Under
            ' standard SQL arithmetic, a NULL in any one of the three makes that row's total NULL.
            .campoSQL = "comissaoAngariacao + comissaoCobranca + comissaoCorretagem"
            .campoSQLCompleto = "sinistros.comissaoAngariacao + sinistros.comissaoCobranca + sinistros.comissaoCorretagem"
            ' For Crystal, the bare field is only the first of the three columns, while
            ' campoSQLCrystalCompleto adds all three in braced field syntax. This is the only
            ' entry that sets campoSQLCrystal, campoSQLCrystalCompleto and jaTratadoCrystal.
            .campoSQLCrystal = "sinistros.comissaoAngariacao"
            .campoSQLCrystalCompleto = "{sinistros.comissaoAngariacao} + {sinistros.comissaoCobranca} + {sinistros.comissaoCorretagem}"
            .sinonimo = "TotalComissao"
            .nome = "Comissão - total"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .formato = "N"
            .inicio = True
            .soma = True
            .tamanho = 90
            .jaTratadoCrystal = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtLimitePagamento"
            .campoSQLCompleto = "sinistros.dtLimitePagamento"
            .nome = "Dt.Limite pag."
            .tipo = SqlDbType.DateTime
            ' The DateTime entries that set formato "d" are dtLimitePagamento, dtInicioPeriodo,
            ' dtFimPeriodo and dtLivre1 to dtLivre3. The other date entries leave formato unset.
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtInicioPeriodo"
            .campoSQLCompleto = "sinistros.dtInicioPeriodo"
            .nome = "Dt.Inicio período"
            .tipo = SqlDbType.DateTime
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtFimPeriodo"
            .campoSQLCompleto = "sinistros.dtFimPeriodo"
            .nome = "Dt.Fim período"
            .tipo = SqlDbType.DateTime
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtLivre1"
            .campoSQLCompleto = "sinistros.dtLivre1"
            .nome = "Dt.Livre 1"
            .tipo = SqlDbType.DateTime
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtLivre2"
            .campoSQLCompleto = "sinistros.dtLivre2"
            .nome = "Dt.Livre 2"
            .tipo = SqlDbType.DateTime
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtLivre3"
            .campoSQLCompleto = "sinistros.dtLivre3"
            .nome = "Dt.Livre 3"
            .tipo = SqlDbType.DateTime
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "prestacao"
            .campoSQLCompleto = "sinistros.prestacao"
            .nome = "Próx.Prest."
            ' All three Bit columns (prestacao, arquivado and directo) are marked inicio with
            ' tamanho 40. Only arquivado and directo are also obrigatorio.
            .tipo = SqlDbType.Bit
            .inicio = True
            .tamanho = 40
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "arquivado"
            .campoSQLCompleto = "sinistros.arquivado"
            .nome = "Arquivado"
            .tipo = SqlDbType.Bit
            .inicio = True
            .obrigatorio = True
            .tamanho = 40
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "directo"
            .campoSQLCompleto = "sinistros.directo"
            .nome = "Directo"
            .tipo = SqlDbType.Bit
            .inicio = True
            .obrigatorio = True
            .tamanho = 40
        End With
        addLinhaBiblioteca(True)

        ' Dt.Últ.Cobrança
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCobranca"
            .campoSQLCompleto = "v_sinistrosUltimaCobranca.dtCobranca"
            .nome = "Dt.Últ.Cobrança"
            .tipo = SqlDbType.DateTime
            ' The collection date comes from v_sinistrosUltimaCobranca, matched on all five claim
            ' identifiers. The string is split with & _ and the second piece starts with a space,
            ' without which "IDAgente" and "AND" would run together. If that source held several
            ' rows for one claim, the claim would appear once per row.
            .fromSQL = "LEFT OUTER JOIN v_sinistrosUltimaCobranca ON sinistros.IDSinistro = v_sinistrosUltimaCobranca.IDSinistro AND sinistros.IDAgente = v_sinistrosUltimaCobranca.IDAgente" & _
            " AND sinistros.IDApolice = v_sinistrosUltimaCobranca.IDApolice AND sinistros.IDRamo = v_sinistrosUltimaCobranca.IDRamo AND sinistros.IDCompanhia = v_sinistrosUltimaCobranca.IDCompanhia"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        'Prestação de contas
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDPrestacao"
            .campoSQLCompleto = "sinistrosPrestacao.IDPrestacao"
            .nome = "Prest.Contas"
            ' IDPrestacao is typed Float and right-aligned like the amounts. Unlike them, it is
            ' not summed and sets no formato.
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .tamanho = 80
            ' The condition is split in the middle of a comparison, between sinistros.IDApolice
            ' and its = sign. Each continued piece begins with a space so the concatenated SQL
            ' stays well formed.
            .fromSQL = "LEFT OUTER JOIN sinistrosPrestacao ON sinistros.IDAgente = sinistrosPrestacao.IDAgente" & _
            " AND sinistros.IDSinistro = sinistrosPrestacao.IDSinistro AND sinistros.IDCompanhia = sinistrosPrestacao.IDCompanhia AND sinistros.IDApolice" & _
            " = sinistrosPrestacao.IDApolice AND sinistros.IDRamo = sinistrosPrestacao.IDRamo"
        End With
        addLinhaBiblioteca(True)


        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtDevolucao"
            .campoSQLCompleto = "sinistrosDevolucoes.dtDevolucao"
            .nome = "Dt.Devolução"
            .tipo = SqlDbType.DateTime
            ' sinistrosDevolucoes is matched on the same five identifiers. A claim without a
            ' return still appears, with this date NULL.
            .fromSQL = "LEFT OUTER JOIN sinistrosDevolucoes ON sinistros.IDAgente = sinistrosDevolucoes.IDAgente AND sinistros.IDSinistro = sinistrosDevolucoes.IDSinistro AND sinistros.IDCompanhia = sinistrosDevolucoes.IDCompanhia AND sinistros.IDApolice = sinistrosDevolucoes.IDApolice AND sinistros.IDRamo = sinistrosDevolucoes.IDRamo"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)


        'ID da participação
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDParticipacao"
            .campoSQLCompleto = "sinistros.IDParticipacao"
            .nome = "Participação"
            ' IDParticipacao is read from the claim row itself. Processo, Dt.Participação and
            ' Dt.Sinistro below reach the participation record through this column.
            .tipo = SqlDbType.NVarChar
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        'Processo
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "processo"
            .campoSQLCompleto = "participacoes.processo"
            .nome = "Processo"
            .tipo = SqlDbType.NVarChar
            ' The three participacoes entries share one join, on IDParticipacao plus agent,
            ' company, policy and branch; keep the three strings identical when editing. The mix
            ' of "AND" and "And" has no effect, because SQL keywords are case-insensitive.
            .fromSQL = "LEFT OUTER JOIN participacoes ON sinistros.IDAgente = participacoes.IDAgente" & _
                      " AND sinistros.IDParticipacao = participacoes.IDParticipacao AND sinistros.IDCompanhia = participacoes.IDCompanhia" & _
                      " And sinistros.IDApolice = participacoes.IDApolice And sinistros.IDRamo = participacoes.IDRamo"
        End With
        addLinhaBiblioteca(True)

        'Dt.Participação
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtParticipacao"
            .campoSQLCompleto = "participacoes.dtParticipacao"
            .nome = "Dt.Participação"
            .tipo = SqlDbType.DateTime
            .fromSQL = "LEFT OUTER JOIN participacoes ON sinistros.IDAgente = participacoes.IDAgente" & _
                      " AND sinistros.IDParticipacao = participacoes.IDParticipacao AND sinistros.IDCompanhia = participacoes.IDCompanhia" & _
                      " And sinistros.IDApolice = participacoes.IDApolice And sinistros.IDRamo = participacoes.IDRamo"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        'Dt.Sinistro
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtSinistro"
            .campoSQLCompleto = "participacoes.dtSinistro"
            .nome = "Dt.Sinistro"
            .tipo = SqlDbType.DateTime
            .fromSQL = "LEFT OUTER JOIN participacoes ON sinistros.IDAgente = participacoes.IDAgente" & _
                      " AND sinistros.IDParticipacao = participacoes.IDParticipacao AND sinistros.IDCompanhia = participacoes.IDCompanhia" & _
                      " And sinistros.IDApolice = participacoes.IDApolice And sinistros.IDRamo = participacoes.IDRamo"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)


        'tipo de pagamento da apolice
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "pagamentos.nome"
            .sinonimo = "Pagamento"
            .nome = "Pagamento"
            ' Pagamento needs two joins. Claims join apolices on agent, policy, company and
            ' branch, then apolices join pagamentos through IDPagamento. The payment name appears
            ' only when both steps find a row and is NULL otherwise.
            .fromSQL = "LEFT OUTER JOIN apolices ON sinistros.IDAgente = apolices.IDAgente AND sinistros.IDApolice = apolices.IDApolice" & _
                " AND sinistros.IDCompanhia = apolices.IDCompanhia AND " & _
                " sinistros.IDRamo = apolices.IDRamo LEFT OUTER JOIN pagamentos ON apolices.IDPagamento = pagamentos.IDPagamento"
        End With
        addLinhaBiblioteca(True)

        'detalhes do pagamento da apolice
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "detalhesPagamento"
            .campoSQLCompleto = "apo.detalhesPagamento"
            .nome = "Pagamento - detalhes"
            .tamanho = 300
            ' The payment detail entries join apolices again under the alias apo and read their
            ' columns directly from the policy. This aliased join is separate from the unaliased
            ' apolices join of the Pagamento entry, and the four apo entries repeat the same text.
            .fromSQL = "LEFT OUTER JOIN apolices apo ON sinistros.IDAgente = apo.IDAgente AND sinistros.IDApolice = apo.IDApolice" & _
                " AND sinistros.IDCompanhia = apo.IDCompanhia AND sinistros.IDRamo = apo.IDRamo"
        End With
        addLinhaBiblioteca(True)

        'morada de pagamento da apolice
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "moradaPagamento"
            .campoSQLCompleto = "apo.moradaPagamento"
            .nome = "Pagamento - morada"
            .tamanho = 300
            .fromSQL = "LEFT OUTER JOIN apolices apo ON sinistros.IDAgente = apo.IDAgente AND sinistros.IDApolice = apo.IDApolice" & _
                " AND sinistros.IDCompanhia = apo.IDCompanhia AND sinistros.IDRamo = apo.IDRamo"
        End With
        addLinhaBiblioteca(True)

        'localidade de pagamento da apolice
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidadePagamento"
            .campoSQLCompleto = "apo.localidadePagamento"
            .nome = "Pagamento - localidade"
            .tamanho = 300
            .fromSQL = "LEFT OUTER JOIN apolices apo ON sinistros.IDAgente = apo.IDAgente AND sinistros.IDApolice = apo.IDApolice" & _
                " AND sinistros.IDCompanhia = apo.IDCompanhia AND sinistros.IDRamo = apo.IDRamo"
        End With
        addLinhaBiblioteca(True)

        'cod.postal de pagamento da apolice
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostalPagamento"
            .campoSQLCompleto = "apo.codPostalPagamento"
            .nome = "Pagamento - cód.Postal"
            .tamanho = 300
            .fromSQL = "LEFT OUTER JOIN apolices apo ON sinistros.IDAgente = apo.IDAgente AND sinistros.IDApolice = apo.IDApolice" & _
                " AND sinistros.IDCompanhia = apo.IDCompanhia AND sinistros.IDRamo = apo.IDRamo"
        End With
        addLinhaBiblioteca(True)

        'Colaborador
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' The collaborator name is matched on IDColaborador only, with no agent column in the
            ' condition.
            .campoSQL = "nome"
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "Colaborador"
            .nome = "Colaborador"
            .fromSQL = "LEFT OUTER JOIN colaboradores ON sinistros.IDColaborador = colaboradores.IDColaborador"
        End With
        addLinhaBiblioteca(True)


        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Barcode and the three campo entries are plain claim columns registered with a label
            ' only, leaving tipo, tamanho and formato unset.
            .campoSQL = "codBarras"
            .campoSQLCompleto = "sinistros.codBarras"
            .nome = "Cód.Barras"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "observacoes"
            .campoSQLCompleto = "sinistros.observacoes"
            .nome = "Observações"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' campo1 to campo3, like dtLivre1 to dtLivre3 above, carry only numbered labels; what
            ' each holds is not set here.
            .campoSQL = "campo1"
            .campoSQLCompleto = "sinistros.campo1"
            .nome = "Campo 1"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = "sinistros.campo2"
            .nome = "Campo 2"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = "sinistros.campo3"
            .nome = "Campo 3"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "utilizador"
            .campoSQLCompleto = "sinistros.utilizador"
            .nome = "Último utilizador"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' utilizador and dtAlteracao are read straight from the claim row. This date sets
            ' neither tamanho nor formato.
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "sinistros.dtAlteracao"
            .nome = "Dt.Última alteração"
            .tipo = SqlDbType.DateTime
        End With
        addLinhaBiblioteca(True)


        'Em divida
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "divida"
            .campoSQLCompleto = "v_sinistrosDivida.divida"
            .nome = "Em divida"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            ' This is the only INNER JOIN in the catalogue. Under standard SQL, whenever it is
            ' part of a query, claims with no matching row in v_sinistrosDivida drop out of the
            ' result instead of showing NULL.
            .fromSQL = "INNER JOIN v_sinistrosDivida ON sinistros.IDAgente = v_sinistrosDivida.IDAgente AND sinistros.IDCompanhia = v_sinistrosDivida.IDCompanhia" & _
                      " AND sinistros.IDRamo = v_sinistrosDivida.IDRamo And sinistros.IDApolice = v_sinistrosDivida.IDApolice And sinistros.IDSinistro = v_sinistrosDivida.IDSinistro"
            .formato = "N"
            .tamanho = 90
            .soma = True
            ' Only this entry sets valorSeNulo, giving "0" in place of NULL, and the debt is
            ' summed like the other amounts.
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        ' Companhia
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            ' Company details join companhias on IDCompanhia and IDAgente, so company numbers are
            ' resolved per agent. The four companhias entries repeat this join text exactly. Their
            ' sinonimos keep nome, morada, localidade and codPostal apart from the same-named
            ' entidades columns above.
            .campoSQLCompleto = "companhias.nome"
            .sinonimo = "CompanhiaNome"
            .nome = "Companhia - Nome"
            .fromSQL = "LEFT OUTER JOIN companhias ON sinistros.IDCompanhia = companhias.IDCompanhia AND sinistros.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "companhias.morada"
            .sinonimo = "CompanhiaMorada"
            .nome = "Companhia - Morada"
            .fromSQL = "LEFT OUTER JOIN companhias ON sinistros.IDCompanhia = companhias.IDCompanhia AND sinistros.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "companhias.localidade"
            .sinonimo = "CompanhiaLocalidade"
            .nome = "Companhia - Localidade"
            .fromSQL = "LEFT OUTER JOIN companhias ON sinistros.IDCompanhia = companhias.IDCompanhia AND sinistros.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "companhias.codPostal"
            .sinonimo = "CompanhiaCodPostal"
            .nome = "Companhia - Cód.Postal"
            .fromSQL = "LEFT OUTER JOIN companhias ON sinistros.IDCompanhia = companhias.IDCompanhia AND sinistros.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

    End Sub

#End Region

#End Region



End Class

End Namespace
