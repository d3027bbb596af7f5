-- caixasIncluirPrestacao: puts one cash entry into an existing statement of account (Lista.vb
-- miPrestAntiga_Click, administrator only; ExecuteNonQuery). @PIDCaixa comes as text.
-- Changes nothing (0 rows, "não foram actualizados") when the statement (agent, company,
-- @PIDPrestacao, @PDirectos) does not exist, the entry does not exist or is of the other kind
-- (directo), or it is already in a statement. Otherwise the entry is archived, leaves the
-- next-statement list and gets its link row.
CREATE PROCEDURE caixasIncluirPrestacao
    @PIDCaixa nvarchar(30),
    @PIDCompanhia nvarchar(20),
    @PIDAgente nvarchar(20),
    @PIDPrestacao bigint,
    @PDirectos bit
AS
BEGIN
    IF EXISTS (SELECT IDPrestacao FROM prestacao WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia
               AND IDPrestacao = @PIDPrestacao AND directos = @PDirectos)
    BEGIN
        IF NOT EXISTS (SELECT IDCaixa FROM caixaPrestacao WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDCaixa = @PIDCaixa)
        BEGIN
            IF EXISTS (SELECT IDCaixa FROM caixa WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDCaixa = @PIDCaixa
                       AND ISNULL(directo, 0) = @PDirectos)
            BEGIN
                UPDATE caixa SET arquivado = 1, prestacao = 0
                WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDCaixa = @PIDCaixa
                INSERT INTO caixaPrestacao (IDAgente, IDCompanhia, IDCaixa, IDPrestacao, directos)
                VALUES (@PIDAgente, @PIDCompanhia, CAST(@PIDCaixa AS bigint), @PIDPrestacao, @PDirectos)
            END
        END
    END
END
