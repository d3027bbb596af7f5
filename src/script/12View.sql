-- One row per policy: premiosComissoes = sum of the three commissions of its premium receipts.
CREATE VIEW v_apolicesPremiosComissoes
AS
SELECT apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice,
       ISNULL(SUM(ISNULL(recibos.comissaoAngariacao, 0) + ISNULL(recibos.comissaoCobranca, 0) + ISNULL(recibos.comissaoCorretagem, 0)), 0) AS premiosComissoes
FROM apolices
LEFT OUTER JOIN recibos ON apolices.IDAgente = recibos.IDAgente AND apolices.IDCompanhia = recibos.IDCompanhia
    AND apolices.IDRamo = recibos.IDRamo AND apolices.IDApolice = recibos.IDApolice
GROUP BY apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice
