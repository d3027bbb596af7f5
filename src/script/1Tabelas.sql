-- Tables of the program's database (sent by servidor.vb CriarBD as one batch).
-- Keys follow the WHERE clauses of the code; text keys are typed by the user or the code,
-- except the IDENTITY columns filtros.IDFiltro, modelosImportacao.IDModeloImportacao and
-- relatorios.IDRelatorio. Flags default to 0 and dtCriacao/dtAlteracao to the current time,
-- so rows inserted by the import (Funcoes.preparaInsertIDs) stay readable.

-- Log of user actions (Funcoes.registarAccoes); dtAccao is filled by its default.
CREATE TABLE accoes (
    accao int NULL,
    seccao nvarchar(50) NULL,
    registo nvarchar(200) NULL,
    utilizador nvarchar(50) NULL,
    dtAccao datetime NULL DEFAULT (getdate())
)

CREATE TABLE actividades (
    IDActividade nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_actividades PRIMARY KEY (IDActividade)
)

CREATE TABLE agentes (
    IDAgente nvarchar(20) NOT NULL,
    dtCriacao datetime NULL DEFAULT (getdate()),
    nome nvarchar(100) NULL,
    morada nvarchar(100) NULL,
    localidade nvarchar(50) NULL,
    codPostal nvarchar(50) NULL,
    telefone nvarchar(20) NULL,
    telemovel nvarchar(20) NULL,
    fax nvarchar(20) NULL,
    contribuinte bigint NULL,
    isp nvarchar(20) NULL,
    www nvarchar(100) NULL,
    mail nvarchar(100) NULL,
    irs float NULL DEFAULT (0),
    repositorio nvarchar(1000) NULL,
    registoComercial nvarchar(300) NULL,
    observacoes nvarchar(500) NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    CONSTRAINT PK_agentes PRIMARY KEY (IDAgente)
)

-- arquivado is kept by the triggers on apolicesRescisoes; the code never writes it.
CREATE TABLE apolices (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDEntidade nvarchar(30) NULL,
    IDSegurado nvarchar(30) NULL,
    IDCredor nvarchar(30) NULL,
    dtCriacao datetime NULL DEFAULT (getdate()),
    dtInicio datetime NULL,
    acertoVencimento int NULL,
    acertarPeriodo bit NULL DEFAULT (0),
    dtTermo datetime NULL,
    dtAlterar datetime NULL,
    IDDuracao nvarchar(10) NULL,
    descricao1 ntext NULL,
    descricao2 ntext NULL,
    descricao3 ntext NULL,
    outros1 ntext NULL,
    outros2 ntext NULL,
    outros3 ntext NULL,
    IDColaborador nvarchar(20) NULL,
    dtLivre datetime NULL,
    IDPagamento nvarchar(10) NULL,
    detalhesPagamento nvarchar(1000) NULL,
    moradaPagamento nvarchar(100) NULL,
    localidadePagamento nvarchar(50) NULL,
    codPostalPagamento nvarchar(50) NULL,
    observacoes nvarchar(500) NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    arquivado bit NULL DEFAULT (0),
    directo bit NULL DEFAULT (0),
    codBarras nvarchar(50) NULL,
    CONSTRAINT PK_apolices PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice)
)

CREATE TABLE apolicesCertificados (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDCertificado nvarchar(30) NOT NULL,
    dtEmissao datetime NULL,
    dtFim datetime NULL,
    IDColaborador nvarchar(20) NULL,
    observacoes nvarchar(500) NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    CONSTRAINT PK_apolicesCertificados PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDCertificado)
)

CREATE TABLE apolicesDocumentos (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDDocumento nvarchar(20) NOT NULL,
    nome nvarchar(100) NULL,
    dtDocumento datetime NULL,
    nomeFicheiro nvarchar(300) NULL,
    descricao nvarchar(500) NULL,
    observacoes nvarchar(500) NULL,
    CONSTRAINT PK_apolicesDocumentos PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDDocumento)
)

CREATE TABLE apolicesRescisoes (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    dtRescisao datetime NULL,
    IDMotivoRescisao nvarchar(10) NULL,
    observacoes nvarchar(500) NULL,
    IDColaborador nvarchar(20) NULL,
    CONSTRAINT PK_apolicesRescisoes PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice)
)

-- IDCaixa is numbered per agent and company by the procedure caixaInsert (MAX + 1).
-- arquivado is kept by the trigger on caixaPrestacao.
CREATE TABLE caixa (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDCaixa bigint NOT NULL,
    dtCaixa smalldatetime NULL,
    descricao nvarchar(500) NULL,
    IDTipoCaixa varchar(10) NULL,
    numeroDoc varchar(50) NULL,
    dtDoc datetime NULL,
    debito money NULL,
    credito money NULL,
    irs bit NULL DEFAULT (0),
    prestacao bit NULL DEFAULT (0),
    aparecePrestacao bit NULL DEFAULT (0),
    directo bit NULL DEFAULT (0),
    arquivado bit NULL DEFAULT (0),
    observacoes nvarchar(500) NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    IDColaborador nvarchar(20) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    CONSTRAINT PK_caixa PRIMARY KEY (IDAgente, IDCompanhia, IDCaixa)
)

CREATE TABLE caixaDocumentos (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDCaixa bigint NOT NULL,
    IDDocumento nvarchar(20) NOT NULL,
    nome nvarchar(100) NULL,
    dtDocumento datetime NULL,
    nomeFicheiro nvarchar(300) NULL,
    descricao nvarchar(500) NULL,
    observacoes nvarchar(500) NULL,
    CONSTRAINT PK_caixaDocumentos PRIMARY KEY (IDAgente, IDCompanhia, IDCaixa, IDDocumento)
)

-- Link of a cash entry to the statement (prestacao) that holds it: IDPrestacao and directos
-- are the statement's key beside IDAgente and IDCompanhia. A row here archives the entry (trigger).
CREATE TABLE caixaPrestacao (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDCaixa bigint NOT NULL,
    IDPrestacao bigint NOT NULL,
    directos bit NOT NULL DEFAULT (0),
    CONSTRAINT PK_caixaPrestacao PRIMARY KEY (IDAgente, IDCompanhia, IDCaixa)
)

CREATE TABLE caixasTipos (
    IDTipoCaixa varchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_caixasTipos PRIMARY KEY (IDTipoCaixa)
)

CREATE TABLE cobrancasTipos (
    IDTipoCobranca varchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_cobrancasTipos PRIMARY KEY (IDTipoCobranca)
)

CREATE TABLE colaboradores (
    IDColaborador nvarchar(20) NOT NULL,
    IDTipoColaborador nvarchar(10) NULL,
    dtCriacao datetime NULL DEFAULT (getdate()),
    password nvarchar(50) NULL,
    activo bit NULL DEFAULT (0),
    administrador bit NULL DEFAULT (0),
    nome nvarchar(100) NULL,
    morada nvarchar(100) NULL,
    localidade nvarchar(50) NULL,
    codPostal nvarchar(50) NULL,
    telefone nvarchar(20) NULL,
    telemovel nvarchar(20) NULL,
    fax nvarchar(20) NULL,
    contribuinte bigint NULL,
    www nvarchar(100) NULL,
    mail nvarchar(100) NULL,
    observacoes nvarchar(500) NULL,
    registarAccoes bit NULL DEFAULT (0),
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    CONSTRAINT PK_colaboradores PRIMARY KEY (IDColaborador)
)

