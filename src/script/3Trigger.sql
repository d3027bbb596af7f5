-- The code never writes apolices.arquivado but reads it (lists, the locked form, the
-- "arquivado = 0" conditions of its updates): a rescinded policy is archived.
-- A row inserted into apolicesRescisoes sets the flag; a row deleted clears it again unless
-- apolicesRescisoes still hold that apolices row.
-- (Under MariaDB a statement that inserts into apolicesRescisoes while reading apolices, e.g.
-- INSERT INTO apolicesRescisoes ... SELECT ... FROM apolices, fails: the trigger may not update a table
-- the statement reads. Insert the rows from VALUES or a variable instead.)
CREATE TRIGGER tr_apolicesRescisoes_arquivado ON apolicesRescisoes
FOR INSERT, DELETE
AS
UPDATE apolices SET arquivado = 1
FROM apolices INNER JOIN inserted ON apolices.IDAgente = inserted.IDAgente AND apolices.IDCompanhia = inserted.IDCompanhia
    AND apolices.IDRamo = inserted.IDRamo AND apolices.IDApolice = inserted.IDApolice

UPDATE apolices SET arquivado = 0
FROM apolices INNER JOIN deleted ON apolices.IDAgente = deleted.IDAgente AND apolices.IDCompanhia = deleted.IDCompanhia
    AND apolices.IDRamo = deleted.IDRamo AND apolices.IDApolice = deleted.IDApolice
WHERE NOT EXISTS (SELECT * FROM apolicesRescisoes
                  WHERE apolicesRescisoes.IDAgente = apolices.IDAgente
                  AND apolicesRescisoes.IDCompanhia = apolices.IDCompanhia
                  AND apolicesRescisoes.IDRamo = apolices.IDRamo AND apolicesRescisoes.IDApolice = apolices.IDApolice)
