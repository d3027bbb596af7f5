-- The code never writes caixa.arquivado but reads it (lists, the locked form, the
-- "arquivado = 0" conditions of its updates): a cash entry held by a statement of account is archived.
-- A row inserted into caixaPrestacao sets the flag; a row deleted clears it again unless
-- caixaPrestacao still hold that caixa row.
-- (Under MariaDB a statement that inserts into caixaPrestacao while reading caixa, e.g.
-- INSERT INTO caixaPrestacao ... SELECT ... FROM caixa, fails: the trigger may not update a table
-- the statement reads. Insert the rows from VALUES or a variable instead.)
CREATE TRIGGER tr_caixaPrestacao_arquivado ON caixaPrestacao
FOR INSERT, DELETE
AS
UPDATE caixa SET arquivado = 1
FROM caixa INNER JOIN inserted ON caixa.IDAgente = inserted.IDAgente AND caixa.IDCompanhia = inserted.IDCompanhia
    AND caixa.IDCaixa = inserted.IDCaixa

UPDATE caixa SET arquivado = 0
FROM caixa INNER JOIN deleted ON caixa.IDAgente = deleted.IDAgente AND caixa.IDCompanhia = deleted.IDCompanhia
    AND caixa.IDCaixa = deleted.IDCaixa
WHERE NOT EXISTS (SELECT * FROM caixaPrestacao
                  WHERE caixaPrestacao.IDAgente = caixa.IDAgente AND caixaPrestacao.IDCompanhia = caixa.IDCompanhia
                  AND caixaPrestacao.IDCaixa = caixa.IDCaixa)
