' Windows form that imports records from a text file into one of the program's tables, driven by
' import models stored in the database. mLerModelos fills the model list, and selecting a model
' copies its file path into the file picker. Opening the file (btAbrir_Click) reads every line and
' cuts it into fields, either by a separator or by fixed positions, as the model's field rows
' dictate. It then formats dates and numbers and turns each accepted line into an ID object held
' by a checked list row. btVerificar_Click and btImportar_Click walk the checked rows, asking each
' ID object whether its record exists and, on import, inserting it; both depend on the target
' table that was saved in lbTitulo.Tag when the file was opened.
Imports System.IO

Namespace Utilitarios
''' <summary>
''' Model management (new, properties, delete) goes through the context menu and the configuration
''' menu. All database work uses the pLigacao connection, which is opened and closed around each
''' operation.
''' </summary>
Public Class ImportarCompanhia
    Inherits seguros.Quaritix.QuaritixForm
    ''' <summary>
    ''' Model rows read by mLerModelos; cleared and refilled on each reload and handed to lvModelos
    ''' to build its items.
    ''' </summary>
    Private _dsModelos As New DataSet
    ''' <summary>
    ''' Its Biblioteca table holds the column definitions of lvModelos, rebuilt by CriarBiblioModelo
    ''' on each reload.
    ''' </summary>
    Private _dsApoio As New dsApoio
    ''' <summary>
    ''' Scratch row shared by novaLinhaBiblioteca and CriarBiblioModelo: the first creates it with
    ''' defaults, the second adjusts it and adds it to the table.
    ''' </summary>
    Private _linhaBiblioteca As dsApoio.BibliotecaRow
    ''' <summary>
    ''' Last entity ID handed out for a name not found in the database; zero means none has been
    ''' given yet for the file being opened. Reset by btAbrir_Click before parsing and advanced by
    ''' EncontraEntidadePorNome.
    ''' </summary>
    Private _itIDEntidade As Integer = 0

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' The model list's context menu repeats the new, properties and delete items.
        ' miNovoProp_Click tells them apart by the item's ToString text, so a clone is treated
        ' like its original.
        With cmModelos.MenuItems
            .Add(miNovo.CloneMenu)
            .Add(miPropriedades.CloneMenu)
            .Add(miApagar.CloneMenu)
        End With

        ' Index 0 makes cbSeleccao_SelectedIndexChanged check every row, so rows start out
        ' selected; the record list is still empty at this point.
        cbSeleccao.SelectedIndex = 0
    End Sub

