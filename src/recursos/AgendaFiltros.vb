' Runs the saved filters flagged as alarms on a timer and keeps, in a table, each filter that
' currently matches at least one record together with its match count. The constructor reads the
' interval and start state from the registry and hooks the timer's Tick to mRelogio, which calls
' mRefrescaAgenda while execution is enabled. That method loads the alarm filters, rebuilds the
' filter definition whenever the window type changes and counts matches with a COUNT(*) query; it
' then shows a notice form and refreshes the agenda form. Failures are kept in three error strings
' that pSemErros and mostraErro read. Shared helpers create the instance on a pool thread and open
' the agenda window.
Imports seguros.Apoio
Namespace recursos
Public Class AgendaFiltros

#Region " Campos "

    ''' <summary>
    ''' Tick calls mRelogio; the Interval is set only through pIntervalo, in milliseconds.
    ''' </summary>
    Private _tmRelogio As New Timer
    ''' <summary>
    ''' Holds the connection string checked in the constructor; mRefrescaAgenda copies it into a
    ''' fresh BD.Ligacao on each run.
    ''' </summary>
    Private _lgLigacao As New BD.Ligacao
    ''' <summary>
    ''' Results of the last run: one row per alarm filter with a positive count. It is emptied on
    ''' every failure, so it never holds partial results.
    ''' </summary>
    Private _dtFiltros As New DataTable
    ''' <summary>
    ''' Cleared by connection or listing failures; while False, each tick does nothing until
    ''' pExecutarAgenda sets it back.
    ''' </summary>
    Private _blExecutarAgenda As Boolean = True
    Private _blMostrarAviso As Boolean = True
    Private _itIntervalo As Integer = 30
    ''' <summary>
    ''' An empty _stUltimoErro means no pending error; every place that sets or clears it sets the
    ''' type and exception strings along with it.
    ''' </summary>
    Private _stUltimoErro As String = ""
    Private _stUltimoErroTipo As String = ""
    Private _stUltimaExcepcao As String = ""
    Private _fmAvisoAgenda As AvisoAgenda
    Private _fmAgendaFiltros As fmAgenda

    ''' <summary>
    ''' Carries the connection string to CriarClassAgenda, whose thread-pool callback receives only
    ''' the wait event as its state.
    ''' </summary>
    Public Shared _stLigacaoStringShar As String
#End Region

#Region " Propriedades "

    Public Property pFormAgenda() As fmAgenda
        Get
            Return _fmAgendaFiltros
        End Get
        Set(ByVal Value As fmAgenda)
            _fmAgendaFiltros = Value
        End Set
    End Property
    Public Property pFormAviso() As AvisoAgenda
        Get
            Return _fmAvisoAgenda
        End Get
        Set(ByVal Value As AvisoAgenda)
            _fmAvisoAgenda = Value
        End Set
    End Property
    Public ReadOnly Property pDtFiltros() As DataTable
        Get
            Return (_dtFiltros)
        End Get
    End Property
    Public Property pMostrarAviso() As Boolean
        Get
            Return (_blMostrarAviso)
        End Get
        Set(ByVal Value As Boolean)
            _blMostrarAviso = Value
            ' Keeps the check state of miAgendaAvisado on _fmPrincipal in step with the flag, so
            ' setting this property requires _fmPrincipal to exist.
            _fmPrincipal.miAgendaAvisado.Checked = _blMostrarAviso

        End Set
    End Property
    Public Property pExecutarAgenda() As Boolean
        Get
            Return (_blExecutarAgenda)
        End Get
        Set(ByVal Value As Boolean)
            _blExecutarAgenda = Value
            _fmPrincipal.miAgendaActiva.Checked = _blExecutarAgenda
        End Set
    End Property
    Public ReadOnly Property pTimer() As Timer
        Get
            Return (_tmRelogio)
        End Get
    End Property
    Public ReadOnly Property pComResultados() As Boolean
        Get
            Return (_dtFiltros.Rows.Count > 0)
        End Get
    End Property
    Public Property pIntervalo() As Integer
        Get
            Return (_itIntervalo)
        End Get
        Set(ByVal Value As Integer)
            _itIntervalo = Value
            ' Minutes, clamped to at least 10 and converted to milliseconds: 30 gives 1,800,000
            ' ms, while 5 is raised to 10 and gives 600,000 ms.
            If _itIntervalo < 10 Then _itIntervalo = 10
            _tmRelogio.Interval = (_itIntervalo * 60000)
        End Set
    End Property
    Public ReadOnly Property pSemErros() As Boolean
        Get
            Return (_stUltimoErro = "")
        End Get
    End Property
    Public ReadOnly Property pUltimoErro() As String
        Get
            Return (_stUltimoErro)
        End Get
    End Property
    Public ReadOnly Property pUltimoErroTipo() As String
        Get
            Return (_stUltimoErroTipo)
        End Get
    End Property
    Public ReadOnly Property pUltimaExcepcao() As String
        Get
            Return (_stUltimaExcepcao)
        End Get
    End Property
#End Region

#Region " Construtor "

    Public Sub New(ByVal stLigacaoStringAux As String)
        Dim rgRegistoLeitura As RegistryLocal

        ' Runs the default 30 through the setter so the timer interval is set even when the
        ' registry holds no value.
        pIntervalo = _itIntervalo

        'leio os registos
        rgRegistoLeitura = New RegistryLocal
        If rgRegistoLeitura.mAbrirChave(False) Then
            If IsNumeric(rgRegistoLeitura.mLerValor("TempoFiltros")) Then
                pIntervalo = rgRegistoLeitura.mLerValor("TempoFiltros")
            End If
            If IsNumeric(rgRegistoLeitura.mLerValor("AgendaInicial")) Then
                ' Only the value 1 enables execution at start and any other number disables it; a
                ' missing or non-numeric value keeps the default True.
                pExecutarAgenda = IIf(CInt(rgRegistoLeitura.mLerValor("AgendaInicial")) = 1, True, False)
            End If
        End If
        rgRegistoLeitura.mFecharChave()

        With _dtFiltros.Columns
            .Add(New DataColumn("IDFiltro", GetType(Long)))
            .Add(New DataColumn("nome", GetType(String)))
            .Add(New DataColumn("IDJanela", GetType(String)))
            .Add(New DataColumn("janela", GetType(String)))
            .Add(New DataColumn("resultado", GetType(Integer)))
        End With

        AddHandler _tmRelogio.Tick, AddressOf mRelogio
        _lgLigacao.pMostraErros = False
        _lgLigacao.ligacaoString = stLigacaoStringAux
        ' A connection string the connection object rejects disables the agenda but leaves the
        ' instance usable: the result table and Tick handler are already set, pSemErros is False,
        ' and mostraErro can report why.
        If Not _lgLigacao.pSemErros Then
            _stUltimoErroTipo = _lgLigacao.pUltimoErroTipo
            _stUltimoErro = _lgLigacao.pUltimoErro
            _stUltimaExcepcao = _lgLigacao.pUltimaExcepcao
            _blExecutarAgenda = False
            Exit Sub
        End If
    End Sub

#End Region

#Region " Métodos "

    Private Sub definirSemResultados()
        _dtFiltros.Rows.Clear()
    End Sub

    Public Sub mostraErro(Optional ByVal blLimpaErrosAux As Boolean = True)
        If pSemErros Then Exit Sub

        Erro.mMostrar(_stUltimoErroTipo, _stUltimoErro, _stUltimaExcepcao, Apoio.Erro.IconCaixa.Aviso)
        ' Passing False shows the error but keeps it, so pSemErros stays False and the same error
        ' can be shown again.
        If blLimpaErrosAux Then
            _stUltimoErroTipo = ""
            _stUltimoErro = ""
            _stUltimaExcepcao = ""
        End If
    End Sub

    Public Sub mRelogio(ByVal sender As Object, ByVal e As System.EventArgs)
        If _blExecutarAgenda Then mRefrescaAgenda()
    End Sub

    Public Function mRefrescaAgenda(Optional ByVal blActualizaFormAux As Boolean = True) As Boolean
        Dim cmdComand As SqlClient.SqlCommand
        Dim oTela As String
        Dim rwRow As DataRow
        Dim dsApoios As DataSet
        Dim daDataAdapter As SqlClient.SqlDataAdapter
        Dim consulta As BD.Consultar
        Dim vlRes As Object
        Dim rvRegisto As DataRow

        Dim FiltroBD As filtroUso
        Dim Janela As JanelasTipos

        ' A fresh connection object per run, so each run re-checks the stored string and opens its
        ' own connection.
        Dim ligacao As New BD.Ligacao
        ligacao.pMostraErros = False
        ligacao.ligacaoString = _lgLigacao.ligacaoString

        If Not ligacao.pSemErros Then
            _stUltimoErroTipo = ligacao.pUltimoErroTipo
            _stUltimoErro = ligacao.pUltimoErro
            _stUltimaExcepcao = ligacao.pUltimaExcepcao
            _blExecutarAgenda = False
            definirSemResultados()
            Return (False)
        End If

        'abro a ligação à bd
        If Not ligacao.abrir Then
            _stUltimoErroTipo = ligacao.pUltimoErroTipo
            _stUltimoErro = ligacao.pUltimoErro
            _stUltimaExcepcao = ligacao.pUltimaExcepcao
            _blExecutarAgenda = False
            definirSemResultados()
            Return (False)
        End If

        ' Ordering by janela groups filters of the same window type, so the loop below rebuilds
        ' the filter definition once per group: janela values 3, 3, 7 cause two rebuilds, not
        ' three.
        oTela = "SELECT IDFiltro, nome, janela FROM filtros WHERE (alarme = 1) ORDER BY janela"
        cmdComand = New SqlClient.SqlCommand(oTela, ligacao.conexao)
        dsApoios = New DataSet
        daDataAdapter = New SqlClient.SqlDataAdapter(cmdComand)
        consulta = New BD.Consultar
        If Not consulta.fillDA(daDataAdapter, dsApoios, Nothing, False) Then
            ligacao.fechar()
            _stUltimoErroTipo = consulta.pUltimoErroTipo
            _stUltimoErro = consulta.pUltimoErro
            _stUltimaExcepcao = consulta.pUltimaExcepcao
            _blExecutarAgenda = False
            definirSemResultados()
            Return (False)
        End If
        ligacao.fechar()
        ' Previous results are dropped only after the listing succeeds; any failure later in the
        ' loop also clears the table, so it never mixes old and partial counts.
        _dtFiltros.Rows.Clear()

        'vejo se exitem filtros
        If dsApoios.Tables(0).Rows.Count = 0 Then
            ' Having no alarm filters counts as a successful run with no results.
            definirSemResultados()
            Return (True)
        End If

        FiltroBD = New filtroUso
        FiltroBD.pMostraErros = False
        FiltroBD.pLigacao = ligacao

        ' Starting at Nenhuma makes the first row build a definition unless its janela equals
        ' Nenhuma.
        Janela = JanelasTipos.Nenhuma

        For Each rwRow In dsApoios.Tables(0).Rows
            'verifico se mudei de biblioteca
            If Janela <> CInt(rwRow("janela")) Then
                Janela = rwRow("janela")

                'preencho os valores de configuração
                FiltroBD.pJanela = Janela
                ' Each new window type gets a fresh dsApoio before its mCriarBiblio call; related
                ' types such as the cobrança, devolução, certificado and contacto variants share a
                ' builder that takes Janela.
                FiltroBD.pDsApoio = New dsApoio

                'abro a biblioteca
                Select Case Janela
                    Case JanelasTipos.Agentes
                        FiltroBD.mCriarBiblioAgentes()
                    Case JanelasTipos.Apolices
                        FiltroBD.mCriarBiblioApolices()
                    Case JanelasTipos.AprovarProposta
                        FiltroBD.mCriarBiblioAprovacoes()
                    Case JanelasTipos.AuditoriaAccoes
                        FiltroBD.mCriarBiblioAuditoriaAccoes()
                    Case JanelasTipos.Caixa
                        FiltroBD.mCriarBiblioCaixa()
                    Case JanelasTipos.CobrancaPremios, JanelasTipos.CobrancaEstornos, JanelasTipos.CobrancaSinistros
                        FiltroBD.mCriarBiblioCobrancas(Janela)
                    Case JanelasTipos.Companhias
                        FiltroBD.mCriarBiblioCompanhias()
                    Case JanelasTipos.Credores
                        FiltroBD.mCriarBiblioCredores()
                    Case JanelasTipos.DevolucoesPropostas, JanelasTipos.DevolucoesApolices, JanelasTipos.DevolucoesPremios, JanelasTipos.DevolucoesEstornos, JanelasTipos.DevolvucoesSinistros
                        FiltroBD.mCriarBiblioDevolucoes(Janela)
                    Case JanelasTipos.Entidades
                        FiltroBD.mCriarBiblioEntidades()
                    Case JanelasTipos.Estornos
                        FiltroBD.mCriarBiblioEstornos()
                    Case JanelasTipos.Participacoes
                        FiltroBD.mCriarBiblioParticipacoes()
                    Case JanelasTipos.Premios
                        FiltroBD.mCriarBiblioPremios()
                    Case JanelasTipos.Prestacoes
                        FiltroBD.mCriarBiblioPrestacao()
                    Case JanelasTipos.Propostas
                        FiltroBD.mCriarBiblioPropostas()
                    Case JanelasTipos.Ramos
                        FiltroBD.mCriarBiblioRamos()
                    Case JanelasTipos.RecibosCompanhia
                        FiltroBD.mCriarBiblioRecibosCompanhia()
                    Case JanelasTipos.Sinistrados
                        FiltroBD.mCriarBiblioSinistrados()
                    Case JanelasTipos.Sinistros
                        FiltroBD.mCriarBiblioSinistros()
                    Case JanelasTipos.Colaboradores
                        FiltroBD.mCriarBiblioColaboradores()
                    Case JanelasTipos.Grupos
                        FiltroBD.mCriarBiblioGrupos()
                    Case JanelasTipos.CertificadosPropostas, JanelasTipos.CertificadosApolices
                        FiltroBD.mCriarBiblioCertificados(Janela)
                    Case JanelasTipos.ContactosEntidades, JanelasTipos.ContactosCredores, JanelasTipos.ContactosSinistrados, JanelasTipos.ContactosCompanhias
                        FiltroBD.mCriarBiblioContactos(Janela)
                    Case JanelasTipos.SinistradosParticipacoes
                        FiltroBD.mCriarBiblioSinistradosParticipacoes()
                    ' A window type with no builder stops the whole run. From here on, failures
                    ' leave _blExecutarAgenda set, so the next tick tries again.
                    Case Else
                        _stUltimoErroTipo = "Filtro"
                        _stUltimoErro = "Não foi possível criar as definições para o filtro"
                        _stUltimaExcepcao = String.Empty
                        definirSemResultados()
                        Return (False)
                End Select
            End If

            ' Clears the previous filter's criteria so the checks below read only this filter's
            ' rows.
            FiltroBD.pDsApoio.Filtro.Rows.Clear()
            'leio o filtro
            If Not FiltroBD.mLerFiltro(rwRow("IDFiltro")) Then
                _stUltimoErroTipo = "Filtro"
                _stUltimoErro = "Erro ao ler filtro"
                _stUltimaExcepcao = String.Empty
                definirSemResultados()
                Return (False)
            End If
            ' A pIDFiltro different from the listed ID is treated as the filter not being found.
            If FiltroBD.pIDFiltro <> CLng(rwRow("IDFiltro")) Then
                _stUltimoErroTipo = "Filtro"
                _stUltimoErro = "Existe pelo menos um filtro que não foi encontrado"
                _stUltimaExcepcao = String.Empty
                definirSemResultados()
                Return (False)
            End If
            ' A criterion whose text starts with '?' needs a value from the user, which a timed
            ' run cannot supply.
            Dim rws() As DataRow = FiltroBD.pDsApoio.Filtro.Select("texto LIKE '?*'")
            If rws.Length > 0 Then
                _stUltimoErroTipo = "Filtro"
                _stUltimoErro = "Existe pelo menos um filtro com parâmetros"
                _stUltimaExcepcao = "Os filtros para agenda não podem conter parâmetros"
                definirSemResultados()
                Return (False)
            End If
            If Not FiltroBD.mFiltroValido Then
                _stUltimoErroTipo = "Filtro"
                _stUltimoErro = "Existe pelo menos um filtro inválido"
                _stUltimaExcepcao = FiltroBD.pErroFiltroValido
                definirSemResultados()
                Return (False)
            End If
            'construo a consulta
            If Not FiltroBD.mConstroiConsulta Then
                _stUltimoErroTipo = "Filtro"
                _stUltimoErro = "Ocorreu um erro ao tentar construir consulta"
                _stUltimaExcepcao = String.Empty
                definirSemResultados()
                Return (False)
            End If

            cmdComand.CommandText = String.Empty
            cmdComand.Parameters.Clear()
            cmdComand = FiltroBD.pSQLComand
            ' Wraps the filter's own FROM and WHERE in SELECT COUNT(*), so the query yields only
            ' the number of matching records.
            cmdComand.CommandText = "SELECT COUNT(*) " & FiltroBD.pFromSQL & " " & FiltroBD.pWhereSQL

            'abro a ligação à bd
            If Not ligacao.abrir Then
                _stUltimoErroTipo = ligacao.pUltimoErroTipo
                _stUltimoErro = ligacao.pUltimoErro
                _stUltimaExcepcao = ligacao.pUltimaExcepcao
                definirSemResultados()
                Return (False)
            End If

            ' vlRes starts at 0, so a filter adds an agenda row only when executarReader stores a
            ' count above zero.
            vlRes = 0
            If Not consulta.executarReader(cmdComand, vlRes) Then
                ligacao.fechar()
                _stUltimoErroTipo = consulta.pUltimoErroTipo
                _stUltimoErro = consulta.pUltimoErro
                _stUltimaExcepcao = consulta.pUltimaExcepcao
                definirSemResultados()
                Return (False)
            End If

            'fecho a ligação à bd
            ligacao.fechar()

            ' Filters with no matches are left out: counts of 12 and 0 for two filters give a
            ' single row with resultado 12. The janela column holds the description from
            ' JanelasTiposDescricao, while IDJanela holds the raw type.
            If CInt(vlRes) > 0 Then
                rvRegisto = _dtFiltros.NewRow
                rvRegisto("IDFiltro") = rwRow("IDFiltro")
                rvRegisto("nome") = rwRow("Nome")
                rvRegisto("IDJanela") = rwRow("Janela")
                rvRegisto("janela") = Janelas.JanelasTiposDescricao(rwRow("Janela"))
                rvRegisto("resultado") = CInt(vlRes)
                _dtFiltros.Rows.Add(rvRegisto)
            End If
            ' Processes pending window messages between filters so the interface keeps responding
            ' during a long run.
            Application.DoEvents()
        Next

        'mostro o aviso
        If _blMostrarAviso And pComResultados Then
            ' An already open notice is only focused, not recreated; no new notice is created
            ' while the main form is minimized.
            If Not _fmAvisoAgenda Is Nothing Then
                _fmAvisoAgenda.Focus()
            Else
                If _fmPrincipal.WindowState <> FormWindowState.Minimized Then
                    _fmAvisoAgenda = New AvisoAgenda
                    With _fmAvisoAgenda
                        ' Placed toward the main form's bottom-right, 40 and 60 pixels in from its
                        ' width and height: with a 1024x768 main form and a 300x120 notice, the
                        ' location is (684, 588).
                        .Location = New Point(_fmPrincipal.Width - 40 - (_fmAvisoAgenda.Width), _fmPrincipal.Height - 60 - (_fmAvisoAgenda.Height))
                        .Owner = _fmPrincipal
                        .Show()
                    End With
                End If
            End If
        End If
        'Actualizo o form
        If Not _fmAgendaFiltros Is Nothing And blActualizaFormAux And pComResultados Then
            _fmAgendaFiltros.mRefrescar(False)
        End If

        Return (True)
    End Function

    ''' <summary>
    ''' Blocks the calling thread until the pool thread has built the instance and set the event, so
    ''' _afAgendaFiltros is assigned by the time this returns.
    ''' </summary>
    Public Shared Sub ThreadAgenda(ByVal stLigacaoStringAux As String)
        _stLigacaoStringShar = stLigacaoStringAux
        Dim Sinc As New Threading.AutoResetEvent(False)
        Threading.ThreadPool.QueueUserWorkItem(New Threading.WaitCallback(AddressOf CriarClassAgenda), Sinc)
        Sinc.WaitOne()
    End Sub
    Public Shared Sub CriarClassAgenda(ByVal Estado As Object)
        _afAgendaFiltros = New AgendaFiltros(_stLigacaoStringShar)
        CType(Estado, Threading.AutoResetEvent).Set()
    End Sub
    Public Shared Sub mAbrirAgendaForm(ByVal blForcarRefreshAux As Boolean)
        Dim fmAgenda As fmAgenda

        ' If an agenda window is already open, it is brought to the front instead of a second one
        ' being opened.
        fmAgenda = formAberto(_fmPrincipal, JanelasTipos.AgendaFiltros, False)
        If Not fmAgenda Is Nothing Then
            fmAgenda.BringToFront()
            Exit Sub
        End If

        fmAgenda = New fmAgenda
        With fmAgenda
            .MdiParent = _fmPrincipal
            .pJanela = JanelasTipos.AgendaFiltros
            .pLigacao = _fmPrincipal.pLigacao

            ' A failed first refresh disposes the form without showing it.
            If Not .mRefrescar(blForcarRefreshAux) Then
                fmAgenda.Dispose()
                Exit Sub
            End If
        End With
        fmAgenda.Show()
        Dicas.mTexto(JanelasTipos.AgendaFiltros)
    End Sub

#End Region

End Class
End Namespace
