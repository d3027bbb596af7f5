-- Contents of a new database, sent in one batch after cconteudo.sql (which declares the
-- variables and sets @demonstracao, @repositorio, @IDAgente, @agenteNome, @IDColaborador and
-- @colaboradorNome):
-- the lookup tables, the first agent, the administrator with an empty password (NULL), the
-- administrators' group with every permission and, for a demonstration database, a few rows
-- of each main record (fewer than 10 a table: the demonstration licence refuses new rows in a
-- table that holds 10).

SET @utilizador = LEFT(@colaboradorNome, 20)
SET @hoje = CAST(FLOOR(CAST(GETDATE() AS FLOAT)) AS DATETIME)

-- Lookup tables ------------------------------------------------------------------------------

INSERT INTO actividades (IDActividade, nome) VALUES (N'AGR', N'Agricultura e pescas')
INSERT INTO actividades (IDActividade, nome) VALUES (N'IND', N'Indústria')
INSERT INTO actividades (IDActividade, nome) VALUES (N'CON', N'Construção')
INSERT INTO actividades (IDActividade, nome) VALUES (N'COM', N'Comércio')
INSERT INTO actividades (IDActividade, nome) VALUES (N'SER', N'Serviços')
INSERT INTO actividades (IDActividade, nome) VALUES (N'TRA', N'Transportes')
INSERT INTO actividades (IDActividade, nome) VALUES (N'OUT', N'Outras')

INSERT INTO caixasTipos (IDTipoCaixa, nome) VALUES ('DES', N'Despesa')
INSERT INTO caixasTipos (IDTipoCaixa, nome) VALUES ('REC', N'Receita')
INSERT INTO caixasTipos (IDTipoCaixa, nome) VALUES ('ADI', N'Adiantamento')
INSERT INTO caixasTipos (IDTipoCaixa, nome) VALUES ('DEP', N'Depósito bancário')
INSERT INTO caixasTipos (IDTipoCaixa, nome) VALUES ('OUT', N'Outro movimento')

INSERT INTO cobrancasTipos (IDTipoCobranca, nome) VALUES ('NUM', N'Numerário')
INSERT INTO cobrancasTipos (IDTipoCobranca, nome) VALUES ('CHQ', N'Cheque')
INSERT INTO cobrancasTipos (IDTipoCobranca, nome) VALUES ('TRF', N'Transferência bancária')
INSERT INTO cobrancasTipos (IDTipoCobranca, nome) VALUES ('MB', N'Multibanco')
INSERT INTO cobrancasTipos (IDTipoCobranca, nome) VALUES ('DD', N'Débito directo')

INSERT INTO colaboradoresTipos (IDTipoColaborador, nome) VALUES (N'ADM', N'Administrativo')
INSERT INTO colaboradoresTipos (IDTipoColaborador, nome) VALUES (N'COM', N'Comercial')
INSERT INTO colaboradoresTipos (IDTipoColaborador, nome) VALUES (N'GER', N'Gerência')

INSERT INTO credoresTipos (IDTipoCredor, nome) VALUES (N'BAN', N'Banco')
INSERT INTO credoresTipos (IDTipoCredor, nome) VALUES (N'LEA', N'Locação financeira')
INSERT INTO credoresTipos (IDTipoCredor, nome) VALUES (N'OUT', N'Outro credor')

INSERT INTO entidadesTipos (IDTipoEntidade, nome) VALUES (N'PAR', N'Particular')
INSERT INTO entidadesTipos (IDTipoEntidade, nome) VALUES (N'ENI', N'Empresário em nome individual')
INSERT INTO entidadesTipos (IDTipoEntidade, nome) VALUES (N'EMP', N'Empresa')

INSERT INTO recibosTipos (IDTipoRecibo, nome) VALUES (N'NOV', N'Novo')
INSERT INTO recibosTipos (IDTipoRecibo, nome) VALUES (N'CON', N'Continuado')
INSERT INTO recibosTipos (IDTipoRecibo, nome) VALUES (N'ADI', N'Adicional')
INSERT INTO recibosTipos (IDTipoRecibo, nome) VALUES (N'FRA', N'Fraccionamento')

INSERT INTO estornosTipos (IDTipoEstorno, nome) VALUES (N'EST', N'Estorno')
INSERT INTO estornosTipos (IDTipoEstorno, nome) VALUES (N'ANU', N'Anulação')
INSERT INTO estornosTipos (IDTipoEstorno, nome) VALUES (N'ACE', N'Acerto')

INSERT INTO sinistrosTipos (IDTipoSinistro, nome) VALUES (N'IND', N'Indemnização')
INSERT INTO sinistrosTipos (IDTipoSinistro, nome) VALUES (N'REE', N'Reembolso de despesas')
INSERT INTO sinistrosTipos (IDTipoSinistro, nome) VALUES (N'FRQ', N'Franquia')

INSERT INTO participacoesTipos (IDTipoParticipacao, nome) VALUES (N'AUT', N'Automóvel')
INSERT INTO participacoesTipos (IDTipoParticipacao, nome) VALUES (N'PAT', N'Patrimonial')
INSERT INTO participacoesTipos (IDTipoParticipacao, nome) VALUES (N'PES', N'Pessoal')
INSERT INTO participacoesTipos (IDTipoParticipacao, nome) VALUES (N'ATR', N'Acidente de trabalho')

