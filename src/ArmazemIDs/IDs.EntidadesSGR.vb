' Holds composite keys for rows in the companhias, apolices, propostas, ramos and recibos tables,
' with one class per table, and each key starts with the agent ID. The key parts are set once in
' the constructor and can only be read afterwards. Each class has a shared mFicha that opens a
' form for a key, or reuses an open one, as an MDI child of the main form. Each also has
' mConfigurarApagar, which loads a parameterised DELETE into a command the caller supplies. Every
' class except IDsCompanhias adds mExiste, which counts matching rows, and mImportar, which sends
' the pImportacao list to Funcoes.preparaInsertIDs and runs the result. Each method clears the
' command's parameters before adding its own, so one SqlCommand can be passed from call to call.
Namespace ArmazemIDs
''' <summary>
''' Key of a companhias row, made of the agent ID and the company ID. Unlike the other classes here,
''' it has no pImportacao, mExiste or mImportar.
''' </summary>
Public Class IDsCompanhias
    ' ---------------------------------
    ' Variáveis
    ' ---------------------------------
    Private _stIDAgente As String
    Private _stIDCompanhia As String

    ' ---------------------------------
    ' Construtor da Classe
    ' ---------------------------------
    Public Sub New(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String)
        ' Both parts are stored without any check, so Nothing or empty IDs go straight into pIDs
        ' and into the SQL parameters.
        _stIDAgente = stIDAgenteAux
        _stIDCompanhia = stIDCompanhiaAux
    End Sub

    ' ---------------------------------
    ' Propriedades
    ' ---------------------------------
    Public ReadOnly Property pIDAgente() As String
        Get
            Return _stIDAgente
        End Get
    End Property
    Public ReadOnly Property pIDCompanhia() As String
        Get
            Return _stIDCompanhia
        End Get
    End Property
    ''' <summary>
    ''' Joins the parts with "|": agent "A1" and company "C2" give "A1|C2". A Nothing part becomes
    ''' empty because &amp; treats Nothing as an empty string, so a Nothing company gives "A1|".
    ''' </summary>
    Public ReadOnly Property pIDs() As String
        Get
            Return _stIDAgente & "|" & _stIDCompanhia
        End Get
    End Property

    ' ---------------------------------
    ' Métodos Funcionais
    ' ---------------------------------
    Public Shared Sub mFicha(ByVal IDsAux As IDsCompanhias, ByVal fmPrincipalAux As Principal, ByVal blForcarJanelaAux As Boolean)
        ' When IDsAux is Nothing, the form opens for the agent in the shared Funcoes._stIDAgente
        ' and the company stays Nothing. Otherwise both parts come from IDsAux.
        Dim stIDAgente As String = Funcoes._stIDAgente
        Dim fmJanela As seguros.fichas.FichaCompanhia
        Dim stIDCompanhia As String = Nothing

        If (IDsAux IsNot Nothing) Then
            stIDAgente = IDsAux.pIDAgente
            stIDCompanhia = IDsAux.pIDCompanhia
        End If

        ' formAberto gets the window kind and blForcarJanelaAux. A non-Nothing result is treated
        ' as a form of this kind that is already open and is reused. Nothing leads to the Else
        ' branch, which builds a new form.
        fmJanela = CType(formAberto(fmPrincipalAux, JanelasTipos.FichaCompanhias, blForcarJanelaAux), seguros.fichas.FichaCompanhia)

        If (fmJanela IsNot Nothing) Then
            ' Only the key parts that differ are written to the reused form, and mChamarFicha runs
            ' only if at least one of them changed. With the same key, the form is just brought to
            ' the front and is not reloaded.
            Dim blAlterouDados As Boolean = False

            With fmJanela
                If (.pIDAgente <> stIDAgente) Then
                    .pIDAgente = stIDAgente
                    blAlterouDados = True
                End If
                If (.pIDCompanhia <> stIDCompanhia) Then
                    .pIDCompanhia = stIDCompanhia
                    blAlterouDados = True
                End If
                If (blAlterouDados) Then
                    ' pPrimeiraChamada is raised before the reload, so mChamarFicha on a reused
                    ' form runs with the flag set.
                    .pPrimeiraChamada = True
                    ' If the reload reports False, the reused form is disposed and the method
                    ' leaves without BringToFront.
                    If (Not .mChamarFicha()) Then
                        .Dispose()
                        Return
                    End If
                End If
                .BringToFront()
            End With
        Else
            ' In a new form, the MDI parent, the window kind and the main form's pLigacao are set
            ' before configuracoes. Both key parts are set before mChamarFicha, so the load runs
            ' with the parent, the connection and the key already in place.
            fmJanela = New seguros.fichas.FichaCompanhia
            With fmJanela
                .MdiParent = fmPrincipalAux
                .pJanela = JanelasTipos.FichaCompanhias
                .pLigacao = fmPrincipalAux.pLigacao
                Call .configuracoes()

                .pIDAgente = stIDAgente
                .pIDCompanhia = stIDCompanhia

                ' Every form that mFicha builds gets pIncrementaID set to False.
                .pIncrementaID = False

                ' btNovo and btConfirmar both depend on the one companhiasC permission, which is
                ' read from the shared _pmPermissoes.
                .btNovo.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.companhiasC)
                .btConfirmar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.companhiasC)

                ' A failed first load disposes the form before Show, so it never appears.
                ' Otherwise Show displays it inside fmPrincipalAux. This class never calls
                ' Dicas.mTexto.
                If (Not .mChamarFicha()) Then
                    .Dispose()
                    Return
                End If

                .Show()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Prepares a DELETE of the companhias row that matches both key parts, but does not run it;
    ''' the caller executes scSQLAux. Clearing the parameters first means nothing left from an
    ''' earlier use of the same command goes into this statement.
    ''' </summary>
    Public Sub mConfigurarApagar(ByVal scSQLAux As System.Data.SqlClient.SqlCommand)
        With scSQLAux
            .CommandText = "DELETE FROM companhias WHERE (companhias.IDCompanhia = @PIDCompanhia) AND (companhias.IDAgente = @PIDAgente)"

            With .Parameters
                .Clear()
                ' SqlClient binds parameters by name, so the order of the Add calls does not have
                ' to follow the order in the WHERE clause.
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
            End With
        End With
    End Sub
End Class
''' <summary>
''' Key of an apolices row, made of the agent, company, apolice and ramo IDs. It also carries
''' pImportacao, the list that mImportar hands on for insertion.
''' </summary>
Public Class IDsApolices
    ' ---------------------------------
    ' Variáveis
    ' ---------------------------------
    Private _stIDAgente As String
    Private _stIDCompanhia As String
    Private _stIDApolice As String
    Private _stIDRamo As String
    ''' <summary>
    ''' This is the only field that can change after construction. It stays Nothing until
    ''' pImportacao is assigned, and mImportar reads it.
    ''' </summary>
    Private _alImportacao As System.Collections.ArrayList

    ' ---------------------------------
    ' Construtor da Classe
    ' ---------------------------------
    Public Sub New(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, ByVal stIDApoliceAux As String, ByVal stIDRamoAux As String)
        ' The constructor takes the parts in the order agent, company, apolice, ramo. That order
        ' differs from pIDs, so callers that pass arguments by position must follow this one.
        _stIDAgente = stIDAgenteAux
        _stIDCompanhia = stIDCompanhiaAux
        _stIDApolice = stIDApoliceAux
        _stIDRamo = stIDRamoAux
    End Sub

    ' ---------------------------------
    ' Propriedades
    ' ---------------------------------
    Public ReadOnly Property pIDAgente() As String
        Get
            Return _stIDAgente
        End Get
    End Property
    Public ReadOnly Property pIDCompanhia() As String
        Get
            Return _stIDCompanhia
        End Get
    End Property
    Public ReadOnly Property pIDApolice() As String
        Get
            Return _stIDApolice
        End Get
    End Property
    Public ReadOnly Property pIDRamo() As String
        Get
            Return _stIDRamo
        End Get
    End Property
    Public ReadOnly Property pIDs() As String
        Get
            ' Ramo comes before apolice here: New("A", "C", "P", "R").pIDs gives "A|C|R|P".
            Return _stIDAgente & "|" & _stIDCompanhia & "|" & _stIDRamo & "|" & _stIDApolice
        End Get
    End Property
    ''' <summary>
    ''' Must be assigned before mImportar is called. The getter returns the same list object that
    ''' was set, not a copy.
    ''' </summary>
    Public Property pImportacao() As System.Collections.ArrayList
        Get
            Return _alImportacao
        End Get
        Set(ByVal value As System.Collections.ArrayList)
            _alImportacao = value
        End Set
    End Property

    ' ---------------------------------
    ' Métodos Funcionais
    ' ---------------------------------
    Public Shared Sub mFicha(ByVal IDsAux As IDsApolices, ByVal fmPrincipalAux As Principal, ByVal blForcarJanelaAux As Boolean)
        ' Same flow as IDsCompanhias.mFicha, but with four key parts. Without IDsAux, the form
        ' opens for the current agent and the other three parts stay Nothing.
        Dim stIDAgente As String = Funcoes._stIDAgente
        Dim stIDCompanhia As String = Nothing
        Dim stIDRamo As String = Nothing
        Dim stIDApolice As String = Nothing
        Dim fmJanela As seguros.fichas.FichaApolice

        If (IDsAux IsNot Nothing) Then
            stIDAgente = IDsAux.pIDAgente
            stIDCompanhia = IDsAux.pIDCompanhia
            stIDRamo = IDsAux.pIDRamo
            stIDApolice = IDsAux.pIDApolice
        End If

        ' A non-Nothing result from formAberto is cast to FichaApolice and reused. Nothing leads
        ' to building a new FichaApolice.
        fmJanela = CType(formAberto(fmPrincipalAux, JanelasTipos.FichaApolices, blForcarJanelaAux), seguros.fichas.FichaApolice)

        If (fmJanela IsNot Nothing) Then
            Dim blAlterouDados As Boolean = False

            With fmJanela
                If (.pIDAgente <> stIDAgente) Then
                    .pIDAgente = stIDAgente
                    blAlterouDados = True
                End If
                If (.pIDCompanhia <> stIDCompanhia) Then
                    .pIDCompanhia = stIDCompanhia
                    blAlterouDados = True
                End If
                If (.pIDRamo <> stIDRamo) Then
                    .pIDRamo = stIDRamo
                    blAlterouDados = True
                End If
                If (.pIDApolice <> stIDApolice) Then
                    .pIDApolice = stIDApolice
                    blAlterouDados = True
                End If
                ' A change in any of the four parts triggers one reload. pPrimeiraChamada is
                ' raised first, and a failed reload disposes the form.
                If (blAlterouDados) Then
                    .pPrimeiraChamada = True
                    If (Not .mChamarFicha()) Then
                        .Dispose()
                        Return
                    End If
                End If
                .BringToFront()
            End With
            ' The reuse branch leaves here, so the Dicas.mTexto call at the end runs only after a
            ' new form has been built and shown.
            Return
        Else
            fmJanela = New seguros.fichas.FichaApolice
            With fmJanela
                .MdiParent = fmPrincipalAux
                .pJanela = JanelasTipos.FichaApolices
                .pLigacao = fmPrincipalAux.pLigacao
                ' Here configuracoes receives the agent ID, and it runs before any key property of
                ' the form is set.
                Call .configuracoes(stIDAgente)

                .pIDAgente = stIDAgente
                .pIDCompanhia = stIDCompanhia
                .pIDRamo = stIDRamo
                .pIDApolice = stIDApolice

                .pIncrementaID = False

                ' btNovo and btConfirmar depend on apolicesC, while btRescindir depends on the
                ' separate devolucoesC permission.
                .btNovo.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.apolicesC)
                .btConfirmar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.apolicesC)
                .btRescindir.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.devolucoesC)

                ' A failed first load disposes the new form and returns, which skips both Show and
                ' Dicas.mTexto.
                If (Not .mChamarFicha()) Then
                    .Dispose()
                    Return
                End If

                .Show()
            End With
        End If

        ' Reached only when a new form has loaded and been shown.
        Call seguros.Apoio.Dicas.mTexto(JanelasTipos.FichaApolices)
    End Sub
    ''' <summary>
    ''' Loads a DELETE of the apolices row that matches all four key parts into scSQLAux, after
    ''' clearing the old parameters. The command is not run here.
    ''' </summary>
    Public Sub mConfigurarApagar(ByVal scSQLAux As System.Data.SqlClient.SqlCommand)
        With scSQLAux
            .CommandText = "DELETE FROM apolices WHERE (apolices.IDAgente = @PIDAgente) AND (apolices.IDApolice = @PIDApolice) AND (apolices.IDCompanhia = @PIDCompanhia) AND (apolices.IDRamo = @PIDRamo)"

            With .Parameters
                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
                .Add(criarParametro("PIDApolice", SqlDbType.NVarChar, _stIDApolice))
                .Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
            End With
        End With
    End Sub
    ''' <summary>
    ''' Counts the apolices rows that match all four key parts and returns True when the count is
    ''' above zero. If csConsultarAux reports errors through pSemErros, the result is False, the
    ''' same as for a missing row.
    ''' </summary>
    Public Function mExiste(ByVal scSQLAux As System.Data.SqlClient.SqlCommand, ByVal csConsultarAux As seguros.BD.Consultar) As Boolean
        Dim blExiste As Boolean
        Dim oResultado As Object

        With scSQLAux
            .CommandText = "SELECT COUNT(*) FROM apolices WHERE (apolices.IDAgente = @PIDAgente) AND (apolices.IDApolice = @PIDApolice) AND (apolices.IDCompanhia = @PIDCompanhia) AND (apolices.IDRamo = @PIDRamo)"

            With .Parameters
                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
                .Add(criarParametro("PIDApolice", SqlDbType.NVarChar, _stIDApolice))
                .Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
            End With

            ' The count is read from oResultado after this call. pSemErros is checked first, so
            ' CInt runs only after a query that reported no errors.
            Call csConsultarAux.executarReader(scSQLAux, oResultado)

            If (csConsultarAux.pSemErros) Then
                ' A count of 1 gives True and a count of 0 gives False.
                blExiste = CInt(oResultado) > 0
            Else
                ' blExiste still holds its default value False here.
                Return blExiste
            End If
        End With

        Return blExiste
    End Function
    ''' <summary>
    ''' Has Funcoes.preparaInsertIDs set up scSQLAux from the table name "apolices" and the
    ''' pImportacao list, then returns the Boolean from executarReader. None of this object's key
    ''' fields take part.
    ''' </summary>
    Public Function mImportar(ByVal scSQLAux As System.Data.SqlClient.SqlCommand, ByVal csConsultarAux As seguros.BD.Consultar) As Boolean
        Call Funcoes.preparaInsertIDs(scSQLAux, "apolices", _alImportacao)

        Return csConsultarAux.executarReader(scSQLAux)
    End Function
End Class
''' <summary>
''' Key of a propostas row, made of the agent, company, proposta and ramo IDs, plus a pImportacao
''' list for mImportar.
''' </summary>
Public Class IDsPropostas
    ' ---------------------------------
    ' Variáveis
    ' ---------------------------------
    Private _stIDAgente As String
    Private _stIDCompanhia As String
    Private _stIDProposta As String
    Private _stIDRamo As String
    Private _alImportacao As System.Collections.ArrayList

    ' ---------------------------------
    ' Construtor da Classe
    ' ---------------------------------
    Public Sub New(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, ByVal stIDPropostaAux As String, ByVal stIDRamoAux As String)
        ' The constructor order is agent, company, proposta, ramo, which is not the order that
        ' pIDs uses.
        _stIDAgente = stIDAgenteAux
        _stIDCompanhia = stIDCompanhiaAux
        _stIDProposta = stIDPropostaAux
        _stIDRamo = stIDRamoAux
    End Sub

    ' ---------------------------------
    ' Propriedades
    ' ---------------------------------
    Public ReadOnly Property pIDAgente() As String
        Get
            Return _stIDAgente
        End Get
    End Property
    Public ReadOnly Property pIDCompanhia() As String
        Get
            Return _stIDCompanhia
        End Get
    End Property
    Public ReadOnly Property pIDProposta() As String
        Get
            Return _stIDProposta
        End Get
    End Property
    Public ReadOnly Property pIDRamo() As String
        Get
            Return _stIDRamo
        End Get
    End Property
    Public ReadOnly Property pIDs() As String
        Get
            ' Ramo comes before proposta here: New("A", "C", "P", "R").pIDs gives "A|C|R|P".
            Return _stIDAgente & "|" & _stIDCompanhia & "|" & _stIDRamo & "|" & _stIDProposta
        End Get
    End Property
    Public Property pImportacao() As System.Collections.ArrayList
        Get
            Return _alImportacao
        End Get
        Set(ByVal value As System.Collections.ArrayList)
            _alImportacao = value
        End Set
    End Property

    ' ---------------------------------
    ' Métodos Funcionais
    ' ---------------------------------
    Public Shared Sub mFicha(ByVal IDsAux As IDsPropostas, ByVal fmPrincipalAux As Principal, ByVal blForcarJanelaAux As Boolean)
        ' Same open-or-reuse flow as the other mFicha methods. A missing IDsAux leaves company,
        ' ramo and proposta as Nothing, and the agent comes from Funcoes._stIDAgente.
        Dim stIDAgente As String = Funcoes._stIDAgente
        Dim stIDCompanhia As String = Nothing
        Dim stIDProposta As String = Nothing
        Dim stIDRamo As String = Nothing
        Dim fmJanela As seguros.fichas.FichaProposta

        If (IDsAux IsNot Nothing) Then
            stIDAgente = IDsAux.pIDAgente
            stIDCompanhia = IDsAux.pIDCompanhia
            stIDRamo = IDsAux.pIDRamo
            stIDProposta = IDsAux.pIDProposta
        End If

        ' A non-Nothing result from formAberto is treated as an open FichaProposta to reuse.
        fmJanela = CType(formAberto(fmPrincipalAux, JanelasTipos.FichaPropostas, blForcarJanelaAux), seguros.fichas.FichaProposta)

        If (fmJanela IsNot Nothing) Then
            Dim blAlterouDados As Boolean = False

            With fmJanela
                If (.pIDAgente <> stIDAgente) Then
                    .pIDAgente = stIDAgente
                    blAlterouDados = True
                End If
                If (.pIDCompanhia <> stIDCompanhia) Then
                    .pIDCompanhia = stIDCompanhia
                    blAlterouDados = True
                End If
                If (.pIDRamo <> stIDRamo) Then
                    .pIDRamo = stIDRamo
                    blAlterouDados = True
                End If
                If (.pIDProposta <> stIDProposta) Then
                    .pIDProposta = stIDProposta
                    blAlterouDados = True
                End If
                ' A difference in any of the four parts causes a single reload, with
                ' pPrimeiraChamada raised first. A failed reload disposes the form.
                If (blAlterouDados) Then
                    .pPrimeiraChamada = True
                    If (Not .mChamarFicha()) Then
                        .Dispose()
                        Return
                    End If
                End If
                .BringToFront()
            End With
            ' Early return from the reuse branch, so Dicas.mTexto is reached only for a new form.
            Return
        Else
            fmJanela = New seguros.fichas.FichaProposta
            With fmJanela
                .MdiParent = fmPrincipalAux
                .pJanela = JanelasTipos.FichaPropostas
                .pLigacao = fmPrincipalAux.pLigacao
                ' configuracoes takes the agent ID and runs before the key properties are set.
                Call .configuracoes(stIDAgente)

                .pIDAgente = stIDAgente
                .pIDCompanhia = stIDCompanhia
                .pIDRamo = stIDRamo
                .pIDProposta = stIDProposta

                .pIncrementaID = False

                ' Four buttons depend on three permissions. btNovo and btConfirmar use propostasC,
                ' btConverter uses apolicesC and btReprovar uses devolucoesC.
                .btNovo.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.propostasC)
                .btConfirmar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.propostasC)
                .btConverter.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.apolicesC)
                .btReprovar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.devolucoesC)

                ' A failed first load disposes the form before it is shown and skips Dicas.mTexto.
                If (Not .mChamarFicha()) Then
                    .Dispose()
                    Return
                End If

                .Show()
            End With
        End If

        ' Runs only after a new FichaProposta has loaded and been shown.
        Call seguros.Apoio.Dicas.mTexto(JanelasTipos.FichaPropostas)
    End Sub
    ''' <summary>
    ''' Prepares a DELETE of the propostas row that matches all four key parts, without running it.
    ''' </summary>
    Public Sub mConfigurarApagar(ByVal scSQLAux As System.Data.SqlClient.SqlCommand)
        With scSQLAux
            .CommandText = "DELETE FROM propostas WHERE (propostas.IDAgente = @PIDAgente) AND (propostas.IDProposta = @PIDProposta) AND (propostas.IDCompanhia = @PIDCompanhia) AND (propostas.IDRamo = @PIDRamo)"

            With .Parameters
                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
                .Add(criarParametro("PIDProposta", SqlDbType.NVarChar, _stIDProposta))
                .Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
            End With
        End With
    End Sub
    ''' <summary>
    ''' Returns True when at least one propostas row matches all four parts. A query that reports
    ''' errors through pSemErros returns False instead.
    ''' </summary>
    Public Function mExiste(ByVal scSQLAux As System.Data.SqlClient.SqlCommand, ByVal csConsultarAux As seguros.BD.Consultar) As Boolean
        Dim blExiste As Boolean
        Dim oResultado As Object

        With scSQLAux
            .CommandText = "SELECT COUNT(*) FROM propostas WHERE (propostas.IDAgente = @PIDAgente) AND (propostas.IDProposta = @PIDProposta) AND (propostas.IDCompanhia = @PIDCompanhia) AND (propostas.IDRamo = @PIDRamo)"

            With .Parameters
                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
                .Add(criarParametro("PIDProposta", SqlDbType.NVarChar, _stIDProposta))
                .Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
            End With

            Call csConsultarAux.executarReader(scSQLAux, oResultado)

            If (csConsultarAux.pSemErros) Then
                ' A count of 2 gives True, and a count of 0 gives False.
                blExiste = CInt(oResultado) > 0
            Else
                Return blExiste
            End If
        End With

        Return blExiste
    End Function
    ''' <summary>
    ''' Passes "propostas" and the pImportacao list to Funcoes.preparaInsertIDs, then returns
    ''' whether executarReader succeeded.
    ''' </summary>
    Public Function mImportar(ByVal scSQLAux As System.Data.SqlClient.SqlCommand, ByVal csConsultarAux As seguros.BD.Consultar) As Boolean
        Call Funcoes.preparaInsertIDs(scSQLAux, "propostas", _alImportacao)

        Return csConsultarAux.executarReader(scSQLAux)
    End Function
