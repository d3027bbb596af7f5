-- caixaInsert: a new cash entry (fichas/Caixa.vb gravar, ExecuteNonQuery with
-- pMostraRegistosAfectos inside the transaction that then saves its documents: the insert
-- reports 1 row). The number is the next one for the agent and company (MAX + 1, 1 for the
-- first) whatever the form proposed, and goes back in @PIDCaixa; the form warns when it differs.
CREATE PROCEDURE caixaInsert
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @PIDCaixa bigint OUTPUT,
    @PdtCaixa smalldatetime,
    @Pdescricao varchar(500),
    @PIDTipoCaixa varchar(10),
    @PnumeroDoc varchar(50),
    @PdtDoc smalldatetime,
    @Pdebito money,
    @Pcredito money,
    @Pirs bit,
    @Pprestacao bit,
    @PaparecePrestacao bit,
    @Pdirecto bit,
    @Pcampo1 varchar(50),
    @Pcampo2 varchar(50),
    @Pcampo3 varchar(50),
    @Pobservacoes text,
    @PIDColaborador varchar(20),
    @Putilizador varchar(50),
    @PdtAlteracao smalldatetime
AS
BEGIN
    SELECT @PIDCaixa = ISNULL(MAX(IDCaixa), 0) + 1 FROM caixa
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia

    INSERT INTO caixa (IDAgente, IDCompanhia, IDCaixa, dtCaixa, descricao, IDTipoCaixa, numeroDoc, dtDoc,
        debito, credito, irs, prestacao, aparecePrestacao, directo, arquivado, observacoes,
        campo1, campo2, campo3, IDColaborador, utilizador, dtAlteracao)
    VALUES (@PIDAgente, @PIDCompanhia, @PIDCaixa, @PdtCaixa, @Pdescricao, @PIDTipoCaixa, @PnumeroDoc, @PdtDoc,
        ISNULL(@Pdebito, 0), ISNULL(@Pcredito, 0), ISNULL(@Pirs, 0), ISNULL(@Pprestacao, 0),
        ISNULL(@PaparecePrestacao, 0), ISNULL(@Pdirecto, 0), 0, @Pobservacoes,
        @Pcampo1, @Pcampo2, @Pcampo3, @PIDColaborador, @Putilizador, @PdtAlteracao)
END
