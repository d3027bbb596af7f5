-- recibosCompanhiasInsert: a new commission receipt to a company (ReciboCompanhia.vb gravar,
-- ExecuteNonQuery with pMostraRegistosAfectos: the insert reports 1 row). The number is the
-- agent's next one (MAX + 1, 1 for the first) whatever the form proposed, and goes back in
-- @PIDRecibo; the form warns when it differs. nome keeps the collaborator's name (the list of
-- company receipts shows it).
CREATE PROCEDURE recibosCompanhiasInsert
    @PIDAgente nvarchar(20),
    @PIDRecibo bigint OUTPUT,
    @PIDCompanhia nvarchar(20),
    @PdtRecibo datetime,
    @Pproveniente ntext,
    @Pextenso nvarchar(500),
    @Piliquido float,
    @PimpostoSelo float,
    @Pirs float,
    @Pobservacoes ntext,
    @PIDColaborador nvarchar(20),
    @Pnulo bit,
    @Putilizador nvarchar(50),
    @PdtAlteracao datetime
AS
BEGIN
    DECLARE @vNome nvarchar(100)

    SELECT @PIDRecibo = ISNULL(MAX(IDRecibo), 0) + 1 FROM recibosCompanhias WHERE IDAgente = @PIDAgente
    SELECT @vNome = MAX(nome) FROM colaboradores WHERE IDColaborador = @PIDColaborador

    INSERT INTO recibosCompanhias (IDAgente, IDRecibo, IDCompanhia, dtRecibo, proveniente, extenso,
        iliquido, impostoSelo, irs, nulo, observacoes, IDColaborador, nome, utilizador, dtAlteracao)
    VALUES (@PIDAgente, @PIDRecibo, @PIDCompanhia, @PdtRecibo, @Pproveniente, @Pextenso,
        @Piliquido, @PimpostoSelo, @Pirs, ISNULL(@Pnulo, 0), @Pobservacoes, @PIDColaborador, @vNome,
        @Putilizador, @PdtAlteracao)
END
