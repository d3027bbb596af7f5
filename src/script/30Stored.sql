-- colaboradores_update: saves an existing collaborator (fichas/FichaColaborador.vb gravar, in a
-- transaction followed by the rewrite of his colaboradoresGrupos rows; only errors are read).
-- Every field is written as the form sends it; the password box holds the stored password
-- unless the user changed it, and an empty one (NULL) means no password.
CREATE PROCEDURE colaboradores_update
    @PIDColaborador nvarchar(20),
    @PIDTipoColaborador nvarchar(10),
    @PdtCriacao datetime,
    @Pnome nvarchar(100),
    @Pmorada nvarchar(100),
    @Plocalidade nvarchar(50),
    @PcodPostal nvarchar(50),
    @Ptelefone nvarchar(20),
    @Ptelemovel nvarchar(20),
    @Pfax nvarchar(20),
    @Pcontribuinte bigint,
    @Pwww nvarchar(100),
    @Pmail nvarchar(100),
    @Padministrador bit,
    @Pactivo bit,
    @PregistarAccoes bit,
    @Ppassword nvarchar(50),
    @Pobservacoes nvarchar(500),
    @Pcampo1 nvarchar(50),
    @Pcampo2 nvarchar(50),
    @Pcampo3 nvarchar(50),
    @Putilizador nvarchar(50),
    @PdtAlteracao datetime
AS
BEGIN
    UPDATE colaboradores SET IDTipoColaborador = @PIDTipoColaborador, dtCriacao = @PdtCriacao,
        nome = @Pnome, morada = @Pmorada, localidade = @Plocalidade, codPostal = @PcodPostal,
        telefone = @Ptelefone, telemovel = @Ptelemovel, fax = @Pfax, contribuinte = @Pcontribuinte,
        www = @Pwww, mail = @Pmail, administrador = @Padministrador, activo = @Pactivo,
        registarAccoes = @PregistarAccoes, password = @Ppassword, observacoes = @Pobservacoes,
        campo1 = @Pcampo1, campo2 = @Pcampo2, campo3 = @Pcampo3, utilizador = @Putilizador,
        dtAlteracao = @PdtAlteracao
    WHERE IDColaborador = @PIDColaborador
END