INSERT INTO sinistradosTipos (IDTipoSinistrado, nome) VALUES (N'CON', N'Condutor')
INSERT INTO sinistradosTipos (IDTipoSinistrado, nome) VALUES (N'PAS', N'Passageiro')
INSERT INTO sinistradosTipos (IDTipoSinistrado, nome) VALUES (N'PEO', N'Peão')
INSERT INTO sinistradosTipos (IDTipoSinistrado, nome) VALUES (N'TER', N'Terceiro')
INSERT INTO sinistradosTipos (IDTipoSinistrado, nome) VALUES (N'TRA', N'Trabalhador')

INSERT INTO motivosAprovacoes (IDMotivoAprovacao, nome) VALUES (N'ACE', N'Aceite pela companhia')
INSERT INTO motivosAprovacoes (IDMotivoAprovacao, nome) VALUES (N'CON', N'Aceite com condições')

INSERT INTO motivosReprovacoes (IDMotivoReprovacao, nome) VALUES (N'REC', N'Recusada pela companhia')
INSERT INTO motivosReprovacoes (IDMotivoReprovacao, nome) VALUES (N'DES', N'Desistência do cliente')

INSERT INTO motivosRescisoes (IDMotivoRescisao, nome) VALUES (N'FPG', N'Falta de pagamento')
INSERT INTO motivosRescisoes (IDMotivoRescisao, nome) VALUES (N'CLI', N'Pedido do cliente')
INSERT INTO motivosRescisoes (IDMotivoRescisao, nome) VALUES (N'CIA', N'Pedido da companhia')
INSERT INTO motivosRescisoes (IDMotivoRescisao, nome) VALUES (N'VEN', N'Venda do bem seguro')

INSERT INTO motivosDevolucoes (IDMotivoDevolucao, nome) VALUES (N'FPG', N'Falta de pagamento')
INSERT INTO motivosDevolucoes (IDMotivoDevolucao, nome) VALUES (N'ANU', N'Anulação pedida pelo cliente')
INSERT INTO motivosDevolucoes (IDMotivoDevolucao, nome) VALUES (N'ERR', N'Emitido por erro')

INSERT INTO motivosEstornos (IDMotivoEstorno, nome) VALUES (N'ANU', N'Anulação da apólice')
INSERT INTO motivosEstornos (IDMotivoEstorno, nome) VALUES (N'ALT', N'Alteração do contrato')
INSERT INTO motivosEstornos (IDMotivoEstorno, nome) VALUES (N'DUP', N'Cobrança em duplicado')

INSERT INTO motivosSinistros (IDMotivoSinistro, nome) VALUES (N'DM', N'Danos materiais')
INSERT INTO motivosSinistros (IDMotivoSinistro, nome) VALUES (N'DC', N'Danos corporais')
INSERT INTO motivosSinistros (IDMotivoSinistro, nome) VALUES (N'PT', N'Perda total')
INSERT INTO motivosSinistros (IDMotivoSinistro, nome) VALUES (N'RC', N'Responsabilidade civil')

INSERT INTO motivosParticipacoes (IDMotivoParticipacao, nome) VALUES (N'COL', N'Colisão')
INSERT INTO motivosParticipacoes (IDMotivoParticipacao, nome) VALUES (N'ROU', N'Furto ou roubo')
INSERT INTO motivosParticipacoes (IDMotivoParticipacao, nome) VALUES (N'INC', N'Incêndio')
INSERT INTO motivosParticipacoes (IDMotivoParticipacao, nome) VALUES (N'AGU', N'Danos por água')
INSERT INTO motivosParticipacoes (IDMotivoParticipacao, nome) VALUES (N'QUE', N'Queda ou acidente pessoal')

-- mesesIntervalo: the months between two due dates (dbo.dtVencimento).
INSERT INTO duracoes (IDDuracao, nome, mesesIntervalo) VALUES (N'ANU', N'Anual', 12)
INSERT INTO duracoes (IDDuracao, nome, mesesIntervalo) VALUES (N'SEM', N'Semestral', 6)
INSERT INTO duracoes (IDDuracao, nome, mesesIntervalo) VALUES (N'TRI', N'Trimestral', 3)
INSERT INTO duracoes (IDDuracao, nome, mesesIntervalo) VALUES (N'MEN', N'Mensal', 1)

INSERT INTO pagamentos (IDPagamento, nome) VALUES (N'NUM', N'Numerário')
INSERT INTO pagamentos (IDPagamento, nome) VALUES (N'CHQ', N'Cheque')
INSERT INTO pagamentos (IDPagamento, nome) VALUES (N'TRF', N'Transferência bancária')
INSERT INTO pagamentos (IDPagamento, nome) VALUES (N'DD', N'Débito directo')
INSERT INTO pagamentos (IDPagamento, nome) VALUES (N'MB', N'Multibanco')

-- First agent, administrator, administrators' group ----------------------------------------

INSERT INTO agentes (IDAgente, dtCriacao, nome, repositorio, irs, utilizador, dtAlteracao)
VALUES (@IDAgente, @hoje, @agenteNome, @repositorio, 0, @utilizador, GETDATE())

-- An empty password is stored as NULL (Permissoes.mLogIn tests "password IS NULL").
INSERT INTO colaboradores (IDColaborador, IDTipoColaborador, dtCriacao, password, activo, administrador,
    nome, registarAccoes, utilizador, dtAlteracao)