CREATE TABLE colaboradoresGrupos (
    IDColaborador nvarchar(20) NOT NULL,
    IDGrupo nvarchar(20) NOT NULL,
    CONSTRAINT PK_colaboradoresGrupos PRIMARY KEY (IDColaborador, IDGrupo)
)

CREATE TABLE colaboradoresTipos (
    IDTipoColaborador nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_colaboradoresTipos PRIMARY KEY (IDTipoColaborador)
)

CREATE TABLE companhias (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    dtCriacao datetime NULL DEFAULT (getdate()),
    nome nvarchar(100) NULL,
    nomeAbreviado nvarchar(50) NULL,
    morada nvarchar(100) NULL,
    localidade nvarchar(50) NULL,
    codPostal nvarchar(50) NULL,
    telefone nvarchar(20) NULL,
    telemovel nvarchar(20) NULL,
    fax nvarchar(20) NULL,
    contribuinte bigint NULL,
    mediador nvarchar(50) NULL,
    www nvarchar(100) NULL,
    mail nvarchar(100) NULL,
    observacoes nvarchar(500) NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    CONSTRAINT PK_companhias PRIMARY KEY (IDAgente, IDCompanhia)
)

-- Detail grids (contactos, documentos, certificados) are saved with SqlCommandBuilder; the
-- user types IDContacto/IDDocumento/IDCertificado (the grids refuse an empty one), the code
-- copies the parent key. In contactos the third column must be IDContacto (grelhaContactos).
CREATE TABLE companhiasContactos (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDContacto nvarchar(20) NOT NULL,
    nome nvarchar(100) NULL,
    relacao nvarchar(50) NULL,
    telefone nvarchar(20) NULL,
    telemovel nvarchar(20) NULL,
    fax nvarchar(20) NULL,
    mail nvarchar(100) NULL,
    observacoes nvarchar(500) NULL,
    CONSTRAINT PK_companhiasContactos PRIMARY KEY (IDAgente, IDCompanhia, IDContacto)
)

CREATE TABLE credores (
    IDAgente nvarchar(20) NOT NULL,
    IDCredor nvarchar(30) NOT NULL,
    IDTipoCredor nvarchar(10) NULL,
    dtCriacao datetime NULL DEFAULT (getdate()),
    nome nvarchar(100) NULL,
    morada nvarchar(100) NULL,
    localidade nvarchar(50) NULL,
    codPostal nvarchar(50) NULL,
    telefone nvarchar(20) NULL,
    telemovel nvarchar(20) NULL,
    fax nvarchar(20) NULL,
    contribuinte bigint NULL,
    pColectiva bigint NULL,
    cae bigint NULL,
    www nvarchar(100) NULL,
    mail nvarchar(100) NULL,
    IDActividade nvarchar(10) NULL,
    observacoes nvarchar(500) NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    CONSTRAINT PK_credores PRIMARY KEY (IDAgente, IDCredor)
)

CREATE TABLE credoresContactos (
    IDAgente nvarchar(20) NOT NULL,
    IDCredor nvarchar(30) NOT NULL,
    IDContacto nvarchar(20) NOT NULL,
    nome nvarchar(100) NULL,
    relacao nvarchar(50) NULL,
    telefone nvarchar(20) NULL,
    telemovel nvarchar(20) NULL,
    fax nvarchar(20) NULL,
    mail nvarchar(100) NULL,
    observacoes nvarchar(500) NULL,
    CONSTRAINT PK_credoresContactos PRIMARY KEY (IDAgente, IDCredor, IDContacto)
)

CREATE TABLE credoresDocumentos (
    IDAgente nvarchar(20) NOT NULL,
    IDCredor nvarchar(30) NOT NULL,
    IDDocumento nvarchar(20) NOT NULL,
    nome nvarchar(100) NULL,
    dtDocumento datetime NULL,
    nomeFicheiro nvarchar(300) NULL,
    descricao nvarchar(500) NULL,
    observacoes nvarchar(500) NULL,
    CONSTRAINT PK_credoresDocumentos PRIMARY KEY (IDAgente, IDCredor, IDDocumento)
)

CREATE TABLE credoresTipos (
    IDTipoCredor nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_credoresTipos PRIMARY KEY (IDTipoCredor)
)

CREATE TABLE duracoes (
    IDDuracao nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    mesesIntervalo int NULL,
    CONSTRAINT PK_duracoes PRIMARY KEY (IDDuracao)
)

CREATE TABLE entidades (
    IDAgente nvarchar(20) NOT NULL,
    IDEntidade nvarchar(30) NOT NULL,
    IDTipoEntidade nvarchar(10) NULL,
    dtCriacao datetime NULL DEFAULT (getdate()),
    nome nvarchar(100) NULL,
    morada nvarchar(100) NULL,
    localidade nvarchar(50) NULL,
    codPostal nvarchar(50) NULL,
    telefone nvarchar(20) NULL,
    telemovel nvarchar(20) NULL,
    fax nvarchar(20) NULL,
    contribuinte bigint NULL,
    pColectiva bigint NULL,
    cae bigint NULL,
    www nvarchar(100) NULL,
    mail nvarchar(100) NULL,
    cartaCiclo nvarchar(20) NULL,
    dtCartaCiclo datetime NULL,
    cartaAuto nvarchar(20) NULL,
    catA datetime NULL,
    catB datetime NULL,
    catC datetime NULL,
    catD datetime NULL,
    catE datetime NULL,
    IDActividade nvarchar(10) NULL,
    bi bigint NULL,
    dtBi datetime NULL,
    dtValidadeBi datetime NULL,
    biVitalicio bit NULL DEFAULT (0),
    localBi nvarchar(50) NULL,
    dtNascimento datetime NULL,
    observacoes nvarchar(500) NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    CONSTRAINT PK_entidades PRIMARY KEY (IDAgente, IDEntidade)
)

CREATE TABLE entidadesContactos (
    IDAgente nvarchar(20) NOT NULL,
    IDEntidade nvarchar(30) NOT NULL,
    IDContacto nvarchar(20) NOT NULL,
    nome nvarchar(100) NULL,
    relacao nvarchar(50) NULL,
    telefone nvarchar(20) NULL,
    telemovel nvarchar(20) NULL,
    fax nvarchar(20) NULL,
    mail nvarchar(100) NULL,
    observacoes nvarchar(500) NULL,
    CONSTRAINT PK_entidadesContactos PRIMARY KEY (IDAgente, IDEntidade, IDContacto)
)

CREATE TABLE entidadesDocumentos (
    IDAgente nvarchar(20) NOT NULL,
    IDEntidade nvarchar(30) NOT NULL,
    IDDocumento nvarchar(20) NOT NULL,
    nome nvarchar(100) NULL,
    dtDocumento datetime NULL,
    nomeFicheiro nvarchar(300) NULL,
    descricao nvarchar(500) NULL,
    observacoes nvarchar(500) NULL,
    CONSTRAINT PK_entidadesDocumentos PRIMARY KEY (IDAgente, IDEntidade, IDDocumento)
)

