-- One row per creditor: propostasTotais = how many proposals name it (propostas.IDCredor).
CREATE VIEW v_credoresPropostasTotais
AS
SELECT credores.IDAgente, credores.IDCredor, COUNT(propostas.IDProposta) AS propostasTotais
FROM credores
LEFT OUTER JOIN propostas ON credores.IDAgente = propostas.IDAgente AND credores.IDCredor = propostas.IDCredor
GROUP BY credores.IDAgente, credores.IDCredor
