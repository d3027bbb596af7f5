-- prestacaoAntiga: loads a saved statement of account (fichas/FichaPrestacao.vb mChamarFicha with
-- a number): the documents linked to it (the *Prestacao rows of @PIDPrestacao and @Pdirectos)
-- and its header; the stamp duty is the one saved with it. For a number that was never saved
-- the header row still comes (today's date, no documents), so the form shows an empty statement.
-- Result sets (SqlDataAdapter.Fill, read by position):
--   0 premium receipts, 1 refunds, 2 claim receipts: IDAgente, IDCompanhia, ID<Recibo|Estorno|
--     Sinistro>, IDRamo, IDApolice, entidadeNome, dtCriacao, <Recibo|Estorno|Sinistro>TipoNome,
--     premioTotal, comissao (not for claims), arquivado, directo
--   3 cash entries: IDAgente, IDCompanhia, IDCaixa, dtCriacao (dtCaixa), CaixaTipoNome,
--     descricao, debito, credito, arquivado, directo
--   4 payment documents shown in the statement (collections and cash entries marked
--     aparecePrestacao): numeroDoc, dtDoc, descricao, valor
--   5 one row: IDPrestacao, dtCriacao, IDCompanhia, companhiaNome, IDColaborador,
--     colaboradorNome, observacoes, campo1-3, utilizador, dtAlteracao, irs (the agent's IRS %),
--     irsValor ((premiosComissoes - estornosComissoes) * irs / 100), premiosTotais,
--     premiosComissoes, estornosTotais, estornosComissoes, sinistrosTotais, caixaDebito,
--     caixaCredito, premiosImpostoSelo, estornosImpostoSelo (never NULL: the form adds them
--     with CDbl; no row only when the company does not exist).
CREATE PROCEDURE prestacaoAntiga
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @Pdirectos bit,
    @PIDPrestacao bigint
AS
BEGIN
    DECLARE @vPremiosTotais float
    DECLARE @vPremiosComissoes float
    DECLARE @vEstornosTotais float
    DECLARE @vEstornosComissoes float
    DECLARE @vSinistrosTotais float
    DECLARE @vCaixaDebito float
    DECLARE @vCaixaCredito float
    DECLARE @vPremiosSelo float
    DECLARE @vEstornosSelo float
    DECLARE @vIrs float
    DECLARE @vIDPrestacao bigint
    DECLARE @vDtCriacao datetime
    DECLARE @vIDColaborador nvarchar(20)
    DECLARE @vObservacoes nvarchar(500)
    DECLARE @vCampo1 nvarchar(50)
    DECLARE @vCampo2 nvarchar(50)
    DECLARE @vCampo3 nvarchar(50)
    DECLARE @vUtilizador nvarchar(50)
    DECLARE @vDtAlteracao datetime

    SELECT recibos.IDAgente, recibos.IDCompanhia, recibos.IDRecibo, recibos.IDRamo, recibos.IDApolice,
           entidades.nome AS entidadeNome, recibos.dtCriacao, recibosTipos.nome AS ReciboTipoNome, recibos.premioTotal,
           ISNULL(recibos.comissaoAngariacao, 0) + ISNULL(recibos.comissaoCobranca, 0) + ISNULL(recibos.comissaoCorretagem, 0) AS comissao,
           recibos.arquivado, recibos.directo
    FROM recibos
    INNER JOIN recibosPrestacao ON recibos.IDAgente = recibosPrestacao.IDAgente AND recibos.IDCompanhia = recibosPrestacao.IDCompanhia
        AND recibos.IDRamo = recibosPrestacao.IDRamo AND recibos.IDApolice = recibosPrestacao.IDApolice AND recibos.IDRecibo = recibosPrestacao.IDRecibo
    LEFT OUTER JOIN entidades ON recibos.IDAgente = entidades.IDAgente AND recibos.IDEntidade = entidades.IDEntidade
    LEFT OUTER JOIN recibosTipos ON recibos.IDTipoRecibo = recibosTipos.IDTipoRecibo
    WHERE recibosPrestacao.IDAgente = @PIDAgente AND recibosPrestacao.IDCompanhia = @PIDCompanhia
        AND recibosPrestacao.IDPrestacao = @PIDPrestacao AND recibosPrestacao.directos = @Pdirectos
    ORDER BY recibos.IDRamo, recibos.IDApolice, recibos.IDRecibo

    SELECT estornos.IDAgente, estornos.IDCompanhia, estornos.IDEstorno, estornos.IDRamo, estornos.IDApolice,
           entidades.nome AS entidadeNome, estornos.dtCriacao, estornosTipos.nome AS EstornoTipoNome, estornos.premioTotal,
           ISNULL(estornos.comissaoAngariacao, 0) + ISNULL(estornos.comissaoCobranca, 0) + ISNULL(estornos.comissaoCorretagem, 0) AS comissao,
           estornos.arquivado, estornos.directo
    FROM estornos
    INNER JOIN estornosPrestacao ON estornos.IDAgente = estornosPrestacao.IDAgente AND estornos.IDCompanhia = estornosPrestacao.IDCompanhia
        AND estornos.IDRamo = estornosPrestacao.IDRamo AND estornos.IDApolice = estornosPrestacao.IDApolice AND estornos.IDEstorno = estornosPrestacao.IDEstorno
    LEFT OUTER JOIN entidades ON estornos.IDAgente = entidades.IDAgente AND estornos.IDEntidade = entidades.IDEntidade
    LEFT OUTER JOIN estornosTipos ON estornos.IDTipoEstorno = estornosTipos.IDTipoEstorno
    WHERE estornosPrestacao.IDAgente = @PIDAgente AND estornosPrestacao.IDCompanhia = @PIDCompanhia
        AND estornosPrestacao.IDPrestacao = @PIDPrestacao AND estornosPrestacao.directos = @Pdirectos
    ORDER BY estornos.IDRamo, estornos.IDApolice, estornos.IDEstorno

    SELECT sinistros.IDAgente, sinistros.IDCompanhia, sinistros.IDSinistro, sinistros.IDRamo, sinistros.IDApolice,
           entidades.nome AS entidadeNome, sinistros.dtCriacao, sinistrosTipos.nome AS SinistroTipoNome, sinistros.premioTotal,
           sinistros.arquivado, sinistros.directo
    FROM sinistros
    INNER JOIN sinistrosPrestacao ON sinistros.IDAgente = sinistrosPrestacao.IDAgente AND sinistros.IDCompanhia = sinistrosPrestacao.IDCompanhia
        AND sinistros.IDRamo = sinistrosPrestacao.IDRamo AND sinistros.IDApolice = sinistrosPrestacao.IDApolice AND sinistros.IDSinistro = sinistrosPrestacao.IDSinistro
    LEFT OUTER JOIN entidades ON sinistros.IDAgente = entidades.IDAgente AND sinistros.IDEntidade = entidades.IDEntidade
    LEFT OUTER JOIN sinistrosTipos ON sinistros.IDTipoSinistro = sinistrosTipos.IDTipoSinistro
    WHERE sinistrosPrestacao.IDAgente = @PIDAgente AND sinistrosPrestacao.IDCompanhia = @PIDCompanhia
        AND sinistrosPrestacao.IDPrestacao = @PIDPrestacao AND sinistrosPrestacao.directos = @Pdirectos
    ORDER BY sinistros.IDRamo, sinistros.IDApolice, sinistros.IDSinistro

    SELECT caixa.IDAgente, caixa.IDCompanhia, caixa.IDCaixa, caixa.dtCaixa AS dtCriacao,
           caixasTipos.nome AS CaixaTipoNome, caixa.descricao, caixa.debito, caixa.credito,
           caixa.arquivado, caixa.directo
    FROM caixa
    INNER JOIN caixaPrestacao ON caixa.IDAgente = caixaPrestacao.IDAgente
        AND caixa.IDCompanhia = caixaPrestacao.IDCompanhia AND caixa.IDCaixa = caixaPrestacao.IDCaixa
    LEFT OUTER JOIN caixasTipos ON caixa.IDTipoCaixa = caixasTipos.IDTipoCaixa
    WHERE caixaPrestacao.IDAgente = @PIDAgente AND caixaPrestacao.IDCompanhia = @PIDCompanhia
        AND caixaPrestacao.IDPrestacao = @PIDPrestacao AND caixaPrestacao.directos = @Pdirectos
    ORDER BY caixa.IDCaixa

    SELECT recibosCobrancas.numeroDoc, recibosCobrancas.dtDoc, recibosCobrancas.descricao, recibosCobrancas.valor
    FROM recibos
    INNER JOIN recibosPrestacao ON recibos.IDAgente = recibosPrestacao.IDAgente AND recibos.IDCompanhia = recibosPrestacao.IDCompanhia
        AND recibos.IDRamo = recibosPrestacao.IDRamo AND recibos.IDApolice = recibosPrestacao.IDApolice AND recibos.IDRecibo = recibosPrestacao.IDRecibo
    INNER JOIN recibosCobrancas ON recibos.IDAgente = recibosCobrancas.IDAgente AND recibos.IDCompanhia = recibosCobrancas.IDCompanhia
        AND recibos.IDRamo = recibosCobrancas.IDRamo AND recibos.IDApolice = recibosCobrancas.IDApolice AND recibos.IDRecibo = recibosCobrancas.IDRecibo
    WHERE recibosPrestacao.IDAgente = @PIDAgente AND recibosPrestacao.IDCompanhia = @PIDCompanhia
        AND recibosPrestacao.IDPrestacao = @PIDPrestacao AND recibosPrestacao.directos = @Pdirectos
        AND recibosCobrancas.aparecePrestacao = 1
    UNION ALL
    SELECT estornosCobrancas.numeroDoc, estornosCobrancas.dtDoc, estornosCobrancas.descricao, estornosCobrancas.valor
    FROM estornos
    INNER JOIN estornosPrestacao ON estornos.IDAgente = estornosPrestacao.IDAgente AND estornos.IDCompanhia = estornosPrestacao.IDCompanhia
        AND estornos.IDRamo = estornosPrestacao.IDRamo AND estornos.IDApolice = estornosPrestacao.IDApolice AND estornos.IDEstorno = estornosPrestacao.IDEstorno
    INNER JOIN estornosCobrancas ON estornos.IDAgente = estornosCobrancas.IDAgente AND estornos.IDCompanhia = estornosCobrancas.IDCompanhia
        AND estornos.IDRamo = estornosCobrancas.IDRamo AND estornos.IDApolice = estornosCobrancas.IDApolice AND estornos.IDEstorno = estornosCobrancas.IDEstorno
    WHERE estornosPrestacao.IDAgente = @PIDAgente AND estornosPrestacao.IDCompanhia = @PIDCompanhia
        AND estornosPrestacao.IDPrestacao = @PIDPrestacao AND estornosPrestacao.directos = @Pdirectos
        AND estornosCobrancas.aparecePrestacao = 1
    UNION ALL
    SELECT sinistrosCobrancas.numeroDoc, sinistrosCobrancas.dtDoc, sinistrosCobrancas.descricao, sinistrosCobrancas.valor
    FROM sinistros
    INNER JOIN sinistrosPrestacao ON sinistros.IDAgente = sinistrosPrestacao.IDAgente AND sinistros.IDCompanhia = sinistrosPrestacao.IDCompanhia
        AND sinistros.IDRamo = sinistrosPrestacao.IDRamo AND sinistros.IDApolice = sinistrosPrestacao.IDApolice AND sinistros.IDSinistro = sinistrosPrestacao.IDSinistro
    INNER JOIN sinistrosCobrancas ON sinistros.IDAgente = sinistrosCobrancas.IDAgente AND sinistros.IDCompanhia = sinistrosCobrancas.IDCompanhia
        AND sinistros.IDRamo = sinistrosCobrancas.IDRamo AND sinistros.IDApolice = sinistrosCobrancas.IDApolice AND sinistros.IDSinistro = sinistrosCobrancas.IDSinistro
    WHERE sinistrosPrestacao.IDAgente = @PIDAgente AND sinistrosPrestacao.IDCompanhia = @PIDCompanhia
        AND sinistrosPrestacao.IDPrestacao = @PIDPrestacao AND sinistrosPrestacao.directos = @Pdirectos
        AND sinistrosCobrancas.aparecePrestacao = 1
    UNION ALL
    SELECT caixa.numeroDoc, caixa.dtDoc, caixa.descricao, ISNULL(caixa.debito, 0) - ISNULL(caixa.credito, 0)
    FROM caixa
    INNER JOIN caixaPrestacao ON caixa.IDAgente = caixaPrestacao.IDAgente
        AND caixa.IDCompanhia = caixaPrestacao.IDCompanhia AND caixa.IDCaixa = caixaPrestacao.IDCaixa
    WHERE caixaPrestacao.IDAgente = @PIDAgente AND caixaPrestacao.IDCompanhia = @PIDCompanhia
        AND caixaPrestacao.IDPrestacao = @PIDPrestacao AND caixaPrestacao.directos = @Pdirectos
        AND caixa.aparecePrestacao = 1

    SELECT @vPremiosTotais = ISNULL(SUM(recibos.premioTotal), 0),
           @vPremiosComissoes = ISNULL(SUM(ISNULL(recibos.comissaoAngariacao, 0) + ISNULL(recibos.comissaoCobranca, 0) + ISNULL(recibos.comissaoCorretagem, 0)), 0)
    FROM recibos
    INNER JOIN recibosPrestacao ON recibos.IDAgente = recibosPrestacao.IDAgente AND recibos.IDCompanhia = recibosPrestacao.IDCompanhia
        AND recibos.IDRamo = recibosPrestacao.IDRamo AND recibos.IDApolice = recibosPrestacao.IDApolice AND recibos.IDRecibo = recibosPrestacao.IDRecibo
    WHERE recibosPrestacao.IDAgente = @PIDAgente AND recibosPrestacao.IDCompanhia = @PIDCompanhia
        AND recibosPrestacao.IDPrestacao = @PIDPrestacao AND recibosPrestacao.directos = @Pdirectos

    SELECT @vEstornosTotais = ISNULL(SUM(estornos.premioTotal), 0),
           @vEstornosComissoes = ISNULL(SUM(ISNULL(estornos.comissaoAngariacao, 0) + ISNULL(estornos.comissaoCobranca, 0) + ISNULL(estornos.comissaoCorretagem, 0)), 0)
    FROM estornos
    INNER JOIN estornosPrestacao ON estornos.IDAgente = estornosPrestacao.IDAgente AND estornos.IDCompanhia = estornosPrestacao.IDCompanhia
        AND estornos.IDRamo = estornosPrestacao.IDRamo AND estornos.IDApolice = estornosPrestacao.IDApolice AND estornos.IDEstorno = estornosPrestacao.IDEstorno
    WHERE estornosPrestacao.IDAgente = @PIDAgente AND estornosPrestacao.IDCompanhia = @PIDCompanhia
        AND estornosPrestacao.IDPrestacao = @PIDPrestacao AND estornosPrestacao.directos = @Pdirectos

    SELECT @vSinistrosTotais = ISNULL(SUM(sinistros.premioTotal), 0)
    FROM sinistros
    INNER JOIN sinistrosPrestacao ON sinistros.IDAgente = sinistrosPrestacao.IDAgente AND sinistros.IDCompanhia = sinistrosPrestacao.IDCompanhia
        AND sinistros.IDRamo = sinistrosPrestacao.IDRamo AND sinistros.IDApolice = sinistrosPrestacao.IDApolice AND sinistros.IDSinistro = sinistrosPrestacao.IDSinistro
    WHERE sinistrosPrestacao.IDAgente = @PIDAgente AND sinistrosPrestacao.IDCompanhia = @PIDCompanhia
        AND sinistrosPrestacao.IDPrestacao = @PIDPrestacao AND sinistrosPrestacao.directos = @Pdirectos

    SELECT @vCaixaDebito = ISNULL(SUM(caixa.debito), 0), @vCaixaCredito = ISNULL(SUM(caixa.credito), 0)
    FROM caixa
    INNER JOIN caixaPrestacao ON caixa.IDAgente = caixaPrestacao.IDAgente
        AND caixa.IDCompanhia = caixaPrestacao.IDCompanhia AND caixa.IDCaixa = caixaPrestacao.IDCaixa
    WHERE caixaPrestacao.IDAgente = @PIDAgente AND caixaPrestacao.IDCompanhia = @PIDCompanhia
        AND caixaPrestacao.IDPrestacao = @PIDPrestacao AND caixaPrestacao.directos = @Pdirectos

    SELECT @vIrs = ISNULL(MAX(irs), 0) FROM agentes WHERE IDAgente = @PIDAgente
    SELECT @vDtCriacao = MAX(dtCriacao), @vIDColaborador = MAX(IDColaborador), @vObservacoes = MAX(observacoes),
           @vCampo1 = MAX(campo1), @vCampo2 = MAX(campo2), @vCampo3 = MAX(campo3),
           @vUtilizador = MAX(utilizador), @vDtAlteracao = MAX(dtAlteracao),
           @vPremiosSelo = ISNULL(MAX(impSeloReter), 0), @vEstornosSelo = ISNULL(MAX(impSeloDevolver), 0)
    FROM prestacao
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDPrestacao = @PIDPrestacao
        AND directos = @Pdirectos
    SET @vIDPrestacao = @PIDPrestacao
    SET @vDtCriacao = ISNULL(@vDtCriacao, CAST(FLOOR(CAST(GETDATE() AS FLOAT)) AS DATETIME))
    SET @vDtAlteracao = ISNULL(@vDtAlteracao, GETDATE())

    SELECT @vIDPrestacao AS IDPrestacao, @vDtCriacao AS dtCriacao, companhias.IDCompanhia,
           companhias.nomeAbreviado AS companhiaNome, @vIDColaborador AS IDColaborador,
           colaboradores.nome AS colaboradorNome, @vObservacoes AS observacoes, @vCampo1 AS campo1,
           @vCampo2 AS campo2, @vCampo3 AS campo3, @vUtilizador AS utilizador, @vDtAlteracao AS dtAlteracao,
           @vIrs AS irs, (@vPremiosComissoes - @vEstornosComissoes) * @vIrs / 100 AS irsValor,
           @vPremiosTotais AS premiosTotais, @vPremiosComissoes AS premiosComissoes,
           @vEstornosTotais AS estornosTotais, @vEstornosComissoes AS estornosComissoes,
           @vSinistrosTotais AS sinistrosTotais, @vCaixaDebito AS caixaDebito, @vCaixaCredito AS caixaCredito,
           @vPremiosSelo AS premiosImpostoSelo, @vEstornosSelo AS estornosImpostoSelo
    FROM companhias
    LEFT OUTER JOIN colaboradores ON colaboradores.IDColaborador = @vIDColaborador
    WHERE companhias.IDAgente = @PIDAgente AND companhias.IDCompanhia = @PIDCompanhia
END
