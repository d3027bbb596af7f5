-- estornosDevolucoes_select: loads the devolução form for a refund (fichas/Devolver.vb mChamarFicha,
-- ExecuteReader). One row when the refund has its devolução (no row otherwise), read by name:
-- IDEstorno, IDCompanhia/companhiaNome, IDRamo/ramoNome, IDApolice, dtDevolucao (never NULL),
-- IDColaborador/colaboradorNome, IDMotivoDevolucao/motivoDevolucaoNome, observacoes, arquivado.
-- Outputs, read after the reader is closed and cast without a NULL test: @Parquivado, the
-- refund's archived flag (0 when it does not exist), and @PentidadeNome, its policyholder's name
-- ('' when unknown).
CREATE PROCEDURE estornosDevolucoes_select
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @PIDRamo nvarchar(20),
    @PIDEstorno nvarchar(30),
    @PIDApolice nvarchar(30),
    @Parquivado bit OUTPUT,
    @PentidadeNome nvarchar(150) OUTPUT
AS
BEGIN
    SELECT @Parquivado = ISNULL(MAX(CAST(estornos.arquivado AS int)), 0), @PentidadeNome = ISNULL(MAX(entidades.nome), N'')
    FROM estornos
    LEFT OUTER JOIN entidades ON estornos.IDAgente = entidades.IDAgente AND estornos.IDEntidade = entidades.IDEntidade
    WHERE estornos.IDAgente = @PIDAgente AND estornos.IDCompanhia = @PIDCompanhia AND estornos.IDRamo = @PIDRamo
        AND estornos.IDApolice = @PIDApolice AND estornos.IDEstorno = @PIDEstorno

    SELECT estornosDevolucoes.IDEstorno, estornosDevolucoes.IDCompanhia, companhias.nomeAbreviado AS companhiaNome, estornosDevolucoes.IDRamo, ramos.nome AS ramoNome,
           estornosDevolucoes.IDApolice, estornosDevolucoes.dtDevolucao, estornosDevolucoes.IDColaborador, colaboradores.nome AS colaboradorNome,
           estornosDevolucoes.IDMotivoDevolucao, motivosDevolucoes.nome AS motivoDevolucaoNome, estornosDevolucoes.observacoes, estornos.arquivado
    FROM estornosDevolucoes
    INNER JOIN estornos ON estornosDevolucoes.IDAgente = estornos.IDAgente AND estornosDevolucoes.IDCompanhia = estornos.IDCompanhia
        AND estornosDevolucoes.IDRamo = estornos.IDRamo AND estornosDevolucoes.IDApolice = estornos.IDApolice AND estornosDevolucoes.IDEstorno = estornos.IDEstorno
    LEFT OUTER JOIN companhias ON estornosDevolucoes.IDAgente = companhias.IDAgente AND estornosDevolucoes.IDCompanhia = companhias.IDCompanhia
    LEFT OUTER JOIN ramos ON estornosDevolucoes.IDAgente = ramos.IDAgente AND estornosDevolucoes.IDCompanhia = ramos.IDCompanhia
        AND estornosDevolucoes.IDRamo = ramos.IDRamo
    LEFT OUTER JOIN colaboradores ON estornosDevolucoes.IDColaborador = colaboradores.IDColaborador
    LEFT OUTER JOIN motivosDevolucoes ON estornosDevolucoes.IDMotivoDevolucao = motivosDevolucoes.IDMotivoDevolucao
    WHERE estornosDevolucoes.IDAgente = @PIDAgente AND estornosDevolucoes.IDCompanhia = @PIDCompanhia AND estornosDevolucoes.IDRamo = @PIDRamo
        AND estornosDevolucoes.IDApolice = @PIDApolice AND estornosDevolucoes.IDEstorno = @PIDEstorno
END
