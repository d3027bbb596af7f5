-- filtros_select: a list window's filter (filtroUso.vb mLerFiltro, SqlDataAdapter.Fill).
-- @PIDFiltro NULL asks for the window's initial filter (filtros.inicial = 1 for @Pjanela); a
-- user's initial filter comes before a system one ("Restaurar filtros" may leave both marked).
-- Result set 0: nome, IDFiltro (no row = no filter, the window opens unfiltered).
-- Result set 1: the filter's lines IDCampo, IDOperador, texto, IDOrdem, ou in grid order.
CREATE PROCEDURE filtros_select
    @PIDFiltro bigint,
    @Pjanela int
AS
BEGIN
    DECLARE @vIDFiltro bigint

    SET @vIDFiltro = @PIDFiltro
    IF @vIDFiltro IS NULL
    BEGIN
        SELECT @vIDFiltro = MAX(IDFiltro) FROM filtros
        WHERE janela = @Pjanela AND inicial = 1 AND (sistema = 0 OR sistema IS NULL)
        IF @vIDFiltro IS NULL
            SELECT @vIDFiltro = MAX(IDFiltro) FROM filtros WHERE janela = @Pjanela AND inicial = 1
    END

    SELECT nome, IDFiltro FROM filtros WHERE IDFiltro = @vIDFiltro

    SELECT IDCampo, IDOperador, texto, IDOrdem, ou FROM filtrosConteudo
    WHERE IDFiltro = @vIDFiltro
    ORDER BY importancia
END
