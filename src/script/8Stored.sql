-- estornosRetirarPrestacao: takes one refund out of the statement of account it went into (Lista.vb
-- miPrestAntiga_Click, "retirar da prestação antiga", administrator only; ExecuteNonQuery).
-- Reports 0 rows ("não foram actualizados") when the refund is in no statement or was returned
-- to the company; otherwise its link row goes and it is no longer archived.
CREATE PROCEDURE estornosRetirarPrestacao
    @PIDEstorno nvarchar(30),
    @PIDCompanhia nvarchar(20),
    @PIDAgente nvarchar(20),
    @PIDApolice nvarchar(30),
    @PIDRamo nvarchar(20)
AS
BEGIN
    IF NOT EXISTS (SELECT IDEstorno FROM estornosDevolucoes WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                   AND IDApolice = @PIDApolice AND IDEstorno = @PIDEstorno)
    BEGIN
        IF EXISTS (SELECT IDEstorno FROM estornosPrestacao WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                       AND IDApolice = @PIDApolice AND IDEstorno = @PIDEstorno)
        BEGIN
            UPDATE estornos SET arquivado = 0
            WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                  AND IDApolice = @PIDApolice AND IDEstorno = @PIDEstorno
            DELETE FROM estornosPrestacao
            WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                  AND IDApolice = @PIDApolice AND IDEstorno = @PIDEstorno
        END
    END
END
