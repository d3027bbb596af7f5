-- apolices_alterarCod: gives a policy a new number and/or moves it to another ramo of the same
-- company (MudarApolice.vb, "alterar"; ExecuteNonQuery, only errors are read). An empty
-- @PIDNovaApolice or @PIDNovoRamo keeps the current one. The policy row is changed first, so a
-- number already in use stops the procedure with the key error before anything else changes;
-- then every row that hangs on the policy follows it: certificates, documents, rescission,
-- premium receipts, refunds, claim receipts (with their collections, returns, documents and
-- statement links) and claim notices (with their injured parties and documents). The
-- proposal that gave the policy (propostas, propostasAprovacoes, propostasReprovacoes) keeps its
-- own key and only points to the new number.
CREATE PROCEDURE apolices_alterarCod
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @PIDRamo nvarchar(20),
    @PIDApolice nvarchar(30),
    @PIDNovaApolice nvarchar(30),
    @PIDNovoRamo nvarchar(20)
AS
BEGIN
    DECLARE @vRamo nvarchar(20)
    DECLARE @vApolice nvarchar(30)

    SET @vRamo = ISNULL(@PIDNovoRamo, @PIDRamo)
    SET @vApolice = ISNULL(@PIDNovaApolice, @PIDApolice)

    UPDATE apolices SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice

    UPDATE apolicesCertificados SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE apolicesDocumentos SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE apolicesRescisoes SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE recibos SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE recibosCobrancas SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE recibosDevolucoes SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE recibosDocumentos SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE recibosPrestacao SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE estornos SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE estornosCobrancas SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE estornosDevolucoes SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE estornosDocumentos SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE estornosPrestacao SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE sinistros SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE sinistrosCobrancas SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE sinistrosDevolucoes SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE sinistrosDocumentos SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE sinistrosPrestacao SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE participacoes SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE participacoes_sinistrados SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE participacoesDocumentos SET IDRamo = @vRamo, IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice

    UPDATE propostas SET IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE propostasAprovacoes SET IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
    UPDATE propostasReprovacoes SET IDApolice = @vApolice
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @PIDRamo AND IDApolice = @PIDApolice
END
