-- recibosCobrancas_select: loads the collection form for a premium receipt (fichas/Cobrar.vb mChamarFicha,
-- ExecuteReader; the form tells the two shapes apart by FieldCount > 11).
-- The premium receipt is found by its keys or, when @PcodBarras is given, by its barcode alone.
--  * The collection @PIDCobranca exists, or the premium receipt does not: the collection row (23 columns,
--    read by preencherControlos plus IDCobranca, EntidadeNome and arquivado); no row when the
--    premium receipt does not exist, so the form says "Não encontrado".
--  * Otherwise (new collection, @PIDCobranca NULL or not yet used): one row of 11 columns with
--    the premium receipt's keys and names, the proposed number (NULL for the first collection, the
--    form then proposes 1) and FaltaPagar, what is still owed on it.
CREATE PROCEDURE recibosCobrancas_select
    @PIDAgente varchar(20),
    @PIDCompanhia varchar(20),
    @PIDRamo varchar(20),
    @PIDRecibo varchar(30),
    @PIDApolice varchar(30),
    @PcodBarras varchar(50),
    @PIDCobranca bigint
AS
BEGIN
    DECLARE @vCompanhia nvarchar(20)
    DECLARE @vRamo nvarchar(20)
    DECLARE @vApolice nvarchar(30)
    DECLARE @vCodigo nvarchar(30)
    DECLARE @vDocumentos int
    DECLARE @vCobrancas int
    DECLARE @vCobrado float
    DECLARE @vProxima bigint

    SET @vCompanhia = @PIDCompanhia
    SET @vRamo = @PIDRamo
    SET @vApolice = @PIDApolice
    SET @vCodigo = @PIDRecibo
    IF @PcodBarras IS NOT NULL
        SELECT @vCompanhia = MAX(IDCompanhia), @vRamo = MAX(IDRamo), @vApolice = MAX(IDApolice),
               @vCodigo = MAX(IDRecibo)
        FROM recibos WHERE IDAgente = @PIDAgente AND codBarras = @PcodBarras

    SELECT @vDocumentos = COUNT(*) FROM recibos
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @vCompanhia AND IDRamo = @vRamo
          AND IDApolice = @vApolice AND IDRecibo = @vCodigo
    SELECT @vCobrancas = COUNT(*) FROM recibosCobrancas
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @vCompanhia AND IDRamo = @vRamo
          AND IDApolice = @vApolice AND IDRecibo = @vCodigo
          AND IDCobranca = @PIDCobranca

    IF @vCobrancas > 0 OR @vDocumentos = 0
    BEGIN
        SELECT recibosCobrancas.IDAgente, recibosCobrancas.IDCompanhia, companhias.nomeAbreviado AS companhiaNome,
               recibosCobrancas.IDRamo, ramos.nome AS ramoNome, recibosCobrancas.IDApolice, recibosCobrancas.IDRecibo AS IDCodigo,
               recibosCobrancas.IDCobranca, recibosCobrancas.dtCobranca, recibosCobrancas.valor, recibosCobrancas.descricao,
               recibosCobrancas.aparecePrestacao, recibosCobrancas.IDColaborador, colaboradores.nome AS colaboradorNome,
               recibosCobrancas.IDTipoCobranca, cobrancasTipos.nome AS tipoCobrancaNome, recibosCobrancas.entidade,
               recibosCobrancas.numeroDoc, recibosCobrancas.dtDoc, recibosCobrancas.valorDoc, recibosCobrancas.observacoes,
               entidades.nome AS EntidadeNome, recibos.arquivado
        FROM recibosCobrancas
        INNER JOIN recibos ON recibosCobrancas.IDAgente = recibos.IDAgente AND recibosCobrancas.IDCompanhia = recibos.IDCompanhia
        AND recibosCobrancas.IDRamo = recibos.IDRamo AND recibosCobrancas.IDApolice = recibos.IDApolice AND recibosCobrancas.IDRecibo = recibos.IDRecibo
        LEFT OUTER JOIN companhias ON recibosCobrancas.IDAgente = companhias.IDAgente AND recibosCobrancas.IDCompanhia = companhias.IDCompanhia
        LEFT OUTER JOIN ramos ON recibosCobrancas.IDAgente = ramos.IDAgente AND recibosCobrancas.IDCompanhia = ramos.IDCompanhia
            AND recibosCobrancas.IDRamo = ramos.IDRamo
        LEFT OUTER JOIN colaboradores ON recibosCobrancas.IDColaborador = colaboradores.IDColaborador
        LEFT OUTER JOIN cobrancasTipos ON recibosCobrancas.IDTipoCobranca = cobrancasTipos.IDTipoCobranca
        LEFT OUTER JOIN entidades ON recibos.IDAgente = entidades.IDAgente AND recibos.IDEntidade = entidades.IDEntidade
        WHERE recibosCobrancas.IDAgente = @PIDAgente AND recibosCobrancas.IDCompanhia = @vCompanhia AND recibosCobrancas.IDRamo = @vRamo
            AND recibosCobrancas.IDApolice = @vApolice AND recibosCobrancas.IDRecibo = @vCodigo AND recibosCobrancas.IDCobranca = @PIDCobranca
    END
    ELSE
    BEGIN
        SELECT @vCobrado = ISNULL(SUM(valor), 0), @vProxima = MAX(IDCobranca) + 1 FROM recibosCobrancas
        WHERE IDAgente = @PIDAgente AND IDCompanhia = @vCompanhia AND IDRamo = @vRamo
          AND IDApolice = @vApolice AND IDRecibo = @vCodigo

        SELECT recibos.IDAgente, recibos.IDCompanhia, recibos.IDRamo, recibos.IDApolice, recibos.IDRecibo AS IDCodigo,
               companhias.nomeAbreviado AS companhiaNome, ramos.nome AS ramoNome, @vProxima AS IDCobranca,
               recibos.arquivado, entidades.nome AS EntidadeNome,
               ISNULL(recibos.premioTotal, 0) - @vCobrado AS FaltaPagar
        FROM recibos
        LEFT OUTER JOIN companhias ON recibos.IDAgente = companhias.IDAgente AND recibos.IDCompanhia = companhias.IDCompanhia
        LEFT OUTER JOIN ramos ON recibos.IDAgente = ramos.IDAgente AND recibos.IDCompanhia = ramos.IDCompanhia
            AND recibos.IDRamo = ramos.IDRamo
        LEFT OUTER JOIN entidades ON recibos.IDAgente = entidades.IDAgente AND recibos.IDEntidade = entidades.IDEntidade
        WHERE recibos.IDAgente = @PIDAgente AND recibos.IDCompanhia = @vCompanhia AND recibos.IDRamo = @vRamo
            AND recibos.IDApolice = @vApolice AND recibos.IDRecibo = @vCodigo
    END
END