CREATE TABLE entidadesTipos (
    IDTipoEntidade nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_entidadesTipos PRIMARY KEY (IDTipoEntidade)
)

-- arquivado is kept by the triggers on estornosDevolucoes and estornosPrestacao.
CREATE TABLE estornos (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDEstorno nvarchar(30) NOT NULL,
    IDTipoEstorno nvarchar(10) NULL,
    IDMotivoEstorno nvarchar(10) NULL,
    IDEntidade nvarchar(30) NULL,
    dtCriacao datetime NULL DEFAULT (getdate()),
    premioSimples float NULL,
    premioComercial float NULL,
    premioTotal float NULL,
    comissaoAngariacao float NULL,
    comissaoCobranca float NULL,
    comissaoCorretagem float NULL,
    dtLimitePagamento datetime NULL,
    dtInicioPeriodo datetime NULL,
    dtFimPeriodo datetime NULL,
    IDColaborador nvarchar(20) NULL,
    dtLivre1 datetime NULL,
    dtLivre2 datetime NULL,
    dtLivre3 datetime NULL,
    observacoes nvarchar(500) NULL,
    prestacao bit NULL DEFAULT (0),
    directo bit NULL DEFAULT (0),
    codBarras nvarchar(50) NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    arquivado bit NULL DEFAULT (0),
    CONSTRAINT PK_estornos PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno)
)

CREATE TABLE estornosCobrancas (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDEstorno nvarchar(30) NOT NULL,
    IDCobranca bigint NOT NULL,
    IDTipoCobranca varchar(10) NULL,
    dtCobranca datetime NULL,
    IDColaborador nvarchar(20) NULL,
    descricao nvarchar(500) NULL,
    entidade varchar(100) NULL,
    numeroDoc varchar(50) NULL,
    dtDoc datetime NULL,
    valor float NULL,
    valorDoc float NULL,
    observacoes nvarchar(500) NULL,
    aparecePrestacao bit NULL DEFAULT (0),
    CONSTRAINT PK_estornosCobrancas PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno, IDCobranca)
)

CREATE TABLE estornosDevolucoes (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDEstorno nvarchar(30) NOT NULL,
    dtDevolucao datetime NULL,
    IDMotivoDevolucao nvarchar(10) NULL,
    observacoes nvarchar(500) NULL,
    IDColaborador nvarchar(20) NULL,
    CONSTRAINT PK_estornosDevolucoes PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno)
)

CREATE TABLE estornosDocumentos (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDEstorno nvarchar(30) NOT NULL,
    IDDocumento nvarchar(20) NOT NULL,
    nome nvarchar(100) NULL,
    dtDocumento datetime NULL,
    nomeFicheiro nvarchar(300) NULL,
    descricao nvarchar(500) NULL,
    observacoes nvarchar(500) NULL,
    CONSTRAINT PK_estornosDocumentos PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno, IDDocumento)
)

-- Link of a refund to its statement; a row here archives the refund (trigger).
CREATE TABLE estornosPrestacao (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDEstorno nvarchar(30) NOT NULL,
    IDPrestacao bigint NOT NULL,
    directos bit NOT NULL DEFAULT (0),
    CONSTRAINT PK_estornosPrestacao PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno)
)

CREATE TABLE estornosTipos (
    IDTipoEstorno nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_estornosTipos PRIMARY KEY (IDTipoEstorno)
)

-- IDFiltro comes from IDENTITY (filtroUso.vb reads SELECT @@IDENTITY after the INSERT).
CREATE TABLE filtros (
    IDFiltro bigint IDENTITY(1,1) NOT NULL,
    nome nvarchar(100) NULL,
    janela int NULL,
    sistema bit NULL DEFAULT (0),
    inicial bit NULL DEFAULT (0),
    alarme bit NULL DEFAULT (0),
    CONSTRAINT PK_filtros PRIMARY KEY (IDFiltro)
)

CREATE TABLE filtrosConteudo (
    IDFiltro bigint NOT NULL,
    importancia int NOT NULL,
    IDCampo int NULL,
    IDOperador int NULL,
    texto nvarchar(255) NULL,
    IDOrdem int NULL,
    ou bit NULL DEFAULT (0),
    CONSTRAINT PK_filtrosConteudo PRIMARY KEY (IDFiltro, importancia)
)

-- Column order is fixed: Permissoes.mPermissao reads the bits by position, PermissoesTipos
-- agentesV = 3 .. recibosCompanhiasA = 59 (IDGrupo 0, dtCriacao 1, nome 2).
CREATE TABLE grupos (
    IDGrupo nvarchar(20) NOT NULL,
    dtCriacao datetime NULL DEFAULT (getdate()),
    nome nvarchar(100) NULL,
    agentesV bit NULL DEFAULT (0),
    agentesC bit NULL DEFAULT (0),
    agentesA bit NULL DEFAULT (0),
    apolicesV bit NULL DEFAULT (0),
    apolicesC bit NULL DEFAULT (0),
    apolicesA bit NULL DEFAULT (0),
    cobrancasV bit NULL DEFAULT (0),
    cobrancasC bit NULL DEFAULT (0),
    cobrancasA bit NULL DEFAULT (0),
    devolucoesV bit NULL DEFAULT (0),
    devolucoesC bit NULL DEFAULT (0),
    devolucoesA bit NULL DEFAULT (0),
    colaboradoresV bit NULL DEFAULT (0),
    colaboradoresC bit NULL DEFAULT (0),
    colaboradoresA bit NULL DEFAULT (0),
    gruposV bit NULL DEFAULT (0),
    gruposC bit NULL DEFAULT (0),
    gruposA bit NULL DEFAULT (0),
    companhiasV bit NULL DEFAULT (0),
    companhiasC bit NULL DEFAULT (0),
    companhiasA bit NULL DEFAULT (0),
    configuracoesV bit NULL DEFAULT (0),
    configuracoesC bit NULL DEFAULT (0),
    configuracoesA bit NULL DEFAULT (0),
    credoresV bit NULL DEFAULT (0),
    credoresC bit NULL DEFAULT (0),
    credoresA bit NULL DEFAULT (0),
    entidadesV bit NULL DEFAULT (0),
    entidadesC bit NULL DEFAULT (0),
    entidadesA bit NULL DEFAULT (0),
    estornosV bit NULL DEFAULT (0),
    estornosC bit NULL DEFAULT (0),
    estornosA bit NULL DEFAULT (0),
    participacoesV bit NULL DEFAULT (0),
    participacoesC bit NULL DEFAULT (0),
    participacoesA bit NULL DEFAULT (0),
    prestacoesV bit NULL DEFAULT (0),
    prestacoesC bit NULL DEFAULT (0),
    prestacoesA bit NULL DEFAULT (0),
    propostasV bit NULL DEFAULT (0),
    propostasC bit NULL DEFAULT (0),
    propostasA bit NULL DEFAULT (0),
    ramosV bit NULL DEFAULT (0),
    ramosC bit NULL DEFAULT (0),
    ramosA bit NULL DEFAULT (0),
    premiosV bit NULL DEFAULT (0),
    premiosC bit NULL DEFAULT (0),
    premiosA bit NULL DEFAULT (0),
    sinistradosV bit NULL DEFAULT (0),
    sinistradosC bit NULL DEFAULT (0),
    sinistradosA bit NULL DEFAULT (0),
    sinistrosV bit NULL DEFAULT (0),
    sinistrosC bit NULL DEFAULT (0),
    sinistrosA bit NULL DEFAULT (0),
    recibosCompanhiasV bit NULL DEFAULT (0),
    recibosCompanhiasC bit NULL DEFAULT (0),
    recibosCompanhiasA bit NULL DEFAULT (0),
    activo bit NULL DEFAULT (0),
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    CONSTRAINT PK_grupos PRIMARY KEY (IDGrupo)
)

