-- One row per policy: totalSinistrosPorPagar = what is still owed on its claim receipts
-- (v_sinistrosDivida), leaving out those returned to the company (sinistrosDevolucoes).
CREATE VIEW v_sinistrosPorPagar
AS
SELECT apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice,
       ISNULL(SUM(porPagar.divida), 0) AS totalSinistrosPorPagar
FROM apolices
LEFT OUTER JOIN (SELECT v_sinistrosDivida.IDAgente, v_sinistrosDivida.IDCompanhia, v_sinistrosDivida.IDRamo,
                        v_sinistrosDivida.IDApolice, v_sinistrosDivida.divida
                 FROM v_sinistrosDivida
                 LEFT OUTER JOIN sinistrosDevolucoes ON v_sinistrosDivida.IDAgente = sinistrosDevolucoes.IDAgente
                     AND v_sinistrosDivida.IDCompanhia = sinistrosDevolucoes.IDCompanhia AND v_sinistrosDivida.IDRamo = sinistrosDevolucoes.IDRamo
                     AND v_sinistrosDivida.IDApolice = sinistrosDevolucoes.IDApolice AND v_sinistrosDivida.IDSinistro = sinistrosDevolucoes.IDSinistro
                 WHERE sinistrosDevolucoes.IDSinistro IS NULL) porPagar
    ON apolices.IDAgente = porPagar.IDAgente AND apolices.IDCompanhia = porPagar.IDCompanhia
    AND apolices.IDRamo = porPagar.IDRamo AND apolices.IDApolice = porPagar.IDApolice
GROUP BY apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice
