-- propostasAprovacoes_select: loads the approval form (fichas/Aprovar.vb mChamarFicha,
-- ExecuteReader). One row when the proposal was approved, read by preencherControlos (IDProposta,
-- IDApolice, IDCompanhia/companhiaNome, IDRamo/ramoNome, IDMotivoAprovacao/motivoAprovacaoNome,
-- dtAprovacao, IDColaborador/colaboradorNome, observacoes) and Arquivado; no row otherwise.
-- @Parquivado (read after the reader is closed) is the proposal's archived flag, 0 when the
-- proposal does not exist.
CREATE PROCEDURE propostasAprovacoes_select
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @PIDRamo nvarchar(20),
    @PIDProposta nvarchar(30),
    @Parquivado int OUTPUT
AS
BEGIN
    SELECT @Parquivado = ISNULL(MAX(CAST(arquivado AS int)), 0) FROM propostas
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDProposta = @PIDProposta

    SELECT propostasAprovacoes.IDProposta, propostasAprovacoes.IDApolice, propostasAprovacoes.IDCompanhia,
           companhias.nomeAbreviado AS companhiaNome, propostasAprovacoes.IDRamo, ramos.nome AS ramoNome,
           propostasAprovacoes.IDMotivoAprovacao, motivosAprovacoes.nome AS motivoAprovacaoNome,
           propostasAprovacoes.dtAprovacao, propostasAprovacoes.IDColaborador,
           colaboradores.nome AS colaboradorNome, propostasAprovacoes.observacoes,
           propostas.arquivado AS Arquivado
    FROM propostasAprovacoes
    INNER JOIN propostas ON propostasAprovacoes.IDAgente = propostas.IDAgente
        AND propostasAprovacoes.IDCompanhia = propostas.IDCompanhia AND propostasAprovacoes.IDRamo = propostas.IDRamo
        AND propostasAprovacoes.IDProposta = propostas.IDProposta
    LEFT OUTER JOIN companhias ON propostasAprovacoes.IDAgente = companhias.IDAgente
        AND propostasAprovacoes.IDCompanhia = companhias.IDCompanhia
    LEFT OUTER JOIN ramos ON propostasAprovacoes.IDAgente = ramos.IDAgente
        AND propostasAprovacoes.IDCompanhia = ramos.IDCompanhia AND propostasAprovacoes.IDRamo = ramos.IDRamo
    LEFT OUTER JOIN motivosAprovacoes ON propostasAprovacoes.IDMotivoAprovacao = motivosAprovacoes.IDMotivoAprovacao
    LEFT OUTER JOIN colaboradores ON propostasAprovacoes.IDColaborador = colaboradores.IDColaborador
    WHERE propostasAprovacoes.IDAgente = @PIDAgente AND propostasAprovacoes.IDCompanhia = @PIDCompanhia
        AND propostasAprovacoes.IDRamo = @PIDRamo AND propostasAprovacoes.IDProposta = @PIDProposta
END
