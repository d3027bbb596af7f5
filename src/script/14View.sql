-- One row per policy: estornosComissoes = sum of the three commissions of its refunds.
CREATE VIEW v_apolicesEstornosComissoes
AS
SELECT apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice,
       ISNULL(SUM(ISNULL(estornos.comissaoAngariacao, 0) + ISNULL(estornos.comissaoCobranca, 0) + ISNULL(estornos.comissaoCorretagem, 0)), 0) AS estornosComissoes
FROM apolices
LEFT OUTER JOIN estornos ON apolices.IDAgente = estornos.IDAgente AND apolices.IDCompanhia = estornos.IDCompanhia
    AND apolices.IDRamo = estornos.IDRamo AND apolices.IDApolice = estornos.IDApolice
GROUP BY apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice
