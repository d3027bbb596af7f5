-- System report definitions (relatorios, sistema = 1, IDAgente NULL = every agent), read per
-- window by Apoio/relatorios.vb mLerRelatorios (janela = the JanelasTipos number of the window
-- that prints; the preferencial one comes first) and opened by Impressao.vb from ficheiro.
-- ficheiro is the reports folder + the .rpt name: CriarBD (servidor.vb) and "Restaurar
-- relatórios" (retaurarRelatorios.vb) put that folder, ending with a backslash, in place of
-- the value of @caminho in its SET line below (they look for that exact text).
-- "Restaurar relatórios" runs this file after DELETE FROM relatorios WHERE sistema = 1.
-- The .rpt files ship in the relatorios folder.

DECLARE @caminho nvarchar(255)
SET @caminho='C:\'

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Tomadores/segurados', @caminho + N'entidades.rpt', N'Lista de tomadores/segurados do filtro', 1, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Credores', @caminho + N'credores.rpt', N'Lista de credores do filtro', 2, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Agentes', @caminho + N'agentes.rpt', N'Lista de agentes', 3, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Ramos', @caminho + N'ramos.rpt', N'Ramos de cada companhia', 4, 1, 1, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Companhias', @caminho + N'companhias.rpt', N'Lista de companhias do filtro', 5, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Propostas', @caminho + N'propostas.rpt', N'Lista de propostas do filtro', 6, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Apólices', @caminho + N'apolices.rpt', N'Lista de apólices do filtro', 7, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Prémios', @caminho + N'premios.rpt', N'Lista de prémios do filtro com os totais', 8, 1, 0, 1)
INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Avisos de cobrança', @caminho + N'avisosCobranca.rpt', N'Um aviso de cobrança por prémio do filtro', 8, 0, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Estornos', @caminho + N'estornos.rpt', N'Lista de estornos do filtro com os totais', 9, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Sinistros', @caminho + N'sinistros.rpt', N'Lista de recibos de sinistros do filtro com os totais', 10, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Sinistrados', @caminho + N'sinistrados.rpt', N'Lista de sinistrados do filtro', 11, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Participações', @caminho + N'participacoes.rpt', N'Lista de participações de sinistros do filtro', 12, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Cobranças de prémios', @caminho + N'cobrancasPremios.rpt', N'Cobranças de prémios do filtro', 13, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Pagamentos de estornos', @caminho + N'cobrancasEstornos.rpt', N'Pagamentos de estornos do filtro', 14, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Pagamentos de sinistros', @caminho + N'cobrancasSinistros.rpt', N'Pagamentos de sinistros do filtro', 15, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Reprovações de propostas', @caminho + N'reprovacoesPropostas.rpt', N'Propostas reprovadas do filtro', 16, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Rescisões de apólices', @caminho + N'rescisoesApolices.rpt', N'Apólices rescindidas do filtro', 17, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Devoluções de prémios', @caminho + N'devolucoesPremios.rpt', N'Prémios devolvidos à companhia', 18, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Devoluções de estornos', @caminho + N'devolucoesEstornos.rpt', N'Estornos devolvidos à companhia', 19, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Devoluções de sinistros', @caminho + N'devolucoesSinistros.rpt', N'Recibos de sinistros devolvidos à companhia', 20, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Aprovações de propostas', @caminho + N'aprovacoesPropostas.rpt', N'Propostas aprovadas e as apólices que deram', 22, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Prestação de contas', @caminho + N'prestacaoContas.rpt', N'A prestação de contas à companhia com os seus documentos', 40, 1, 0, 1)
INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Lista de prestações de contas', @caminho + N'prestacoes.rpt', N'Lista de prestações de contas do filtro com os totais', 40, 0, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Movimentos de caixa', @caminho + N'caixa.rpt', N'Lista de movimentos de caixa do filtro', 41, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Recibo de comissões', @caminho + N'reciboCompanhia.rpt', N'O recibo de comissões passado à companhia', 43, 1, 0, 1)
INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Lista de recibos das companhias', @caminho + N'recibosCompanhias.rpt', N'Lista de recibos das companhias do filtro', 43, 0, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Auditoria de acções', @caminho + N'auditoriaAccoes.rpt', N'Acções registadas dos utilizadores', 45, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Folha de caixa', @caminho + N'folhaCaixa.rpt', N'Cobranças e movimentos de caixa do dia, com os totais', 46, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Conta corrente do tomador', @caminho + N'cadastro.rpt', N'Prémios, estornos, sinistros e pagamentos de um tomador/segurado', 48, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Colaboradores', @caminho + N'colaboradores.rpt', N'Lista de colaboradores', 49, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Grupos', @caminho + N'grupos.rpt', N'Grupos de permissões', 51, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Análise conjunta', @caminho + N'analiseConjunta.rpt', N'Totais da análise conjunta', 55, 1, 1, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Contactos de tomadores/segurados', @caminho + N'contactosEntidades.rpt', N'Contactos dos tomadores/segurados', 56, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Contactos de credores', @caminho + N'contactosCredores.rpt', N'Contactos dos credores', 57, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Contactos de sinistrados', @caminho + N'contactosSinistrados.rpt', N'Contactos dos sinistrados', 58, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Contactos de companhias', @caminho + N'contactosCompanhias.rpt', N'Contactos das companhias', 59, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Certificados de propostas', @caminho + N'certificadosPropostas.rpt', N'Certificados das propostas', 60, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Certificados de apólices', @caminho + N'certificadosApolices.rpt', N'Certificados das apólices', 61, 1, 0, 1)

INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos, sistema)
VALUES (NULL, N'Sinistrados das participações', @caminho + N'sinistradosParticipacoes.rpt', N'Sinistrados de cada participação', 62, 1, 0, 1)
