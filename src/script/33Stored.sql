-- prestacaoInsert: creates a statement of account (fichas/FichaPrestacao.vb gravar in add mode,
-- ExecuteNonQuery with pMostraRegistosAfectos: the last statement reports 1 row). The
-- number is the next one for the agent, company and kind (@Pdirectos), whatever the form
-- proposed, and goes back in @PIDPrestacao (the form warns when it differs). Every document
-- that prestacaoNova listed (premium receipts, refunds, claim receipts, cash entries waiting for
-- the next statement) gets its link row to the new statement and is archived ("Os recibos serão
-- arquivados"); the header is written first, as the link rows name it. The link rows are
-- written one at a time from variables: the triggers on the *Prestacao tables update the
-- document tables, which one statement may not also read.
CREATE PROCEDURE prestacaoInsert
    @PIDAgente nvarchar(20),
    @PIDCompanhia nvarchar(20),
    @Pdirectos bit,
    @PIDPrestacao bigint OUTPUT,
    @PdtCriacao datetime,
    @PimpostoSeloReter float,
    @PimpostoSeloDevolver float,
    @Pcampo1 nvarchar(50),
    @Pcampo2 nvarchar(50),
    @Pcampo3 nvarchar(50),
    @Pobservacoes ntext,
    @PIDColaborador nvarchar(20),
    @Putilizador nvarchar(50),
    @PdtAlteracao datetime
AS
BEGIN
    DECLARE @vRamo nvarchar(20)
    DECLARE @vApolice nvarchar(30)
    DECLARE @vDocumento nvarchar(30)
    DECLARE @vCaixa bigint

    SELECT @PIDPrestacao = ISNULL(MAX(IDPrestacao), 0) + 1 FROM prestacao
    WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND directos = @Pdirectos

    INSERT INTO prestacao (IDAgente, IDCompanhia, IDPrestacao, directos, dtCriacao, impSeloReter, impSeloDevolver,
        observacoes, campo1, campo2, campo3, IDColaborador, utilizador, dtAlteracao)
    VALUES (@PIDAgente, @PIDCompanhia, @PIDPrestacao, @Pdirectos, @PdtCriacao, ISNULL(@PimpostoSeloReter, 0),
        ISNULL(@PimpostoSeloDevolver, 0), @Pobservacoes, @Pcampo1, @Pcampo2, @Pcampo3, @PIDColaborador,
        @Putilizador, @PdtAlteracao)

    SELECT @vRamo = MIN(recibos.IDRamo)
    FROM recibos
    LEFT OUTER JOIN recibosPrestacao ON recibos.IDAgente = recibosPrestacao.IDAgente AND recibos.IDCompanhia = recibosPrestacao.IDCompanhia
        AND recibos.IDRamo = recibosPrestacao.IDRamo AND recibos.IDApolice = recibosPrestacao.IDApolice AND recibos.IDRecibo = recibosPrestacao.IDRecibo
    LEFT OUTER JOIN recibosDevolucoes ON recibos.IDAgente = recibosDevolucoes.IDAgente AND recibos.IDCompanhia = recibosDevolucoes.IDCompanhia
        AND recibos.IDRamo = recibosDevolucoes.IDRamo AND recibos.IDApolice = recibosDevolucoes.IDApolice AND recibos.IDRecibo = recibosDevolucoes.IDRecibo
    WHERE recibos.IDAgente = @PIDAgente AND recibos.IDCompanhia = @PIDCompanhia
        AND ISNULL(recibos.directo, 0) = @Pdirectos AND recibos.prestacao = 1 AND ISNULL(recibos.arquivado, 0) = 0
        AND recibosPrestacao.IDRecibo IS NULL AND recibosDevolucoes.IDRecibo IS NULL
    WHILE @vRamo IS NOT NULL
    BEGIN
        SELECT @vApolice = MIN(recibos.IDApolice)
        FROM recibos
        LEFT OUTER JOIN recibosPrestacao ON recibos.IDAgente = recibosPrestacao.IDAgente AND recibos.IDCompanhia = recibosPrestacao.IDCompanhia
            AND recibos.IDRamo = recibosPrestacao.IDRamo AND recibos.IDApolice = recibosPrestacao.IDApolice AND recibos.IDRecibo = recibosPrestacao.IDRecibo
        LEFT OUTER JOIN recibosDevolucoes ON recibos.IDAgente = recibosDevolucoes.IDAgente AND recibos.IDCompanhia = recibosDevolucoes.IDCompanhia
            AND recibos.IDRamo = recibosDevolucoes.IDRamo AND recibos.IDApolice = recibosDevolucoes.IDApolice AND recibos.IDRecibo = recibosDevolucoes.IDRecibo
        WHERE recibos.IDAgente = @PIDAgente AND recibos.IDCompanhia = @PIDCompanhia
            AND ISNULL(recibos.directo, 0) = @Pdirectos AND recibos.prestacao = 1 AND ISNULL(recibos.arquivado, 0) = 0
            AND recibosPrestacao.IDRecibo IS NULL AND recibosDevolucoes.IDRecibo IS NULL
            AND recibos.IDRamo = @vRamo
        SELECT @vDocumento = MIN(recibos.IDRecibo)
        FROM recibos
        LEFT OUTER JOIN recibosPrestacao ON recibos.IDAgente = recibosPrestacao.IDAgente AND recibos.IDCompanhia = recibosPrestacao.IDCompanhia
            AND recibos.IDRamo = recibosPrestacao.IDRamo AND recibos.IDApolice = recibosPrestacao.IDApolice AND recibos.IDRecibo = recibosPrestacao.IDRecibo
        LEFT OUTER JOIN recibosDevolucoes ON recibos.IDAgente = recibosDevolucoes.IDAgente AND recibos.IDCompanhia = recibosDevolucoes.IDCompanhia
            AND recibos.IDRamo = recibosDevolucoes.IDRamo AND recibos.IDApolice = recibosDevolucoes.IDApolice AND recibos.IDRecibo = recibosDevolucoes.IDRecibo
        WHERE recibos.IDAgente = @PIDAgente AND recibos.IDCompanhia = @PIDCompanhia
            AND ISNULL(recibos.directo, 0) = @Pdirectos AND recibos.prestacao = 1 AND ISNULL(recibos.arquivado, 0) = 0
            AND recibosPrestacao.IDRecibo IS NULL AND recibosDevolucoes.IDRecibo IS NULL
            AND recibos.IDRamo = @vRamo AND recibos.IDApolice = @vApolice

        UPDATE recibos SET arquivado = 1, prestacao = 0
        WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @vRamo
            AND IDApolice = @vApolice AND IDRecibo = @vDocumento
        INSERT INTO recibosPrestacao (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo, IDPrestacao, directos)
        VALUES (@PIDAgente, @PIDCompanhia, @vRamo, @vApolice, @vDocumento, @PIDPrestacao, @Pdirectos)

        SELECT @vRamo = MIN(recibos.IDRamo)
        FROM recibos
        LEFT OUTER JOIN recibosPrestacao ON recibos.IDAgente = recibosPrestacao.IDAgente AND recibos.IDCompanhia = recibosPrestacao.IDCompanhia
            AND recibos.IDRamo = recibosPrestacao.IDRamo AND recibos.IDApolice = recibosPrestacao.IDApolice AND recibos.IDRecibo = recibosPrestacao.IDRecibo
        LEFT OUTER JOIN recibosDevolucoes ON recibos.IDAgente = recibosDevolucoes.IDAgente AND recibos.IDCompanhia = recibosDevolucoes.IDCompanhia
            AND recibos.IDRamo = recibosDevolucoes.IDRamo AND recibos.IDApolice = recibosDevolucoes.IDApolice AND recibos.IDRecibo = recibosDevolucoes.IDRecibo
        WHERE recibos.IDAgente = @PIDAgente AND recibos.IDCompanhia = @PIDCompanhia
            AND ISNULL(recibos.directo, 0) = @Pdirectos AND recibos.prestacao = 1 AND ISNULL(recibos.arquivado, 0) = 0
            AND recibosPrestacao.IDRecibo IS NULL AND recibosDevolucoes.IDRecibo IS NULL
    END

    SELECT @vRamo = MIN(estornos.IDRamo)
    FROM estornos
    LEFT OUTER JOIN estornosPrestacao ON estornos.IDAgente = estornosPrestacao.IDAgente AND estornos.IDCompanhia = estornosPrestacao.IDCompanhia
        AND estornos.IDRamo = estornosPrestacao.IDRamo AND estornos.IDApolice = estornosPrestacao.IDApolice AND estornos.IDEstorno = estornosPrestacao.IDEstorno
    LEFT OUTER JOIN estornosDevolucoes ON estornos.IDAgente = estornosDevolucoes.IDAgente AND estornos.IDCompanhia = estornosDevolucoes.IDCompanhia
        AND estornos.IDRamo = estornosDevolucoes.IDRamo AND estornos.IDApolice = estornosDevolucoes.IDApolice AND estornos.IDEstorno = estornosDevolucoes.IDEstorno
    WHERE estornos.IDAgente = @PIDAgente AND estornos.IDCompanhia = @PIDCompanhia
        AND ISNULL(estornos.directo, 0) = @Pdirectos AND estornos.prestacao = 1 AND ISNULL(estornos.arquivado, 0) = 0
        AND estornosPrestacao.IDEstorno IS NULL AND estornosDevolucoes.IDEstorno IS NULL
    WHILE @vRamo IS NOT NULL
    BEGIN
        SELECT @vApolice = MIN(estornos.IDApolice)
        FROM estornos
        LEFT OUTER JOIN estornosPrestacao ON estornos.IDAgente = estornosPrestacao.IDAgente AND estornos.IDCompanhia = estornosPrestacao.IDCompanhia
            AND estornos.IDRamo = estornosPrestacao.IDRamo AND estornos.IDApolice = estornosPrestacao.IDApolice AND estornos.IDEstorno = estornosPrestacao.IDEstorno
        LEFT OUTER JOIN estornosDevolucoes ON estornos.IDAgente = estornosDevolucoes.IDAgente AND estornos.IDCompanhia = estornosDevolucoes.IDCompanhia
            AND estornos.IDRamo = estornosDevolucoes.IDRamo AND estornos.IDApolice = estornosDevolucoes.IDApolice AND estornos.IDEstorno = estornosDevolucoes.IDEstorno
        WHERE estornos.IDAgente = @PIDAgente AND estornos.IDCompanhia = @PIDCompanhia
            AND ISNULL(estornos.directo, 0) = @Pdirectos AND estornos.prestacao = 1 AND ISNULL(estornos.arquivado, 0) = 0
            AND estornosPrestacao.IDEstorno IS NULL AND estornosDevolucoes.IDEstorno IS NULL
            AND estornos.IDRamo = @vRamo
        SELECT @vDocumento = MIN(estornos.IDEstorno)
        FROM estornos
        LEFT OUTER JOIN estornosPrestacao ON estornos.IDAgente = estornosPrestacao.IDAgente AND estornos.IDCompanhia = estornosPrestacao.IDCompanhia
            AND estornos.IDRamo = estornosPrestacao.IDRamo AND estornos.IDApolice = estornosPrestacao.IDApolice AND estornos.IDEstorno = estornosPrestacao.IDEstorno
        LEFT OUTER JOIN estornosDevolucoes ON estornos.IDAgente = estornosDevolucoes.IDAgente AND estornos.IDCompanhia = estornosDevolucoes.IDCompanhia
            AND estornos.IDRamo = estornosDevolucoes.IDRamo AND estornos.IDApolice = estornosDevolucoes.IDApolice AND estornos.IDEstorno = estornosDevolucoes.IDEstorno
        WHERE estornos.IDAgente = @PIDAgente AND estornos.IDCompanhia = @PIDCompanhia
            AND ISNULL(estornos.directo, 0) = @Pdirectos AND estornos.prestacao = 1 AND ISNULL(estornos.arquivado, 0) = 0
            AND estornosPrestacao.IDEstorno IS NULL AND estornosDevolucoes.IDEstorno IS NULL
            AND estornos.IDRamo = @vRamo AND estornos.IDApolice = @vApolice

        UPDATE estornos SET arquivado = 1, prestacao = 0
        WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @vRamo
            AND IDApolice = @vApolice AND IDEstorno = @vDocumento
        INSERT INTO estornosPrestacao (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno, IDPrestacao, directos)
        VALUES (@PIDAgente, @PIDCompanhia, @vRamo, @vApolice, @vDocumento, @PIDPrestacao, @Pdirectos)

        SELECT @vRamo = MIN(estornos.IDRamo)
        FROM estornos
        LEFT OUTER JOIN estornosPrestacao ON estornos.IDAgente = estornosPrestacao.IDAgente AND estornos.IDCompanhia = estornosPrestacao.IDCompanhia
            AND estornos.IDRamo = estornosPrestacao.IDRamo AND estornos.IDApolice = estornosPrestacao.IDApolice AND estornos.IDEstorno = estornosPrestacao.IDEstorno
        LEFT OUTER JOIN estornosDevolucoes ON estornos.IDAgente = estornosDevolucoes.IDAgente AND estornos.IDCompanhia = estornosDevolucoes.IDCompanhia
            AND estornos.IDRamo = estornosDevolucoes.IDRamo AND estornos.IDApolice = estornosDevolucoes.IDApolice AND estornos.IDEstorno = estornosDevolucoes.IDEstorno
        WHERE estornos.IDAgente = @PIDAgente AND estornos.IDCompanhia = @PIDCompanhia
            AND ISNULL(estornos.directo, 0) = @Pdirectos AND estornos.prestacao = 1 AND ISNULL(estornos.arquivado, 0) = 0
            AND estornosPrestacao.IDEstorno IS NULL AND estornosDevolucoes.IDEstorno IS NULL
    END

    SELECT @vRamo = MIN(sinistros.IDRamo)
    FROM sinistros
    LEFT OUTER JOIN sinistrosPrestacao ON sinistros.IDAgente = sinistrosPrestacao.IDAgente AND sinistros.IDCompanhia = sinistrosPrestacao.IDCompanhia
        AND sinistros.IDRamo = sinistrosPrestacao.IDRamo AND sinistros.IDApolice = sinistrosPrestacao.IDApolice AND sinistros.IDSinistro = sinistrosPrestacao.IDSinistro
    LEFT OUTER JOIN sinistrosDevolucoes ON sinistros.IDAgente = sinistrosDevolucoes.IDAgente AND sinistros.IDCompanhia = sinistrosDevolucoes.IDCompanhia
        AND sinistros.IDRamo = sinistrosDevolucoes.IDRamo AND sinistros.IDApolice = sinistrosDevolucoes.IDApolice AND sinistros.IDSinistro = sinistrosDevolucoes.IDSinistro
    WHERE sinistros.IDAgente = @PIDAgente AND sinistros.IDCompanhia = @PIDCompanhia
        AND ISNULL(sinistros.directo, 0) = @Pdirectos AND sinistros.prestacao = 1 AND ISNULL(sinistros.arquivado, 0) = 0
        AND sinistrosPrestacao.IDSinistro IS NULL AND sinistrosDevolucoes.IDSinistro IS NULL
    WHILE @vRamo IS NOT NULL
    BEGIN
        SELECT @vApolice = MIN(sinistros.IDApolice)
        FROM sinistros
        LEFT OUTER JOIN sinistrosPrestacao ON sinistros.IDAgente = sinistrosPrestacao.IDAgente AND sinistros.IDCompanhia = sinistrosPrestacao.IDCompanhia
            AND sinistros.IDRamo = sinistrosPrestacao.IDRamo AND sinistros.IDApolice = sinistrosPrestacao.IDApolice AND sinistros.IDSinistro = sinistrosPrestacao.IDSinistro
        LEFT OUTER JOIN sinistrosDevolucoes ON sinistros.IDAgente = sinistrosDevolucoes.IDAgente AND sinistros.IDCompanhia = sinistrosDevolucoes.IDCompanhia
            AND sinistros.IDRamo = sinistrosDevolucoes.IDRamo AND sinistros.IDApolice = sinistrosDevolucoes.IDApolice AND sinistros.IDSinistro = sinistrosDevolucoes.IDSinistro
        WHERE sinistros.IDAgente = @PIDAgente AND sinistros.IDCompanhia = @PIDCompanhia
            AND ISNULL(sinistros.directo, 0) = @Pdirectos AND sinistros.prestacao = 1 AND ISNULL(sinistros.arquivado, 0) = 0
            AND sinistrosPrestacao.IDSinistro IS NULL AND sinistrosDevolucoes.IDSinistro IS NULL
            AND sinistros.IDRamo = @vRamo
        SELECT @vDocumento = MIN(sinistros.IDSinistro)
        FROM sinistros
        LEFT OUTER JOIN sinistrosPrestacao ON sinistros.IDAgente = sinistrosPrestacao.IDAgente AND sinistros.IDCompanhia = sinistrosPrestacao.IDCompanhia
            AND sinistros.IDRamo = sinistrosPrestacao.IDRamo AND sinistros.IDApolice = sinistrosPrestacao.IDApolice AND sinistros.IDSinistro = sinistrosPrestacao.IDSinistro
        LEFT OUTER JOIN sinistrosDevolucoes ON sinistros.IDAgente = sinistrosDevolucoes.IDAgente AND sinistros.IDCompanhia = sinistrosDevolucoes.IDCompanhia
            AND sinistros.IDRamo = sinistrosDevolucoes.IDRamo AND sinistros.IDApolice = sinistrosDevolucoes.IDApolice AND sinistros.IDSinistro = sinistrosDevolucoes.IDSinistro
        WHERE sinistros.IDAgente = @PIDAgente AND sinistros.IDCompanhia = @PIDCompanhia
            AND ISNULL(sinistros.directo, 0) = @Pdirectos AND sinistros.prestacao = 1 AND ISNULL(sinistros.arquivado, 0) = 0
            AND sinistrosPrestacao.IDSinistro IS NULL AND sinistrosDevolucoes.IDSinistro IS NULL
            AND sinistros.IDRamo = @vRamo AND sinistros.IDApolice = @vApolice

        UPDATE sinistros SET arquivado = 1, prestacao = 0
        WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDRamo = @vRamo
            AND IDApolice = @vApolice AND IDSinistro = @vDocumento
        INSERT INTO sinistrosPrestacao (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro, IDPrestacao, directos)
        VALUES (@PIDAgente, @PIDCompanhia, @vRamo, @vApolice, @vDocumento, @PIDPrestacao, @Pdirectos)

        SELECT @vRamo = MIN(sinistros.IDRamo)
        FROM sinistros
        LEFT OUTER JOIN sinistrosPrestacao ON sinistros.IDAgente = sinistrosPrestacao.IDAgente AND sinistros.IDCompanhia = sinistrosPrestacao.IDCompanhia
            AND sinistros.IDRamo = sinistrosPrestacao.IDRamo AND sinistros.IDApolice = sinistrosPrestacao.IDApolice AND sinistros.IDSinistro = sinistrosPrestacao.IDSinistro
        LEFT OUTER JOIN sinistrosDevolucoes ON sinistros.IDAgente = sinistrosDevolucoes.IDAgente AND sinistros.IDCompanhia = sinistrosDevolucoes.IDCompanhia
            AND sinistros.IDRamo = sinistrosDevolucoes.IDRamo AND sinistros.IDApolice = sinistrosDevolucoes.IDApolice AND sinistros.IDSinistro = sinistrosDevolucoes.IDSinistro
        WHERE sinistros.IDAgente = @PIDAgente AND sinistros.IDCompanhia = @PIDCompanhia
            AND ISNULL(sinistros.directo, 0) = @Pdirectos AND sinistros.prestacao = 1 AND ISNULL(sinistros.arquivado, 0) = 0
            AND sinistrosPrestacao.IDSinistro IS NULL AND sinistrosDevolucoes.IDSinistro IS NULL
    END

    SELECT @vCaixa = MIN(caixa.IDCaixa)
    FROM caixa
    LEFT OUTER JOIN caixaPrestacao ON caixa.IDAgente = caixaPrestacao.IDAgente
        AND caixa.IDCompanhia = caixaPrestacao.IDCompanhia AND caixa.IDCaixa = caixaPrestacao.IDCaixa
    WHERE caixa.IDAgente = @PIDAgente AND caixa.IDCompanhia = @PIDCompanhia
        AND ISNULL(caixa.directo, 0) = @Pdirectos AND caixa.prestacao = 1 AND ISNULL(caixa.arquivado, 0) = 0
        AND caixaPrestacao.IDCaixa IS NULL
    WHILE @vCaixa IS NOT NULL
    BEGIN
        UPDATE caixa SET arquivado = 1, prestacao = 0
        WHERE IDAgente = @PIDAgente AND IDCompanhia = @PIDCompanhia AND IDCaixa = @vCaixa
        INSERT INTO caixaPrestacao (IDAgente, IDCompanhia, IDCaixa, IDPrestacao, directos)
        VALUES (@PIDAgente, @PIDCompanhia, @vCaixa, @PIDPrestacao, @Pdirectos)

        SELECT @vCaixa = MIN(caixa.IDCaixa)
        FROM caixa
        LEFT OUTER JOIN caixaPrestacao ON caixa.IDAgente = caixaPrestacao.IDAgente
            AND caixa.IDCompanhia = caixaPrestacao.IDCompanhia AND caixa.IDCaixa = caixaPrestacao.IDCaixa
        WHERE caixa.IDAgente = @PIDAgente AND caixa.IDCompanhia = @PIDCompanhia
            AND ISNULL(caixa.directo, 0) = @Pdirectos AND caixa.prestacao = 1 AND ISNULL(caixa.arquivado, 0) = 0
            AND caixaPrestacao.IDCaixa IS NULL
    END
END