VALUES (@IDColaborador, N'GER', @hoje, NULL, 1, 1, @colaboradorNome, 0, @utilizador, GETDATE())

-- The permission bits follow the column order of grupos (PermissoesTipos 3 to 59).
INSERT INTO grupos (IDGrupo, dtCriacao, nome,
    agentesV, agentesC, agentesA, apolicesV, apolicesC, apolicesA,
    cobrancasV, cobrancasC, cobrancasA, devolucoesV, devolucoesC, devolucoesA,
    colaboradoresV, colaboradoresC, colaboradoresA, gruposV, gruposC, gruposA,
    companhiasV, companhiasC, companhiasA, configuracoesV, configuracoesC, configuracoesA,
    credoresV, credoresC, credoresA, entidadesV, entidadesC, entidadesA,
    estornosV, estornosC, estornosA, participacoesV, participacoesC, participacoesA,
    prestacoesV, prestacoesC, prestacoesA, propostasV, propostasC, propostasA,
    ramosV, ramosC, ramosA, premiosV, premiosC, premiosA,
    sinistradosV, sinistradosC, sinistradosA, sinistrosV, sinistrosC, sinistrosA,
    recibosCompanhiasV, recibosCompanhiasC, recibosCompanhiasA,
    activo, utilizador, dtAlteracao)
VALUES (N'ADM', @hoje, N'Administradores',
    1, 1, 1, 1, 1, 1,
    1, 1, 1, 1, 1, 1,
    1, 1, 1, 1, 1, 1,
    1, 1, 1, 1, 1, 1,
    1, 1, 1, 1, 1, 1,
    1, 1, 1, 1, 1, 1,
    1, 1, 1, 1, 1, 1,
    1, 1, 1, 1, 1, 1,
    1, 1, 1, 1, 1, 1,
    1, 1, 1,
    1, @utilizador, GETDATE())

INSERT INTO colaboradoresGrupos (IDColaborador, IDGrupo) VALUES (@IDColaborador, N'ADM')

-- Demonstration rows -------------------------------------------------------------------------
-- Dates are counted back from today, so the lists (which open on the last 20 days) and the
-- cash sheet of today show them.

