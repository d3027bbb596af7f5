-- dbo.dtVencimento: next due date of a proposal or policy on or after @dtHoje.
-- The periods last @meses months (duracoes.mesesIntervalo; one year when it is not set). They
-- run from @dtInicio, or, when @acertarPeriodo is 1 ("períodos certos durante o ano"), from
-- 1 January of the year of @dtInicio, so that a quarterly policy falls due on 1 January,
-- 1 April, 1 July and 1 October. @acerto days are then added (acertoVencimento, the user's
-- correction: -1 one day earlier, 2 two days later). Used by v_propostasDtVencimento and
-- v_apolicesDtVencimento.
CREATE FUNCTION dbo.dtVencimento (@dtInicio datetime, @meses int, @acertarPeriodo bit, @acerto int, @dtHoje datetime)
RETURNS datetime
AS
BEGIN
    DECLARE @vencimento datetime
    DECLARE @mesesPassados int
    DECLARE @hoje datetime

    SET @vencimento = NULL
    IF @dtInicio IS NOT NULL
    BEGIN
        IF @meses IS NULL OR @meses <= 0
            SET @meses = 12
        SET @hoje = CAST(FLOOR(CAST(@dtHoje AS FLOAT)) AS DATETIME)
        SET @vencimento = CAST(FLOOR(CAST(@dtInicio AS FLOAT)) AS DATETIME)
        IF @acertarPeriodo = 1
            SET @vencimento = DATEADD(day, 1 - DAY(@vencimento), DATEADD(month, 1 - MONTH(@vencimento), @vencimento))
        IF @vencimento < @hoje
        BEGIN
            SET @mesesPassados = DATEDIFF(month, @vencimento, @hoje)
            SET @mesesPassados = @mesesPassados - (@mesesPassados % @meses)
            SET @vencimento = DATEADD(month, @mesesPassados, @vencimento)
            IF @vencimento < @hoje
                SET @vencimento = DATEADD(month, @meses, @vencimento)
        END
        SET @vencimento = DATEADD(day, ISNULL(@acerto, 0), @vencimento)
    END
    RETURN @vencimento
END
