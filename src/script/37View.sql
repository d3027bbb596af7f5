-- One row per creditor: estornosTotais = sum of premioTotal of its refunds (through the policies that name the creditor).
CREATE VIEW v_credoresEstornosTotais
AS
SELECT credores.IDAgente, credores.IDCredor, ISNULL(SUM(estornos.premioTotal), 0) AS estornosTotais
FROM credores
LEFT OUTER JOIN apolices ON credores.IDAgente = apolices.IDAgente AND credores.IDCredor = apolices.IDCredor
LEFT OUTER JOIN estornos ON apolices.IDAgente = estornos.IDAgente AND apolices.IDCompanhia = estornos.IDCompanhia AND apolices.IDRamo = estornos.IDRamo AND apolices.IDApolice = estornos.IDApolice
GROUP BY credores.IDAgente, credores.IDCredor
