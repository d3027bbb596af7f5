-- The code never writes sinistros.arquivado but reads it (lists, the locked form, the
-- "arquivado = 0" conditions of its updates): a claim receipt held by a statement of account is archived.
-- A row inserted into sinistrosPrestacao sets the flag; a row deleted clears it again unless
-- sinistrosDevolucoes and sinistrosPrestacao still hold that sinistros row.
-- (Under MariaDB a statement that inserts into sinistrosPrestacao while reading sinistros, e.g.
-- INSERT INTO sinistrosPrestacao ... SELECT ... FROM sinistros, fails: the trigger may not update a table
-- the statement reads. Insert the rows from VALUES or a variable instead.)
CREATE TRIGGER tr_sinistrosPrestacao_arquivado ON sinistrosPrestacao
FOR INSERT, DELETE
AS
UPDATE sinistros SET arquivado = 1
FROM sinistros INNER JOIN inserted ON sinistros.IDAgente = inserted.IDAgente AND sinistros.IDCompanhia = inserted.IDCompanhia
    AND sinistros.IDRamo = inserted.IDRamo AND sinistros.IDApolice = inserted.IDApolice
    AND sinistros.IDSinistro = inserted.IDSinistro

UPDATE sinistros SET arquivado = 0
FROM sinistros INNER JOIN deleted ON sinistros.IDAgente = deleted.IDAgente AND sinistros.IDCompanhia = deleted.IDCompanhia
    AND sinistros.IDRamo = deleted.IDRamo AND sinistros.IDApolice = deleted.IDApolice
    AND sinistros.IDSinistro = deleted.IDSinistro
WHERE NOT EXISTS (SELECT * FROM sinistrosDevolucoes
                  WHERE sinistrosDevolucoes.IDAgente = sinistros.IDAgente
                  AND sinistrosDevolucoes.IDCompanhia = sinistros.IDCompanhia
                  AND sinistrosDevolucoes.IDRamo = sinistros.IDRamo
                  AND sinistrosDevolucoes.IDApolice = sinistros.IDApolice
                  AND sinistrosDevolucoes.IDSinistro = sinistros.IDSinistro)
  AND NOT EXISTS (SELECT * FROM sinistrosPrestacao
                  WHERE sinistrosPrestacao.IDAgente = sinistros.IDAgente
                  AND sinistrosPrestacao.IDCompanhia = sinistros.IDCompanhia
                  AND sinistrosPrestacao.IDRamo = sinistros.IDRamo
                  AND sinistrosPrestacao.IDApolice = sinistros.IDApolice
                  AND sinistrosPrestacao.IDSinistro = sinistros.IDSinistro)
