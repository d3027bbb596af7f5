-- One row per creditor: estornosComissoes = sum of the commissions of its refunds (through the policies that name the creditor).
CREATE VIEW v_credoresEstornosComissoes
AS
SELECT credores.IDAgente, credores.IDCredor, ISNULL(SUM(ISNULL(estornos.comissaoAngariacao, 0) + ISNULL(estornos.comissaoCobranca, 0) + ISNULL(estornos.comissaoCorretagem, 0)), 0) AS estornosComissoes
FROM credores
LEFT OUTER JOIN apolices ON credores.IDAgente = apolices.IDAgente AND credores.IDCredor = apolices.IDCredor
LEFT OUTER JOIN estornos ON apolices.IDAgente = estornos.IDAgente AND apolices.IDCompanhia = estornos.IDCompanhia AND apolices.IDRamo = estornos.IDRamo AND apolices.IDApolice = estornos.IDApolice
GROUP BY credores.IDAgente, credores.IDCredor
