-- One row per policy holder (INNER JOINed by its list): idade = age today, diaAniversario =
-- this year's birthday (both NULL without dtNascimento).
CREATE VIEW v_entidadesAniversarios
AS
SELECT IDAgente, IDEntidade,
       dbo.idade(dtNascimento, GETDATE()) AS idade,
       dbo.diaAniversario(dtNascimento, GETDATE()) AS diaAniversario
FROM entidades
