-- ramos_copiarComp: copies a ramo, with the same code, to another company of the agent
-- (MudarRamo.vb, "copiar para outra companhia"; ExecuteNonQuery, only errors are read). Only the
-- ramo's own data is copied (created today); a ramo already there stops it with the key error.
CREATE PROCEDURE ramos_copiarComp
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @PIDRamo nvarchar(20),
    @PIDNovaCompanhia nvarchar(20)
AS
BEGIN
    INSERT INTO ramos (IDAgente, IDCompanhia, IDRamo, dtCriacao, nome, descricao, descricao1, descricao2,
        descricao3, outros1, outros2, outros3, impostoSelo, campo1, campo2, campo3,
        utilizador, dtAlteracao)
    SELECT IDAgente, @PIDNovaCompanhia, IDRamo,
           CAST(FLOOR(CAST(GETDATE() AS FLOAT)) AS DATETIME), nome, descricao, descricao1,
           descricao2, descricao3, outros1, outros2, outros3, impostoSelo, campo1, campo2,
           campo3, utilizador, GETDATE()
    FROM ramos
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
END
