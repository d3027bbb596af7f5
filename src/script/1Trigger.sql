-- The code never writes propostas.arquivado but reads it (lists, the locked form, the
-- "arquivado = 0" conditions of its updates): an approved proposal is archived.
-- A row inserted into propostasAprovacoes sets the flag; a row deleted clears it again unless
-- propostasAprovacoes and propostasReprovacoes still hold that propostas row.
-- (Under MariaDB a statement that inserts into propostasAprovacoes while reading propostas, e.g.
-- INSERT INTO propostasAprovacoes ... SELECT ... FROM propostas, fails: the trigger may not update a table
-- the statement reads. Insert the rows from VALUES or a variable instead.)
CREATE TRIGGER tr_propostasAprovacoes_arquivado ON propostasAprovacoes
FOR INSERT, DELETE
AS
UPDATE propostas SET arquivado = 1
FROM propostas INNER JOIN inserted ON propostas.IDAgente = inserted.IDAgente AND propostas.IDCompanhia = inserted.IDCompanhia
    AND propostas.IDRamo = inserted.IDRamo AND propostas.IDProposta = inserted.IDProposta

UPDATE propostas SET arquivado = 0
FROM propostas INNER JOIN deleted ON propostas.IDAgente = deleted.IDAgente AND propostas.IDCompanhia = deleted.IDCompanhia
    AND propostas.IDRamo = deleted.IDRamo AND propostas.IDProposta = deleted.IDProposta
WHERE NOT EXISTS (SELECT * FROM propostasAprovacoes
                  WHERE propostasAprovacoes.IDAgente = propostas.IDAgente
                  AND propostasAprovacoes.IDCompanhia = propostas.IDCompanhia
                  AND propostasAprovacoes.IDRamo = propostas.IDRamo
                  AND propostasAprovacoes.IDProposta = propostas.IDProposta)
  AND NOT EXISTS (SELECT * FROM propostasReprovacoes
                  WHERE propostasReprovacoes.IDAgente = propostas.IDAgente
                  AND propostasReprovacoes.IDCompanhia = propostas.IDCompanhia
                  AND propostasReprovacoes.IDRamo = propostas.IDRamo
                  AND propostasReprovacoes.IDProposta = propostas.IDProposta)
