-- One row per creditor: participacoesTotais = how many claim reports it has (through the policies that name the creditor).
CREATE VIEW v_credoresParticipacoesTotais
AS
SELECT credores.IDAgente, credores.IDCredor, COUNT(participacoes.IDParticipacao) AS participacoesTotais
FROM credores
LEFT OUTER JOIN apolices ON credores.IDAgente = apolices.IDAgente AND credores.IDCredor = apolices.IDCredor
LEFT OUTER JOIN participacoes ON apolices.IDAgente = participacoes.IDAgente AND apolices.IDCompanhia = participacoes.IDCompanhia AND apolices.IDRamo = participacoes.IDRamo AND apolices.IDApolice = participacoes.IDApolice
GROUP BY credores.IDAgente, credores.IDCredor
