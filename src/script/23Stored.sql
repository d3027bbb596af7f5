-- sinistrosCobrancas_select: loads the collection form for a claim receipt (fichas/Cobrar.vb mChamarFicha,
-- ExecuteReader; the form tells the two shapes apart by FieldCount > 11).
-- The claim receipt is found by its keys or, when @PcodBarras is given, by its barcode alone.
--  * The collection @PIDCobranca exists, or the claim receipt does not: the collection row (23 columns,
--    read by preencherControlos plus IDCobranca, EntidadeNome and arquivado); no row when the
--    claim receipt does not exist, so the form says "Não encontrado".
--  * Otherwise (new collection, @PIDCobranca NULL or not yet used): one row of 11 columns with
--    the claim receipt's keys and names, the proposed number (NULL for the first collection, the
--    form then proposes 1) and FaltaPagar, what is still owed on it.
CREATE PROCEDURE sinistrosCobrancas_select
    @PIDAgente varchar(20),
    @PIDCompanhia varchar(20),
    @PIDRamo varchar(20),
    @PIDSinistro varchar(30),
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
    SET @vCodigo = @PIDSinistro
    IF @PcodBarras IS NOT NULL
        SELECT @vCompanhia = MAX(IDCompanhia), @vRamo = MAX(IDRamo), @vApolice = MAX(IDApolice),
               @vCodigo = MAX(IDSinistro)
        FROM sinistros WHERE IDAgente = @PIDAgente AND codBarras = @PcodBarras

    SELECT @vDocumentos = COUNT(*) FROM sinistros
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @vCompanhia AND IDRamo = @vRamo
          AND IDApolice = @vApolice AND IDSinistro = @vCodigo
    SELECT @vCobrancas = COUNT(*) FROM sinistrosCobrancas
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @vCompanhia AND IDRamo = @vRamo
          AND IDApolice = @vApolice AND IDSinistro = @vCodigo
          AND IDCobranca = @PIDCobranca

    IF @vCobrancas > 0 OR @vDocumentos = 0
    BEGIN
        SELECT sinistrosCobrancas.IDAgente, sinistrosCobrancas.IDCompanhia, companhias.nomeAbreviado AS companhiaNome,
               sinistrosCobrancas.IDRamo, ramos.nome AS ramoNome, sinistrosCobrancas.IDApolice, sinistrosCobrancas.IDSinistro AS IDCodigo,
               sinistrosCobrancas.IDCobranca, sinistrosCobrancas.dtCobranca, sinistrosCobrancas.valor, sinistrosCobrancas.descricao,
               sinistrosCobrancas.aparecePrestacao, sinistrosCobrancas.IDColaborador, colaboradores.nome AS colaboradorNome,
               sinistrosCobrancas.IDTipoCobranca, cobrancasTipos.nome AS tipoCobrancaNome, sinistrosCobrancas.entidade,
               sinistrosCobrancas.numeroDoc, sinistrosCobrancas.dtDoc, sinistrosCobrancas.valorDoc, sinistrosCobrancas.observacoes,
               entidades.nome AS EntidadeNome, sinistros.arquivado
        FROM sinistrosCobrancas
        INNER JOIN sinistros ON sinistrosCobrancas.IDAgente = sinistros.IDAgente AND sinistrosCobrancas.IDCompanhia = sinistros.IDCompanhia
        AND sinistrosCobrancas.IDRamo = sinistros.IDRamo AND sinistrosCobrancas.IDApolice = sinistros.IDApolice AND sinistrosCobrancas.IDSinistro = sinistros.IDSinistro
        LEFT OUTER JOIN companhias ON sinistrosCobrancas.IDAgente = companhias.IDAgente AND sinistrosCobrancas.IDCompanhia = companhias.IDCompanhia
        LEFT OUTER JOIN ramos ON sinistrosCobrancas.IDAgente = ramos.IDAgente AND sinistrosCobrancas.IDCompanhia = ramos.IDCompanhia
            AND sinistrosCobrancas.IDRamo = ramos.IDRamo
        LEFT OUTER JOIN colaboradores ON sinistrosCobrancas.IDColaborador = colaboradores.IDColaborador
        LEFT OUTER JOIN cobrancasTipos ON sinistrosCobrancas.IDTipoCobranca = cobrancasTipos.IDTipoCobranca
        LEFT OUTER JOIN entidades ON sinistros.IDAgente = entidades.IDAgente AND sinistros.IDEntidade = entidades.IDEntidade
        WHERE sinistrosCobrancas.IDAgente = @PIDAgente AND sinistrosCobrancas.IDCompanhia = @vCompanhia AND sinistrosCobrancas.IDRamo = @vRamo
            AND sinistrosCobrancas.IDApolice = @vApolice AND sinistrosCobrancas.IDSinistro = @vCodigo AND sinistrosCobrancas.IDCobranca = @PIDCobranca
    END
    ELSE
    BEGIN
        SELECT @vCobrado = ISNULL(SUM(valor), 0), @vProxima = MAX(IDCobranca) + 1 FROM sinistrosCobrancas
        WHERE IDAgente = @PIDAgente AND IDCompanhia = @vCompanhia AND IDRamo = @vRamo
          AND IDApolice = @vApolice AND IDSinistro = @vCodigo

        SELECT sinistros.IDAgente, sinistros.IDCompanhia, sinistros.IDRamo, sinistros.IDApolice, sinistros.IDSinistro AS IDCodigo,
               companhias.nomeAbreviado AS companhiaNome, ramos.nome AS ramoNome, @vProxima AS IDCobranca,
               sinistros.arquivado, entidades.nome AS EntidadeNome,
               ISNULL(sinistros.premioTotal, 0) - @vCobrado AS FaltaPagar
        FROM sinistros
        LEFT OUTER JOIN companhias ON sinistros.IDAgente = companhias.IDAgente AND sinistros.IDCompanhia = companhias.IDCompanhia
        LEFT OUTER JOIN ramos ON sinistros.IDAgente = ramos.IDAgente AND sinistros.IDCompanhia = ramos.IDCompanhia
            AND sinistros.IDRamo = ramos.IDRamo
        LEFT OUTER JOIN entidades ON sinistros.IDAgente = entidades.IDAgente AND sinistros.IDEntidade = entidades.IDEntidade
        WHERE sinistros.IDAgente = @PIDAgente AND sinistros.IDCompanhia = @vCompanhia AND sinistros.IDRamo = @vRamo
            AND sinistros.IDApolice = @vApolice AND sinistros.IDSinistro = @vCodigo
    END
END
