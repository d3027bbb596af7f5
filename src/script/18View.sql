-- One row per proposal (src/Cadastro.vb INNER JOINs it): DtVencimento = its next due date on or
-- after today, from dtInicio, the months of its duration (duracoes.mesesIntervalo),
-- acertarPeriodo and acertoVencimento (dbo.dtVencimento).
CREATE VIEW v_propostasDtVencimento
AS
SELECT propostas.IDAgente, propostas.IDCompanhia, propostas.IDRamo, propostas.IDProposta,
       dbo.dtVencimento(propostas.dtInicio, duracoes.mesesIntervalo, propostas.acertarPeriodo, propostas.acertoVencimento, GETDATE()) AS DtVencimento
FROM propostas
LEFT OUTER JOIN duracoes ON propostas.IDDuracao = duracoes.IDDuracao
