-- One row per policy: totalPremiosPorPagar = what is still owed on its premium receipts
-- (v_premiosDivida), leaving out those returned to the company (recibosDevolucoes).
CREATE VIEW v_premiosPorPagar
AS
SELECT apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice,
       ISNULL(SUM(porPagar.divida), 0) AS totalPremiosPorPagar
FROM apolices
LEFT OUTER JOIN (SELECT v_premiosDivida.IDAgente, v_premiosDivida.IDCompanhia, v_premiosDivida.IDRamo,
                        v_premiosDivida.IDApolice, v_premiosDivida.divida
                 FROM v_premiosDivida
                 LEFT OUTER JOIN recibosDevolucoes ON v_premiosDivida.IDAgente = recibosDevolucoes.IDAgente
                     AND v_premiosDivida.IDCompanhia = recibosDevolucoes.IDCompanhia AND v_premiosDivida.IDRamo = recibosDevolucoes.IDRamo
                     AND v_premiosDivida.IDApolice = recibosDevolucoes.IDApolice AND v_premiosDivida.IDRecibo = recibosDevolucoes.IDRecibo
                 WHERE recibosDevolucoes.IDRecibo IS NULL) porPagar
    ON apolices.IDAgente = porPagar.IDAgente AND apolices.IDCompanhia = porPagar.IDCompanhia
    AND apolices.IDRamo = porPagar.IDRamo AND apolices.IDApolice = porPagar.IDApolice
GROUP BY apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice
