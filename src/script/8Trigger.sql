-- The code never writes estornos.arquivado but reads it (lists, the locked form, the
-- "arquivado = 0" conditions of its updates): a refund held by a statement of account is archived.
-- A row inserted into estornosPrestacao sets the flag; a row deleted clears it again unless
-- estornosDevolucoes and estornosPrestacao still hold that estornos row.
-- (Under MariaDB a statement that inserts into estornosPrestacao while reading estornos, e.g.
-- INSERT INTO estornosPrestacao ... SELECT ... FROM estornos, fails: the trigger may not update a table
-- the statement reads. Insert the rows from VALUES or a variable instead.)
CREATE TRIGGER tr_estornosPrestacao_arquivado ON estornosPrestacao
FOR INSERT, DELETE
AS
UPDATE estornos SET arquivado = 1
FROM estornos INNER JOIN inserted ON estornos.IDAgente = inserted.IDAgente AND estornos.IDCompanhia = inserted.IDCompanhia
    AND estornos.IDRamo = inserted.IDRamo AND estornos.IDApolice = inserted.IDApolice
    AND estornos.IDEstorno = inserted.IDEstorno

UPDATE estornos SET arquivado = 0
FROM estornos INNER JOIN deleted ON estornos.IDAgente = deleted.IDAgente AND estornos.IDCompanhia = deleted.IDCompanhia
    AND estornos.IDRamo = deleted.IDRamo AND estornos.IDApolice = deleted.IDApolice
    AND estornos.IDEstorno = deleted.IDEstorno
WHERE NOT EXISTS (SELECT * FROM estornosDevolucoes
                  WHERE estornosDevolucoes.IDAgente = estornos.IDAgente
                  AND estornosDevolucoes.IDCompanhia = estornos.IDCompanhia
                  AND estornosDevolucoes.IDRamo = estornos.IDRamo
                  AND estornosDevolucoes.IDApolice = estornos.IDApolice
                  AND estornosDevolucoes.IDEstorno = estornos.IDEstorno)
  AND NOT EXISTS (SELECT * FROM estornosPrestacao
                  WHERE estornosPrestacao.IDAgente = estornos.IDAgente
                  AND estornosPrestacao.IDCompanhia = estornos.IDCompanhia
                  AND estornosPrestacao.IDRamo = estornos.IDRamo AND estornosPrestacao.IDApolice = estornos.IDApolice
                  AND estornosPrestacao.IDEstorno = estornos.IDEstorno)
