-- One row per claim receipt (src/Cadastro.vb INNER JOINs it): divida = premioTotal less what
-- its collections add up to (0 collected when there is none).
CREATE VIEW v_sinistrosDivida
AS
SELECT sinistros.IDAgente, sinistros.IDCompanhia, sinistros.IDRamo, sinistros.IDApolice, sinistros.IDSinistro,
       ISNULL(sinistros.premioTotal, 0) - ISNULL(v_documentosCobrado.cobrado, 0) AS divida
FROM sinistros
LEFT OUTER JOIN v_documentosCobrado ON v_documentosCobrado.tipo = 'S'
    AND sinistros.IDAgente = v_documentosCobrado.IDAgente AND sinistros.IDCompanhia = v_documentosCobrado.IDCompanhia
    AND sinistros.IDRamo = v_documentosCobrado.IDRamo AND sinistros.IDApolice = v_documentosCobrado.IDApolice
    AND sinistros.IDSinistro = v_documentosCobrado.IDDocumento
