-- One row per policy holder (tomador): estornosTotais = sum of premioTotal of its refunds (the documents name the policy holder in IDEntidade).
CREATE VIEW v_entidadesEstornosTotais
AS
SELECT entidades.IDAgente, entidades.IDEntidade, ISNULL(SUM(estornos.premioTotal), 0) AS estornosTotais
FROM entidades
LEFT OUTER JOIN estornos ON entidades.IDAgente = estornos.IDAgente AND entidades.IDEntidade = estornos.IDEntidade
GROUP BY entidades.IDAgente, entidades.IDEntidade
