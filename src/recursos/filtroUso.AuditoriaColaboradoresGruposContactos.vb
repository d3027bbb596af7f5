' Builds field libraries for a filtering and search facility, one method per data area: action
' auditing, collaborators, groups, and contacts. Each method first sets the base table in
' pTablaSQL and the column used for maximum searches in pCampoSQLMax. It then adds each field in
' the same three steps: novaLinhaBiblioteca, then a With block filling the properties of the
' shared pLinhaBiblioteca, then addLinhaBiblioteca(True). The properties are written to whatever
' pLinhaBiblioteca holds at that moment, so each With block depends on the novaLinhaBiblioteca
' call just before it. The fields are added in the order the blocks appear. The contacts method
' uses one template for four entity kinds and picks table and column names from a window-type
' argument.
Namespace recursos
    Partial Public Class filtroUso

        ''' <summary>
        ''' Describes the accoes table, using dtAccao as the column for maximum searches; all five
        ''' fields set inicio to True.
        ''' </summary>
        Public Sub mCriarBiblioAuditoriaAccoes()
            pTablaSQL = "accoes"
            pCampoSQLMax = "accoes.dtAccao"


            '=====================================================================================
            '= dados gerais da accao
            novaLinhaBiblioteca()
            ' The action date is the only field here typed as DateTime, shown with a width of 70.
            With pLinhaBiblioteca
                .campoSQL = "dtAccao"
                .campoSQLCompleto = "accoes.dtAccao"
                .nome = "Dt.Acção"
                .tipo = SqlDbType.DateTime
                .inicio = True
                .tamanho = 70
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                ' This field is a computed expression, not a plain column, so campoSQL and
                ' campoSQLCompleto hold the same CASE text. It maps code 1 to 'Adicionar' and 2 to
                ' 'Alterar', and any other value becomes 'Apagar'. For example, accao = 2 yields
                ' 'Alterar', while 3 or 0 both yield 'Apagar'. campoSQLCrystal keeps the raw
                ' column accoes.accao instead of the expression.
                .campoSQL = "CASE accao WHEN 1 THEN 'Adicionar' WHEN 2 THEN 'Alterar' ELSE 'Apagar' END"
                .campoSQLCompleto = "CASE accao WHEN 1 THEN 'Adicionar' WHEN 2 THEN 'Alterar' ELSE 'Apagar' END"
                .campoSQLCrystal = "accoes.accao"
                ' The labels and values are colon-separated lists that pair by position: adicionar
                ' with 1, alterar with 2, apagar with 3. The value list has a fourth entry, 0,
                ' with no label at that position.
                .hipoteses = "adicionar:alterar:apagar"
                .hipotesesValores = "1:2:3:0"
                .nome = "Acção"
                .sinonimo = "Accao"
                ' tipo is Int, matching the numeric accoes.accao code, while the CASE expression
                ' yields text. This is the only field in this file that sets aceitaSempreTexto to
                ' True.
                .tipo = SqlDbType.Int
                .inicio = True
                .aceitaSempreTexto = True
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                ' Secção and Registo set no tipo or tamanho, so they keep whatever values
                ' novaLinhaBiblioteca leaves in the new line.
                .campoSQL = "seccao"
                .campoSQLCompleto = "accoes.seccao"
                .nome = "Secção"
                .inicio = True
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "registo"
                .campoSQLCompleto = "accoes.registo"
                .nome = "Registo"
                .inicio = True
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                ' The user name gets the wider 200 width used elsewhere in this file for free-text
                ' fields such as names and addresses.
                .campoSQL = "utilizador"
                .campoSQLCompleto = "accoes.utilizador"
                .nome = "Utilizador"
                .tamanho = 200
                .inicio = True
            End With
            addLinhaBiblioteca(True)

        End Sub

