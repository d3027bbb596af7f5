-- One row per policy holder (tomador): propostasTotais = how many proposals name it (propostas.IDEntidade).
CREATE VIEW v_entidadesPropostasTotais
AS
SELECT entidades.IDAgente, entidades.IDEntidade, COUNT(propostas.IDProposta) AS propostasTotais
FROM entidades
LEFT OUTER JOIN propostas ON entidades.IDAgente = propostas.IDAgente AND entidades.IDEntidade = propostas.IDEntidade
GROUP BY entidades.IDAgente, entidades.IDEntidade
