-- colaboradores_select: loads the collaborator form (fichas/FichaColaborador.vb mChamarFicha,
-- ExecuteReader, two result sets).
-- Result set 0: the collaborator (no row when he does not exist), read by preencherControlos
-- (IDColaborador, IDTipoColaborador/tipoColaboradorNome, dtCriacao, nome, morada, localidade,
-- codPostal, telefone, telemovel, fax, contribuinte, www, mail, administrador, activo,
-- registarAccoes, password, observacoes, campo1-3) and actualizaUltimaAccao (utilizador,
-- dtAlteracao). Dates and flags are read with GetDateTime/GetBoolean, so they are never NULL.
-- Result set 1: every group (IDGrupo, nome) with grupoPertence not NULL where he is a member.
CREATE PROCEDURE colaboradores_select
    @PIDColaborador nvarchar(20)
AS
BEGIN
    SELECT colaboradores.IDColaborador, colaboradores.IDTipoColaborador,
           colaboradoresTipos.nome AS tipoColaboradorNome,
           ISNULL(colaboradores.dtCriacao, GETDATE()) AS dtCriacao, colaboradores.nome,
           colaboradores.morada, colaboradores.localidade, colaboradores.codPostal, colaboradores.telefone,
           colaboradores.telemovel, colaboradores.fax, colaboradores.contribuinte, colaboradores.www,
           colaboradores.mail, colaboradores.administrador, colaboradores.activo,
           colaboradores.registarAccoes, colaboradores.password, colaboradores.observacoes,
           colaboradores.campo1, colaboradores.campo2, colaboradores.campo3, colaboradores.utilizador,
           ISNULL(colaboradores.dtAlteracao, GETDATE()) AS dtAlteracao
    FROM colaboradores
    LEFT OUTER JOIN colaboradoresTipos ON colaboradores.IDTipoColaborador = colaboradoresTipos.IDTipoColaborador
    WHERE colaboradores.IDColaborador = @PIDColaborador

    SELECT grupos.IDGrupo, grupos.nome, colaboradoresGrupos.IDGrupo AS grupoPertence
    FROM grupos
    LEFT OUTER JOIN colaboradoresGrupos ON grupos.IDGrupo = colaboradoresGrupos.IDGrupo
        AND colaboradoresGrupos.IDColaborador = @PIDColaborador
    ORDER BY grupos.nome
END
