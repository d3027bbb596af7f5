-- One row per policy: totalEstornosPorPagar = what is still owed on its refunds
-- (v_estornosDivida), leaving out those returned to the company (estornosDevolucoes).
CREATE VIEW v_estornosPorPagar
AS
SELECT apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice,
       ISNULL(SUM(porPagar.divida), 0) AS totalEstornosPorPagar
FROM apolices
LEFT OUTER JOIN (SELECT v_estornosDivida.IDAgente, v_estornosDivida.IDCompanhia, v_estornosDivida.IDRamo,
                        v_estornosDivida.IDApolice, v_estornosDivida.divida
                 FROM v_estornosDivida
                 LEFT OUTER JOIN estornosDevolucoes ON v_estornosDivida.IDAgente = estornosDevolucoes.IDAgente
                     AND v_estornosDivida.IDCompanhia = estornosDevolucoes.IDCompanhia AND v_estornosDivida.IDRamo = estornosDevolucoes.IDRamo
                     AND v_estornosDivida.IDApolice = estornosDevolucoes.IDApolice AND v_estornosDivida.IDEstorno = estornosDevolucoes.IDEstorno
                 WHERE estornosDevolucoes.IDEstorno IS NULL) porPagar
    ON apolices.IDAgente = porPagar.IDAgente AND apolices.IDCompanhia = porPagar.IDCompanhia
    AND apolices.IDRamo = porPagar.IDRamo AND apolices.IDApolice = porPagar.IDApolice
GROUP BY apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice
