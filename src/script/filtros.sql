-- System filters: the filter each list window opens with (filtros.inicial = 1) and a few more.
-- Read by filtros_select (filtroUso.vb mLerFiltro); written here the way filtroUso.vb
-- mGravarFiltro writes a filter: the filtros row, @@IDENTITY for its IDFiltro, then one
-- filtrosConteudo row per grid line with importancia = its position (0, 1, ...).
-- janela = the window's JanelasTipos number; IDCampo = the field's position in the window's
-- filtroUso library (mCriarBiblio*, counted from 0); IDOperador: 0 none (the field is only
-- listed), 1 igual, 2 diferente, 3 contém, 4 começa por, 5-8 > >= < <=, 9 nulo, 10 não nulo;
-- IDOrdem: 0 none, 1 ascending, 2 descending. A filtered list selects only the library's
-- obligatory fields plus the fields of its lines, so each filter lists the columns to show.
-- A text starting with "?" is asked for when the filter runs; the initial filters ask nothing.
-- "Restaurar filtros" (Principal.BarraEFiltros.vb) runs this file after DELETE FROM filtros WHERE sistema = 1.

DECLARE @IDFiltro bigint

-- ===== 1: Entidades (tomadores/segurados)
-- Tomadores/segurados por nome (inicial): Nome (ascendente); Morada; Localidade; Cód.Postal; Telefone; Telemovel; e-mail
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Tomadores/segurados por nome', 1, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 1, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 5)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 12, 0, N'', 0, 0, 6)
-- Tomadores/segurados - procurar pelo nome: Nome contém "?Parte do nome" (ascendente); Localidade; Telefone; Telemovel
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Tomadores/segurados - procurar pelo nome', 1, 0, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 3, N'?Parte do nome', 1, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 3)

-- ===== 2: Credores
-- Credores por nome (inicial): Nome (ascendente); Morada; Localidade; Telefone; e-mail
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Credores por nome', 2, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 1, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 4)

-- ===== 3: Agentes
-- Agentes por nome (inicial): Nome (ascendente); Morada; Localidade; Telefone; e-mail
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Agentes por nome', 3, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 2, 0, N'', 1, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 4)

-- ===== 4: Ramos
-- Ramos por companhia (inicial): Companhia (ascendente); Ramo (ascendente); Nome; Companhia - Nome
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Ramos por companhia', 4, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 2, 0, N'', 1, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 1, 0, N'', 1, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 11, 0, N'', 0, 0, 3)

-- ===== 5: Companhias
-- Companhias por nome (inicial): Nome (ascendente); Morada; Localidade; Telefone; e-mail
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Companhias por nome', 5, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 1, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 4)

-- ===== 6: Propostas
-- Propostas em curso (inicial): Arquivado igual a "Não"; Dt.Criação (descendente); Tomador; Tomador - nome; Dt.Inicio; Dt.Termo; Duração
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Propostas em curso', 6, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 25, 1, N'Não', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 2, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 15, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 18, 0, N'', 0, 0, 5)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 19, 0, N'', 0, 0, 6)
-- Propostas arquivadas: Arquivado igual a "Sim"; Dt.Criação (descendente); Tomador; Tomador - nome; Dt.Reprovação; Dt.Aprovação; Apólice
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Propostas arquivadas', 6, 0, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 25, 1, N'Sim', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 2, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 26, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 27, 0, N'', 0, 0, 5)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 28, 0, N'', 0, 0, 6)

-- ===== 7: Apólices
-- Apólices em vigor (inicial): Arquivado igual a "Não"; Apólice (ascendente); Dt.Criação; Tomador; Tomador - nome; Dt.Inicio; Dt.Termo; Duração
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Apólices em vigor', 7, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 27, 1, N'Não', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 1, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 15, 0, N'', 0, 0, 5)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 18, 0, N'', 0, 0, 6)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 19, 0, N'', 0, 0, 7)
-- Apólices rescindidas: Arquivado igual a "Sim"; Apólice (ascendente); Tomador; Tomador - nome; Dt.Rescisão
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Apólices rescindidas', 7, 0, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 27, 1, N'Sim', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 1, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 28, 0, N'', 0, 0, 4)

