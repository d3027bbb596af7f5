-- The code never writes recibos.arquivado but reads it (lists, the locked form, the
-- "arquivado = 0" conditions of its updates): a premium receipt returned to the company is archived.
-- A row inserted into recibosDevolucoes sets the flag; a row deleted clears it again unless
-- recibosDevolucoes and recibosPrestacao still hold that recibos row.
-- (Under MariaDB a statement that inserts into recibosDevolucoes while reading recibos, e.g.
-- INSERT INTO recibosDevolucoes ... SELECT ... FROM recibos, fails: the trigger may not update a table
-- the statement reads. Insert the rows from VALUES or a variable instead.)
CREATE TRIGGER tr_recibosDevolucoes_arquivado ON recibosDevolucoes
FOR INSERT, DELETE
AS
UPDATE recibos SET arquivado = 1
FROM recibos INNER JOIN inserted ON recibos.IDAgente = inserted.IDAgente AND recibos.IDCompanhia = inserted.IDCompanhia
    AND recibos.IDRamo = inserted.IDRamo AND recibos.IDApolice = inserted.IDApolice
    AND recibos.IDRecibo = inserted.IDRecibo

UPDATE recibos SET arquivado = 0
FROM recibos INNER JOIN deleted ON recibos.IDAgente = deleted.IDAgente AND recibos.IDCompanhia = deleted.IDCompanhia
    AND recibos.IDRamo = deleted.IDRamo AND recibos.IDApolice = deleted.IDApolice
    AND recibos.IDRecibo = deleted.IDRecibo
WHERE NOT EXISTS (SELECT * FROM recibosDevolucoes
                  WHERE recibosDevolucoes.IDAgente = recibos.IDAgente
                  AND recibosDevolucoes.IDCompanhia = recibos.IDCompanhia
                  AND recibosDevolucoes.IDRamo = recibos.IDRamo AND recibosDevolucoes.IDApolice = recibos.IDApolice
                  AND recibosDevolucoes.IDRecibo = recibos.IDRecibo)
  AND NOT EXISTS (SELECT * FROM recibosPrestacao
                  WHERE recibosPrestacao.IDAgente = recibos.IDAgente
                  AND recibosPrestacao.IDCompanhia = recibos.IDCompanhia AND recibosPrestacao.IDRamo = recibos.IDRamo
                  AND recibosPrestacao.IDApolice = recibos.IDApolice AND recibosPrestacao.IDRecibo = recibos.IDRecibo)
