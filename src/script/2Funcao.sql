-- dbo.idade: age in whole years on @dtHoje of someone born on @dtNascimento (NULL when the
-- birth date is unknown). Used by v_entidadesAniversarios and v_sinistradosAniversarios.
CREATE FUNCTION dbo.idade (@dtNascimento datetime, @dtHoje datetime)
RETURNS int
AS
BEGIN
    DECLARE @anos int

    SET @anos = NULL
    IF @dtNascimento IS NOT NULL
    BEGIN
        SET @anos = YEAR(@dtHoje) - YEAR(@dtNascimento)
        IF DATEADD(year, @anos, @dtNascimento) > @dtHoje
            SET @anos = @anos - 1
    END
    RETURN @anos
END
