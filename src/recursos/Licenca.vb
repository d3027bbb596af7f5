' Decides whether the application runs licensed or in demonstration mode and limits inserts in
' demo mode. mVerificaLicenca first checks a registry code, encrypted and compared against a
' serial computed on this machine, and only then checks the HASP key. It shows or hides the two
' demo labels, and the timer repeats this check every five minutes once started. mPodeGravar
' counts a table's rows through BD.Ligacao and BD.Consultar to enforce the unlicensed limit.
' ThreadLicenca builds the shared instance on a pool thread while the caller blocks.
Imports DialogResult = System.Windows.Forms.DialogResult

Namespace recursos
    Public Class Licenca
        ''' <summary>
        ''' Wired to mVerificaLicenca but not started here; the owner starts it through pTimer.
        ''' </summary>
        Private _tmRelogio As New Timer
        Private _ltLicencaTipo As LicencaTipo = LicencaTipo.Nenhum
        ''' <summary>
        ''' In demo mode, inserts are allowed only while the table holds fewer than this many rows.
        ''' </summary>
        Private Const _itRegistosSemLicenca As Integer = 10
        Private _stLicencaCodigo As String = String.Empty
        ''' <summary>
        ''' Cached after the first successful registry read, so later checks compare without
        ''' rereading.
        ''' </summary>
        Private _stLicencaDesencriptada As String = String.Empty
        Private _stSerialC As String = String.Empty
        Private _lgLigacao As BD.Ligacao
        Private _lbDemonstracao As Label
        Private _lbErroLicenca As Label
        Private _hpHASP As New Hasp
        ''' <summary>
        ''' These shared fields carry the constructor arguments to CriarClassLicenca, because
        ''' QueueUserWorkItem passes only one state object, and that object is used for the event.
        ''' </summary>
        Public Shared _lgLigacaoShar As BD.Ligacao
        Public Shared _ldDemonstracaoShar As Label
        Public Shared _ldDemoErroShar As Label

#Region "Propriedades"
        Public ReadOnly Property pTimer() As Timer
            Get
                Return _tmRelogio
            End Get
        End Property
        Public ReadOnly Property pTipo() As LicencaTipo
            Get
                Return _ltLicencaTipo
            End Get
        End Property

        Public ReadOnly Property pRegistosSemLicenca() As Integer
            Get
                Return _itRegistosSemLicenca
            End Get
        End Property

        Public ReadOnly Property pHASP() As Hasp
            Get
                Return _hpHASP
            End Get
        End Property
#End Region

        Public Sub New(ByVal lgLigacaoAux As BD.Ligacao, ByVal lbDemonstracaoAux As Label, ByVal lbErroLicencaAux As Label)
            _lgLigacao = lgLigacaoAux
            _lbDemonstracao = lbDemonstracaoAux
            _lbErroLicenca = lbErroLicencaAux
            'Criar relogio
            AddHandler _tmRelogio.Tick, AddressOf Me.mVerificaLicenca
            ' 300000 ms = 5 × 60 × 1000, so one check every five minutes.
            _tmRelogio.Interval = 300000 '5 minutos

            ' Logs the HASP session out when the application exits.
            AddHandler Application.ApplicationExit, AddressOf HASP_LogOFF 'quando sair aplicacao
        End Sub

        Private Sub LicencaEmCodigo()
            ' The registry is read only while no code is cached. If the key cannot be opened, the
            ' method returns and leaves _ltLicencaTipo as it was.
            If _stLicencaCodigo = String.Empty Then
                Dim rlAux As New recursos.RegistryLocal
                If Not rlAux.mAbrirChave(False) Then Exit Sub
                _stLicencaCodigo = rlAux.mLerValor("Licenca")
                _stLicencaDesencriptada = desencriptar(_stLicencaCodigo)
                rlAux.mFecharChave()
            End If

            If _stSerialC = String.Empty Then
                _stSerialC = encriptarSerial()
            End If
            ' A code license is accepted only when the decrypted registry value exactly equals the
            ' computed serial and neither of them is empty.
            If _stLicencaCodigo = String.Empty Or _stLicencaDesencriptada = String.Empty Or _stLicencaDesencriptada <> _stSerialC Or _stSerialC = String.Empty Then
                _ltLicencaTipo = LicencaTipo.Nenhum 'Demostracao
            Else
                _ltLicencaTipo = LicencaTipo.Codigo
            End If
        End Sub
        Private Sub LicencaHASP()
            If Not _hpHASP.chaveValida Then
                _ltLicencaTipo = LicencaTipo.Nenhum 'Demostracao
            Else
                _ltLicencaTipo = LicencaTipo.HASP
            End If
        End Sub

        Private Sub HASP_LogOFF(ByVal sender As Object, ByVal e As System.EventArgs)
            _hpHASP.mLogOut()
        End Sub

        ''' <summary>
        ''' The code license takes priority, and HASP is checked only when it fails. Both labels are
        ''' shown together in demo mode and hidden together otherwise.
        ''' </summary>
        Public Sub mVerificaLicenca(ByVal sender As Object, ByVal e As System.EventArgs)
            LicencaEmCodigo() 'Verificar licenca
            If _ltLicencaTipo = LicencaTipo.Nenhum Then LicencaHASP() 'verificar HASP
            If _ltLicencaTipo = LicencaTipo.Nenhum Then
                _lbDemonstracao.Visible = True
                _lbErroLicenca.Visible = True
            Else
                _lbDemonstracao.Visible = False
                _lbErroLicenca.Visible = False
            End If
        End Sub

        Public Function mLerLicencaModulo(ByVal itPosicaoAux As Integer, ByVal stModuloAux As String) As Boolean
            If _stSerialC = String.Empty Then
                _stSerialC = encriptarSerial()
            End If
            ' A module license must decrypt to the serial followed by the module name. On any
            ' mismatch, the HASP key is asked for that module at itPosicaoAux instead.
            Dim stCompararAux As String = _stSerialC & stModuloAux
            Dim rlAux As New RegistryLocal
            Dim stLicencaCodigoAux As String
            If rlAux.mAbrirChave(False) Then
                stLicencaCodigoAux = desencriptar(rlAux.mLerValor(stModuloAux))
            End If
            rlAux.mFecharChave()
            If stLicencaCodigoAux = stCompararAux Then
                Return True
            Else
                Return _hpHASP.mLerLicencaModulo(itPosicaoAux, stModuloAux)
            End If

        End Function

        Public Function mPodeGravar(ByVal stTabelaAux As String, ByVal meModoAux As ModoEdicao) As Boolean
            ' Updates are always allowed, so the limit applies only to new records.
            If meModoAux = ModoEdicao.Actualizar Then
                Return True
            End If

            If _ltLicencaTipo = LicencaTipo.Nenhum Then
                ' Example: with 9 rows, CInt(9) < 10 allows the insert. With 10 rows, the message
                ' is shown and the function falls through to return False.
                Dim cmCMDAux As New SqlClient.SqlCommand("SELECT COUNT(*) AS Registo FROM " & stTabelaAux, _lgLigacao.conexao)
                If _lgLigacao.abrir Then
                    Dim coConsultaAux As New seguros.BD.Consultar
                    Dim itRegistosAux As Object = 0
                    ' On failure the connection is closed before the error is shown. A failed
                    ' abrir also falls through to False, since abrir has already shown its own
                    ' error.
                    If Not coConsultaAux.executarReader(cmCMDAux, itRegistosAux) Then
                        _lgLigacao.fechar()
                        coConsultaAux.mostraErro()
                        Return False
                    End If
                    _lgLigacao.fechar()
                    If CInt(itRegistosAux) < _itRegistosSemLicenca Then
                        Return True
                    Else
                        If MessageBox.Show("Está em versão de demonstração. Só pode inserir " & _itRegistosSemLicenca & " registos." & Chr(13) & Chr(10) & _
                                                        "Pretende legalizar o " & AssemblyInfo.Title & "?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            Licenca.mAbrirLegalizarForm()
                        End If
                    End If
                End If
            Else
                Return True
            End If
        End Function
#Region "Funções quando arranca a Aplicação"
        Public Shared Sub ThreadLicenca(ByVal lgLigacaoAux As BD.Ligacao, ByVal ldDemonstracaoAux As Label, ByVal lbDemoErroAux As Label)
            _lgLigacaoShar = lgLigacaoAux
            _ldDemonstracaoShar = ldDemonstracaoAux
            _ldDemoErroShar = lbDemoErroAux
            ' Blocks the caller until CriarClassLicenca signals, so _lcLicenca is assigned by the
            ' time ThreadLicenca returns.
            Dim aeStopper As New Threading.AutoResetEvent(False)
            Threading.ThreadPool.QueueUserWorkItem(AddressOf CriarClassLicenca, aeStopper)
            aeStopper.WaitOne()
        End Sub
        Public Shared Sub CriarClassLicenca(ByVal Estado As Object)
            _lcLicenca = New Licenca(_lgLigacaoShar, _ldDemonstracaoShar, _ldDemoErroShar)
            ' Signalled only after the instance is stored, which releases the waiting
            ' ThreadLicenca.
            CType(Estado, Threading.AutoResetEvent).Set()
        End Sub
#End Region

        ''' <summary>
        ''' Modal, so mPodeGravar returns only after the licensing form closes.
        ''' </summary>
        Public Shared Sub mAbrirLegalizarForm()
            Dim fmMostrarForm As New Apoio.fmLicenca
            fmMostrarForm.ShowDialog()
        End Sub

    End Class

End Namespace
