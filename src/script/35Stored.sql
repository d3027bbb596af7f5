-- apolicesRescisoes_select: loads the rescisão form for a policy (fichas/Devolver.vb mChamarFicha,
-- ExecuteReader). One row when the policy has its rescisão (no row otherwise), read by name:
-- IDApolice, IDCompanhia/companhiaNome, IDRamo/ramoNome, dtRescisao (never NULL),
-- IDColaborador/colaboradorNome, IDMotivoRescisao/motivoRescisaoNome, observacoes, arquivado.
-- Outputs, read after the reader is closed and cast without a NULL test: @Parquivado, the
-- policy's archived flag (0 when it does not exist), and @PentidadeNome, its policyholder's name
-- ('' when unknown).
CREATE PROCEDURE apolicesRescisoes_select
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @PIDRamo nvarchar(20),
    @PIDApolice nvarchar(30),
    @Parquivado bit OUTPUT,
    @PentidadeNome nvarchar(150) OUTPUT
AS
BEGIN
    SELECT @Parquivado = ISNULL(MAX(CAST(apolices.arquivado AS int)), 0), @PentidadeNome = ISNULL(MAX(entidades.nome), N'')
    FROM apolices
    LEFT OUTER JOIN entidades ON apolices.IDAgente = entidades.IDAgente AND apolices.IDEntidade = entidades.IDEntidade
    WHERE apolices.IDAgente = @PIDAgente AND apolices.IDCompanhia = @PIDCompanhia AND apolices.IDRamo = @PIDRamo AND apolices.IDApolice = @PIDApolice

    SELECT apolicesRescisoes.IDApolice, apolicesRescisoes.IDCompanhia, companhias.nomeAbreviado AS companhiaNome, apolicesRescisoes.IDRamo, ramos.nome AS ramoNome,
           apolicesRescisoes.dtRescisao, apolicesRescisoes.IDColaborador, colaboradores.nome AS colaboradorNome,
           apolicesRescisoes.IDMotivoRescisao, motivosRescisoes.nome AS motivoRescisaoNome, apolicesRescisoes.observacoes, apolices.arquivado
    FROM apolicesRescisoes
    INNER JOIN apolices ON apolicesRescisoes.IDAgente = apolices.IDAgente AND apolicesRescisoes.IDCompanhia = apolices.IDCompanhia
        AND apolicesRescisoes.IDRamo = apolices.IDRamo AND apolicesRescisoes.IDApolice = apolices.IDApolice
    LEFT OUTER JOIN companhias ON apolicesRescisoes.IDAgente = companhias.IDAgente AND apolicesRescisoes.IDCompanhia = companhias.IDCompanhia
    LEFT OUTER JOIN ramos ON apolicesRescisoes.IDAgente = ramos.IDAgente AND apolicesRescisoes.IDCompanhia = ramos.IDCompanhia
        AND apolicesRescisoes.IDRamo = ramos.IDRamo
    LEFT OUTER JOIN colaboradores ON apolicesRescisoes.IDColaborador = colaboradores.IDColaborador
    LEFT OUTER JOIN motivosRescisoes ON apolicesRescisoes.IDMotivoRescisao = motivosRescisoes.IDMotivoRescisao
    WHERE apolicesRescisoes.IDAgente = @PIDAgente AND apolicesRescisoes.IDCompanhia = @PIDCompanhia AND apolicesRescisoes.IDRamo = @PIDRamo AND apolicesRescisoes.IDApolice = @PIDApolice
END