#Region " Funções privadas "

    ''' <summary>
    ''' Creates a fresh Biblioteca row with every column set to a default, so callers only set what
    ''' differs. The row is left in _linhaBiblioteca and is not yet added to the table.
    ''' </summary>
    Private Sub novaLinhaBiblioteca()
        _linhaBiblioteca = _dsApoio.Biblioteca.NewBibliotecaRow
        With _linhaBiblioteca
            .campoSQL = ""
            .campoSQLCompleto = ""
            .sinonimo = ""
            .nome = ""
            .formato = ""
            .tipo = SqlDbType.NVarChar
            .alinhamento = 0
            .inicio = False
            .soma = False
            .tamanho = 150
            .fromSQL = ""
            .fromSQL1 = ""
            .grelha = True
            .obrigatorio = False
            .aceitaSempreTexto = False
            .valorInicio = ""
        End With
    End Sub

    ''' <summary>
    ''' Defines the four columns of lvModelos in display order; each campoSQL names a column
    ''' returned by the query in mLerModelos, with tabelaNome being the computed label. Each row
    ''' must be added before the next novaLinhaBiblioteca call replaces _linhaBiblioteca.
    ''' </summary>
    Private Sub CriarBiblioModelo()
        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "nome"
            .nome = "Nome"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "descricao"
            .nome = "Descrição"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "tabelaNome"
            .nome = "Tabela"
            ' Narrower than the default 150 kept by the other three columns.
            .tamanho = 70
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)

        novaLinhaBiblioteca()
        With _linhaBiblioteca
            .campoSQL = "Ficheiro"
            .nome = "Ficheiro"
        End With
        _dsApoio.Biblioteca.AddBibliotecaRow(_linhaBiblioteca)
    End Sub

    ''' <summary>
    ''' Turns a field's SQL column name into the header shown in lvRegistos; for example, IDRecibo
    ''' becomes Prémio and IDEntidade becomes Tomador. Matching is exact and case-sensitive, and any
    ''' name not listed is shown as it is.
    ''' </summary>
    Private Function campoNome(ByVal stCampoAux As String) As String
        Select Case stCampoAux
            Case "IDAgente" : Return "Agente"
            Case "IDCompanhia" : Return "Companhia"
            Case "IDRamo" : Return "Ramo"
            Case "IDProposta" : Return "Proposta"
            Case "IDApolice" : Return "Apólice"
            Case "IDRecibo" : Return "Prémio"
            Case "IDCredor" : Return "Credor"
            Case "IDSegurado" : Return "Segurado"
            Case "IDEstorno" : Return "Estorno"
            Case "IDSinistro" : Return "Sinistro"
            Case "IDParticipacao" : Return "Participação"
            Case "IDTipoRecibo" : Return "Tipo Prémio"
            Case "IDTipoEstorno" : Return "Tipo Estorno"
            Case "IDTipoSinistro" : Return "Tipo Sinistro"
            Case "IDTipoCredor" : Return "Tipo Credor"
            Case "IDTipoSinistrado" : Return "Tipo Sinistrado"
            Case "IDTipoEntidade" : Return "Tipo Entidade"
            Case "IDEntidade" : Return "Tomador"
            Case "dtCriacao" : Return "Dt.Criação"
            Case "premioSimples" : Return "Prémio simples"
            Case "premioComercial" : Return "Prémio comercial"
            Case "premioTotal" : Return "Prémio total"
            Case "comissaoAngariacao" : Return "Comissão angariação"
            Case "comissaoCobranca" : Return "Comissão cobrança"
            Case "comissaoCorretagem" : Return "Comissão corretagem"
            Case "dtLimitePagamento" : Return "Dt.Limite pagamento"
            Case "dtInicioPeriodo" : Return "Dt.Inicio per."
            Case "dtFimPeriodo" : Return "Dt.Fim per."
            Case "IDColaborador" : Return "Colaborador"
            Case "dtSinistro" : Return "Dt.Sinistro"
            Case "IDMotivoSinistro" : Return "Motivo sinistro"
            Case "dtLivre1" : Return "Dt.Livre 1"
            Case "dtLivre2" : Return "Dt.Livre 2"
            Case "dtLivre3" : Return "Dt.Livre 3"
            Case "observacoes" : Return "Observações"
            Case "directo" : Return "Directo"
            Case "codBarras" : Return "Cód.Barras"
            Case "campo1" : Return "Campo 1"
            Case "campo2" : Return "Campo 2"
            Case "campo3" : Return "Campo 3"
            Case "dtParticipacao" : Return "Dt.Participação"
            Case "IDMotivoParticipacao" : Return "Motivo Participação"
            Case "dtInicio" : Return "Dt.Inicio"
            Case "dtTermo" : Return "Dt.Termo"
            Case "dtAlterar" : Return "Dt.Alteração"
            Case "dtVencimento" : Return "Dt.Vencimento"
            Case "descricao1" : Return "Caract.-Pergunta"
            Case "descricao2" : Return "Caract.-Resposta"
            Case "descricao3" : Return "Caract.-Observ."
            Case "outros1" : Return "Outros-Pergunta"
            Case "outros2" : Return "Outros-Resposta"
            Case "outros3" : Return "Outros-Observ."
            Case "IDDuracao" : Return "Duração"
            Case "dtLivre" : Return "Dt.Livre"
            Case "IDPagamento" : Return "Pagamento"
            Case "detalhesPagamento" : Return "Pag.-Detalhes"
            Case "moradaPagamento" : Return "Pag.-Morada"
            Case "localidadePagamento" : Return "Pag.-Localidade"
            Case "codPostalPagamento" : Return "Pag.-Cód.Postal"
            Case "nome" : Return "Nome"
            Case "morada" : Return "Morada"
            Case "localidade" : Return "Localidade"
            Case "codPostal" : Return "Cód.Postal"
            Case "telefone" : Return "Telefone"
            Case "telemovel" : Return "Telemóvel"
            Case "fax" : Return "Fax"
            Case "contribuinte" : Return "Contribuinte"
            Case "pColectiva" : Return "P.colectiva"
            Case "cae" : Return "CAE"
            Case "www" : Return "Internet"
            Case "mail" : Return "e-mail"
            Case "cartaCiclo" : Return "Carta ciclo."
            Case "dtCartaCiclo" : Return "Dt.Exame ciclo."
            Case "cartaAuto" : Return "Carta auto."
            Case "catA" : Return "Dt.Cat. A"
            Case "catB" : Return "Dt.Cat. B"
            Case "catC" : Return "Dt.Cat. C"
            Case "catD" : Return "Dt.Cat. D"
            Case "catE" : Return "Dt.Cat. E"
            Case "IDActividade" : Return "Actividade"
            Case "bi" : Return "Nº.BI"
            Case "dtBi" : Return "Dt.BI"
            Case "dtValidadeBi" : Return "Dt.Valid.BI"
            Case "biVitalicio" : Return "BI vital."
            Case "localBi" : Return "Local emiss.BI"
            Case "dtNascimento" : Return "Dt.Nascimento"
            Case "impostoSelo" : Return "Imp.Selo"
            Case Else : Return stCampoAux
        End Select
    End Function

    ''' <summary>
    ''' Finds the entity (IDEntidade) of the policy that a premium, refund or claim record points
    ''' to, by looking up the policy row with the same agent, policy, company and branch. Only those
    ''' three ID types fill the four keys; for any other object the keys stay Nothing and are sent
    ''' as empty strings. The value that executarReader leaves in ojEntidadeAux is returned as text.
    ''' </summary>
    Private Function EncontraEntidade(ByVal ojIDsAux As Object) As String
        Dim stIDAgenteAux As String
        Dim stIDApoliceAux As String
        Dim stIDCompanhiaAux As String
        Dim stIDRamoAux As String
        Dim cmdSelect As SqlClient.SqlCommand
        Dim stSqlAux As String
        Dim ojEntidadeAux As Object

        If TypeOf (ojIDsAux) Is ArmazemIDs.IDsPremios Then
            With CType(ojIDsAux, ArmazemIDs.IDsPremios)
                stIDAgenteAux = .pIDAgente
                stIDCompanhiaAux = .pIDCompanhia
                stIDRamoAux = .pIDRamo
                stIDApoliceAux = .pIDApolice
            End With
        ElseIf TypeOf (ojIDsAux) Is ArmazemIDs.IDsEstornos Then
            With CType(ojIDsAux, ArmazemIDs.IDsEstornos)
                stIDAgenteAux = .pIDAgente
                stIDCompanhiaAux = .pIDCompanhia
                stIDRamoAux = .pIDRamo
                stIDApoliceAux = .pIDApolice
            End With
        ElseIf TypeOf (ojIDsAux) Is ArmazemIDs.IDsSinistros Then
            With CType(ojIDsAux, ArmazemIDs.IDsSinistros)
                stIDAgenteAux = .pIDAgente
                stIDCompanhiaAux = .pIDCompanhia
                stIDRamoAux = .pIDRamo
                stIDApoliceAux = .pIDApolice
            End With
        End If

        ' Error display is turned off for this lookup and turned back on after the connection
        ' closes.
        pLigacao.pMostraErros = False
        If pLigacao.abrir Then
            stSqlAux = "SELECT IDEntidade FROM apolices WHERE (IDAgente = @IDAgente)" & _
                    " AND (IDApolice = @IDApolice)" & _
                    " AND (IDCompanhia = @IDCompanhia)" & _
                    " AND (IDRamo = @IDRamo)"
            cmdSelect = New SqlClient.SqlCommand(stSqlAux, pLigacao.conexao)
            ' If() replaces a missing key with an empty string, so every parameter carries a
            ' value.
            cmdSelect.Parameters.AddWithValue("@IDAgente", If(stIDAgenteAux, String.Empty))
            cmdSelect.Parameters.AddWithValue("@IDApolice", If(stIDApoliceAux, String.Empty))
            cmdSelect.Parameters.AddWithValue("@IDCompanhia", If(stIDCompanhiaAux, String.Empty))
            cmdSelect.Parameters.AddWithValue("@IDRamo", If(stIDRamoAux, String.Empty))
            With New seguros.BD.Consultar
                .executarReader(cmdSelect, ojEntidadeAux)
            End With
            pLigacao.fechar()
            pLigacao.pMostraErros = True
            Return CStr(ojEntidadeAux)
        End If
    End Function

    ''' <summary>
    ''' Looks up an entity by name for the agent given in the record; in this case the IDEntidade
    ''' field holds a name, which is compared in upper case against entidades.nome. When nothing
    ''' matches, a new ID is handed out. The first new ID per file comes from the database as one
    ''' more than the highest numeric IDEntidade of the session agent (1 if there is none); later
    ''' ones are counted up from _itIDEntidade. Returns an empty string when the record lacks either
    ''' the agent or the name.
    ''' </summary>
    Private Function EncontraEntidadePorNome(ByVal alCamposAux As ArrayList) As String
        Dim imAux As Importacao
        Dim stIDAgenteAux As String = String.Empty
        Dim stIDEntidadeAux As String = String.Empty

        For Each imAux In alCamposAux
            If imAux.pCampo.ToUpper = "IDENTIDADE" Then
                stIDEntidadeAux = imAux.pValor
            ElseIf imAux.pCampo.ToUpper = "IDAGENTE" Then
                stIDAgenteAux = imAux.pValor
            End If
        Next

        ' Or evaluates both sides; if either value is empty, the lookup ends without a query.
        If stIDAgenteAux = String.Empty Or stIDEntidadeAux = String.Empty Then Return String.Empty

        Dim stSqlAux As String = "SELECT IDEntidade FROM entidades WHERE (IDAgente = @IDAgente)" & _
                " AND (UPPER(nome) = @nome)"
        Dim cmdSelect As New SqlClient.SqlCommand(stSqlAux, pLigacao.conexao)
        cmdSelect.Parameters.AddWithValue("@IDAgente", stIDAgenteAux)
        cmdSelect.Parameters.AddWithValue("@nome", stIDEntidadeAux.ToUpper)
        ' Only rows for which dbo.campoNumerico(IDEntidade) returns 1 take part in the MAX. The
        ' agent used here is the session agent from Funcoes, not the one in the record.
        Dim stSqlIDAux As String = "SELECT ISNULL(MAX(CAST(IDEntidade AS bigint)) + 1, 1) AS Maximo FROM entidades" & _
                                    " WHERE (dbo.campoNumerico(IDEntidade) = 1)" & _
                                    " AND (IDAgente = @IDAgenteActual)"

        Dim ojIDAux As Object
        With New seguros.BD.Consultar
            pLigacao.pMostraErros = False
            If pLigacao.abrir Then
                .executarReader(cmdSelect, ojIDAux)

                ' Example: if the highest numeric ID is 41, the first unmatched name gets 42 from
                ' the query. The next unmatched name gets 43 from the counter, with no further
                ' query.
                If IsNothing(ojIDAux) Then
                    If _itIDEntidade > 0 Then
                        _itIDEntidade += 1
                        ojIDAux = _itIDEntidade
                    Else
                        ' After the loop, imAux is the last field of the list. Every field of a
                        ' record is built with the same table, so this tests the record's table;
                        ' the new-ID query runs only for entity imports.
                        If imAux.pTabela = JanelasTipos.Entidades Then
                            cmdSelect.CommandText = stSqlIDAux
                            ' The name-lookup parameters stay on the command; the new query text
                            ' only uses @IDAgenteActual.
                            cmdSelect.Parameters.AddWithValue("@IDAgenteActual", If(Funcoes._stIDAgente, String.Empty))
                            .executarReader(cmdSelect, ojIDAux)
                            _itIDEntidade = CInt(ojIDAux)
                        End If
                    End If
                End If

                pLigacao.fechar()
                pLigacao.pMostraErros = True
                Return CStr(ojIDAux)
            End If
        End With
    End Function

    ''' <summary>
    ''' Builds the ID object for a premium, refund, claim or participation from a record's fields,
    ''' and attaches the field list to it as pImportacao for its later existence check and insert.
    ''' The document's own key field is named from the table; for example, Premios looks for
    ''' IDRecibo. Returns Nothing when any of the five keys is missing.
    ''' </summary>
    Private Function IDDocumento(ByVal alCamposAux As ArrayList, ByVal jtJanelaAux As JanelasTipos) As Object
        Dim imAux As Importacao
        Dim stIDAgenteAux, stIDApoliceAux, stIDCompanhiaAux, stIDRamoAux, _
                stIDProcurarAux, stDocumentoAux As String

        Select Case jtJanelaAux
            Case JanelasTipos.Premios : stDocumentoAux = "Recibo"
            Case JanelasTipos.Estornos : stDocumentoAux = "Estorno"
            Case JanelasTipos.Sinistros : stDocumentoAux = "Sinistro"
            Case JanelasTipos.Participacoes : stDocumentoAux = "Participacao"
        End Select

        For Each imAux In alCamposAux
            Select Case imAux.pCampo
                Case "IDAgente" : stIDAgenteAux = imAux.pValor
                Case "IDCompanhia" : stIDCompanhiaAux = imAux.pValor
                Case "IDRamo" : stIDRamoAux = imAux.pValor
                Case "IDApolice" : stIDApoliceAux = imAux.pValor
                ' The Case expression is built at run time, so this arm matches IDRecibo,
                ' IDEstorno, IDSinistro or IDParticipacao depending on the table.
                Case "ID" & stDocumentoAux : stIDProcurarAux = imAux.pValor
            End Select
        Next

        ' In VB, a string compared with = Nothing is also true when it is empty, so an empty key
        ' rejects the record just as an absent one does; btAbrir_Click then leaves that line out
        ' of the list.
        If stIDAgenteAux = Nothing Or _
                stIDCompanhiaAux = Nothing Or _
                stIDRamoAux = Nothing Or _
                stIDApoliceAux = Nothing Or _
                stIDProcurarAux = Nothing Then
            Return Nothing
        End If

        Dim ojIDAux As Object
        Select Case jtJanelaAux
            Case JanelasTipos.Premios
                ojIDAux = New ArmazemIDs.IDsPremios(stIDAgenteAux, stIDCompanhiaAux, stIDApoliceAux, stIDRamoAux, stIDProcurarAux, False)
                CType(ojIDAux, ArmazemIDs.IDsPremios).pImportacao = alCamposAux
            Case JanelasTipos.Estornos
                ojIDAux = New ArmazemIDs.IDsEstornos(stIDAgenteAux, stIDCompanhiaAux, stIDApoliceAux, stIDRamoAux, stIDProcurarAux, False)
                CType(ojIDAux, ArmazemIDs.IDsEstornos).pImportacao = alCamposAux
            Case JanelasTipos.Sinistros
                ojIDAux = New ArmazemIDs.IDsSinistros(stIDAgenteAux, stIDCompanhiaAux, stIDApoliceAux, stIDRamoAux, stIDProcurarAux, False)
                CType(ojIDAux, ArmazemIDs.IDsSinistros).pImportacao = alCamposAux
            Case JanelasTipos.Participacoes
                ojIDAux = New ArmazemIDs.IDsParticipacoes(stIDAgenteAux, stIDCompanhiaAux, stIDApoliceAux, stIDRamoAux, stIDProcurarAux, False)
                CType(ojIDAux, ArmazemIDs.IDsParticipacoes).pImportacao = alCamposAux
        End Select

        Return ojIDAux
    End Function

    ''' <summary>
    ''' Same scheme for entities, creditors and injured parties: only the agent and the record's own
    ''' key (IDEntidade, IDCredor or IDSinistrado) are required, and each must be non-empty.
    ''' </summary>
    Private Function IDEntidades(ByVal alCamposAux As ArrayList, ByVal jtJanelaAux As JanelasTipos) As Object
        Dim imAux As Importacao
        Dim stIDAgenteAux, stIDProcurarAux, stEntidadeAux As String

        Select Case jtJanelaAux
            Case JanelasTipos.Entidades : stEntidadeAux = "Entidade"
            Case JanelasTipos.Credores : stEntidadeAux = "Credor"
            Case JanelasTipos.Sinistrados : stEntidadeAux = "Sinistrado"
        End Select

        For Each imAux In alCamposAux
            Select Case imAux.pCampo
                Case "IDAgente" : stIDAgenteAux = imAux.pValor
                Case "ID" & stEntidadeAux : stIDProcurarAux = imAux.pValor
            End Select
        Next

        If stIDAgenteAux = Nothing Or stIDProcurarAux = Nothing Then
            Return Nothing
        End If

        Dim ojIDAux As Object
        Select Case jtJanelaAux
            Case JanelasTipos.Entidades
                ojIDAux = New ArmazemIDs.IDsEntidades(stIDAgenteAux, stIDProcurarAux)
                CType(ojIDAux, ArmazemIDs.IDsEntidades).pImportacao = alCamposAux
            Case JanelasTipos.Credores
                ojIDAux = New ArmazemIDs.IDsCredores(stIDAgenteAux, stIDProcurarAux)
                CType(ojIDAux, ArmazemIDs.IDsCredores).pImportacao = alCamposAux
            Case JanelasTipos.Sinistrados
                ojIDAux = New ArmazemIDs.IDsSinistrados(stIDAgenteAux, stIDProcurarAux)
                CType(ojIDAux, ArmazemIDs.IDsSinistrados).pImportacao = alCamposAux
        End Select

        Return ojIDAux
    End Function

    ''' <summary>
    ''' For proposals and policies, only the agent and the document key (IDProposta or IDApolice)
    ''' are required; company and branch are passed on as found, possibly Nothing.
    ''' </summary>
    Private Function IDContratos(ByVal alCamposAux As ArrayList, ByVal jtJanelaAux As JanelasTipos) As Object
        Dim imAux As Importacao
        Dim stIDAgenteAux, stIDProcurarAux, stDocumentoAux, stIDCompanhiaAux, _
                stIDRamoAux As String

        Select Case jtJanelaAux
            Case JanelasTipos.Propostas : stDocumentoAux = "Proposta"
            Case JanelasTipos.Apolices : stDocumentoAux = "Apolice"
        End Select

        For Each imAux In alCamposAux
            Select Case imAux.pCampo
                Case "IDAgente" : stIDAgenteAux = imAux.pValor
                Case "IDCompanhia" : stIDCompanhiaAux = imAux.pValor
                Case "IDRamo" : stIDRamoAux = imAux.pValor
                Case "ID" & stDocumentoAux : stIDProcurarAux = imAux.pValor
            End Select
        Next

        If stIDAgenteAux = Nothing Or stIDProcurarAux = Nothing Then
            Return Nothing
        End If

        Dim ojIDAux As Object
        Select Case jtJanelaAux
            Case JanelasTipos.Propostas
                ojIDAux = New ArmazemIDs.IDsPropostas(stIDAgenteAux, stIDCompanhiaAux, _
                        stIDProcurarAux, stIDRamoAux)
                CType(ojIDAux, ArmazemIDs.IDsPropostas).pImportacao = alCamposAux
            Case JanelasTipos.Apolices
                ojIDAux = New ArmazemIDs.IDsApolices(stIDAgenteAux, stIDCompanhiaAux, _
                        stIDProcurarAux, stIDRamoAux)
                CType(ojIDAux, ArmazemIDs.IDsApolices).pImportacao = alCamposAux
        End Select

        Return ojIDAux
    End Function

    ''' <summary>
    ''' A branch record needs the agent, the company and IDRamo, all non-empty, or Nothing is
    ''' returned.
    ''' </summary>
    Private Function IDRamos(ByVal alCamposAux As ArrayList) As Object
        Dim imAux As Importacao
        Dim stIDAgenteAux, stIDProcurarAux, stIDCompanhiaAux As String

        For Each imAux In alCamposAux
            Select Case imAux.pCampo
                Case "IDAgente" : stIDAgenteAux = imAux.pValor
                Case "IDCompanhia" : stIDCompanhiaAux = imAux.pValor
                Case "IDRamo" : stIDProcurarAux = imAux.pValor
            End Select
        Next

        If stIDAgenteAux = Nothing Or stIDCompanhiaAux = Nothing Or stIDProcurarAux = Nothing Then
            Return Nothing
        End If

        Dim ojIDAux As Object
        ojIDAux = New ArmazemIDs.IDsRamos(stIDAgenteAux, stIDCompanhiaAux, stIDProcurarAux)
        CType(ojIDAux, ArmazemIDs.IDsRamos).pImportacao = alCamposAux
        Return ojIDAux
    End Function

    ''' <summary>
    ''' Reloads the import models visible to the current agent, including those with no agent,
    ''' preferred ones first, and shows them in lvModelos with the first row selected. The CASE
    ''' turns the numeric tabela code into a label for the Tabela column, and unknown codes read
    ''' Inválida. Returns False after showing the error when the fill fails. When the connection
    ''' doesn't open, the function reaches its end and returns the Boolean default, False.
    ''' </summary>
    Public Function mLerModelos() As Boolean
        Dim stSqlAux As String
        Dim cmdSelect As SqlClient.SqlCommand
        Dim daAux As SqlClient.SqlDataAdapter
        Dim itLinha As ListViewItem
        stSqlAux = "SELECT IDModeloImportacao, nome, ficheiro, descricao, tabela," & _
                " CASE tabela WHEN " & 1 & " THEN 'Tomadores/Segurados'" & _
                            " WHEN " & 2 & " THEN 'Credores'" & _
                            " WHEN " & 11 & " THEN 'Sinistrados'" & _
                            " WHEN " & 6 & " THEN 'Propostas'" & _
                            " WHEN " & 7 & " THEN 'Apólices'" & _
                            " WHEN " & 8 & " THEN 'Prémios'" & _
                            " WHEN " & 9 & " THEN 'Estornos'" & _
                            " WHEN " & 10 & " THEN 'Sinistros'" & _
                            " WHEN " & 12 & " THEN 'Participações'" & _
                            " WHEN " & 4 & " THEN 'Ramos'" & _
                            " ELSE 'Inválida' END AS tabelaNome, caracterSeparador" & _
                " FROM modelosImportacao" & _
                " WHERE ((IDAgente = @IDAgente) OR (IDAgente IS NULL))" & _
                " ORDER BY preferencial DESC"
        cmdSelect = New SqlClient.SqlCommand(stSqlAux, pLigacao.conexao)
        cmdSelect.Parameters.AddWithValue("@IDAgente", If(Funcoes._stIDAgente, String.Empty))
        daAux = New SqlClient.SqlDataAdapter(cmdSelect)
        With pLigacao
            If .abrir Then
                Dim ctAux As New seguros.BD.Consultar
                ' The old rows are cleared before the fill, so a reload replaces the list instead
                ' of adding to it.
                _dsModelos.Clear()
                If Not ctAux.fillDA(daAux, _dsModelos, Nothing, False) Then
                    pLigacao.fechar()
                    ctAux.mostraErro(True)
                    Return False
                End If

                ' Columns are rebuilt from scratch on each reload: the definitions are cleared and
                ' recreated, and lvModelos.Clear removes both the old items and the old columns.
                _dsApoio.Biblioteca.Clear()
                CriarBiblioModelo()
                lvModelos.Clear()

                Dim rowAux As dsApoio.BibliotecaRow
                For Each rowAux In _dsApoio.Biblioteca.Rows
                    lvModelos.Columns.Add(New seguros.Quaritix.ColunaListView(rowAux))
                Next

                lvModelos.mPreencherLista(pJanela, _dsModelos.Tables(0))
                .fechar()
                ctAux.mostraErro(True)
                ' Selecting the first row raises SelectedIndexChanged, which fills the file picker
                ' with that model's file.
                If lvModelos.Items.Count > 0 Then
                    itLinha = lvModelos.Items(0)
                    itLinha.Selected = True
                    itLinha.EnsureVisible()
                End If

                Return True
            End If
        End With
    End Function

#End Region

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the configuration menu just under the button. The point is in the button's own
    ''' coordinates, so a y equal to its height is its lower edge.
    ''' </summary>
    Private Sub btConfigurarModelos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfigurarModelos.Click
        cmConfigurar.Show(btConfigurarModelos, New System.Drawing.Point(0, btConfigurarModelos.Height))
    End Sub

    Private Sub miActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miActualizar.Click
        mLerModelos()
    End Sub

    ''' <summary>
    ''' Copies the selected model's file path into the file picker. btAbrir_Click reads the path
    ''' from the picker, so whatever the picker holds at that moment is the file that gets opened.
    ''' When no row is selected, the previous path is kept.
    ''' </summary>
    Private Sub lvModelos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvModelos.SelectedIndexChanged
        If lvModelos.SelectedItems.Count = 0 Then Exit Sub

        lfFicheiro.pFicheiro = _
            CType(CType(lvModelos.SelectedItems(0), seguros.Quaritix.ListViewElemento).pIDs, _
            ArmazemIDs.IDsModelos).pFicheiro
    End Sub

    ''' <summary>
    ''' Serves both new and properties, from the main menu or from the context-menu clones. Model ID
    ''' 0 opens the form for a new model; properties passes the selected model's ID, or 0 if nothing
    ''' is selected. The list is reloaded only when the form closes with OK.
    ''' </summary>
    Private Sub miNovoProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
            miNovo.Click, miPropriedades.Click
        Dim ficha As New modeloNovo
        Dim idAux As Long
        ' Menu items are compared by ToString, which includes their text, so the context-menu
        ' clone of Propriedades matches as well.
        If CType(sender, MenuItem).ToString = miPropriedades.ToString Then
            If lvModelos.SelectedItems.Count > 0 Then _
                    idAux = CType(CType(lvModelos.SelectedItems(0), seguros.Quaritix.ListViewElemento).pIDs, _
                    ArmazemIDs.IDsModelos).pIDModeloImportacao
        End If
        With ficha
            .Owner = Me
            .pLigacao = pLigacao
            .pIDModelo = idAux
            ' When the form can't prepare itself, it is disposed and nothing else happens.
            If Not .mChamarFicha Then .Dispose() : Exit Sub
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.mLerModelos()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Deletes the selected model after a Yes answer. The IDs object writes the delete statement
    ''' into the command, and the list is reloaded only when the delete succeeds.
    ''' </summary>
    Private Sub miApagar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miApagar.Click
        If lvModelos.SelectedItems.Count = 0 Then Exit Sub
        If MessageBox.Show("Quer mesmo apagar o modelo de importação?", AssemblyInfo.Title, _
                MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> _
                Windows.Forms.DialogResult.Yes Then Exit Sub

        Dim idAux As ArmazemIDs.IDsModelos = CType(CType(lvModelos.SelectedItems(0), seguros.Quaritix.ListViewElemento).pIDs, _
                ArmazemIDs.IDsModelos)
        Dim cmdDelete As New SqlClient.SqlCommand("", pLigacao.conexao)
        idAux.mConfigurarApagar(cmdDelete)
        If Not pLigacao.abrir Then Exit Sub

        With New seguros.BD.Consultar
            If Not .executarReader(cmdDelete) Then
                pLigacao.fechar()
                .mostraErro(True)
                Exit Sub
            End If
        End With
        pLigacao.fechar()
        Me.mLerModelos()
    End Sub

    ''' <summary>
    ''' Reads the chosen file with the selected model and fills lvRegistos with one checked row per
    ''' accepted line; it also runs when a model is double-clicked. The model's field rows, taken in
    ''' ordem order, say where each value sits in a line, whether it filters the line, what default
    ''' it takes and how to format it. Each field row becomes one column and, for every line, one
    ''' Importacao. Lines are dropped when a condition fails or no ID object can be built, and a
    ''' cancel stops at once, keeping the rows built so far.
    ''' </summary>
    Private Sub btAbrir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAbrir.Click, lvModelos.DoubleClick
        Dim stSqlAux, stTextoAux() As String
        Dim chLinhaAux() As Char
        Dim inTamanhoAux, inCharAux, inTamanho, inAux, inLinhaAux, inDecimais As Integer
        Dim ojAux As Object
        Dim bAux As Boolean

        If lvModelos.SelectedItems.Count = 0 Then Exit Sub

        Dim fsAux As FileStream
        Dim srAux As StreamReader
        ' The check uses the picker's path, which can differ from the selected model's file if the
        ' user changed it.
        If Not Funcoes.ExisteFicheiro(lfFicheiro.pFicheiro) Then
            MessageBox.Show("O ficheiro " & lfFicheiro.pFicheiro & " não existe", _
                    AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim idModeloAux As ArmazemIDs.IDsModelos = CType(CType(lvModelos.SelectedItems(0), seguros.Quaritix.ListViewElemento).pIDs, _
                ArmazemIDs.IDsModelos)
        stSqlAux = "SELECT * FROM modelosImportacaoCampos WHERE (IDModeloImportacao = " & _
                idModeloAux.pIDModeloImportacao & ") ORDER BY ordem"

        Dim cmdSelect As New SqlClient.SqlCommand(stSqlAux, pLigacao.conexao)
        Dim daAux As New SqlClient.SqlDataAdapter(cmdSelect)
        Dim dsAux As New DataSet
        With pLigacao
            If Not .abrir Then Exit Sub
        End With
        With New seguros.BD.Consultar
            If Not .fillDA(daAux, dsAux, Nothing, False) Then
                pLigacao.fechar()
                .mostraErro(True)
                Exit Sub
            End If
        End With
        pLigacao.fechar()

        Dim estadoAux As New seguros.Apoio.Estado

        Dim alLinhasAux As New ArrayList
        Try
            ' The whole file is read into alLinhasAux first, so the progress bar's maximum can be
            ' the line count. A cancel during reading closes the window and leaves lvRegistos as
            ' it was.
            fsAux = New FileStream(lfFicheiro.pFicheiro, FileMode.Open, FileAccess.Read, FileShare.Read)
            srAux = New StreamReader(fsAux)
            srAux.BaseStream.Seek(0, SeekOrigin.Begin)
            With estadoAux
                .btCancelar.Visible = True
                .Show("A ler ficheiro de importação", False)
            End With
            ' Peek returns -1 only at the end of the stream, so a last line without a line break
            ' is read too.
            While srAux.Peek() > -1
                alLinhasAux.Add(CStr(srAux.ReadLine()))
                Application.DoEvents()
                If estadoAux.pCancelou = True Then estadoAux.Close() : Exit Sub
            End While
            srAux.Close()
            fsAux.Close()
            srAux = Nothing
            fsAux = Nothing
        Catch ex As Exception
            estadoAux.Close()
            seguros.Apoio.Erro.mMostrar("Ficheiro", "Impossível ler do ficheiro de importação", ex.Message, seguros.Apoio.Erro.IconCaixa.Erro)
            Exit Sub
        End Try

        Dim rowAux As DataRow
        lvRegistos.Clear()

        ' Each opened file starts entity numbering again, so EncontraEntidadePorNome asks the
        ' database for the first new ID.
        _itIDEntidade = 0

        ' Column 0 holds the row status, and the rest follow the field rows in the same order as
        ' the subitems added later, so field i is column i + 1. Numeric fields (formatarTipo 2)
        ' are right-aligned.
        With lvRegistos.Columns
            .Add("Estado/Verificação", 184, HorizontalAlignment.Left)
            For Each rowAux In dsAux.Tables(0).Rows
                .Add(campoNome(rowAux("campoSQL").ToString), 70, CType(IIf(CInt(rowAux("formatarTipo")) = 2, HorizontalAlignment.Right, HorizontalAlignment.Left), HorizontalAlignment))
            Next
        End With

        With estadoAux
            With .pbProgresso
                .Visible = True
                .Maximum = alLinhasAux.Count
                .Step = 1
                ' With no lines, the bar starts at 0.
                .Value = CInt(IIf(alLinhasAux.Count > 0, 1, 0))
            End With
            .lbEstado.Text = "A tratar registos"
            .lbEstado.Refresh()
        End With

        ' The target table is taken from the selected model and saved in lbTitulo.Tag, where
        ' btVerificar_Click and btImportar_Click read it back. Selecting a different model
        ' afterwards does not change the table they act on.
        Dim stTabelaAux As JanelasTipos = _
                CType(CType(lvModelos.SelectedItems(0), seguros.Quaritix.ListViewElemento).pIDs, ArmazemIDs.IDsModelos).pTabela

        lbTitulo.Text = "Registos para importar para a tabela " & Janelas.JanelasTiposDescricao(stTabelaAux)
        lbTitulo.Tag = stTabelaAux

        For inLinhaAux = 0 To alLinhasAux.Count - 1
            Dim alCamposAux As New ArrayList
            bAux = True

            chLinhaAux = CStr(alLinhasAux.Item(inLinhaAux)).ToCharArray
            ' With a separator, each line is split into fields once; without one, fields are cut
            ' from fixed positions of the line.
            If Not idModeloAux.pCaracterSeparador = "" Then _
                    stTextoAux = Split(alLinhasAux.Item(inLinhaAux).ToString, _
                    idModeloAux.pCaracterSeparador)

            Dim stTextoAux2 As String
            For Each rowAux In dsAux.Tables(0).Rows
                stTextoAux2 = ""
                inCharAux = -1
                ' A null caracterInicio or tamanho leaves -1, which the position checks treat as
                ' no value, so the field stays empty unless a default applies.
                If Not IsDBNull(rowAux("caracterInicio")) Then inCharAux = CInt(rowAux("caracterInicio"))
                inTamanhoAux = -1
                If Not IsDBNull(rowAux("tamanho")) Then inTamanhoAux = CInt(rowAux("tamanho"))
                If Not idModeloAux.pCaracterSeparador = "" Then
                    ' In separated mode, caracterInicio is the 1-based field number: with
                    ' separator ; the line A;B;C and caracterInicio 2 give B. A number beyond the
                    ' field count gives an empty value.
                    If stTextoAux.Length >= inCharAux And inCharAux > 0 Then
                        stTextoAux2 = stTextoAux(inCharAux - 1)
                    End If
                Else
                    'Extracção do campo
                    If inCharAux > 0 And inTamanhoAux > 0 Then
                        ' Fixed-width mode keeps a field only when it fits entirely. For a
                        ' 10-character line, start 8 and size 3 give characters 8 to 10 (10 + 1 >=
                        ' 11), while size 4 fails (11 < 12) and leaves the field empty.
                        If chLinhaAux.Length >= inCharAux And _
                                chLinhaAux.Length + 1 >= inCharAux + inTamanhoAux Then
                            stTextoAux2 = Mid(CStr(alLinhasAux.Item(inLinhaAux)), inCharAux, inTamanhoAux)
                        End If
                    End If
                End If

                ' A non-null condicao filters on the extracted text, compared exactly and before
                ' any default or formatting. One mismatch stops reading the fields and drops the
                ' whole line.
                If Not IsDBNull(rowAux("condicao")) Then
                    If rowAux("condicao").ToString <> stTextoAux2 Then
                        bAux = False
                        Exit For
                    End If
                End If

                'Valor por omissão
                If Not IsDBNull(rowAux("valor")) Then
                    ' A default replaces whatever was read, so a field can carry a fixed value on
                    ' every line.
                    stTextoAux2 = rowAux("valor").ToString
                End If

                'Vamos verificar os zeros à esquerda
                If CBool(rowAux("retirarZerosAntes")) = True Then
                    ' Drops leading zeros by keeping everything from the first other character:
                    ' 000123 has its first non-zero at index 3, and Right with 6 - 3 keeps 123. A
                    ' value made only of zeros never reaches the Right call and stays as it is.
                    Dim chAux() As Char = stTextoAux2.ToCharArray()
                    If stTextoAux2 <> "" Then
                        For inAux = 0 To chAux.Length - 1
                            If chAux(inAux) <> "0" Then
                                stTextoAux2 = Microsoft.VisualBasic.Right(stTextoAux2, stTextoAux2.Length - inAux)
                                Exit For
                            End If
                        Next
                    End If
                End If

                'Formatação dos campos
                If CInt(rowAux("formatarTipo")) = 1 Then
                    ' Dates are rebuilt as day, month and year joined by the culture's date
                    ' separator, and the parts are read at fixed offsets. With separators and a
                    ' 4-digit year, dd?mm?yyyy is read at positions 1, 4 and 7, while yyyy?mm?dd
                    ' takes the day at 9, the month at 6 and the year at 1. Values shorter than
                    ' the layout needs are left unchanged.
                    Dim stSeparadorAux As String = Application.CurrentCulture.DateTimeFormat.DateSeparator
                    If CBool(rowAux("comSeparador")) = True Then
                        If CBool(rowAux("ano4Digitos")) = True And stTextoAux2.Length >= 10 Then
                            If CBool(rowAux("anoNoFim")) = True Then
                                stTextoAux2 = Mid(stTextoAux2, 1, 2) & stSeparadorAux & _
                                            Mid(stTextoAux2, 4, 2) & stSeparadorAux & _
                                            Mid(stTextoAux2, 7, 4)
                            Else
                                stTextoAux2 = Mid(stTextoAux2, 9, 2) & stSeparadorAux & _
                                            Mid(stTextoAux2, 6, 2) & stSeparadorAux & _
                                            Mid(stTextoAux2, 1, 4)
                            End If
                        ElseIf CBool(rowAux("ano4Digitos")) = False And stTextoAux2.Length >= 8 Then
                            If CBool(rowAux("anoNoFim")) = True Then
                                stTextoAux2 = Mid(stTextoAux2, 1, 2) & stSeparadorAux & _
                                        Mid(stTextoAux2, 4, 2) & stSeparadorAux & _
                                        Mid(stTextoAux2, 7, 2)
                            Else
                                ' Two-digit year first: in yy?mm?dd the day is at 7, the month at
                                ' 4 and the year at 1.
                                stTextoAux2 = Mid(stTextoAux2, 7, 2) & stSeparadorAux & _
                                        Mid(stTextoAux2, 4, 2) & stSeparadorAux & _
                                        Mid(stTextoAux2, 1, 2)
                            End If
                        End If
                    Else 'Sem separador
                        ' Without separators the parts are contiguous. Four-digit layouts are
                        ' ddmmyyyy at 1, 3 and 5, or yyyymmdd with day at 7, month at 5 and year
                        ' at 1. Two-digit layouts are ddmmyy at 1, 3 and 5, or yymmdd at 5, 3 and
                        ' 1.
                        If CBool(rowAux("ano4Digitos")) = True And stTextoAux2.Length >= 8 Then
                            If CBool(rowAux("anoNoFim")) = True Then
                                stTextoAux2 = Mid(stTextoAux2, 1, 2) & stSeparadorAux & _
                                            Mid(stTextoAux2, 3, 2) & stSeparadorAux & _
                                            Mid(stTextoAux2, 5, 4)
                            Else
                                stTextoAux2 = Mid(stTextoAux2, 7, 2) & stSeparadorAux & _
                                            Mid(stTextoAux2, 5, 2) & stSeparadorAux & _
                                            Mid(stTextoAux2, 1, 4)
                            End If
                        ElseIf CBool(rowAux("ano4Digitos")) = False And stTextoAux2.Length >= 6 Then
                            If CBool(rowAux("anoNoFim")) = True Then
                                stTextoAux2 = Mid(stTextoAux2, 1, 2) & stSeparadorAux & _
                                        Mid(stTextoAux2, 3, 2) & stSeparadorAux & _
                                        Mid(stTextoAux2, 5, 2)
                            Else
                                stTextoAux2 = Mid(stTextoAux2, 5, 2) & stSeparadorAux & _
                                        Mid(stTextoAux2, 3, 2) & stSeparadorAux & _
                                        Mid(stTextoAux2, 1, 2)
                            End If
                        End If
                    End If
                ElseIf CInt(rowAux("formatarTipo")) = 2 Then
                    ' Numbers get the culture's decimal separator placed casasDecimais digits from
                    ' the right. With 2 decimals in a comma culture, 12345 becomes 123,45; with
                    ' comSeparador, the single character before the decimals is replaced instead,
                    ' so 123.45 also becomes 123,45. A value exactly as long as the decimals gets
                    ' a leading zero, so 45 becomes 0,45.
                    Dim stSeparadorDecimalAux As String = Application.CurrentCulture.NumberFormat.NumberDecimalSeparator
                    If Not IsDBNull(rowAux("casasDecimais")) Then inDecimais = CInt(rowAux("casasDecimais"))
                    If stTextoAux2.Length = inDecimais Then
                        stTextoAux2 = "0" & stSeparadorDecimalAux & stTextoAux2
                    ElseIf stTextoAux2.Length > inDecimais And inDecimais > 0 Then
                        If CBool(rowAux("comSeparador")) = True Then
                            stTextoAux2 = Microsoft.VisualBasic.Left(stTextoAux2, stTextoAux2.Length - inDecimais - 1) & stSeparadorDecimalAux & _
                                        Microsoft.VisualBasic.Right(stTextoAux2, inDecimais)
                        Else
                            stTextoAux2 = Microsoft.VisualBasic.Left(stTextoAux2, stTextoAux2.Length - inDecimais) & stSeparadorDecimalAux & _
                                        Microsoft.VisualBasic.Right(stTextoAux2, inDecimais)
                        End If
                    End If

                    'Corrigir valores 0,00
                    If IsNumeric(stTextoAux2) Then
                        ' A numeric value equal to zero becomes empty. Others are rewritten
                        ' through Double, which drops leading zeros and trailing decimal zeros, so
                        ' 0012,50 becomes 12,5 in a comma culture.
                        If CDbl(stTextoAux2) = 0 Then
                            stTextoAux2 = ""
                        Else
                            stTextoAux2 = CStr(CDbl(stTextoAux2))
                        End If
                    End If

                End If

                ' Each field becomes an Importacao carrying its column name, its final text, the
                ' record's table and the model's two search flags; the list order follows the
                ' field rows.
                alCamposAux.Add(New Importacao(rowAux("campoSQL").ToString, stTextoAux2, stTabelaAux, CBool(rowAux("procuraNoDono")), CBool(rowAux("procuraComNome"))))
            Next

            If bAux = True Then

                'Procurar por nomes antes de procurar por id's
                Dim imAux As Importacao
                ' Name lookup runs before the ID object is built, so IDEntidade already holds an
                ' entity ID when the object is created from the list.
                For Each imAux In alCamposAux
                    If imAux.pProcurarComNome = True And imAux.pCampo = "IDEntidade" Then
                        imAux.pValor = EncontraEntidadePorNome(alCamposAux)
                    End If
                Next

                ' Each table family builds its own ID object type. The verify and import handlers
                ' cast pIDs back by the same table, so these cases and theirs must stay in step.
                Select Case stTabelaAux
                    Case JanelasTipos.Premios, JanelasTipos.Estornos, JanelasTipos.Sinistros, JanelasTipos.Participacoes
                        ojAux = IDDocumento(alCamposAux, stTabelaAux)
                    Case JanelasTipos.Propostas, JanelasTipos.Apolices
                        ojAux = IDContratos(alCamposAux, stTabelaAux)
                    Case JanelasTipos.Entidades, JanelasTipos.Credores, JanelasTipos.Sinistrados
                        ojAux = IDEntidades(alCamposAux, stTabelaAux)
                    Case JanelasTipos.Ramos
                        ojAux = IDRamos(alCamposAux)
                End Select
                ' When no object could be built because keys were missing, the line is left out
                ' without a message.
                If Not IsNothing(ojAux) Then
                    For Each imAux In alCamposAux
                        ' For documents, an IDEntidade marked for lookup is replaced by the entity
                        ' of the matching policy.
                        If imAux.pProcurar = True And imAux.pCampo = "IDEntidade" And _
                                (stTabelaAux = JanelasTipos.Premios Or stTabelaAux = JanelasTipos.Estornos Or _
                                stTabelaAux = JanelasTipos.Sinistros Or stTabelaAux = JanelasTipos.Participacoes) Then
                            imAux.pValor = EncontraEntidade(ojAux)
                        End If
                    Next
                    ' The row keeps the ID object as pIDs. Its text fills the status column, and
                    ' the subitems follow the field order, matching the column headers.
                    Dim itAux As New seguros.Quaritix.ListViewElemento(ojAux, "Não verificado")
                    itAux.Checked = True

                    For Each imAux In alCamposAux
                        itAux.SubItems.Add(imAux.pValor)
                    Next

                    lvRegistos.Items.Add(itAux)
                End If
            End If

            ' Keeps the window responsive and lets the cancel button be pressed between lines.
            Application.DoEvents()

            With estadoAux
                .pbProgresso.PerformStep()
                .BringToFront()
                If .pCancelou = True Then estadoAux.Close() : Exit Sub
            End With
        Next

        estadoAux.Close()

        lbTitulo.Text = "Foram encontrados " & lvRegistos.Items.Count & " registos para importar para a tabela " & Janelas.JanelasTiposDescricao(stTabelaAux)

    End Sub

    ''' <summary>
    ''' Marks each checked row as already existing or ready to import by asking its ID object. All
    ''' rows share one command and one Consultar, on a connection kept open for the whole loop.
    ''' Existing rows are unchecked, so a later import skips them, and their count is shown at the
    ''' end. A cancel stops after the current row.
    ''' </summary>
    Private Sub btVerificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVerificar.Click
        If lvRegistos.CheckedItems.Count = 0 Then
            MessageBox.Show("Não seleccionou nenhum registo para verificar", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim bAux As Boolean
        Dim estadoAux As New seguros.Apoio.Estado
        With estadoAux
            With .btCancelar
                .Visible = True
            End With
            With .pbProgresso
                .Visible = True
                .Maximum = lvRegistos.CheckedItems.Count
                .Step = 1
                .Value = CInt(IIf(lvRegistos.CheckedItems.Count > 0, 1, 0))
            End With
            .Show("A verificar registos", False)
        End With

        If Not pLigacao.abrir Then Exit Sub

        Dim ct As New seguros.BD.Consultar

        Dim cmdUpdate As New SqlClient.SqlCommand("", pLigacao.conexao)
        Dim itLinha As seguros.Quaritix.ListViewElemento
        Dim inAux, inJaExistem As Integer

        ' The table saved when the file was opened decides which ID type each row's pIDs is cast
        ' to.
        Dim stTabelaAux As JanelasTipos = CType(lbTitulo.Tag, JanelasTipos)

        For Each itLinha In lvRegistos.CheckedItems
            bAux = False
            Select Case stTabelaAux
                Case JanelasTipos.Entidades
                    If CType(itLinha.pIDs, ArmazemIDs.IDsEntidades).mExiste(cmdUpdate, ct) = True Then
                        bAux = True
                    End If
                Case JanelasTipos.Credores
                    If CType(itLinha.pIDs, ArmazemIDs.IDsCredores).mExiste(cmdUpdate, ct) = True Then
                        bAux = True
                    End If
                Case JanelasTipos.Sinistrados
                    If CType(itLinha.pIDs, ArmazemIDs.IDsSinistrados).mExiste(cmdUpdate, ct) = True Then
                        bAux = True
                    End If
                Case JanelasTipos.Propostas
                    If CType(itLinha.pIDs, ArmazemIDs.IDsPropostas).mExiste(cmdUpdate, ct) = True Then
                        bAux = True
                    End If
                Case JanelasTipos.Apolices
                    If CType(itLinha.pIDs, ArmazemIDs.IDsApolices).mExiste(cmdUpdate, ct) = True Then
                        bAux = True
                    End If
                Case JanelasTipos.Premios
                    If CType(itLinha.pIDs, ArmazemIDs.IDsPremios).mExiste(cmdUpdate, ct) = True Then
                        bAux = True
                    End If
                Case JanelasTipos.Estornos
                    If CType(itLinha.pIDs, ArmazemIDs.IDsEstornos).mExiste(cmdUpdate, ct) = True Then
                        bAux = True
                    End If
                Case JanelasTipos.Sinistros
                    If CType(itLinha.pIDs, ArmazemIDs.IDsSinistros).mExiste(cmdUpdate, ct) = True Then
                        bAux = True
                    End If
                Case JanelasTipos.Participacoes
                    If CType(itLinha.pIDs, ArmazemIDs.IDsParticipacoes).mExiste(cmdUpdate, ct) = True Then
                        bAux = True
                    End If
                Case JanelasTipos.Ramos
                    If CType(itLinha.pIDs, ArmazemIDs.IDsRamos).mExiste(cmdUpdate, ct) = True Then
                        bAux = True
                    End If
            End Select
            If bAux = True Then
                itLinha.Text = "Já existe"
                inJaExistem += 1
                itLinha.Checked = False
            Else
                itLinha.Text = "Pronto a importar"
            End If

            ' The first row whose check reports an error closes the connection, shows the error
            ' and ends the whole verification.
            If ct.pSemErros = False Then
                pLigacao.fechar()
                estadoAux.Close()
                ct.mostraErro(True)
                Exit Sub
            End If

            Application.DoEvents()
            With estadoAux
                .pbProgresso.PerformStep()
                .BringToFront()
                If .pCancelou = True Then
                    pLigacao.fechar()
                    estadoAux.Close()
                    Exit Sub
                End If
            End With
        Next
        pLigacao.fechar()
        estadoAux.Close()

        If inJaExistem > 0 Then
            MessageBox.Show("Já existem: " & inJaExistem, AssemblyInfo.Title, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Imports every checked row. Rows that already exist are counted and skipped, the rest are
    ''' inserted through their ID object, and each row's text shows the result. Every processed row
    ''' is unchecked, so a second run only touches rows left checked. The run ends with a summary of
    ''' successes, failures and rows that already existed.
    ''' </summary>
    Private Sub btImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImportar.Click
        Dim inAux, inJaExistem, inInseridos, inErros As Integer
        Dim bAux, bErroRegistado, bErroRegistado2, bImportadoLinha, bExisteLinha As Boolean
        Dim stTabelaAux As JanelasTipos

        If lvRegistos.CheckedItems.Count = 0 Then
            MessageBox.Show("Não seleccionou nenhum registo para importar", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Without the licence for this module, the user may go on in demonstration mode, where
        ' only the first row of the list is checked and imported.
        If Not Funcoes._lcLicenca.mLerLicencaModulo(19, "i") Then
            If MessageBox.Show("Não tem permissões para executar este modulo. Contacte a Quaritix em www.quaritix.example" & vbNewLine & _
                    "No entanto, se continuar, irá ser seleccionado apenas o primeiro registo " & _
                    "da lista a titulo de demonstração. Quer continuar a importação?", _
                    AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then Exit Sub
            Dim itAux As ListViewItem
            For Each itAux In lvRegistos.Items
                itAux.Checked = False
            Next
            ' Row 0 is checked whether or not it was selected before.
            lvRegistos.Items(0).Checked = True
        End If

        Dim estadoAux As New seguros.Apoio.Estado
        With estadoAux
            With .btCancelar
                .Visible = True
            End With
            With .pbProgresso
                .Visible = True
                .Maximum = lvRegistos.CheckedItems.Count
                .Step = 1
                .Value = CInt(IIf(lvRegistos.CheckedItems.Count > 0, 1, 0))
            End With
            .Show("A importar registos", False)
        End With

        If Not pLigacao.abrir Then Exit Sub
        Dim ct As New seguros.BD.Consultar

        Dim cmdUpdate As New SqlClient.SqlCommand("", pLigacao.conexao)
        Dim itLinha As seguros.Quaritix.ListViewElemento

        stTabelaAux = CType(lbTitulo.Tag, JanelasTipos)

        For Each itLinha In lvRegistos.CheckedItems
            bExisteLinha = False
            bImportadoLinha = False
            Select Case stTabelaAux
                Case JanelasTipos.Entidades
                    If CType(itLinha.pIDs, ArmazemIDs.IDsEntidades).mExiste(cmdUpdate, ct) = True Then
                        bExisteLinha = True
                    ElseIf CType(itLinha.pIDs, ArmazemIDs.IDsEntidades).mImportar(cmdUpdate, ct) = True Then
                        bImportadoLinha = True
                    End If
                Case JanelasTipos.Credores
                    If CType(itLinha.pIDs, ArmazemIDs.IDsCredores).mExiste(cmdUpdate, ct) = True Then
                        bExisteLinha = True
                    ElseIf CType(itLinha.pIDs, ArmazemIDs.IDsCredores).mImportar(cmdUpdate, ct) = True Then
                        bImportadoLinha = True
                    End If
                Case JanelasTipos.Sinistrados
                    If CType(itLinha.pIDs, ArmazemIDs.IDsSinistrados).mExiste(cmdUpdate, ct) = True Then
                        bExisteLinha = True
                    ElseIf CType(itLinha.pIDs, ArmazemIDs.IDsSinistrados).mImportar(cmdUpdate, ct) = True Then
                        bImportadoLinha = True
                    End If
                Case JanelasTipos.Propostas
                    If CType(itLinha.pIDs, ArmazemIDs.IDsPropostas).mExiste(cmdUpdate, ct) = True Then
                        bExisteLinha = True
                    ElseIf CType(itLinha.pIDs, ArmazemIDs.IDsPropostas).mImportar(cmdUpdate, ct) = True Then
                        bImportadoLinha = True
                    End If
                Case JanelasTipos.Apolices
                    If CType(itLinha.pIDs, ArmazemIDs.IDsApolices).mExiste(cmdUpdate, ct) = True Then
                        bExisteLinha = True
                    ElseIf CType(itLinha.pIDs, ArmazemIDs.IDsApolices).mImportar(cmdUpdate, ct) = True Then
                        bImportadoLinha = True
                    End If
                Case JanelasTipos.Premios
                    If CType(itLinha.pIDs, ArmazemIDs.IDsPremios).mExiste(cmdUpdate, ct) = True Then
                        bExisteLinha = True
                    ElseIf CType(itLinha.pIDs, ArmazemIDs.IDsPremios).mImportar(cmdUpdate, ct) = True Then
                        bImportadoLinha = True
                    End If
                Case JanelasTipos.Estornos
                    If CType(itLinha.pIDs, ArmazemIDs.IDsEstornos).mExiste(cmdUpdate, ct) = True Then
                        bExisteLinha = True
                    ElseIf CType(itLinha.pIDs, ArmazemIDs.IDsEstornos).mImportar(cmdUpdate, ct) = True Then
                        bImportadoLinha = True
                    End If
                Case JanelasTipos.Sinistros
                    If CType(itLinha.pIDs, ArmazemIDs.IDsSinistros).mExiste(cmdUpdate, ct) = True Then
                        bExisteLinha = True
                    ElseIf CType(itLinha.pIDs, ArmazemIDs.IDsSinistros).mImportar(cmdUpdate, ct) = True Then
                        bImportadoLinha = True
                    End If
                Case JanelasTipos.Participacoes
                    If CType(itLinha.pIDs, ArmazemIDs.IDsParticipacoes).mExiste(cmdUpdate, ct) = True Then
                        bExisteLinha = True
                    ElseIf CType(itLinha.pIDs, ArmazemIDs.IDsParticipacoes).mImportar(cmdUpdate, ct) = True Then
                        bImportadoLinha = True
                    End If
                Case JanelasTipos.Ramos
                    If CType(itLinha.pIDs, ArmazemIDs.IDsRamos).mExiste(cmdUpdate, ct) = True Then
                        bExisteLinha = True
                    ElseIf CType(itLinha.pIDs, ArmazemIDs.IDsRamos).mImportar(cmdUpdate, ct) = True Then
                        bImportadoLinha = True
                    End If
            End Select

            If bExisteLinha = True Then
                itLinha.Text = "Já existe"
                inJaExistem += 1
            ElseIf bImportadoLinha = True Then
                itLinha.Text = "Importado com sucesso"
                inInseridos += 1
            Else
                ' A row that neither existed nor was imported shows the last error and exception
                ' text reported by Consultar.
                itLinha.Text = "Falha: " & ct.pUltimoErro & " " & ct.pUltimaExcepcao
                inErros += 1
            End If
            itLinha.Checked = False

            ' Only the first error stops to ask: the connection is closed and the status window
            ' hidden while the message shows. Answering Yes sets bErroRegistado, so later errors
            ' are only counted, and reopens the connection; No ends the import without the
            ' summary.
            If ct.pSemErros = False And bErroRegistado = False Then
                pLigacao.fechar()
                estadoAux.Hide()
                ct.mostraErro(True)

                If MessageBox.Show("Deseja continuar a importação até ao fim?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    bErroRegistado = True
                    estadoAux.Show()
                    estadoAux.BringToFront()
                    If Not pLigacao.abrir Then estadoAux.Close() : Exit Sub
                Else
                    Exit Sub
                End If
            End If

            ' Clears the error state after each row, so the next row's failure text and pSemErros
            ' check concern that row alone.
            ct.limparErro()

            Application.DoEvents()
            With estadoAux
                .pbProgresso.PerformStep()
                .BringToFront()
                If .pCancelou = True Then
                    pLigacao.fechar()
                    estadoAux.Close()
                    Exit Sub
                End If
            End With
        Next

        pLigacao.fechar()
        estadoAux.Close()
        MessageBox.Show("Resultado: " & vbNewLine & _
                "Sucessos: " & inInseridos & vbNewLine & _
                "Falhas: " & inErros & vbNewLine & _
                "Já existiam: " & inJaExistem, AssemblyInfo.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Index 0 checks every row, index 1 unchecks every row, and any other index inverts each row's
    ''' check.
    ''' </summary>
    Private Sub cbSeleccao_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSeleccao.SelectedIndexChanged
        Dim itAux As ListViewItem
        For Each itAux In lvRegistos.Items
            Select Case cbSeleccao.SelectedIndex
                Case 0
                    itAux.Checked = True
                Case 1
                    itAux.Checked = False
                Case Else
                    itAux.Checked = CBool(Not itAux.Checked)
            End Select
        Next
    End Sub

    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        ' Opens help at the importacao topic, with this form as owner.
        Funcoes.abrirAjuda(Me, "importacao")
    End Sub

End Class
End Namespace
