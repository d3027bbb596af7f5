-- colaboradores_delete: deletes a collaborator and his group memberships (IDsColaboradores.vb
-- mConfigurarApagar, run by Funcoes.apagaRegistoGeral and Lista.vb in a transaction with
-- pMostraRegistosAfectos: a missing collaborator reports 0 rows, "registo já não existe").
CREATE PROCEDURE colaboradores_delete
    @PIDColaborador nvarchar(20)
AS
BEGIN
    DELETE FROM colaboradoresGrupos WHERE IDColaborador = @PIDColaborador
    DELETE FROM colaboradores WHERE IDColaborador = @PIDColaborador
END
