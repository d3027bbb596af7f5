Namespace recursos
Partial Public Class filtroUso

    ''' <summary>
    ''' Builds the field catalogue for one return window. Every addLinhaBiblioteca call here passes
    ''' True, so each row is added to Biblioteca and also to _dtCampos for the filter field combo.
    ''' Each block follows the same pattern. novaLinhaBiblioteca resets the row to its defaults
    ''' (NVarChar, width 150, grid on, not shown at start), the With block overrides only what
    ''' differs, and addLinhaBiblioteca stores the row.
    ''' </summary>
    Public Sub mCriarBiblioDevolucoes(ByVal jtJAnelaTipoAux As JanelasTipos)
        ' sNomeUpper names the key column that the return table and its source table share, so
        ' Apolice gives IDApolice in both. sNomeCapso is only the caption of that key column.
        Dim sNomeUpper As String
        Dim sNomeCapso As String
        Dim sTabelaAux As String
        Dim sNomeTipo As String
        Dim sNomeTipoQ As String
        Dim sNomeCampo As String
        ' Only the five return window types set the names used below. Any other value leaves every
        ' name unset, so callers must pass one of these five.
        Select Case jtJAnelaTipoAux
            ' Proposal returns are rejections: table propostasReprovacoes, key IDProposta, date
            ' dtReprovacao, and reason table motivosReprovacoes joined on IDMotivoReprovacao.
            Case JanelasTipos.DevolucoesPropostas
                sTabelaAux = "propostas"
                sNomeUpper = "Proposta"
                sNomeCapso = "Proposta"
                sNomeTipo = "Reprovacao"
                sNomeTipoQ = "Reprovação"
                sNomeCampo = "Reprovacoes"
            ' Policy returns are cancellations, with key IDApolice and date dtRescisao. This type
            ' and proposals are the two that take the shorter joins below.
            Case JanelasTipos.DevolucoesApolices
                sTabelaAux = "apolices"
                sNomeUpper = "Apolice"
                sNomeCapso = "Apólice"
                sNomeTipo = "Rescisao"
                sNomeTipoQ = "Rescisão"
                sNomeCampo = "Rescisoes"
            ' Premium returns read their keys from recibos (key IDRecibo) but are captioned
            ' Prémio. This case and the next two share sNomeTipo and sNomeCampo, so all three use
            ' a dtDevolucao date and the motivosDevolucoes reason table joined on
            ' IDMotivoDevolucao.
            Case JanelasTipos.DevolucoesPremios
                sTabelaAux = "recibos"
                sNomeUpper = "Recibo"
                sNomeCapso = "Prémio"
                sNomeTipo = "Devolucao"
                sNomeTipoQ = "Devolução"
                sNomeCampo = "Devolucoes"
            ' Reversal returns: estornosDevolucoes joined to estornos on IDEstorno.
            Case JanelasTipos.DevolucoesEstornos
                sTabelaAux = "estornos"
                sNomeUpper = "Estorno"
                sNomeCapso = "Estorno"
                sNomeTipo = "Devolucao"
                sNomeTipoQ = "Devolução"
                sNomeCampo = "Devolucoes"
            ' Claim returns: sinistrosDevolucoes joined to sinistros on IDSinistro.
            Case JanelasTipos.DevolvucoesSinistros
                sTabelaAux = "sinistros"
                sNomeUpper = "Sinistro"
                sNomeCapso = "Sinistro"
                sNomeTipo = "Devolucao"
                sNomeTipoQ = "Devolução"
                sNomeCampo = "Devolucoes"
        End Select

        ' The return table name joins the source table and the plural return name, e.g. "apolices"
        ' & "Rescisoes" = "apolicesRescisoes", and premium returns use "recibosDevolucoes".
        ' sNomeTipo, sNomeUpper and sNomeCampo have no accents because they build SQL identifiers,
        ' while sNomeTipoQ and sNomeCapso only feed captions.
        Dim sTableSQL As String = sTabelaAux & sNomeCampo
        ' Only pTablaSQL and pCampoSQLMax are set at window level. Everything else this method
        ' does is add catalogue rows.
        Me.pTablaSQL = sTableSQL
        ' pCampoSQLMax is the return date column of the same table, e.g.
        ' "apolicesRescisoes.dtRescisao" or "sinistrosDevolucoes.dtDevolucao".
        Me.pCampoSQLMax = sTableSQL & ".dt" & sNomeTipo

        ' The first key columns start on screen and are flagged obrigatorio. The agent column is
        ' preset to _stIDAgente.
        novaLinhaBiblioteca()
        ' The key columns keep the NVarChar default tipo. A filter on them is therefore sent by
        ' constroiParametro as NVarChar, and whereCrystal writes the value as quoted text, e.g.
        ' '7' after {apolicesRescisoes.IDAgente} and the operator. The braces wrap
        ' campoSQLCompleto because campoSQLCrystal stays empty.
        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = sTableSQL & ".IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            .valorInicio = _stIDAgente
        End With
        ' addLinhaBiblioteca copies the row's IDCampo and nome into _dtCampos. This makes Agente
        ' selectable in the filter grid's field combo, which lists fields sorted by name.
        addLinhaBiblioteca(True)

        ' There is no valorInicio here, so the company column starts with the empty default,
        ' unlike the agent column above.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = sTableSQL & ".IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' Agente, Companhia and Ramo are the first three rows for all five return types.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDRamo"
            .campoSQLCompleto = sTableSQL & ".IDRamo"
            .nome = "Ramo"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' Premium, reversal and claim returns belong to a policy, so their records carry IDApolice
        ' and the join to the source table also matches on it. Proposal and policy returns have no
        ' such column here, so they skip these three columns and use the shorter join further
        ' down.
        If jtJAnelaTipoAux <> JanelasTipos.DevolucoesPropostas And jtJAnelaTipoAux <> JanelasTipos.DevolucoesApolices Then
            ' IDApolice is read from the return table itself and needs no join. Only the next two
            ' rows reach into the source table.
            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "IDApolice"
                .campoSQLCompleto = sTableSQL & ".IDApolice"
                .nome = "Apólice"
                .inicio = True
                .tamanho = 60
                .obrigatorio = True
            End With
            addLinhaBiblioteca(True)

            ' directo is a Bit column (tipo 2). In a filter, the text S, SIM or 1 gives True in
            ' the Crystal formula and 1 in the SqlParameter; any other text gives False and 0. The
            ' column is not shown at start and has width 40.
            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "directo"
                .campoSQLCompleto = sTabelaAux & ".directo"
                .nome = "Rec.directo"
                .tipo = 2
                .tamanho = 40
                ' directo and codBarras are read from the source table (recibos, estornos or
                ' sinistros), not from the return table. That is why these columns need this join
                ' and the earlier columns do not.
                .fromSQL = "INNER JOIN " & sTabelaAux & " ON " & sTableSQL & ".IDAgente = " & sTabelaAux & ".IDAgente AND " & sTableSQL & ".ID" & sNomeUpper & " = " & sTabelaAux & ".ID" & sNomeUpper & " AND " & sTableSQL & ".IDCompanhia = " & sTabelaAux & ".IDCompanhia AND " & sTableSQL & ".IDApolice = " & sTabelaAux & ".IDApolice AND " & sTableSQL & ".IDRamo = " & sTabelaAux & ".IDRamo"
                .obrigatorio = True
            End With
            addLinhaBiblioteca(True)

            ' codBarras repeats directo's fromSQL text exactly. constroiConsultaCamposIniciais
            ' keys slFromAux on that text, so identical strings add the join once. A string that
            ' differs even by one space would join recibos, estornos or sinistros a second time.
            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "codBarras"
                .campoSQLCompleto = sTabelaAux & ".codBarras"
                .nome = "Cód.Barras"
                .fromSQL = "INNER JOIN " & sTabelaAux & " ON " & sTableSQL & ".IDAgente = " & sTabelaAux & ".IDAgente AND " & sTableSQL & ".ID" & sNomeUpper & " = " & sTabelaAux & ".ID" & sNomeUpper & " AND " & sTableSQL & ".IDCompanhia = " & sTabelaAux & ".IDCompanhia AND " & sTableSQL & ".IDApolice = " & sTabelaAux & ".IDApolice AND " & sTableSQL & ".IDRamo = " & sTabelaAux & ".IDRamo"
            End With
            addLinhaBiblioteca(True)
        End If

        ' The source key is read from the return table, e.g. IDRecibo for premium returns or
        ' IDProposta for proposal returns. Its caption comes from sNomeCapso, such as Prémio.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "ID" & sNomeUpper
            .campoSQLCompleto = sTableSQL & ".ID" & sNomeUpper
            .nome = sNomeCapso
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' Tomador is the IDEntidade of entidades, so selecting it needs both joins. fromSQL brings
        ' in the source table, and fromSQL1 then joins entidades.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDEntidade"
            .campoSQLCompleto = "entidades.IDEntidade"
            .nome = "Tomador"
            ' The join key must match the columns the return table has. Policy-less returns leave
            ' IDApolice out, and adding it back would reference a column that those tables do not
            ' carry.
            If jtJAnelaTipoAux <> JanelasTipos.DevolucoesPropostas And jtJAnelaTipoAux <> JanelasTipos.DevolucoesApolices Then
                ' This text is the same as the directo and codBarras join, so the source table is
                ' still joined only once when those columns are also used.
                .fromSQL = "INNER JOIN " & sTabelaAux & " ON " & sTableSQL & ".IDAgente = " & sTabelaAux & ".IDAgente AND " & sTableSQL & ".ID" & sNomeUpper & " = " & sTabelaAux & ".ID" & sNomeUpper & " AND " & sTableSQL & ".IDCompanhia = " & sTabelaAux & ".IDCompanhia AND " & sTableSQL & ".IDApolice = " & sTabelaAux & ".IDApolice AND " & sTableSQL & ".IDRamo = " & sTabelaAux & ".IDRamo"
            Else
                ' For proposals and policies no earlier row joins the source table, so this
                ' shorter join is the one that brings propostas or apolices into the query.
                .fromSQL = "INNER JOIN " & sTabelaAux & " ON " & sTableSQL & ".IDAgente = " & sTabelaAux & ".IDAgente AND " & sTableSQL & ".ID" & sNomeUpper & " = " & sTabelaAux & ".ID" & sNomeUpper & " AND " & sTableSQL & ".IDCompanhia = " & sTabelaAux & ".IDCompanhia AND " & sTableSQL & ".IDRamo = " & sTabelaAux & ".IDRamo"
            End If
            ' fromSQL1 refers to sTabelaAux columns, so it only works after the fromSQL join has
            ' brought the source table into the query. The policy holder is reached in two steps:
            ' return table, then source table, then entidades.
            .fromSQL1 = "INNER JOIN entidades ON " & sTabelaAux & ".IDAgente = entidades.IDAgente AND " & sTabelaAux & ".IDAgente = entidades.IDAgente AND " & sTabelaAux & ".IDEntidade = entidades.IDEntidade"
        End With
        ' fromSQL1 is tracked in slFrom1Aux, a list separate from slFromAux, so the entidades join
        ' is deduplicated apart from the fromSQL joins.
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Several columns use the bare campoSQL "nome", from entidades, colaboradores,
            ' companhias and the reason table. The sinonimo gives each of them a distinct name.
            .campoSQL = "nome"
            .campoSQLCompleto = "entidades.nome"
            .sinonimo = "TomadorNome"
            .nome = "Tomador - nome"

            ' Both branches repeat the Tomador joins character for character. Tomador and Tomador
            ' - nome used together therefore share one join of each table.
            If jtJAnelaTipoAux <> JanelasTipos.DevolucoesPropostas And jtJAnelaTipoAux <> JanelasTipos.DevolucoesApolices Then
                .fromSQL = "INNER JOIN " & sTabelaAux & " ON " & sTableSQL & ".IDAgente = " & sTabelaAux & ".IDAgente AND " & sTableSQL & ".ID" & sNomeUpper & " = " & sTabelaAux & ".ID" & sNomeUpper & " AND " & sTableSQL & ".IDCompanhia = " & sTabelaAux & ".IDCompanhia AND " & sTableSQL & ".IDApolice = " & sTabelaAux & ".IDApolice AND " & sTableSQL & ".IDRamo = " & sTabelaAux & ".IDRamo"
            Else
                .fromSQL = "INNER JOIN " & sTabelaAux & " ON " & sTableSQL & ".IDAgente = " & sTabelaAux & ".IDAgente AND " & sTableSQL & ".ID" & sNomeUpper & " = " & sTabelaAux & ".ID" & sNomeUpper & " AND " & sTableSQL & ".IDCompanhia = " & sTabelaAux & ".IDCompanhia AND " & sTableSQL & ".IDRamo = " & sTabelaAux & ".IDRamo"
            End If
            .fromSQL1 = "INNER JOIN entidades ON " & sTabelaAux & ".IDAgente = entidades.IDAgente AND " & sTabelaAux & ".IDAgente = entidades.IDAgente AND " & sTabelaAux & ".IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        ' This is dtRescisao or dtDevolucao, shown at start with width 70. A filter text
        ' containing hoje becomes a date through Funcoes.dataInteligente, and whereCrystal does
        ' this only for tipo 4 fields such as this one.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dt" & sNomeTipo
            .campoSQLCompleto = sTableSQL & ".dt" & sNomeTipo
            .nome = "Dt." & sNomeTipoQ
            .tipo = SqlDbType.DateTime
            .inicio = True
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Motivo has no sinonimo, so its SELECT column comes back as nome and
            ' constroiParametro names its parameter @nome. A second @nome in the same query
            ' becomes @nome1 through the counter in slParametrosAux.
            .campoSQL = "nome"
            ' The reason table and its key follow the same naming, e.g. motivosRescisoes joined on
            ' IDMotivoRescisao. The LEFT OUTER JOIN keeps returns that have no reason recorded,
            ' and their Motivo comes back empty.
            .campoSQLCompleto = "motivos" & sNomeCampo & ".nome"
            .nome = "Motivo"
            .inicio = True
            .fromSQL = "LEFT OUTER JOIN motivos" & sNomeCampo & " ON " & sTableSQL & ".IDMotivo" & sNomeTipo & " = motivos" & sNomeCampo & ".IDMotivo" & sNomeTipo
        End With
        addLinhaBiblioteca(True)

        ' The collaborator is optional. The LEFT OUTER JOIN on IDColaborador keeps returns that
        ' have no collaborator, and their Colaborador value is then null.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "Colaborador"
            .nome = "Colaborador"
            .fromSQL = "LEFT OUTER JOIN colaboradores ON " & sTableSQL & ".IDColaborador = colaboradores.IDColaborador"
        End With
        addLinhaBiblioteca(True)

        ' The four company columns share one exact join text, so any mix of them joins companhias
        ' only once.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "companhias.nome"
            .sinonimo = "CompanhiaNome"
            .nome = "Companhia - Nome"
            ' Company rows are keyed by company and agent together, so both must match. The outer
            ' join keeps a return listed even when no company record exists.
            .fromSQL = "LEFT OUTER JOIN companhias ON " & sTableSQL & ".IDCompanhia = companhias.IDCompanhia AND " & sTableSQL & ".IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "companhias.morada"
            .sinonimo = "CompanhiaMorada"
            .nome = "Companhia - Morada"
            .fromSQL = "LEFT OUTER JOIN companhias ON " & sTableSQL & ".IDCompanhia = companhias.IDCompanhia AND " & sTableSQL & ".IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "companhias.localidade"
            .sinonimo = "CompanhiaLocalidade"
            .nome = "Companhia - Localidade"
            .fromSQL = "LEFT OUTER JOIN companhias ON " & sTableSQL & ".IDCompanhia = companhias.IDCompanhia AND " & sTableSQL & ".IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "companhias.codPostal"
            .sinonimo = "CompanhiaCodPostal"
            .nome = "Companhia - Cód.Postal"
            .fromSQL = "LEFT OUTER JOIN companhias ON " & sTableSQL & ".IDCompanhia = companhias.IDCompanhia AND " & sTableSQL & ".IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

    End Sub


    ''' <summary>
    ''' Proposal approvals come from the single table propostasAprovacoes, and the approval date
    ''' drives pCampoSQLMax.
    ''' </summary>
    Public Sub mCriarBiblioAprovacoes()
        ' Every table name here is fixed, with no branching by window type and no source-table
        ' join for directo or codBarras.
        pTablaSQL = "propostasAprovacoes"
        pCampoSQLMax = "propostasAprovacoes.dtAprovacao"

        ' Agente, Companhia, Ramo and Proposta are shown at start and flagged obrigatorio. The
        ' agent is preset to _stIDAgente.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "propostasAprovacoes.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            .valorInicio = _stIDAgente
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = "propostasAprovacoes.IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDRamo"
            .campoSQLCompleto = "propostasAprovacoes.IDRamo"
            .nome = "Ramo"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDProposta"
            .campoSQLCompleto = "propostasAprovacoes.IDProposta"
            .nome = "Proposta"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' IDApolice is read directly from propostasAprovacoes and is shown at start, but unlike
        ' the keys above it is not flagged obrigatorio.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDApolice"
            .campoSQLCompleto = "propostasAprovacoes.IDApolice"
            .nome = "Apólice"
            .inicio = True
            .tamanho = 60
        End With
        addLinhaBiblioteca(True)

        ' dtAprovacao is the DateTime column that pCampoSQLMax names. It is shown at start with
        ' width 70.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAprovacao"
            .campoSQLCompleto = "propostasAprovacoes.dtAprovacao"
            .nome = "Dt.Aprovação"
            .tipo = SqlDbType.DateTime
            .inicio = True
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        ' Motivo comes from motivosAprovacoes through IDMotivoAprovacao. The outer join keeps
        ' approvals that have no reason recorded.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "motivosAprovacoes.nome"
            .nome = "Motivo"
            .inicio = True
            .fromSQL = "LEFT OUTER JOIN motivosAprovacoes ON propostasAprovacoes.IDMotivoAprovacao = motivosAprovacoes.IDMotivoAprovacao"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "Colaborador"
            .nome = "Colaborador"
            .fromSQL = "LEFT OUTER JOIN colaboradores ON propostasAprovacoes.IDColaborador = colaboradores.IDColaborador"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDEntidade"
            .campoSQLCompleto = "entidades.IDEntidade"
            .nome = "Tomador"
            ' Here both joins sit in one fromSQL string instead of fromSQL plus fromSQL1. The
            ' holder is still reached through propostas, so propostas must be joined before
            ' entidades.
            .fromSQL = "INNER JOIN propostas ON propostasAprovacoes.IDAgente = propostas.IDAgente AND propostasAprovacoes.IDProposta = propostas.IDProposta AND " & _
                " propostasAprovacoes.IDCompanhia = propostas.IDCompanhia AND propostasAprovacoes.IDRamo = propostas.IDRamo " & _
                "INNER JOIN entidades ON propostas.IDAgente = entidades.IDAgente " & _
                "AND propostas.IDAgente = entidades.IDAgente AND propostas.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "entidades.nome"
            .sinonimo = "TomadorNome"
            .nome = "Tomador - nome"
            ' This fromSQL is the same text as Tomador's, so slFromAux keeps one copy when both
            ' columns are selected. fromSQL1 stays empty here, so nothing is added to slFrom1Aux.
            .fromSQL = "INNER JOIN propostas ON propostasAprovacoes.IDAgente = propostas.IDAgente AND propostasAprovacoes.IDProposta = propostas.IDProposta AND " & _
                " propostasAprovacoes.IDCompanhia = propostas.IDCompanhia AND propostasAprovacoes.IDRamo = propostas.IDRamo " & _
                "INNER JOIN entidades ON propostas.IDAgente = entidades.IDAgente " & _
                "AND propostas.IDAgente = entidades.IDAgente AND propostas.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        ' Company name, address, locality and postal code share one join text on IDCompanhia and
        ' IDAgente, so together they join companhias only once.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "companhias.nome"
            .sinonimo = "CompanhiaNome"
            .nome = "Companhia - Nome"
            .fromSQL = "LEFT OUTER JOIN companhias ON propostasAprovacoes.IDCompanhia = companhias.IDCompanhia AND propostasAprovacoes.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "companhias.morada"
            .sinonimo = "CompanhiaMorada"
            .nome = "Companhia - Morada"
            .fromSQL = "LEFT OUTER JOIN companhias ON propostasAprovacoes.IDCompanhia = companhias.IDCompanhia AND propostasAprovacoes.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "companhias.localidade"
            .sinonimo = "CompanhiaLocalidade"
            .nome = "Companhia - Localidade"
            .fromSQL = "LEFT OUTER JOIN companhias ON propostasAprovacoes.IDCompanhia = companhias.IDCompanhia AND propostasAprovacoes.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "companhias.codPostal"
            .sinonimo = "CompanhiaCodPostal"
            .nome = "Companhia - Cód.Postal"
            .fromSQL = "LEFT OUTER JOIN companhias ON propostasAprovacoes.IDCompanhia = companhias.IDCompanhia AND propostasAprovacoes.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)


    End Sub


    ''' <summary>
    ''' Insurer receipts come from the single table recibosCompanhias. The receipt date drives
    ''' pCampoSQLMax, and the amount columns are SQL expressions over its own fields.
    ''' </summary>
    Public Sub mCriarBiblioRecibosCompanhia()
        ' Every column here comes from recibosCompanhias or from outer joins to colaboradores and
        ' companhias. There is no branching, so each call builds the same catalogue.
        pTablaSQL = "recibosCompanhias"
        pCampoSQLMax = "recibosCompanhias.dtRecibo"

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "recibosCompanhias.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            .valorInicio = _stIDAgente
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = "recibosCompanhias.IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)


        ' IDRecibo is an Int (tipo 8), unlike the text key columns above. whereCrystal writes its
        ' value unquoted after CDbl, and constroiParametro sends it as SqlDbType.Int. alinhamento
        ' 1 is set on every numeric column in this method.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDRecibo"
            .campoSQLCompleto = "recibosCompanhias.IDRecibo"
            .nome = "Recibo"
            .tipo = SqlDbType.Int
            .alinhamento = 1
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtRecibo"
            .campoSQLCompleto = "recibosCompanhias.dtRecibo"
            .nome = "Dt.Recibo"
            .tipo = SqlDbType.DateTime
            .inicio = True
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' iliquido is a Float (tipo 6). A filter's typed text goes through CDbl in the current
            ' culture, so in a comma-decimal culture 12,5 appears in the Crystal formula as 12.5.
            .campoSQL = "iliquido"
            .campoSQLCompleto = "recibosCompanhias.iliquido"
            .nome = "Ilíquido"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            ' "N" formats with the current culture's group separator and decimal digits.
            .formato = "N"
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' irs is stored as a percentage and divided by 100 into a fraction. The "%" format
            ' multiplies by 100 again for display, e.g. irs 25 gives 0.25, which shows as
            ' "25.0000%". The sinonimo gives the expression a plain column name.
            .campoSQL = "irs/100"
            .campoSQLCompleto = "recibosCompanhias.irs/100"
            .sinonimo = "irs"
            .nome = "Tx.IRS"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .formato = "0.0000%"
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' This is the withheld IRS amount, e.g. iliquido 200 with irs 25 gives 200 * 25 / 100
            ' = 50.
            .campoSQL = "iliquido * irs/100"
            .campoSQLCompleto = "recibosCompanhias.iliquido * recibosCompanhias.irs/100"
            .sinonimo = "irsValor"
            .nome = "IRS"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .formato = "N"
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "impostoSelo"
            .campoSQLCompleto = "recibosCompanhias.impostoSelo"
            .nome = "Imposto de selo"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .formato = "N"
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' The net amount is gross minus IRS minus stamp duty, e.g. 200 - 50 - 3 = 147. It is
            ' the only column in this catalogue flagged for a total and the only amount shown at
            ' start.
            .campoSQL = "iliquido - iliquido * irs/100 - impostoSelo"
            .campoSQLCompleto = "recibosCompanhias.iliquido - recibosCompanhias.iliquido * recibosCompanhias.irs/100 - recibosCompanhias.impostoSelo"
            .sinonimo = "liquido"
            .nome = "Líquido"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .formato = "N"
            .inicio = True
            .soma = True
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' nulo is a Bit column flagged obrigatorio but not shown at start. A filter text of S,
            ' SIM or 1 matches true, and any other text matches false.
            .campoSQL = "nulo"
            .campoSQLCompleto = "recibosCompanhias.nulo"
            .nome = "Nulo"
            .tipo = 2
            .obrigatorio = True
            .tamanho = 40
        End With
        addLinhaBiblioteca(True)


        ' The collaborator is optional through the outer join on IDColaborador, so receipts
        ' without one are still listed.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "Colaborador"
            .nome = "Colaborador"
            .fromSQL = "LEFT OUTER JOIN colaboradores ON recibosCompanhias.IDColaborador = colaboradores.IDColaborador"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' utilizador is plain text, 200 wide and not shown at start. dtAlteracao below keeps
            ' the default width of 150.
            .campoSQL = "utilizador"
            .campoSQLCompleto = "recibosCompanhias.utilizador"
            .nome = "Último utilizador"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "recibosCompanhias.dtAlteracao"
            .nome = "Dt.Última alteração"
            .tipo = SqlDbType.DateTime
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "Colaborador"
            .nome = "Colaborador"
            .fromSQL = "LEFT OUTER JOIN colaboradores ON recibosCompanhias.IDColaborador = colaboradores.IDColaborador"
        End With
        addLinhaBiblioteca(True)

        ' The company columns reuse one identical join text, so companhias is joined once
        ' whichever of them are selected.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "companhias.nome"
            .sinonimo = "CompanhiaNome"
            .nome = "Companhia - Nome"
            .fromSQL = "LEFT OUTER JOIN companhias ON recibosCompanhias.IDCompanhia = companhias.IDCompanhia AND recibosCompanhias.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "companhias.morada"
            .sinonimo = "CompanhiaMorada"
            .nome = "Companhia - Morada"
            .fromSQL = "LEFT OUTER JOIN companhias ON recibosCompanhias.IDCompanhia = companhias.IDCompanhia AND recibosCompanhias.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "companhias.localidade"
            .sinonimo = "CompanhiaLocalidade"
            .nome = "Companhia - Localidade"
            .fromSQL = "LEFT OUTER JOIN companhias ON recibosCompanhias.IDCompanhia = companhias.IDCompanhia AND recibosCompanhias.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "companhias.codPostal"
            .sinonimo = "CompanhiaCodPostal"
            .nome = "Companhia - Cód.Postal"
            .fromSQL = "LEFT OUTER JOIN companhias ON recibosCompanhias.IDCompanhia = companhias.IDCompanhia AND recibosCompanhias.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

    End Sub

End Class
End Namespace
