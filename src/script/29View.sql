-- One row per policy holder (tomador): estornosComissoes = sum of the commissions of its refunds (the documents name the policy holder in IDEntidade).
CREATE VIEW v_entidadesEstornosComissoes
AS
SELECT entidades.IDAgente, entidades.IDEntidade, ISNULL(SUM(ISNULL(estornos.comissaoAngariacao, 0) + ISNULL(estornos.comissaoCobranca, 0) + ISNULL(estornos.comissaoCorretagem, 0)), 0) AS estornosComissoes
FROM entidades
LEFT OUTER JOIN estornos ON entidades.IDAgente = estornos.IDAgente AND entidades.IDEntidade = estornos.IDEntidade
GROUP BY entidades.IDAgente, entidades.IDEntidade
