-- One row per policy holder (tomador): sinistrosTotais = sum of premioTotal of its claim receipts (the documents name the policy holder in IDEntidade).
CREATE VIEW v_entidadesSinistrosTotais
AS
SELECT entidades.IDAgente, entidades.IDEntidade, ISNULL(SUM(sinistros.premioTotal), 0) AS sinistrosTotais
FROM entidades
LEFT OUTER JOIN sinistros ON entidades.IDAgente = sinistros.IDAgente AND entidades.IDEntidade = sinistros.IDEntidade
GROUP BY entidades.IDAgente, entidades.IDEntidade
