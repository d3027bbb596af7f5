-- propostasReprovacoes_select: loads the reprovação form for a proposal (fichas/Devolver.vb mChamarFicha,
-- ExecuteReader). One row when the proposal has its reprovação (no row otherwise), read by name:
-- IDProposta, IDCompanhia/companhiaNome, IDRamo/ramoNome, dtReprovacao (never NULL),
-- IDColaborador/colaboradorNome, IDMotivoReprovacao/motivoReprovacaoNome, observacoes, arquivado.
-- Outputs, read after the reader is closed and cast without a NULL test: @Parquivado, the
-- proposal's archived flag (0 when it does not exist), and @PentidadeNome, its policyholder's name
-- ('' when unknown).
CREATE PROCEDURE propostasReprovacoes_select
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @PIDRamo nvarchar(20),
    @PIDProposta nvarchar(30),
    @Parquivado bit OUTPUT,
    @PentidadeNome nvarchar(150) OUTPUT
AS
BEGIN
    SELECT @Parquivado = ISNULL(MAX(CAST(propostas.arquivado AS int)), 0), @PentidadeNome = ISNULL(MAX(entidades.nome), N'')
    FROM propostas
    LEFT OUTER JOIN entidades ON propostas.IDAgente = entidades.IDAgente AND propostas.IDEntidade = entidades.IDEntidade
    WHERE propostas.IDAgente = @PIDAgente AND propostas.IDCompanhia = @PIDCompanhia AND propostas.IDRamo = @PIDRamo AND propostas.IDProposta = @PIDProposta

    SELECT propostasReprovacoes.IDProposta, propostasReprovacoes.IDCompanhia, companhias.nomeAbreviado AS companhiaNome, propostasReprovacoes.IDRamo, ramos.nome AS ramoNome,
           propostasReprovacoes.dtReprovacao, propostasReprovacoes.IDColaborador, colaboradores.nome AS colaboradorNome,
           propostasReprovacoes.IDMotivoReprovacao, motivosReprovacoes.nome AS motivoReprovacaoNome, propostasReprovacoes.observacoes, propostas.arquivado
    FROM propostasReprovacoes
    INNER JOIN propostas ON propostasReprovacoes.IDAgente = propostas.IDAgente AND propostasReprovacoes.IDCompanhia = propostas.IDCompanhia
        AND propostasReprovacoes.IDRamo = propostas.IDRamo AND propostasReprovacoes.IDProposta = propostas.IDProposta
    LEFT OUTER JOIN companhias ON propostasReprovacoes.IDAgente = companhias.IDAgente AND propostasReprovacoes.IDCompanhia = companhias.IDCompanhia
    LEFT OUTER JOIN ramos ON propostasReprovacoes.IDAgente = ramos.IDAgente AND propostasReprovacoes.IDCompanhia = ramos.IDCompanhia
        AND propostasReprovacoes.IDRamo = ramos.IDRamo
    LEFT OUTER JOIN colaboradores ON propostasReprovacoes.IDColaborador = colaboradores.IDColaborador
    LEFT OUTER JOIN motivosReprovacoes ON propostasReprovacoes.IDMotivoReprovacao = motivosReprovacoes.IDMotivoReprovacao
    WHERE propostasReprovacoes.IDAgente = @PIDAgente AND propostasReprovacoes.IDCompanhia = @PIDCompanhia AND propostasReprovacoes.IDRamo = @PIDRamo AND propostasReprovacoes.IDProposta = @PIDProposta
END
