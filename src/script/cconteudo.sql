-- Values for conteudo.sql. The server wizard (servidor.vb, CriarBD) replaces each SET line below
-- by its exact text with what the user typed: the demonstration choice, the document folder,
-- the first agent and the administrator. Keep each SET line exactly as it is. All variables
-- of the batch are declared here, ahead of every other statement; @utilizador and @hoje are
-- set in conteudo.sql.
DECLARE @demonstracao int
DECLARE @repositorio nvarchar(1000)
DECLARE @IDAgente nvarchar(20)
DECLARE @agenteNome nvarchar(100)
DECLARE @IDColaborador nvarchar(20)
DECLARE @colaboradorNome nvarchar(100)
DECLARE @utilizador nvarchar(50)
DECLARE @hoje datetime

SET @demonstracao = 1
SET @repositorio = 'C:\'
SET @IDAgente = 'SF'
SET @agenteNome = 'Quaritix - Sistemas de Informação'
SET @IDColaborador = 'ADM'
SET @colaboradorNome = 'Administrador'