-- ===== 8: Prémios
-- Prémios não arquivados (inicial): Arquivado igual a "Não"; Dt.Criação (descendente); Tomador; Tomador - nome; Prémio Total; Comissão - total; Dt.Limite pag.; Próx.Prest.
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Prémios não arquivados', 8, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 26, 1, N'Não', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 2, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 8, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 14, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 18, 0, N'', 0, 0, 5)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 19, 0, N'', 0, 0, 6)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 25, 0, N'', 0, 0, 7)
-- Prémios para a próxima prestação de contas: Próx.Prest. igual a "Sim"; Arquivado igual a "Não"; Dt.Criação (descendente); Tomador; Tomador - nome; Prémio Total; Comissão - total
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Prémios para a próxima prestação de contas', 8, 0, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 25, 1, N'Sim', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 26, 1, N'Não', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 2, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 8, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 14, 0, N'', 0, 0, 5)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 18, 0, N'', 0, 0, 6)

-- ===== 9: Estornos
-- Estornos não arquivados (inicial): Arquivado igual a "Não"; Dt.Criação (descendente); Tomador; Tomador - nome; Prémio Total; Comissão - total; Próx.Prest.
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Estornos não arquivados', 9, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 27, 1, N'Não', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 2, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 15, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 19, 0, N'', 0, 0, 5)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 26, 0, N'', 0, 0, 6)
-- Estornos para a próxima prestação de contas: Próx.Prest. igual a "Sim"; Arquivado igual a "Não"; Dt.Criação (descendente); Tomador; Tomador - nome; Prémio Total; Comissão - total
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Estornos para a próxima prestação de contas', 9, 0, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 26, 1, N'Sim', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 27, 1, N'Não', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 2, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 15, 0, N'', 0, 0, 5)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 19, 0, N'', 0, 0, 6)

-- ===== 10: Sinistros
-- Sinistros não arquivados (inicial): Arquivado igual a "Não"; Dt.Criação (descendente); Tomador; Tomador - nome; Prémio Total; Próx.Prest.; Participação
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Sinistros não arquivados', 10, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 27, 1, N'Não', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 2, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 15, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 26, 0, N'', 0, 0, 5)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 32, 0, N'', 0, 0, 6)
-- Sinistros para a próxima prestação de contas: Próx.Prest. igual a "Sim"; Arquivado igual a "Não"; Dt.Criação (descendente); Tomador; Tomador - nome; Prémio Total
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Sinistros para a próxima prestação de contas', 10, 0, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 26, 1, N'Sim', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 27, 1, N'Não', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 2, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 15, 0, N'', 0, 0, 5)

-- ===== 11: Sinistrados
-- Sinistrados por nome (inicial): Nome (ascendente); Morada; Localidade; Cód.Postal; Telefone; Telemovel
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Sinistrados por nome', 11, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 1, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 5)

-- ===== 12: Participações
-- Participações mais recentes (inicial): Dt.Criação (descendente); Processo; Tomador; Tomador - nome; Dt.Sinistro; Dt.Participação
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Participações mais recentes', 12, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 2, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 8, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 12, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 13, 0, N'', 0, 0, 5)

-- ===== 13: Cobranças de prémios
-- Cobranças de prémios mais recentes (inicial): Dt.Cobrança (descendente); Valor; Tipo; Descricao; N.Documento; Dt.Documento; Val.Documento
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Cobranças de prémios mais recentes', 13, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 2, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 8, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 11, 0, N'', 0, 0, 5)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 22, 0, N'', 0, 0, 6)
-- Cobranças de prémios de hoje: Dt.Cobrança igual a "Hoje"; Valor; Tipo; Descricao; N.Documento; Dt.Documento
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Cobranças de prémios de hoje', 13, 0, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 1, N'Hoje', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 8, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 11, 0, N'', 0, 0, 5)

