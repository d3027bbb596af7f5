-- One row per policy holder (tomador): apolicesRescindidasTotais = how many of its policies were rescinded.
CREATE VIEW v_entidadesApolicesRescindidasTotais
AS
SELECT entidades.IDAgente, entidades.IDEntidade, COUNT(apolicesRescisoes.IDApolice) AS apolicesRescindidasTotais
FROM entidades
LEFT OUTER JOIN apolices ON entidades.IDAgente = apolices.IDAgente AND entidades.IDEntidade = apolices.IDEntidade
LEFT OUTER JOIN apolicesRescisoes ON apolices.IDAgente = apolicesRescisoes.IDAgente AND apolices.IDCompanhia = apolicesRescisoes.IDCompanhia AND apolices.IDRamo = apolicesRescisoes.IDRamo AND apolices.IDApolice = apolicesRescisoes.IDApolice
GROUP BY entidades.IDAgente, entidades.IDEntidade
