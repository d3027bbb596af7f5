-- One row per statement: premiosTotais = sum of premioTotal of the premium receipts it holds (recibosPrestacao).
CREATE VIEW v_prestacoesPremiosTotais
AS
SELECT prestacao.IDAgente, prestacao.IDCompanhia, prestacao.IDPrestacao, prestacao.directos,
       ISNULL(SUM(recibos.premioTotal), 0) AS premiosTotais
FROM prestacao
LEFT OUTER JOIN recibosPrestacao ON prestacao.IDAgente = recibosPrestacao.IDAgente AND prestacao.IDCompanhia = recibosPrestacao.IDCompanhia
    AND prestacao.IDPrestacao = recibosPrestacao.IDPrestacao AND prestacao.directos = recibosPrestacao.directos
LEFT OUTER JOIN recibos ON recibosPrestacao.IDAgente = recibos.IDAgente AND recibosPrestacao.IDCompanhia = recibos.IDCompanhia AND recibosPrestacao.IDRamo = recibos.IDRamo AND recibosPrestacao.IDApolice = recibos.IDApolice AND recibosPrestacao.IDRecibo = recibos.IDRecibo
GROUP BY prestacao.IDAgente, prestacao.IDCompanhia, prestacao.IDPrestacao, prestacao.directos
