-- dbo.campoNumerico: 1 when the text is made of digits only (1 to 18 of them, so that it fits a
-- bigint), else 0. FichaEntidade and ImportarCompanhia use it to find the next numeric IDEntidade:
-- ISNULL(MAX(CAST(IDEntidade AS bigint)) + 1, 1) ... WHERE dbo.campoNumerico(IDEntidade) = 1
CREATE FUNCTION dbo.campoNumerico (@texto nvarchar(50))
RETURNS int
AS
BEGIN
    DECLARE @resultado int
    DECLARE @posicao int
    DECLARE @tamanho int
    DECLARE @caracter nvarchar(1)

    SET @resultado = 0
    SET @tamanho = ISNULL(LEN(@texto), 0)
    IF @tamanho > 0 AND @tamanho <= 18
    BEGIN
        SET @resultado = 1
        SET @posicao = 1
        WHILE @posicao <= @tamanho
        BEGIN
            SET @caracter = SUBSTRING(@texto, @posicao, 1)
            IF @caracter < N'0' OR @caracter > N'9'
                SET @resultado = 0
            SET @posicao = @posicao + 1
        END
    END
    RETURN @resultado
END
