-- ramos_alterarCod: gives a ramo a new code in its company (MudarRamo.vb, "alterar";
-- ExecuteNonQuery, only errors are read). The ramo row is changed first, so a code already in
-- use stops the procedure with the key error before anything else changes; then every row
-- keyed by the ramo follows it: proposals, policies, premium receipts, refunds, claim receipts,
-- claim notices and all their detail, collection, return, approval and statement rows.
CREATE PROCEDURE ramos_alterarCod
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @PIDRamo nvarchar(20),
    @PIDNovoRamo nvarchar(20)
AS
BEGIN
    UPDATE ramos SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo

    UPDATE apolices SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE apolicesCertificados SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE apolicesDocumentos SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE apolicesRescisoes SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE estornos SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE estornosCobrancas SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE estornosDevolucoes SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE estornosDocumentos SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE estornosPrestacao SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE participacoes SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE participacoes_sinistrados SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE participacoesDocumentos SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE propostas SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE propostasAprovacoes SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE propostasCertificados SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE propostasDocumentos SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE propostasReprovacoes SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE recibos SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE recibosCobrancas SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE recibosDevolucoes SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE recibosDocumentos SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE recibosPrestacao SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE sinistros SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE sinistrosCobrancas SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE sinistrosDevolucoes SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE sinistrosDocumentos SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
    UPDATE sinistrosPrestacao SET IDRamo = @PIDNovoRamo
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo
END
