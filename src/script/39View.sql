-- One row per creditor: sinistrosTotais = sum of premioTotal of its claim receipts (through the policies that name the creditor).
CREATE VIEW v_credoresSinistrosTotais
AS
SELECT credores.IDAgente, credores.IDCredor, ISNULL(SUM(sinistros.premioTotal), 0) AS sinistrosTotais
FROM credores
LEFT OUTER JOIN apolices ON credores.IDAgente = apolices.IDAgente AND credores.IDCredor = apolices.IDCredor
LEFT OUTER JOIN sinistros ON apolices.IDAgente = sinistros.IDAgente AND apolices.IDCompanhia = sinistros.IDCompanhia AND apolices.IDRamo = sinistros.IDRamo AND apolices.IDApolice = sinistros.IDApolice
GROUP BY credores.IDAgente, credores.IDCredor
