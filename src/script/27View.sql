-- One row per policy holder (tomador): premiosComissoes = sum of the commissions of its premium receipts (the documents name the policy holder in IDEntidade).
CREATE VIEW v_entidadesPremiosComissoes
AS
SELECT entidades.IDAgente, entidades.IDEntidade, ISNULL(SUM(ISNULL(recibos.comissaoAngariacao, 0) + ISNULL(recibos.comissaoCobranca, 0) + ISNULL(recibos.comissaoCorretagem, 0)), 0) AS premiosComissoes
FROM entidades
LEFT OUTER JOIN recibos ON entidades.IDAgente = recibos.IDAgente AND entidades.IDEntidade = recibos.IDEntidade
GROUP BY entidades.IDAgente, entidades.IDEntidade
