' Holds the five-part key of one participacoes record (agente, companhia, ramo, apólice,
' participação) and uses it to open the FichaParticipacao form or to prepare SQL on the
' participacoes table. The shared mFicha either reuses the form returned by formAberto or builds
' and shows a new one. The instance methods fill a caller's SqlCommand: mConfigurarApagar only
' sets up a DELETE, mExiste runs a COUNT through BD.Consultar, and mImportar inserts the
' pImportacao rows. The DELETE and the COUNT both filter on all five keys.
Imports System.Data.SqlClient


Namespace ArmazemIDs
Public Class IDsParticipacoes

    ''' <summary>
    ''' Key fields are assigned only in the constructor and are read-only afterwards, so each
    ''' instance keeps one fixed key.
    ''' </summary>
    Private _stIDAgente As String
    Private _stIDCompanhia As String
    Private _stIDApolice As String
    Private _stIDParticipacao As String
    Private _stIDRamo As String
    ''' <summary>
    ''' False unless the optional constructor argument is given; the code here only reads it back
    ''' through pDirecto.
    ''' </summary>
    Private _blDirecto As Boolean
    ''' <summary>
    ''' Nothing until the pImportacao setter assigns a list, and mImportar uses whatever list it
    ''' holds.
    ''' </summary>
    Private _alImportacao As ArrayList

    'inicializar
    Public Sub New(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, ByVal stIDApoliceAux As String, ByVal stIDRamoAux As String, ByVal stIDParticipacaoAux As String, Optional ByVal blDirectoAux As Boolean = False)
        ' Arguments arrive as agente, companhia, apólice, ramo, participação, which is not the
        ' order pIDs uses.
        _stIDAgente = stIDAgenteAux
        _stIDCompanhia = stIDCompanhiaAux
        _stIDApolice = stIDApoliceAux
        _stIDParticipacao = stIDParticipacaoAux
        _stIDRamo = stIDRamoAux
        _blDirecto = blDirectoAux
    End Sub

    'ID do Agente do participacao
    Public ReadOnly Property pIDAgente() As String
        Get
            Return _stIDAgente
        End Get
    End Property

    'ID do companhia do participacao
    Public ReadOnly Property pIDCompanhia() As String
        Get
            Return _stIDCompanhia
        End Get
    End Property

    'ID da apólice do participacao
    Public ReadOnly Property pIDApolice() As String
        Get
            Return _stIDApolice
        End Get
    End Property

    'ID do ramo
    Public ReadOnly Property pIDRamo() As String
        Get
            Return _stIDRamo
        End Get
    End Property

    'ID do participacao
    Public ReadOnly Property pIDParticipacao() As String
        Get
            Return _stIDParticipacao
        End Get
    End Property

    'directo
    Public ReadOnly Property pDirecto() As Boolean
        Get
            Return _blDirecto
        End Get
    End Property

    'todos os IDs
    Public ReadOnly Property pIDs() As String
        Get
            ' Joins the keys with "|" in agente, companhia, ramo, apólice, participação order:
            ' New("A1","C2","P3","R4","X5") gives "A1|C2|R4|P3|X5".
            Return _stIDAgente & "|" & _stIDCompanhia & "|" & _stIDRamo & "|" & _stIDApolice & "|" & _stIDParticipacao
        End Get
    End Property

    'importações
    Public Property pImportacao() As ArrayList
        Get
            Return _alImportacao
        End Get
        Set(ByVal alImportacaoAux As ArrayList)
            _alImportacao = alImportacaoAux
        End Set
    End Property

    'chamar a ficha
    Public Shared Sub mFicha(ByVal IDsAux As IDsParticipacoes, ByVal fmPrincipalAux As Principal, ByVal blForcarJanelaAux As Boolean)

        ' Without IDsAux, only the agent is filled (from Funcoes._stIDAgente), and the other keys
        ' are passed to the form as Nothing.
        Dim stIDAgente As String = Funcoes._stIDAgente 'valor por omissao
        Dim stIDCompanhia As String = Nothing
        Dim stIDRamo As String = Nothing
        Dim stIDApolice As String = Nothing
        Dim stIDParticipacao As String = Nothing
        Dim fsFicha As fichas.FichaParticipacao = Nothing
        If IDsAux IsNot Nothing Then
            stIDAgente = IDsAux.pIDAgente
            stIDCompanhia = IDsAux.pIDCompanhia
            stIDRamo = IDsAux.pIDRamo
            stIDApolice = IDsAux.pIDApolice
            stIDParticipacao = IDsAux.pIDParticipacao
        End If
        ' A non-Nothing result from formAberto sends control to the reuse branch; Nothing leads to
        ' building a new form.
        fsFicha = formAberto(fmPrincipalAux, JanelasTipos.FichaParticipacoes, blForcarJanelaAux)
        If fsFicha IsNot Nothing Then
            ' Only keys that differ are copied. If none differ, the form is just brought forward
            ' without calling mChamarFicha again.
            Dim blAlterado As Boolean = False
            With fsFicha
                If .pIDAgente <> stIDAgente Then
                    .pIDAgente = stIDAgente
                    blAlterado = True
                End If
                If .pIDCompanhia <> stIDCompanhia Then
                    .pIDCompanhia = stIDCompanhia
                    blAlterado = True
                End If
                If .pIDRamo <> stIDRamo Then
                    .pIDRamo = stIDRamo
                    blAlterado = True
                End If
                If .pIDApolice <> stIDApolice Then
                    .pIDApolice = stIDApolice
                    blAlterado = True
                End If
                If .pIDParticipacao <> stIDParticipacao Then
                    .pIDParticipacao = stIDParticipacao
                    blAlterado = True
                End If
                If blAlterado Then
                    ' After any key changed, pPrimeiraChamada is set and the form reloads. A
                    ' failed load disposes it and leaves before BringToFront.
                    .pPrimeiraChamada = True
                    If .mChamarFicha() = False Then
                        .Dispose()
                        Exit Sub
                    End If
                End If
                .BringToFront()
            End With
        Else
            fsFicha = New fichas.FichaParticipacao
            With fsFicha
                ' A new form joins the main MDI window and its pLigacao, and configuracoes gets
                ' the agent before the keys are set.
                .MdiParent = fmPrincipalAux
                .pJanela = JanelasTipos.FichaParticipacoes
                .pLigacao = fmPrincipalAux.pLigacao
                .configuracoes(stIDAgente)
                .pIDAgente = stIDAgente
                .pIDCompanhia = stIDCompanhia
                .pIDRamo = stIDRamo
                .pIDApolice = stIDApolice
                .pIDParticipacao = stIDParticipacao
                .pIncrementaID = False
                ' Novo and Confirmar both depend on the participacoesC permission; this form gets
                ' no Devolver or Cobrar settings.
                .btNovo.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.participacoesC)
                .btConfirmar.Enabled = _pmPermissoes.mPermissao(PermissoesTipos.participacoesC)
                ' A False result from mChamarFicha disposes the form before Show, so it never
                ' appears and the Dicas call is skipped.
                If .mChamarFicha() = False Then
                    .Dispose()
                    Exit Sub
                End If
                .Show()
            End With
            ' Runs only after a new form has loaded and been shown.
            Apoio.Dicas.mTexto(JanelasTipos.FichaParticipacoes)
        End If

    End Sub

    'configurar a ligação para apagar o registo da BD
    Public Sub mConfigurarApagar(ByVal scSQLAux As SqlCommand)
        ' Only builds the command; running it is left to the caller. Parameters are cleared so
        ' values from earlier use of the same SqlCommand are dropped. The WHERE ties the delete to
        ' the full five-part key.
        With scSQLAux
            .CommandText = "DELETE FROM participacoes WHERE (IDAgente = @PIDAgente) AND (IDParticipacao = @PIDParticipacao) AND (IDCompanhia = @PIDCompanhia) AND (IDApolice = @PIDApolice) AND (IDRamo = @PIDRamo)"
            With .Parameters
                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
                .Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
                .Add(criarParametro("PIDApolice", SqlDbType.NVarChar, _stIDApolice))
                .Add(criarParametro("PIDParticipacao", SqlDbType.NVarChar, _stIDParticipacao))
            End With
        End With
    End Sub

    'existe?
    Public Function mExiste(ByVal scSQLAux As SqlCommand, ByVal csConsultarAux As BD.Consultar) As Boolean
        ' The result starts as False, so an error reported through pSemErros makes the method
        ' return False rather than throw here.
        mExiste = Nothing
        With scSQLAux
            .CommandText = "SELECT COUNT(*) FROM participacoes WHERE (IDAgente = @PIDAgente) AND (IDParticipacao = @PIDParticipacao) AND (IDCompanhia = @PIDCompanhia) AND (IDApolice = @PIDApolice) AND (IDRamo = @PIDRamo)"
            With .Parameters
                .Clear()
                .Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
                .Add(criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
                .Add(criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
                .Add(criarParametro("PIDApolice", SqlDbType.NVarChar, _stIDApolice))
                .Add(criarParametro("PIDParticipacao", SqlDbType.NVarChar, _stIDParticipacao))
            End With
        End With
        Dim oResultadoAux As Object
        csConsultarAux.executarReader(scSQLAux, oResultadoAux)
        If csConsultarAux.pSemErros Then
            ' CInt turns the COUNT(*) result into a number: 2 or 1 gives True, and 0 gives False.
            Return CInt(oResultadoAux) > 0
        End If
    End Function

    'configuração para importar ALL
    Public Function mImportar(ByVal scSQLAux As SqlCommand, ByVal csConsultarAux As BD.Consultar) As Boolean
        ' The insert into participacoes is built by preparaInsertIDs from the pImportacao list,
        ' and the executarReader result is returned directly.
        preparaInsertIDs(scSQLAux, "participacoes", _alImportacao)
        Return csConsultarAux.executarReader(scSQLAux)
    End Function

End Class
End Namespace
