-- One row per policy (src/Cadastro.vb INNER JOINs it): DtVencimento = its next due date on or
-- after today, from dtInicio, the months of its duration (duracoes.mesesIntervalo),
-- acertarPeriodo and acertoVencimento (dbo.dtVencimento).
CREATE VIEW v_apolicesDtVencimento
AS
SELECT apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice,
       dbo.dtVencimento(apolices.dtInicio, duracoes.mesesIntervalo, apolices.acertarPeriodo, apolices.acertoVencimento, GETDATE()) AS DtVencimento
FROM apolices
LEFT OUTER JOIN duracoes ON apolices.IDDuracao = duracoes.IDDuracao