-- IDModeloImportacao comes from IDENTITY (modeloNovo.vb reads SELECT @@IDENTITY).
CREATE TABLE modelosImportacao (
    IDModeloImportacao bigint IDENTITY(1,1) NOT NULL,
    IDAgente nvarchar(20) NULL,
    nome nvarchar(100) NULL,
    ficheiro nvarchar(300) NULL,
    descricao nvarchar(500) NULL,
    tabela int NULL,
    preferencial bit NULL DEFAULT (0),
    caracterSeparador nvarchar(5) NULL,
    CONSTRAINT PK_modelosImportacao PRIMARY KEY (IDModeloImportacao)
)

-- valor is the text a field takes whatever the file holds (the agent's code, a type...): the
-- model's grid allows 50 characters and the import reads it as text.
CREATE TABLE modelosImportacaoCampos (
    IDModeloImportacao bigint NOT NULL,
    campoSQL nvarchar(50) NOT NULL,
    ordem int NULL,
    caracterInicio int NULL,
    tamanho int NULL,
    casasDecimais int NULL,
    formatarTipo int NULL,
    valor nvarchar(50) NULL,
    condicao nvarchar(100) NULL,
    procuraNoDono bit NULL DEFAULT (0),
    procuraComNome bit NULL DEFAULT (0),
    ano4Digitos bit NULL DEFAULT (0),
    anoNoFim bit NULL DEFAULT (0),
    comSeparador bit NULL DEFAULT (0),
    retirarZerosAntes bit NULL DEFAULT (0),
    CONSTRAINT PK_modelosImportacaoCampos PRIMARY KEY (IDModeloImportacao, campoSQL)
)

CREATE TABLE motivosAprovacoes (
    IDMotivoAprovacao nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_motivosAprovacoes PRIMARY KEY (IDMotivoAprovacao)
)

CREATE TABLE motivosDevolucoes (
    IDMotivoDevolucao nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_motivosDevolucoes PRIMARY KEY (IDMotivoDevolucao)
)

CREATE TABLE motivosEstornos (
    IDMotivoEstorno nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_motivosEstornos PRIMARY KEY (IDMotivoEstorno)
)

CREATE TABLE motivosParticipacoes (
    IDMotivoParticipacao nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_motivosParticipacoes PRIMARY KEY (IDMotivoParticipacao)
)

CREATE TABLE motivosReprovacoes (
    IDMotivoReprovacao nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_motivosReprovacoes PRIMARY KEY (IDMotivoReprovacao)
)

CREATE TABLE motivosRescisoes (
    IDMotivoRescisao nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_motivosRescisoes PRIMARY KEY (IDMotivoRescisao)
)

CREATE TABLE motivosSinistros (
    IDMotivoSinistro nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_motivosSinistros PRIMARY KEY (IDMotivoSinistro)
)

CREATE TABLE pagamentos (
    IDPagamento nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_pagamentos PRIMARY KEY (IDPagamento)
)

CREATE TABLE participacoes (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDParticipacao nvarchar(30) NOT NULL,
    processo nvarchar(50) NULL,
    IDTipoParticipacao nvarchar(10) NULL,
    IDMotivoParticipacao nvarchar(10) NULL,
    IDEntidade nvarchar(30) NULL,
    dtCriacao datetime NULL DEFAULT (getdate()),
    IDColaborador nvarchar(20) NULL,
    dtParticipacao datetime NULL,
    dtSinistro datetime NULL,
    dtLivre1 datetime NULL,
    dtLivre2 datetime NULL,
    dtLivre3 datetime NULL,
    observacoes nvarchar(500) NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    CONSTRAINT PK_participacoes PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDParticipacao)
)

CREATE TABLE participacoes_sinistrados (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDParticipacao nvarchar(30) NOT NULL,
    IDSinistrado nvarchar(30) NOT NULL,
    descricao nvarchar(500) NULL,
    danos nvarchar(500) NULL,
    observacoes nvarchar(500) NULL,
    CONSTRAINT PK_participacoes_sinistrados PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDParticipacao, IDSinistrado)
)

CREATE TABLE participacoesDocumentos (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDParticipacao nvarchar(30) NOT NULL,
    IDDocumento nvarchar(20) NOT NULL,
    nome nvarchar(100) NULL,
    dtDocumento datetime NULL,
    nomeFicheiro nvarchar(300) NULL,
    descricao nvarchar(500) NULL,
    observacoes nvarchar(500) NULL,
    CONSTRAINT PK_participacoesDocumentos PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDParticipacao, IDDocumento)
)

CREATE TABLE participacoesTipos (
    IDTipoParticipacao nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_participacoesTipos PRIMARY KEY (IDTipoParticipacao)
)

-- Statement of account to a company; IDPrestacao is numbered by prestacaoInsert.
-- impSeloReter/impSeloDevolver take @PimpostoSeloReter/@PimpostoSeloDevolver.
CREATE TABLE prestacao (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDPrestacao bigint NOT NULL,
    directos bit NOT NULL,
    dtCriacao datetime NULL DEFAULT (getdate()),
    impSeloReter float NULL,
    impSeloDevolver float NULL,
    observacoes nvarchar(500) NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    IDColaborador nvarchar(20) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    CONSTRAINT PK_prestacao PRIMARY KEY (IDAgente, IDCompanhia, IDPrestacao, directos)
)

-- IDApolice is set when the proposal is approved; arquivado is kept by the triggers on
-- propostasAprovacoes and propostasReprovacoes.
CREATE TABLE propostas (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDProposta nvarchar(30) NOT NULL,
    IDEntidade nvarchar(30) NULL,
    IDSegurado nvarchar(30) NULL,
    IDCredor nvarchar(30) NULL,
    dtCriacao datetime NULL DEFAULT (getdate()),
    dtInicio datetime NULL,
    acertoVencimento int NULL,
    acertarPeriodo bit NULL DEFAULT (0),
    dtTermo datetime NULL,
    dtAlterar datetime NULL,
    IDDuracao nvarchar(10) NULL,
    descricao1 ntext NULL,
    descricao2 ntext NULL,
    descricao3 ntext NULL,
    outros1 ntext NULL,
    outros2 ntext NULL,
    outros3 ntext NULL,
    IDColaborador nvarchar(20) NULL,
    dtLivre datetime NULL,
    IDPagamento nvarchar(10) NULL,
    detalhesPagamento nvarchar(1000) NULL,
    moradaPagamento nvarchar(100) NULL,
    localidadePagamento nvarchar(50) NULL,
    codPostalPagamento nvarchar(50) NULL,
    observacoes nvarchar(500) NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    IDApolice nvarchar(30) NULL,
    arquivado bit NULL DEFAULT (0),
    directo bit NULL DEFAULT (0),
    codBarras nvarchar(50) NULL,
    CONSTRAINT PK_propostas PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDProposta)
)

