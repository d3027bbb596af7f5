-- propostasAprovacoes_insert: approves a proposal (fichas/Aprovar.vb gravar, ExecuteNonQuery with
-- pMostraRegistosAfectos). The proposal becomes policy @PIDApolice (same company and ramo): the
-- policy takes the proposal's data (created on the approval date), certificates and documents,
-- the proposal is archived and points to the policy, and the approval row is written last.
-- Nothing happens (0 rows, "pode estar arquivado") when the proposal does not exist or is
-- archived (already approved or rejected); a policy number already in use stops it with the
-- key error.
CREATE PROCEDURE propostasAprovacoes_insert
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @PIDRamo nvarchar(20),
    @PIDProposta nvarchar(30),
    @PIDApolice nvarchar(30),
    @PIDMotivoAprovacao nvarchar(10),
    @PdtAprovacao datetime,
    @PIDColaborador nvarchar(20),
    @Pobservacoes nvarchar(500)
AS
BEGIN
    IF EXISTS (SELECT IDProposta FROM propostas
               WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDProposta = @PIDProposta
               AND ISNULL(arquivado, 0) = 0)
    BEGIN
        INSERT INTO apolices (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEntidade, IDSegurado, IDCredor,
            dtCriacao, dtInicio, acertoVencimento, acertarPeriodo, dtTermo, dtAlterar,
            IDDuracao, descricao1, descricao2, descricao3, outros1, outros2, outros3,
            IDColaborador, dtLivre, IDPagamento, detalhesPagamento, moradaPagamento,
            localidadePagamento, codPostalPagamento, observacoes, campo1, campo2, campo3,
            utilizador, dtAlteracao, arquivado, directo, codBarras)
        SELECT IDAgente, IDCompanhia, IDRamo, @PIDApolice, IDEntidade, IDSegurado, IDCredor,
               ISNULL(@PdtAprovacao, GETDATE()), dtInicio, acertoVencimento, acertarPeriodo, dtTermo, dtAlterar,
               IDDuracao, descricao1, descricao2, descricao3, outros1, outros2, outros3,
               IDColaborador, dtLivre, IDPagamento, detalhesPagamento, moradaPagamento,
               localidadePagamento, codPostalPagamento, observacoes, campo1, campo2, campo3,
               utilizador, GETDATE(), 0, directo, codBarras
        FROM propostas
        WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDProposta = @PIDProposta

        INSERT INTO apolicesCertificados (IDAgente, IDCompanhia, IDRamo, IDApolice, IDCertificado, dtEmissao, dtFim,
            IDColaborador, observacoes, campo1, campo2, campo3)
        SELECT IDAgente, IDCompanhia, IDRamo, @PIDApolice, IDCertificado, dtEmissao, dtFim,
               IDColaborador, observacoes, campo1, campo2, campo3
        FROM propostasCertificados
        WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDProposta = @PIDProposta

        INSERT INTO apolicesDocumentos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDDocumento, nome, dtDocumento,
            nomeFicheiro, descricao, observacoes)
        SELECT IDAgente, IDCompanhia, IDRamo, @PIDApolice, IDDocumento, nome, dtDocumento,
               nomeFicheiro, descricao, observacoes
        FROM propostasDocumentos
        WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDProposta = @PIDProposta

        UPDATE propostas SET arquivado = 1, IDApolice = @PIDApolice
        WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDProposta = @PIDProposta

        INSERT INTO propostasAprovacoes (IDAgente, IDCompanhia, IDRamo, IDProposta, IDApolice, dtAprovacao,
            IDMotivoAprovacao, observacoes, IDColaborador)
        VALUES (@PIDAgente, @PIDCompanhia, @PIDRamo, @PIDProposta, @PIDApolice, @PdtAprovacao,
            @PIDMotivoAprovacao, @Pobservacoes, @PIDColaborador)
    END
END
