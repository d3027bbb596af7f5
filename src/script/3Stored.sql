-- recibosIncluirPrestacao: puts one premium receipt into an existing statement of account (Lista.vb
-- miPrestAntiga_Click, "incluir numa prestação antiga", administrator only; ExecuteNonQuery).
-- Changes nothing, and so reports 0 rows ("não foram actualizados": returned or missing), when the
-- statement (agent, company, @PIDPrestacao, @PDirectos) does not exist, the premium receipt does not exist
-- or is of the other kind (directo), was returned to the company, or is already in a statement.
-- Otherwise the premium receipt is archived, leaves the next-statement list and gets its link row.
CREATE PROCEDURE recibosIncluirPrestacao
    @PIDRecibo nvarchar(30),
    @PIDCompanhia nvarchar(20),
    @PIDAgente nvarchar(20),
    @PIDApolice nvarchar(30),
    @PIDRamo nvarchar(20),
    @PIDPrestacao bigint,
    @PDirectos bit
AS
BEGIN
    IF EXISTS (SELECT IDPrestacao FROM prestacao WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia
               AND IDPrestacao = @PIDPrestacao AND directos = @PDirectos)
    BEGIN
        IF NOT EXISTS (SELECT IDRecibo FROM recibosDevolucoes WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                       AND IDApolice = @PIDApolice AND IDRecibo = @PIDRecibo)
        BEGIN
            IF NOT EXISTS (SELECT IDRecibo FROM recibosPrestacao WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                           AND IDApolice = @PIDApolice AND IDRecibo = @PIDRecibo)
            BEGIN
                IF EXISTS (SELECT IDRecibo FROM recibos WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                               AND IDApolice = @PIDApolice AND IDRecibo = @PIDRecibo
                               AND ISNULL(directo, 0) = @PDirectos)
                BEGIN
                    UPDATE recibos SET arquivado = 1, prestacao = 0
                    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                          AND IDApolice = @PIDApolice AND IDRecibo = @PIDRecibo
                    INSERT INTO recibosPrestacao (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo, IDPrestacao, directos)
                    VALUES (@PIDAgente, @PIDCompanhia, @PIDRamo, @PIDApolice, @PIDRecibo, @PIDPrestacao, @PDirectos)
                END
            END
        END
    END
END