CREATE TABLE propostasAprovacoes (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDProposta nvarchar(30) NOT NULL,
    IDApolice nvarchar(30) NULL,
    dtAprovacao datetime NULL,
    IDMotivoAprovacao nvarchar(10) NULL,
    observacoes nvarchar(500) NULL,
    IDColaborador nvarchar(20) NULL,
    CONSTRAINT PK_propostasAprovacoes PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDProposta)
)

CREATE TABLE propostasCertificados (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDProposta nvarchar(30) NOT NULL,
    IDCertificado nvarchar(30) NOT NULL,
    dtEmissao datetime NULL,
    dtFim datetime NULL,
    IDColaborador nvarchar(20) NULL,
    observacoes nvarchar(500) NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    CONSTRAINT PK_propostasCertificados PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDProposta, IDCertificado)
)

CREATE TABLE propostasDocumentos (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDProposta nvarchar(30) NOT NULL,
    IDDocumento nvarchar(20) NOT NULL,
    nome nvarchar(100) NULL,
    dtDocumento datetime NULL,
    nomeFicheiro nvarchar(300) NULL,
    descricao nvarchar(500) NULL,
    observacoes nvarchar(500) NULL,
    CONSTRAINT PK_propostasDocumentos PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDProposta, IDDocumento)
)

CREATE TABLE propostasReprovacoes (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDProposta nvarchar(30) NOT NULL,
    dtReprovacao datetime NULL,
    IDMotivoReprovacao nvarchar(10) NULL,
    observacoes nvarchar(500) NULL,
    IDColaborador nvarchar(20) NULL,
    IDApolice nvarchar(30) NULL,
    CONSTRAINT PK_propostasReprovacoes PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDProposta)
)

CREATE TABLE ramos (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    dtCriacao datetime NULL DEFAULT (getdate()),
    nome nvarchar(100) NULL,
    descricao nvarchar(500) NULL,
    descricao1 ntext NULL,
    descricao2 ntext NULL,
    descricao3 ntext NULL,
    outros1 ntext NULL,
    outros2 ntext NULL,
    outros3 ntext NULL,
    impostoSelo float NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    CONSTRAINT PK_ramos PRIMARY KEY (IDAgente, IDCompanhia, IDRamo)
)

-- arquivado is kept by the triggers on recibosDevolucoes and recibosPrestacao.
CREATE TABLE recibos (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDRecibo nvarchar(30) NOT NULL,
    IDTipoRecibo nvarchar(10) NULL,
    IDEntidade nvarchar(30) NULL,
    dtCriacao datetime NULL DEFAULT (getdate()),
    premioSimples float NULL,
    premioComercial float NULL,
    premioTotal float NULL,
    comissaoAngariacao float NULL,
    comissaoCobranca float NULL,
    comissaoCorretagem float NULL,
    dtLimitePagamento datetime NULL,
    dtInicioPeriodo datetime NULL,
    dtFimPeriodo datetime NULL,
    IDColaborador nvarchar(20) NULL,
    dtLivre1 datetime NULL,
    dtLivre2 datetime NULL,
    dtLivre3 datetime NULL,
    observacoes nvarchar(500) NULL,
    prestacao bit NULL DEFAULT (0),
    directo bit NULL DEFAULT (0),
    codBarras nvarchar(50) NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    arquivado bit NULL DEFAULT (0),
    CONSTRAINT PK_recibos PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo)
)

-- Collections of a premium receipt; IDCobranca is numbered per receipt by recibosCobrancas_insert.
CREATE TABLE recibosCobrancas (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDRecibo nvarchar(30) NOT NULL,
    IDCobranca bigint NOT NULL,
    IDTipoCobranca varchar(10) NULL,
    dtCobranca datetime NULL,
    IDColaborador nvarchar(20) NULL,
    descricao nvarchar(500) NULL,
    entidade varchar(100) NULL,
    numeroDoc varchar(50) NULL,
    dtDoc datetime NULL,
    valor float NULL,
    valorDoc float NULL,
    observacoes nvarchar(500) NULL,
    aparecePrestacao bit NULL DEFAULT (0),
    CONSTRAINT PK_recibosCobrancas PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo, IDCobranca)
)

-- IDRecibo is numbered per agent by recibosCompanhiasInsert.
CREATE TABLE recibosCompanhias (
    IDAgente nvarchar(20) NOT NULL,
    IDRecibo bigint NOT NULL,
    IDCompanhia nvarchar(20) NULL,
    dtRecibo datetime NULL,
    proveniente ntext NULL,
    extenso nvarchar(500) NULL,
    iliquido float NULL,
    impostoSelo float NULL,
    irs float NULL DEFAULT (0),
    nulo bit NULL DEFAULT (0),
    observacoes nvarchar(500) NULL,
    IDColaborador nvarchar(20) NULL,
    nome nvarchar(100) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    CONSTRAINT PK_recibosCompanhias PRIMARY KEY (IDAgente, IDRecibo)
)

CREATE TABLE recibosDevolucoes (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDRecibo nvarchar(30) NOT NULL,
    dtDevolucao datetime NULL,
    IDMotivoDevolucao nvarchar(10) NULL,
    observacoes nvarchar(500) NULL,
    IDColaborador nvarchar(20) NULL,
    CONSTRAINT PK_recibosDevolucoes PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo)
)

CREATE TABLE recibosDocumentos (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDRecibo nvarchar(30) NOT NULL,
    IDDocumento nvarchar(20) NOT NULL,
    nome nvarchar(100) NULL,
    dtDocumento datetime NULL,
    nomeFicheiro nvarchar(300) NULL,
    descricao nvarchar(500) NULL,
    observacoes nvarchar(500) NULL,
    CONSTRAINT PK_recibosDocumentos PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo, IDDocumento)
)

-- Link of a premium receipt to its statement (prestacao key = IDAgente, IDCompanhia, IDPrestacao,
-- directos). A row here archives the receipt (trigger).
CREATE TABLE recibosPrestacao (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDRecibo nvarchar(30) NOT NULL,
    IDPrestacao bigint NOT NULL,
    directos bit NOT NULL DEFAULT (0),
    CONSTRAINT PK_recibosPrestacao PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo)
)

CREATE TABLE recibosTipos (
    IDTipoRecibo nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_recibosTipos PRIMARY KEY (IDTipoRecibo)
)

-- IDRelatorio comes from IDENTITY (relatoriosNovo.vb inserts without it).
CREATE TABLE relatorios (
    IDRelatorio bigint IDENTITY(1,1) NOT NULL,
    IDAgente nvarchar(20) NULL,
    nome nvarchar(100) NULL,
    ficheiro nvarchar(300) NULL,
    descricao nvarchar(500) NULL,
    janela int NULL,
    preferencial bit NULL DEFAULT (0),
    mostraGrupos bit NULL DEFAULT (0),
    sistema bit NULL DEFAULT (0),
    CONSTRAINT PK_relatorios PRIMARY KEY (IDRelatorio)
)

