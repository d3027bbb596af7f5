-- One row per policy holder (tomador): premiosTotais = sum of premioTotal of its premium receipts (the documents name the policy holder in IDEntidade).
CREATE VIEW v_entidadesPremiosTotais
AS
SELECT entidades.IDAgente, entidades.IDEntidade, ISNULL(SUM(recibos.premioTotal), 0) AS premiosTotais
FROM entidades
LEFT OUTER JOIN recibos ON entidades.IDAgente = recibos.IDAgente AND entidades.IDEntidade = recibos.IDEntidade
GROUP BY entidades.IDAgente, entidades.IDEntidade
