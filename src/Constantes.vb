' Declares the shared enumerations the rest of the program uses to pick a licence kind, a window
' or form to open, a permission code, an edit mode, an import column format, an audited action, a
' document kind and a detail section. Most enums number their members implicitly from zero, so
' their integer values depend on declaration order. The others fix explicit values, so those
' numbers stay put when members move.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic


''' <summary>
''' Nenhum is zero, so an unassigned LicencaTipo variable reads as Nenhum.
''' </summary>
Public Enum LicencaTipo
    Nenhum
    Codigo
    HASP
End Enum

''' <summary>
''' Values are implicit, starting with Nenhuma at 0, so inserting or reordering a member shifts the
''' number of every member after it.
''' </summary>
Public Enum JanelasTipos
    Nenhuma
    'Tabelas de cadastro
    Entidades
    Credores
    Agentes
    Ramos
    Companhias
    'Tabelas de movimento
    Propostas
    Apolices
    Premios
    Estornos
    Sinistros
    Sinistrados
    Participacoes
    'Cobrancas
    CobrancaPremios
    CobrancaEstornos
    CobrancaSinistros
    'Devolucoes	
    DevolucoesPropostas
    DevolucoesApolices
    DevolucoesPremios
    DevolucoesEstornos
    DevolvucoesSinistros
    'Tabelas 
    Tabelas
    AprovarProposta
    'Fichas de Cadastro
    FichaAgentes
    FichaCompanhias
    FichaCredores
    FichaEntidades
    FichaRamos
    'Fichas de Movimento
    FichaPropostas
    FichaApolices
    FichaPremios
    FichaEstornos
    FichaSinistros
    FichaParticipacoes
    FichaPrestacoes
    FichaCobrar
    FichaDevolver
    FichaSinistrados
    FichaCaixa
    FichaAprovarProposta
    'Prestações
    Prestacoes
    'Caixa
    Caixa
    'Impressão
    Impressao
    'Recibos das Companhia
    RecibosCompanhia
    FichaReciboCompanhia
    AuditoriaAccoes
    'Imprimir
    FolhaCaixa
    AgendaFiltros
    Cadastro
    Colaboradores
    FichaColaboradores
    Grupos
    FichaGrupos
    'Relatorios
    RelatoriosListagem
    FichaRelatorio
    AnaliseConjunta
    'Contactos
    ContactosEntidades
    ContactosCredores
    ContactosSinistrados
    ContactosCompanhias
    CertificadosPropostas
    CertificadosApolices
    'Sinistrados
    SinistradosParticipacoes
    ImportacaoCompanhia
End Enum

''' <summary>
''' Each entity gets three consecutive codes in the order V, C, A, as the summaries describe:
''' Visualizar, Criar, Alterar. For agentes these are 3, 4 and 5, and for recibosCompanhias 57, 58
''' and 59, so C is always V + 1 and A is V + 2. No member is declared for 0, 1 or 2.
''' </summary>
Public Enum PermissoesTipos
    ''' <summary>
    ''' Visualizar
    ''' </summary>
    agentesV = 3
    ''' <summary>
    ''' Criar
    ''' </summary>
    agentesC = 4
    ''' <summary>
    ''' Alterar
    ''' </summary>
    agentesA = 5
    'Apolices
    ''' <summary>
    ''' Visualizar
    ''' </summary>
    apolicesV = 6
    ''' <summary>
    ''' Criar
    ''' </summary>
    apolicesC = 7
    ''' <summary>
    ''' Alterar
    ''' </summary>
    apolicesA = 8
    'Cobrancas
    cobrancasV = 9
    cobrancasC = 10
    cobrancasA = 11
    'Devolucoes
    devolucoesV = 12
    devolucoesC = 13
    devolucoesA = 14
    'Colaboradores
    colaboradoresV = 15
    colaboradoresC = 16
    colaboradoresA = 17
    'Grupos
    gruposV = 18
    gruposC = 19
    gruposA = 20
    'Companhias
    companhiasV = 21
    companhiasC = 22
    companhiasA = 23
    'Configuracoes
    configuracoesV = 24
    configuracoesC = 25
    configuracoesA = 26
    'Credores
    credoresV = 27
    credoresC = 28
    credoresA = 29
    'Entidades
    entidadesV = 30
    entidadesC = 31
    entidadesA = 32
    'Estornos
    estornosV = 33
    estornosC = 34
    estornosA = 35
    'Participacoes
    participacoesV = 36
    participacoesC = 37
    participacoesA = 38
    'Prestacoes
    prestacoesV = 39
    prestacoesC = 40
    prestacoesA = 41
    'Propostas
    propostasV = 42
    propostasC = 43
    propostasA = 44
    'Ramos
    ramosV = 45
    ramosC = 46
    ramosA = 47
    'Premios
    premiosV = 48
    premiosC = 49
    premiosA = 50
    'Sinistrados
    sinistradosV = 51
    sinistradosC = 52
    sinistradosA = 53
    'Sinistros
    sinistrosV = 54
    sinistrosC = 55
    sinistrosA = 56
    'Recibos companhias
    recibosCompanhiasV = 57
    recibosCompanhiasC = 58
    recibosCompanhiasA = 59
End Enum

''' <summary>
''' Actualizar is 0, so a ModoEdicao field left at its default is in update mode, not add mode.
''' </summary>
Public Enum ModoEdicao
    [Adicionar] = 1
    [Actualizar] = 0
End Enum

''' <summary>
''' Nenhum is 0 and is the default for an unset column format.
''' </summary>
Public Enum FormatarTipoImportacao
    Nenhum
    Data
    Moeda
End Enum

''' <summary>
''' Numbering starts at 1, so a default of 0 matches no action.
''' </summary>
Public Enum Accoes
    Adicionar = 1
    Alterar = 2
    Apagar = 3
End Enum

''' <summary>
''' Explicit values 1 to 5; 0 matches no document kind.
''' </summary>
Public Enum Documento
    Proposta = 1
    Apolice = 2
    Estorno = 3
    Premio = 4
    Sinistro = 5
End Enum

''' <summary>
''' Implicit values 0 to 4 follow declaration order.
''' </summary>
Public Enum Detalhes
    contactos
    documentos
    certificados
    sinistrados
    modelosImportacao
End Enum
