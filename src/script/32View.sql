-- One row per creditor: apolicesTotais = how many policies name it (apolices.IDCredor).
CREATE VIEW v_credoresApolicesTotais
AS
SELECT credores.IDAgente, credores.IDCredor, COUNT(apolices.IDApolice) AS apolicesTotais
FROM credores
LEFT OUTER JOIN apolices ON credores.IDAgente = apolices.IDAgente AND credores.IDCredor = apolices.IDCredor
GROUP BY credores.IDAgente, credores.IDCredor
