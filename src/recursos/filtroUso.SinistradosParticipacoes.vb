' Defines the Operadores and Ordenacoes enums and the field library for filters built on the
' participacoes_sinistrados table, plus NoFiltro, a tree node that carries a saved filter's
' settings. mCriarBiblioSinistradosParticipacoes first sets the base table. It then adds each
' field the same way: a novaLinhaBiblioteca call, a With block that fills pLinhaBiblioteca, and an
' addLinhaBiblioteca(True) call. The properties of a field must be set between those two calls.
' Fields from other tables carry in fromSQL the join text needed to reach their column from the
' base table.
Namespace recursos
Partial Public Class filtroUso

    ''' <summary>
    ''' The numbers are explicit, so a new member needs an unused value; reordering the members does
    ''' not change what a stored number means.
    ''' </summary>
    Public Enum Operadores
        SemOperacao = 0
        Igual = 1
        Diferente = 2
        Contem = 3
        ComecaPor = 4
        Maior = 5
        MaiorIgual = 6
        Menor = 7
        MenorIgual = 8
        Nulo = 9
        NaoNulo = 10
    End Enum

    ''' <summary>
    ''' Zero means no sort order, matching SemOperacao for operators.
    ''' </summary>
    Public Enum Ordenacoes
        SemOrdenacao = 0
        Ascendente = 1
        Descendente = 2
    End Enum

#Region "Biblioteca de campos"

#Region "Sinistros - Participação de Sinistrados"
    ''' <summary>
    ''' Fields are added in the order they are listed. Each sets campoSQL to the bare column and
    ''' campoSQLCompleto to the table-qualified one. Columns whose bare name repeats across tables,
    ''' such as nome, morada, localidade and codPostal, each get a different sinonimo (Sinistrado,
    ''' Tomador or Companhia prefix) so the same-named columns stay apart.
    ''' </summary>
    Public Sub mCriarBiblioSinistradosParticipacoes()
        pTablaSQL = "participacoes_sinistrados"
        ' Left empty for this library.
        pCampoSQLMax = ""

        ' Agente
        novaLinhaBiblioteca()
        ' The six key fields, from IDAgente to IDSinistrado, are all marked inicio and obrigatorio
        ' with width 60 and read straight from the base table, so they need no fromSQL.
        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = "participacoes_sinistrados.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            ' Only the Agente field gets an initial value, taken from this class's _stIDAgente
            ' field.
            .valorInicio = _stIDAgente
        End With
        addLinhaBiblioteca(True)

        ' Ramo
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDRamo"
            .campoSQLCompleto = "participacoes_sinistrados.IDRamo"
            .nome = "Ramo"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' IDCompanhia
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = "participacoes_sinistrados.IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' IDApolice
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDApolice"
            .campoSQLCompleto = "participacoes_sinistrados.IDApolice"
            .nome = "Apolice"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' IDParticipacao
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDParticipacao"
            .campoSQLCompleto = "participacoes_sinistrados.IDParticipacao"
            .nome = "Participação"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' IDSinistrado
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDSinistrado"
            .campoSQLCompleto = "participacoes_sinistrados.IDSinistrado"
            .nome = "Sinistrado"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' sinistrado - nome
        novaLinhaBiblioteca()
        ' The four sinistrados fields repeat the same LEFT OUTER JOIN text on IDAgente and
        ' IDSinistrado, so a change to the join must be made in all four. Being an outer join, it
        ' keeps participations with no matching sinistrados row and yields NULL for these columns.
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "sinistrados.nome"
            .sinonimo = "SinistradoNome"
            .nome = "Sinistrado - nome"
            ' Of the sinistrados fields only nome is marked inicio; morada, localidade and
            ' codPostal are not.
            .inicio = True
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN sinistrados ON " & _
                "participacoes_sinistrados.IDAgente = sinistrados.IDAgente AND " & _
                "participacoes_sinistrados.IDSinistrado = sinistrados.IDSinistrado"
        End With
        addLinhaBiblioteca(True)

        ' sinistrado - morada
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "sinistrados.morada"
            .sinonimo = "SinistradoMorada"
            .nome = "Sinistrado - morada"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN sinistrados ON " & _
                "participacoes_sinistrados.IDAgente = sinistrados.IDAgente AND " & _
                "participacoes_sinistrados.IDSinistrado = sinistrados.IDSinistrado"
        End With
        addLinhaBiblioteca(True)

        ' sinistrado - localidade
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "sinistrados.localidade"
            .sinonimo = "SinistradoLocalidade"
            .nome = "Sinistrado - localidade"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN sinistrados ON " & _
                "participacoes_sinistrados.IDAgente = sinistrados.IDAgente AND " & _
                "participacoes_sinistrados.IDSinistrado = sinistrados.IDSinistrado"
        End With
        addLinhaBiblioteca(True)

        ' sinistrado - codPostal
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "sinistrados.codPostal"
            .sinonimo = "SinistradoCodPostal"
            .nome = "Sinistrado - cód.Postal"
            .tamanho = 200
            .fromSQL = "LEFT OUTER JOIN sinistrados ON " & _
                "participacoes_sinistrados.IDAgente = sinistrados.IDAgente AND " & _
                "participacoes_sinistrados.IDSinistrado = sinistrados.IDSinistrado"
        End With
        addLinhaBiblioteca(True)

        ' participacoes_sinistrados
        novaLinhaBiblioteca()
        ' descricao, danos and observacoes come from the base table with no fromSQL and set
        ' neither tamanho nor tipo.
        With pLinhaBiblioteca
            .campoSQL = "descricao"
            .campoSQLCompleto = "participacoes_sinistrados.descricao"
            .nome = "Descrição"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "danos"
            .campoSQLCompleto = "participacoes_sinistrados.danos"
            .nome = "Danos"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "observacoes"
            .campoSQLCompleto = "participacoes_sinistrados.observacoes"
            .nome = "Observações"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        ' **************************************************************************************
        ' participacoes
        ' dtSinistro;dtParticipacao;processo

        novaLinhaBiblioteca()
        ' The three participacoes fields share an INNER JOIN on all five key columns, so when this
        ' join is used, participation rows without a matching participacoes row drop out of the
        ' result. Any edit to the join text must be repeated in all three.
        With pLinhaBiblioteca
            .campoSQL = "dtSinistro"
            .campoSQLCompleto = "participacoes.dtSinistro"
            .nome = "Dt.Sinistro"
            ' Both dates are typed SqlDbType.DateTime; processo, below, sets no tipo.
            .tipo = SqlDbType.DateTime
            .fromSQL = "INNER JOIN participacoes ON " & _
                "participacoes_sinistrados.IDAgente = participacoes.IDAgente AND " & _
                "participacoes_sinistrados.IDParticipacao = participacoes.IDParticipacao AND " & _
                "participacoes_sinistrados.IDCompanhia = participacoes.IDCompanhia AND " & _
                "participacoes_sinistrados.IDApolice = participacoes.IDApolice AND " & _
                "participacoes_sinistrados.IDRamo = participacoes.IDRamo"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtParticipacao"
            .campoSQLCompleto = "participacoes.dtParticipacao"
            .nome = "Dt.Participação"
            .tipo = SqlDbType.DateTime
            .fromSQL = "INNER JOIN participacoes ON " & _
                "participacoes_sinistrados.IDAgente = participacoes.IDAgente AND " & _
                "participacoes_sinistrados.IDParticipacao = participacoes.IDParticipacao AND " & _
                "participacoes_sinistrados.IDCompanhia = participacoes.IDCompanhia AND " & _
                "participacoes_sinistrados.IDApolice = participacoes.IDApolice AND " & _
                "participacoes_sinistrados.IDRamo = participacoes.IDRamo"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "processo"
            .campoSQLCompleto = "participacoes.processo"
            .nome = "Processo"
            .fromSQL = "INNER JOIN participacoes ON " & _
                "participacoes_sinistrados.IDAgente = participacoes.IDAgente AND " & _
                "participacoes_sinistrados.IDParticipacao = participacoes.IDParticipacao AND " & _
                "participacoes_sinistrados.IDCompanhia = participacoes.IDCompanhia AND " & _
                "participacoes_sinistrados.IDApolice = participacoes.IDApolice AND " & _
                "participacoes_sinistrados.IDRamo = participacoes.IDRamo"
        End With
        addLinhaBiblioteca(True)

        ' **************************************************************************************
        ' apolices - tomador entidades

        novaLinhaBiblioteca()
        ' The five Tomador fields reach entidades through apolices with two chained INNER JOINs:
        ' participacoes_sinistrados to apolices on agent, company, branch and policy, then
        ' apolices to entidades on agent and entity. The text is identical in all five and must be
        ' kept so when changed.
        With pLinhaBiblioteca
            .campoSQL = "IDEntidade"
            ' The entity ID is read from entidades rather than from apolices; the join makes the
            ' two equal.
            .campoSQLCompleto = "entidades.IDEntidade"
            .nome = "Tomador"
            .fromSQL = "INNER JOIN apolices ON " & _
                "participacoes_sinistrados.IDAgente = apolices.IDAgente AND " & _
                "participacoes_sinistrados.IDCompanhia = apolices.IDCompanhia AND " & _
                " participacoes_sinistrados.IDRamo = apolices.IDRamo AND " & _
                "participacoes_sinistrados.IDApolice = apolices.IDApolice " & _
                "INNER JOIN entidades ON " & _
                "apolices.IDAgente = entidades.IDAgente AND " & _
                "apolices.IDAgente = entidades.IDAgente AND " & _
                "apolices.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Same bare column as sinistrados.nome and companhias.nome; the TomadorNome sinonimo
            ' is what keeps it separate.
            .campoSQL = "nome"
            .campoSQLCompleto = "entidades.nome"
            .sinonimo = "TomadorNome"
            .nome = "Tomador - nome"
            .fromSQL = "INNER JOIN apolices ON " & _
                "participacoes_sinistrados.IDAgente = apolices.IDAgente AND " & _
                "participacoes_sinistrados.IDCompanhia = apolices.IDCompanhia AND " & _
                " participacoes_sinistrados.IDRamo = apolices.IDRamo AND " & _
                "participacoes_sinistrados.IDApolice = apolices.IDApolice " & _
                "INNER JOIN entidades ON " & _
                "apolices.IDAgente = entidades.IDAgente AND " & _
                "apolices.IDAgente = entidades.IDAgente AND " & _
                "apolices.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "entidades.morada"
            .sinonimo = "TomadorMorada"
            .nome = "Tomador - morada"
            .tamanho = 200
            .fromSQL = "INNER JOIN apolices ON " & _
                "participacoes_sinistrados.IDAgente = apolices.IDAgente AND " & _
                "participacoes_sinistrados.IDCompanhia = apolices.IDCompanhia AND " & _
                " participacoes_sinistrados.IDRamo = apolices.IDRamo AND " & _
                "participacoes_sinistrados.IDApolice = apolices.IDApolice " & _
                "INNER JOIN entidades ON " & _
                "apolices.IDAgente = entidades.IDAgente AND " & _
                "apolices.IDAgente = entidades.IDAgente AND " & _
                "apolices.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "entidades.localidade"
            .nome = "Tomador - localidade"
            .sinonimo = "TomadorLocalidade"
            .tamanho = 200
            .fromSQL = "INNER JOIN apolices ON " & _
                "participacoes_sinistrados.IDAgente = apolices.IDAgente AND " & _
                "participacoes_sinistrados.IDCompanhia = apolices.IDCompanhia AND " & _
                " participacoes_sinistrados.IDRamo = apolices.IDRamo AND " & _
                "participacoes_sinistrados.IDApolice = apolices.IDApolice " & _
                "INNER JOIN entidades ON " & _
                "apolices.IDAgente = entidades.IDAgente AND " & _
                "apolices.IDAgente = entidades.IDAgente AND " & _
                "apolices.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "entidades.codPostal"
            .nome = "Tomador - cód.Postal"
            .sinonimo = "TomadorCodPostal"
            .tamanho = 200
            .fromSQL = "INNER JOIN apolices ON " & _
                "participacoes_sinistrados.IDAgente = apolices.IDAgente AND " & _
                "participacoes_sinistrados.IDCompanhia = apolices.IDCompanhia AND " & _
                " participacoes_sinistrados.IDRamo = apolices.IDRamo AND " & _
                "participacoes_sinistrados.IDApolice = apolices.IDApolice " & _
                "INNER JOIN entidades ON " & _
                "apolices.IDAgente = entidades.IDAgente AND " & _
                "apolices.IDAgente = entidades.IDAgente AND " & _
                "apolices.IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        ' companhia
        novaLinhaBiblioteca()
        ' The four companhias fields use a LEFT OUTER JOIN on IDCompanhia and IDAgente only, so a
        ' participation whose company has no row keeps its place with NULL company columns. None
        ' of these fields sets tamanho.
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "companhias.nome"
            .sinonimo = "CompanhiaNome"
            .nome = "Companhia - Nome"
            .fromSQL = "LEFT OUTER JOIN companhias ON " & _
                "participacoes_sinistrados.IDCompanhia = companhias.IDCompanhia AND " & _
                "participacoes_sinistrados.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "companhias.morada"
            .sinonimo = "CompanhiaMorada"
            .nome = "Companhia - Morada"
            .fromSQL = "LEFT OUTER JOIN companhias ON " & _
                "participacoes_sinistrados.IDCompanhia = companhias.IDCompanhia AND " & _
                    "participacoes_sinistrados.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "companhias.localidade"
            .sinonimo = "CompanhiaLocalidade"
            .nome = "Companhia - Localidade"
            .fromSQL = "LEFT OUTER JOIN companhias ON " & _
                    "participacoes_sinistrados.IDCompanhia = companhias.IDCompanhia AND " & _
                    "participacoes_sinistrados.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "companhias.codPostal"
            .sinonimo = "CompanhiaCodPostal"
            .nome = "Companhia - Cód.Postal"
            .fromSQL = "LEFT OUTER JOIN companhias ON " & _
                    "participacoes_sinistrados.IDCompanhia = companhias.IDCompanhia AND " & _
                    "participacoes_sinistrados.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

    End Sub
#End Region

#End Region

End Class

''' <summary>
''' A tree node for one saved filter. The filter ID, window type and the inicial, agendar and
''' sistema flags are fixed in the constructor and exposed read-only, and they also decide the
''' node's icon.
''' </summary>
Public Class NoFiltro
    Inherits Windows.Forms.TreeNode

    Private _lgIDFiltro As Long
    Private _jtJanela As JanelasTipos
    Private _blInicial As Boolean
    Private _blAgendar As Boolean
    Private _blSistema As Boolean


    Sub New(ByVal lgIDFiltroAux As Long, ByVal jtJanelaAux As JanelasTipos, ByVal blInicialAux As Boolean, _
            ByVal blAgendarAux As Boolean, ByVal stTextAux As String, ByVal blSistemaAux As Boolean)

        _lgIDFiltro = lgIDFiltroAux
        _jtJanela = jtJanelaAux
        _blInicial = blInicialAux
        _blAgendar = blAgendarAux
        _blSistema = blSistemaAux
        ' The node's displayed text comes from the caller and is not derived from the flags.
        Text = stTextAux
        ' ImageIndex points into the image list of the owning TreeView: ID 0 (a new filter) uses
        ' 4; otherwise inicial and agendar together use 3, inicial alone 1, agendar alone 2,
        ' neither 0. pSistema plays no part in the choice.
        If _lgIDFiltro = 0 Then
            ' Se for um novo filtro
            ImageIndex = 4
        Else
            ' Se for um filtro já existente
            If _blInicial Then
                If _blAgendar Then
                    ImageIndex = 3
                Else
                    ImageIndex = 1
                End If
            Else
                If _blAgendar Then
                    ImageIndex = 2
                Else
                    ImageIndex = 0
                End If
            End If
        End If
    End Sub
    ReadOnly Property pIDFiltro() As Long
        Get
            Return _lgIDFiltro
        End Get
    End Property
    ReadOnly Property pJanela() As JanelasTipos
        Get
            Return _jtJanela
        End Get
    End Property
    ReadOnly Property pInicial() As Boolean
        Get
            Return _blInicial
        End Get
    End Property
    ReadOnly Property pAgendar() As Boolean
        Get
            Return _blAgendar
        End Get
    End Property
    ''' <summary>
    ''' Stored for callers only; unlike the other flags it does not affect the icon.
    ''' </summary>
    ReadOnly Property pSistema() As Boolean
        Get
            Return _blSistema
        End Get
    End Property
End Class

End Namespace
