' Builds the catalogue of fields that can be offered over the apolices table. Each entry pairs an
' SQL column with a display label, a width and, where the column lives in another table or view,
' the JOIN text needed to reach it. The single method first sets the base table and pCampoSQLMax
' on class state shared by this partial class. It then repeats one cycle per field: call
' novaLinhaBiblioteca, fill the shared pLinhaBiblioteca inside a With block, then call
' addLinhaBiblioteca(True). Every With block writes to that same pLinhaBiblioteca field, so its
' properties must be set after the entry is started and before it is added.
Imports System.Data.SqlClient
Namespace recursos
Partial Public Class filtroUso


    ''' <summary>
    ''' Takes no input and returns nothing; its whole effect is on class state: pTablaSQL,
    ''' pCampoSQLMax and whatever addLinhaBiblioteca builds from pLinhaBiblioteca. Calling it a
    ''' second time calls addLinhaBiblioteca again for every field, so whether entries repeat
    ''' depends on that method.
    ''' </summary>
    Public Sub mCriarBiblioApolices()
        ' Every campoSQLCompleto below that needs no join is qualified with this same table name,
        ' apolices, and every fromSQL joins back to it. Renaming the base table means changing all
        ' of those strings together.
        pTablaSQL = "apolices"
        ' Points at the same column that is registered below as the Dt.Criação entry.
        pCampoSQLMax = "apolices.dtCriacao"

        'criar campos obrigatórios
        novaLinhaBiblioteca()
        ' Agente is the only entry given a valorInicio. It takes _stIDAgente as that field stands
        ' when this method runs, so the field has to hold the wanted agent before the call.
        ' IDAgente is also part of nearly every join condition below.
        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "apolices.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            .valorInicio = _stIDAgente
        End With
        Call addLinhaBiblioteca(True)

        ' Ramo, Companhia and Apólice, together with Agente, are the four keys that every
        ' policy-scoped JOIN below matches on. Like Agente, each is flagged obrigatorio with a
        ' width of 60.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDRamo"
            .campoSQLCompleto = "apolices.IDRamo"
            .nome = "Ramo"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = "apolices.IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDApolice"
            .campoSQLCompleto = "apolices.IDApolice"
            .nome = "Apólice"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        Call addLinhaBiblioteca(True)

        ' Dt.Criação sits in the mandatory block but sets no obrigatorio flag. It shares tipo 4
        ' with the other Dt. entries.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCriacao"
            .campoSQLCompleto = "apolices.dtCriacao"
            .nome = "Dt.Criação"
            .tipo = 4
            .inicio = True
            .tamanho = 70
        End With
        Call addLinhaBiblioteca(True)

        'criar campos opcionais
        novaLinhaBiblioteca()
        ' IDEntidade is joined to entidades on both IDAgente and IDEntidade by the four Tomador
        ' entries that follow.
        With pLinhaBiblioteca
            .campoSQL = "IDEntidade"
            .campoSQLCompleto = "apolices.IDEntidade"
            .nome = "Tomador"
            .inicio = True
            .tamanho = 60
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        ' campoSQL is "nome" here and in later entries from other tables (entidades_1, duracoes,
        ' pagamentos, credores, colaboradores, companhias). Each of those entries sets its own
        ' sinonimo to keep the names distinct, for example TomadorNome here against SeguradoNome.
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "entidades.nome"
            .sinonimo = "TomadorNome"
            .nome = "Tomador - nome"
            .inicio = True
            .soma = False
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON apolices.IDAgente = entidades.IDAgente AND apolices.IDEntidade = entidades.IDEntidade"
        End With
        Call addLinhaBiblioteca(True)

        ' The same LEFT OUTER JOIN text is repeated word for word in each Tomador entry. Because
        ' it is a left join, a policy with no matching entidades row stays in the result with NULL
        ' in these columns.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "entidades.morada"
            .sinonimo = "TomadorMorada"
            .nome = "Tomador - morada"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON apolices.IDAgente = entidades.IDAgente AND apolices.IDEntidade = entidades.IDEntidade"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "entidades.localidade"
            .nome = "Tomador - localidade"
            .sinonimo = "TomadorLocalidade"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON apolices.IDAgente = entidades.IDAgente AND apolices.IDEntidade = entidades.IDEntidade"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "entidades.codPostal"
            .nome = "Tomador - cód.Postal"
            .sinonimo = "TomadorCodPostal"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON apolices.IDAgente = entidades.IDAgente AND apolices.IDEntidade = entidades.IDEntidade"
        End With
        Call addLinhaBiblioteca(True)

        ' IDSegurado also points into entidades, so the Segurado entries join that table a second
        ' time.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDSegurado"
            .campoSQLCompleto = "apolices.IDSegurado"
            .nome = "Segurado"
            .inicio = True
            .tamanho = 60
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        ' The alias entidades_1 lets Segurado and Tomador columns appear in one query, since two
        ' unaliased joins to entidades would clash. campoSQLCompleto must name the alias and not
        ' entidades, or it would read the Tomador row instead.
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "entidades_1.nome"
            .sinonimo = "SeguradoNome"
            .nome = "Segurado - nome"
            .inicio = True
            .soma = False
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades entidades_1 ON apolices.IDAgente = entidades_1.IDAgente AND apolices.IDSegurado = entidades_1.IDEntidade"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "entidades_1.morada"
            .nome = "Segurado - morada"
            .sinonimo = "SeguradoMorada"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades entidades_1 ON apolices.IDAgente = entidades_1.IDAgente AND apolices.IDSegurado = entidades_1.IDEntidade"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "entidades_1.localidade"
            .nome = "Segurado - localidade"
            .sinonimo = "SeguradoLocalidade"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades entidades_1 ON apolices.IDAgente = entidades_1.IDAgente AND apolices.IDSegurado = entidades_1.IDEntidade"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "entidades_1.codPostal"
            .nome = "Segurado - cód.Postal"
            .sinonimo = "SeguradoCodPostal"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades entidades_1 ON apolices.IDAgente = entidades_1.IDAgente AND apolices.IDSegurado = entidades_1.IDEntidade"
        End With
        Call addLinhaBiblioteca(True)

        ' Dt.Inicio, Dt.Alteração and Dt.Termo set no tamanho, unlike Dt.Criação with 70, so they
        ' keep whatever width the entry already had.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtInicio"
            .campoSQLCompleto = "apolices.dtInicio"
            .nome = "Dt.Inicio"
            .tipo = 4
            .inicio = True
        End With
        Call addLinhaBiblioteca(True)

        ' The vencimento date comes from the view v_apolicesDtVencimento, matched on all four
        ' policy keys. Because this is an INNER JOIN, a policy with no row in that view is dropped
        ' from any query that includes this field.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtVencimento"
            .campoSQLCompleto = "v_apolicesDtVencimento.dtVencimento"
            .nome = "Dt.Vencimento"
            .inicio = True
            .tipo = 4
            .tamanho = 70
            .fromSQL = "INNER JOIN v_apolicesDtVencimento ON apolices.IDAgente = v_apolicesDtVencimento.IDAgente AND apolices.IDCompanhia = v_apolicesDtVencimento.IDCompanhia AND apolices.IDRamo = v_apolicesDtVencimento.IDRamo " & _
                        "And apolices.IDApolice = v_apolicesDtVencimento.IDApolice"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAlterar"
            .campoSQLCompleto = "apolices.dtAlterar"
            .nome = "Dt.Alteração"
            .tipo = 4
            .inicio = True
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtTermo"
            .campoSQLCompleto = "apolices.dtTermo"
            .nome = "Dt.Termo"
            .tipo = 4
            .inicio = True
        End With
        Call addLinhaBiblioteca(True)


        ' Duração, and later Pagamento and Colaborador, join their lookup tables on one ID column
        ' only, without IDAgente, unlike the entidades, credores and companhias joins.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "duracoes.nome"
            .sinonimo = "Duracao"
            .nome = "Duração"
            .inicio = True
            .fromSQL = "LEFT OUTER JOIN duracoes ON apolices.IDDuracao = duracoes.IDDuracao"
        End With
        Call addLinhaBiblioteca(True)

        ' Proposta and Dt.Aprovação share one LEFT OUTER JOIN text on the four policy keys to
        ' propostasAprovacoes. A policy with no approval row keeps its place, with NULL in both
        ' columns.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDProposta"
            .campoSQLCompleto = "propostasAprovacoes.IDProposta"
            .nome = "Proposta"
            .fromSQL = "LEFT OUTER JOIN propostasAprovacoes ON apolices.IDAgente = propostasAprovacoes.IDAgente AND apolices.IDApolice = propostasAprovacoes.IDApolice " & _
            "AND apolices.IDCompanhia = propostasAprovacoes.IDCompanhia And apolices.IDRamo = propostasAprovacoes.IDRamo "
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAprovacao"
            .campoSQLCompleto = " propostasAprovacoes.dtAprovacao"
            .nome = "Dt.Aprovação"
            .tipo = 4
            .fromSQL = "LEFT OUTER JOIN propostasAprovacoes ON apolices.IDAgente = propostasAprovacoes.IDAgente AND apolices.IDApolice = propostasAprovacoes.IDApolice " & _
            "AND apolices.IDCompanhia = propostasAprovacoes.IDCompanhia And apolices.IDRamo = propostasAprovacoes.IDRamo "
            .tamanho = 70
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "pagamentos.nome"
            .sinonimo = "Pagamento"
            .nome = "Pagamento"
            .inicio = True
            .fromSQL = "LEFT OUTER JOIN pagamentos ON apolices.IDPagamento = pagamentos.IDPagamento"
        End With
        Call addLinhaBiblioteca(True)

        ' The payment address and detail fields are plain apolices columns and need no fromSQL.
        ' None of them sets tamanho or inicio.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "moradaPagamento"
            .campoSQLCompleto = "apolices.moradaPagamento"
            .nome = "Pagamento - morada"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidadePagamento"
            .campoSQLCompleto = "apolices.localidadePagamento"
            .nome = "Pagamento - localidade"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostalPagamento"
            .campoSQLCompleto = "apolices.codPostalPagamento"
            .nome = "Pagamento - cód.Postal"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "detalhesPagamento"
            .campoSQLCompleto = "apolices.detalhesPagamento"
            .nome = "Pagamento - detalhes"
        End With
        Call addLinhaBiblioteca(True)

        ' Arquivado is the only obrigatorio entry outside the opening block. It shares tipo 2 and
        ' width 40 with Acertar c/período further down.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "Arquivado"
            .campoSQLCompleto = "apolices.arquivado"
            .nome = "Arquivado"
            .tipo = 2
            .inicio = True
            .obrigatorio = True
            .tamanho = 40
        End With
        Call addLinhaBiblioteca(True)

        ' Rescisão is read through a LEFT OUTER JOIN on the four policy keys, so a policy without
        ' a rescisão row stays in the result with a NULL date.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtRescisao"
            .campoSQLCompleto = "apolicesRescisoes.dtRescisao"
            .nome = "Dt.Rescisão"
            .tipo = 4
            .fromSQL = "LEFT OUTER JOIN apolicesRescisoes ON apolices.IDAgente = apolicesRescisoes.IDAgente AND apolices.IDApolice = apolicesRescisoes.IDApolice " & _
            "AND apolices.IDCompanhia = apolicesRescisoes.IDCompanhia AND apolices.IDRamo = apolicesRescisoes.IDRamo"
            .tamanho = 70
        End With
        Call addLinhaBiblioteca(True)

        ' Dt.Livre is the only date entry that sets formato, to "d", and, unlike most of the other
        ' dates, it sets no inicio flag.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtLivre"
            .campoSQLCompleto = "apolices.dtLivre"
            .nome = "Dt.Livre"
            .formato = "d"
            .tipo = 4
            .tamanho = 70
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        ' Credor shows the raw IDCredor. The entry after it fetches the name by joining credores
        ' on IDAgente and IDCredor.
        With pLinhaBiblioteca
            .campoSQL = "IDCredor"
            .campoSQLCompleto = "apolices.IDCredor"
            .sinonimo = "Credor"
            .nome = "Credor"
            .inicio = True
            .tamanho = 60
        End With
        Call addLinhaBiblioteca(True)


        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "credores.nome"
            .sinonimo = "CredorNome"
            .nome = "Credor - Nome"
            .inicio = True
            .soma = False
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN credores ON apolices.IDAgente = credores.IDAgente AND apolices.IDCredor = credores.IDCredor"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "observacoes"
            .campoSQLCompleto = "apolices.observacoes"
            .nome = "Observações"
            .tamanho = 200
        End With
        Call addLinhaBiblioteca(True)

        ' campo1 to campo3 set only the column and the label, so every other property comes from
        ' whatever state the new entry starts with.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo1"
            .campoSQLCompleto = "apolices.campo1"
            .nome = "Campo 1"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = "apolices.campo2"
            .nome = "Campo 2"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = "apolices.campo3"
            .nome = "Campo 3"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "utilizador"
            .campoSQLCompleto = "apolices.utilizador"
            .nome = "Último utilizador"
            .tamanho = 200
        End With
        Call addLinhaBiblioteca(True)

        ' Dt.Última alteração reads apolices.dtAlteracao, a different column from
        ' apolices.dtAlterar used by Dt.Alteração above.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "apolices.dtAlteracao"
            .nome = "Dt.Última alteração"
            .tipo = 4
        End With
        Call addLinhaBiblioteca(True)

        ' The money totals from here on read per-policy views through INNER JOINs on IDAgente,
        ' IDCompanhia, IDRamo and IDApolice. Each sets soma True, alinhamento 1, width 90 and
        ' valorSeNulo "0". Because the joins are inner, each selected total keeps only the
        ' policies present in its view. For example, a policy found in v_apolicesPremiosTotais but
        ' not in v_apolicesSinistrosTotais drops out once both fields are selected together.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "premiosTotais"
            .campoSQLCompleto = "v_apolicesPremiosTotais.premiosTotais"
            .nome = "Prémios - Totais"
            .tipo = 6
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_apolicesPremiosTotais ON apolices.IDAgente = v_apolicesPremiosTotais.IDAgente AND apolices.IDCompanhia = v_apolicesPremiosTotais.IDCompanhia " & _
                "AND apolices.IDRamo = v_apolicesPremiosTotais.IDRamo AND apolices.IDApolice = v_apolicesPremiosTotais.IDApolice"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "estornosTotais"
            .campoSQLCompleto = "v_apolicesEstornosTotais.estornosTotais"
            .nome = "Estornos - Totais"
            .tipo = 6
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_apolicesEstornosTotais ON apolices.IDAgente = v_apolicesEstornosTotais.IDAgente AND apolices.IDCompanhia = v_apolicesEstornosTotais.IDCompanhia " & _
                "AND apolices.IDRamo = v_apolicesEstornosTotais.IDRamo AND apolices.IDApolice = v_apolicesEstornosTotais.IDApolice"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "sinistrosTotais"
            .campoSQLCompleto = "v_apolicesSinistrosTotais.sinistrosTotais"
            .nome = "Sinistros - Totais"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .fromSQL = "INNER JOIN v_apolicesSinistrosTotais ON apolices.IDAgente = v_apolicesSinistrosTotais.IDAgente AND apolices.IDCompanhia = v_apolicesSinistrosTotais.IDCompanhia " & _
                "AND apolices.IDRamo = v_apolicesSinistrosTotais.IDRamo AND apolices.IDApolice = v_apolicesSinistrosTotais.IDApolice"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "premiosComissoes"
            .campoSQLCompleto = "v_apolicesPremiosComissoes.premiosComissoes"
            .nome = "Prémios - Comissões"
            .tipo = 6
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_apolicesPremiosComissoes ON apolices.IDAgente = v_apolicesPremiosComissoes.IDAgente AND apolices.IDCompanhia = v_apolicesPremiosComissoes.IDCompanhia " & _
                "AND apolices.IDRamo = v_apolicesPremiosComissoes.IDRamo AND apolices.IDApolice = v_apolicesPremiosComissoes.IDApolice"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "estornosComissoes"
            .campoSQLCompleto = "v_apolicesEstornosComissoes.estornosComissoes"
            .nome = "Estornos - Comissões"
            .tipo = 6
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_apolicesEstornosComissoes ON apolices.IDAgente = v_apolicesEstornosComissoes.IDAgente AND apolices.IDCompanhia = v_apolicesEstornosComissoes.IDCompanhia " & _
                "AND apolices.IDRamo = v_apolicesEstornosComissoes.IDRamo AND apolices.IDApolice = v_apolicesEstornosComissoes.IDApolice"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        Call addLinhaBiblioteca(True)

        ' Participações - Total uses tipo 8 and sets no formato, unlike the tipo 6 totals around
        ' it that use "N". It is also the only total whose sinonimo equals its campoSQL.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "participacoesTotais"
            .campoSQLCompleto = "v_apolicesParticipacoesTotais.participacoesTotais"
            .nome = "Participações - Total"
            .sinonimo = "participacoesTotais"
            .tipo = 8
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_apolicesParticipacoesTotais ON apolices.IDAgente = v_apolicesParticipacoesTotais.IDAgente AND apolices.IDCompanhia = v_apolicesParticipacoesTotais.IDCompanhia " & _
                "AND apolices.IDRamo = v_apolicesParticipacoesTotais.IDRamo AND apolices.IDApolice = v_apolicesParticipacoesTotais.IDApolice"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        Call addLinhaBiblioteca(True)

        ' The por pagar totals read v_premiosPorPagar, v_estornosPorPagar and v_sinistrosPorPagar
        ' on the same four keys. The last two set a sinonimo that differs from campoSQL, for
        ' example estornosPorPagarTotais for totalEstornosPorPagar.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "totalPremiosPorPagar"
            .campoSQLCompleto = "v_premiosPorPagar.totalPremiosPorPagar"
            .nome = "Prémios por pagar - Total"
            .tipo = 6
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_premiosPorPagar ON apolices.IDAgente = v_premiosPorPagar.IDAgente AND apolices.IDCompanhia = v_premiosPorPagar.IDCompanhia " & _
                "AND apolices.IDRamo = v_premiosPorPagar.IDRamo AND apolices.IDApolice = v_premiosPorPagar.IDApolice"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "totalEstornosPorPagar"
            .campoSQLCompleto = "v_estornosPorPagar.totalEstornosPorPagar"
            .nome = "Estornos por pagar - Total"
            .sinonimo = "estornosPorPagarTotais"
            .tipo = 6
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_estornosPorPagar ON apolices.IDAgente = v_estornosPorPagar.IDAgente AND apolices.IDCompanhia = v_estornosPorPagar.IDCompanhia " & _
                "AND apolices.IDRamo = v_estornosPorPagar.IDRamo AND apolices.IDApolice = v_estornosPorPagar.IDApolice"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "totalSinistrosPorPagar"
            .campoSQLCompleto = "v_sinistrosPorPagar.totalSinistrosPorPagar"
            .nome = "Sinistros por pagar - Total"
            .sinonimo = "sinistrosPorPagarTotais"
            .tipo = 6
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_sinistrosPorPagar ON apolices.IDAgente = v_sinistrosPorPagar.IDAgente AND apolices.IDCompanhia = v_sinistrosPorPagar.IDCompanhia " & _
                "AND apolices.IDRamo = v_sinistrosPorPagar.IDRamo AND apolices.IDApolice = v_sinistrosPorPagar.IDApolice"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        Call addLinhaBiblioteca(True)

        ' acertoVencimento and acertarPeriodo are plain apolices columns. They share width 40 but
        ' carry tipo 8 and tipo 2 respectively.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "acertoVencimento"
            .campoSQLCompleto = "apolices.acertoVencimento"
            .nome = "Acerto vencimento"
            .tipo = 8
            .alinhamento = 1
            .tamanho = 40
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "acertarPeriodo"
            .campoSQLCompleto = "apolices.acertarPeriodo"
            .nome = "Acertar c/período"
            .tipo = 2
            .tamanho = 40
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "Colaborador"
            .nome = "Colaborador"
            .fromSQL = "LEFT OUTER JOIN colaboradores ON apolices.IDColaborador = colaboradores.IDColaborador"
        End With
        Call addLinhaBiblioteca(True)

        ' The four Companhia entries repeat one LEFT OUTER JOIN on IDCompanhia and IDAgente. Each
        ' sets a sinonimo starting with Companhia, because its campoSQL (nome, morada, localidade,
        ' codPostal) repeats the names already used by the Tomador and Segurado entries.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "companhias.nome"
            .sinonimo = "CompanhiaNome"
            .nome = "Companhia - Nome"
            .fromSQL = "LEFT OUTER JOIN companhias ON apolices.IDCompanhia = companhias.IDCompanhia AND apolices.IDAgente = companhias.IDAgente"
        End With
        Call addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "companhias.morada"
            .sinonimo = "CompanhiaMorada"
            .nome = "Companhia - Morada"
            .fromSQL = "LEFT OUTER JOIN companhias ON apolices.IDCompanhia = companhias.IDCompanhia AND apolices.IDAgente = companhias.IDAgente"
        End With
        Call addLinhaBiblioteca(True)


        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "companhias.localidade"
            .sinonimo = "CompanhiaLocalidade"
            .nome = "Companhia - Localidade"
            .fromSQL = "LEFT OUTER JOIN companhias ON apolices.IDCompanhia = companhias.IDCompanhia AND apolices.IDAgente = companhias.IDAgente"
        End With
        Call addLinhaBiblioteca(True)


        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "companhias.codPostal"
            .sinonimo = "CompanhiaCodPostal"
            .nome = "Companhia - Cód.Postal"
            .fromSQL = "LEFT OUTER JOIN companhias ON apolices.IDCompanhia = companhias.IDCompanhia AND apolices.IDAgente = companhias.IDAgente"
        End With
        Call addLinhaBiblioteca(True)

    End Sub


End Class

End Namespace
