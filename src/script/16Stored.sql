-- ramos_duplicar: copies a ramo to a new code in the same company (MudarRamo.vb, "duplicar";
-- ExecuteNonQuery, only errors are read). Only the ramo's own data is copied (created today);
-- a code already in use stops it with the key error.
CREATE PROCEDURE ramos_duplicar
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @PIDRamo nvarchar(20),
    @PIDNovoRamo nvarchar(20)
AS
BEGIN
    INSERT INTO ramos (IDAgente, IDCompanhia, IDRamo, dtCriacao, nome, descricao, descricao1, descricao2,
        descricao3, outros1, outros2, outros3, impostoSelo, campo1, campo2, campo3,
        utilizador, dtAlteracao)
    SELECT IDAgente, IDCompanhia, @PIDNovoRamo,
           CAST(FLOOR(CAST(GETDATE() AS FLOAT)) AS DATETIME), nome, descricao, descricao1,
           descricao2, descricao3, outros1, outros2, outros3, impostoSelo, campo1, campo2,
           campo3, utilizador, GETDATE()
    FROM ramos
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
END
