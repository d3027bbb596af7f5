' Builds the list of grid columns and filter fields for a collections window covering premiums,
' refunds or, for any other window type, the claims variant. The window type picks three strings,
' and those strings are spliced into every table name, column name and join below. That is how one
' routine serves recibosCobrancas, estornosCobrancas and sinistrosCobrancas. Each entry follows
' the same cycle: novaLinhaBiblioteca prepares pLinhaBiblioteca, a With block fills it, and
' addLinhaBiblioteca(True) takes it, so entries are added in the order written. Header fields and
' policyholder data come from joins that each entry carries as its own SQL text.
Imports seguros.dsListasDefeitosTableAdapters
Imports seguros.dsApoioTableAdapters

Namespace recursos
Partial Public Class filtroUso

#Region "Criar cobranças (Prémios e Estornos)"
    ''' <summary>
    ''' Only the two collection window types are tested explicitly; any other JanelasTipos value
    ''' falls to Case Else and gets the claims names. For example, CobrancaEstornos yields
    ''' acronimoAux "estornos" and tabelaAux "Estorno". The document key entry then becomes campoSQL
    ''' "IDEstorno" with campoSQLCompleto "estornosCobrancas.IDEstorno", labelled "Estorno".
    ''' </summary>
    Public Sub mCriarBiblioCobrancas(ByVal jtJAnelaTipoAux As JanelasTipos)
        ' acronimoAux is used both as the header table name (e.g. "recibos") and as the prefix of
        ' the collections table (e.g. "recibosCobrancas"). Every qualified column in this method
        ' depends on it.
        Dim acronimoAux As String
        ' tabelaAux only forms the key column suffix "ID" & tabelaAux, both in the key entry and
        ' in the header join condition.
        Dim tabelaAux As String
        ' campoAux is only the visible label of the document key column. For premiums it reads
        ' "Prémio" while the column stays IDRecibo.
        Dim campoAux As String

        ' nomes acronimos e campos
        Select Case jtJAnelaTipoAux
            ' Premium collections use the receipts tables; the label differs from the table name,
            ' unlike the other two cases.
            Case JanelasTipos.CobrancaPremios
                acronimoAux = "recibos"
                tabelaAux = "Recibo"
                campoAux = "Prémio"
            Case JanelasTipos.CobrancaEstornos
                acronimoAux = "estornos"
                tabelaAux = "Estorno"
                campoAux = "Estorno"
            ' Fallback for every remaining window type. A new collection window type added to
            ' JanelasTipos would silently land here unless given its own Case.
            Case Else
                acronimoAux = "sinistros"
                tabelaAux = "Sinistro"
                campoAux = "Sinistro"
        End Select

        ' ------------------------------------------ Novo
        pTablaSQL = acronimoAux & "Cobrancas"
        ' pCampoSQLMax points at the same column as the "Dt.Cobrança" entry below, qualified with
        ' the collections table just placed in pTablaSQL. Both are set before the first
        ' novaLinhaBiblioteca call.
        pCampoSQLMax = acronimoAux & "Cobrancas.dtCobranca"
        novaLinhaBiblioteca()

        ' ------------------------------------------ Agente
        With pLinhaBiblioteca
            ' The agent entry opens the five key columns (agent, branch, company, policy,
            ' document). These are exactly the five columns the INNER JOIN to the header table
            ' matches on further down.
            .campoSQL = "IDAgente"
            .campoSQLCompleto = acronimoAux & "Cobrancas.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            ' This is the only entry given a starting value. It comes from Funcoes._stIDAgente, so
            ' the agent field is pre-filled when the list is built.
            .valorInicio = Funcoes._stIDAgente
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ IDRamo
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDRamo"
            .campoSQLCompleto = acronimoAux & "Cobrancas.IDRamo"
            .nome = "Ramo"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ Companhia
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = acronimoAux & "Cobrancas.IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ apólice
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDApolice"
            .campoSQLCompleto = acronimoAux & "Cobrancas.IDApolice"
            .nome = "Apolice"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ id recibo/estorno/sinistro
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' The column name is built rather than fixed. With tabelaAux "Recibo" this gives
            ' "IDRecibo", which must match both the collections table and the header table because
            ' the join below uses the same expression.
            .campoSQL = "ID" & tabelaAux
            .campoSQLCompleto = acronimoAux & "Cobrancas.ID" & tabelaAux
            .nome = campoAux
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ IDCobranca
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' The collection's own number, the last key entry. It is the only key column given
            ' alinhamento 1 and tipo 0.
            .campoSQL = "IDCobranca"
            .campoSQLCompleto = acronimoAux & "Cobrancas.IDCobranca"
            .nome = "Cobrança"
            .alinhamento = 1
            .inicio = True
            .tamanho = 60
            .tipo = 0
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ dtCobranca
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Same qualified column as pCampoSQLMax. Renaming it here without changing that field
            ' would leave the two pointing at different columns.
            .campoSQL = "dtCobranca"
            .campoSQLCompleto = acronimoAux & "Cobrancas.dtCobranca"
            .nome = "Dt.Cobrança"
            .tipo = 4
            .inicio = True
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ Valor cobranca
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Amount entries set soma = True, as valorDoc does later, and share tipo 6, formato
            ' "N" and width 90.
            .campoSQL = "Valor"
            .campoSQLCompleto = acronimoAux & "Cobrancas.valor"
            .nome = "Valor"
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .inicio = True
            .soma = True
            .tamanho = 90
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ Prémios - Tipo de cobrança
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Four entries in this method share campoSQL "nome" (collection type, policyholder,
            ' collaborator, company). Each one sets a different sinonimo, which is what tells them
            ' apart in a single result.
            .campoSQL = "nome"
            .campoSQLCompleto = "cobrancasTipos.nome"
            .sinonimo = "cobrancaTipoNome"
            .nome = "Tipo"
            .inicio = True
            ' LEFT OUTER JOIN keeps collections whose IDTipoCobranca has no row in cobrancasTipos;
            ' for those the type name comes back NULL.
            .fromSQL = "LEFT OUTER JOIN cobrancasTipos ON " & acronimoAux & "Cobrancas.IDTipoCobranca = cobrancasTipos.IDTipoCobranca"
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ descricao
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "descricao"
            .campoSQLCompleto = acronimoAux & "Cobrancas.descricao"
            .nome = "Descricao"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ Documento nome
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "numeroDoc"
            .campoSQLCompleto = acronimoAux & "Cobrancas.numeroDoc"
            .nome = "N.Documento"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ dtDoc
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtDoc"
            .campoSQLCompleto = acronimoAux & "Cobrancas.dtDoc"
            .nome = "Dt.Documento"
            .inicio = True
            .tipo = 4
            .formato = "d"
            .tamanho = 70
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ Entidade
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDEntidade"
            ' The value is read from entidades, not from the header table. Because entidades is
            ' reached by a LEFT OUTER JOIN, a header row with no matching entity gives NULL here
            ' rather than dropping the collection.
            .campoSQLCompleto = "entidades.IDEntidade"
            .nome = "Tomador"
            .tamanho = 200
            ' fromSQL ties each collection to its header row on all five key columns. For premiums
            ' it reads "INNER JOIN recibos ON recibosCobrancas.IDAgente = recibos.IDAgente AND
            ' recibosCobrancas.IDRecibo = recibos.IDRecibo AND …". Being an INNER JOIN,
            ' collections with no header row are excluded whenever this join is part of the query.
            .fromSQL = "INNER JOIN " & acronimoAux & " ON " & acronimoAux & "Cobrancas.IDAgente = " & acronimoAux & ".IDAgente AND " &
                        acronimoAux & "Cobrancas.ID" & tabelaAux & " = " & acronimoAux & ".ID" & tabelaAux & " AND " &
                        acronimoAux & "Cobrancas.IDCompanhia = " & acronimoAux & ".IDCompanhia AND " &
                        acronimoAux & "Cobrancas.IDApolice = " & acronimoAux & ".IDApolice AND " &
                        acronimoAux & "Cobrancas.IDRamo = " & acronimoAux & ".IDRamo"
            ' fromSQL1 joins from the header table, not from the collections table, so it can only
            ' appear after the fromSQL join has introduced acronimoAux. The entity is matched on
            ' both IDAgente and IDEntidade.
            .fromSQL1 = "LEFT OUTER JOIN entidades ON " & acronimoAux & ".IDAgente = entidades.IDAgente AND " & acronimoAux & ".IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ Entidade - nome
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Policyholder name, address, locality and postal code repeat the Tomador entry's two
            ' joins word for word. Each entry carries its own copy, so a change to either join
            ' condition has to be repeated in all five.
            .campoSQL = "nome"
            .campoSQLCompleto = "entidades.nome"
            .sinonimo = "EntidadeNome"
            .nome = "Tomador - nome"
            .tamanho = 200
            .fromSQL = "INNER JOIN " & acronimoAux & " ON " & acronimoAux & "Cobrancas.IDAgente = " & acronimoAux & ".IDAgente AND " &
                        acronimoAux & "Cobrancas.ID" & tabelaAux & " = " & acronimoAux & ".ID" & tabelaAux & " AND " &
                        acronimoAux & "Cobrancas.IDCompanhia = " & acronimoAux & ".IDCompanhia AND " &
                        acronimoAux & "Cobrancas.IDApolice = " & acronimoAux & ".IDApolice AND " &
                        acronimoAux & "Cobrancas.IDRamo = " & acronimoAux & ".IDRamo"
            .fromSQL1 = "LEFT OUTER JOIN entidades ON " & acronimoAux & ".IDAgente = entidades.IDAgente AND " & acronimoAux & ".IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ Entidade - morada
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Same join pair as the other Tomador entries; only the entidades column and the
            ' sinonimo change.
            .campoSQL = "morada"
            .campoSQLCompleto = "entidades.morada"
            .sinonimo = "EntidadeMorada"
            .nome = "Tomador - morada"
            .tamanho = 200
            .fromSQL = "INNER JOIN " & acronimoAux & " ON " & acronimoAux & "Cobrancas.IDAgente = " & acronimoAux & ".IDAgente AND " &
                        acronimoAux & "Cobrancas.ID" & tabelaAux & " = " & acronimoAux & ".ID" & tabelaAux & " AND " &
                        acronimoAux & "Cobrancas.IDCompanhia = " & acronimoAux & ".IDCompanhia AND " &
                        acronimoAux & "Cobrancas.IDApolice = " & acronimoAux & ".IDApolice AND " &
                        acronimoAux & "Cobrancas.IDRamo = " & acronimoAux & ".IDRamo"
            .fromSQL1 = "LEFT OUTER JOIN entidades ON " & acronimoAux & ".IDAgente = entidades.IDAgente AND " & acronimoAux & ".IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ Entidade - localidade 
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Same join pair as the other Tomador entries; sinonimo EntidadeLocalidade keeps it
            ' distinct from CompanhiaLocalidade.
            .campoSQL = "localidade"
            .campoSQLCompleto = "entidades.localidade"
            .sinonimo = "EntidadeLocalidade"
            .nome = "Tomador - localidade"
            .tamanho = 200
            .fromSQL = "INNER JOIN " & acronimoAux & " ON " & acronimoAux & "Cobrancas.IDAgente = " & acronimoAux & ".IDAgente AND " &
                        acronimoAux & "Cobrancas.ID" & tabelaAux & " = " & acronimoAux & ".ID" & tabelaAux & " AND " &
                        acronimoAux & "Cobrancas.IDCompanhia = " & acronimoAux & ".IDCompanhia AND " &
                        acronimoAux & "Cobrancas.IDApolice = " & acronimoAux & ".IDApolice AND " &
                        acronimoAux & "Cobrancas.IDRamo = " & acronimoAux & ".IDRamo"
            .fromSQL1 = "LEFT OUTER JOIN entidades ON " & acronimoAux & ".IDAgente = entidades.IDAgente AND " & acronimoAux & ".IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ Entidade - codPostal 
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Same join pair as the other Tomador entries; sinonimo EntidadeCodPostal keeps it
            ' distinct from CompanhiaCodPostal.
            .campoSQL = "codPostal"
            .campoSQLCompleto = "entidades.codPostal"
            .sinonimo = "EntidadeCodPostal"
            .nome = "Tomador - cód.Postal"
            .tamanho = 200
            .fromSQL = "INNER JOIN " & acronimoAux & " ON " & acronimoAux & "Cobrancas.IDAgente = " & acronimoAux & ".IDAgente AND " &
                        acronimoAux & "Cobrancas.ID" & tabelaAux & " = " & acronimoAux & ".ID" & tabelaAux & " AND " &
                        acronimoAux & "Cobrancas.IDCompanhia = " & acronimoAux & ".IDCompanhia AND " &
                        acronimoAux & "Cobrancas.IDApolice = " & acronimoAux & ".IDApolice AND " &
                        acronimoAux & "Cobrancas.IDRamo = " & acronimoAux & ".IDRamo"
            .fromSQL1 = "LEFT OUTER JOIN entidades ON " & acronimoAux & ".IDAgente = entidades.IDAgente AND " & acronimoAux & ".IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ arquivado
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "arquivado"
            ' arquivado, directo and codBarras are columns of the header table itself. They need
            ' only the fromSQL INNER JOIN and set no fromSQL1. The "Rec." label prefix is kept for
            ' refunds and claims as well.
            .campoSQLCompleto = acronimoAux & ".arquivado"
            .nome = "Rec.arquivado"
            .tipo = 2
            .tamanho = 40
            .fromSQL = "INNER JOIN " & acronimoAux & " ON " & acronimoAux & "Cobrancas.IDAgente = " & acronimoAux & ".IDAgente AND " &
                        acronimoAux & "Cobrancas.ID" & tabelaAux & " = " & acronimoAux & ".ID" & tabelaAux & " AND " &
                        acronimoAux & "Cobrancas.IDCompanhia = " & acronimoAux & ".IDCompanhia AND " &
                        acronimoAux & "Cobrancas.IDApolice = " & acronimoAux & ".IDApolice AND " &
                        acronimoAux & "Cobrancas.IDRamo = " & acronimoAux & ".IDRamo"
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ directo
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "directo"
            ' Mirrors arquivado: a header-table column with tipo 2, width 40, obrigatorio set, and
            ' the same five-column INNER JOIN.
            .campoSQLCompleto = acronimoAux & ".directo"
            .nome = "Rec.directo"
            .tipo = 2
            .tamanho = 40
            .fromSQL = "INNER JOIN " & acronimoAux & " ON " & acronimoAux & "Cobrancas.IDAgente = " & acronimoAux & ".IDAgente AND " &
                        acronimoAux & "Cobrancas.ID" & tabelaAux & " = " & acronimoAux & ".ID" & tabelaAux & " AND " &
                        acronimoAux & "Cobrancas.IDCompanhia = " & acronimoAux & ".IDCompanhia AND " &
                        acronimoAux & "Cobrancas.IDApolice = " & acronimoAux & ".IDApolice AND " &
                        acronimoAux & "Cobrancas.IDRamo = " & acronimoAux & ".IDRamo"
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ codBarras
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codBarras"
            ' Header-table column like the two above, but with no tipo, width or obrigatorio set
            ' here.
            .campoSQLCompleto = acronimoAux & ".codBarras"
            .nome = "Cód.Barras"
            .fromSQL = "INNER JOIN " & acronimoAux & " ON " & acronimoAux & "Cobrancas.IDAgente = " & acronimoAux & ".IDAgente AND " &
                        acronimoAux & "Cobrancas.ID" & tabelaAux & " = " & acronimoAux & ".ID" & tabelaAux & " AND " &
                        acronimoAux & "Cobrancas.IDCompanhia = " & acronimoAux & ".IDCompanhia AND " &
                        acronimoAux & "Cobrancas.IDApolice = " & acronimoAux & ".IDApolice AND " &
                        acronimoAux & "Cobrancas.IDRamo = " & acronimoAux & ".IDRamo"
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ Aparece na prestacao
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "aparecePrestacao"
            ' Unlike the three entries above, this flag lives on the collections table, so it
            ' needs no join.
            .campoSQLCompleto = acronimoAux & "Cobrancas.aparecePrestacao"
            .nome = "Aparece prest."
            .tipo = 2
            .tamanho = 40
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ Prémios - Colaborador
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            ' Collaborator is optional per collection: the LEFT OUTER JOIN on IDColaborador keeps
            ' collections without one, giving NULL for the name.
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "Colaborador"
            .nome = "Colaborador"
            .fromSQL = "LEFT OUTER JOIN colaboradores ON " & acronimoAux & "Cobrancas.IDColaborador = colaboradores.IDColaborador"
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ valorDoc
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Document amount, summed like Valor. Both columns come straight from the collections
            ' table.
            .campoSQL = "valorDoc"
            .campoSQLCompleto = acronimoAux & "Cobrancas.valorDoc"
            .nome = "Val.Documento"
            .inicio = True
            .tipo = 6
            .alinhamento = 1
            .formato = "N"
            .tamanho = 90
            .soma = True
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ entidade
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "entidade"
            ' A free column of the collections table. It is separate from the Tomador entity,
            ' which comes from entidades through the header row.
            .campoSQLCompleto = acronimoAux & "Cobrancas.entidade"
            .nome = "Entidade doc."
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------------------- companhias
        ' ------------------------------------------ companhia - nome
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            ' Companies are matched on IDCompanhia and IDAgente together, so the same company
            ' number under a different agent does not match. The four company entries share this
            ' exact join text.
            .campoSQLCompleto = "companhias.nome"
            .sinonimo = "CompanhiaNome"
            .nome = "Companhia - Nome"
            .fromSQL = "LEFT OUTER JOIN companhias ON " & acronimoAux & "Cobrancas.IDCompanhia = companhias.IDCompanhia AND " & acronimoAux & "Cobrancas.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ companhia - morada
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            ' Same company join as the name entry; sinonimo CompanhiaMorada keeps it apart from
            ' EntidadeMorada.
            .campoSQLCompleto = "companhias.morada"
            .sinonimo = "CompanhiaMorada"
            .nome = "Companhia - Morada"
            .fromSQL = "LEFT OUTER JOIN companhias ON " & acronimoAux & "Cobrancas.IDCompanhia = companhias.IDCompanhia AND " & acronimoAux & "Cobrancas.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ companhia - localidade
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            ' Same company join as the name entry; only the column and sinonimo differ.
            .campoSQLCompleto = "companhias.localidade"
            .sinonimo = "CompanhiaLocalidade"
            .nome = "Companhia - Localidade"
            .fromSQL = "LEFT OUTER JOIN companhias ON " & acronimoAux & "Cobrancas.IDCompanhia = companhias.IDCompanhia AND " & acronimoAux & "Cobrancas.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        ' ------------------------------------------ companhia - codigo postal
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            ' Last entry of the list. It uses the same company join as the three entries above,
            ' and its sinonimo keeps it apart from the policyholder's postal code.
            .campoSQLCompleto = "companhias.codPostal"
            .sinonimo = "CompanhiaCodPostal"
            .nome = "Companhia - Cód.Postal"
            .fromSQL = "LEFT OUTER JOIN companhias ON " & acronimoAux & "Cobrancas.IDCompanhia = companhias.IDCompanhia AND " & acronimoAux & "Cobrancas.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

    End Sub
#End Region

End Class
End Namespace
