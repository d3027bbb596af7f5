' Builds the column catalogue for the certificate search window, for either proposal certificates
' or policy certificates. mCriarBiblioCertificados picks a table prefix from the window type and
' sets the base table and the date column in pTablaSQL and pCampoSQLMax. It then registers each
' searchable field with the same three steps: novaLinhaBiblioteca, filling the shared
' pLinhaBiblioteca inside a With block, and addLinhaBiblioteca(True). Fields stored outside the
' certificate table carry the JOIN text (fromSQL, and fromSQL1 for a second hop) that links them
' back to it.
Namespace recursos
Partial Public Class filtroUso

    Public Sub mCriarBiblioCertificados(ByVal jtJAnelaTipoAux As JanelasTipos)
        Dim stCampoID As String = Nothing
        Dim stNomeDocumento As String = Nothing
        Dim stTabela As String = Nothing

        ' Only these two window types set the three strings, and every SQL name below is built
        ' from them. For CertificadosApolices, stTabela "apolices" gives base table
        ' "apolicesCertificados", and stCampoID "Apolice" gives the key column "IDApolice".
        ' stNomeDocumento is only a display label, which is why it can carry an accent ("Apólice")
        ' that the SQL names cannot.
        Select Case jtJAnelaTipoAux
            Case JanelasTipos.CertificadosPropostas
                stTabela = "propostas"
                stCampoID = "Proposta"
                stNomeDocumento = "Proposta"
            Case JanelasTipos.CertificadosApolices
                stTabela = "apolices"
                stCampoID = "Apolice"
                stNomeDocumento = "Apólice"
        End Select

        ' The certificate table name is always the document table name with "Certificados"
        ' appended, such as "propostasCertificados".
        pTablaSQL = stTabela & "Certificados"
        ' The emission date column of the certificate table, qualified with the table name, is the
        ' column handed to pCampoSQLMax.
        pCampoSQLMax = stTabela & "Certificados.dtEmissao"

        ' Each entry must be filled between novaLinhaBiblioteca and addLinhaBiblioteca(True),
        ' because the With blocks write to the single shared pLinhaBiblioteca.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDAgente"
            .campoSQLCompleto = stTabela & "Certificados.IDAgente"
            .nome = "Agente"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
            ' Only the agent entry gets a starting value, Funcoes._stIDAgente, so the search opens
            ' already tied to that agent.
            .valorInicio = Funcoes._stIDAgente
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDRamo"
            .campoSQLCompleto = stTabela & "Certificados.IDRamo"
            .nome = "Ramo"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCompanhia"
            .campoSQLCompleto = stTabela & "Certificados.IDCompanhia"
            .nome = "Companhia"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' The document key column changes with the window type: IDProposta for proposals and
        ' IDApolice for policies. Its label is the readable document name.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "ID" & stCampoID
            .campoSQLCompleto = stTabela & "Certificados.ID" & stCampoID
            .nome = stNomeDocumento
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDCertificado"
            .campoSQLCompleto = stTabela & "Certificados.IDCertificado"
            .nome = "Certificado"
            .inicio = True
            .tamanho = 60
            .obrigatorio = True
        End With
        addLinhaBiblioteca(True)

        ' Both date entries (emission and end) use tipo 4, while Arquivado uses tipo 2. The other
        ' entries do not set tipo.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtEmissao"
            .campoSQLCompleto = stTabela & "Certificados.dtEmissao"
            .nome = "Dt.Emissão"
            .tipo = 4
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "dtFim"
            .campoSQLCompleto = stTabela & "Certificados.dtFim"
            .nome = "Dt.Fim"
            .tipo = 4
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "observacoes"
            .campoSQLCompleto = stTabela & "Certificados.observacoes"
            .nome = "Observações"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        ' The three tables below each have a column called "nome", "morada" and so on. Each entry
        ' therefore sets campoSQLCompleto to the table-qualified name and gives a distinct
        ' sinonimo, such as Colaborador, TomadorNome or CompanhiaNome, so the repeated campoSQL
        ' values can be told apart.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "colaboradores.nome"
            .sinonimo = "Colaborador"
            .nome = "Colaborador"
            ' A LEFT OUTER JOIN keeps certificates that have no matching collaborator. For those
            ' rows colaboradores.nome comes back NULL instead of the row being dropped.
            .fromSQL = "LEFT OUTER JOIN colaboradores ON " & stTabela & "Certificados.IDColaborador = colaboradores.IDColaborador"
            .inicio = True
        End With
        addLinhaBiblioteca(True)

        ' Arquivado is read from the parent document table, not from the certificate table. It is
        ' the last entry that sets inicio and obrigatorio. The entries after it leave both unset.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "Arquivado"
            .campoSQLCompleto = stTabela & ".Arquivado"
            .nome = "Arquivado"
            ' The INNER JOIN matches the certificate to its parent document on four columns:
            ' IDAgente, the document key, IDCompanhia and IDRamo. For policies this includes
            ' apolicesCertificados.IDApolice = apolices.IDApolice. A certificate with no matching
            ' parent row is excluded whenever this join is used.
            .fromSQL = "INNER JOIN " & stTabela & " ON " & stTabela & "Certificados.IDAgente = " & stTabela & ".IDAgente AND " & stTabela & "Certificados.ID" & stCampoID & " = " & stTabela & ".ID" & stCampoID & " AND  " & stTabela & "Certificados.IDCompanhia = " & stTabela & ".IDCompanhia AND " & stTabela & "Certificados.IDRamo = " & stTabela & ".IDRamo"
            .tipo = 2
            .inicio = True
            .obrigatorio = True
            .tamanho = 40
        End With
        addLinhaBiblioteca(True)

        ' The policyholder is two hops away: certificate to parent document, then parent document
        ' to entidades through the parent's IDEntidade. fromSQL holds the first hop and fromSQL1
        ' the second. The order matters because the entidades ON clause refers to columns of the
        ' parent table, so that table must already be joined.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "IDEntidade"
            .campoSQLCompleto = "entidades.IDEntidade"
            .nome = "Tomador"
            .fromSQL = "INNER JOIN " & stTabela & " ON " & stTabela & "Certificados.IDAgente = " & stTabela & ".IDAgente AND " & stTabela & "Certificados.ID" & stCampoID & " = " & stTabela & ".ID" & stCampoID & " AND  " & stTabela & "Certificados.IDCompanhia = " & stTabela & ".IDCompanhia AND " & stTabela & "Certificados.IDRamo = " & stTabela & ".IDRamo"
            ' The entidades join is an INNER JOIN. A parent document whose IDEntidade and IDAgente
            ' have no matching entidades row drops the certificate when this join is used.
            .fromSQL1 = "INNER JOIN entidades ON " & stTabela & ".IDAgente = entidades.IDAgente AND " & stTabela & ".IDAgente = entidades.IDAgente AND " & stTabela & ".IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        ' The policyholder name, address, locality and postal code entries repeat the same two
        ' join strings as the Tomador entry, and add a sinonimo so their entidades columns do not
        ' clash with the same-named columns of colaboradores and companhias.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "entidades.nome"
            .sinonimo = "TomadorNome"
            .nome = "Tomador - nome"
            .fromSQL = "INNER JOIN " & stTabela & " ON " & stTabela & "Certificados.IDAgente = " & stTabela & ".IDAgente AND " & stTabela & "Certificados.ID" & stCampoID & " = " & stTabela & ".ID" & stCampoID & " AND  " & stTabela & "Certificados.IDCompanhia = " & stTabela & ".IDCompanhia AND " & stTabela & "Certificados.IDRamo = " & stTabela & ".IDRamo"
            .fromSQL1 = "INNER JOIN entidades ON " & stTabela & ".IDAgente = entidades.IDAgente AND " & stTabela & ".IDAgente = entidades.IDAgente AND " & stTabela & ".IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            ' Address, locality and postal code entries for both the policyholder here use tamanho
            ' 200, larger than the 60 used for the key columns.
            .campoSQL = "morada"
            .campoSQLCompleto = "entidades.morada"
            .sinonimo = "TomadorMorada"
            .nome = "Tomador - morada"
            .tamanho = 200
            .fromSQL = "INNER JOIN " & stTabela & " ON " & stTabela & "Certificados.IDAgente = " & stTabela & ".IDAgente AND " & stTabela & "Certificados.ID" & stCampoID & " = " & stTabela & ".ID" & stCampoID & " AND  " & stTabela & "Certificados.IDCompanhia = " & stTabela & ".IDCompanhia AND " & stTabela & "Certificados.IDRamo = " & stTabela & ".IDRamo"
            .fromSQL1 = "INNER JOIN entidades ON " & stTabela & ".IDAgente = entidades.IDAgente AND " & stTabela & ".IDAgente = entidades.IDAgente AND " & stTabela & ".IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "entidades.localidade"
            .nome = "Tomador - localidade"
            .sinonimo = "TomadorLocalidade"
            .tamanho = 200
            .fromSQL = "INNER JOIN " & stTabela & " ON " & stTabela & "Certificados.IDAgente = " & stTabela & ".IDAgente AND " & stTabela & "Certificados.ID" & stCampoID & " = " & stTabela & ".ID" & stCampoID & " AND  " & stTabela & "Certificados.IDCompanhia = " & stTabela & ".IDCompanhia AND " & stTabela & "Certificados.IDRamo = " & stTabela & ".IDRamo"
            .fromSQL1 = "INNER JOIN entidades ON " & stTabela & ".IDAgente = entidades.IDAgente AND " & stTabela & ".IDAgente = entidades.IDAgente AND " & stTabela & ".IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "entidades.codPostal"
            .nome = "Tomador - cód.Postal"
            .sinonimo = "TomadorCodPostal"
            .tamanho = 200
            .fromSQL = "INNER JOIN " & stTabela & " ON " & stTabela & "Certificados.IDAgente = " & stTabela & ".IDAgente AND " & stTabela & "Certificados.ID" & stCampoID & " = " & stTabela & ".ID" & stCampoID & " AND  " & stTabela & "Certificados.IDCompanhia = " & stTabela & ".IDCompanhia AND " & stTabela & "Certificados.IDRamo = " & stTabela & ".IDRamo"
            .fromSQL1 = "INNER JOIN entidades ON " & stTabela & ".IDAgente = entidades.IDAgente AND " & stTabela & ".IDAgente = entidades.IDAgente AND " & stTabela & ".IDEntidade = entidades.IDEntidade"
        End With
        addLinhaBiblioteca(True)

        ' The insurer details come through a LEFT OUTER JOIN on IDCompanhia and IDAgente, so
        ' certificates are kept even when no companhias row matches. The four insurer entries
        ' share the same join text and differ only in column, sinonimo and label.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "nome"
            .campoSQLCompleto = "companhias.nome"
            .sinonimo = "CompanhiaNome"
            .nome = "Companhia - Nome"
            .fromSQL = "LEFT OUTER JOIN companhias ON " & stTabela & "Certificados.IDCompanhia = companhias.IDCompanhia AND " & stTabela & "Certificados.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "morada"
            .campoSQLCompleto = "companhias.morada"
            .sinonimo = "CompanhiaMorada"
            .nome = "Companhia - Morada"
            .fromSQL = "LEFT OUTER JOIN companhias ON " & stTabela & "Certificados.IDCompanhia = companhias.IDCompanhia AND " & stTabela & "Certificados.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "localidade"
            .campoSQLCompleto = "companhias.localidade"
            .sinonimo = "CompanhiaLocalidade"
            .nome = "Companhia - Localidade"
            .fromSQL = "LEFT OUTER JOIN companhias ON " & stTabela & "Certificados.IDCompanhia = companhias.IDCompanhia AND " & stTabela & "Certificados.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "codPostal"
            .campoSQLCompleto = "companhias.codPostal"
            .sinonimo = "CompanhiaCodPostal"
            .nome = "Companhia - Cód.Postal"
            .fromSQL = "LEFT OUTER JOIN companhias ON " & stTabela & "Certificados.IDCompanhia = companhias.IDCompanhia AND " & stTabela & "Certificados.IDAgente = companhias.IDAgente"
        End With
        addLinhaBiblioteca(True)

        ' campo1, campo2 and campo3 belong to the parent document table, so each one reuses the
        ' same four-column INNER JOIN as Arquivado. None of them has a sinonimo, because their
        ' column names are not repeated in the other joined tables.
        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo1"
            .campoSQLCompleto = stTabela & ".campo1"
            .nome = "Campo 1"
            .fromSQL = "INNER JOIN " & stTabela & " ON " & stTabela & "Certificados.IDAgente = " & stTabela & ".IDAgente AND " & stTabela & "Certificados.ID" & stCampoID & " = " & stTabela & ".ID" & stCampoID & " AND  " & stTabela & "Certificados.IDCompanhia = " & stTabela & ".IDCompanhia AND " & stTabela & "Certificados.IDRamo = " & stTabela & ".IDRamo"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo2"
            .campoSQLCompleto = stTabela & ".campo2"
            .nome = "Campo 2"
            .fromSQL = "INNER JOIN " & stTabela & " ON " & stTabela & "Certificados.IDAgente = " & stTabela & ".IDAgente AND " & stTabela & "Certificados.ID" & stCampoID & " = " & stTabela & ".ID" & stCampoID & " AND  " & stTabela & "Certificados.IDCompanhia = " & stTabela & ".IDCompanhia AND " & stTabela & "Certificados.IDRamo = " & stTabela & ".IDRamo"
        End With
        addLinhaBiblioteca(True)

        novaLinhaBiblioteca()
        With pLinhaBiblioteca
            .campoSQL = "campo3"
            .campoSQLCompleto = stTabela & ".campo3"
            .nome = "Campo 3"
            .fromSQL = "INNER JOIN " & stTabela & " ON " & stTabela & "Certificados.IDAgente = " & stTabela & ".IDAgente AND " & stTabela & "Certificados.ID" & stCampoID & " = " & stTabela & ".ID" & stCampoID & " AND  " & stTabela & "Certificados.IDCompanhia = " & stTabela & ".IDCompanhia AND " & stTabela & "Certificados.IDRamo = " & stTabela & ".IDRamo"
        End With
        ' This is the last catalogue entry. Any new field is added with the same
        ' novaLinhaBiblioteca, With pLinhaBiblioteca, addLinhaBiblioteca(True) sequence before End
        ' Sub.
        addLinhaBiblioteca(True)
    End Sub

End Class
End Namespace
