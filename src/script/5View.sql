-- Date of the last collection of each premium receipt that has one (LEFT JOINed by its list).
CREATE VIEW v_recibosUltimaCobranca
AS
SELECT IDAgente, IDCompanhia, IDRamo, IDApolice, IDDocumento AS IDRecibo, dtCobranca
FROM v_documentosCobrado
WHERE tipo = 'R'
