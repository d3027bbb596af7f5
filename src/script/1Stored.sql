-- folhaCaixa: the daily cash sheet (FolhaCaixa.vb mChamarFolha, SqlDataAdapter.Fill).
-- Four result sets read by position: 0 premium collections, 1 refund collections, 2 claim
-- collections, 3 cash entries of the day (column names as FolhaCaixa.CriarBiblioCobrancas and
-- CriarBiblioCaixa name them, colabooradorNome spelt as there). The outputs are read after the
-- fill and shown with CStr, so they are never NULL:
--   @Pdebito  (Débito, companhia)  = premium collections + cash debits
--   @Pcredito (Crédito, mediador)  = refund and claim collections + cash credits
--   @Pliquido = @Pdebito - @Pcredito, @PtotalFolhaCaixa (soma de controlo) = @Pdebito + @Pcredito
CREATE PROCEDURE folhaCaixa
    @PIDAgente nvarchar(20),
    @PdtFolhaCaixa datetime,
    @PtotalFolhaCaixa money OUTPUT,
    @Pliquido money OUTPUT,
    @Pdebito money OUTPUT,
    @Pcredito money OUTPUT
AS
BEGIN
    DECLARE @vDia datetime
    DECLARE @vDiaSeguinte datetime
    DECLARE @vRecibos money
    DECLARE @vEstornos money
    DECLARE @vSinistros money
    DECLARE @vCaixaDebito money
    DECLARE @vCaixaCredito money

    SET @vDia = CAST(FLOOR(CAST(@PdtFolhaCaixa AS FLOAT)) AS DATETIME)
    SET @vDiaSeguinte = DATEADD(day, 1, @vDia)

    SELECT recibosCobrancas.IDAgente, recibosCobrancas.IDRamo, recibosCobrancas.IDCompanhia,
           recibosCobrancas.IDApolice, recibosCobrancas.IDRecibo, recibosCobrancas.IDCobranca,
           recibosCobrancas.dtCobranca, recibosCobrancas.valor AS Valor, entidades.IDEntidade,
           entidades.nome AS entidadeNome, cobrancasTipos.nome AS cobrancaTipoNome,
           recibosCobrancas.descricao, recibosCobrancas.numeroDoc, recibosCobrancas.dtDoc,
           recibos.arquivado, recibos.directo, recibosCobrancas.aparecePrestacao,
           colaboradores.nome AS colaboradorNome
    FROM recibosCobrancas
    INNER JOIN recibos ON recibosCobrancas.IDAgente = recibos.IDAgente
        AND recibosCobrancas.IDCompanhia = recibos.IDCompanhia AND recibosCobrancas.IDRamo = recibos.IDRamo
        AND recibosCobrancas.IDApolice = recibos.IDApolice AND recibosCobrancas.IDRecibo = recibos.IDRecibo
    LEFT OUTER JOIN entidades ON recibos.IDAgente = entidades.IDAgente AND recibos.IDEntidade = entidades.IDEntidade
    LEFT OUTER JOIN cobrancasTipos ON recibosCobrancas.IDTipoCobranca = cobrancasTipos.IDTipoCobranca
    LEFT OUTER JOIN colaboradores ON recibosCobrancas.IDColaborador = colaboradores.IDColaborador
    WHERE recibosCobrancas.IDAgente = @PIDAgente
        AND recibosCobrancas.dtCobranca >= @vDia AND recibosCobrancas.dtCobranca < @vDiaSeguinte
    ORDER BY recibosCobrancas.IDCompanhia, recibosCobrancas.IDRamo, recibosCobrancas.IDApolice,
           recibosCobrancas.IDRecibo, recibosCobrancas.IDCobranca

    SELECT estornosCobrancas.IDAgente, estornosCobrancas.IDRamo, estornosCobrancas.IDCompanhia,
           estornosCobrancas.IDApolice, estornosCobrancas.IDEstorno, estornosCobrancas.IDCobranca,
           estornosCobrancas.dtCobranca, estornosCobrancas.valor AS Valor, entidades.IDEntidade,
           entidades.nome AS entidadeNome, cobrancasTipos.nome AS cobrancaTipoNome,
           estornosCobrancas.descricao, estornosCobrancas.numeroDoc, estornosCobrancas.dtDoc,
           estornos.arquivado, estornos.directo, estornosCobrancas.aparecePrestacao,
           colaboradores.nome AS colaboradorNome
    FROM estornosCobrancas
    INNER JOIN estornos ON estornosCobrancas.IDAgente = estornos.IDAgente
        AND estornosCobrancas.IDCompanhia = estornos.IDCompanhia AND estornosCobrancas.IDRamo = estornos.IDRamo
        AND estornosCobrancas.IDApolice = estornos.IDApolice AND estornosCobrancas.IDEstorno = estornos.IDEstorno
    LEFT OUTER JOIN entidades ON estornos.IDAgente = entidades.IDAgente AND estornos.IDEntidade = entidades.IDEntidade
    LEFT OUTER JOIN cobrancasTipos ON estornosCobrancas.IDTipoCobranca = cobrancasTipos.IDTipoCobranca
    LEFT OUTER JOIN colaboradores ON estornosCobrancas.IDColaborador = colaboradores.IDColaborador
    WHERE estornosCobrancas.IDAgente = @PIDAgente
        AND estornosCobrancas.dtCobranca >= @vDia AND estornosCobrancas.dtCobranca < @vDiaSeguinte
    ORDER BY estornosCobrancas.IDCompanhia, estornosCobrancas.IDRamo, estornosCobrancas.IDApolice,
           estornosCobrancas.IDEstorno, estornosCobrancas.IDCobranca

    SELECT sinistrosCobrancas.IDAgente, sinistrosCobrancas.IDRamo, sinistrosCobrancas.IDCompanhia,
           sinistrosCobrancas.IDApolice, sinistrosCobrancas.IDSinistro, sinistrosCobrancas.IDCobranca,
           sinistrosCobrancas.dtCobranca, sinistrosCobrancas.valor AS Valor, entidades.IDEntidade,
           entidades.nome AS entidadeNome, cobrancasTipos.nome AS cobrancaTipoNome,
           sinistrosCobrancas.descricao, sinistrosCobrancas.numeroDoc, sinistrosCobrancas.dtDoc,
           sinistros.arquivado, sinistros.directo, sinistrosCobrancas.aparecePrestacao,
           colaboradores.nome AS colaboradorNome
    FROM sinistrosCobrancas
    INNER JOIN sinistros ON sinistrosCobrancas.IDAgente = sinistros.IDAgente
        AND sinistrosCobrancas.IDCompanhia = sinistros.IDCompanhia AND sinistrosCobrancas.IDRamo = sinistros.IDRamo
        AND sinistrosCobrancas.IDApolice = sinistros.IDApolice AND sinistrosCobrancas.IDSinistro = sinistros.IDSinistro
    LEFT OUTER JOIN entidades ON sinistros.IDAgente = entidades.IDAgente AND sinistros.IDEntidade = entidades.IDEntidade
    LEFT OUTER JOIN cobrancasTipos ON sinistrosCobrancas.IDTipoCobranca = cobrancasTipos.IDTipoCobranca
    LEFT OUTER JOIN colaboradores ON sinistrosCobrancas.IDColaborador = colaboradores.IDColaborador
    WHERE sinistrosCobrancas.IDAgente = @PIDAgente
        AND sinistrosCobrancas.dtCobranca >= @vDia AND sinistrosCobrancas.dtCobranca < @vDiaSeguinte
    ORDER BY sinistrosCobrancas.IDCompanhia, sinistrosCobrancas.IDRamo, sinistrosCobrancas.IDApolice,
           sinistrosCobrancas.IDSinistro, sinistrosCobrancas.IDCobranca

    SELECT caixa.IDAgente, caixa.IDCompanhia, caixa.IDCaixa, caixa.dtCaixa, caixa.debito, caixa.credito,
           caixasTipos.nome AS caixaTipoNome, caixa.descricao, caixa.numeroDoc, caixa.dtDoc,
           caixa.prestacao, caixa.arquivado, caixa.directo, caixaPrestacao.IDPrestacao,
           colaboradores.nome AS colabooradorNome, caixa.observacoes, caixa.campo1, caixa.campo2,
           caixa.campo3, caixa.utilizador, caixa.dtAlteracao
    FROM caixa
    LEFT OUTER JOIN caixasTipos ON caixa.IDTipoCaixa = caixasTipos.IDTipoCaixa
    LEFT OUTER JOIN caixaPrestacao ON caixa.IDAgente = caixaPrestacao.IDAgente
        AND caixa.IDCompanhia = caixaPrestacao.IDCompanhia AND caixa.IDCaixa = caixaPrestacao.IDCaixa
    LEFT OUTER JOIN colaboradores ON caixa.IDColaborador = colaboradores.IDColaborador
    WHERE caixa.IDAgente = @PIDAgente AND caixa.dtCaixa >= @vDia AND caixa.dtCaixa < @vDiaSeguinte
    ORDER BY caixa.IDCompanhia, caixa.IDCaixa

    SELECT @vRecibos = ISNULL(SUM(valor), 0) FROM recibosCobrancas
    WHERE IDAgente = @PIDAgente AND dtCobranca >= @vDia AND dtCobranca < @vDiaSeguinte

    SELECT @vEstornos = ISNULL(SUM(valor), 0) FROM estornosCobrancas
    WHERE IDAgente = @PIDAgente AND dtCobranca >= @vDia AND dtCobranca < @vDiaSeguinte

    SELECT @vSinistros = ISNULL(SUM(valor), 0) FROM sinistrosCobrancas
    WHERE IDAgente = @PIDAgente AND dtCobranca >= @vDia AND dtCobranca < @vDiaSeguinte

    SELECT @vCaixaDebito = ISNULL(SUM(debito), 0), @vCaixaCredito = ISNULL(SUM(credito), 0) FROM caixa
    WHERE IDAgente = @PIDAgente AND dtCaixa >= @vDia AND dtCaixa < @vDiaSeguinte

    SET @Pdebito = @vRecibos + @vCaixaDebito
    SET @Pcredito = @vEstornos + @vSinistros + @vCaixaCredito
    SET @Pliquido = @Pdebito - @Pcredito
    SET @PtotalFolhaCaixa = @Pdebito + @Pcredito
END
