-- Date of the last collection of each refund that has one (LEFT JOINed by its list).
CREATE VIEW v_estornosUltimaCobranca
AS
SELECT IDAgente, IDCompanhia, IDRamo, IDApolice, IDDocumento AS IDEstorno, dtCobranca
FROM v_documentosCobrado
WHERE tipo = 'E'
