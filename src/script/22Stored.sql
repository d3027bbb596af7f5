-- estornosCobrancas_select: loads the collection form for a refund (fichas/Cobrar.vb mChamarFicha,
-- ExecuteReader; the form tells the two shapes apart by FieldCount > 11).
-- The refund is found by its keys or, when @PcodBarras is given, by its barcode alone.
--  * The collection @PIDCobranca exists, or the refund does not: the collection row (23 columns,
--    read by preencherControlos plus IDCobranca, EntidadeNome and arquivado); no row when the
--    refund does not exist, so the form says "Não encontrado".
--  * Otherwise (new collection, @PIDCobranca NULL or not yet used): one row of 11 columns with
--    the refund's keys and names, the proposed number (NULL for the first collection, the
--    form then proposes 1) and FaltaPagar, what is still owed on it.
CREATE PROCEDURE estornosCobrancas_select
    @PIDAgente varchar(20),
    @PIDCompanhia varchar(20),
    @PIDRamo varchar(20),
    @PIDEstorno varchar(30),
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
    SET @vCodigo = @PIDEstorno
    IF @PcodBarras IS NOT NULL
        SELECT @vCompanhia = MAX(IDCompanhia), @vRamo = MAX(IDRamo), @vApolice = MAX(IDApolice),
               @vCodigo = MAX(IDEstorno)
        FROM estornos WHERE IDAgente = @PIDAgente AND codBarras = @PcodBarras

    SELECT @vDocumentos = COUNT(*) FROM estornos
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @vCompanhia AND IDRamo = @vRamo
          AND IDApolice = @vApolice AND IDEstorno = @vCodigo
    SELECT @vCobrancas = COUNT(*) FROM estornosCobrancas
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @vCompanhia AND IDRamo = @vRamo
          AND IDApolice = @vApolice AND IDEstorno = @vCodigo
          AND IDCobranca = @PIDCobranca

    IF @vCobrancas > 0 OR @vDocumentos = 0
    BEGIN
        SELECT estornosCobrancas.IDAgente, estornosCobrancas.IDCompanhia, companhias.nomeAbreviado AS companhiaNome,
               estornosCobrancas.IDRamo, ramos.nome AS ramoNome, estornosCobrancas.IDApolice, estornosCobrancas.IDEstorno AS IDCodigo,
               estornosCobrancas.IDCobranca, estornosCobrancas.dtCobranca, estornosCobrancas.valor, estornosCobrancas.descricao,
               estornosCobrancas.aparecePrestacao, estornosCobrancas.IDColaborador, colaboradores.nome AS colaboradorNome,
               estornosCobrancas.IDTipoCobranca, cobrancasTipos.nome AS tipoCobrancaNome, estornosCobrancas.entidade,
               estornosCobrancas.numeroDoc, estornosCobrancas.dtDoc, estornosCobrancas.valorDoc, estornosCobrancas.observacoes,
               entidades.nome AS EntidadeNome, estornos.arquivado
        FROM estornosCobrancas
        INNER JOIN estornos ON estornosCobrancas.IDAgente = estornos.IDAgente AND estornosCobrancas.IDCompanhia = estornos.IDCompanhia
        AND estornosCobrancas.IDRamo = estornos.IDRamo AND estornosCobrancas.IDApolice = estornos.IDApolice AND estornosCobrancas.IDEstorno = estornos.IDEstorno
        LEFT OUTER JOIN companhias ON estornosCobrancas.IDAgente = companhias.IDAgente AND estornosCobrancas.IDCompanhia = companhias.IDCompanhia
        LEFT OUTER JOIN ramos ON estornosCobrancas.IDAgente = ramos.IDAgente AND estornosCobrancas.IDCompanhia = ramos.IDCompanhia
            AND estornosCobrancas.IDRamo = ramos.IDRamo
        LEFT OUTER JOIN colaboradores ON estornosCobrancas.IDColaborador = colaboradores.IDColaborador
        LEFT OUTER JOIN cobrancasTipos ON estornosCobrancas.IDTipoCobranca = cobrancasTipos.IDTipoCobranca
        LEFT OUTER JOIN entidades ON estornos.IDAgente = entidades.IDAgente AND estornos.IDEntidade = entidades.IDEntidade
        WHERE estornosCobrancas.IDAgente = @PIDAgente AND estornosCobrancas.IDCompanhia = @vCompanhia AND estornosCobrancas.IDRamo = @vRamo
            AND estornosCobrancas.IDApolice = @vApolice AND estornosCobrancas.IDEstorno = @vCodigo AND estornosCobrancas.IDCobranca = @PIDCobranca
    END
    ELSE
    BEGIN
        SELECT @vCobrado = ISNULL(SUM(valor), 0), @vProxima = MAX(IDCobranca) + 1 FROM estornosCobrancas
        WHERE IDAgente = @PIDAgente AND IDCompanhia = @vCompanhia AND IDRamo = @vRamo
          AND IDApolice = @vApolice AND IDEstorno = @vCodigo

        SELECT estornos.IDAgente, estornos.IDCompanhia, estornos.IDRamo, estornos.IDApolice, estornos.IDEstorno AS IDCodigo,
               companhias.nomeAbreviado AS companhiaNome, ramos.nome AS ramoNome, @vProxima AS IDCobranca,
               estornos.arquivado, entidades.nome AS EntidadeNome,
               ISNULL(estornos.premioTotal, 0) - @vCobrado AS FaltaPagar
        FROM estornos
        LEFT OUTER JOIN companhias ON estornos.IDAgente = companhias.IDAgente AND estornos.IDCompanhia = companhias.IDCompanhia
        LEFT OUTER JOIN ramos ON estornos.IDAgente = ramos.IDAgente AND estornos.IDCompanhia = ramos.IDCompanhia
            AND estornos.IDRamo = ramos.IDRamo
        LEFT OUTER JOIN entidades ON estornos.IDAgente = entidades.IDAgente AND estornos.IDEntidade = entidades.IDEntidade
        WHERE estornos.IDAgente = @PIDAgente AND estornos.IDCompanhia = @vCompanhia AND estornos.IDRamo = @vRamo
            AND estornos.IDApolice = @vApolice AND estornos.IDEstorno = @vCodigo
    END
END
