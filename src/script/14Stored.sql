-- apolices_copiarComp: copies a policy, with the same number and ramo, to another company of the
-- agent (MudarApolice.vb, "copiar para outra companhia"; ExecuteNonQuery, only errors are read).
-- When that company has no such ramo yet, the ramo is copied first, so the copy can be opened
-- and listed like any policy. The copy takes the policy's data, certificates and documents, and
-- starts not archived, created today and without a barcode. A policy already there stops the
-- procedure with the key error.
CREATE PROCEDURE apolices_copiarComp
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @PIDRamo nvarchar(20),
    @PIDApolice nvarchar(30),
    @PIDNovaCompanhia nvarchar(20)
AS
BEGIN
    IF NOT EXISTS (SELECT IDRamo FROM ramos WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDNovaCompanhia
                   AND IDRamo = @PIDRamo)
    BEGIN
        INSERT INTO ramos (IDAgente, IDCompanhia, IDRamo, dtCriacao, nome, descricao, descricao1,
            descricao2, descricao3, outros1, outros2, outros3, impostoSelo, campo1, campo2,
            campo3, utilizador, dtAlteracao)
        SELECT IDAgente, @PIDNovaCompanhia, IDRamo,
               CAST(FLOOR(CAST(GETDATE() AS FLOAT)) AS DATETIME), nome, descricao,
               descricao1, descricao2, descricao3, outros1, outros2, outros3, impostoSelo,
               campo1, campo2, campo3, utilizador, GETDATE()
        FROM ramos
        WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    END

    INSERT INTO apolices (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEntidade, IDSegurado, IDCredor,
        dtCriacao, dtInicio, acertoVencimento, acertarPeriodo, dtTermo, dtAlterar,
        IDDuracao, descricao1, descricao2, descricao3, outros1, outros2, outros3,
        IDColaborador, dtLivre, IDPagamento, detalhesPagamento, moradaPagamento,
        localidadePagamento, codPostalPagamento, observacoes, campo1, campo2, campo3,
        utilizador, dtAlteracao, arquivado, directo, codBarras)
    SELECT IDAgente, @PIDNovaCompanhia, IDRamo, IDApolice, IDEntidade, IDSegurado,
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
    SELECT IDAgente, @PIDNovaCompanhia, IDRamo, IDApolice, IDCertificado, dtEmissao, dtFim,
           IDColaborador, observacoes, campo1, campo2, campo3
    FROM apolicesCertificados
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice

    INSERT INTO apolicesDocumentos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDDocumento, nome, dtDocumento,
        nomeFicheiro, descricao, observacoes)
    SELECT IDAgente, @PIDNovaCompanhia, IDRamo, IDApolice, IDDocumento, nome, dtDocumento,
           nomeFicheiro, descricao, observacoes
    FROM apolicesDocumentos
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
END
