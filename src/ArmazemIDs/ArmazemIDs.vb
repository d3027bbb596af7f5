' Four key holders, each carrying the composite key of one kind of record, with a pIDs property
' that joins the key parts with "|" into one text. The shared mFicha methods take such a key, or
' Nothing for a blank form, and either reuse the MDI child returned by formAberto or build,
' configure and show a new child form. A reused form is reloaded through mChamarFicha only when
' some key part differs from what it already holds. A failed load disposes the form in both paths.
' The mConfigurarApagar instance methods fill a SqlCommand supplied by the caller with a DELETE
' and its parameters taken from the stored key, and do not execute it.
Namespace ArmazemIDs
''' <summary>
''' Key of one collection row: agent, company, policy, ramo and document code as text, plus the
''' numeric collection number. The key is set only in the constructor and exposed read-only.
''' </summary>
Public Class IDsCobrancasRecibos
    Private _stIDAgente As String
    Private _stIDCompanhia As String
    Private _stIDApolice As String
    Private _stIDCodigo As String
    Private _lgIDCobranca As Long

    Private _stIDRamo As String

    ''' <summary>
    ''' The parameter order (agent, company, apolice, ramo, codigo, cobranca) differs from the order
    ''' pIDs uses, where ramo comes before apolice, so pass the arguments by this signature.
    ''' </summary>
    Public Sub New(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, _
                    ByVal stIDApoliceAux As String, ByVal stIDRamoAux As String, _
                    ByVal stIDCodigoAux As String, _
                    ByVal lgIDCobrancaAux As Long)
        _stIDAgente = stIDAgenteAux
        _stIDCompanhia = stIDCompanhiaAux
        _stIDApolice = stIDApoliceAux
        _stIDCodigo = stIDCodigoAux
        _stIDRamo = stIDRamoAux
        _lgIDCobranca = lgIDCobrancaAux
    End Sub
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
    Public ReadOnly Property pIDCodigo() As String
        Get
            Return _stIDCodigo
        End Get
    End Property
    Public ReadOnly Property pIDCobranca() As Long
        Get
            Return _lgIDCobranca
        End Get
    End Property

    ''' <summary>
    ''' Parts are joined in the order agent|company|ramo|apolice|codigo|cobranca. For example,
    ''' New("A1","C2","P3","R4","D5",7) gives "A1|C2|R4|P3|D5|7". VB's &amp; turns Nothing strings
    ''' into empty text, so a key with every string left as Nothing and a number of zero gives
    ''' "|||||0".
    ''' </summary>
    Public ReadOnly Property pIDs() As String
        Get
            Return _stIDAgente & "|" & _stIDCompanhia & "|" & _stIDRamo & "|" & _stIDApolice & "|" & _stIDCodigo & "|" & _lgIDCobranca
        End Get
    End Property
    ''' <summary>
    ''' Opens or refreshes the Cobrar form for one collection key. jtJanelaAux picks the document
    ''' kind shown in cbDocumento and the view permission for btFicha. The two optional texts are
    ''' handed to the form as display names and are never compared.
    ''' </summary>
    Public Shared Sub mFicha(ByVal IDsAux As seguros.ArmazemIDs.IDsCobrancasRecibos, _
                                ByVal fmPrincipalAux As seguros.Principal, _
                                ByVal jtJanelaAux As seguros.JanelasTipos, _
                                    ByVal blForcarJanelaAux As Boolean, _
                                Optional ByVal stCompanhiaValor2Aux As String = "", _
                                Optional ByVal stRamoValor2Aux As String = "")
        Dim frForm As seguros.fichas.Cobrar
        Dim blTemPermissao As Boolean = False
        Dim inIndiceInicializar As Integer

        ' The mapping is CobrancaPremios to index 0, CobrancaEstornos to 1 and CobrancaSinistros
        ' to 2. Each index must exist in cbDocumento's items, because it is assigned to
        ' SelectedIndex below.
        Select Case jtJanelaAux
            Case seguros.JanelasTipos.CobrancaPremios
                inIndiceInicializar = 0
                blTemPermissao = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.premiosV)

            Case seguros.JanelasTipos.CobrancaEstornos
                inIndiceInicializar = 1
                blTemPermissao = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.estornosV)

            Case seguros.JanelasTipos.CobrancaSinistros
                inIndiceInicializar = 2
                blTemPermissao = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.sinistrosV)

            ' Any other window type returns at once, without opening or touching a form.
            Case Else
                Exit Sub

        End Select
        ' These defaults stand when IDsAux is Nothing: the agent from Funcoes._stIDAgente, Nothing
        ' for the text parts and 0 for the collection number, which makes the form open without a
        ' chosen record.
        Dim lgIDCobranca As Long
        Dim stIDAgente As String = seguros.Funcoes._stIDAgente
        Dim stIDCompanhia As String
        Dim stIDApolice As String, stIDRamo As String, stIDCodigo As String

        stIDCompanhia = Nothing
        stIDRamo = Nothing
        stIDApolice = Nothing
        lgIDCobranca = 0
        stIDCodigo = Nothing

        If Not IDsAux Is Nothing Then
            stIDAgente = IDsAux.pIDAgente
            stIDCompanhia = IDsAux.pIDCompanhia
            stIDRamo = IDsAux.pIDRamo
            stIDApolice = IDsAux.pIDApolice
            lgIDCobranca = IDsAux.pIDCobranca
            stIDCodigo = IDsAux.pIDCodigo
        End If

        ' blForcarJanelaAux is passed on unchanged. A non-Nothing result is used as the open
        ' Cobrar form to reuse. Nothing leads to the new-form branch.
        frForm = seguros.Funcoes.formAberto(fmPrincipalAux, JanelasTipos.FichaCobrar, blForcarJanelaAux)

        If Not frForm Is Nothing Then
            Dim blChamarFicha As Boolean = False

            With frForm

                ' The document kind is set on every call, even when no key part changes and no
                ' reload follows.
                .cbDocumento.SelectedIndex = inIndiceInicializar

                ' Each key part is copied into the form only when it differs, and any difference
                ' marks a reload. VB string <> treats Nothing and "" as equal, so a form holding
                ' "" is not reloaded for a Nothing part.
                If .pIDAgente <> stIDAgente Then
                    .pIDAgente = stIDAgente
                    blChamarFicha = True
                End If

                If .pIDCompanhia <> stIDCompanhia Then
                    .pIDCompanhia = stIDCompanhia
                    blChamarFicha = True
                End If

                If .pIDRamo <> stIDRamo Then
                    .pIDRamo = stIDRamo
                    blChamarFicha = True
                End If

                If .pIDApolice <> stIDApolice Then
                    .pIDApolice = stIDApolice
                    blChamarFicha = True
                End If

                If .pIDCodigo <> stIDCodigo Then
                    .pIDCodigo = stIDCodigo
                    blChamarFicha = True
                End If

                If .pIDCobranca <> lgIDCobranca Then
                    .pIDCobranca = lgIDCobranca
                    blChamarFicha = True
                End If

                ' Display names are overwritten on every call, whether or not a reload happens.
                .pNomeCompanhia = stCompanhiaValor2Aux
                .pNomeRamo = stRamoValor2Aux

                ' pPrimeiraChamada is raised and the bar-code box is cleared before the reload. If
                ' mChamarFicha returns False, the existing window is disposed and BringToFront is
                ' skipped.
                If blChamarFicha Then
                    .pPrimeiraChamada = True
                    .txCodBarras.Text = String.Empty
                    If Not .mChamarFicha() Then
                        .Dispose()
                        Exit Sub
                    End If
                End If

                .BringToFront()

            End With

        Else

            ' New-form path. The MDI parent, window type and connection are assigned before
            ' configuracoes is called, and configuracoes runs before the combo index and the key
            ' are set.
            frForm = New seguros.fichas.Cobrar()

            With frForm
                .MdiParent = fmPrincipalAux
                .pJanela = JanelasTipos.FichaCobrar
                .pLigacao = fmPrincipalAux.pLigacao

                .configuracoes(stIDAgente)

                .cbDocumento.SelectedIndex = inIndiceInicializar

                .pIDAgente = stIDAgente
                .pIDCompanhia = stIDCompanhia
                .pIDRamo = stIDRamo
                .pIDApolice = stIDApolice
                .pIDCodigo = stIDCodigo
                .pIDCobranca = lgIDCobranca

                .pPrimeiraChamada = True

                ' Both btNovo and btConfirmar depend on cobrancasC. btFicha depends on the view
                ' permission chosen by the Select above. These states are set only for a new form,
                ' so a reused form keeps the states it was created with.
                .btNovo.Enabled = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.cobrancasC)
                .btConfirmar.Enabled = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.cobrancasC)
                .btFicha.Enabled = blTemPermissao

                .pNomeCompanhia = stCompanhiaValor2Aux
                .pNomeRamo = stRamoValor2Aux

                ' The form is shown only after a successful load. mRefrescaCbIDCobranca runs after
                ' Show, and a failed load disposes the form before it is ever shown.
                If Not .mChamarFicha() Then
                    .Dispose()
                    Exit Sub
                End If

                .Show()
                .mRefrescaCbIDCobranca()
            End With

            ' The tip text is requested only when a new form was created.
            seguros.Apoio.Dicas.mTexto(seguros.JanelasTipos.FichaCobrar)
        End If

    End Sub

    ''' <summary>
    ''' Prepares, but does not run, a DELETE of this collection row in the table that matches the
    ''' window type. Any other window type leaves CommandText as the caller had it, while the
    ''' parameters are still replaced.
    ''' </summary>
    Public Sub mConfigurarApagar(ByVal scSQLAux As SqlClient.SqlCommand, ByVal jtJanelaAux As JanelasTipos)

        Select Case jtJanelaAux
            Case Is = seguros.JanelasTipos.CobrancaPremios
                ' In each statement, @PIDDoc is matched against the document column of that table
                ' (IDRecibo, IDEstorno or IDSinistro), so _stIDCodigo must hold that document's
                ' code.
                scSQLAux.CommandText = "DELETE FROM recibosCobrancas WHERE (IDAgente = @PIDAgente) AND (IDRecibo = @PIDDoc) AND (IDRamo = @PIDRamo) AND (IDApolice = @PIDApolice) AND (IDCompanhia = @PIDCompanhia) AND (IDCobranca = @PIDCobranca)"
            Case JanelasTipos.CobrancaEstornos
                scSQLAux.CommandText = "DELETE FROM estornosCobrancas WHERE (IDAgente = @PIDAgente) AND (IDEstorno = @PIDDoc) AND (IDRamo = @PIDRamo) AND (IDApolice = @PIDApolice) AND (IDCompanhia = @PIDCompanhia) AND (IDCobranca = @PIDCobranca)"
            Case JanelasTipos.CobrancaSinistros
                scSQLAux.CommandText = "DELETE FROM sinistrosCobrancas WHERE (IDAgente = @PIDAgente) AND (IDSinistro = @PIDDoc) AND (IDRamo = @PIDRamo) AND (IDApolice = @PIDApolice) AND (IDCompanhia = @PIDCompanhia) AND (IDCobranca = @PIDCobranca)"
        End Select

        ' Existing parameters are cleared first so the command can be reused. All six parameters
        ' are added for every table, and they bind by name, so their order here does not matter.
        ' The collection number goes in as BigInt to fit the Long field.
        With scSQLAux.Parameters
            .Clear()
            .Add(seguros.Funcoes.criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
            .Add(seguros.Funcoes.criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
            .Add(seguros.Funcoes.criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
            .Add(seguros.Funcoes.criarParametro("PIDApolice", SqlDbType.NVarChar, _stIDApolice))
            .Add(seguros.Funcoes.criarParametro("PIDDoc", SqlDbType.NVarChar, _stIDCodigo))
            .Add(seguros.Funcoes.criarParametro("PIDCobranca", SqlDbType.BigInt, _lgIDCobranca))
        End With
    End Sub
End Class

''' <summary>
''' Key of one return row: agent, company, policy, ramo and document code, all as text and read-only
''' after construction.
''' </summary>
Public Class IDsDevolucoes
    Private _stIDAgente As String
    Private _stIDCompanhia As String
    Private _stIDApolice As String
    Private _stIDCodigo As String

    Private _stIDRamo As String

    ''' <summary>
    ''' As in IDsCobrancasRecibos, apolice comes before ramo in the parameter order but after it in
    ''' pIDs.
    ''' </summary>
    Public Sub New(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, _
                    ByVal stIDApoliceAux As String, ByVal stIDRamoAux As String, _
                    ByVal stIDCodigoAux As String)
        _stIDAgente = stIDAgenteAux
        _stIDCompanhia = stIDCompanhiaAux
        _stIDApolice = stIDApoliceAux
        _stIDCodigo = stIDCodigoAux
        _stIDRamo = stIDRamoAux

    End Sub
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
    Public ReadOnly Property pIDCodigo() As String
        Get
            Return _stIDCodigo
        End Get
    End Property


    ''' <summary>
    ''' The order is agent|company|ramo|apolice|codigo. For example, New("A","C","P","R","D") gives
    ''' "A|C|R|P|D".
    ''' </summary>
    Public ReadOnly Property pIDs() As String
        Get
            Return _stIDAgente & "|" & _stIDCompanhia & "|" & _stIDRamo & "|" & _stIDApolice & "|" & _stIDCodigo
        End Get
    End Property

    ''' <summary>
    ''' Opens or refreshes the Devolver form for one return key, with the same reuse-or-create flow
    ''' as the collection version. There is no collection number, no bar-code clearing and no combo
    ''' refresh after Show.
    ''' </summary>
    Public Shared Sub mFicha(ByVal IDsAux As seguros.ArmazemIDs.IDsDevolucoes, _
                                ByVal fmPrincipalAux As seguros.Principal, _
                                ByVal jtJanelaAux As seguros.JanelasTipos, _
                                    ByVal blForcarJanelaAux As Boolean, _
                                Optional ByVal stCompanhiaValor2Aux As String = "", _
                                Optional ByVal stRamoValor2Aux As String = "")
        Dim frForm As seguros.fichas.Devolver
        Dim blTemPermissao As Boolean = False
        Dim inIndiceInicializar As Integer

        ' Five window types map to cbDocumento indexes 0 to 4 (propostas, apolices, premios,
        ' estornos, sinistros), each with its own view permission for btFicha. Any other type
        ' returns without acting.
        Select Case jtJanelaAux
            Case seguros.JanelasTipos.DevolucoesPropostas

                inIndiceInicializar = 0
                blTemPermissao = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.propostasV)

            Case seguros.JanelasTipos.DevolucoesApolices

                inIndiceInicializar = 1
                blTemPermissao = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.apolicesV)

            Case seguros.JanelasTipos.DevolucoesPremios

                inIndiceInicializar = 2
                blTemPermissao = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.premiosV)

            Case seguros.JanelasTipos.DevolucoesEstornos

                inIndiceInicializar = 3
                blTemPermissao = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.estornosV)

            Case seguros.JanelasTipos.DevolvucoesSinistros

                inIndiceInicializar = 4
                blTemPermissao = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.sinistrosV)

            Case Else
                Exit Sub


        End Select
        ' These defaults are used for a Nothing key: the current agent from Funcoes and Nothing
        ' for every other part.
        Dim stIDAgente As String = seguros.Funcoes._stIDAgente
        Dim stIDCompanhia As String
        Dim stIDApolice As String, stIDRamo As String, stIDCodigo As String

        stIDCompanhia = Nothing
        stIDRamo = Nothing
        stIDApolice = Nothing
        stIDCodigo = Nothing

        If Not IDsAux Is Nothing Then
            stIDAgente = IDsAux.pIDAgente
            stIDCompanhia = IDsAux.pIDCompanhia
            stIDRamo = IDsAux.pIDRamo
            stIDApolice = IDsAux.pIDApolice
            stIDCodigo = IDsAux.pIDCodigo
        End If

        ' The form type asked for is FichaDevolver. A reused form has its document kind reset on
        ' every call, before the keys are compared.
        frForm = seguros.Funcoes.formAberto(fmPrincipalAux, JanelasTipos.FichaDevolver, blForcarJanelaAux)

        If Not frForm Is Nothing Then
            Dim blChamarFicha As Boolean = False

            With frForm

                .cbDocumento.SelectedIndex = inIndiceInicializar

                ' Any differing part triggers one reload further down. Nothing and "" compare as
                ' equal here.
                If .pIDAgente <> stIDAgente Then
                    .pIDAgente = stIDAgente
                    blChamarFicha = True
                End If

                If .pIDCompanhia <> stIDCompanhia Then
                    .pIDCompanhia = stIDCompanhia
                    blChamarFicha = True
                End If

                If .pIDRamo <> stIDRamo Then
                    .pIDRamo = stIDRamo
                    blChamarFicha = True
                End If

                If .pIDApolice <> stIDApolice Then
                    .pIDApolice = stIDApolice
                    blChamarFicha = True
                End If

                If .pIDCodigo <> stIDCodigo Then
                    .pIDCodigo = stIDCodigo
                    blChamarFicha = True
                End If


                .pNomeCompanhia = stCompanhiaValor2Aux
                .pNomeRamo = stRamoValor2Aux

                ' A failed reload disposes the reused window and returns before BringToFront.
                If blChamarFicha Then
                    .pPrimeiraChamada = True
                    If Not .mChamarFicha() Then
                        .Dispose()
                        Exit Sub
                    End If

                End If

                .BringToFront()

            End With

        Else

            ' New form: the setup order matches the collection path. configuracoes runs after the
            ' connection is assigned, and the keys and combo index are set afterwards.
            frForm = New seguros.fichas.Devolver()

            With frForm

                .MdiParent = fmPrincipalAux
                .pJanela = JanelasTipos.FichaDevolver
                .pLigacao = fmPrincipalAux.pLigacao

                .configuracoes(stIDAgente)
                .cbDocumento.SelectedIndex = inIndiceInicializar

                .pIDAgente = stIDAgente
                .pIDCompanhia = stIDCompanhia
                .pIDRamo = stIDRamo
                .pIDApolice = stIDApolice
                .pIDCodigo = stIDCodigo

                .pPrimeiraChamada = True

                ' btNovo and btConfirmar both need devolucoesC. btFicha uses the permission chosen
                ' for the document kind.
                .btNovo.Enabled = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.devolucoesC)
                .btConfirmar.Enabled = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.devolucoesC)
                .btFicha.Enabled = blTemPermissao

                .pNomeCompanhia = stCompanhiaValor2Aux
                .pNomeRamo = stRamoValor2Aux

                ' The form is shown only if the first load succeeds. Otherwise it is disposed
                ' unseen, and no tip text is requested.
                If Not .mChamarFicha() Then
                    .Dispose()
                    Exit Sub
                End If

                .Show()

            End With

            seguros.Apoio.Dicas.mTexto(JanelasTipos.FichaDevolver)
        End If

    End Sub

    Public Sub mConfigurarApagar(ByVal scSQLAux As SqlClient.SqlCommand, ByVal jtJanelaAux As JanelasTipos)
        Select Case jtJanelaAux
            Case seguros.JanelasTipos.DevolucoesPropostas
                scSQLAux.CommandText = "DELETE FROM propostasReprovacoes WHERE (IDAgente =@PIDAgente) AND (IDCompanhia =@PIDCompanhia) AND (IDProposta =@PIDDoc) AND (IDRamo =@PIDRamo)"
            Case seguros.JanelasTipos.DevolucoesApolices
                scSQLAux.CommandText = "DELETE FROM apolicesRescisoes WHERE (IDAgente =@PIDAgente) AND (IDCompanhia =@PIDCompanhia) AND (IDApolice =@PIDDoc) AND (IDRamo =@PIDRamo)"
            Case seguros.JanelasTipos.DevolucoesPremios
                scSQLAux.CommandText = "DELETE FROM recibosDevolucoes WHERE (IDAgente =@PIDAgente) AND (IDCompanhia =@PIDCompanhia) AND (IDRecibo =@PIDDoc) AND (IDRamo =@PIDRamo) AND (IDApolice =@PIDApolice)"
            Case seguros.JanelasTipos.DevolucoesEstornos
                scSQLAux.CommandText = "DELETE FROM estornosDevolucoes WHERE (IDAgente =@PIDAgente) AND (IDCompanhia =@PIDCompanhia) AND (IDEstorno =@PIDDoc) AND (IDRamo =@PIDRamo) AND (IDApolice =@PIDApolice)"
            Case seguros.JanelasTipos.DevolvucoesSinistros
                scSQLAux.CommandText = "DELETE FROM sinistrosDevolucoes WHERE (IDAgente =@PIDAgente) AND (IDCompanhia =@PIDCompanhia) AND (IDSinistro =@PIDDoc) AND (IDRamo =@PIDRamo) AND (IDApolice =@PIDApolice)"
        End Select

        ' Agent, company and ramo are always bound. The policy parameter is added only for the
        ' three kinds whose SQL names @PIDApolice.
        With scSQLAux.Parameters
            .Clear()
            .Add(seguros.Funcoes.criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
            .Add(seguros.Funcoes.criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
            .Add(seguros.Funcoes.criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))

            ' For example, with DevolucoesApolices the command gets PIDAgente, PIDCompanhia,
            ' PIDRamo and PIDDoc. _stIDCodigo is then matched against IDApolice, and _stIDApolice
            ' is not used.
            If jtJanelaAux <> seguros.JanelasTipos.DevolucoesApolices And jtJanelaAux <> seguros.JanelasTipos.DevolucoesPropostas Then
                .Add(seguros.Funcoes.criarParametro("PIDApolice", SqlDbType.NVarChar, _stIDApolice))
            End If

            .Add(seguros.Funcoes.criarParametro("PIDDoc", SqlDbType.NVarChar, _stIDCodigo))

        End With
    End Sub
End Class

''' <summary>
''' Key of one proposal approval: agent, company, ramo and proposal, all as text.
''' </summary>
Public Class IDsAprovacoes
    Private _stIDAgente As String
    Private _stIDCompanhia As String
    Private _stIDProposta As String

    Private _stIDRamo As String

    ''' <summary>
    ''' Here the parameter order (agent, company, ramo, proposta) matches the order pIDs uses.
    ''' </summary>
    Public Sub New(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, ByVal stIDRamoAux As String, ByVal stIDPropostaAux As String)
        _stIDAgente = stIDAgenteAux
        _stIDCompanhia = stIDCompanhiaAux
        _stIDRamo = stIDRamoAux
        _stIDProposta = stIDPropostaAux
    End Sub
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

    ''' <summary>
    ''' For example, New("A","C","R","P") gives "A|C|R|P".
    ''' </summary>
    Public ReadOnly Property pIDs() As String
        Get
            Return _stIDAgente & "|" & _stIDCompanhia & "|" & _stIDRamo & "|" & _stIDProposta
        End Get
    End Property
    ''' <summary>
    ''' Opens or refreshes the Aprovar form. It takes no window type, so there is no document combo
    ''' and btFicha always follows propostasV.
    ''' </summary>
    Public Shared Sub mFicha(ByVal IDsAux As seguros.ArmazemIDs.IDsAprovacoes, _
                                ByVal fmPrincipalAux As seguros.Principal, _
                                ByVal blForcarJanelaAux As Boolean, _
                                Optional ByVal stCompanhiaValor2Aux As String = "", _
                                Optional ByVal stRamoValor2Aux As String = "")
        Dim frForm As seguros.fichas.Aprovar
        Dim stIDAgente As String = seguros.Funcoes._stIDAgente
        Dim stIDCompanhia As String = Nothing, stIDRamo As String = Nothing, stIDProposta As String = Nothing

        If Not IDsAux Is Nothing Then
            stIDAgente = IDsAux.pIDAgente
            stIDCompanhia = IDsAux.pIDCompanhia
            stIDRamo = IDsAux.pIDRamo
            stIDProposta = IDsAux.pIDProposta
        End If

        ' A reused form is reloaded only when one of the four key parts differs, and a failed
        ' reload disposes it.
        frForm = seguros.Funcoes.formAberto(fmPrincipalAux, JanelasTipos.FichaAprovarProposta, blForcarJanelaAux)

        If Not frForm Is Nothing Then
            Dim blChamarFicha As Boolean = False

            With frForm

                If .pIDAgente <> stIDAgente Then
                    .pIDAgente = stIDAgente
                    blChamarFicha = True
                End If
                If .pIDCompanhia <> stIDCompanhia Then
                    .pIDCompanhia = stIDCompanhia
                    blChamarFicha = True
                End If
                If .pIDRamo <> stIDRamo Then
                    .pIDRamo = stIDRamo
                    blChamarFicha = True
                End If
                If .pIDProposta <> stIDProposta Then
                    .pIDProposta = stIDProposta
                    blChamarFicha = True
                End If

                .pNomeCompanhia = stCompanhiaValor2Aux
                .pNomeRamo = stRamoValor2Aux

                If blChamarFicha Then
                    .pPrimeiraChamada = True
                    If Not .mChamarFicha() Then
                        .Dispose()
                        Exit Sub
                    End If
                End If

                .BringToFront()

            End With

        Else

            ' New form path: the setup order matches the other mFicha methods.
            frForm = New seguros.fichas.Aprovar()

            With frForm
                .MdiParent = fmPrincipalAux
                .pJanela = JanelasTipos.FichaAprovarProposta
                .pLigacao = fmPrincipalAux.pLigacao

                .configuracoes(stIDAgente)

                .pIDAgente = stIDAgente
                .pIDCompanhia = stIDCompanhia
                .pIDRamo = stIDRamo
                .pIDProposta = stIDProposta

                .pPrimeiraChamada = True

                ' btNovo and btConfirmar are tied to apolicesC, while btFicha is tied to
                ' propostasV.
                .btNovo.Enabled = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.apolicesC)
                .btConfirmar.Enabled = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.apolicesC)
                .btFicha.Enabled = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.propostasV)

                .pNomeCompanhia = stCompanhiaValor2Aux
                .pNomeRamo = stRamoValor2Aux

                ' Show happens only after mChamarFicha succeeds, and the tip text is requested
                ' only on this path.
                If Not .mChamarFicha() Then
                    .Dispose()
                    Exit Sub
                End If



                .Show()


            End With

            seguros.Apoio.Dicas.mTexto(JanelasTipos.FichaAprovarProposta)
        End If


    End Sub

    ''' <summary>
    ''' The command always targets propostasAprovacoes and gets exactly four parameters. No window
    ''' type is needed because there is only one table.
    ''' </summary>
    Public Sub mConfigurarApagar(ByVal scSQLAux As SqlClient.SqlCommand)
        scSQLAux.CommandText = "DELETE FROM propostasAprovacoes WHERE (IDAgente =@PIDAgente) AND (IDCompanhia =@PIDCompanhia) AND (IDProposta =@PIDProposta) AND (IDRamo =@PIDRamo)"

        With scSQLAux.Parameters
            .Clear()
            .Add(seguros.Funcoes.criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
            .Add(seguros.Funcoes.criarParametro("PIDCompanhia", SqlDbType.NVarChar, _stIDCompanhia))
            .Add(seguros.Funcoes.criarParametro("PIDRamo", SqlDbType.NVarChar, _stIDRamo))
            .Add(seguros.Funcoes.criarParametro("PIDProposta", SqlDbType.NVarChar, _stIDProposta))

        End With
    End Sub
End Class

''' <summary>
''' Key of one settlement: agent and company as text, a numeric settlement number, and a flag that
''' separates the "Directos" and "Normais" sets.
''' </summary>
Public Class IDsPrestacoes
    Private _stIDAgente As String
    Private _stIDCompanhia As String
    Private _lgIDPrestacao As Long
    Private _blDirectos As Boolean


    Public Sub New(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, ByVal lgIDPrestacaoAux As Long, ByVal blDirectosAux As Boolean)
        _stIDAgente = stIDAgenteAux
        _stIDCompanhia = stIDCompanhiaAux
        _lgIDPrestacao = lgIDPrestacaoAux
        _blDirectos = blDirectosAux
    End Sub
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
    Public ReadOnly Property pIDPrestacao() As Long
        Get
            Return _lgIDPrestacao
        End Get
    End Property
    Public ReadOnly Property pDirectos() As Boolean
        Get
            Return _blDirectos
        End Get
    End Property

    ''' <summary>
    ''' IIf turns the flag into "Directos" or "Normais". For example, New("A","C",12,True) gives
    ''' "A|C|12|Directos".
    ''' </summary>
    Public ReadOnly Property pIDs() As String
        Get
            Return _stIDAgente & "|" & _stIDCompanhia & "|" & _lgIDPrestacao & "|" & IIf(_blDirectos, "Directos", "Normais")
        End Get
    End Property
    ''' <summary>
    ''' Builds a record-selection formula in Crystal Reports field syntax. Single quotes in the text
    ''' parts are doubled so that they stay inside the quoted literal. For example, agent "O'B",
    ''' company "C1", number 12 and flag False give {prestacao.IDAgente} = 'O''B' AND
    ''' {prestacao.IDCompanhia} = 'C1' AND {prestacao.IDPrestacao} = 12 AND {prestacao.directos} =
    ''' 0.
    ''' </summary>
    Public ReadOnly Property pWhereCrystal() As String
        Get
            Return "{prestacao.IDAgente} = '" & Replace(_stIDAgente, "'", "''") & "'" & _
                   " AND {prestacao.IDCompanhia} = '" & Replace(_stIDCompanhia, "'", "''") & "'" & _
                   " AND {prestacao.IDPrestacao} = " & _lgIDPrestacao & _
                   " AND {prestacao.directos} = " & IIf(_blDirectos, 1, 0)
        End Get
    End Property
    ''' <summary>
    ''' Each call returns a new list of the four fields, in the same order as pWhereCrystal and
    ''' without braces, so callers may change it freely.
    ''' </summary>
    Public ReadOnly Property pCamposNoWhere() As ArrayList
        Get
            Dim alCampos As New ArrayList()
            With alCampos
                .Add("prestacao.IDAgente")
                .Add("prestacao.IDCompanhia")
                .Add("prestacao.IDPrestacao")
                .Add("prestacao.directos")
            End With

            Return alCampos
        End Get
    End Property

    ''' <summary>
    ''' Opens or refreshes the FichaPrestacao form. It takes no display names and has no btFicha
    ''' setup.
    ''' </summary>
    Public Shared Sub mFicha(ByVal IDsAux As seguros.ArmazemIDs.IDsPrestacoes, _
                              ByVal fmPrincipalAux As seguros.Principal, _
                              ByVal blForcarJanelaAux As Boolean)

        Dim frForm As seguros.fichas.FichaPrestacao
        Dim stIDAgente As String = seguros.Funcoes._stIDAgente
        Dim stIDCompanhia As String = Nothing
        Dim lgIDPrestacao As Long = 0
        Dim blDirectos As Boolean = False
        ' Without a key, the form opens for the current agent with no company, number 0 and the
        ' flag set to False.
        If Not IDsAux Is Nothing Then
            stIDAgente = IDsAux.pIDAgente
            stIDCompanhia = IDsAux.pIDCompanhia
            lgIDPrestacao = IDsAux.pIDPrestacao
            blDirectos = IDsAux.pDirectos
        End If

        frForm = seguros.Funcoes.formAberto(fmPrincipalAux, JanelasTipos.FichaPrestacoes, blForcarJanelaAux)

        If Not frForm Is Nothing Then
            Dim blChamarFicha As Boolean = False

            With frForm

                ' All four parts, including the Boolean flag, are compared one by one, and any
                ' change forces a single reload.
                If .pIDAgente <> stIDAgente Then
                    .pIDAgente = stIDAgente
                    blChamarFicha = True
                End If

                If .pIDCompanhia <> stIDCompanhia Then
                    .pIDCompanhia = stIDCompanhia
                    blChamarFicha = True
                End If
                If .pIDPrestacao <> lgIDPrestacao Then
                    .pIDPrestacao = lgIDPrestacao
                    blChamarFicha = True
                End If
                If .pDirectos <> blDirectos Then
                    .pDirectos = blDirectos
                    blChamarFicha = True
                End If

                ' A failed reload disposes the already open window and returns without bringing it
                ' forward.
                If blChamarFicha Then
                    .pPrimeiraChamada = True
                    If Not .mChamarFicha() Then
                        .Dispose()
                        Exit Sub
                    End If
                End If

                .BringToFront()

            End With

        Else

            ' New form path, following the same order as the other mFicha methods.
            frForm = New seguros.fichas.FichaPrestacao()

            With frForm
                .MdiParent = fmPrincipalAux
                .pJanela = JanelasTipos.FichaPrestacoes
                .pLigacao = fmPrincipalAux.pLigacao
                .configuracoes(stIDAgente)

                .pIDAgente = stIDAgente
                .pIDCompanhia = stIDCompanhia
                .pIDPrestacao = lgIDPrestacao
                .pDirectos = blDirectos

                ' pIncrementaID is set to False only when the form is created, and only after the
                ' key has been assigned.
                .pIncrementaID = False

                ' btNovo and btConfirmar both depend on prestacoesC.
                .btNovo.Enabled = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.prestacoesC)
                .btConfirmar.Enabled = seguros.Funcoes._pmPermissoes.mPermissao(seguros.PermissoesTipos.prestacoesC)

                ' The form is shown only if the initial load succeeds. Otherwise it is disposed
                ' without a tip text.
                If Not .mChamarFicha() Then
                    .Dispose()
                    Exit Sub
                End If

                .Show()

            End With

            seguros.Apoio.Dicas.mTexto(JanelasTipos.FichaPrestacoes)
        End If


    End Sub


End Class
End Namespace
