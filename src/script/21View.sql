-- One row per injured party (INNER JOINed by its list): idade = age today, diaAniversario =
-- this year's birthday (both NULL without dtNascimento).
CREATE VIEW v_sinistradosAniversarios
AS
SELECT IDAgente, IDSinistrado,
       dbo.idade(dtNascimento, GETDATE()) AS idade,
       dbo.diaAniversario(dtNascimento, GETDATE()) AS diaAniversario
FROM sinistrados
