-- One row per premium receipt (src/Cadastro.vb INNER JOINs it): divida = premioTotal less what
-- its collections add up to (0 collected when there is none).
CREATE VIEW v_premiosDivida
AS
SELECT recibos.IDAgente, recibos.IDCompanhia, recibos.IDRamo, recibos.IDApolice, recibos.IDRecibo,
       ISNULL(recibos.premioTotal, 0) - ISNULL(v_documentosCobrado.cobrado, 0) AS divida
FROM recibos
LEFT OUTER JOIN v_documentosCobrado ON v_documentosCobrado.tipo = 'R'
    AND recibos.IDAgente = v_documentosCobrado.IDAgente AND recibos.IDCompanhia = v_documentosCobrado.IDCompanhia
    AND recibos.IDRamo = v_documentosCobrado.IDRamo AND recibos.IDApolice = v_documentosCobrado.IDApolice
    AND recibos.IDRecibo = v_documentosCobrado.IDDocumento
