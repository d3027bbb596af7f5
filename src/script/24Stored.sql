-- recibosCobrancas_insert: records a new collection on a premium receipt (fichas/Cobrar.vb gravar, ExecuteNonQuery
-- with pMostraRegistosAfectos). The number is the premium receipt's next one (MAX + 1, 1 for the first)
-- whatever the form proposed, and goes back in @PIDCobranca; the form warns when it differs.
-- Nothing is inserted (0 rows, "registo já não existe") when the premium receipt does not exist.
CREATE PROCEDURE recibosCobrancas_insert
    @PIDAgente varchar(20),
    @PIDCompanhia varchar(20),
    @PIDRamo varchar(20),
    @PIDRecibo varchar(30),
    @PIDApolice varchar(30),
    @PIDCobranca bigint OUTPUT,
    @PIDTipoCobranca varchar(10),
    @PdtCobranca datetime,
    @PIDColaborador varchar(20),
    @Pdescricao varchar(500),
    @Pentidade varchar(100),
    @PnumeroDoc varchar(50),
    @PdtDoc datetime,
    @Pvalor float,
    @PvalorDoc float,
    @Pobservacoes varchar(500),
    @PaparecePrestacao bit
AS
BEGIN
    SELECT @PIDCobranca = ISNULL(MAX(IDCobranca), 0) + 1 FROM recibosCobrancas
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
      AND IDApolice = @PIDApolice AND IDRecibo = @PIDRecibo

    IF EXISTS (SELECT IDRecibo FROM recibos WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
      AND IDApolice = @PIDApolice AND IDRecibo = @PIDRecibo)
        INSERT INTO recibosCobrancas (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo, IDCobranca, IDTipoCobranca,
            dtCobranca, IDColaborador, descricao, entidade, numeroDoc, dtDoc, valor, valorDoc, observacoes,
            aparecePrestacao)
        VALUES (@PIDAgente, @PIDCompanhia, @PIDRamo, @PIDApolice, @PIDRecibo, @PIDCobranca, @PIDTipoCobranca,
            @PdtCobranca, @PIDColaborador, @Pdescricao, @Pentidade, @PnumeroDoc, @PdtDoc, @Pvalor, @PvalorDoc,
            @Pobservacoes, ISNULL(@PaparecePrestacao, 0))
END
