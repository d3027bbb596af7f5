-- estornosIncluirPrestacao: puts one refund into an existing statement of account (Lista.vb
-- miPrestAntiga_Click, "incluir numa prestação antiga", administrator only; ExecuteNonQuery).
-- Changes nothing, and so reports 0 rows ("não foram actualizados": returned or missing), when the
-- statement (agent, company, @PIDPrestacao, @PDirectos) does not exist, the refund does not exist
-- or is of the other kind (directo), was returned to the company, or is already in a statement.
-- Otherwise the refund is archived, leaves the next-statement list and gets its link row.
CREATE PROCEDURE estornosIncluirPrestacao
    @PIDEstorno nvarchar(30),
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
        IF NOT EXISTS (SELECT IDEstorno FROM estornosDevolucoes WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                       AND IDApolice = @PIDApolice AND IDEstorno = @PIDEstorno)
        BEGIN
            IF NOT EXISTS (SELECT IDEstorno FROM estornosPrestacao WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                           AND IDApolice = @PIDApolice AND IDEstorno = @PIDEstorno)
            BEGIN
                IF EXISTS (SELECT IDEstorno FROM estornos WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                               AND IDApolice = @PIDApolice AND IDEstorno = @PIDEstorno
                               AND ISNULL(directo, 0) = @PDirectos)
                BEGIN
                    UPDATE estornos SET arquivado = 1, prestacao = 0
                    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                          AND IDApolice = @PIDApolice AND IDEstorno = @PIDEstorno
                    INSERT INTO estornosPrestacao (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno, IDPrestacao, directos)
                    VALUES (@PIDAgente, @PIDCompanhia, @PIDRamo, @PIDApolice, @PIDEstorno, @PIDPrestacao, @PDirectos)
                END
            END
        END
    END
END
