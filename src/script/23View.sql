-- One row per policy holder (tomador): apolicesTotais = how many policies name it (apolices.IDEntidade).
CREATE VIEW v_entidadesApolicesTotais
AS
SELECT entidades.IDAgente, entidades.IDEntidade, COUNT(apolices.IDApolice) AS apolicesTotais
FROM entidades
LEFT OUTER JOIN apolices ON entidades.IDAgente = apolices.IDAgente AND entidades.IDEntidade = apolices.IDEntidade
GROUP BY entidades.IDAgente, entidades.IDEntidade
