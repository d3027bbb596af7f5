-- One row per statement: estornosComissoes = sum of the commissions of the refunds it holds.
CREATE VIEW v_prestacoesEstornosComissoes
AS
SELECT prestacao.IDAgente, prestacao.IDCompanhia, prestacao.IDPrestacao, prestacao.directos,
       ISNULL(SUM(ISNULL(estornos.comissaoAngariacao, 0) + ISNULL(estornos.comissaoCobranca, 0) + ISNULL(estornos.comissaoCorretagem, 0)), 0) AS estornosComissoes
FROM prestacao
LEFT OUTER JOIN estornosPrestacao ON prestacao.IDAgente = estornosPrestacao.IDAgente AND prestacao.IDCompanhia = estornosPrestacao.IDCompanhia
    AND prestacao.IDPrestacao = estornosPrestacao.IDPrestacao AND prestacao.directos = estornosPrestacao.directos
LEFT OUTER JOIN estornos ON estornosPrestacao.IDAgente = estornos.IDAgente AND estornosPrestacao.IDCompanhia = estornos.IDCompanhia AND estornosPrestacao.IDRamo = estornos.IDRamo AND estornosPrestacao.IDApolice = estornos.IDApolice AND estornosPrestacao.IDEstorno = estornos.IDEstorno
GROUP BY prestacao.IDAgente, prestacao.IDCompanhia, prestacao.IDPrestacao, prestacao.directos
