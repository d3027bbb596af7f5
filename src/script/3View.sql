-- One row per refund (src/Cadastro.vb INNER JOINs it): divida = premioTotal less what
-- its collections add up to (0 collected when there is none).
CREATE VIEW v_estornosDivida
AS
SELECT estornos.IDAgente, estornos.IDCompanhia, estornos.IDRamo, estornos.IDApolice, estornos.IDEstorno,
       ISNULL(estornos.premioTotal, 0) - ISNULL(v_documentosCobrado.cobrado, 0) AS divida
FROM estornos
LEFT OUTER JOIN v_documentosCobrado ON v_documentosCobrado.tipo = 'E'
    AND estornos.IDAgente = v_documentosCobrado.IDAgente AND estornos.IDCompanhia = v_documentosCobrado.IDCompanhia
    AND estornos.IDRamo = v_documentosCobrado.IDRamo AND estornos.IDApolice = v_documentosCobrado.IDApolice
    AND estornos.IDEstorno = v_documentosCobrado.IDDocumento
