-- caixasRetirarPrestacao: takes one cash entry out of the statement of account it went into
-- (Lista.vb miPrestAntiga_Click, administrator only; ExecuteNonQuery). @PIDCaixa comes as text.
-- Reports 0 rows when the entry is in no statement; otherwise its link row goes and it is no
-- longer archived.
CREATE PROCEDURE caixasRetirarPrestacao
    @PIDCaixa nvarchar(30),
    @PIDCompanhia nvarchar(20),
    @PIDAgente nvarchar(20)
AS
BEGIN
    IF EXISTS (SELECT IDCaixa FROM caixaPrestacao WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDCaixa = @PIDCaixa)
    BEGIN
        UPDATE caixa SET arquivado = 0
        WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDCaixa = @PIDCaixa
        DELETE FROM caixaPrestacao
        WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDCaixa = @PIDCaixa
    END
END
