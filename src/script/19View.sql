-- One row per claim report: sinistrosTotais = how many claim receipts name it
-- (sinistros.IDParticipacao on the same policy).
CREATE VIEW v_participacoesSinistrosTotais
AS
SELECT participacoes.IDAgente, participacoes.IDCompanhia, participacoes.IDRamo, participacoes.IDApolice,
       participacoes.IDParticipacao, COUNT(sinistros.IDSinistro) AS sinistrosTotais
FROM participacoes
LEFT OUTER JOIN sinistros ON participacoes.IDAgente = sinistros.IDAgente AND participacoes.IDCompanhia = sinistros.IDCompanhia
    AND participacoes.IDRamo = sinistros.IDRamo AND participacoes.IDApolice = sinistros.IDApolice
    AND participacoes.IDParticipacao = sinistros.IDParticipacao
GROUP BY participacoes.IDAgente, participacoes.IDCompanhia, participacoes.IDRamo, participacoes.IDApolice,
    participacoes.IDParticipacao
