-- One row per policy: premiosTotais = sum of premioTotal of its premium receipts.
CREATE VIEW v_apolicesPremiosTotais
AS
SELECT apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice,
       ISNULL(SUM(recibos.premioTotal), 0) AS premiosTotais
FROM apolices
LEFT OUTER JOIN recibos ON apolices.IDAgente = recibos.IDAgente AND apolices.IDCompanhia = recibos.IDCompanhia
    AND apolices.IDRamo = recibos.IDRamo AND apolices.IDApolice = recibos.IDApolice
GROUP BY apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice
