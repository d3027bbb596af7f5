-- apolices_duplicar: copies a policy to a new number in the same company and ramo (MudarApolice.vb,
-- "duplicar"; ExecuteNonQuery, only errors are read). The copy takes the policy's data, its
-- certificates and its documents; it starts not archived, created today and without a barcode.
-- Receipts, refunds, claims and rescission stay with the original. A number already in use
-- stops the procedure with the key error before anything is copied.
CREATE PROCEDURE apolices_duplicar
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @PIDRamo nvarchar(20),
    @PIDApolice nvarchar(30),
    @PIDNovaApolice nvarchar(30)
AS
BEGIN
    INSERT INTO apolices (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEntidade, IDSegurado, IDCredor,
        dtCriacao, dtInicio, acertoVencimento, acertarPeriodo, dtTermo, dtAlterar,
        IDDuracao, descricao1, descricao2, descricao3, outros1, outros2, outros3,
        IDColaborador, dtLivre, IDPagamento, detalhesPagamento, moradaPagamento,
        localidadePagamento, codPostalPagamento, observacoes, campo1, campo2, campo3,
        utilizador, dtAlteracao, arquivado, directo, codBarras)
    SELECT IDAgente, IDCompanhia, IDRamo, @PIDNovaApolice, IDEntidade, IDSegurado,
           IDCredor, CAST(FLOOR(CAST(GETDATE() AS FLOAT)) AS DATETIME), dtInicio,
           acertoVencimento, acertarPeriodo, dtTermo, dtAlterar, IDDuracao, descricao1,
           descricao2, descricao3, outros1, outros2, outros3, IDColaborador, dtLivre,
           IDPagamento, detalhesPagamento, moradaPagamento, localidadePagamento,
           codPostalPagamento, observacoes, campo1, campo2, campo3, utilizador, GETDATE(),
           0, directo, NULL
    FROM apolices
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice

    INSERT INTO apolicesCertificados (IDAgente, IDCompanhia, IDRamo, IDApolice, IDCertificado, dtEmissao, dtFim,
        IDColaborador, observacoes, campo1, campo2, campo3)
    SELECT IDAgente, IDCompanhia, IDRamo, @PIDNovaApolice, IDCertificado, dtEmissao, dtFim,
           IDColaborador, observacoes, campo1, campo2, campo3
    FROM apolicesCertificados
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice

    INSERT INTO apolicesDocumentos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDDocumento, nome, dtDocumento,
        nomeFicheiro, descricao, observacoes)
    SELECT IDAgente, IDCompanhia, IDRamo, @PIDNovaApolice, IDDocumento, nome, dtDocumento,
           nomeFicheiro, descricao, observacoes
    FROM apolicesDocumentos
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
END
