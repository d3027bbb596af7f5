-- Helper view: what was collected on each premium receipt (tipo 'R'), refund ('E') and claim
-- receipt ('S'): the sum of its collections, the date of the last one and how many there are.
-- The *Divida and *UltimaCobranca views read it.
CREATE VIEW v_documentosCobrado
AS
SELECT 'R' AS tipo, IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo AS IDDocumento,
       SUM(valor) AS cobrado, MAX(dtCobranca) AS dtCobranca, COUNT(*) AS cobrancas
FROM recibosCobrancas
GROUP BY IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo
UNION ALL
SELECT 'E' AS tipo, IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno AS IDDocumento,
       SUM(valor) AS cobrado, MAX(dtCobranca) AS dtCobranca, COUNT(*) AS cobrancas
FROM estornosCobrancas
GROUP BY IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno
UNION ALL
SELECT 'S' AS tipo, IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro AS IDDocumento,
       SUM(valor) AS cobrado, MAX(dtCobranca) AS dtCobranca, COUNT(*) AS cobrancas
FROM sinistrosCobrancas
GROUP BY IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro
