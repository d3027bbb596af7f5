-- cadastro: the account of one policyholder (Cadastro.Eventos.vb mChamarCadastro, ExecuteReader; the
-- first row is read by name in Cadastro.Seccoes.vb preencherInformacao). One row: the entity's card
-- data and its money totals, leaving out documents returned to the company:
--   premios              = premium receipts (premioTotal)
--   estornosSinistros    = refunds + claim receipts owed to the client (premioTotal)
--   pagPremios           = what the client paid on the premium receipts (collections)
--   pagEstornosSinistros = what was paid to the client on refunds and claim receipts
--   debito  = premios - pagPremios (the client still owes)
--   credito = estornosSinistros - pagEstornosSinistros (still owed to the client)
--   saldo   = debito - credito
-- No row when the entity does not exist.
CREATE PROCEDURE cadastro
    @PIDAgente nvarchar(20),
    @PIDEntidade nvarchar(30)
AS
BEGIN
    DECLARE @vPremios float
    DECLARE @vEstornos float
    DECLARE @vSinistros float
    DECLARE @vPagPremios float
    DECLARE @vPagEstornos float
    DECLARE @vPagSinistros float

    SELECT @vPremios = ISNULL(SUM(recibos.premioTotal), 0)
    FROM recibos
    LEFT OUTER JOIN recibosDevolucoes ON recibos.IDAgente = recibosDevolucoes.IDAgente AND recibos.IDCompanhia = recibosDevolucoes.IDCompanhia
        AND recibos.IDRamo = recibosDevolucoes.IDRamo AND recibos.IDApolice = recibosDevolucoes.IDApolice AND recibos.IDRecibo = recibosDevolucoes.IDRecibo
    WHERE recibos.IDAgente = @PIDAgente AND recibos.IDEntidade = @PIDEntidade AND recibosDevolucoes.IDRecibo IS NULL

    SELECT @vEstornos = ISNULL(SUM(estornos.premioTotal), 0)
    FROM estornos
    LEFT OUTER JOIN estornosDevolucoes ON estornos.IDAgente = estornosDevolucoes.IDAgente AND estornos.IDCompanhia = estornosDevolucoes.IDCompanhia
        AND estornos.IDRamo = estornosDevolucoes.IDRamo AND estornos.IDApolice = estornosDevolucoes.IDApolice AND estornos.IDEstorno = estornosDevolucoes.IDEstorno
    WHERE estornos.IDAgente = @PIDAgente AND estornos.IDEntidade = @PIDEntidade AND estornosDevolucoes.IDEstorno IS NULL

    SELECT @vSinistros = ISNULL(SUM(sinistros.premioTotal), 0)
    FROM sinistros
    LEFT OUTER JOIN sinistrosDevolucoes ON sinistros.IDAgente = sinistrosDevolucoes.IDAgente AND sinistros.IDCompanhia = sinistrosDevolucoes.IDCompanhia
        AND sinistros.IDRamo = sinistrosDevolucoes.IDRamo AND sinistros.IDApolice = sinistrosDevolucoes.IDApolice AND sinistros.IDSinistro = sinistrosDevolucoes.IDSinistro
    WHERE sinistros.IDAgente = @PIDAgente AND sinistros.IDEntidade = @PIDEntidade AND sinistrosDevolucoes.IDSinistro IS NULL

    SELECT @vPagPremios = ISNULL(SUM(recibosCobrancas.valor), 0)
    FROM recibosCobrancas
    INNER JOIN recibos ON recibosCobrancas.IDAgente = recibos.IDAgente AND recibosCobrancas.IDCompanhia = recibos.IDCompanhia
        AND recibosCobrancas.IDRamo = recibos.IDRamo AND recibosCobrancas.IDApolice = recibos.IDApolice AND recibosCobrancas.IDRecibo = recibos.IDRecibo
    LEFT OUTER JOIN recibosDevolucoes ON recibos.IDAgente = recibosDevolucoes.IDAgente AND recibos.IDCompanhia = recibosDevolucoes.IDCompanhia
        AND recibos.IDRamo = recibosDevolucoes.IDRamo AND recibos.IDApolice = recibosDevolucoes.IDApolice AND recibos.IDRecibo = recibosDevolucoes.IDRecibo
    WHERE recibos.IDAgente = @PIDAgente AND recibos.IDEntidade = @PIDEntidade AND recibosDevolucoes.IDRecibo IS NULL

    SELECT @vPagEstornos = ISNULL(SUM(estornosCobrancas.valor), 0)
    FROM estornosCobrancas
    INNER JOIN estornos ON estornosCobrancas.IDAgente = estornos.IDAgente AND estornosCobrancas.IDCompanhia = estornos.IDCompanhia
        AND estornosCobrancas.IDRamo = estornos.IDRamo AND estornosCobrancas.IDApolice = estornos.IDApolice AND estornosCobrancas.IDEstorno = estornos.IDEstorno
    LEFT OUTER JOIN estornosDevolucoes ON estornos.IDAgente = estornosDevolucoes.IDAgente AND estornos.IDCompanhia = estornosDevolucoes.IDCompanhia
        AND estornos.IDRamo = estornosDevolucoes.IDRamo AND estornos.IDApolice = estornosDevolucoes.IDApolice AND estornos.IDEstorno = estornosDevolucoes.IDEstorno
    WHERE estornos.IDAgente = @PIDAgente AND estornos.IDEntidade = @PIDEntidade AND estornosDevolucoes.IDEstorno IS NULL

    SELECT @vPagSinistros = ISNULL(SUM(sinistrosCobrancas.valor), 0)
    FROM sinistrosCobrancas
    INNER JOIN sinistros ON sinistrosCobrancas.IDAgente = sinistros.IDAgente AND sinistrosCobrancas.IDCompanhia = sinistros.IDCompanhia
        AND sinistrosCobrancas.IDRamo = sinistros.IDRamo AND sinistrosCobrancas.IDApolice = sinistros.IDApolice AND sinistrosCobrancas.IDSinistro = sinistros.IDSinistro
    LEFT OUTER JOIN sinistrosDevolucoes ON sinistros.IDAgente = sinistrosDevolucoes.IDAgente AND sinistros.IDCompanhia = sinistrosDevolucoes.IDCompanhia
        AND sinistros.IDRamo = sinistrosDevolucoes.IDRamo AND sinistros.IDApolice = sinistrosDevolucoes.IDApolice AND sinistros.IDSinistro = sinistrosDevolucoes.IDSinistro
    WHERE sinistros.IDAgente = @PIDAgente AND sinistros.IDEntidade = @PIDEntidade AND sinistrosDevolucoes.IDSinistro IS NULL

    SELECT entidades.IDEntidade, entidades.nome AS Nome, entidades.morada, entidades.localidade,
           entidades.codPostal, actividades.nome AS actividadeNome, entidadesTipos.nome AS entidadeTipoNome,
           entidades.telefone, entidades.telemovel, entidades.fax, entidades.mail, entidades.www,
           entidades.contribuinte, entidades.bi,
           @vPremios AS premios,
           @vEstornos + @vSinistros AS estornosSinistros,
           @vPagPremios AS pagPremios,
           @vPagEstornos + @vPagSinistros AS pagEstornosSinistros,
           @vPremios - @vPagPremios AS debito,
           @vEstornos + @vSinistros - @vPagEstornos - @vPagSinistros AS credito,
           (@vPremios - @vPagPremios) - (@vEstornos + @vSinistros - @vPagEstornos - @vPagSinistros) AS saldo
    FROM entidades
    LEFT OUTER JOIN actividades ON entidades.IDActividade = actividades.IDActividade
    LEFT OUTER JOIN entidadesTipos ON entidades.IDTipoEntidade = entidadesTipos.IDTipoEntidade
    WHERE entidades.IDAgente = @PIDAgente AND entidades.IDEntidade = @PIDEntidade
END
