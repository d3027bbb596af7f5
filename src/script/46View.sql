-- One row per statement: caixaCreditos = sum of the credits of the cash entries it holds (caixaPrestacao).
CREATE VIEW v_prestacoescaixaCreditos
AS
SELECT prestacao.IDAgente, prestacao.IDCompanhia, prestacao.IDPrestacao, prestacao.directos,
       ISNULL(SUM(caixa.credito), 0) AS caixaCreditos
FROM prestacao
LEFT OUTER JOIN caixaPrestacao ON prestacao.IDAgente = caixaPrestacao.IDAgente AND prestacao.IDCompanhia = caixaPrestacao.IDCompanhia
    AND prestacao.IDPrestacao = caixaPrestacao.IDPrestacao AND prestacao.directos = caixaPrestacao.directos
LEFT OUTER JOIN caixa ON caixaPrestacao.IDAgente = caixa.IDAgente AND caixaPrestacao.IDCompanhia = caixa.IDCompanhia AND caixaPrestacao.IDCaixa = caixa.IDCaixa
GROUP BY prestacao.IDAgente, prestacao.IDCompanhia, prestacao.IDPrestacao, prestacao.directos
