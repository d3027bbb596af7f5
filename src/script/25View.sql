-- One row per policy holder (tomador): participacoesTotais = how many claim reports it has (the documents name the policy holder in IDEntidade).
CREATE VIEW v_entidadesParticipacoesTotais
AS
SELECT entidades.IDAgente, entidades.IDEntidade, COUNT(participacoes.IDParticipacao) AS participacoesTotais
FROM entidades
LEFT OUTER JOIN participacoes ON entidades.IDAgente = participacoes.IDAgente AND entidades.IDEntidade = participacoes.IDEntidade
GROUP BY entidades.IDAgente, entidades.IDEntidade
