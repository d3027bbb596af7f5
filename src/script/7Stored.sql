-- recibosRetirarPrestacao: takes one premium receipt out of the statement of account it went into (Lista.vb
-- miPrestAntiga_Click, "retirar da prestação antiga", administrator only; ExecuteNonQuery).
-- Reports 0 rows ("não foram actualizados") when the premium receipt is in no statement or was returned
-- to the company; otherwise its link row goes and it is no longer archived.
CREATE PROCEDURE recibosRetirarPrestacao
    @PIDRecibo nvarchar(30),
    @PIDCompanhia nvarchar(20),
    @PIDAgente nvarchar(20),
    @PIDApolice nvarchar(30),
    @PIDRamo nvarchar(20)
AS
BEGIN
    IF NOT EXISTS (SELECT IDRecibo FROM recibosDevolucoes WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                   AND IDApolice = @PIDApolice AND IDRecibo = @PIDRecibo)
    BEGIN
        IF EXISTS (SELECT IDRecibo FROM recibosPrestacao WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                       AND IDApolice = @PIDApolice AND IDRecibo = @PIDRecibo)
        BEGIN
            UPDATE recibos SET arquivado = 0
            WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                  AND IDApolice = @PIDApolice AND IDRecibo = @PIDRecibo
            DELETE FROM recibosPrestacao
            WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                  AND IDApolice = @PIDApolice AND IDRecibo = @PIDRecibo
        END
    END
END
