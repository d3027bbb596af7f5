' Builds a list of column descriptors for each of four tables: sinistrados, agentes, ramos and
' companhias. Each method first sets pTablaSQL to its base table and pCampoSQLMax to that table's
' creation date. It then repeats one pattern per column: novaLinhaBiblioteca readies the shared
' pLinhaBiblioteca, a With block fills its fields, and addLinhaBiblioteca(True) passes it on.
' Columns taken from another table or view carry their own join text in fromSQL, and a sinonimo
' where the bare column name would clash. Entries are added in the order the blocks appear.
Namespace recursos
Partial Public Class filtroUso

#Region "Biblioteca"

#Region "Metodos"

    ''' <summary>
    ''' Describes the sinistrados table: the key pair IDAgente and IDSinistrado, then contact and
    ''' identity columns, free fields and audit columns. It also adds two lookup names joined from
    ''' other tables and two columns read from the v_sinistradosAniversarios view. pTablaSQL and
    ''' pCampoSQLMax are class-level values overwritten here, so whichever mCriarBiblio method ran
    ''' last decides them.
    ''' </summary>
    Public Sub mCriarBiblioSinistrados()

        ' Inicialização ...
        pTablaSQL = "sinistrados"
        ' pCampoSQLMax gets the same creation-date column that is described again further down as
        ' a typed date entry; each of the four methods points it at its own table's dtCriacao.
        pCampoSQLMax = "sinistrados.dtCriacao"
        ' The first entry is readied before the separator comment so the With block below fills
        ' it; every later entry repeats this call just before its own With block.
        novaLinhaBiblioteca()
        ' _______________________________

        With pLinhaBiblioteca
            ' campoSQL holds the bare column name and campoSQLCompleto the table-qualified one;
            ' they name the same column in every entry, and the qualifier differs from the base
            ' table only on joined entries.
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "sinistrados.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            ' IDAgente and IDSinistrado are the only two entries in this method marked
            ' obrigatorio, the same pair the view join further down uses to pick out one
            ' sinistrado.
            .obrigatorio = True
            ' valorInicio is seeded from _stIDAgente, as on the ramos IDAgente entry; the agentes
            ' and companhias IDAgente entries set no valorInicio.
            .valorInicio = _stIDAgente
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDSinistrado"
            .campoSQLCompleto = "sinistrados.IDSinistrado"
            .nome = "Sinistrado"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCriacao"
            .campoSQLCompleto = "sinistrados.dtCriacao"
            .nome = "Dt.Criação"
            ' Typed biblioDatas; width 70 is what most date entries in this file use, with the
            ' agentes creation date at 60 and dtAlteracao given no width.
            .tipo = dsApoio.BibliotecaTiposEnum.biblioDatas
            .inicio = True
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "sinistrados.nome"
            .nome = "Nome"
            .inicio = True
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "sinistrados.morada"
            .nome = "Morada"
            .inicio = True
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "sinistrados.localidade"
            .nome = "Localidade"
            .inicio = True
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "sinistrados.codPostal"
            .nome = "Cód.Postal"
            .inicio = True
            .tamanho = 120
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' The bare name nome repeats sinistrados.nome, and three entries in this method share
            ' campoSQL nome. So this entry and the Tipo one set distinct sinonimo values, and
            ' campoSQLCompleto plus sinonimo are what tell them apart.
            .campoSQL = "nome"
            .campoSQLCompleto = "actividades.nome"
            .sinonimo = "Actividade"
            .nome = "Actividade"
            .inicio = True
            ' LEFT OUTER JOIN keeps a sinistrado whose IDActividade is null or finds no match in
            ' actividades; for such a row the actividade name comes back null instead of the row
            ' being dropped.
            .fromSQL = "LEFT OUTER JOIN actividades ON sinistrados.IDActividade = actividades.IDActividade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "sinistradosTipos.nome "
            .sinonimo = "Tipo"
            .nome = "Tipo"
            .inicio = True
            ' Same pattern as the actividade entry: a lookup on IDTipoSinistrado through a left
            ' outer join, so sinistrados without a matching type still appear with a null Tipo.
            .fromSQL = "LEFT OUTER JOIN sinistradosTipos ON sinistrados.IDTipoSinistrado = sinistradosTipos.IDTipoSinistrado"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' From telefone to www the entries still set inicio True; from contribuinte onward no
            ' entry in this method sets it.
            .campoSQL = "telefone"
            .campoSQLCompleto = "sinistrados.telefone"
            .nome = "Telefone"
            .inicio = True
            .tamanho = 100
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "telemovel"
            .campoSQLCompleto = "sinistrados.telemovel"
            .nome = "Telemovel"
            .inicio = True
            .tamanho = 100
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "fax"
            .campoSQLCompleto = "sinistrados.fax"
            .nome = "Fax"
            .inicio = True
            .tamanho = 100
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "mail"
            .campoSQLCompleto = "sinistrados.mail"
            .nome = "e-mail"
            ' mail and www give no tamanho, so they keep whatever width pLinhaBiblioteca holds
            ' after novaLinhaBiblioteca.
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "www"
            .campoSQLCompleto = "sinistrados.www"
            .nome = "Intenet"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "contribuinte"
            .campoSQLCompleto = "sinistrados.contribuinte"
            .nome = "Contribuinte"
            ' contribuinte, pColectiva, cae and bi are all typed numeroDecimal, where most other
            ' non-date entries here set no tipo at all.
            .tipo = dsApoio.BibliotecaTiposEnum.numeroDecimal
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "pColectiva"
            .campoSQLCompleto = "sinistrados.pColectiva"
            .nome = "P.Colectiva"
            .tipo = dsApoio.BibliotecaTiposEnum.numeroDecimal
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "cae"
            .campoSQLCompleto = "sinistrados.cae"
            .nome = "CAE"
            .tipo = dsApoio.BibliotecaTiposEnum.numeroDecimal
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "bi"
            .campoSQLCompleto = "sinistrados.bi"
            .nome = "BI"
            .tipo = dsApoio.BibliotecaTiposEnum.numeroDecimal
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtBi"
            .campoSQLCompleto = "sinistrados.dtBi"
            .nome = "Dt.BI"
            .tipo = dsApoio.BibliotecaTiposEnum.biblioDatas
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtValidadeBi"
            .campoSQLCompleto = "sinistrados.dtValidadeBi"
            .nome = "Dt.Validade BI"
            .tipo = dsApoio.BibliotecaTiposEnum.biblioDatas
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "biVitalicio"
            .campoSQLCompleto = "sinistrados.biVitalicio"
            .nome = "BI vitalício"
            ' biVitalicio is the only entry in this method typed bibliosimnao.
            .tipo = dsApoio.BibliotecaTiposEnum.bibliosimnao
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtNascimento"
            .campoSQLCompleto = "sinistrados.dtNascimento"
            .nome = "Dt.Nascimento"
            .tipo = dsApoio.BibliotecaTiposEnum.biblioDatas
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' campo1 to campo3 set only column names and labels, with no tipo, tamanho or inicio;
            ' the same three entries appear in each of the four methods.
            .campoSQL = "campo1"
            .campoSQLCompleto = "sinistrados.campo1"
            .nome = "Campo 1"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = "sinistrados.campo2"
            .nome = "Campo 2"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = "sinistrados.campo3"
            .nome = "Campo 3"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "observacoes"
            .campoSQLCompleto = "sinistrados.observacoes"
            .nome = "Observações"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' utilizador and dtAlteracao close the sinistrados table's own columns; the same audit
            ' pair ends the agentes and companhias methods, while in ramos it is followed by the
            ' joined companhias columns.
            .campoSQL = "utilizador"
            .campoSQLCompleto = "sinistrados.utilizador"
            .nome = "Último utilizador"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "sinistrados.dtAlteracao"
            .nome = "Dt.Última alteração"
            .tipo = dsApoio.BibliotecaTiposEnum.biblioDatas
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "idade"
            ' idade is read from the v_sinistradosAniversarios view, not from sinistrados. It is
            ' typed biblioAlfaNumericoAlinhadoCentro, also sets alinhamento biblioCentroEsq, and
            ' gets a narrow width of 40.
            .campoSQLCompleto = "v_sinistradosAniversarios.idade"
            .nome = "Idade actual"
            .tipo = dsApoio.BibliotecaTiposEnum.biblioAlfaNumericoAlinhadoCentro
            .alinhamento = dsApoio.BibliotecaAlinhamentoEnum.biblioCentroEsq
            .tamanho = 40
            ' The view is matched on both IDAgente and IDSinistrado, the same pair marked
            ' obrigatorio above. INNER JOIN means a sinistrado with no row in the view is left out
            ' wherever this join text is applied, unlike the left outer lookups above.
            .fromSQL = "INNER JOIN v_sinistradosAniversarios ON sinistrados.IDAgente = v_sinistradosAniversarios.IDAgente AND sinistrados.IDSinistrado = v_sinistradosAniversarios.IDSinistrado"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "diaAniversario"
            .campoSQLCompleto = "v_sinistradosAniversarios.diaAniversario"
            .nome = "Dia aniversário"
            .tipo = dsApoio.BibliotecaTiposEnum.biblioDatas
            .tamanho = 70
            ' This join text is identical, character for character, to the one on the idade entry,
            ' so both view columns rely on the same join clause.
            .fromSQL = "INNER JOIN v_sinistradosAniversarios ON sinistrados.IDAgente = v_sinistradosAniversarios.IDAgente AND sinistrados.IDSinistrado = v_sinistradosAniversarios.IDSinistrado"
        End With
        addLinhaBiblioteca(True)

    End Sub

    ''' <summary>
    ''' Describes the agentes table, keyed by IDAgente alone. Unlike the other three methods, it
    ''' joins no other table, and its IDAgente entry takes no valorInicio.
    ''' </summary>
    Public Sub mCriarBiblioAgentes()

        ' Inicialização ...
        pTablaSQL = "agentes"
        pCampoSQLMax = "agentes.dtCriacao"
        novaLinhaBiblioteca()
        ' _______________________________

        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "agentes.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            ' IDAgente is the only entry marked obrigatorio in this method.
            .obrigatorio = True

        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCriacao"
            .campoSQLCompleto = "agentes.dtCriacao"
            .nome = "Dt.Criação"
            .tipo = dsApoio.BibliotecaTiposEnum.biblioDatas
            .inicio = True
            ' Width 60 here, where the creation dates of the other three tables use 70.
            .tamanho = 60
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "agentes.nome"
            .nome = "Nome"
            .inicio = True
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "agentes.morada"
            .nome = "Morada"
            .inicio = True
            ' This is the only soma assignment in the file; every other entry leaves soma as
            ' novaLinhaBiblioteca sets it.
            .soma = False
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "agentes.localidade"
            .nome = "Localidade"
            .inicio = True
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "agentes.codPostal"
            .nome = "Cód.Postal"
            ' From codPostal to www these entries give no tamanho, whereas the sinistrados
            ' codPostal, telefone, telemovel and fax entries set 120 or 100.
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "telefone"
            .campoSQLCompleto = "agentes.telefone"
            .nome = "Telefone"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "telemovel"
            .campoSQLCompleto = "agentes.telemovel"
            .nome = "Telemovel"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "fax"
            .campoSQLCompleto = "agentes.fax"
            .nome = "Fax"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "mail"
            .campoSQLCompleto = "agentes.mail"
            .nome = "e-mail"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "www"
            .campoSQLCompleto = "agentes.www"
            .nome = "Intenet"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo1"
            .campoSQLCompleto = "agentes.campo1"
            .nome = "Campo 1"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = "agentes.campo2"
            .nome = "Campo 2"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = "agentes.campo3"
            .nome = "Campo 3"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' The stored irs value is divided by 100 in the SQL expression itself. A .NET percent
            ' format such as 0.0000% multiplies by 100 again for display, so a stored 23 becomes
            ' 0.23 and shows as 23.0000%. The expression has no column name of its own, so
            ' sinonimo irs names the result.
            .campoSQL = "irs/100"
            .campoSQLCompleto = "agentes.irs/100"
            .sinonimo = "irs"
            .nome = "Tx.IRS"
            .tipo = dsApoio.BibliotecaTiposEnum.percentagem
            .alinhamento = dsApoio.BibliotecaAlinhamentoEnum.biblioCentroEsq
            .formato = "0.0000%"
            .tamanho = 90

        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "observacoes"
            .campoSQLCompleto = "agentes.observacoes"
            .nome = "Observações"
            ' observacoes appears in sinistrados, agentes and companhias at width 200, but not in
            ' ramos.
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "utilizador"
            .campoSQLCompleto = "agentes.utilizador"
            .nome = "Último utilizador"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "agentes.dtAlteracao"
            .nome = "Dt.Última alteração"
            .tipo = dsApoio.BibliotecaTiposEnum.biblioDatas
        End With
        addLinhaBiblioteca(True)

    End Sub

    ''' <summary>
    ''' Describes the ramos table, keyed by IDAgente, IDRamo and IDCompanhia. It ends with four
    ''' columns pulled from companhias, each carrying the same left outer join text.
    ''' </summary>
    Public Sub mCriarBiblioRamos()

        ' Inicialização ...
        pTablaSQL = "ramos"
        pCampoSQLMax = "ramos.dtCriacao"
        novaLinhaBiblioteca()
        ' _______________________________

        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "ramos.IDAgente"
            .nome = "Agente"
            ' Unlike the IDAgente entries of the other three methods, this one does not set inicio
            ' True, though it is still obrigatorio and seeded from _stIDAgente.
            .tamanho = 60
            .obrigatorio = True
            .valorInicio = _stIDAgente
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDRamo"
            .campoSQLCompleto = "ramos.IDRamo"
            .nome = "Ramo"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = "ramos.IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            ' IDAgente, IDRamo and IDCompanhia are the only entries marked obrigatorio in this
            ' method.
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCriacao"
            .campoSQLCompleto = "ramos.dtCriacao"
            .nome = "Dt.Criação"
            .tipo = dsApoio.BibliotecaTiposEnum.biblioDatas
            .inicio = True
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "ramos.nome"
            .nome = "Nome"
            .inicio = True
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)


        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Same scaling as agentes.irs: impostoSelo is divided by 100 in SQL and shown with one
            ' more decimal than the IRS rate, so a stored 9 reads 0.09 and displays as 9.00000%.
            ' sinonimo impostoSelo names the computed expression.
            .campoSQL = "impostoSelo/100"
            .campoSQLCompleto = "ramos.impostoSelo/100"
            .sinonimo = "impostoSelo"
            .nome = "Imposto de selo"
            .tipo = dsApoio.BibliotecaTiposEnum.percentagem
            .alinhamento = dsApoio.BibliotecaAlinhamentoEnum.biblioCentroEsq
            .formato = "0.00000%"
            .tamanho = 90

        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo1"
            .campoSQLCompleto = "ramos.campo1"
            .nome = "Campo 1"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = "ramos.campo2"
            .nome = "Campo 2"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = "ramos.campo3"
            .nome = "Campo 3"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "utilizador"
            .campoSQLCompleto = "ramos.utilizador"
            .nome = "Último utilizador"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "ramos.dtAlteracao"
            .nome = "Dt.Última alteração"
            .tipo = dsApoio.BibliotecaTiposEnum.biblioDatas
        End With
        ' The audit pair sits before the joined entries here, so the companhias columns come last
        ' in the list.
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "companhias.nome"
            ' Each companhias entry carries a sinonimo prefixed with Companhia, which keeps nome,
            ' morada, localidade and codPostal apart from ramos.nome and from one another.
            .sinonimo = "CompanhiaNome"
            .nome = "Companhia - Nome"
            ' The join matches IDAgente as well as IDCompanhia, so a ramo picks up only the
            ' companhia of its own agent. LEFT OUTER JOIN keeps ramos whose companhia has no
            ' match, with null name and address values.
            .fromSQL = "LEFT OUTER JOIN companhias ON ramos.IDCompanhia = companhias.IDCompanhia AND ramos.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "companhias.morada"
            .sinonimo = "CompanhiaMorada"
            .nome = "Companhia - Morada"
            .fromSQL = "LEFT OUTER JOIN companhias ON ramos.IDCompanhia = companhias.IDCompanhia AND ramos.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "companhias.localidade"
            .sinonimo = "CompanhiaLocalidade"
            .nome = "Companhia - Localidade"
            .fromSQL = "LEFT OUTER JOIN companhias ON ramos.IDCompanhia = companhias.IDCompanhia AND ramos.IDAgente = companhias.IDAgente"


        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "companhias.codPostal"
            .sinonimo = "CompanhiaCodPostal"
            .nome = "Companhia - Cód.Postal"
            ' The join text is repeated verbatim on all four companhias entries, so a change to it
            ' must be made in all four places.
            .fromSQL = "LEFT OUTER JOIN companhias ON ramos.IDCompanhia = companhias.IDCompanhia AND ramos.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

    End Sub

    ''' <summary>
    ''' Describes the companhias table, keyed by IDAgente and IDCompanhia, the same pair the ramos
    ''' method joins on. Like agentes, it joins no other table.
    ''' </summary>
    Public Sub mCriarBiblioCompanhias()

        ' Inicialização ...
        pTablaSQL = "companhias"
        pCampoSQLMax = "companhias.dtCriacao"
        novaLinhaBiblioteca()
        ' _______________________________

        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "companhias.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            ' IDAgente and IDCompanhia are the only obrigatorio entries here, matching the two
            ' columns the ramos join uses to reach this table.
            .obrigatorio = True

        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = "companhias.IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCriacao"
            .campoSQLCompleto = "companhias.dtCriacao"
            .nome = "Dt.Criação"
            .tipo = dsApoio.BibliotecaTiposEnum.biblioDatas
            .inicio = True
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "companhias.nome"
            .nome = "Nome"
            .inicio = True
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "companhias.morada"
            .nome = "Morada"
            .inicio = True
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "companhias.localidade"
            .nome = "Localidade"
            .inicio = True
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "companhias.codPostal"
            .nome = "Cód.Postal"
            ' From codPostal to www no tamanho is given, as in the agentes method.
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "telefone"
            .campoSQLCompleto = "companhias.telefone"
            .nome = "Telefone"
            .inicio = True
        End With
        addLinhaBiblioteca(True)


        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "telemovel"
            .campoSQLCompleto = "companhias.telemovel"
            .nome = "Telemovel"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "fax"
            .campoSQLCompleto = "companhias.fax"
            .nome = "Fax"
            .inicio = True
        End With
        addLinhaBiblioteca(True)


        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "mail"
            .campoSQLCompleto = "companhias.mail"
            .nome = "e-mail"
            .inicio = True
        End With
        addLinhaBiblioteca(True)


        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "www"
            .campoSQLCompleto = "companhias.www"
            .nome = "Intenet"
            .inicio = True
        End With
        addLinhaBiblioteca(True)


        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo1"
            .campoSQLCompleto = "companhias.campo1"
            .nome = "Campo 1"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = "companhias.campo2"
            .nome = "Campo 2"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = "companhias.campo3"
            .nome = "Campo 3"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "observacoes"
            .campoSQLCompleto = "companhias.observacoes"
            .nome = "Observações"
            ' Width 200 for observacoes, as in the sinistrados and agentes methods.
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "utilizador"
            .campoSQLCompleto = "companhias.utilizador"
            .nome = "Último utilizador"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "companhias.dtAlteracao"
            .nome = "Dt.Última alteração"
            ' dtAlteracao ends this method typed as a date with no tamanho, as it does in each of
            ' the four methods.
            .tipo = dsApoio.BibliotecaTiposEnum.biblioDatas
        End With
        addLinhaBiblioteca(True)

    End Sub

#End Region


#End Region


End Class
End Namespace
