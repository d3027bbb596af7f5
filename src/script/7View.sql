-- Date of the last collection of each claim receipt that has one (LEFT JOINed by its list).
CREATE VIEW v_sinistrosUltimaCobranca
AS
SELECT IDAgente, IDCompanhia, IDRamo, IDApolice, IDDocumento AS IDSinistro, dtCobranca
FROM v_documentosCobrado
WHERE tipo = 'S'
