-- One row per policy: participacoesTotais = how many claim reports it has.
CREATE VIEW v_apolicesParticipacoesTotais
AS
SELECT apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice,
       COUNT(participacoes.IDParticipacao) AS participacoesTotais
FROM apolices
LEFT OUTER JOIN participacoes ON apolices.IDAgente = participacoes.IDAgente AND apolices.IDCompanhia = participacoes.IDCompanhia
    AND apolices.IDRamo = participacoes.IDRamo AND apolices.IDApolice = participacoes.IDApolice
GROUP BY apolices.IDAgente, apolices.IDCompanhia, apolices.IDRamo, apolices.IDApolice
