' Builds the field definitions for filtering participações. Each block follows the same cycle:
' novaLinhaBiblioteca, then a With block that fills pLinhaBiblioteca, then
' addLinhaBiblioteca(True). Columns of the participacoes table carry only their qualified name.
' Columns from entidades, participacoesTipos, motivosParticipacoes, colaboradores, companhias and
' the v_participacoesSinistrosTotais view also carry a fromSQL join that brings their table into
' the query. The base table and its creation-date column are set in the shared fields before any
' entry is added.
Imports seguros.dsApoio
Imports System.Data.SqlClient

Namespace recursos
Partial Public Class filtroUso

#Region "Funções declarivas da biblioteca - Participações"

    ''' <summary>
    ''' Each entry must be filled between its novaLinhaBiblioteca call and its
    ''' addLinhaBiblioteca(True) call, because both calls work through the shared pLinhaBiblioteca
    ''' field rather than a local variable.
    ''' </summary>
    Public Sub mCriarBiblioParticipacoes()

        ' pTablaSQL and pCampoSQLMax are class fields set once here, before the entries.
        ' pCampoSQLMax names participacoes.dtCriacao, the same column as the Dt.Criação entry
        ' declared further down.
        pTablaSQL = "participacoes"
        pCampoSQLMax = "participacoes.dtCriacao"

        ' ----------------
        novaLinhaBiblioteca()

        ' Agente is the only entry here with a valorInicio. It is read from Funcoes._stIDAgente
        ' rather than given as a literal, so the value depends on that member at the moment this
        ' method runs.
        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "participacoes.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            .valorInicio = Funcoes._stIDAgente
        End With
        addLinhaBiblioteca(True)

        ' ----------------
        novaLinhaBiblioteca()

        ' Ramo, Companhia, Apolice and Participação are marked obrigatorio like Agente. Together
        ' these five columns are exactly the key used to join v_participacoesSinistrosTotais near
        ' the end of the method.
        With pLinhaBiblioteca
            .campoSQL = "IDRamo"
            .campoSQLCompleto = "participacoes.IDRamo"
            .nome = "Ramo"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' ---------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = "participacoes.IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' ---------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "IDApolice"
            .campoSQLCompleto = "participacoes.IDApolice"
            .nome = "Apolice"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' ---------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "IDParticipacao"
            .campoSQLCompleto = "participacoes.IDParticipacao"
            .nome = "Participação"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' ---------------------------------
        novaLinhaBiblioteca()

        ' dtCriacao shares tipo 4 and tamanho 70 with dtSinistro, dtParticipacao and the three
        ' dtLivre entries, while dtAlteracao uses the same tipo but sets no tamanho.
        With pLinhaBiblioteca
            .campoSQL = "dtCriacao"
            .campoSQLCompleto = "participacoes.dtCriacao"
            .nome = "Dt.Criação"
            .tipo = 4
            .inicio = True
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        ' ----------------------------------
        novaLinhaBiblioteca()

        ' processo is marked inicio like the entries above it but, unlike them, sets no tamanho.
        With pLinhaBiblioteca
            .campoSQL = "processo"
            .campoSQLCompleto = "participacoes.processo"
            .nome = "Processo"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        ' ---------------------------------
        novaLinhaBiblioteca()

        ' IDEntidade is the raw tomador key; the Tomador entries that follow resolve it to name
        ' and address through the entidades table.
        With pLinhaBiblioteca
            .campoSQL = "IDEntidade"
            .campoSQLCompleto = "participacoes.IDEntidade"
            .nome = "Tomador"
            .inicio = True
            .tamanho = 60
        End With
        addLinhaBiblioteca(True)

        ' Entidade (tomador)
        ' ----------------------------------
        novaLinhaBiblioteca()

        ' Several entries share a campoSQL: nome appears here and in the tipo, motivo, colaborador
        ' and companhia entries, and morada, localidade and codPostal appear for both entidades
        ' and companhias. Only sinonimo and campoSQLCompleto tell them apart, so a new joined
        ' column that repeats a campoSQL needs its own distinct sinonimo.
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "entidades.nome"
            .sinonimo = "Entidade"
            .nome = "Tomador - nome"
            .inicio = True
            .tamanho = 200
            ' The match uses both IDAgente and IDEntidade. As a LEFT OUTER JOIN, a participação
            ' with no matching entity still yields a row, with NULL in the entity columns.
            .fromSQL = "LEFT OUTER JOIN entidades ON participacoes.IDAgente = entidades.IDAgente AND participacoes.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        ' ----------------------------------
        novaLinhaBiblioteca()

        ' The morada, localidade and cód.Postal entries repeat the exact fromSQL text of Tomador -
        ' nome and are not marked inicio. If the entidades join changes, all four strings must
        ' change together.
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "entidades.morada"
            .sinonimo = "EntidadeMorada"
            .nome = "Tomador - morada"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON participacoes.IDAgente = entidades.IDAgente AND participacoes.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        ' ----------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "entidades.localidade"
            .sinonimo = "EntidadeLocalidade"
            .nome = "Tomador - localidade"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON participacoes.IDAgente = entidades.IDAgente AND participacoes.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        ' ----------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "entidades.codPostal"
            .sinonimo = "EntidadeCodPostal"
            .nome = "Tomador - cód.Postal"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN entidades ON participacoes.IDAgente = entidades.IDAgente AND participacoes.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        ' ----------------------------------
        novaLinhaBiblioteca()

        ' dtSinistro and dtParticipacao differ from dtCriacao only in not being marked inicio.
        With pLinhaBiblioteca
            .campoSQL = "dtSinistro"
            .campoSQLCompleto = "participacoes.dtSinistro"
            .nome = "Dt.Sinistro"
            .tipo = 4
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        ' ----------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "dtParticipacao"
            .campoSQLCompleto = "participacoes.dtParticipacao"
            .nome = "Dt.Participação"
            .tipo = 4
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        ' ----------------------------------
        novaLinhaBiblioteca()

        ' Only the three dtLivre entries set formato, and all three use the same value.
        With pLinhaBiblioteca
            .campoSQL = "dtLivre1"
            .campoSQLCompleto = "participacoes.dtLivre1"
            .nome = "Dt.Livre 1"
            .tipo = 4
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        ' ----------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "dtLivre2"
            .campoSQLCompleto = "participacoes.dtLivre2"
            .nome = "Dt.Livre 2"
            .tipo = 4
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        ' ----------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "dtLivre3"
            .campoSQLCompleto = "participacoes.dtLivre3"
            .nome = "Dt.Livre 3"
            .tipo = 4
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        ' Tipos de participacao
        ' ----------------------------------
        novaLinhaBiblioteca()

        ' The tipo, motivo and colaborador joins match on a single key column. Unlike the
        ' entidades and companhias joins, they do not include IDAgente in the match.
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "participacoesTipos.nome"
            .sinonimo = "Tipo"
            .nome = "Tipo"
            .fromSQL = "LEFT OUTER JOIN participacoesTipos ON participacoes.IDTipoParticipacao = participacoesTipos.IDTipoParticipacao"
        End With
        addLinhaBiblioteca(True)

        ' Motivos de participacao
        ' ----------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "motivosParticipacoes.nome"
            .sinonimo = "Motivo"
            .nome = "Motivo"
            .fromSQL = "LEFT OUTER JOIN motivosParticipacoes ON participacoes.IDMotivoParticipacao = motivosParticipacoes.IDMotivoParticipacao"
        End With
        addLinhaBiblioteca(True)

        ' Nome de colaborador
        ' ----------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "Colaborador"
            .nome = "Colaborador"
            .fromSQL = "LEFT OUTER JOIN colaboradores ON participacoes.IDColaborador = colaboradores.IDColaborador"
        End With
        addLinhaBiblioteca(True)

        ' ----------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "observacoes"
            .campoSQLCompleto = "participacoes.observacoes"
            .nome = "Observações"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        ' ----------------------------------
        novaLinhaBiblioteca()

        ' campo1 to campo3 set nothing beyond campoSQL, campoSQLCompleto and nome.
        With pLinhaBiblioteca
            .campoSQL = "campo1"
            .campoSQLCompleto = "participacoes.campo1"
            .nome = "Campo 1"
        End With
        addLinhaBiblioteca(True)

        ' ----------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = "participacoes.campo2"
            .nome = "Campo 2"
        End With
        addLinhaBiblioteca(True)

        ' ----------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = "participacoes.campo3"
            .nome = "Campo 3"
        End With
        addLinhaBiblioteca(True)

        ' ----------------------------------
        novaLinhaBiblioteca()

        ' utilizador and dtAlteracao come from participacoes itself, so they need no fromSQL.
        With pLinhaBiblioteca
            .campoSQL = "utilizador"
            .campoSQLCompleto = "participacoes.utilizador"
            .nome = "Último utilizador"
            .tamanho = 200
        End With
        addLinhaBiblioteca(True)

        ' ----------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "dtAlteracao"
            .campoSQLCompleto = "participacoes.dtAlteracao"
            .nome = "Dt.Última alteração"
            .tipo = 4
        End With
        addLinhaBiblioteca(True)

        ' Sinistros totais
        ' --------------------------------------------------------------------------
        novaLinhaBiblioteca()

        ' This is the only INNER JOIN in the list, and it matches on the five obrigatorio key
        ' columns. Whenever this join is part of the query, a participação with no row in
        ' v_participacoesSinistrosTotais is dropped rather than shown. It is also the only entry
        ' that sets tipo 8, alinhamento, soma or valorSeNulo.
        With pLinhaBiblioteca
            .campoSQL = "sinistrosTotais"
            .campoSQLCompleto = "v_participacoesSinistrosTotais.sinistrosTotais"
            .nome = "Sinistros - Total"
            .tipo = 8
            .alinhamento = 1
            .fromSQL = "INNER JOIN v_participacoesSinistrosTotais ON participacoes.IDAgente = v_participacoesSinistrosTotais.IDAgente AND participacoes.IDCompanhia = v_participacoesSinistrosTotais.IDCompanhia AND participacoes.IDRamo = v_participacoesSinistrosTotais.IDRamo AND participacoes.IDApolice = v_participacoesSinistrosTotais.IDApolice AND participacoes.IDParticipacao = v_participacoesSinistrosTotais.IDParticipacao"
            .tamanho = 90
            .soma = True
            .valorSeNulo = "0"
        End With
        addLinhaBiblioteca(True)

        ' Companhia nome
        ' --------------------------------------------------------------------------
        novaLinhaBiblioteca()

        ' The four Companhia entries share one fromSQL string matching on IDCompanhia and
        ' IDAgente, so edit all four together to keep them identical.
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "companhias.nome"
            .sinonimo = "CompanhiaNome"
            .nome = "Companhia - Nome"
            .fromSQL = "LEFT OUTER JOIN companhias ON participacoes.IDCompanhia = companhias.IDCompanhia AND participacoes.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        ' Companhia morada
        ' --------------------------------------------------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "companhias.morada"
            .sinonimo = "CompanhiaMorada"
            .nome = "Companhia - Morada"
            .fromSQL = "LEFT OUTER JOIN companhias ON participacoes.IDCompanhia = companhias.IDCompanhia AND participacoes.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        ' Companhia localidade
        ' --------------------------------------------------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "companhias.localidade"
            .sinonimo = "CompanhiaLocalidade"
            .nome = "Companhia - Localidade"
            .fromSQL = "LEFT OUTER JOIN companhias ON participacoes.IDCompanhia = companhias.IDCompanhia AND participacoes.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        ' Companhia Codigo Postal
        ' --------------------------------------------------------------------------
        novaLinhaBiblioteca()

        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "companhias.codPostal"
            .sinonimo = "CompanhiaCodPostal"
            .nome = "Companhia - Cód.Postal"
            .fromSQL = "LEFT OUTER JOIN companhias ON participacoes.IDCompanhia = companhias.IDCompanhia AND participacoes.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)


    End Sub

#End Region

End Class
End Namespace
