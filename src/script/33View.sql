-- One row per creditor: apolicesRescindidasTotais = how many of its policies were rescinded.
CREATE VIEW v_credoresApolicesRescindidasTotais
AS
SELECT credores.IDAgente, credores.IDCredor, COUNT(apolicesRescisoes.IDApolice) AS apolicesRescindidasTotais
FROM credores
LEFT OUTER JOIN apolices ON credores.IDAgente = apolices.IDAgente AND credores.IDCredor = apolices.IDCredor
LEFT OUTER JOIN apolicesRescisoes ON apolices.IDAgente = apolicesRescisoes.IDAgente AND apolices.IDCompanhia = apolicesRescisoes.IDCompanhia AND apolices.IDRamo = apolicesRescisoes.IDRamo AND apolices.IDApolice = apolicesRescisoes.IDApolice
GROUP BY credores.IDAgente, credores.IDCredor