#Region "Criar Biblios"

        ''' <summary>
        ''' Describes the colaboradores table, using dtCriacao as the column for maximum searches.
        ''' Fields from IDColaborador through Telefone/e-mail/Intenet set inicio to True;
        ''' contribuinte and everything after it do not.
        ''' </summary>
        Public Sub mCriarBiblioColaboradores()
            pTablaSQL = "colaboradores"
            pCampoSQLMax = "colaboradores.dtCriacao"


            '=====================================================================================
            '= dados do colaborador (tabela colaboradores)
            novaLinhaBiblioteca()
            ' obrigatorio is True here and on activo only. In this method, just the ID and the
            ' active flag carry that mark.
            With pLinhaBiblioteca
                .campoSQL = "IDColaborador"
                .campoSQLCompleto = "colaboradores.IDColaborador"
                .nome = "Colaborador"
                .inicio = True
                .tamanho = 60
                .obrigatorio = True
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "dtCriacao"
                .campoSQLCompleto = "colaboradores.dtCriacao"
                .nome = "Dt.Criação"
                .tipo = SqlDbType.DateTime
                .inicio = True
                .tamanho = 70
            End With
            addLinhaBiblioteca(True)


            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "nome"
                .campoSQLCompleto = "colaboradores.nome"
                .nome = "Nome"
                .inicio = True
                .tamanho = 200
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "activo"
                .campoSQLCompleto = "colaboradores.activo"
                .nome = "Activo"
                ' Three flags, activo, administrador and registarAccoes, are typed as Bit with the
                ' narrow 40 width.
                .tipo = SqlDbType.Bit
                .obrigatorio = True
                .inicio = True
                .tamanho = 40
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "administrador"
                .campoSQLCompleto = "colaboradores.administrador"
                .nome = "Administrador"
                .tipo = SqlDbType.Bit
                .tamanho = 40
                .inicio = True
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "registarAccoes"
                .campoSQLCompleto = "colaboradores.registarAccoes"
                .nome = "Registar acções"
                .tipo = SqlDbType.Bit
                .tamanho = 40
                .inicio = True
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                ' campoSQL "nome" repeats the collaborator's own nome field. campoSQLCompleto
                ' tells them apart by table (colaboradoresTipos.nome vs colaboradores.nome), and
                ' sinonimo "Tipo" gives this one a separate alias. The LEFT OUTER JOIN keeps
                ' collaborators whose IDTipoColaborador finds no row in colaboradoresTipos; for
                ' them Tipo comes back as NULL rather than the row being dropped.
                .campoSQL = "nome"
                .campoSQLCompleto = "colaboradoresTipos.nome"
                .sinonimo = "Tipo"
                .nome = "Tipo"
                .inicio = True
                .fromSQL = "LEFT OUTER JOIN colaboradoresTipos ON colaboradores.IDTipoColaborador = colaboradoresTipos.IDTipoColaborador"
            End With
            addLinhaBiblioteca(True)


            '=====================================================================================
            '= dados pessoais
            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                ' Address and phone fields map one-to-one to colaboradores columns, with widths
                ' from 100 (phones) to 200 (address, locality).
                .campoSQL = "morada"
                .campoSQLCompleto = "colaboradores.morada"
                .nome = "Morada"
                .inicio = True
                .tamanho = 200
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "localidade"
                .campoSQLCompleto = "colaboradores.localidade"
                .nome = "Localidade"
                .inicio = True
                .tamanho = 200
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "codPostal"
                .campoSQLCompleto = "colaboradores.codPostal"
                .nome = "Cód.Postal"
                .inicio = True
                .tamanho = 120
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "telefone"
                .campoSQLCompleto = "colaboradores.telefone"
                .nome = "Telefone"
                .inicio = True
                .tamanho = 100
            End With
            addLinhaBiblioteca(True)


            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "telemovel"
                .campoSQLCompleto = "colaboradores.telemovel"
                .nome = "Telemovel"
                .inicio = True
                .tamanho = 100
            End With
            addLinhaBiblioteca(True)


            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "fax"
                .campoSQLCompleto = "colaboradores.fax"
                .nome = "Fax"
                .inicio = True
                .tamanho = 100
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                ' mail and www set no tamanho, so their width is whatever novaLinhaBiblioteca
                ' leaves in the new line.
                .campoSQL = "mail"
                .campoSQLCompleto = "colaboradores.mail"
                .nome = "e-mail"
                .inicio = True
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "www"
                .campoSQLCompleto = "colaboradores.www"
                .nome = "Intenet"
                .inicio = True
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                ' contribuinte is the only field in this method explicitly typed NVarChar. Like
                ' every field from here to the end of the method, it does not set inicio.
                .campoSQL = "contribuinte"
                .campoSQLCompleto = "colaboradores.contribuinte"
                .nome = "Contribuinte"
                .tipo = SqlDbType.NVarChar
            End With
            addLinhaBiblioteca(True)


            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                ' Three generic columns, campo1 to campo3, are exposed under the neutral labels
                ' "Campo 1" to "Campo 3".
                .campoSQL = "campo1"
                .campoSQLCompleto = "colaboradores.campo1"
                .nome = "Campo 1"
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "campo2"
                .campoSQLCompleto = "colaboradores.campo2"
                .nome = "Campo 2"
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "campo3"
                .campoSQLCompleto = "colaboradores.campo3"
                .nome = "Campo 3"
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "observacoes"
                .campoSQLCompleto = "colaboradores.observacoes"
                .nome = "Observações"
                .tamanho = 200
            End With
            addLinhaBiblioteca(True)

            '=====================================================================================
            '= técnicos
            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                ' This utilizador is the colaboradores column, labelled as the last user, not the
                ' accoes.utilizador column of the audit library.
                .campoSQL = "utilizador"
                .campoSQLCompleto = "colaboradores.utilizador"
                .nome = "Último utilizador"
                .tamanho = 200
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                ' The last-change date is typed DateTime but, unlike dtCriacao, sets neither
                ' inicio nor tamanho.
                .campoSQL = "dtAlteracao"
                .campoSQLCompleto = "colaboradores.dtAlteracao"
                .nome = "Dt.Última alteração"
                .tipo = SqlDbType.DateTime
            End With
            addLinhaBiblioteca(True)
        End Sub

        ''' <summary>
        ''' Describes the grupos table with four fields that follow the same shape as the first four
        ''' collaborator fields: ID (required, width 60), creation date, name, and required Bit
        ''' active flag. dtCriacao is used for maximum searches.
        ''' </summary>
        Public Sub mCriarBiblioGrupos()
            pTablaSQL = "grupos"
            pCampoSQLMax = "grupos.dtCriacao"


            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "IDGrupo"
                .campoSQLCompleto = "grupos.IDGrupo"
                .nome = "Grupo"
                .inicio = True
                .tamanho = 60
                .obrigatorio = True
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "dtCriacao"
                .campoSQLCompleto = "grupos.dtCriacao"
                .nome = "Dt.Criação"
                .tipo = SqlDbType.DateTime
                .inicio = True
                .tamanho = 70
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "nome"
                .campoSQLCompleto = "grupos.nome"
                .nome = "Nome"
                .inicio = True
                .tamanho = 200
            End With
            addLinhaBiblioteca(True)

            novaLinhaBiblioteca()
            With pLinhaBiblioteca
                .campoSQL = "activo"
                .campoSQLCompleto = "grupos.activo"
                .nome = "Activo"
                .tipo = SqlDbType.Bit
                .obrigatorio = True
                .inicio = True
                .tamanho = 40
            End With
            addLinhaBiblioteca(True)

        End Sub
        ''' <summary>
        ''' Builds a contacts library for one of four entity kinds. The window type picks three
        ''' strings: the parent table name, the descriptor used to form its ID column, and the label
        ''' shown for that ID. All table and column names below are assembled from these strings.
        ''' </summary>
        Public Sub mCriarBiblioContactos( _
          ByVal jtJAnelaTipoAux As JanelasTipos)
            '=======================================
            'variaveis
            Dim strNomeTactSqlTabela As String
            Dim strNomeTactSqlDescritor As String
            Dim strNomeTactSqlCoeficienteDescritor As String
            Dim strNomeContacto As String
            '=======================================
            'valores para as variaveis
            'valores conforme as diferencas nas janelas
            Select Case jtJAnelaTipoAux
                ' Example: ContactosEntidades gives table "entidades", ID column "IDEntidade", and
                ' the label "Tomador/Seg.". The other three cases reuse the descriptor as the
                ' label.
                Case JanelasTipos.ContactosEntidades
                    strNomeTactSqlTabela = "entidades"
                    strNomeTactSqlDescritor = "Entidade"
                    strNomeTactSqlCoeficienteDescritor = "Tomador/Seg."
                Case JanelasTipos.ContactosCredores
                    strNomeTactSqlTabela = "credores"
                    strNomeTactSqlDescritor = "Credor"
                    strNomeTactSqlCoeficienteDescritor = "Credor"
                Case JanelasTipos.ContactosSinistrados
                    strNomeTactSqlTabela = "sinistrados"
                    strNomeTactSqlDescritor = "Sinistrado"
                    strNomeTactSqlCoeficienteDescritor = "Sinistrado"
                Case JanelasTipos.ContactosCompanhias
                    strNomeTactSqlTabela = "companhias"
                    strNomeTactSqlDescritor = "Companhia"
                    strNomeTactSqlCoeficienteDescritor = "Companhia"
            End Select

            '=======================================
            'valores generico
            strNomeContacto = "Contacto"


            ' Inside With Me, members are reached through the leading dot, and the inner With
            ' .pLinhaBiblioteca targets the current library line. For ContactosCredores the table
            ' becomes "credoresContactos". pCampoSQLMax is left empty here, whereas the other
            ' methods name a date column.
            With Me
                'nome da tabela sql usada na pesquisa
                .pTablaSQL = strNomeTactSqlTabela & "Contactos"

                'definir os camos de pesquisa do maximo
                .pCampoSQLMax = ""

                'novo campo da biblioteca
                .novaLinhaBiblioteca()

                'definir os valores dos campos para guardar
                With .pLinhaBiblioteca
                    ' The agent ID is required and is the only field in this file given a starting
                    ' value, taken from Funcoes._stIDAgente through valorInicio.
                    .campoSQL = "IDAgente"
                    .campoSQLCompleto = strNomeTactSqlTabela & "Contactos." & "IDAgente"
                    .nome = "Agente"
                    .inicio = True
                    .tamanho = 60
                    .obrigatorio = True
                    'preencher o valor inicial
                    .valorInicio = Funcoes._stIDAgente
                End With

                'guardar a linha no conjunto
                .addLinhaBiblioteca(True)

                'novo campo da biblioteca
                .novaLinhaBiblioteca()

                'definir os valores dos campos para guardar
                With .pLinhaBiblioteca
                    ' The parent ID column is built from the descriptor. For ContactosSinistrados
                    ' that gives campoSQL "IDSinistrado", campoSQLCompleto
                    ' "sinistradosContactos.IDSinistrado", and the label "Sinistrado".
                    .campoSQL = "ID" & strNomeTactSqlDescritor
                    .campoSQLCompleto = strNomeTactSqlTabela & "Contactos." & "ID" & strNomeTactSqlDescritor
                    .nome = strNomeTactSqlCoeficienteDescritor
                    .inicio = True
                    .tamanho = 60
                    .obrigatorio = True
                End With

                'guardar a linha no conjunto
                .addLinhaBiblioteca(True)

                'novo campo da biblioteca
                .novaLinhaBiblioteca()

                'definir os valores dos campos para guardar
                With .pLinhaBiblioteca
                    ' The contact's own ID uses the generic "Contacto" label set above, which is
                    ' the same for all four kinds.
                    .campoSQL = "IDContacto"
                    .campoSQLCompleto = strNomeTactSqlTabela & "Contactos." & "IDContacto"
                    .nome = strNomeContacto
                    .inicio = True
                    .tamanho = 60
                    .obrigatorio = True
                End With

                'guardar a linha no conjunto
                .addLinhaBiblioteca(True)

                'novo campo da biblioteca
                .novaLinhaBiblioteca()

                'definir os valores dos campos para guardar
                With .pLinhaBiblioteca
                    ' This reads the parent entity's name, so campoSQLCompleto points at the
                    ' parent table, not the contacts table. campoSQL "nome" clashes with the
                    ' contact's own nome field below, so sinonimo gives a distinct alias such as
                    ' "CompanhiaNome". For companhias the join becomes "INNER JOIN companhias ON
                    ' companhiasContactos.IDCompanhia = companhias.IDCompanhia". Being an INNER
                    ' JOIN, contacts without a matching parent row are dropped when it is
                    ' included.
                    .campoSQL = "nome"
                    .campoSQLCompleto = strNomeTactSqlTabela & ".nome"
                    .sinonimo = strNomeTactSqlDescritor & "Nome"
                    .nome = strNomeTactSqlCoeficienteDescritor & " - Nome"
                    'faz a juncao das duas tabelas
                    .fromSQL = "INNER JOIN " & strNomeTactSqlTabela & " ON " & strNomeTactSqlTabela & "Contactos.ID" & strNomeTactSqlDescritor & " = " & strNomeTactSqlTabela & ".ID" & strNomeTactSqlDescritor

                    .inicio = True
                End With

                'guardar a linha no conjunto
                .addLinhaBiblioteca(True)

                'novo campo da biblioteca
                .novaLinhaBiblioteca()
                'definir os valores dos campos para guardar
                With .pLinhaBiblioteca
                    ' The contact's own name shares campoSQL "nome" with the parent-name field
                    ' above and sets no sinonimo. The two differ only through the table-qualified
                    ' campoSQLCompleto.
                    .campoSQL = "nome"
                    .campoSQLCompleto = strNomeTactSqlTabela & "Contactos.nome"
                    .nome = "Nome"
                    .inicio = True
                End With

                'guardar a linha no conjunto
                .addLinhaBiblioteca(True)

                'novo campo da biblioteca
                .novaLinhaBiblioteca()
                'definir os valores dos campos para guardar
                With .pLinhaBiblioteca
                    ' From here on, the contact fields are plain text columns of the contacts
                    ' table: relation, phones, fax, mail and notes. None sets tipo or tamanho, so
                    ' they keep whatever novaLinhaBiblioteca leaves.
                    .campoSQL = "relacao"
                    .campoSQLCompleto = strNomeTactSqlTabela & "Contactos.relacao"
                    .nome = "Relação"
                    .inicio = True
                End With

                'guardar a linha no conjunto
                .addLinhaBiblioteca(True)

                'novo campo da biblioteca
                .novaLinhaBiblioteca()
                'definir os valores dos campos para guardar
                With .pLinhaBiblioteca
                    .campoSQL = "telefone"
                    .campoSQLCompleto = strNomeTactSqlTabela & "Contactos.telefone"
                    .nome = "Telefone"
                    .inicio = True
                End With

                'guardar a linha no conjunto
                .addLinhaBiblioteca(True)

                'novo campo da biblioteca
                .novaLinhaBiblioteca()
                'definir os valores dos campos para guardar
                With .pLinhaBiblioteca
                    ' The label carries the accent ("Telemóvel"), while the collaborator library
                    ' above labels the same kind of column "Telemovel".
                    .campoSQL = "telemovel"
                    .campoSQLCompleto = strNomeTactSqlTabela & "Contactos.telemovel"
                    .nome = "Telemóvel"
                    .inicio = True
                End With

                'guardar a linha no conjunto
                .addLinhaBiblioteca(True)

                'novo campo da biblioteca
                .novaLinhaBiblioteca()
                'definir os valores dos campos para guardar
                With .pLinhaBiblioteca
                    .campoSQL = "fax"
                    .campoSQLCompleto = strNomeTactSqlTabela & "Contactos.fax"
                    .nome = "Fax"
                    .inicio = True
                End With

                'guardar a linha no conjunto
                .addLinhaBiblioteca(True)

                'novo campo da biblioteca
                .novaLinhaBiblioteca()
                'definir os valores dos campos para guardar
                With .pLinhaBiblioteca
                    ' mail uses the same "e-mail" label as the collaborator library but is
                    ' qualified by the selected contacts table, for example
                    ' "entidadesContactos.mail".
                    .campoSQL = "mail"
                    .campoSQLCompleto = strNomeTactSqlTabela & "Contactos.mail"
                    .nome = "e-mail"
                    .inicio = True
                End With

                'guardar a linha no conjunto
                .addLinhaBiblioteca(True)

                'novo campo da biblioteca
                .novaLinhaBiblioteca()
                'definir os valores dos campos para guardar
                With .pLinhaBiblioteca
                    ' This is the last line added for contacts. The field is qualified by the
                    ' contacts table chosen in the Select Case, like the others before it.
                    .campoSQL = "observacoes"
                    .campoSQLCompleto = strNomeTactSqlTabela & "Contactos.observacoes"
                    .nome = "Observações"
                    .inicio = True
                End With

                'guardar a linha no conjunto
                .addLinhaBiblioteca(True)


            End With
        End Sub
#End Region

    End Class
End Namespace
