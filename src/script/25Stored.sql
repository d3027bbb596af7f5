-- estornosCobrancas_insert: records a new collection on a refund (fichas/Cobrar.vb gravar, ExecuteNonQuery
-- with pMostraRegistosAfectos). The number is the refund's next one (MAX + 1, 1 for the first)
-- whatever the form proposed, and goes back in @PIDCobranca; the form warns when it differs.
-- Nothing is inserted (0 rows, "registo já não existe") when the refund does not exist.
CREATE PROCEDURE estornosCobrancas_insert
    @PIDAgente varchar(20),
    @PIDCompanhia varchar(20),
    @PIDRamo varchar(20),
    @PIDEstorno varchar(30),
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
    SELECT @PIDCobranca = ISNULL(MAX(IDCobranca), 0) + 1 FROM estornosCobrancas
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
      AND IDApolice = @PIDApolice AND IDEstorno = @PIDEstorno

    IF EXISTS (SELECT IDEstorno FROM estornos WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
      AND IDApolice = @PIDApolice AND IDEstorno = @PIDEstorno)
        INSERT INTO estornosCobrancas (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno, IDCobranca, IDTipoCobranca,
            dtCobranca, IDColaborador, descricao, entidade, numeroDoc, dtDoc, valor, valorDoc, observacoes,
            aparecePrestacao)
        VALUES (@PIDAgente, @PIDCompanhia, @PIDRamo, @PIDApolice, @PIDEstorno, @PIDCobranca, @PIDTipoCobranca,
            @PdtCobranca, @PIDColaborador, @Pdescricao, @Pentidade, @PnumeroDoc, @PdtDoc, @Pvalor, @PvalorDoc,
            @Pobservacoes, ISNULL(@PaparecePrestacao, 0))
END