End Class
''' <summary>
''' Key of a ramos row, made of the agent, company and ramo IDs, plus a pImportacao list for
''' mImportar.
''' </summary>
Public Class IDsRamos
    ' ---------------------------------
    ' Variáveis
    ' ---------------------------------
    Private _stIDAgente As String
    Private _stIDCompanhia As String
    Private _stIDRamo As String
    Private _alImportacao As System.Collections.ArrayList

    ' ---------------------------------
    ' Construtor da Classe
    ' ---------------------------------
    Public Sub New(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, ByVal stIDRamoAux As String)
        ' Here the constructor order matches pIDs: agent, company, ramo.
        _stIDAgente = stIDAgenteAux
        _stIDCompanhia = stIDCompanhiaAux
        _stIDRamo = stIDRamoAux
    End Sub

    ' ---------------------------------
    ' Propriedades
    ' ---------------------------------
    Public ReadOnly Property pIDAgente() As String
        Get
            Return _stIDAgente
        End Get
    End Property
    Public ReadOnly Property pIDCompanhia() As String
        Get
            Return _stIDCompanhia
        End Get
    End Property
    Public ReadOnly Property pIDRamo() As String
        Get
            Return _stIDRamo
        End Get
    End Property
    Public ReadOnly Property pIDs() As String
        Get
            ' New("A", "C", "R").pIDs gives "A|C|R".
            Return _stIDAgente & "|" & _stIDCompanhia & "|" & _stIDRamo
        End Get
    End Property
    Public Property pImportacao() As System.Collections.ArrayList
        Get
            Return _alImportacao
        End Get
        Set(ByVal value As System.Collections.ArrayList)
            _alImportacao = value
        End Set
    End Property

    ' ---------------------------------
    ' Métodos Funcionais
    ' ---------------------------------
    Public Shared Sub mFicha(ByVal IDsAux As IDsRamos, ByVal fmPrincipalAux As Principal, ByVal blForcarJanelaAux As Boolean)
        ' Same flow as the other mFicha methods, with three key parts. Without IDsAux, the form
        ' opens for the current agent with company and ramo left as Nothing.
        Dim stIDAgente As String = Funcoes._stIDAgente
        Dim stIDCompanhia As String = Nothing
        Dim stIDRamo As String = Nothing
        Dim fmJanela As seguros.fichas.FichaRamo

        If (IDsAux IsNot Nothing) Then
            stIDAgente = IDsAux.pIDAgente
            stIDCompanhia = IDsAux.pIDCompanhia
            stIDRamo = IDsAux.pIDRamo
        End If

        fmJanela = CType(formAberto(fmPrincipalAux, JanelasTipos.FichaRamos, blForcarJanelaAux), seguros.fichas.FichaRamo)

        If (fmJanela IsNot Nothing) Then
            Dim blAlterouDados As Boolean = False

            With fmJanela
                If (.pIDAgente <> stIDAgente) Then
                    .pIDAgente = stIDAgente
                    blAlterouDados = True
                End If
                If (.pIDCompanhia <> stIDCompanhia) Then
                    .pIDCompanhia = stIDCompanhia
                    blAlterouDados = True
                End If
                If (.pIDRamo <> stIDRamo) Then
                    .pIDRamo = stIDRamo
                    blAlterouDados = True
                End If
                ' A reload runs only if one of the three parts changed. An unchanged reused form
                ' is only brought to the front.
                If (blAlterouDados) Then
                    .pPrimeiraChamada = True
                    If (Not .mChamarFicha()) Then
                        .Dispose()
                        Return
                    End If
                End If
                .BringToFront()
            End With
            ' Returning here keeps Dicas.mTexto for new forms only.
            Return
        Else
            fmJanela = New seguros.fichas.FichaRamo
            With fmJanela
                .MdiParent = fmPrincipalAux
                .pJanela = JanelasTipos.FichaRamos
                .pLigacao = fmPrincipalAux.pLigacao
                ' configuracoes receives the agent ID before the key properties are assigned.
                Call .configuracoes(stIDAgente)

                .pIDAgente = stIDAgente
                .pIDCompanhia = stIDCompanhia
                .pIDRamo = stIDRamo

                .pIncrementaID = False

                ' btNovo and btConfirmar both depend on ramosC alone.
                .btNovo.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.ramosC)
                .btConfirmar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.ramosC)

                ' A failed first load disposes the form, so it is never shown.
                If (Not .mChamarFicha()) Then
                    .Dispose()
                    Return
                End If

                .Show()
            End With
        End If

        ' Reached only after a new FichaRamo has been shown.
        Call seguros.Apoio.Dicas.mTexto(JanelasTipos.FichaRamos)
    End Sub
    ''' <summary>
    ''' Prepares a DELETE of the ramos row that matches agent, company and ramo, and leaves running
    ''' it to the caller.
    ''' </summary>
    Public Sub mConfigurarApagar(ByVal scSQLAux As System.Data.SqlClient.SqlCommand)
        With scSQLAux
            .CommandText = "DELETE FROM ramos WHERE (ramos.IDAgente = @PIDAgente) AND (ramos.IDCompanhia = @PIDCompanhia) AND (ramos.IDRamo = @PIDRamo)"

            With .Parameters
                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
                .Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
            End With
        End With
    End Sub
    ''' <summary>
    ''' Counts the ramos rows for the three key parts. True means a count above zero, and an error
    ''' reported through pSemErros gives False.
    ''' </summary>
    Public Function mExiste(ByVal scSQLAux As System.Data.SqlClient.SqlCommand, ByVal csConsultarAux As seguros.BD.Consultar) As Boolean
        Dim blExiste As Boolean
        Dim oResultado As Object

        With scSQLAux
            ' The columns here have no table prefix and the conditions come in a different order
            ' from the DELETE. Because they are joined with AND, the order does not change which
            ' rows match.
            .CommandText = "SELECT COUNT(*) FROM ramos WHERE (IDAgente = @PIDAgente) AND (IDRamo = @PIDRamo) AND (IDCompanhia = @PIDCompanhia)"

            With .Parameters
                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
                .Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
            End With

            Call csConsultarAux.executarReader(scSQLAux, oResultado)

            If (csConsultarAux.pSemErros) Then
                blExiste = CInt(oResultado) > 0
            Else
                Return blExiste
            End If
        End With

        Return blExiste
    End Function
    ''' <summary>
    ''' Passes "ramos" and the pImportacao list to Funcoes.preparaInsertIDs, then returns the
    ''' Boolean from executarReader.
    ''' </summary>
    Public Function mImportar(ByVal scSQLAux As System.Data.SqlClient.SqlCommand, ByVal csConsultarAux As seguros.BD.Consultar) As Boolean
        Call Funcoes.preparaInsertIDs(scSQLAux, "ramos", _alImportacao)

        Return csConsultarAux.executarReader(scSQLAux)
    End Function
