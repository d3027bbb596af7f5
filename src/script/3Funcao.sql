-- dbo.diaAniversario: the birthday of someone born on @dtNascimento in the year of @dtHoje
-- (29 February falls on 28 February in other years). Used by the *Aniversarios views, whose
-- lists filter on it ("Dia aniversário").
CREATE FUNCTION dbo.diaAniversario (@dtNascimento datetime, @dtHoje datetime)
RETURNS datetime
AS
BEGIN
    DECLARE @dia datetime

    SET @dia = NULL
    IF @dtNascimento IS NOT NULL
        SET @dia = DATEADD(year, YEAR(@dtHoje) - YEAR(@dtNascimento), @dtNascimento)
    RETURN @dia
END
