' Builds two column catalogues for the filter facility of the partial class filtroUso, one over
' the caixa table and one over the prestacao table. Each method first names its base table and a
' date column in the shared fields pTablaSQL and pCampoSQLMax. It then builds every column with
' the same three-step cycle: novaLinhaBiblioteca, assignments on the shared pLinhaBiblioteca
' inside a With block, and addLinhaBiblioteca(True). Columns that come from another table or view
' carry their own JOIN text in fromSQL, so each column states how its source is reached from the
' base table. Both methods write the same shared fields, so whichever method runs last decides the
' table and date column left in them.
Option Strict Off
Option Explicit On

Imports seguros.recursos
Namespace recursos
Partial Public Class filtroUso
#Region "Procedimentos"
    ''' <summary>
    ''' Both shared fields are set before any entry is added. Because mCriarBiblioPrestacao writes
    ''' the same two fields, calling one method after the other replaces the table and date column
    ''' the first one set.
    ''' </summary>
    Public Sub mCriarBiblioCaixa()
        pTablaSQL = "caixa"
        pCampoSQLMax = "caixa.dtCaixa"

        ' The three calls pass the entry to each other only through pLinhaBiblioteca, so the order
        ' is fixed: prepare with novaLinhaBiblioteca, fill inside the With block, then register
        ' with addLinhaBiblioteca(True). Every block below repeats this pattern.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "caixa.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            ' The agent column starts with _stIDAgente as its value and is obligatorio. The
            ' company and caixa identifiers below are obligatorio too; IDAgente, IDCompanhia and
            ' IDCaixa are the three keys the caixaPrestacao join further down matches on.
            .valorInicio = _stIDAgente
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = "caixa.IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCaixa"
            .campoSQLCompleto = "caixa.IDCaixa"
            .nome = "Caixa"
            ' In this file alinhamento = 1 appears only on numeric entries: the Int identifiers,
            ' debito, credito and the prestacao totals.
            .alinhamento = 1
            .tipo = SqlDbType.Int
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCaixa"
            .campoSQLCompleto = "caixa.dtCaixa"
            .nome = "Dt.Caixa"
            ' dtCaixa is the same column stored in pCampoSQLMax at the start of the method.
            .tipo = SqlDbType.DateTime
            .inicio = True
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "caixasTipos.nome"
            ' Several entries share campoSQL "nome" (caixasTipos, colaboradores, companhias), and
            ' each of those gets a distinct sinonimo: Tipo, Colaborador, CompanhiaNome. The full
            ' names in campoSQLCompleto also differ by table prefix.
            .sinonimo = "Tipo"
            .nome = "Tipo"
            ' A LEFT OUTER JOIN keeps a caixa row whose IDTipoCaixa has no match in caixasTipos,
            ' or is NULL. That row shows a NULL Tipo instead of being dropped.
            .fromSQL = "LEFT OUTER JOIN caixasTipos ON caixa.IDTipoCaixa = caixasTipos.IDTipoCaixa"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "descricao"
            .campoSQLCompleto = "caixa.descricao"
            .nome = "Descrição"
            ' No tipo is assigned here, so this entry keeps whatever type novaLinhaBiblioteca
            ' leaves on the line.
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "debito"
            .campoSQLCompleto = "caixa.debito"
            .nome = "Débito"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            ' "N" is the .NET numeric format string, which adds group separators and uses the
            ' culture's default decimals. For example, 1234.5 displays as 1,234.50 under en-US
            ' settings.
            .formato = "N"
            .inicio = True
            ' Only debito and credito carry soma in mCriarBiblioCaixa. In mCriarBiblioPrestacao
            ' the seven view-based totals carry it.
            .soma = True
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "credito"
            .campoSQLCompleto = "caixa.credito"
            .nome = "Crédito"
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
            .campoSQL = "numeroDoc"
            .campoSQLCompleto = "caixa.numeroDoc"
            .nome = "N.Documento"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtDoc"
            .campoSQLCompleto = "caixa.dtDoc"
            .nome = "Dt.Documento"
            .tipo = SqlDbType.DateTime
            ' "d" is the .NET short-date pattern, so dtDoc shows only the date and its time
            ' portion is not displayed.
            .formato = "d"
            .inicio = True
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "prestacao"
            .campoSQLCompleto = "caixa.prestacao"
            .nome = "Próx.Prest."
            ' prestacao, arquivado and directo are Bit columns. Of these three, only arquivado and
            ' directo are marked obligatorio.
            .tipo = SqlDbType.Bit
            .inicio = True
            .tamanho = 40
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "arquivado"
            .campoSQLCompleto = "caixa.arquivado"
            .nome = "Arquivado"
            .tipo = SqlDbType.Bit
            .inicio = True
            .obrigatorio = True
            .tamanho = 40
            .fromSQL = ""
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "directo"
            .campoSQLCompleto = "caixa.directo"
            .nome = "Directo"
            .tipo = SqlDbType.Bit
            .inicio = True
            .obrigatorio = True
            .tamanho = 40
        End With
        addLinhaBiblioteca(True)


        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDPrestacao"
            .campoSQLCompleto = "caixaPrestacao.IDPrestacao"
            .nome = "Prest.Contas"
            .tipo = SqlDbType.Int
            .alinhamento = 1
            .tamanho = 80
            ' The join matches agent, caixa and company together, the same three keys marked
            ' obligatorio above. Because it is a LEFT OUTER JOIN, a caixa row with no
            ' caixaPrestacao link keeps a NULL Prest.Contas. A caixa row matching several
            ' caixaPrestacao rows appears once per match.
            .fromSQL = "LEFT OUTER JOIN caixaPrestacao ON caixa.IDAgente = caixaPrestacao.IDAgente AND caixa.IDCaixa = caixaPrestacao.IDCaixa AND caixa.IDCompanhia = caixaPrestacao.IDCompanhia"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "Colaborador"
            .nome = "Colaborador"
            ' The colaboradores join is LEFT OUTER, so caixa rows without an IDColaborador, or
            ' with one missing from colaboradores, stay in the result with a NULL Colaborador.
            .fromSQL = "LEFT OUTER JOIN colaboradores ON caixa.IDColaborador = colaboradores.IDColaborador"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "observacoes"
            .campoSQLCompleto = "caixa.observacoes"
            .nome = "Observações"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo1"
            .campoSQLCompleto = "caixa.campo1"
            .nome = "Campo 1"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = "caixa.campo2"
            .nome = "Campo 2"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = "caixa.campo3"
            .nome = "Campo 3"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "utilizador"
            .campoSQLCompleto = "caixa.utilizador"
            .nome = "Último utilizador"
            ' utilizador and dtAlteracao are not marked inicio, unlike most identifying and amount
            ' columns above.
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "caixa.dtAlteracao"
            .nome = "Dt.Última alteração"
            .tipo = SqlDbType.DateTime
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "companhias.nome"
            .sinonimo = "CompanhiaNome"
            .nome = "Companhia - Nome"
            ' The four companhias entries repeat the identical JOIN text. companhias is matched on
            ' IDCompanhia and IDAgente together, so a company's name and address come from the row
            ' belonging to the caixa row's own agent. For example, the same IDCompanhia under two
            ' agents can resolve to two different names.
            .fromSQL = "LEFT OUTER JOIN companhias ON caixa.IDCompanhia = companhias.IDCompanhia AND caixa.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "companhias.morada"
            .sinonimo = "CompanhiaMorada"
            .nome = "Companhia - Morada"
            ' This JOIN text is word-for-word the same as the one on the Companhia - Nome entry.
            ' The two must be edited together, or one table will be reached through two different
            ' conditions.
            .fromSQL = "LEFT OUTER JOIN companhias ON caixa.IDCompanhia = companhias.IDCompanhia AND caixa.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "companhias.localidade"
            .sinonimo = "CompanhiaLocalidade"
            .nome = "Companhia - Localidade"
            .fromSQL = "LEFT OUTER JOIN companhias ON caixa.IDCompanhia = companhias.IDCompanhia AND caixa.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "companhias.codPostal"
            .sinonimo = "CompanhiaCodPostal"
            .nome = "Companhia - Cód.Postal"
            .fromSQL = "LEFT OUTER JOIN companhias ON caixa.IDCompanhia = companhias.IDCompanhia AND caixa.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

    End Sub
    ''' <summary>
    ''' Builds the prestacao catalogue with the same three-step cycle. It overwrites pTablaSQL and
    ''' pCampoSQLMax with the prestacao table and its dtCriacao column.
    ''' </summary>
    Public Sub mCriarBiblioPrestacao()
        pTablaSQL = "prestacao"
        pCampoSQLMax = "prestacao.dtCriacao"

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "prestacao.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            ' As in the caixa catalogue, the agent column starts with _stIDAgente as its value and
            ' is obligatorio.
            .valorInicio = _stIDAgente
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDPrestacao"
            .campoSQLCompleto = "prestacao.IDPrestacao"
            .nome = "Prestação"
            .tipo = SqlDbType.Int
            .alinhamento = 1
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Here campoSQL and campoSQLCompleto hold an expression, not a plain column. directos
            ' = 1 yields 'Directos'; any other value yields 'Normais', including 0 and NULL,
            ' because NULL matches no WHEN branch of a simple CASE. campoSQLCrystal keeps the bare
            ' prestacao.directos column instead of the expression.
            .campoSQL = "CASE prestacao.directos WHEN 1 THEN 'Directos' ELSE 'Normais' END"
            .campoSQLCompleto = "CASE prestacao.directos WHEN 1 THEN 'Directos' ELSE 'Normais' END"
            .campoSQLCrystal = "prestacao.directos"
            ' hipoteses and hipotesesValores are both colon-separated lists. aceitaSempreTexto is
            ' set on this entry only, the one whose campoSQL produces text from a CASE.
            .hipoteses = "normais:directos"
            .hipotesesValores = "0:1:2"
            .nome = "T.Recibos"
            .sinonimo = "Directos"
            .tipo = SqlDbType.Int
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            .aceitaSempreTexto = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = "prestacao.IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)


        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtCriacao"
            .campoSQLCompleto = "prestacao.dtCriacao"
            .nome = "Dt.Criação"
            ' dtCriacao is the column stored in pCampoSQLMax at the start of the method.
            .tipo = SqlDbType.DateTime
            .inicio = True
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)


        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "premiosTotais"
            .campoSQLCompleto = "v_prestacoesPremiosTotais.premiosTotais"
            .nome = "Prémios - Totais"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            ' Each total comes from its own v_prestacoes view, joined with INNER JOIN on agent,
            ' company, IDPrestacao and directos. Including directos keeps the totals apart: a
            ' prestacao with directos = 1 matches only view rows with directos = 1. Unlike the
            ' LEFT joins elsewhere, an INNER JOIN drops a prestacao row that has no matching view
            ' row.
            .fromSQL = "INNER JOIN v_prestacoesPremiosTotais ON prestacao.IDAgente = v_prestacoesPremiosTotais.IDAgente AND prestacao.IDCompanhia = v_prestacoesPremiosTotais.IDCompanhia AND prestacao.IDPrestacao = v_prestacoesPremiosTotais.IDPrestacao AND prestacao.directos = v_prestacoesPremiosTotais.directos"
            .formato = "N"
            .tamanho = 90
            .soma = True
            ' All seven view-based totals set valorSeNulo to "0" and soma to True, with formato
            ' "N" and width 90.
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "estornosTotais"
            .campoSQLCompleto = "v_prestacoesEstornosTotais.estornosTotais"
            .nome = "Estornos - Totais"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            ' This uses the same four-key INNER JOIN pattern as premiosTotais. Only the view name
            ' changes, and it must change consistently in the ON clause and in campoSQLCompleto.
            .fromSQL = "INNER JOIN v_prestacoesEstornosTotais ON prestacao.IDAgente = v_prestacoesEstornosTotais.IDAgente AND prestacao.IDCompanhia = v_prestacoesEstornosTotais.IDCompanhia AND prestacao.IDPrestacao = v_prestacoesEstornosTotais.IDPrestacao AND prestacao.directos = v_prestacoesEstornosTotais.directos"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "sinistrosTotais"
            .campoSQLCompleto = "v_prestacoesSinistrosTotais.sinistrosTotais"
            .nome = "Sinistros - Totais"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_prestacoesSinistrosTotais ON prestacao.IDAgente = v_prestacoesSinistrosTotais.IDAgente AND prestacao.IDCompanhia = v_prestacoesSinistrosTotais.IDCompanhia AND prestacao.IDPrestacao = v_prestacoesSinistrosTotais.IDPrestacao AND prestacao.directos = v_prestacoesSinistrosTotais.directos"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "estornosComissoes"
            .campoSQLCompleto = "v_prestacoesEstornosComissoes.estornosComissoes"
            .nome = "Estornos - Comissões"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_prestacoesEstornosComissoes ON prestacao.IDAgente = v_prestacoesEstornosComissoes.IDAgente AND prestacao.IDCompanhia = v_prestacoesEstornosComissoes.IDCompanhia AND prestacao.IDPrestacao = v_prestacoesEstornosComissoes.IDPrestacao AND prestacao.directos = v_prestacoesEstornosComissoes.directos"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "premiosComissoes"
            .campoSQLCompleto = "v_prestacoesPremiosComissoes.premiosComissoes"
            .nome = "Prémios - Comissões"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_prestacoesPremiosComissoes ON prestacao.IDAgente = v_prestacoesPremiosComissoes.IDAgente AND prestacao.IDCompanhia = v_prestacoesPremiosComissoes.IDCompanhia AND prestacao.IDPrestacao = v_prestacoesPremiosComissoes.IDPrestacao AND prestacao.directos = v_prestacoesPremiosComissoes.directos"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "caixaDebitos"
            .campoSQLCompleto = "v_prestacoesCaixaDebitos.caixaDebitos"
            .nome = "Caixa - Débitos"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            ' The caixa debit and credit totals for a prestacao come from views keyed like the
            ' other totals, not from the caixa table that mCriarBiblioCaixa describes.
            .fromSQL = "INNER JOIN v_prestacoesCaixaDebitos ON prestacao.IDAgente = v_prestacoesCaixaDebitos.IDAgente AND prestacao.IDCompanhia = v_prestacoesCaixaDebitos.IDCompanhia AND prestacao.IDPrestacao = v_prestacoesCaixaDebitos.IDPrestacao AND prestacao.directos = v_prestacoesCaixaDebitos.directos"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "caixaCreditos"
            .campoSQLCompleto = "v_prestacoescaixaCreditos.caixaCreditos"
            .nome = "Caixa - Créditos"
            .tipo = SqlDbType.Float
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_prestacoescaixaCreditos ON prestacao.IDAgente = v_prestacoescaixaCreditos.IDAgente AND prestacao.IDCompanhia = v_prestacoescaixaCreditos.IDCompanhia AND prestacao.IDPrestacao = v_prestacoescaixaCreditos.IDPrestacao AND prestacao.directos = v_prestacoescaixaCreditos.directos"
            .formato = "N"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "Colaborador"
            .nome = "Colaborador"
            ' Here colaboradores is joined through prestacao.IDColaborador rather than
            ' caixa.IDColaborador. As a LEFT OUTER JOIN, prestacao rows without a collaborator
            ' stay in the result.
            .fromSQL = "LEFT OUTER JOIN colaboradores ON prestacao.IDColaborador = colaboradores.IDColaborador"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo1"
            .campoSQLCompleto = "prestacao.campo1"
            .nome = "Campo 1"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = "prestacao.campo2"
            .nome = "Campo 2"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = "prestacao.campo3"
            .nome = "Campo 3"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "utilizador"
            .campoSQLCompleto = "prestacao.utilizador"
            .nome = "Último utilizador"
            ' utilizador gets width 200 and no tipo, the same settings as the matching entry in
            ' the caixa catalogue.
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "prestacao.dtAlteracao"
            .nome = "Dt.Última alteração"
            .tipo = SqlDbType.DateTime
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "companhias.nome"
            .sinonimo = "CompanhiaNome"
            .nome = "Companhia - Nome"
            ' As in the caixa catalogue, the four companhias entries share one JOIN text that
            ' matches on IDCompanhia and IDAgente. Company data is therefore looked up within the
            ' prestacao row's own agent.
            .fromSQL = "LEFT OUTER JOIN companhias ON prestacao.IDCompanhia = companhias.IDCompanhia AND prestacao.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "companhias.morada"
            .sinonimo = "CompanhiaMorada"
            .nome = "Companhia - Morada"
            .fromSQL = "LEFT OUTER JOIN companhias ON prestacao.IDCompanhia = companhias.IDCompanhia AND prestacao.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "companhias.localidade"
            .sinonimo = "CompanhiaLocalidade"
            .nome = "Companhia - Localidade"
            .fromSQL = "LEFT OUTER JOIN companhias ON prestacao.IDCompanhia = companhias.IDCompanhia AND prestacao.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "companhias.codPostal"
            .sinonimo = "CompanhiaCodPostal"
            .nome = "Companhia - Cód.Postal"
            ' This entry ends the prestacao catalogue. Its JOIN text is identical to those of the
            ' three companhias entries above it.
            .fromSQL = "LEFT OUTER JOIN companhias ON prestacao.IDCompanhia = companhias.IDCompanhia AND prestacao.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

    End Sub
#End Region
End Class
End Namespace