-- ===== 14: Cobranças de estornos
-- Pagamentos de estornos mais recentes (inicial): Dt.Cobrança (descendente); Valor; Tipo; Descricao; N.Documento; Dt.Documento; Val.Documento
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Pagamentos de estornos mais recentes', 14, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 2, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 8, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 11, 0, N'', 0, 0, 5)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 22, 0, N'', 0, 0, 6)
-- Pagamentos de estornos de hoje: Dt.Cobrança igual a "Hoje"; Valor; Tipo; Descricao; N.Documento; Dt.Documento
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Pagamentos de estornos de hoje', 14, 0, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 1, N'Hoje', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 8, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 11, 0, N'', 0, 0, 5)

-- ===== 15: Cobranças de sinistros
-- Pagamentos de sinistros mais recentes (inicial): Dt.Cobrança (descendente); Valor; Tipo; Descricao; N.Documento; Dt.Documento; Val.Documento
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Pagamentos de sinistros mais recentes', 15, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 2, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 8, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 11, 0, N'', 0, 0, 5)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 22, 0, N'', 0, 0, 6)
-- Pagamentos de sinistros de hoje: Dt.Cobrança igual a "Hoje"; Valor; Tipo; Descricao; N.Documento; Dt.Documento
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Pagamentos de sinistros de hoje', 15, 0, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 1, N'Hoje', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 8, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 11, 0, N'', 0, 0, 5)

-- ===== 16: Reprovações de propostas
-- Reprovações mais recentes (inicial): Dt.Reprovação (descendente); Motivo; Tomador; Tomador - nome
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Reprovações mais recentes', 16, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 2, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 3)

-- ===== 17: Rescisões de apólices
-- Rescisões mais recentes (inicial): Dt.Rescisão (descendente); Motivo; Tomador; Tomador - nome
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Rescisões mais recentes', 17, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 2, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 3)

-- ===== 18: Devoluções de prémios
-- Devoluções de prémios mais recentes (inicial): Dt.Devolução (descendente); Motivo; Tomador; Tomador - nome
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Devoluções de prémios mais recentes', 18, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 2, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 8, 0, N'', 0, 0, 3)

-- ===== 19: Devoluções de estornos
-- Devoluções de estornos mais recentes (inicial): Dt.Devolução (descendente); Motivo; Tomador; Tomador - nome
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Devoluções de estornos mais recentes', 19, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 2, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 8, 0, N'', 0, 0, 3)

-- ===== 20: Devoluções de sinistros
-- Devoluções de sinistros mais recentes (inicial): Dt.Devolução (descendente); Motivo; Tomador; Tomador - nome
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Devoluções de sinistros mais recentes', 20, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 2, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 8, 0, N'', 0, 0, 3)

-- ===== 22: Aprovações de propostas
-- Aprovações mais recentes (inicial): Dt.Aprovação (descendente); Apólice; Motivo; Tomador; Tomador - nome
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Aprovações mais recentes', 22, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 2, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 8, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 4)

-- ===== 40: Prestações de contas
-- Prestações de contas mais recentes (inicial): Dt.Criação (descendente); Companhia - Nome; Colaborador
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Prestações de contas mais recentes', 40, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 2, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 18, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 12, 0, N'', 0, 0, 2)

-- ===== 41: Caixa
-- Movimentos de caixa não arquivados (inicial): Arquivado igual a "Não"; Dt.Caixa (descendente); Tipo; Descrição; Débito; Crédito; N.Documento; Dt.Documento; Próx.Prest.
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Movimentos de caixa não arquivados', 41, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 11, 1, N'Não', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 2, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 5)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 8, 0, N'', 0, 0, 6)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 7)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 8)
-- Caixa para a próxima prestação de contas: Próx.Prest. igual a "Sim"; Arquivado igual a "Não"; Dt.Caixa (descendente); Tipo; Descrição; Débito; Crédito
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Caixa para a próxima prestação de contas', 41, 0, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 1, N'Sim', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 11, 1, N'Não', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 2, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 5)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 6)

