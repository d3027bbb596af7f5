-- One row per policy: sinistrosTotais = sum of premioTotal of its claim receipts.
CREATE VIEW v_apolicesSinistrosTotais
AS
SELECT apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice,
       ISNULL(SUM(sinistros.premioTotal), 0) AS sinistrosTotais
FROM apolices
LEFT OUTER JOIN sinistros ON apolices.IDAgente = sinistros.IDAgente AND apolices.IDCompanhia = sinistros.IDCompanhia
    AND apolices.IDRamo = sinistros.IDRamo AND apolices.IDApolice = sinistros.IDApolice
GROUP BY apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice
