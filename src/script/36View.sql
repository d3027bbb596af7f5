-- One row per creditor: premiosComissoes = sum of the commissions of its premium receipts (through the policies that name the creditor).
CREATE VIEW v_credoresPremiosComissoes
AS
SELECT credores.IDAgente, credores.IDCredor, ISNULL(SUM(ISNULL(recibos.comissaoAngariacao, 0) + ISNULL(recibos.comissaoCobranca, 0) + ISNULL(recibos.comissaoCorretagem, 0)), 0) AS premiosComissoes
FROM credores
LEFT OUTER JOIN apolices ON credores.IDAgente = apolices.IDAgente AND credores.IDCredor = apolices.IDCredor
LEFT OUTER JOIN recibos ON apolices.IDAgente = recibos.IDAgente AND apolices.IDCompanhia = recibos.IDCompanhia AND apolices.IDRamo = recibos.IDRamo AND apolices.IDApolice = recibos.IDApolice
GROUP BY credores.IDAgente, credores.IDCredor
