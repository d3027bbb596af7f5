-- One row per statement: estornosTotais = sum of premioTotal of the refunds it holds (estornosPrestacao).
CREATE VIEW v_prestacoesEstornosTotais
AS
SELECT prestacao.IDAgente, prestacao.IDCompanhia, prestacao.IDPrestacao, prestacao.directos,
       ISNULL(SUM(estornos.premioTotal), 0) AS estornosTotais
FROM prestacao
LEFT OUTER JOIN estornosPrestacao ON prestacao.IDAgente = estornosPrestacao.IDAgente AND prestacao.IDCompanhia = estornosPrestacao.IDCompanhia
    AND prestacao.IDPrestacao = estornosPrestacao.IDPrestacao AND prestacao.directos = estornosPrestacao.directos
LEFT OUTER JOIN estornos ON estornosPrestacao.IDAgente = estornos.IDAgente AND estornosPrestacao.IDCompanhia = estornos.IDCompanhia AND estornosPrestacao.IDRamo = estornos.IDRamo AND estornosPrestacao.IDApolice = estornos.IDApolice AND estornosPrestacao.IDEstorno = estornos.IDEstorno
GROUP BY prestacao.IDAgente, prestacao.IDCompanhia, prestacao.IDPrestacao, prestacao.directos
