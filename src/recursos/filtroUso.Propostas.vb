' Builds the list of columns that can be chosen when filtering or listing proposals.
' mCriarBiblioPropostas first names propostas as the base table, then adds one entry per column
' using the same three steps each time: call novaLinhaBiblioteca, fill the shared pLinhaBiblioteca
' inside a With block, then call addLinhaBiblioteca(True). Each entry pairs a short campoSQL with
' a table-qualified campoSQLCompleto and a display nome. Entries that read from another table also
' carry, in fromSQL, the join text needed to reach that table. Entries are added in the order
' written here.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Namespace recursos
Partial Public Class filtroUso

    ''' <summary>
    ''' Runs straight through with no branching or arguments and makes 45 addLinhaBiblioteca(True)
    ''' calls, one per column. The only outside value it reads is _stIDAgente.
    ''' </summary>
    Public Sub mCriarBiblioPropostas()

        pTablaSQL = "propostas"
        ' This is the same qualified column as the Dt.Criação entry added further down.
        pCampoSQLMax = "propostas.dtCriacao"
        ' IDAgente, IDRamo, IDCompanhia and IDProposta are all marked obrigatorio. These same four
        ' columns are the keys that the v_propostasDtVencimento, propostasReprovacoes and
        ' propostasAprovacoes joins match on.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "propostas.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            ' This is the only entry in this method that sets valorInicio. It takes whatever
            ' _stIDAgente holds when the method runs.
            .valorInicio = _stIDAgente
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDRamo"
            .campoSQLCompleto = "propostas.IDRamo"
            .nome = "Ramo"
            .tamanho = 60
            .inicio = True
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = "propostas.IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDProposta"
            .campoSQLCompleto = "propostas.IDProposta"
            .nome = "Proposta"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCriacao"
            .campoSQLCompleto = "propostas.dtCriacao"
            .nome = "Dt.Criação"
            ' tipo 4 is the value given to every date column in this method, from Dt.Criação
            ' through Dt.Última alteração.
            .tipo = 4
            .inicio = True
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDEntidade"
            .campoSQLCompleto = "propostas.IDEntidade"
            .nome = "Tomador"
            .inicio = True
            .tamanho = 60
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "entidades.nome"
            ' campoSQL "nome" appears in seven entries, and morada, localidade and codPostal each
            ' appear more than once. Every repeated campoSQL has its own sinonimo here, which
            ' keeps the entries apart. A new entry that reuses a column name should follow the
            ' same pattern.
            .sinonimo = "TomadorNome"
            .nome = "Tomador - nome"
            .inicio = True
            ' soma is set explicitly only on the Tomador, Segurado and Credor name entries. Every
            ' other entry leaves it at the value present after novaLinhaBiblioteca.
            .soma = False
            .tamanho = 200
            ' The four Tomador entries repeat this exact join text. It matches entidades on both
            ' IDAgente and IDEntidade, so an entity from a different agent is never matched. If
            ' the join is changed, all four copies should stay identical.
            .fromSQL = "LEFT OUTER JOIN entidades ON propostas.IDAgente = entidades.IDAgente AND propostas.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "entidades.morada"
            .sinonimo = "TomadorMorada"
            .nome = "Tomador - morada"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON propostas.IDAgente = entidades.IDAgente AND propostas.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "entidades.localidade"
            .nome = "Tomador - localidade"
            .sinonimo = "TomadorLocalidade"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON propostas.IDAgente = entidades.IDAgente AND propostas.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "entidades.codPostal"
            .nome = "Tomador - cód.Postal"
            .sinonimo = "TomadorCodPostal"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON propostas.IDAgente = entidades.IDAgente AND propostas.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDSegurado"
            .campoSQLCompleto = "propostas.IDSegurado"
            .nome = "Segurado"
            .inicio = True
            .tamanho = 60
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            ' This is the second join to entidades, under the alias entidades_1, because the same
            ' table is joined twice in one query. For example, a proposal with IDEntidade 10 and
            ' IDSegurado 12 takes its Tomador fields from entity 10 and its Segurado fields from
            ' entity 12, both under the same IDAgente.
            .campoSQLCompleto = "entidades_1.nome"
            .sinonimo = "SeguradoNome"
            .nome = "Segurado - nome"
            .inicio = True
            .soma = False
            .tamanho = 200
            ' The Segurado join links propostas.IDSegurado to entidades_1.IDEntidade. The Tomador
            ' join instead uses IDEntidade on both sides.
            .fromSQL = "LEFT OUTER JOIN entidades entidades_1 ON propostas.IDAgente = entidades_1.IDAgente AND propostas.IDSegurado = entidades_1.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "entidades_1.morada"
            .nome = "Segurado - morada"
            .sinonimo = "SeguradoMorada"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades entidades_1 ON propostas.IDAgente = entidades_1.IDAgente AND propostas.IDSegurado = entidades_1.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "entidades_1.localidade"
            .nome = "Segurado - localidade"
            .sinonimo = "SeguradoLocalidade"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades entidades_1 ON propostas.IDAgente = entidades_1.IDAgente AND propostas.IDSegurado = entidades_1.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "entidades_1.codPostal"
            .nome = "Segurado - cód.Postal"
            .sinonimo = "SeguradoCodPostal"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades entidades_1 ON propostas.IDAgente = entidades_1.IDAgente AND propostas.IDSegurado = entidades_1.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Dt.Inicio, Dt.Alteração and Dt.Termo set no tamanho. They keep whatever width the
            ' entry has after novaLinhaBiblioteca.
            .campoSQL = "dtInicio"
            .campoSQLCompleto = "propostas.dtInicio"
            .nome = "Dt.Inicio"
            .tipo = 4
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtVencimento"
            ' Dt.Vencimento comes from v_propostasDtVencimento, not from propostas.
            .campoSQLCompleto = "v_propostasDtVencimento.dtVencimento"
            .nome = "Dt.Vencimento"
            .tipo = 4
            .inicio = True
            .tamanho = 70
            ' This is the only INNER JOIN in the method. A proposal with no matching view row for
            ' all four keys (agent, company, branch, proposal) drops out of the result when this
            ' join is used. The LEFT OUTER joins elsewhere keep such a proposal and leave the
            ' joined columns NULL.
            .fromSQL = "INNER JOIN v_propostasDtVencimento ON propostas.IDAgente = v_propostasDtVencimento.IDAgente AND propostas.IDCompanhia = v_propostasDtVencimento.IDCompanhia AND propostas.IDRamo = v_propostasDtVencimento.IDRamo And propostas.IDProposta = v_propostasDtVencimento.IDProposta"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' dtAlterar (shown as Dt.Alteração) and dtAlteracao further down (shown as Dt.Última
            ' alteração) are two different propostas columns.
            .campoSQL = "dtAlterar"
            .campoSQLCompleto = "propostas.dtAlterar"
            .nome = "Dt.Alteração"
            .tipo = 4
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtTermo"
            .campoSQLCompleto = "propostas.dtTermo"
            .nome = "Dt.Termo"
            .tipo = 4
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            ' Duração and Pagamento are looked up by their own ID alone, with no IDAgente
            ' condition in the join.
            .campoSQLCompleto = "duracoes.nome"
            .sinonimo = "Duracao"
            .nome = "Duração"
            .inicio = True
            .fromSQL = "LEFT OUTER JOIN duracoes ON propostas.IDDuracao = duracoes.IDDuracao"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "pagamentos.nome"
            .sinonimo = "Pagamento"
            .nome = "Pagamento"
            .inicio = True
            .fromSQL = "LEFT OUTER JOIN pagamentos ON propostas.IDPagamento = pagamentos.IDPagamento"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' The payment address, locality, postal code and details come straight from propostas
            ' with no join. Only the payment name comes from the pagamentos table.
            .campoSQL = "moradaPagamento"
            .campoSQLCompleto = "propostas.moradaPagamento"
            .nome = "Pagamento - morada"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "LocalidadePagamento"
            .campoSQLCompleto = "propostas.localidadePagamento"
            .nome = "Pagamento - localidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostalPagamento"
            .campoSQLCompleto = "propostas.codPostalPagamento"
            .nome = "Pagamento - cód.Postal"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "detalhesPagamento"
            .campoSQLCompleto = "propostas.detalhesPagamento"
            .nome = "Pagamento - detalhes"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "Arquivado"
            .campoSQLCompleto = "propostas.arquivado"
            .nome = "Arquivado"
            ' Arquivado is the one obrigatorio entry outside the four key columns. It shares tipo
            ' 2 with Acertar c/período.
            .tipo = 2
            .inicio = True
            .obrigatorio = True
            .tamanho = 40
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtReprovacao"
            .campoSQLCompleto = "propostasReprovacoes.dtReprovacao"
            .nome = "Dt.Reprovação"
            .tipo = 4
            ' The rejection data joins on the same four keys as the approval data. A proposal with
            ' no row in propostasReprovacoes still appears, with an empty Dt.Reprovação.
            .fromSQL = "LEFT OUTER JOIN propostasReprovacoes ON propostas.IDAgente = propostasReprovacoes.IDAgente AND propostas.IDProposta = propostasReprovacoes.IDProposta AND propostas.IDCompanhia = propostasReprovacoes.IDCompanhia AND propostas.IDRamo = propostasReprovacoes.IDRamo "
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAprovacao"
            .campoSQLCompleto = "propostasAprovacoes.dtAprovacao"
            .nome = "Dt.Aprovação"
            .tipo = 4
            .fromSQL = "LEFT OUTER JOIN propostasAprovacoes ON propostas.IDAgente = propostasAprovacoes.IDAgente AND propostas.IDProposta = propostasAprovacoes.IDProposta AND propostas.IDCompanhia = propostasAprovacoes.IDCompanhia AND propostas.IDRamo = propostasAprovacoes.IDRamo"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDApolice"
            ' The Apólice number is read from the approval table, so it is empty for any proposal
            ' without a matching row in propostasAprovacoes.
            .campoSQLCompleto = "propostasAprovacoes.IDApolice"
            .nome = "Apólice"
            ' This join text is identical to the one on the Dt.Aprovação entry. Both entries
            ' depend on the same propostasAprovacoes match.
            .fromSQL = "LEFT OUTER JOIN propostasAprovacoes ON propostas.IDAgente = propostasAprovacoes.IDAgente AND propostas.IDProposta = propostasAprovacoes.IDProposta AND propostas.IDCompanhia = propostasAprovacoes.IDCompanhia AND propostas.IDRamo = propostasAprovacoes.IDRamo"
        End With
        addLinhaBiblioteca(True)


        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtLivre"
            .campoSQLCompleto = "propostas.dtLivre"
            .nome = "Dt.Livre"
            ' Dt.Livre is the only entry in this method that sets formato.
            .formato = "d"
            .tipo = 4
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCredor"
            .campoSQLCompleto = "propostas.IDCredor"
            ' Credor is the only bare ID entry given a sinonimo.
            .sinonimo = "Credor"
            .nome = "Credor"
            .inicio = True
            .tamanho = 60
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "credores.nome"
            .sinonimo = "CredorNome"
            .nome = "Credor - Nome"
            .inicio = True
            .soma = False
            .tamanho = 200
            ' credores is matched on both IDAgente and IDCredor, the same agent-scoped pattern
            ' used for entidades.
            .fromSQL = "LEFT OUTER JOIN credores ON propostas.IDAgente = credores.IDAgente AND propostas.IDCredor = credores.IDCredor"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "observacoes"
            .campoSQLCompleto = "propostas.observacoes"
            .nome = "Observações"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Campo 1 to Campo 3 set only the column and display name. Every other property stays
            ' as it is after novaLinhaBiblioteca.
            .campoSQL = "campo1"
            .campoSQLCompleto = "propostas.campo1"
            .nome = "Campo 1"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = "propostas.campo2"
            .nome = "Campo 2"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = "propostas.campo3"
            .nome = "Campo 3"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Último utilizador and Dt.Última alteração are read straight from propostas. Neither
            ' one is marked inicio.
            .campoSQL = "utilizador"
            .campoSQLCompleto = "propostas.utilizador"
            .nome = "Último utilizador"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "propostas.dtAlteracao"
            .nome = "Dt.Última alteração"
            .tipo = 4
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "acertoVencimento"
            .campoSQLCompleto = "propostas.acertoVencimento"
            .nome = "Acerto vencimento"
            ' tipo 8 appears only on this entry, and it is also the only entry that sets
            ' alinhamento.
            .tipo = 8
            .alinhamento = 1
            .tamanho = 40
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "acertarPeriodo"
            .campoSQLCompleto = "propostas.acertarPeriodo"
            .nome = "Acertar c/período"
            ' Acertar c/período uses tipo 2 like Arquivado but is not obrigatorio and not inicio.
            .tipo = 2
            .tamanho = 40
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "Colaborador"
            .nome = "Colaborador"
            ' colaboradores is joined on IDColaborador alone. A collaborator ID therefore picks up
            ' its name whatever the proposal's IDAgente is.
            .fromSQL = "LEFT OUTER JOIN colaboradores ON propostas.IDColaborador = colaboradores.IDColaborador"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "companhias.nome"
            .sinonimo = "CompanhiaNome"
            .nome = "Companhia - Nome"
            ' The four Companhia entries repeat this join. It matches companhias on both
            ' IDCompanhia and IDAgente, so the same company number under two agents yields two
            ' different names. None of the four sets tamanho or inicio.
            .fromSQL = "LEFT OUTER JOIN companhias ON propostas.IDCompanhia = companhias.IDCompanhia AND propostas.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "companhias.morada"
            .sinonimo = "CompanhiaMorada"
            .nome = "Companhia - Morada"
            .fromSQL = "LEFT OUTER JOIN companhias ON propostas.IDCompanhia = companhias.IDCompanhia AND propostas.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "companhias.localidade"
            .sinonimo = "CompanhiaLocalidade"
            .nome = "Companhia - Localidade"
            .fromSQL = "LEFT OUTER JOIN companhias ON propostas.IDCompanhia = companhias.IDCompanhia AND propostas.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "companhias.codPostal"
            .sinonimo = "CompanhiaCodPostal"
            .nome = "Companhia - Cód.Postal"
            .fromSQL = "LEFT OUTER JOIN companhias ON propostas.IDCompanhia = companhias.IDCompanhia AND propostas.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

    End Sub

End Class
End Namespace
