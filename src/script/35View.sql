-- One row per creditor: premiosTotais = sum of premioTotal of its premium receipts (through the policies that name the creditor).
CREATE VIEW v_credoresPremiosTotais
AS
SELECT credores.IDAgente, credores.IDCredor, ISNULL(SUM(recibos.premioTotal), 0) AS premiosTotais
FROM credores
LEFT OUTER JOIN apolices ON credores.IDAgente = apolices.IDAgente AND credores.IDCredor = apolices.IDCredor
LEFT OUTER JOIN recibos ON apolices.IDAgente = recibos.IDAgente AND apolices.IDCompanhia = recibos.IDCompanhia AND apolices.IDRamo = recibos.IDRamo AND apolices.IDApolice = recibos.IDApolice
GROUP BY credores.IDAgente, credores.IDCredor
