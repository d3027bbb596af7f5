-- One row per statement: caixaDebitos = sum of the debits of the cash entries it holds (caixaPrestacao).
CREATE VIEW v_prestacoesCaixaDebitos
AS
SELECT prestacao.IDAgente, prestacao.IDCompanhia, prestacao.IDPrestacao, prestacao.directos,
       ISNULL(SUM(caixa.debito), 0) AS caixaDebitos
FROM prestacao
LEFT OUTER JOIN caixaPrestacao ON prestacao.IDAgente = caixaPrestacao.IDAgente AND prestacao.IDCompanhia = caixaPrestacao.IDCompanhia
    AND prestacao.IDPrestacao = caixaPrestacao.IDPrestacao AND prestacao.directos = caixaPrestacao.directos
LEFT OUTER JOIN caixa ON caixaPrestacao.IDAgente = caixa.IDAgente AND caixaPrestacao.IDCompanhia = caixa.IDCompanhia AND caixaPrestacao.IDCaixa = caixa.IDCaixa
GROUP BY prestacao.IDAgente, prestacao.IDCompanhia, prestacao.IDPrestacao, prestacao.directos
