-- sinistrosRetirarPrestacao: takes one claim receipt out of the statement of account it went into (Lista.vb
-- miPrestAntiga_Click, "retirar da prestação antiga", administrator only; ExecuteNonQuery).
-- Reports 0 rows ("não foram actualizados") when the claim receipt is in no statement or was returned
-- to the company; otherwise its link row goes and it is no longer archived.
CREATE PROCEDURE sinistrosRetirarPrestacao
    @PIDSinistro nvarchar(30),
    @PIDCompanhia nvarchar(20),
    @PIDAgente nvarchar(20),
    @PIDApolice nvarchar(30),
    @PIDRamo nvarchar(20)
AS
BEGIN
    IF NOT EXISTS (SELECT IDSinistro FROM sinistrosDevolucoes WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                   AND IDApolice = @PIDApolice AND IDSinistro = @PIDSinistro)
    BEGIN
        IF EXISTS (SELECT IDSinistro FROM sinistrosPrestacao WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                       AND IDApolice = @PIDApolice AND IDSinistro = @PIDSinistro)
        BEGIN
            UPDATE sinistros SET arquivado = 0
            WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                  AND IDApolice = @PIDApolice AND IDSinistro = @PIDSinistro
            DELETE FROM sinistrosPrestacao
            WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
                  AND IDApolice = @PIDApolice AND IDSinistro = @PIDSinistro
        END
    END
END