End Class
''' <summary>
''' Key of a recibos row, made of the agent, company, apolice, ramo and premio IDs. It also holds a
''' direct flag and a pImportacao list.
''' </summary>
Public Class IDsPremios
    ' ---------------------------------
    ' Variáveis
    ' ---------------------------------
    Private _stIDAgente As String
    Private _stIDCompanhia As String
    Private _stIDApolice As String
    Private _stIDPremio As String
    Private _stIDRamo As String
    ''' <summary>
    ''' Set from an optional constructor argument that defaults to False, and exposed only through
    ''' pDirecto. No method in this class reads it.
    ''' </summary>
    Private _blDirecto As Boolean
    Private _alImportacao As System.Collections.ArrayList

    ' ---------------------------------
    ' Construtor da Classe
    ' ---------------------------------
    Public Sub New(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, ByVal stIDApoliceAux As String, ByVal stIDRamoAux As String, ByVal stIDPremioAux As String, Optional ByVal blDirectoAux As Boolean = False)
        ' The constructor order is agent, company, apolice, ramo, premio, which differs from the
        ' pIDs order.
        _stIDAgente = stIDAgenteAux
        _stIDCompanhia = stIDCompanhiaAux
        _stIDApolice = stIDApoliceAux
        _stIDPremio = stIDPremioAux
        _stIDRamo = stIDRamoAux
        _blDirecto = blDirectoAux
    End Sub

    ' ---------------------------------
    ' Propriedades
    ' ---------------------------------
    Public ReadOnly Property pIDAgente() As String
        Get
            Return _stIDAgente
        End Get
    End Property
    Public ReadOnly Property pIDCompanhia() As String
        Get
            Return _stIDCompanhia
        End Get
    End Property
    Public ReadOnly Property pIDApolice() As String
        Get
            Return _stIDApolice
        End Get
    End Property
    Public ReadOnly Property pIDRamo() As String
        Get
            Return _stIDRamo
        End Get
    End Property
    Public ReadOnly Property pIDPremio() As String
        Get
            Return _stIDPremio
        End Get
    End Property
    Public ReadOnly Property pDirecto() As Boolean
        Get
            Return _blDirecto
        End Get
    End Property
    Public ReadOnly Property pIDs() As String
        Get
            ' Ramo comes before apolice here: New("A", "C", "P", "R", "X").pIDs gives "A|C|R|P|X".
            Return _stIDAgente & "|" & _stIDCompanhia & "|" & _stIDRamo & "|" & _stIDApolice & "|" & _stIDPremio
        End Get
    End Property
    Public Property pImportacao() As System.Collections.ArrayList
        Get
            Return _alImportacao
        End Get
        Set(ByVal value As System.Collections.ArrayList)
            _alImportacao = value
        End Set
    End Property

    ' ---------------------------------
    ' Métodos Funcionais
    ' ---------------------------------
    Public Shared Sub mFicha(ByVal IDsAux As IDsPremios, ByVal fmPrincipalAux As Principal, ByVal blForcarJanelaAux As Boolean)
        ' Same open-or-reuse flow as the other mFicha methods, with five parts. The premio ID
        ' travels in stIDRecibo and goes to the form's pIDRecibo. pDirecto is not passed to the
        ' form.
        Dim stIDAgente As String = Funcoes._stIDAgente
        Dim stIDCompanhia As String = Nothing, stIDRamo As String = Nothing, stIDApolice As String = Nothing, stIDRecibo As String = Nothing
        Dim fmJanela As seguros.fichas.FichaPremio

        If (IDsAux IsNot Nothing) Then
            stIDAgente = IDsAux.pIDAgente
            stIDCompanhia = IDsAux.pIDCompanhia
            stIDRamo = IDsAux.pIDRamo
            stIDApolice = IDsAux.pIDApolice
            stIDRecibo = IDsAux.pIDPremio
        End If

        ' A non-Nothing result from formAberto is treated as an open FichaPremio to reuse.
        fmJanela = CType(formAberto(fmPrincipalAux, JanelasTipos.FichaPremios, blForcarJanelaAux), seguros.fichas.FichaPremio)

        If (fmJanela IsNot Nothing) Then
            Dim blAlterouDados As Boolean = False

            With fmJanela
                If (.pIDAgente <> stIDAgente) Then
                    .pIDAgente = stIDAgente
                    blAlterouDados = True
                End If
                If (.pIDCompanhia <> stIDCompanhia) Then
                    .pIDCompanhia = stIDCompanhia
                    blAlterouDados = True
                End If
                If (.pIDRamo <> stIDRamo) Then
                    .pIDRamo = stIDRamo
                    blAlterouDados = True
                End If
                If (.pIDApolice <> stIDApolice) Then
                    .pIDApolice = stIDApolice
                    blAlterouDados = True
                End If
                ' The form stores the premio ID as pIDRecibo, so that is the property compared and
                ' updated here.
                If (.pIDRecibo <> stIDRecibo) Then
                    .pIDRecibo = stIDRecibo
                    blAlterouDados = True
                End If
                ' A change in any of the five parts leads to one reload with pPrimeiraChamada
                ' raised. A failed reload disposes the form.
                If (blAlterouDados) Then
                    .pPrimeiraChamada = True
                    If (Not .mChamarFicha()) Then
                        .Dispose()
                        Return
                    End If
                End If
                .BringToFront()
            End With
            ' Early return from the reuse branch, so Dicas.mTexto is left for new forms only.
            Return
        Else
            fmJanela = New seguros.fichas.FichaPremio
            With fmJanela
                .MdiParent = fmPrincipalAux
                .pJanela = JanelasTipos.FichaPremios
                .pLigacao = fmPrincipalAux.pLigacao
                ' configuracoes receives the agent ID before the five key properties are assigned.
                Call .configuracoes(stIDAgente)

                .pIDAgente = stIDAgente
                .pIDCompanhia = stIDCompanhia
                .pIDRamo = stIDRamo
                .pIDApolice = stIDApolice
                .pIDRecibo = stIDRecibo

                .pIncrementaID = False

                ' btNovo and btConfirmar use premiosC, btDevolver uses devolucoesC and btCobrar
                ' uses cobrancasC.
                .btNovo.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.premiosC)
                .btConfirmar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.premiosC)
                .btDevolver.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.devolucoesC)
                .btCobrar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.cobrancasC)

                ' A failed first load disposes the form and returns, which skips Show and
                ' Dicas.mTexto.
                If (Not .mChamarFicha()) Then
                    .Dispose()
                    Return
                End If

                .Show()
            End With
        End If

        ' Runs only after a new FichaPremio has been shown.
        Call seguros.Apoio.Dicas.mTexto(JanelasTipos.FichaPremios)
    End Sub
    ''' <summary>
    ''' Prepares a DELETE in the recibos table for all five key parts. The PIDRecibo parameter takes
    ''' its value from _stIDPremio.
    ''' </summary>
    Public Sub mConfigurarApagar(ByVal scSQLAux As System.Data.SqlClient.SqlCommand)
        With scSQLAux
            .CommandText = "DELETE FROM recibos WHERE (recibos.IDAgente = @PIDAgente) AND (recibos.IDRecibo = @PIDRecibo) AND (recibos.IDCompanhia = @PIDCompanhia) AND (recibos.IDApolice = @PIDApolice) AND (recibos.IDRamo = @PIDRamo)"

            With .Parameters
                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
                .Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
                .Add(criarParametro("PIDApolice", SqlDbType.NVarChar, _stIDApolice))
                .Add(criarParametro("PIDRecibo", SqlDbType.NVarChar, _stIDPremio))
            End With
        End With
    End Sub
    ''' <summary>
    ''' Counts the recibos rows that match all five key parts, with the premio ID bound as
    ''' PIDRecibo. The result is True for a count above zero and False when pSemErros reports an
    ''' error.
    ''' </summary>
    Public Function mExiste(ByVal scSQLAux As System.Data.SqlClient.SqlCommand, ByVal csConsultarAux As seguros.BD.Consultar) As Boolean
        Dim blExiste As Boolean
        Dim oResultado As Object

        With scSQLAux
            .CommandText = "SELECT COUNT(*) FROM recibos WHERE (recibos.IDAgente = @PIDAgente) AND (recibos.IDRecibo = @PIDRecibo) AND (recibos.IDCompanhia = @PIDCompanhia) AND (recibos.IDApolice = @PIDApolice) AND (recibos.IDRamo = @PIDRamo)"

            With .Parameters
                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
                .Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
                .Add(criarParametro("PIDApolice", SqlDbType.NVarChar, _stIDApolice))
                .Add(criarParametro("PIDRecibo", SqlDbType.NVarChar, _stIDPremio))
            End With

            Call csConsultarAux.executarReader(scSQLAux, oResultado)

            If (csConsultarAux.pSemErros) Then
                ' A count of 1 gives True, and 0 gives False.
                blExiste = CInt(oResultado) > 0
            Else
                Return blExiste
            End If
        End With

        Return blExiste
    End Function
    ''' <summary>
    ''' Passes "recibos", not a table named after this class, together with the pImportacao list to
    ''' Funcoes.preparaInsertIDs. It then returns the Boolean from executarReader.
    ''' </summary>
    Public Function mImportar(ByVal scSQLAux As System.Data.SqlClient.SqlCommand, ByVal csConsultarAux As seguros.BD.Consultar) As Boolean
        Call Funcoes.preparaInsertIDs(scSQLAux, "recibos", _alImportacao)

        Return csConsultarAux.executarReader(scSQLAux)
    End Function
End Class
End Namespace