CREATE TABLE sinistrados (
    IDAgente nvarchar(20) NOT NULL,
    IDSinistrado nvarchar(30) NOT NULL,
    IDTipoSinistrado nvarchar(10) NULL,
    dtCriacao datetime NULL DEFAULT (getdate()),
    nome nvarchar(100) NULL,
    morada nvarchar(100) NULL,
    localidade nvarchar(50) NULL,
    codPostal nvarchar(50) NULL,
    telefone nvarchar(20) NULL,
    telemovel nvarchar(20) NULL,
    fax nvarchar(20) NULL,
    contribuinte bigint NULL,
    pColectiva bigint NULL,
    cae bigint NULL,
    www nvarchar(100) NULL,
    mail nvarchar(100) NULL,
    IDActividade nvarchar(10) NULL,
    bi bigint NULL,
    dtBi datetime NULL,
    dtValidadeBi datetime NULL,
    biVitalicio bit NULL DEFAULT (0),
    localBi nvarchar(50) NULL,
    dtNascimento datetime NULL,
    observacoes nvarchar(500) NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    CONSTRAINT PK_sinistrados PRIMARY KEY (IDAgente, IDSinistrado)
)

CREATE TABLE sinistradosContactos (
    IDAgente nvarchar(20) NOT NULL,
    IDSinistrado nvarchar(30) NOT NULL,
    IDContacto nvarchar(20) NOT NULL,
    nome nvarchar(100) NULL,
    relacao nvarchar(50) NULL,
    telefone nvarchar(20) NULL,
    telemovel nvarchar(20) NULL,
    fax nvarchar(20) NULL,
    mail nvarchar(100) NULL,
    observacoes nvarchar(500) NULL,
    CONSTRAINT PK_sinistradosContactos PRIMARY KEY (IDAgente, IDSinistrado, IDContacto)
)

CREATE TABLE SinistradosDocumentos (
    IDAgente nvarchar(20) NOT NULL,
    IDSinistrado nvarchar(30) NOT NULL,
    IDDocumento nvarchar(20) NOT NULL,
    nome nvarchar(100) NULL,
    dtDocumento datetime NULL,
    nomeFicheiro nvarchar(300) NULL,
    descricao nvarchar(500) NULL,
    observacoes nvarchar(500) NULL,
    CONSTRAINT PK_SinistradosDocumentos PRIMARY KEY (IDAgente, IDSinistrado, IDDocumento)
)

CREATE TABLE sinistradosTipos (
    IDTipoSinistrado nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_sinistradosTipos PRIMARY KEY (IDTipoSinistrado)
)

-- arquivado is kept by the triggers on sinistrosDevolucoes and sinistrosPrestacao.
CREATE TABLE sinistros (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDSinistro nvarchar(30) NOT NULL,
    IDTipoSinistro nvarchar(10) NULL,
    IDMotivoSinistro nvarchar(10) NULL,
    IDEntidade nvarchar(30) NULL,
    dtCriacao datetime NULL DEFAULT (getdate()),
    premioSimples float NULL,
    premioComercial float NULL,
    premioTotal float NULL,
    comissaoAngariacao float NULL,
    comissaoCobranca float NULL,
    comissaoCorretagem float NULL,
    dtInicioPeriodo datetime NULL,
    dtFimPeriodo datetime NULL,
    dtLimitePagamento datetime NULL,
    IDColaborador nvarchar(20) NULL,
    dtLivre1 datetime NULL,
    dtLivre2 datetime NULL,
    dtLivre3 datetime NULL,
    observacoes nvarchar(500) NULL,
    prestacao bit NULL DEFAULT (0),
    directo bit NULL DEFAULT (0),
    codBarras nvarchar(50) NULL,
    campo1 nvarchar(50) NULL,
    campo2 nvarchar(50) NULL,
    campo3 nvarchar(50) NULL,
    utilizador nvarchar(50) NULL,
    dtAlteracao datetime NULL DEFAULT (getdate()),
    IDParticipacao nvarchar(30) NULL,
    arquivado bit NULL DEFAULT (0),
    CONSTRAINT PK_sinistros PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro)
)

CREATE TABLE sinistrosCobrancas (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDSinistro nvarchar(30) NOT NULL,
    IDCobranca bigint NOT NULL,
    IDTipoCobranca varchar(10) NULL,
    dtCobranca datetime NULL,
    IDColaborador nvarchar(20) NULL,
    descricao nvarchar(500) NULL,
    entidade varchar(100) NULL,
    numeroDoc varchar(50) NULL,
    dtDoc datetime NULL,
    valor float NULL,
    valorDoc float NULL,
    observacoes nvarchar(500) NULL,
    aparecePrestacao bit NULL DEFAULT (0),
    CONSTRAINT PK_sinistrosCobrancas PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro, IDCobranca)
)

CREATE TABLE sinistrosDevolucoes (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDSinistro nvarchar(30) NOT NULL,
    dtDevolucao datetime NULL,
    IDMotivoDevolucao nvarchar(10) NULL,
    observacoes nvarchar(500) NULL,
    IDColaborador nvarchar(20) NULL,
    CONSTRAINT PK_sinistrosDevolucoes PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro)
)

CREATE TABLE sinistrosDocumentos (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDSinistro nvarchar(30) NOT NULL,
    IDDocumento nvarchar(20) NOT NULL,
    nome nvarchar(100) NULL,
    dtDocumento datetime NULL,
    nomeFicheiro nvarchar(300) NULL,
    descricao nvarchar(500) NULL,
    observacoes nvarchar(500) NULL,
    CONSTRAINT PK_sinistrosDocumentos PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro, IDDocumento)
)

-- Link of a claim receipt to its statement; a row here archives it (trigger).
CREATE TABLE sinistrosPrestacao (
    IDAgente nvarchar(20) NOT NULL,
    IDCompanhia nvarchar(20) NOT NULL,
    IDRamo nvarchar(20) NOT NULL,
    IDApolice nvarchar(30) NOT NULL,
    IDSinistro nvarchar(30) NOT NULL,
    IDPrestacao bigint NOT NULL,
    directos bit NOT NULL DEFAULT (0),
    CONSTRAINT PK_sinistrosPrestacao PRIMARY KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro)
)

CREATE TABLE sinistrosTipos (
    IDTipoSinistro nvarchar(10) NOT NULL,
    nome nvarchar(100) NULL,
    CONSTRAINT PK_sinistrosTipos PRIMARY KEY (IDTipoSinistro)
)

-- Foreign keys. Rows that belong to one record alone (contacts, documents, certificates, a
-- rescission, approval or rejection, a filter's lines, an import model's fields, a statement's
-- lines, a claim notice's injured parties, group memberships) go with it: the program deletes only
-- the record itself (Funcoes.apagaRegistoGeral, Principal.BarraEFiltros.vb). A record that another names (an
-- agent, a company, a ramo, a party, a policy or proposal, a receipt, a cash entry) can't be
-- deleted while it is named, and BD.Consultar shows the server's refusal as the program's message.
-- The keys that ramos_alterarCod and apolices_alterarCod change follow the ramo and the policy
-- (ON UPDATE CASCADE).
ALTER TABLE companhias ADD CONSTRAINT FK_companhias_agentes FOREIGN KEY (IDAgente) REFERENCES agentes (IDAgente)
ALTER TABLE entidades ADD CONSTRAINT FK_entidades_agentes FOREIGN KEY (IDAgente) REFERENCES agentes (IDAgente)
ALTER TABLE credores ADD CONSTRAINT FK_credores_agentes FOREIGN KEY (IDAgente) REFERENCES agentes (IDAgente)
ALTER TABLE sinistrados ADD CONSTRAINT FK_sinistrados_agentes FOREIGN KEY (IDAgente) REFERENCES agentes (IDAgente)
ALTER TABLE ramos ADD CONSTRAINT FK_ramos_companhias FOREIGN KEY (IDAgente, IDCompanhia) REFERENCES companhias (IDAgente, IDCompanhia)
ALTER TABLE caixa ADD CONSTRAINT FK_caixa_companhias FOREIGN KEY (IDAgente, IDCompanhia) REFERENCES companhias (IDAgente, IDCompanhia)
ALTER TABLE prestacao ADD CONSTRAINT FK_prestacao_companhias FOREIGN KEY (IDAgente, IDCompanhia) REFERENCES companhias (IDAgente, IDCompanhia)
ALTER TABLE recibosCompanhias ADD CONSTRAINT FK_recibosCompanhias_companhias FOREIGN KEY (IDAgente, IDCompanhia) REFERENCES companhias (IDAgente, IDCompanhia)
ALTER TABLE propostas ADD CONSTRAINT FK_propostas_ramos FOREIGN KEY (IDAgente, IDCompanhia, IDRamo) REFERENCES ramos (IDAgente, IDCompanhia, IDRamo) ON UPDATE CASCADE
ALTER TABLE propostas ADD CONSTRAINT FK_propostas_entidades FOREIGN KEY (IDAgente, IDEntidade) REFERENCES entidades (IDAgente, IDEntidade)
ALTER TABLE propostas ADD CONSTRAINT FK_propostas_entidades_segurados FOREIGN KEY (IDAgente, IDSegurado) REFERENCES entidades (IDAgente, IDEntidade)
ALTER TABLE propostas ADD CONSTRAINT FK_propostas_credores FOREIGN KEY (IDAgente, IDCredor) REFERENCES credores (IDAgente, IDCredor)
ALTER TABLE apolices ADD CONSTRAINT FK_apolices_ramos FOREIGN KEY (IDAgente, IDCompanhia, IDRamo) REFERENCES ramos (IDAgente, IDCompanhia, IDRamo) ON UPDATE CASCADE
ALTER TABLE apolices ADD CONSTRAINT FK_apolices_entidades FOREIGN KEY (IDAgente, IDEntidade) REFERENCES entidades (IDAgente, IDEntidade)
ALTER TABLE apolices ADD CONSTRAINT FK_apolices_entidades_segurados FOREIGN KEY (IDAgente, IDSegurado) REFERENCES entidades (IDAgente, IDEntidade)
ALTER TABLE apolices ADD CONSTRAINT FK_apolices_credores FOREIGN KEY (IDAgente, IDCredor) REFERENCES credores (IDAgente, IDCredor)
ALTER TABLE recibos ADD CONSTRAINT FK_recibos_apolices FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice) REFERENCES apolices (IDAgente, IDCompanhia, IDRamo, IDApolice) ON UPDATE CASCADE
ALTER TABLE recibos ADD CONSTRAINT FK_recibos_entidades FOREIGN KEY (IDAgente, IDEntidade) REFERENCES entidades (IDAgente, IDEntidade)
ALTER TABLE recibosCobrancas ADD CONSTRAINT FK_recibosCobrancas_recibos FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo) REFERENCES recibos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo) ON UPDATE CASCADE
ALTER TABLE recibosDevolucoes ADD CONSTRAINT FK_recibosDevolucoes_recibos FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo) REFERENCES recibos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo) ON UPDATE CASCADE
ALTER TABLE recibosDocumentos ADD CONSTRAINT FK_recibosDocumentos_recibos FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo) REFERENCES recibos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo) ON DELETE CASCADE ON UPDATE CASCADE
ALTER TABLE recibosPrestacao ADD CONSTRAINT FK_recibosPrestacao_recibos FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo) REFERENCES recibos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDRecibo) ON UPDATE CASCADE
ALTER TABLE recibosPrestacao ADD CONSTRAINT FK_recibosPrestacao_prestacao FOREIGN KEY (IDAgente, IDCompanhia, IDPrestacao, directos) REFERENCES prestacao (IDAgente, IDCompanhia, IDPrestacao, directos) ON DELETE CASCADE
ALTER TABLE estornos ADD CONSTRAINT FK_estornos_apolices FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice) REFERENCES apolices (IDAgente, IDCompanhia, IDRamo, IDApolice) ON UPDATE CASCADE
ALTER TABLE estornos ADD CONSTRAINT FK_estornos_entidades FOREIGN KEY (IDAgente, IDEntidade) REFERENCES entidades (IDAgente, IDEntidade)
ALTER TABLE estornosCobrancas ADD CONSTRAINT FK_estornosCobrancas_estornos FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno) REFERENCES estornos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno) ON UPDATE CASCADE
ALTER TABLE estornosDevolucoes ADD CONSTRAINT FK_estornosDevolucoes_estornos FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno) REFERENCES estornos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno) ON UPDATE CASCADE
ALTER TABLE estornosDocumentos ADD CONSTRAINT FK_estornosDocumentos_estornos FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno) REFERENCES estornos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno) ON DELETE CASCADE ON UPDATE CASCADE
ALTER TABLE estornosPrestacao ADD CONSTRAINT FK_estornosPrestacao_estornos FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno) REFERENCES estornos (IDAgente, IDCompanhia, IDRamo, IDApolice, IDEstorno) ON UPDATE CASCADE
ALTER TABLE estornosPrestacao ADD CONSTRAINT FK_estornosPrestacao_prestacao FOREIGN KEY (IDAgente, IDCompanhia, IDPrestacao, directos) REFERENCES prestacao (IDAgente, IDCompanhia, IDPrestacao, directos) ON DELETE CASCADE
ALTER TABLE sinistros ADD CONSTRAINT FK_sinistros_apolices FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice) REFERENCES apolices (IDAgente, IDCompanhia, IDRamo, IDApolice) ON UPDATE CASCADE
ALTER TABLE sinistros ADD CONSTRAINT FK_sinistros_entidades FOREIGN KEY (IDAgente, IDEntidade) REFERENCES entidades (IDAgente, IDEntidade)
ALTER TABLE sinistrosCobrancas ADD CONSTRAINT FK_sinistrosCobrancas_sinistros FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro) REFERENCES sinistros (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro) ON UPDATE CASCADE
ALTER TABLE sinistrosDevolucoes ADD CONSTRAINT FK_sinistrosDevolucoes_sinistros FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro) REFERENCES sinistros (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro) ON UPDATE CASCADE
ALTER TABLE sinistrosDocumentos ADD CONSTRAINT FK_sinistrosDocumentos_sinistros FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro) REFERENCES sinistros (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro) ON DELETE CASCADE ON UPDATE CASCADE
ALTER TABLE sinistrosPrestacao ADD CONSTRAINT FK_sinistrosPrestacao_sinistros FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro) REFERENCES sinistros (IDAgente, IDCompanhia, IDRamo, IDApolice, IDSinistro) ON UPDATE CASCADE
ALTER TABLE sinistrosPrestacao ADD CONSTRAINT FK_sinistrosPrestacao_prestacao FOREIGN KEY (IDAgente, IDCompanhia, IDPrestacao, directos) REFERENCES prestacao (IDAgente, IDCompanhia, IDPrestacao, directos) ON DELETE CASCADE
ALTER TABLE participacoes ADD CONSTRAINT FK_participacoes_apolices FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice) REFERENCES apolices (IDAgente, IDCompanhia, IDRamo, IDApolice) ON UPDATE CASCADE
ALTER TABLE participacoes ADD CONSTRAINT FK_participacoes_entidades FOREIGN KEY (IDAgente, IDEntidade) REFERENCES entidades (IDAgente, IDEntidade)
ALTER TABLE participacoes_sinistrados ADD CONSTRAINT FK_participacoes_sinistrados_participacoes FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDParticipacao) REFERENCES participacoes (IDAgente, IDCompanhia, IDRamo, IDApolice, IDParticipacao) ON DELETE CASCADE ON UPDATE CASCADE
ALTER TABLE participacoes_sinistrados ADD CONSTRAINT FK_participacoes_sinistrados_sinistrados FOREIGN KEY (IDAgente, IDSinistrado) REFERENCES sinistrados (IDAgente, IDSinistrado)
ALTER TABLE participacoesDocumentos ADD CONSTRAINT FK_participacoesDocumentos_participacoes FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice, IDParticipacao) REFERENCES participacoes (IDAgente, IDCompanhia, IDRamo, IDApolice, IDParticipacao) ON DELETE CASCADE ON UPDATE CASCADE
ALTER TABLE caixaPrestacao ADD CONSTRAINT FK_caixaPrestacao_caixa FOREIGN KEY (IDAgente, IDCompanhia, IDCaixa) REFERENCES caixa (IDAgente, IDCompanhia, IDCaixa)
ALTER TABLE caixaPrestacao ADD CONSTRAINT FK_caixaPrestacao_prestacao FOREIGN KEY (IDAgente, IDCompanhia, IDPrestacao, directos) REFERENCES prestacao (IDAgente, IDCompanhia, IDPrestacao, directos) ON DELETE CASCADE
ALTER TABLE caixaDocumentos ADD CONSTRAINT FK_caixaDocumentos_caixa FOREIGN KEY (IDAgente, IDCompanhia, IDCaixa) REFERENCES caixa (IDAgente, IDCompanhia, IDCaixa) ON DELETE CASCADE
ALTER TABLE apolicesCertificados ADD CONSTRAINT FK_apolicesCertificados_apolices FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice) REFERENCES apolices (IDAgente, IDCompanhia, IDRamo, IDApolice) ON DELETE CASCADE ON UPDATE CASCADE
ALTER TABLE apolicesDocumentos ADD CONSTRAINT FK_apolicesDocumentos_apolices FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice) REFERENCES apolices (IDAgente, IDCompanhia, IDRamo, IDApolice) ON DELETE CASCADE ON UPDATE CASCADE
ALTER TABLE apolicesRescisoes ADD CONSTRAINT FK_apolicesRescisoes_apolices FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDApolice) REFERENCES apolices (IDAgente, IDCompanhia, IDRamo, IDApolice) ON DELETE CASCADE ON UPDATE CASCADE
ALTER TABLE propostasCertificados ADD CONSTRAINT FK_propostasCertificados_propostas FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDProposta) REFERENCES propostas (IDAgente, IDCompanhia, IDRamo, IDProposta) ON DELETE CASCADE ON UPDATE CASCADE
ALTER TABLE propostasDocumentos ADD CONSTRAINT FK_propostasDocumentos_propostas FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDProposta) REFERENCES propostas (IDAgente, IDCompanhia, IDRamo, IDProposta) ON DELETE CASCADE ON UPDATE CASCADE
ALTER TABLE propostasAprovacoes ADD CONSTRAINT FK_propostasAprovacoes_propostas FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDProposta) REFERENCES propostas (IDAgente, IDCompanhia, IDRamo, IDProposta) ON DELETE CASCADE ON UPDATE CASCADE
ALTER TABLE propostasReprovacoes ADD CONSTRAINT FK_propostasReprovacoes_propostas FOREIGN KEY (IDAgente, IDCompanhia, IDRamo, IDProposta) REFERENCES propostas (IDAgente, IDCompanhia, IDRamo, IDProposta) ON DELETE CASCADE ON UPDATE CASCADE
ALTER TABLE companhiasContactos ADD CONSTRAINT FK_companhiasContactos_companhias FOREIGN KEY (IDAgente, IDCompanhia) REFERENCES companhias (IDAgente, IDCompanhia) ON DELETE CASCADE
ALTER TABLE entidadesContactos ADD CONSTRAINT FK_entidadesContactos_entidades FOREIGN KEY (IDAgente, IDEntidade) REFERENCES entidades (IDAgente, IDEntidade) ON DELETE CASCADE
ALTER TABLE entidadesDocumentos ADD CONSTRAINT FK_entidadesDocumentos_entidades FOREIGN KEY (IDAgente, IDEntidade) REFERENCES entidades (IDAgente, IDEntidade) ON DELETE CASCADE
ALTER TABLE credoresContactos ADD CONSTRAINT FK_credoresContactos_credores FOREIGN KEY (IDAgente, IDCredor) REFERENCES credores (IDAgente, IDCredor) ON DELETE CASCADE
ALTER TABLE credoresDocumentos ADD CONSTRAINT FK_credoresDocumentos_credores FOREIGN KEY (IDAgente, IDCredor) REFERENCES credores (IDAgente, IDCredor) ON DELETE CASCADE
ALTER TABLE sinistradosContactos ADD CONSTRAINT FK_sinistradosContactos_sinistrados FOREIGN KEY (IDAgente, IDSinistrado) REFERENCES sinistrados (IDAgente, IDSinistrado) ON DELETE CASCADE
ALTER TABLE SinistradosDocumentos ADD CONSTRAINT FK_SinistradosDocumentos_sinistrados FOREIGN KEY (IDAgente, IDSinistrado) REFERENCES sinistrados (IDAgente, IDSinistrado) ON DELETE CASCADE
ALTER TABLE colaboradoresGrupos ADD CONSTRAINT FK_colaboradoresGrupos_colaboradores FOREIGN KEY (IDColaborador) REFERENCES colaboradores (IDColaborador) ON DELETE CASCADE
ALTER TABLE colaboradoresGrupos ADD CONSTRAINT FK_colaboradoresGrupos_grupos FOREIGN KEY (IDGrupo) REFERENCES grupos (IDGrupo) ON DELETE CASCADE
ALTER TABLE filtrosConteudo ADD CONSTRAINT FK_filtrosConteudo_filtros FOREIGN KEY (IDFiltro) REFERENCES filtros (IDFiltro) ON DELETE CASCADE
ALTER TABLE modelosImportacaoCampos ADD CONSTRAINT FK_modelosImportacaoCampos_modelosImportacao FOREIGN KEY (IDModeloImportacao) REFERENCES modelosImportacao (IDModeloImportacao) ON DELETE CASCADE
