Imports seguros.objectos
Namespace recursos
Partial Public Class filtroUso

#Region " >>> entidades "
    ''' <summary>
    ''' Builds the column library for the entidades list. Each block follows the same steps:
    ''' novaLinhaBiblioteca begins a row, the With block fills pLinhaBiblioteca, and
    ''' addLinhaBiblioteca(True) adds it. Set every field inside the block before the add call.
    ''' </summary>
    Public Sub mCriarBiblioEntidades()

        ' pTablaSQL is "entidades". Every campoSQLCompleto without a fromSQL is qualified with
        ' this same name, and every fromSQL joins against it, so renaming the table means changing
        ' all of them.
        pTablaSQL = "entidades"
        ' pCampoSQLMax names entidades.dtCriacao, which also appears as a column below, so keep
        ' the two pointing at the same field.
        pCampoSQLMax = "entidades.dtCriacao"

        ' IDAgente and IDEntidade are the only columns marked obrigatorio in this list. Every view
        ' join below matches on exactly this pair.
        novaLinhaBiblioteca()
        ' The IDAgente row is added first, and it is the only column in this list that is
        ' obrigatorio without also setting inicio. IDEntidade, the other obrigatorio column, sets
        ' both.
        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "entidades.IDAgente"
            .nome = "Agente"
            .tamanho = 60
            .obrigatorio = True
            ' The agent column starts with Funcoes._stIDAgente instead of empty. Unlike the
            ' credores version, it does not set inicio.
            .valorInicio = Funcoes._stIDAgente
        End With
        ' Every addLinhaBiblioteca call in both methods passes True, so the argument never varies
        ' from row to row in this file. A new row that follows the same pattern should pass True
        ' as well.
        addLinhaBiblioteca(True)

        ' IDEntidade here matches IDCredor in mCriarBiblioCredores. Both use the same inicio,
        ' obrigatorio and tamanho 60 settings, and each is the second key that its own list's view
        ' joins match on.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDEntidade"
            .campoSQLCompleto = "entidades.IDEntidade"
            .nome = "Tomador/Segurado"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' This dtCriacao row is not obrigatorio, while the matching credores row is. In both
        ' methods it is the field that pCampoSQLMax names, with tipo 4 and width 70.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCriacao"
            .campoSQLCompleto = "entidades.dtCriacao"
            .nome = "Dt.Criação"
            ' tipo 4 is set on every column whose campoSQL starts with "dt" and also on
            ' diaAniversario. No other column in either list uses it.
            .tipo = 4
            .inicio = True
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        ' Nome is 200 wide here but 100 in the credores list. The two methods keep their settings
        ' separately, so a width change in one list does not carry over to the other.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "entidades.nome"
            .nome = "Nome"
            .inicio = True
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "entidades.morada"
            .nome = "Morada"
            .inicio = True
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "entidades.localidade"
            .nome = "Localidade"
            .inicio = True
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        ' codPostal is 120 wide in both lists. That puts it between the 100 of the phone columns
        ' and the 200 of the address columns.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "entidades.codPostal"
            .nome = "Cód.Postal"
            .inicio = True
            .tamanho = 120
        End With
        addLinhaBiblioteca(True)

        ' campoSQL is "nome" here, the same as the Nome column above and the Tipo column below.
        ' Only campoSQLCompleto and sinonimo tell these rows apart, so give any new joined "nome"
        ' column its own sinonimo.
        novaLinhaBiblioteca()
        ' Actividade and Tipo are the only columns in this list that set both inicio and fromSQL.
        ' Every other row with a fromSQL leaves inicio unset.
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "actividades.nome"
            .sinonimo = "Actividade"
            .nome = "Actividade"
            .inicio = True
            ' A LEFT OUTER JOIN keeps entities whose IDActividade is null or matches nothing. The
            ' column is then empty for those entities, but their rows are not dropped.
            .fromSQL = "LEFT OUTER JOIN actividades ON entidades.IDActividade = actividades.IDActividade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "entidadesTipos.nome"
            .sinonimo = "Tipo"
            .nome = "Tipo"
            .inicio = True
            ' The same LEFT OUTER rule applies to IDTipoEntidade: entities without a type stay in
            ' the list.
            .fromSQL = "LEFT OUTER JOIN entidadesTipos ON entidades.IDTipoEntidade = entidadesTipos.IDTipoEntidade"
        End With
        addLinhaBiblioteca(True)

        ' telefone, telemovel and fax are each 100 wide and set inicio, and the credores list
        ' repeats all three with identical settings.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "telefone"
            .campoSQLCompleto = "entidades.telefone"
            .nome = "Telefone"
            .inicio = True
            .tamanho = 100
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "telemovel"
            .campoSQLCompleto = "entidades.telemovel"
            .nome = "Telemovel"
            .inicio = True
            .tamanho = 100
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "fax"
            .campoSQLCompleto = "entidades.fax"
            .nome = "Fax"
            .inicio = True
            .tamanho = 100
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        ' mail and www set no tamanho, unlike the neighbouring text columns. They keep whatever
        ' width the new row already carries.
        With pLinhaBiblioteca
            .campoSQL = "mail"
            .campoSQLCompleto = "entidades.mail"
            .nome = "e-mail"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "www"
            .campoSQLCompleto = "entidades.www"
            .nome = "Intenet"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        ' From contribuinte onward, no column in this list sets inicio. That leaves thirteen
        ' inicio columns, IDEntidade through www, with IDAgente not among them.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "contribuinte"
            .campoSQLCompleto = "entidades.contribuinte"
            .nome = "Contribuinte"
            ' contribuinte, pColectiva, cae and bi assign tipo 0 explicitly, while campo1 to
            ' campo3 and the plain text columns leave tipo unset. Whether the two groups end up
            ' with the same tipo depends on the value novaLinhaBiblioteca starts a row with.
            .tipo = 0
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "pColectiva"
            .campoSQLCompleto = "entidades.pColectiva"
            .nome = "P.Colectiva"
            .tipo = 0
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "cae"
            .campoSQLCompleto = "entidades.cae"
            .nome = "CAE"
            .tipo = 0
        End With
        addLinhaBiblioteca(True)

        ' bi, dtBi, dtValidadeBi, biVitalicio and dtNascimento appear only in this list.
        ' mCriarBiblioCredores adds no counterpart for any of them.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "bi"
            .campoSQLCompleto = "entidades.bi"
            .nome = "BI"
            .tipo = 0
        End With
        addLinhaBiblioteca(True)

        ' dtBi, dtValidadeBi and dtNascimento share tipo 4 and width 70 with dtCriacao, so the
        ' four read the same way apart from their field.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtBi"
            .campoSQLCompleto = "entidades.dtBi"
            .nome = "Dt.BI"
            .tipo = 4
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtValidadeBi"
            .campoSQLCompleto = "entidades.dtValidadeBi"
            .nome = "Dt.Validade BI"
            .tipo = 4
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        ' biVitalicio is the only column in either list with tipo 2.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "biVitalicio"
            .campoSQLCompleto = "entidades.biVitalicio"
            .nome = "BI vitalício"
            .tipo = 2
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtNascimento"
            .campoSQLCompleto = "entidades.dtNascimento"
            .nome = "Dt.Nascimento"
            .tipo = 4
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        ' campo1 to campo3 set only campoSQL, campoSQLCompleto and nome, in both lists. Every
        ' other field keeps whatever the fresh row from novaLinhaBiblioteca already holds.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo1"
            .campoSQLCompleto = "entidades.campo1"
            .nome = "Campo 1"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = "entidades.campo2"
            .nome = "Campo 2"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = "entidades.campo3"
            .nome = "Campo 3"
        End With
        addLinhaBiblioteca(True)

        ' observacoes is 200 wide and sets no inicio. The credores row for the same field is
        ' identical apart from its table qualifier.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "observacoes"
            .campoSQLCompleto = "entidades.observacoes"
            .nome = "Observações"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        ' From here to propostasTotais, each column reads a per-entity view joined on IDAgente and
        ' IDEntidade together. Dropping IDAgente from the ON clause would let one entity match the
        ' view rows of every agent that shares that IDEntidade.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "premiosTotais"
            ' campoSQLCompleto is qualified with the view name rather than entidades. The column
            ' can therefore only resolve in SQL when this row's fromSQL join is also in the
            ' statement.
            .campoSQLCompleto = "v_entidadesPremiosTotais.premiosTotais"
            .nome = "Prémios - Totais"
            .tipo = 6
            .alinhamento = 1
            ' This join is INNER, so while it is part of the query an entity with no row in
            ' v_entidadesPremiosTotais drops out of the result. valorSeNulo "0" only stands in for
            ' a null value in a row that exists.
            .fromSQL = "INNER JOIN v_entidadesPremiosTotais ON entidades.IDAgente = v_entidadesPremiosTotais.IDAgente AND entidades.IDEntidade = v_entidadesPremiosTotais.IDEntidade"
            .formato = "N"
            .tamanho = 90
            ' Every monetary total in this group uses the same tipo 6, alinhamento 1, formato "N",
            ' tamanho 90, soma and valorSeNulo settings. A new total should copy all of them so it
            ' matches its neighbours.
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        ' Each view name appears four times in its row: once in campoSQLCompleto and three times
        ' in fromSQL. Renaming v_entidadesEstornosTotais means editing all four, or the column and
        ' its join stop agreeing.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "estornosTotais"
            .campoSQLCompleto = "v_entidadesEstornosTotais.estornosTotais"
            .nome = "Estornos - Totais"
            .tipo = 6
            .alinhamento = 1
            ' If the query takes the fromSQL of several totals at once, each adds its own INNER
            ' JOIN, so an entity stays only if it has a row in every one of those views. For
            ' example, with premiosTotais and estornosTotais both in use, an entity present only
            ' in v_entidadesPremiosTotais is dropped.
            .fromSQL = "INNER JOIN v_entidadesEstornosTotais ON entidades.IDAgente = v_entidadesEstornosTotais.IDAgente AND entidades.IDEntidade = v_entidadesEstornosTotais.IDEntidade"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "sinistrosTotais"
            .campoSQLCompleto = "v_entidadesSinistrosTotais.sinistrosTotais"
            .nome = "Sinistros - Totais"
            .tipo = 6
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_entidadesSinistrosTotais ON entidades.IDAgente = v_entidadesSinistrosTotais.IDAgente AND entidades.IDEntidade = v_entidadesSinistrosTotais.IDEntidade"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        ' The two Comissões columns reuse the monetary settings of the Totais columns exactly.
        ' Only campoSQL, campoSQLCompleto, nome and the view named in fromSQL change.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "premiosComissoes"
            .campoSQLCompleto = "v_entidadesPremiosComissoes.premiosComissoes"
            .nome = "Prémios - Comissões"
            .tipo = 6
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_entidadesPremiosComissoes ON entidades.IDAgente = v_entidadesPremiosComissoes.IDAgente AND entidades.IDEntidade = v_entidadesPremiosComissoes.IDEntidade"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "estornosComissoes"
            .campoSQLCompleto = "v_entidadesEstornosComissoes.estornosComissoes"
            .nome = "Estornos - Comissões"
            .tipo = 6
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_entidadesEstornosComissoes ON entidades.IDAgente = v_entidadesEstornosComissoes.IDAgente AND entidades.IDEntidade = v_entidadesEstornosComissoes.IDEntidade"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        ' The count columns that follow use tipo 8 and set no formato, unlike the monetary totals
        ' above. They keep soma, valorSeNulo "0" and the same INNER JOIN pattern.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "apolicesTotais"
            .campoSQLCompleto = "v_entidadesApolicesTotais.apolicesTotais"
            .nome = "Apólices - Total"
            .tipo = 8
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_entidadesApolicesTotais ON entidades.IDAgente = v_entidadesApolicesTotais.IDAgente AND entidades.IDEntidade = v_entidadesApolicesTotais.IDEntidade"
            .tamanho = 90
            ' soma is True on every tipo 6 and tipo 8 column except idade, and each of those also
            ' sets valorSeNulo "0". No other column in either list sets valorSeNulo.
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "apolicesRescindidasTotais"
            .campoSQLCompleto = "v_entidadesApolicesRescindidasTotais.apolicesRescindidasTotais"
            .nome = "Apólices rescindidas - Total"
            .tipo = 8
            .alinhamento = 1
            ' alinhamento 1 is set on exactly the tipo 6 and tipo 8 columns in both lists. The
            ' tipo 4 diaAniversario row, although it comes from a view, leaves alinhamento unset.
            .fromSQL = "INNER JOIN v_entidadesApolicesRescindidasTotais ON entidades.IDAgente = v_entidadesApolicesRescindidasTotais.IDAgente AND entidades.IDEntidade = v_entidadesApolicesRescindidasTotais.IDEntidade"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "participacoesTotais"
            .campoSQLCompleto = "v_entidadesParticipacoesTotais.participacoesTotais"
            .nome = "Participações - Total"
            .tipo = 8
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_entidadesParticipacoesTotais ON entidades.IDAgente = v_entidadesParticipacoesTotais.IDAgente AND entidades.IDEntidade = v_entidadesParticipacoesTotais.IDEntidade"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        ' propostasTotais is the last of the view-joined totals in this list. utilizador and
        ' dtAlteracao follow it, and then the two anniversary columns.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "propostasTotais"
            .campoSQLCompleto = "v_entidadesPropostasTotais.propostasTotais"
            .nome = "Propostas - Total"
            .tipo = 8
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_entidadesPropostasTotais ON entidades.IDAgente = v_entidadesPropostasTotais.IDAgente AND entidades.IDEntidade = v_entidadesPropostasTotais.IDEntidade"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        ' utilizador is 200 wide and sets no inicio, and the credores list repeats the same
        ' settings.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "utilizador"
            .campoSQLCompleto = "entidades.utilizador"
            .nome = "Último utilizador"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        ' dtAlteracao sets no tamanho, unlike the other date columns that set 70.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "entidades.dtAlteracao"
            .nome = "Dt.Última alteração"
            .tipo = 4
        End With
        addLinhaBiblioteca(True)

        ' idade and diaAniversario carry the identical fromSQL string for v_entidadesAniversarios,
        ' so edit both together. The join is INNER, and neither column sets valorSeNulo. While
        ' either column is in use, entities missing from the view are dropped.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "idade"
            .campoSQLCompleto = "v_entidadesAniversarios.idade"
            .nome = "Idade actual"
            ' idade shares tipo 8 and alinhamento 1 with the count columns but sets neither soma
            ' nor valorSeNulo. That makes it the only tipo 8 column in either list without them.
            .tipo = 8
            .alinhamento = 1
            ' At 40, idade is the narrowest column in either list. Widths in this method otherwise
            ' run from 60 up to 200.
            .tamanho = 40
            .fromSQL = "INNER JOIN v_entidadesAniversarios ON entidades.IDAgente = v_entidadesAniversarios.IDAgente AND entidades.IDEntidade = v_entidadesAniversarios.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' diaAniversario takes the tipo 4 and width 70 of the dt columns. It is the last row
            ' mCriarBiblioEntidades adds.
            .campoSQL = "diaAniversario"
            .campoSQLCompleto = "v_entidadesAniversarios.diaAniversario"
            .nome = "Dia aniversário"
            .tipo = 4
            .tamanho = 70
            .fromSQL = "INNER JOIN v_entidadesAniversarios ON entidades.IDAgente = v_entidadesAniversarios.IDAgente AND entidades.IDEntidade = v_entidadesAniversarios.IDEntidade"
        End With
        addLinhaBiblioteca(True)

    End Sub
#End Region

#Region " >>> CREDORES "
    ''' <summary>
    ''' This is the credores counterpart of mCriarBiblioEntidades. Both methods assign the same
    ''' pTablaSQL and pCampoSQLMax fields, so whichever method runs last decides their values.
    ''' </summary>
    Public Sub mCriarBiblioCredores()

        ' With credores as the table, every campoSQLCompleto below is qualified either with
        ' credores or with a v_credores view name, never with entidades.
        pTablaSQL = "credores"
        ' credores.dtCriacao is also the obrigatorio dtCriacao column below, so here the field
        ' pCampoSQLMax names is always part of the list.
        pCampoSQLMax = "credores.dtCriacao"

        ' Here IDAgente also sets inicio = True, and dtCriacao below is obrigatorio. These are two
        ' points where this list differs from the entidades one.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "credores.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            ' IDAgente is the only column in either list that sets valorInicio. Both methods give
            ' it Funcoes._stIDAgente.
            .valorInicio = Funcoes._stIDAgente
        End With
        addLinhaBiblioteca(True)

        ' IDCredor takes the place of IDEntidade, with the same width 60, inicio and obrigatorio
        ' settings. Every v_credores join matches on credores.IDCredor together with
        ' credores.IDAgente.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCredor"
            .campoSQLCompleto = "credores.IDCredor"
            .nome = "Credor"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' Together with IDAgente and IDCredor, this makes three obrigatorio columns in this list,
        ' against two in mCriarBiblioEntidades.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCriacao"
            .campoSQLCompleto = "credores.dtCriacao"
            .nome = "Dt.Criação"
            .tipo = 4
            .inicio = True
            .tamanho = 70
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' Nome is 100 wide here, half the 200 used for the same column in the entidades list.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "credores.nome"
            .nome = "Nome"
            .inicio = True
            .tamanho = 100
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "credores.morada"
            .nome = "Morada"
            .inicio = True
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "credores.localidade"
            .nome = "Localidade"
            .inicio = True
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "credores.codPostal"
            .nome = "Cód.Postal"
            .inicio = True
            .tamanho = 120
        End With
        addLinhaBiblioteca(True)

        ' The credores list has no Actividade or Tipo rows. Before the totals, no column sets
        ' fromSQL, and each one reads from credores directly.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "telefone"
            .campoSQLCompleto = "credores.telefone"
            .nome = "Telefone"
            .inicio = True
            .tamanho = 100
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "telemovel"
            .campoSQLCompleto = "credores.telemovel"
            .nome = "Telemovel"
            .inicio = True
            .tamanho = 100
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "fax"
            .campoSQLCompleto = "credores.fax"
            .nome = "Fax"
            .inicio = True
            .tamanho = 100
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "mail"
            .campoSQLCompleto = "credores.mail"
            .nome = "e-mail"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "www"
            .campoSQLCompleto = "credores.www"
            .nome = "Intenet"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        ' From contribuinte onward, no column here sets inicio. That leaves twelve inicio columns,
        ' IDAgente through www, one fewer than entidades because there is no Actividade or Tipo
        ' row.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "contribuinte"
            .campoSQLCompleto = "credores.contribuinte"
            .nome = "Contribuinte"
            .tipo = 0
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "pColectiva"
            .campoSQLCompleto = "credores.pColectiva"
            .nome = "P.Colectiva"
            .tipo = 0
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "cae"
            .campoSQLCompleto = "credores.cae"
            .nome = "CAE"
            .tipo = 0
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo1"
            .campoSQLCompleto = "credores.campo1"
            .nome = "Campo 1"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = "credores.campo2"
            .nome = "Campo 2"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = "credores.campo3"
            .nome = "Campo 3"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "observacoes"
            .campoSQLCompleto = "credores.observacoes"
            .nome = "Observações"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        ' utilizador and dtAlteracao are added before the totals in this method, whereas
        ' mCriarBiblioEntidades adds them after. The order of calls differs between the lists even
        ' though the settings match.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "utilizador"
            .campoSQLCompleto = "credores.utilizador"
            .nome = "Último utilizador"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        ' dtAlteracao sets no tamanho here either. That leaves it as the one dt column in this
        ' list without width 70.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "credores.dtAlteracao"
            .nome = "Dt.Última alteração"
            .tipo = 4
        End With
        addLinhaBiblioteca(True)

        ' campoSQL names here match those on the entidades side. Only campoSQLCompleto and fromSQL
        ' point at the v_credores views, which are joined on IDAgente and IDCredor.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "premiosTotais"
            .campoSQLCompleto = "v_credoresPremiosTotais.premiosTotais"
            .nome = "Prémios - Totais"
            .tipo = 6
            .alinhamento = 1
            ' As on the entidades side, the view name appears once in campoSQLCompleto and three
            ' times in fromSQL. A credor with no row in v_credoresPremiosTotais drops out while
            ' this INNER JOIN is in the query.
            .fromSQL = "INNER JOIN v_credoresPremiosTotais ON credores.IDAgente = v_credoresPremiosTotais.IDAgente AND credores.IDCredor = v_credoresPremiosTotais.IDCredor"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "estornosTotais"
            .campoSQLCompleto = "v_credoresEstornosTotais.estornosTotais"
            .nome = "Estornos - Totais"
            .tipo = 6
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_credoresEstornosTotais ON credores.IDAgente = v_credoresEstornosTotais.IDAgente AND credores.IDCredor = v_credoresEstornosTotais.IDCredor"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "sinistrosTotais"
            .campoSQLCompleto = "v_credoresSinistrosTotais.sinistrosTotais"
            .nome = "Sinistros - Totais"
            .tipo = 6
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_credoresSinistrosTotais ON credores.IDAgente = v_credoresSinistrosTotais.IDAgente AND credores.IDCredor = v_credoresSinistrosTotais.IDCredor"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "premiosComissoes"
            .campoSQLCompleto = "v_credoresPremiosComissoes.premiosComissoes"
            .nome = "Prémios - Comissões"
            .tipo = 6
            .alinhamento = 1
            ' These two Comissões rows assign formato before fromSQL, but they end up with the
            ' same set of values as the other monetary totals in this list.
            .formato = "N"
            .fromSQL = "INNER JOIN v_credoresPremiosComissoes ON credores.IDAgente = v_credoresPremiosComissoes.IDAgente AND credores.IDCredor = v_credoresPremiosComissoes.IDCredor"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "estornosComissoes"
            .campoSQLCompleto = "v_credoresEstornosComissoes.estornosComissoes"
            .nome = "Estornos - Comissões"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .fromSQL = "INNER JOIN v_credoresEstornosComissoes ON credores.IDAgente = v_credoresEstornosComissoes.IDAgente AND credores.IDCredor = v_credoresEstornosComissoes.IDCredor"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        ' The count columns here use tipo 8 with no formato, mirroring the entidades list, and
        ' keep soma with valorSeNulo "0".
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "apolicesTotais"
            .campoSQLCompleto = "v_credoresApolicesTotais.apolicesTotais"
            .nome = "Apólices - Total"
            .tipo = 8
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_credoresApolicesTotais ON credores.IDAgente = v_credoresApolicesTotais.IDAgente AND credores.IDCredor = v_credoresApolicesTotais.IDCredor"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "apolicesRescindidasTotais"
            .campoSQLCompleto = "v_credoresApolicesRescindidasTotais.apolicesRescindidasTotais"
            .nome = "Apólices rescindidas - Total"
            .tipo = 8
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_credoresApolicesRescindidasTotais ON credores.IDAgente = v_credoresApolicesRescindidasTotais.IDAgente AND credores.IDCredor = v_credoresApolicesRescindidasTotais.IDCredor"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "participacoesTotais"
            .campoSQLCompleto = "v_credoresParticipacoesTotais.participacoesTotais"
            .nome = "Participações - Total"
            .tipo = 8
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_credoresParticipacoesTotais ON credores.IDAgente = v_credoresParticipacoesTotais.IDAgente AND credores.IDCredor = v_credoresParticipacoesTotais.IDCredor"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        ' propostasTotais is the last row in this list. There are no idade or diaAniversario
        ' columns for credores, so no v_credores anniversary join exists.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "propostasTotais"
            .campoSQLCompleto = "v_credoresPropostasTotais.propostasTotais"
            .nome = "Propostas - Total"
            ' This is the only column in either list that sets a sinonimo equal to its own
            ' campoSQL.
            .sinonimo = "propostasTotais"
            .tipo = 8
            .alinhamento = 1
            .tamanho = 90
            .fromSQL = "INNER JOIN v_credoresPropostasTotais ON credores.IDAgente = v_credoresPropostasTotais.IDAgente AND credores.IDCredor = v_credoresPropostasTotais.IDCredor"
            .soma = True
            ' valorSeNulo "0" here matches every other soma column. It affects only a null value
            ' in a row the INNER JOIN kept.
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)
    End Sub
#End Region


End Class
End Namespace
