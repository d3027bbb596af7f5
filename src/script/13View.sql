-- One row per policy: estornosTotais = sum of premioTotal of its refunds.
CREATE VIEW v_apolicesEstornosTotais
AS
SELECT apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice,
       ISNULL(SUM(estornos.premioTotal), 0) AS estornosTotais
FROM apolices
LEFT OUTER JOIN estornos ON apolices.IDAgente = estornos.IDAgente AND apolices.IDCompanhia = estornos.IDCompanhia
    AND apolices.IDRamo = estornos.IDRamo AND apolices.IDApolice = estornos.IDApolice
GROUP BY apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice
