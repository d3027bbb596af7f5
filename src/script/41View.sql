-- One row per statement: premiosComissoes = sum of the commissions of the premium receipts it holds.
CREATE VIEW v_prestacoesPremiosComissoes
AS
SELECT prestacao.IDAgente, prestacao.IDCompanhia, prestacao.IDPrestacao, prestacao.directos,
       ISNULL(SUM(ISNULL(recibos.comissaoAngariacao, 0) + ISNULL(recibos.comissaoCobranca, 0) + ISNULL(recibos.comissaoCorretagem, 0)), 0) AS premiosComissoes
FROM prestacao
LEFT OUTER JOIN recibosPrestacao ON prestacao.IDAgente = recibosPrestacao.IDAgente AND prestacao.IDCompanhia = recibosPrestacao.IDCompanhia
    AND prestacao.IDPrestacao = recibosPrestacao.IDPrestacao AND prestacao.directos = recibosPrestacao.directos
LEFT OUTER JOIN recibos ON recibosPrestacao.IDAgente = recibos.IDAgente AND recibosPrestacao.IDCompanhia = recibos.IDCompanhia AND recibosPrestacao.IDRamo = recibos.IDRamo AND recibosPrestacao.IDApolice = recibos.IDApolice AND recibosPrestacao.IDRecibo = recibos.IDRecibo
GROUP BY prestacao.IDAgente, prestacao.IDCompanhia, prestacao.IDPrestacao, prestacao.directos