IF @demonstracao = 1
BEGIN
    -- Companies and their branches
    INSERT INTO companhias (IDAgente, IDCompanhia, dtCriacao, nome, nomeAbreviado, morada, localidade, codPostal,
        telefone, fax, contribuinte, mediador, www, mail, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'ATL', DATEADD(day, -15, @hoje), N'Atlântico Companhia de Seguros, S.A.', N'Atlântico',
        N'Avenida da Liberdade, 100', N'Lisboa', N'1250-096 Lisboa', N'213000100', N'213000101', 500000001,
        N'M-1001', N'www.atlantico-seguros.example', N'geral@atlantico-seguros.example', @utilizador, GETDATE())
    INSERT INTO companhias (IDAgente, IDCompanhia, dtCriacao, nome, nomeAbreviado, morada, localidade, codPostal,
        telefone, fax, contribuinte, mediador, www, mail, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'HOR', DATEADD(day, -14, @hoje), N'Horizonte Seguros, S.A.', N'Horizonte',
        N'Rua de Santa Catarina, 250', N'Porto', N'4000-442 Porto', N'222000200', N'222000201', 500000002,
        N'H-2002', N'www.horizonte-seguros.example', N'apoio@horizonte-seguros.example', @utilizador, GETDATE())
    INSERT INTO companhias (IDAgente, IDCompanhia, dtCriacao, nome, nomeAbreviado, morada, localidade, codPostal,
        telefone, fax, contribuinte, mediador, www, mail, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'MUT', DATEADD(day, -13, @hoje), N'Mútua do Centro - Seguros de Vida', N'Mútua do Centro',
        N'Praça da República, 12', N'Coimbra', N'3000-343 Coimbra', N'239000300', N'239000301', 500000003,
        N'V-3003', N'www.mutua-centro.example', N'vida@mutua-centro.example', @utilizador, GETDATE())

    INSERT INTO companhiasContactos (IDAgente, IDCompanhia, IDContacto, nome, relacao, telefone, telemovel, mail)
    VALUES (@IDAgente, N'ATL', N'1', N'Paula Mendes', N'Gestora de mediadores', N'213000150', N'912000150', N'paula.mendes@atlantico-seguros.example')

    INSERT INTO ramos (IDAgente, IDCompanhia, IDRamo, dtCriacao, nome, descricao, impostoSelo, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'ATL', N'AUT', DATEADD(day, -15, @hoje), N'Automóvel', N'Responsabilidade civil e danos próprios', 9, @utilizador, GETDATE())
    INSERT INTO ramos (IDAgente, IDCompanhia, IDRamo, dtCriacao, nome, descricao, impostoSelo, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'ATL', N'MRH', DATEADD(day, -15, @hoje), N'Multirriscos Habitação', N'Edifício e recheio', 5, @utilizador, GETDATE())
    INSERT INTO ramos (IDAgente, IDCompanhia, IDRamo, dtCriacao, nome, descricao, impostoSelo, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'HOR', N'AUT', DATEADD(day, -14, @hoje), N'Automóvel', N'Responsabilidade civil obrigatória', 9, @utilizador, GETDATE())
    INSERT INTO ramos (IDAgente, IDCompanhia, IDRamo, dtCriacao, nome, descricao, impostoSelo, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'HOR', N'ATR', DATEADD(day, -14, @hoje), N'Acidentes de Trabalho', N'Trabalhadores por conta de outrem', 5, @utilizador, GETDATE())
    INSERT INTO ramos (IDAgente, IDCompanhia, IDRamo, dtCriacao, nome, descricao, impostoSelo, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'MUT', N'VID', DATEADD(day, -13, @hoje), N'Vida Risco', N'Morte e invalidez', 0, @utilizador, GETDATE())

    -- Policy holders (tomadores), creditors and injured parties
    INSERT INTO entidades (IDAgente, IDEntidade, IDTipoEntidade, dtCriacao, nome, morada, localidade, codPostal,
        telefone, telemovel, contribuinte, mail, IDActividade, bi, dtNascimento, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'1', N'PAR', DATEADD(day, -12, @hoje), N'João Manuel Silva', N'Rua das Flores, 15 - 2.º Esq.',
        N'Lisboa', N'1200-192 Lisboa', N'218000001', N'919000001', 210000001, N'joao.silva@correio.example', N'SER',
        10000001, DATEADD(year, -45, @hoje), @utilizador, GETDATE())
    INSERT INTO entidades (IDAgente, IDEntidade, IDTipoEntidade, dtCriacao, nome, morada, localidade, codPostal,
        telefone, telemovel, contribuinte, mail, IDActividade, bi, dtNascimento, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'2', N'PAR', DATEADD(day, -11, @hoje), N'Maria Teresa Santos', N'Avenida Central, 40',
        N'Braga', N'4710-229 Braga', N'253000002', N'916000002', 210000002, N'maria.santos@correio.example', N'COM',
        10000002, DATEADD(day, 3, DATEADD(year, -38, @hoje)), @utilizador, GETDATE())
    INSERT INTO entidades (IDAgente, IDEntidade, IDTipoEntidade, dtCriacao, nome, morada, localidade, codPostal,
        telefone, contribuinte, pColectiva, cae, mail, IDActividade, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'3', N'EMP', DATEADD(day, -10, @hoje), N'Padaria Central, Lda.', N'Largo do Mercado, 3',
        N'Aveiro', N'3800-200 Aveiro', N'234000003', 510000003, 510000003, 10711, N'padaria.central@correio.example',
        N'IND', @utilizador, GETDATE())
    INSERT INTO entidades (IDAgente, IDEntidade, IDTipoEntidade, dtCriacao, nome, morada, localidade, codPostal,
        telemovel, contribuinte, IDActividade, bi, dtNascimento, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'4', N'ENI', DATEADD(day, -9, @hoje), N'Carlos Alberto Ferreira', N'Rua do Sol, 7',
        N'Faro', N'8000-150 Faro', N'962000004', 210000004, N'TRA', 10000004, DATEADD(day, -20, DATEADD(year, -52, @hoje)),
        @utilizador, GETDATE())

    INSERT INTO entidadesContactos (IDAgente, IDEntidade, IDContacto, nome, relacao, telefone, mail)
    VALUES (@IDAgente, N'3', N'1', N'Rosa Almeida', N'Gerente', N'234000033', N'rosa.almeida@correio.example')

    INSERT INTO credores (IDAgente, IDCredor, IDTipoCredor, dtCriacao, nome, morada, localidade, codPostal, telefone,
        contribuinte, IDActividade, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'BN', N'BAN', DATEADD(day, -12, @hoje), N'Banco do Norte, S.A.', N'Rua Nova, 1', N'Porto',
        N'4050-001 Porto', N'225000010', 500000010, N'SER', @utilizador, GETDATE())
    INSERT INTO credores (IDAgente, IDCredor, IDTipoCredor, dtCriacao, nome, morada, localidade, codPostal, telefone,
        contribuinte, IDActividade, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'LS', N'LEA', DATEADD(day, -11, @hoje), N'Leasing Sul, S.A.', N'Avenida do Mar, 22', N'Setúbal',
        N'2900-001 Setúbal', N'265000020', 500000020, N'SER', @utilizador, GETDATE())

    INSERT INTO sinistrados (IDAgente, IDSinistrado, IDTipoSinistrado, dtCriacao, nome, morada, localidade, codPostal,
        telemovel, contribuinte, bi, dtNascimento, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'1', N'TER', DATEADD(day, -6, @hoje), N'Rui Pedro Costa', N'Rua da Escola, 9', N'Lisboa',
        N'1500-100 Lisboa', N'935000001', 220000001, 20000001, DATEADD(year, -33, @hoje), @utilizador, GETDATE())
    INSERT INTO sinistrados (IDAgente, IDSinistrado, IDTipoSinistrado, dtCriacao, nome, morada, localidade, codPostal,
        telemovel, contribuinte, bi, dtNascimento, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'2', N'PAS', DATEADD(day, -4, @hoje), N'Ana Sofia Pereira', N'Travessa do Poço, 2', N'Braga',
        N'4700-300 Braga', N'936000002', 220000002, 20000002, DATEADD(year, -27, @hoje), @utilizador, GETDATE())

    -- Proposals: P-5001 was approved (it became policy VI-5001), P-1002 was rejected,
    -- P-3003 is still pending. The approval and rejection rows archive them (triggers).
    INSERT INTO propostas (IDAgente, IDCompanhia, IDRamo, IDProposta, IDEntidade, IDSegurado, dtCriacao, dtInicio,
        acertoVencimento, acertarPeriodo, IDDuracao, IDColaborador, IDPagamento, observacoes, utilizador, dtAlteracao, IDApolice)
    VALUES (@IDAgente, N'MUT', N'VID', N'P-5001', N'1', N'1', DATEADD(day, -12, @hoje), DATEADD(day, -10, @hoje),
        0, 0, N'MEN', @IDColaborador, N'DD', N'Capital seguro 50 000 EUR', @utilizador, GETDATE(), N'VI-5001')
    INSERT INTO propostas (IDAgente, IDCompanhia, IDRamo, IDProposta, IDEntidade, IDSegurado, dtCriacao, dtInicio,
        acertoVencimento, acertarPeriodo, IDDuracao, IDColaborador, IDPagamento, observacoes, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'ATL', N'AUT', N'P-1002', N'2', N'2', DATEADD(day, -8, @hoje), DATEADD(day, 5, @hoje),
        0, 0, N'ANU', @IDColaborador, N'MB', N'Segundo veículo', @utilizador, GETDATE())
    INSERT INTO propostas (IDAgente, IDCompanhia, IDRamo, IDProposta, IDEntidade, IDSegurado, IDCredor, dtCriacao, dtInicio,
        acertoVencimento, acertarPeriodo, IDDuracao, IDColaborador, IDPagamento, observacoes, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'HOR', N'ATR', N'P-3003', N'3', N'3', N'BN', DATEADD(day, -2, @hoje), DATEADD(day, 15, @hoje),
        0, 1, N'TRI', @IDColaborador, N'TRF', N'Alargamento a mais dois trabalhadores', @utilizador, GETDATE())

    -- Policies; AU-3002 was rescinded (the rescission row archives it).
    INSERT INTO apolices (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEntidade, IDSegurado, dtCriacao, dtInicio,
        acertoVencimento, acertarPeriodo, IDDuracao, IDColaborador, IDPagamento, observacoes, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'ATL', N'AUT', N'AU-1001', N'1', N'1', DATEADD(day, -12, @hoje), DATEADD(day, -200, @hoje),
        0, 0, N'ANU', @IDColaborador, N'MB', N'Ligeiro de passageiros 12-AB-34', @utilizador, GETDATE())
    INSERT INTO apolices (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEntidade, IDSegurado, IDCredor, dtCriacao, dtInicio,
        acertoVencimento, acertarPeriodo, IDDuracao, IDColaborador, IDPagamento, observacoes, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'ATL', N'MRH', N'MR-2001', N'2', N'2', N'BN', DATEADD(day, -11, @hoje), DATEADD(day, -400, @hoje),
        0, 0, N'SEM', @IDColaborador, N'DD', N'Habitação com crédito bancário', @utilizador, GETDATE())
    INSERT INTO apolices (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEntidade, IDSegurado, dtCriacao, dtInicio,
        acertoVencimento, acertarPeriodo, IDDuracao, IDColaborador, IDPagamento, observacoes, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'HOR', N'ATR', N'AT-3001', N'3', N'3', DATEADD(day, -10, @hoje), DATEADD(day, -90, @hoje),
        0, 1, N'TRI', @IDColaborador, N'TRF', N'Seis trabalhadores', @utilizador, GETDATE())
    INSERT INTO apolices (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEntidade, IDSegurado, IDCredor, dtCriacao, dtInicio,
        acertoVencimento, acertarPeriodo, IDDuracao, IDColaborador, IDPagamento, observacoes, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'HOR', N'AUT', N'AU-3002', N'4', N'4', N'LS', DATEADD(day, -9, @hoje), DATEADD(day, -300, @hoje),
        0, 0, N'ANU', @IDColaborador, N'NUM', N'Comercial ligeiro 56-CD-78', @utilizador, GETDATE())
    INSERT INTO apolices (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEntidade, IDSegurado, dtCriacao, dtInicio,
        acertoVencimento, acertarPeriodo, IDDuracao, IDColaborador, IDPagamento, observacoes, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'MUT', N'VID', N'VI-5001', N'1', N'1', DATEADD(day, -10, @hoje), DATEADD(day, -10, @hoje),
        0, 0, N'MEN', @IDColaborador, N'DD', N'Capital seguro 50 000 EUR', @utilizador, GETDATE())

    INSERT INTO propostasAprovacoes (IDAgente, IDCompanhia, IDRamo, IDProposta, IDApolice, dtAprovacao, IDMotivoAprovacao,
        observacoes, IDColaborador)
    VALUES (@IDAgente, N'MUT', N'VID', N'P-5001', N'VI-5001', DATEADD(day, -10, @hoje), N'ACE', N'Sem exames médicos', @IDColaborador)
    INSERT INTO propostasReprovacoes (IDAgente, IDCompanhia, IDRamo, IDProposta, dtReprovacao, IDMotivoReprovacao,
        observacoes, IDColaborador)
    VALUES (@IDAgente, N'ATL', N'AUT', N'P-1002', DATEADD(day, -3, @hoje), N'DES', N'O cliente vendeu o veículo', @IDColaborador)
    INSERT INTO apolicesRescisoes (IDAgente, IDCompanhia, IDRamo, IDApolice, dtRescisao, IDMotivoRescisao, observacoes, IDColaborador)
    VALUES (@IDAgente, N'HOR', N'AUT', N'AU-3002', DATEADD(day, -2, @hoje), N'VEN', N'Veículo vendido', @IDColaborador)

    -- Premium receipts: R-10001 paid today, R-20001 partly paid, R-30001 unpaid and marked for
    -- the next statement, R-30002 returned to the company, R-50001 paid and already in statement 1.
    INSERT INTO recibos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo, IDTipoRecibo, IDEntidade, dtCriacao,
        premioSimples, premioComercial, premioTotal, comissaoAngariacao, comissaoCobranca, comissaoCorretagem,
        dtLimitePagamento, dtInicioPeriodo, dtFimPeriodo, IDColaborador, prestacao, directo, codBarras, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'ATL', N'AUT', N'AU-1001', N'R-10001', N'CON', N'1', DATEADD(day, -8, @hoje),
        290.00, 305.00, 350.40, 29.00, 7.25, 0,
        DATEADD(day, 10, @hoje), DATEADD(day, -35, @hoje), DATEADD(day, 330, @hoje), @IDColaborador, 0, 0, N'1000100010001', @utilizador, GETDATE())
    INSERT INTO recibos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo, IDTipoRecibo, IDEntidade, dtCriacao,
        premioSimples, premioComercial, premioTotal, comissaoAngariacao, comissaoCobranca, comissaoCorretagem,
        dtLimitePagamento, dtInicioPeriodo, dtFimPeriodo, IDColaborador, prestacao, directo, codBarras, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'ATL', N'MRH', N'MR-2001', N'R-20001', N'CON', N'2', DATEADD(day, -7, @hoje),
        150.00, 158.00, 180.00, 15.00, 3.75, 0,
        DATEADD(day, 20, @hoje), DATEADD(day, -30, @hoje), DATEADD(day, 150, @hoje), @IDColaborador, 0, 0, N'2000100020001', @utilizador, GETDATE())
    INSERT INTO recibos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo, IDTipoRecibo, IDEntidade, dtCriacao,
        premioSimples, premioComercial, premioTotal, comissaoAngariacao, comissaoCobranca, comissaoCorretagem,
        dtLimitePagamento, dtInicioPeriodo, dtFimPeriodo, IDColaborador, prestacao, directo, codBarras, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'HOR', N'ATR', N'AT-3001', N'R-30001', N'FRA', N'3', DATEADD(day, -5, @hoje),
        540.00, 560.00, 620.00, 54.00, 13.50, 0,
        DATEADD(day, 5, @hoje), @hoje, DATEADD(day, 90, @hoje), @IDColaborador, 1, 0, N'3000100030001', @utilizador, GETDATE())
    INSERT INTO recibos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo, IDTipoRecibo, IDEntidade, dtCriacao,
        premioSimples, premioComercial, premioTotal, comissaoAngariacao, comissaoCobranca, comissaoCorretagem,
        dtLimitePagamento, dtInicioPeriodo, dtFimPeriodo, IDColaborador, prestacao, directo, codBarras, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'HOR', N'AUT', N'AU-3002', N'R-30002', N'CON', N'4', DATEADD(day, -6, @hoje),
        350.00, 365.00, 410.00, 35.00, 8.75, 0,
        DATEADD(day, -1, @hoje), DATEADD(day, -300, @hoje), DATEADD(day, 65, @hoje), @IDColaborador, 0, 1, N'3000200030002', @utilizador, GETDATE())
    INSERT INTO recibos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo, IDTipoRecibo, IDEntidade, dtCriacao,
        premioSimples, premioComercial, premioTotal, comissaoAngariacao, comissaoCobranca, comissaoCorretagem,
        dtLimitePagamento, dtInicioPeriodo, dtFimPeriodo, IDColaborador, prestacao, directo, codBarras, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'MUT', N'VID', N'VI-5001', N'R-50001', N'NOV', N'1', DATEADD(day, -10, @hoje),
        90.00, 92.00, 95.00, 13.50, 0, 0,
        DATEADD(day, -3, @hoje), DATEADD(day, -10, @hoje), DATEADD(day, 20, @hoje), @IDColaborador, 0, 0, N'5000100050001', @utilizador, GETDATE())

    INSERT INTO recibosCobrancas (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo, IDCobranca, IDTipoCobranca, dtCobranca,
        IDColaborador, descricao, entidade, numeroDoc, dtDoc, valor, valorDoc, observacoes, aparecePrestacao)
    VALUES (@IDAgente, N'ATL', N'AUT', N'AU-1001', N'R-10001', 1, 'MB', @hoje,
        @IDColaborador, N'Pagamento do prémio', 'Joao Manuel Silva', 'MB-000123', @hoje, 350.40, 350.40, NULL, 1)
    INSERT INTO recibosCobrancas (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo, IDCobranca, IDTipoCobranca, dtCobranca,
        IDColaborador, descricao, entidade, numeroDoc, dtDoc, valor, valorDoc, observacoes, aparecePrestacao)
    VALUES (@IDAgente, N'ATL', N'MRH', N'MR-2001', N'R-20001', 1, 'NUM', DATEADD(day, -1, @hoje),
        @IDColaborador, N'Primeira parte do prémio', 'Maria Teresa Santos', NULL, NULL, 100.00, 100.00, N'Paga o resto no fim do mês', 1)
    INSERT INTO recibosCobrancas (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo, IDCobranca, IDTipoCobranca, dtCobranca,
        IDColaborador, descricao, entidade, numeroDoc, dtDoc, valor, valorDoc, observacoes, aparecePrestacao)
    VALUES (@IDAgente, N'MUT', N'VID', N'VI-5001', N'R-50001', 1, 'DD', DATEADD(day, -8, @hoje),
        @IDColaborador, N'Débito directo', 'Joao Manuel Silva', 'DD-5001', DATEADD(day, -8, @hoje), 95.00, 95.00, NULL, 1)

    INSERT INTO recibosDevolucoes (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo, dtDevolucao, IDMotivoDevolucao,
        observacoes, IDColaborador)
    VALUES (@IDAgente, N'HOR', N'AUT', N'AU-3002', N'R-30002', DATEADD(day, -2, @hoje), N'ANU', N'Apólice rescindida', @IDColaborador)

    -- Refunds
    INSERT INTO estornos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno, IDTipoEstorno, IDMotivoEstorno, IDEntidade,
        dtCriacao, premioSimples, premioComercial, premioTotal, comissaoAngariacao, comissaoCobranca, comissaoCorretagem,
        dtLimitePagamento, dtInicioPeriodo, dtFimPeriodo, IDColaborador, prestacao, directo, codBarras, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'ATL', N'AUT', N'AU-1001', N'E-10001', N'EST', N'ALT', N'1',
        DATEADD(day, -4, @hoje), 38.00, 40.00, 45.00, 3.80, 0, 0,
        DATEADD(day, 25, @hoje), DATEADD(day, -4, @hoje), DATEADD(day, 330, @hoje), @IDColaborador, 0, 0, N'1000100019001', @utilizador, GETDATE())
    INSERT INTO estornos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno, IDTipoEstorno, IDMotivoEstorno, IDEntidade,
        dtCriacao, premioSimples, premioComercial, premioTotal, comissaoAngariacao, comissaoCobranca, comissaoCorretagem,
        dtLimitePagamento, dtInicioPeriodo, dtFimPeriodo, IDColaborador, prestacao, directo, codBarras, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'HOR', N'AUT', N'AU-3002', N'E-30001', N'ANU', N'ANU', N'4',
        DATEADD(day, -2, @hoje), 25.00, 27.00, 30.00, 2.50, 0, 0,
        DATEADD(day, 28, @hoje), DATEADD(day, -2, @hoje), DATEADD(day, 65, @hoje), @IDColaborador, 0, 0, N'3000200039001', @utilizador, GETDATE())

    INSERT INTO estornosCobrancas (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno, IDCobranca, IDTipoCobranca, dtCobranca,
        IDColaborador, descricao, entidade, numeroDoc, dtDoc, valor, valorDoc, observacoes, aparecePrestacao)
    VALUES (@IDAgente, N'ATL', N'AUT', N'AU-1001', N'E-10001', 1, 'NUM', @hoje,
        @IDColaborador, N'Devolução ao cliente', 'Joao Manuel Silva', NULL, NULL, 45.00, 45.00, NULL, 1)

    -- Claim reports and claim receipts
    INSERT INTO participacoes (IDAgente, IDCompanhia, IDRamo, IDApolice, IDParticipacao, processo, IDTipoParticipacao,
        IDMotivoParticipacao, IDEntidade, dtCriacao, IDColaborador, dtParticipacao, dtSinistro, observacoes, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'ATL', N'AUT', N'AU-1001', N'PA-1001', N'PROC-2024-118', N'AUT', N'COL', N'1',
        DATEADD(day, -6, @hoje), @IDColaborador, DATEADD(day, -6, @hoje), DATEADD(day, -7, @hoje), N'Colisão num cruzamento', @utilizador, GETDATE())
    INSERT INTO participacoes (IDAgente, IDCompanhia, IDRamo, IDApolice, IDParticipacao, processo, IDTipoParticipacao,
        IDMotivoParticipacao, IDEntidade, dtCriacao, IDColaborador, dtParticipacao, dtSinistro, observacoes, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'ATL', N'MRH', N'MR-2001', N'PA-2001', N'PROC-2024-131', N'PAT', N'AGU', N'2',
        DATEADD(day, -4, @hoje), @IDColaborador, DATEADD(day, -4, @hoje), DATEADD(day, -5, @hoje), N'Rotura de canalização', @utilizador, GETDATE())

    INSERT INTO participacoes_sinistrados (IDAgente, IDCompanhia, IDRamo, IDApolice, IDParticipacao, IDSinistrado,
        descricao, danos, observacoes)
    VALUES (@IDAgente, N'ATL', N'AUT', N'AU-1001', N'PA-1001', N'1', N'Condutor do outro veículo', N'Para-choques e farol', NULL)
    INSERT INTO participacoes_sinistrados (IDAgente, IDCompanhia, IDRamo, IDApolice, IDParticipacao, IDSinistrado,
        descricao, danos, observacoes)
    VALUES (@IDAgente, N'ATL', N'MRH', N'MR-2001', N'PA-2001', N'2', N'Vizinha do andar de baixo', N'Tecto da cozinha', NULL)

    INSERT INTO sinistros (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro, IDTipoSinistro, IDMotivoSinistro, IDEntidade,
        dtCriacao, premioSimples, premioComercial, premioTotal, comissaoAngariacao, comissaoCobranca, comissaoCorretagem,
        dtInicioPeriodo, dtFimPeriodo, dtLimitePagamento, IDColaborador, prestacao, directo, codBarras, utilizador, dtAlteracao,
        IDParticipacao)
    VALUES (@IDAgente, N'ATL', N'AUT', N'AU-1001', N'S-10001', N'IND', N'DM', N'1',
        DATEADD(day, -3, @hoje), 1200.00, 1200.00, 1200.00, 0, 0, 0,
        DATEADD(day, -7, @hoje), DATEADD(day, -7, @hoje), DATEADD(day, 15, @hoje), @IDColaborador, 0, 0, N'1000100018001', @utilizador, GETDATE(),
        N'PA-1001')
    INSERT INTO sinistros (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro, IDTipoSinistro, IDMotivoSinistro, IDEntidade,
        dtCriacao, premioSimples, premioComercial, premioTotal, comissaoAngariacao, comissaoCobranca, comissaoCorretagem,
        dtInicioPeriodo, dtFimPeriodo, dtLimitePagamento, IDColaborador, prestacao, directo, codBarras, utilizador, dtAlteracao,
        IDParticipacao)
    VALUES (@IDAgente, N'ATL', N'MRH', N'MR-2001', N'S-20001', N'REE', N'DM', N'2',
        DATEADD(day, -1, @hoje), 800.00, 800.00, 800.00, 0, 0, 0,
        DATEADD(day, -5, @hoje), DATEADD(day, -5, @hoje), DATEADD(day, 20, @hoje), @IDColaborador, 0, 0, N'2000100028001', @utilizador, GETDATE(),
        N'PA-2001')

    INSERT INTO sinistrosCobrancas (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro, IDCobranca, IDTipoCobranca, dtCobranca,
        IDColaborador, descricao, entidade, numeroDoc, dtDoc, valor, valorDoc, observacoes, aparecePrestacao)
    VALUES (@IDAgente, N'ATL', N'AUT', N'AU-1001', N'S-10001', 1, 'CHQ', @hoje,
        @IDColaborador, N'Indemnização entregue ao cliente', 'Joao Manuel Silva', 'CHQ-778899', @hoje, 600.00, 600.00, N'Primeira tranche', 1)

    -- Cash movements
    INSERT INTO caixa (IDAgente, IDCompanhia, IDCaixa, dtCaixa, descricao, IDTipoCaixa, numeroDoc, dtDoc, debito, credito,
        irs, prestacao, aparecePrestacao, directo, observacoes, IDColaborador, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'ATL', 1, @hoje, N'Portes de correio das apólices', 'DES', 'FT-2231', @hoje, 12.50, 0,
        0, 0, 1, 0, NULL, @IDColaborador, @utilizador, GETDATE())
    INSERT INTO caixa (IDAgente, IDCompanhia, IDCaixa, dtCaixa, descricao, IDTipoCaixa, numeroDoc, dtDoc, debito, credito,
        irs, prestacao, aparecePrestacao, directo, observacoes, IDColaborador, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'HOR', 1, @hoje, N'Adiantamento de comissões', 'ADI', 'REC-77', @hoje, 0, 150.00,
        0, 1, 1, 0, NULL, @IDColaborador, @utilizador, GETDATE())
    INSERT INTO caixa (IDAgente, IDCompanhia, IDCaixa, dtCaixa, descricao, IDTipoCaixa, numeroDoc, dtDoc, debito, credito,
        irs, prestacao, aparecePrestacao, directo, observacoes, IDColaborador, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'MUT', 1, DATEADD(day, -6, @hoje), N'Despesas de exames médicos', 'DES', 'FT-1102', DATEADD(day, -6, @hoje), 20.00, 0,
        0, 0, 1, 0, NULL, @IDColaborador, @utilizador, GETDATE())

    -- Statement of account 1 to the life company holds R-50001 and the MUT cash entry (the link
    -- rows archive both).
    INSERT INTO prestacao (IDAgente, IDCompanhia, IDPrestacao, directos, dtCriacao, impSeloReter, impSeloDevolver,
        observacoes, IDColaborador, utilizador, dtAlteracao)
    VALUES (@IDAgente, N'MUT', 1, 0, DATEADD(day, -5, @hoje), 0, 0, N'Prestação de contas do mês', @IDColaborador, @utilizador, GETDATE())
    INSERT INTO recibosPrestacao (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo, IDPrestacao, directos)
    VALUES (@IDAgente, N'MUT', N'VID', N'VI-5001', N'R-50001', 1, 0)
    INSERT INTO caixaPrestacao (IDAgente, IDCompanhia, IDCaixa, IDPrestacao, directos)
    VALUES (@IDAgente, N'MUT', 1, 1, 0)

    -- Company receipt for the commissions
    INSERT INTO recibosCompanhias (IDAgente, IDRecibo, IDCompanhia, dtRecibo, proveniente, extenso, iliquido, impostoSelo,
        irs, nulo, observacoes, IDColaborador, utilizador, dtAlteracao)
    VALUES (@IDAgente, 1, N'MUT', DATEADD(day, -4, @hoje), N'Comissões da prestação de contas n.º 1',
        N'Treze euros e cinquenta cêntimos', 13.50, 0, 0, 0, NULL, @IDColaborador, @utilizador, GETDATE())
END
