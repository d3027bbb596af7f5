-- sinistrosDevolucoes_select: loads the devolução form for a claim receipt (fichas/Devolver.vb mChamarFicha,
-- ExecuteReader). One row when the claim receipt has its devolução (no row otherwise), read by name:
-- IDSinistro, IDCompanhia/companhiaNome, IDRamo/ramoNome, IDApolice, dtDevolucao (never NULL),
-- IDColaborador/colaboradorNome, IDMotivoDevolucao/motivoDevolucaoNome, observacoes, arquivado.
-- Outputs, read after the reader is closed and cast without a NULL test: @Parquivado, the
-- claim receipt's archived flag (0 when it does not exist), and @PentidadeNome, its policyholder's name
-- ('' when unknown).
CREATE PROCEDURE sinistrosDevolucoes_select
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @PIDRamo nvarchar(20),
    @PIDSinistro nvarchar(30),
    @PIDApolice nvarchar(30),
    @Parquivado bit OUTPUT,
    @PentidadeNome nvarchar(150) OUTPUT
AS
BEGIN
    SELECT @Parquivado = ISNULL(MAX(CAST(sinistros.arquivado AS int)), 0), @PentidadeNome = ISNULL(MAX(entidades.nome), N'')
    FROM sinistros
    LEFT OUTER JOIN entidades ON sinistros.IDAgente = entidades.IDAgente AND sinistros.IDEntidade = entidades.IDEntidade
    WHERE sinistros.IDAgente = @PIDAgente AND sinistros.IDCompanhia = @PIDCompanhia AND sinistros.IDRamo = @PIDRamo
        AND sinistros.IDApolice = @PIDApolice AND sinistros.IDSinistro = @PIDSinistro

    SELECT sinistrosDevolucoes.IDSinistro, sinistrosDevolucoes.IDCompanhia, companhias.nomeAbreviado AS companhiaNome, sinistrosDevolucoes.IDRamo, ramos.nome AS ramoNome,
           sinistrosDevolucoes.IDApolice, sinistrosDevolucoes.dtDevolucao, sinistrosDevolucoes.IDColaborador, colaboradores.nome AS colaboradorNome,
           sinistrosDevolucoes.IDMotivoDevolucao, motivosDevolucoes.nome AS motivoDevolucaoNome, sinistrosDevolucoes.observacoes, sinistros.arquivado
    FROM sinistrosDevolucoes
    INNER JOIN sinistros ON sinistrosDevolucoes.IDAgente = sinistros.IDAgente AND sinistrosDevolucoes.IDCompanhia = sinistros.IDCompanhia
        AND sinistrosDevolucoes.IDRamo = sinistros.IDRamo AND sinistrosDevolucoes.IDApolice = sinistros.IDApolice AND sinistrosDevolucoes.IDSinistro = sinistros.IDSinistro
    LEFT OUTER JOIN companhias ON sinistrosDevolucoes.IDAgente = companhias.IDAgente AND sinistrosDevolucoes.IDCompanhia = companhias.IDCompanhia
    LEFT OUTER JOIN ramos ON sinistrosDevolucoes.IDAgente = ramos.IDAgente AND sinistrosDevolucoes.IDCompanhia = ramos.IDCompanhia
        AND sinistrosDevolucoes.IDRamo = ramos.IDRamo
    LEFT OUTER JOIN colaboradores ON sinistrosDevolucoes.IDColaborador = colaboradores.IDColaborador
    LEFT OUTER JOIN motivosDevolucoes ON sinistrosDevolucoes.IDMotivoDevolucao = motivosDevolucoes.IDMotivoDevolucao
    WHERE sinistrosDevolucoes.IDAgente = @PIDAgente AND sinistrosDevolucoes.IDCompanhia = @PIDCompanhia AND sinistrosDevolucoes.IDRamo = @PIDRamo
        AND sinistrosDevolucoes.IDApolice = @PIDApolice AND sinistrosDevolucoes.IDSinistro = @PIDSinistro
END