-- ===== 43: Recibos das companhias
-- Recibos das companhias mais recentes (inicial): Dt.Recibo (descendente); Companhia - Nome; Ilíquido; Imposto de selo; Líquido
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Recibos das companhias mais recentes', 43, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 2, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 14, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 8, 0, N'', 0, 0, 4)

-- ===== 45: Auditoria de acções
-- Acções mais recentes (inicial): Dt.Acção (descendente); Acção; Secção; Registo; Utilizador
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Acções mais recentes', 45, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 0, 0, N'', 2, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 1, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 2, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 4)

-- ===== 49: Colaboradores
-- Colaboradores por nome (inicial): Nome (ascendente); Administrador; Tipo; Telefone; e-mail
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Colaboradores por nome', 49, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 2, 0, N'', 1, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 13, 0, N'', 0, 0, 4)
-- Colaboradores activos: Activo igual a "Sim"; Nome (ascendente); Administrador; Tipo
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Colaboradores activos', 49, 0, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 1, N'Sim', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 2, 0, N'', 1, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 3)

-- ===== 51: Grupos
-- Grupos por nome (inicial): Nome (ascendente); Dt.Criação
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Grupos por nome', 51, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 2, 0, N'', 1, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 1, 0, N'', 0, 0, 1)

-- ===== 56: Contactos de tomadores/segurados
-- Contactos por nome (inicial): Nome (ascendente); Tomador/Seg. - Nome; Relação; Telefone; Telemóvel; e-mail
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Contactos por nome', 56, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 1, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 5)

-- ===== 57: Contactos de credores
-- Contactos por nome (inicial): Nome (ascendente); Credor - Nome; Relação; Telefone; Telemóvel; e-mail
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Contactos por nome', 57, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 1, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 5)

-- ===== 58: Contactos de sinistrados
-- Contactos por nome (inicial): Nome (ascendente); Sinistrado - Nome; Relação; Telefone; Telemóvel; e-mail
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Contactos por nome', 58, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 1, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 5)

-- ===== 59: Contactos de companhias
-- Contactos por nome (inicial): Nome (ascendente); Companhia - Nome; Relação; Telefone; Telemóvel; e-mail
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Contactos por nome', 59, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 1, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 0, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 4)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 9, 0, N'', 0, 0, 5)

-- ===== 60: Certificados de propostas
-- Certificados por data de emissão (inicial): Proposta; Certificado; Dt.Emissão (descendente); Dt.Fim; Observações
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Certificados por data de emissão', 60, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 2, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 4)

-- ===== 61: Certificados de apólices
-- Certificados por data de emissão (inicial): Apólice; Certificado; Dt.Emissão (descendente); Dt.Fim; Observações
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Certificados por data de emissão', 61, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 3, 0, N'', 0, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 4, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 5, 0, N'', 2, 0, 2)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 0, 0, 3)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 7, 0, N'', 0, 0, 4)

-- ===== 62: Sinistrados das participações
-- Sinistrados por nome (inicial): Sinistrado - nome (ascendente); Descrição; Danos
INSERT INTO filtros (nome, janela, inicial, alarme, sistema) VALUES (N'Sinistrados por nome', 62, 1, 0, 1)
SELECT @IDFiltro = @@IDENTITY
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 6, 0, N'', 1, 0, 0)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 10, 0, N'', 0, 0, 1)
INSERT INTO filtrosConteudo (IDFiltro, IDCampo, IDOperador, texto, IDOrdem, ou, importancia) VALUES (@IDFiltro, 11, 0, N'', 0, 0, 2)
