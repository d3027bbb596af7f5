-- recibosDevolucoes_select: loads the devolução form for a premium receipt (fichas/Devolver.vb mChamarFicha,
-- ExecuteReader). One row when the premium receipt has its devolução (no row otherwise), read by name:
-- IDRecibo, IDCompanhia/companhiaNome, IDRamo/ramoNome, IDApolice, dtDevolucao (never NULL),
-- IDColaborador/colaboradorNome, IDMotivoDevolucao/motivoDevolucaoNome, observacoes, arquivado.
-- Outputs, read after the reader is closed and cast without a NULL test: @Parquivado, the
-- premium receipt's archived flag (0 when it does not exist), and @PentidadeNome, its policyholder's name
-- ('' when unknown).
CREATE PROCEDURE recibosDevolucoes_select
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @PIDRamo nvarchar(20),
    @PIDRecibo nvarchar(30),
    @PIDApolice nvarchar(30),
    @Parquivado bit OUTPUT,
    @PentidadeNome nvarchar(150) OUTPUT
AS
BEGIN
    SELECT @Parquivado = ISNULL(MAX(CAST(recibos.arquivado AS int)), 0), @PentidadeNome = ISNULL(MAX(entidades.nome), N'')
    FROM recibos
    LEFT OUTER JOIN entidades ON recibos.IDAgente = entidades.IDAgente AND recibos.IDEntidade = entidades.IDEntidade
    WHERE recibos.IDAgente = @PIDAgente AND recibos.IDCompanhia = @PIDCompanhia AND recibos.IDRamo = @PIDRamo
        AND recibos.IDApolice = @PIDApolice AND recibos.IDRecibo = @PIDRecibo

    SELECT recibosDevolucoes.IDRecibo, recibosDevolucoes.IDCompanhia, companhias.nomeAbreviado AS companhiaNome, recibosDevolucoes.IDRamo, ramos.nome AS ramoNome,
           recibosDevolucoes.IDApolice, recibosDevolucoes.dtDevolucao, recibosDevolucoes.IDColaborador, colaboradores.nome AS colaboradorNome,
           recibosDevolucoes.IDMotivoDevolucao, motivosDevolucoes.nome AS motivoDevolucaoNome, recibosDevolucoes.observacoes, recibos.arquivado
    FROM recibosDevolucoes
    INNER JOIN recibos ON recibosDevolucoes.IDAgente = recibos.IDAgente AND recibosDevolucoes.IDCompanhia = recibos.IDCompanhia
        AND recibosDevolucoes.IDRamo = recibos.IDRamo AND recibosDevolucoes.IDApolice = recibos.IDApolice AND recibosDevolucoes.IDRecibo = recibos.IDRecibo
    LEFT OUTER JOIN companhias ON recibosDevolucoes.IDAgente = companhias.IDAgente AND recibosDevolucoes.IDCompanhia = companhias.IDCompanhia
    LEFT OUTER JOIN ramos ON recibosDevolucoes.IDAgente = ramos.IDAgente AND recibosDevolucoes.IDCompanhia = ramos.IDCompanhia
        AND recibosDevolucoes.IDRamo = ramos.IDRamo
    LEFT OUTER JOIN colaboradores ON recibosDevolucoes.IDColaborador = colaboradores.IDColaborador
    LEFT OUTER JOIN motivosDevolucoes ON recibosDevolucoes.IDMotivoDevolucao = motivosDevolucoes.IDMotivoDevolucao
    WHERE recibosDevolucoes.IDAgente = @PIDAgente AND recibosDevolucoes.IDCompanhia = @PIDCompanhia AND recibosDevolucoes.IDRamo = @PIDRamo
        AND recibosDevolucoes.IDApolice = @PIDApolice AND recibosDevolucoes.IDRecibo = @PIDRecibo
END
