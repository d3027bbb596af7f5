' Verifies a HASP hardware key through the Aladdin `HaspKey.Hasp` service call. It sorts the key
' into a local (M1) or network (Net) type. It then confirms the key with an encode/decode round
' trip, an ID read and a text match in key memory. `chaveValida` is the entry point: it runs
' `getStatus` to detect the key, then `login`, which chains the private checks and logs out of a
' network key when a later step fails. Every step records its failure in the shared error strings,
' which callers read through `ultimoErro`/`pSemErros` or display with `mostraErro`.
Imports Aladdin

Namespace recursos
Public Class Hasp

#Region "Variáveis globais"
    Private Const passw1 As Integer = 3931
    Private Const passw2 As Integer = 16979
    Private Const _itPrograma As Integer = 1
    Private Const _stEncOrigem As String = "gggffggfd"
    ''' <summary>
    ''' Expected output of encoding `_stEncOrigem` and the input for decoding; `encode` checks the
    ''' round trip in both directions against this pair.
    ''' </summary>
    Private Const _stEncResultado As String = "òÆ" & ChrW(&H8F) & "É©Ýþ.±"
    Private Const _itEnderecoMemoria As Integer = 0
    ''' <summary>
    ''' Length requested from key memory by `lerBloco`, which reads into a 24-byte buffer from
    ''' address 0.
    ''' </summary>
    Private Const _itTamanhoBloco As Integer = 12
    ''' <summary>
    ''' 1-based start position passed to `Mid` in `lerBloco`; `mLerLicencaModulo` swaps it
    ''' temporarily and restores it.
    ''' </summary>
    Private _itPosicaoInicioNoBloco As Integer = 1
    ''' <summary>
    ''' Text expected in key memory at `_itPosicaoInicioNoBloco`; its full length is compared, so
    ''' with start 1 the check covers characters 1 to 21.
    ''' </summary>
    Private _stLeituraBloco As String = "quaritix profissional"
    ''' <summary>
    ''' `seedCode` and `lptNum` are never changed here, so every service call passes 0 for them.
    ''' </summary>
    Private seedCode As Integer = 0
    Private lptNum As Integer = 0
    ''' <summary>
    ''' Set alongside `_stUltimoErro` only by `CheckHasp` and `getStatus`, so a local detection
    ''' error survives when a later network login overwrites `_stUltimoErro`; `mostraErro` then
    ''' shows both.
    ''' </summary>
    Private _stUltimoErroInicial As String = ""
    Private _stUltimoErro As String = ""
    Private _ctChaveTipo As chaveTipo = chaveTipo.Nenhuma
    ''' <summary>
    ''' Cursor saved by `rato(True)` and put back by `rato(False)`.
    ''' </summary>
    Private crRatoAux As Cursor = Cursor.Current

#End Region

#Region "Enumerações"
    ''' <summary>
    ''' `Nenhuma` means no key has been accepted yet; `Outra` marks a key that `getStatus` found but
    ''' rejected.
    ''' </summary>
    Public Enum chaveTipo
        Nenhuma = 0
        M1 = 1
        Net = 2
        Outra = 3
    End Enum
#End Region

#Region "Propriedades"

    Public ReadOnly Property pChave() As chaveTipo
        Get
            Return _ctChaveTipo
        End Get
    End Property

    Public ReadOnly Property ultimoErro() As String
        Get
            Return _stUltimoErro
        End Get
    End Property

    Public ReadOnly Property ultimoErroInicial() As String
        Get
            Return _stUltimoErroInicial
        End Get
    End Property

    ''' <summary>
    ''' Only `_stUltimoErro` is tested, so a leftover `_stUltimoErroInicial` does not count as an
    ''' error here.
    ''' </summary>
    Public ReadOnly Property pSemErros() As Boolean
        Get
            Return _stUltimoErro = ""
        End Get
    End Property

#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' Lazily built table that turns HASP status codes into English text; codes not in the table
    ''' give `Nothing`, which VB string comparison treats as empty.
    ''' </summary>
    Private Class Helper

        Shared tabelaErros As Hashtable = Nothing

        ''' <summary>
        ''' Builds the table once; later calls return at the guard below because the shared field is
        ''' already set.
        ''' </summary>
        Protected Shared Sub Init()

            If Not (tabelaErros Is Nothing) Then
                Return
            End If

            tabelaErros = New Hashtable
            ' invalid service number error
            tabelaErros.Add(-999, "Invalid service")

            tabelaErros.Add(-121, "Cannot free DOS Memory")
            tabelaErros.Add(-120, "Cannot allocate DOS Memory")
            tabelaErros.Add(-112, "Cannot close the HASP Device Driver")
            tabelaErros.Add(-111, "Cannot read the HASP Device Driver")
            tabelaErros.Add(-110, "Cannot open the HASP Device Driver")
            tabelaErros.Add(-103, "HASP Device Driver error")
            tabelaErros.Add(-102, "Cannot close the HASP Device Driver")
            tabelaErros.Add(-101, "Cannot read the HASP Device Driver")
            tabelaErros.Add(-100, "Cannot open HASP Device Driver")
            tabelaErros.Add(-29, "A HASP was found but it is not a HASP4 Time")
            tabelaErros.Add(-28, "A HASP with specified passwords was not found")
            tabelaErros.Add(-27, "Time Out - Unsuccessful Write operation")
            tabelaErros.Add(-26, "Invalid address - Address is not in 0 - 15")
            tabelaErros.Add(-25, "Invalid hours")
            tabelaErros.Add(-24, "Invalid minutes")
            tabelaErros.Add(-23, "Invalid seconds")
            tabelaErros.Add(-22, "Invalid year")
            tabelaErros.Add(-21, "Invalid month")
            tabelaErros.Add(-20, "Invalid day")
            tabelaErros.Add(-13, "Driver version mismatch")
            tabelaErros.Add(-12, "Invalid parameter")
            tabelaErros.Add(-11, "Terminal Server with SP3 was found")
            tabelaErros.Add(-10, "Terminal Server was found")
            tabelaErros.Add(-9, "Buffer pointer is invalid")
            tabelaErros.Add(-8, "Not a HASP4 plug")
            tabelaErros.Add(-7, "Encode/Decode data is too short")
            tabelaErros.Add(-6, "Parallel port busy")
            tabelaErros.Add(-5, "Unsuccessful Write operation")
            tabelaErros.Add(-4, "A HASP was found but it does not have a memory")
            tabelaErros.Add(-3, "A HASP with specified passwords was not found")
            tabelaErros.Add(-2, "Address out of range")
            tabelaErros.Add(-1, "Time Out - Unsuccessful Write operation")

            ' Net HASP errors
            tabelaErros.Add(1, "IPX NetBIOS or TCP/IP have not been installed properly")
            tabelaErros.Add(2, "IPX TCP/IP: Communication error - Unable to get socket number")
            tabelaErros.Add(3, "IPX TCP/IP: Communication error")
            tabelaErros.Add(4, "No NetHASP License Manager was found")
            tabelaErros.Add(5, "Cannot open NetHASP License Manager address file")
            tabelaErros.Add(6, "Cannot close NetHASP License Manager address file")
            tabelaErros.Add(7, "IPX NetBIOS: Communication error - failed to send packet")
            tabelaErros.Add(8, "No answer from NetHASP License Manager")
            tabelaErros.Add(10, "Service requested without LOGIN")
            tabelaErros.Add(11, "NetBIOS: Communication error - adapter error")
            tabelaErros.Add(15, "No active NetHASP Licence Manager was found")
            tabelaErros.Add(18, "Cannot perform LOGIN - SetServerByName failed")
            tabelaErros.Add(19, "NetHASP configuration file syntax error")
            tabelaErros.Add(20, "Error handling NetHASP configuration file")
            tabelaErros.Add(21, "Memory allocation error")
            tabelaErros.Add(22, "Memory release error")
            tabelaErros.Add(23, "Invalid NetHASP memory address")
            tabelaErros.Add(24, "Invalid NetHASP service")
            tabelaErros.Add(25, "TCP/IP: failed to load WINSOCK.DLL")
            tabelaErros.Add(26, "TCP/IP: failed to unload WINSOCK.DLL")
            tabelaErros.Add(28, "TCP/IP: WINSOCK.DLL startup error")
            tabelaErros.Add(30, "TCP/IP: Failed to close socket. Please contact HASP Tech Support")
            tabelaErros.Add(33, "SetProtocol service requested without performing LOGOUT")
            tabelaErros.Add(34, "Terminal Server with SP3 was found")
            tabelaErros.Add(40, "NetHASP services are not supported")
            tabelaErros.Add(129, "NetHASP key is not connected to the NetHASP Licence Manager")
            tabelaErros.Add(130, "Program Number is not in the Program List of the NetHASP memory")
            tabelaErros.Add(131, "Error reading NetHASP memory")
            tabelaErros.Add(132, "Error writing NetHASP memory")
            tabelaErros.Add(133, "Number of stations exceeded")
            tabelaErros.Add(134, "Number of activations exceeded")
            tabelaErros.Add(135, "LOGOUT called without LOGIN")
            tabelaErros.Add(136, "NetHASP Licence Manager is busy")
            tabelaErros.Add(137, "No space in NetHASP Log Table")
            tabelaErros.Add(138, "NetHASP Internal error")
            tabelaErros.Add(139, "NetHASP Licence Manager crashed and reactivated")
            tabelaErros.Add(140, "NetHASP Licence Manager does not support the station's network")
            tabelaErros.Add(141, "Invalid Service")
            tabelaErros.Add(142, "Invalid NetHASP Licence Manager name in configuration file")
            tabelaErros.Add(150, "Invalid NetHASP Licence Manager name in \'SetServerByName\'")
            tabelaErros.Add(151, "NetHASP Licence Manager with assigned name already exists")
            tabelaErros.Add(152, "Encryption has failed")
            tabelaErros.Add(153, "Decryption has failed")
            tabelaErros.Add(155, "NetHASP License Manager is pfar too old")
        End Sub

        ''' <summary>
        ''' Every lookup goes through `Init`, so the first call to `Item` fills the table.
        ''' </summary>
        Public Shared Function Item(ByVal err As Integer) As String
            Init()
            Return CStr(tabelaErros.Item(err))
        End Function
    End Class

    ''' <summary>
    ''' Asks the key for the status of the previous service call; callers read it right after each
    ''' call so the status belongs to that call.
    ''' </summary>
    Private ReadOnly Property LastStatus() As Integer
        Get
            Dim Buffer As Integer = 0
            Dim len As Integer = 0
            Dim p1 As Integer = 0
            Aladdin.Hasp.HaspKey.Hasp(Aladdin.Hasp.HaspService.HASP_GET_ERROR, seedCode, _itPrograma, passw1, passw2, Buffer, len, p1, Nothing)
            LastStatus = Buffer
        End Get
    End Property

    ''' <summary>
    ''' Shows the wait cursor around key calls that may be slow; calls must pair True then False,
    ''' since False restores the cursor saved by the last True.
    ''' </summary>
    Private Sub rato(ByVal blEsperaAux As Boolean)
        If blEsperaAux Then
            crRatoAux = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
        Else
            Cursor.Current = crRatoAux
        End If
    End Sub

    ''' <summary>
    ''' Presence check with no passwords: `p2` greater than 0 means a key answered, and a nonzero
    ''' `p3` is a code looked up in `Helper`; both failures also fill the initial-error field.
    ''' </summary>
    Private Function CheckHasp() As Boolean
        Dim p2 As Integer = 0
        Dim p3 As Integer = 0
        Aladdin.Hasp.HaspKey.Hasp(Aladdin.Hasp.HaspService.HASP_CHECK, seedCode, lptNum, 0, 0, p2, Nothing, p3, Nothing)
        If Not p3 = 0 Then
            _stUltimoErro = Helper.Item(p3)
            _stUltimoErroInicial = _stUltimoErro
        ElseIf p2 = 0 Then
            _stUltimoErro = "Chave HASP não encontrada"
            _stUltimoErroInicial = _stUltimoErro
        End If
        CheckHasp = (0 < p2)
    End Function

    ''' <summary>
    ''' A `p2` of exactly 1 is taken as a HASP4 key; the result feeds the type choice in
    ''' `getStatus`.
    ''' </summary>
    Private Function IsHASP4() As Boolean
        Dim p2 As Integer = 0
        Dim p3 As Integer = 0
        Aladdin.Hasp.HaspKey.Hasp(Aladdin.Hasp.HaspService.HASP_CHECK_HASP4, seedCode, lptNum, passw1, passw2, p2, Nothing, p3, Nothing)
        IsHASP4 = (1 = p2)
    End Function

    ''' <summary>
    ''' Detects the key type from the status call. `len`, `Buffer` and `p1` all 0 is read as wrong
    ''' passwords; `Buffer` 0, 3 or 5 rejects the key. Otherwise a HASP4 key is Net when `len` is 4
    ''' and M1 otherwise. Example: HASP4 with `Buffer` 1 and `len` 4 gives Net and returns True.
    ''' </summary>
    Private Function getStatus() As Boolean
        If Not CheckHasp() Then getStatus = False : Exit Function
        Dim blHaspTipo As Boolean = IsHASP4()
        Dim buffer As Integer
        Dim len As Integer = 0
        Buffer = 0
        Dim p1 As Integer = 0
        Dim p2 As Integer = 0
        Aladdin.Hasp.HaspKey.Hasp(Aladdin.Hasp.HaspService.HASP_GET_STATUS, seedCode, lptNum, passw1, passw2, len, Buffer, p1, p2)
        ' On this path `_ctChaveTipo` keeps its previous value and only `_stUltimoErro` is set.
        If 0 = len And 0 = Buffer And 0 = p1 Then
            _stUltimoErro = "Palavra-passe incorrecta"
            getStatus = False
            Exit Function
        End If

        Select Case Buffer
            Case 0 : _ctChaveTipo = chaveTipo.Outra
            Case 3 : _ctChaveTipo = chaveTipo.Outra
            Case 5 : _ctChaveTipo = chaveTipo.Outra
            Case Else
                If blHaspTipo Then
                    If 4 = len Then
                        _ctChaveTipo = chaveTipo.Net
                    Else
                        _ctChaveTipo = chaveTipo.M1
                    End If
                    getStatus = True
                Else
                    _ctChaveTipo = chaveTipo.Outra
                End If
        End Select

        If _ctChaveTipo = chaveTipo.Outra Then
            _stUltimoErro = "Não colocou a chave HASP indicada"
            _stUltimoErroInicial = _stUltimoErro
            getStatus = False
        End If
    End Function

    ''' <summary>
    ''' Logs into the network key with program number 1. Success is judged by `LastStatus`, not by
    ''' the call's outputs; on failure the function falls through and returns the default False.
    ''' </summary>
    Private Function loginNetHASP() As Boolean
        Dim intBuffer As Integer = 1
        Dim p2 As Integer = 0
        Dim p3 As Integer = 0
        Dim p4 As Integer = 0
        rato(True)
        Aladdin.Hasp.HaspKey.Hasp(Aladdin.Hasp.HaspService.HASP_LOGIN, seedCode, 1, passw1, passw2, intBuffer, p2, p3, p4)
        rato(False)
        intBuffer = LastStatus
        If Not 0 = intBuffer Then
            _stUltimoErro = "O login falhou: " & Helper.Item(intBuffer)
        Else
            loginNetHASP = True
        End If
    End Function

    ''' <summary>
    ''' With True it encodes `_stEncOrigem` and expects `_stEncResultado`; with False it decodes
    ''' `_stEncResultado` and expects `_stEncOrigem`. Net keys use the NetHASP services with the
    ''' program number, and other keys use `lptNum`. A mismatch or an exception returns the default
    ''' False.
    ''' </summary>
    Private Function encode(ByVal blEncriptar As Boolean) As Boolean

        ' The byte count comes from `_stEncOrigem` alone and is reused for both strings, so they
        ' must be the same length; fewer than 8 is refused before any key call.
        Dim total As Integer = _stEncOrigem.Length
        If 8 > total Then
            _stUltimoErro = "Erro de encode. O tamanho tem de ser maior"
            encode = False
            Exit Function
        End If

        Try
            Dim buffer(total - 1) As Byte
            ' `total` characters are written into a `total`-byte buffer, so each character must
            ' take one byte in the default code page; otherwise `GetBytes` throws and the catch
            ' below reports it.
            System.Text.Encoding.Default.GetBytes(CStr(IIf(blEncriptar,
                                                           _stEncOrigem, _stEncResultado)),
                                                  0, total, buffer, 0)
            Dim p1 As Integer = total
            Dim p2 As Integer = 0

            rato(True)
            If _ctChaveTipo = chaveTipo.Net Then
                Aladdin.Hasp.HaspKey.Hasp(CInt(IIf(blEncriptar,
                                                   Aladdin.Hasp.HaspService.HASP_NETHASP_ENCRYPT,
                                                   Aladdin.Hasp.HaspService.HASP_NETHASP_DECRYPT)),
                                          seedCode, _itPrograma, passw1, passw2, Nothing, p1, p2, buffer)
            Else
                Aladdin.Hasp.HaspKey.Hasp(CInt(IIf(blEncriptar,
                                                   Aladdin.Hasp.HaspService.HASP_ENCODE,
                                                   Aladdin.Hasp.HaspService.HASP_DECODE)),
                                          seedCode, lptNum, passw1, passw2, Nothing, p1, p2, buffer)
            End If
            rato(False)
            p2 = LastStatus
            If Not (0 = p2) Then
                _stUltimoErro = "O Encode/Decode falhou: " & Helper.Item(p2)
                Return False
            Else
                Dim stTexto As String = CStr(IIf(blEncriptar, _stEncResultado, _stEncOrigem))
                ' The processed bytes are decoded with the same default encoding before comparing
                ' with the expected text.
                If stTexto = System.Text.Encoding.Default.GetString(buffer) Then
                    Return True
                End If
                _stUltimoErro = "A chave não é válida"
            End If
        Catch ex As Exception
            _stUltimoErro = "O Encode falhou: " & ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Success depends only on the status read from `LastStatus`; the ID values returned in
    ''' `buffer` and `len` are not inspected.
    ''' </summary>
    Private Function getID() As Boolean
        Dim buffer As Integer = 0
        Dim len As Integer = 0
        Dim p1 As Integer = 0
        rato(True)
        If _ctChaveTipo = chaveTipo.Net Then
            Aladdin.Hasp.HaspKey.Hasp(Aladdin.Hasp.HaspService.HASP_NETHASP_GET_ID, seedCode, 1, passw1, passw2, buffer, len, p1, Nothing)
        Else
            Aladdin.Hasp.HaspKey.Hasp(Aladdin.Hasp.HaspService.HASP_GET_ID, seedCode, lptNum, passw1, passw2, buffer, len, p1, Nothing)
        End If
        rato(False)
        p1 = LastStatus
        If Not (0 = p1) Then
            _stUltimoErro = "O obter ID falhou: " & Helper.Item(p1)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Reads key memory from address 0 and compares a slice of it, taken as ASCII, with
    ''' `_stLeituraBloco`. Here the read status comes back in `IDSeguranca` rather than through
    ''' `LastStatus`.
    ''' </summary>
    Private Function lerBloco() As Boolean
        Try
            Dim Buffer(23) As Byte
            Dim address As Integer = 0
            Dim len As Integer = _itTamanhoBloco
            Dim IDSeguranca As Integer = 0
            If _ctChaveTipo = chaveTipo.Net Then
                Aladdin.Hasp.HaspKey.Hasp(Aladdin.Hasp.HaspService.HASP_NETHASP_READ, seedCode, _itPrograma, passw1, passw2, address, len, IDSeguranca, Buffer)
            Else
                Aladdin.Hasp.HaspKey.Hasp(Aladdin.Hasp.HaspService.HASP_READ, seedCode, lptNum, passw1, passw2, address, len, IDSeguranca, Buffer)
            End If

            If Not IDSeguranca = 0 Then
                _stUltimoErro = "Leitura de bloco falhada: " & Helper.Item(IDSeguranca)
                Return False
            End If
            ' `Mid` returns a shorter string when the slice runs past the buffer, so the
            ' comparison fails instead of throwing.
            If Mid(System.Text.Encoding.ASCII.GetString(Buffer), _itPosicaoInicioNoBloco, _stLeituraBloco.Length) = _stLeituraBloco Then
                Return True
            End If
            _stUltimoErro = "Não tem permissões para executar o modulo desejado"
        Catch ex As Exception
            _stUltimoErro = "Leitura de bloco falhada: " + ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Runs the checks in a fixed order: encode, decode, ID, block. For Net keys it first logs in,
    ''' and logs out after any failed step. `mLogOut` may replace the step's error text if the
    ''' logout fails too. Types other than Net and M1 return False.
    ''' </summary>
    Private Function login() As Boolean
        If _ctChaveTipo = chaveTipo.Net Then
            _stUltimoErro = ""
            If Not loginNetHASP() Then
                Return False
            ElseIf Not encode(True) Then
                mLogOut()
            ElseIf Not encode(False) Then
                mLogOut()
            ElseIf Not getID() Then
                mLogOut()
            ElseIf Not lerBloco() Then
                mLogOut()
            Else
                Return True
            End If
        ElseIf _ctChaveTipo = chaveTipo.M1 Then
            If Not encode(True) Then
                Return False
            ElseIf Not encode(False) Then
                Return False
            ElseIf Not getID() Then
                Return False
            ElseIf Not lerBloco() Then
                Return False
            Else
                Return True
            End If
        End If
    End Function
#End Region

#Region "Métodos Públicos"

    ''' <summary>
    ''' Checks one module's license text at a given position by swapping the expected text and start
    ''' position, calling `lerBloco`, then restoring both. Example: (5, "ABC") compares characters 5
    ''' to 7 of the block. It needs a key type set by `chaveValida` first.
    ''' </summary>
    Public Function mLerLicencaModulo(ByVal itPosicaoInicialNoBlocoAux As Integer, ByVal stModuloAux As String) As Boolean

        If pChave = chaveTipo.Nenhuma Then mLerLicencaModulo = False : Exit Function

        Dim itPosicaoInicialAux As Integer = _itPosicaoInicioNoBloco
        Dim blLicencaValida As Boolean
        Dim stModuloAuxAux As String = _stLeituraBloco
        _stLeituraBloco = stModuloAux
        _itPosicaoInicioNoBloco = itPosicaoInicialNoBlocoAux
        blLicencaValida = lerBloco()
        _itPosicaoInicioNoBloco = itPosicaoInicialAux
        _stLeituraBloco = stModuloAuxAux

        Return blLicencaValida
    End Function

    ''' <summary>
    ''' Clears both errors, then takes a fast path when a key type is already known and `getID`
    ''' succeeds. Otherwise it detects again: if `getStatus` fails it assumes a network key and
    ''' tries a Net login, else it logs in with the detected type. A failure resets the type, so the
    ''' next call does a full detection.
    ''' </summary>
    Public Function chaveValida() As Boolean
        _stUltimoErro = ""
        _stUltimoErroInicial = ""
        Dim blRetorno As Boolean
        If pChave = chaveTipo.M1 Or pChave = chaveTipo.Net Then If getID() Then Return True
        _ctChaveTipo = chaveTipo.Nenhuma
        If Not getStatus() Then
            _ctChaveTipo = chaveTipo.Net : blRetorno = login()
        Else
            blRetorno = login()
        End If
        If Not blRetorno Then _ctChaveTipo = chaveTipo.Nenhuma
        chaveValida = blRetorno
    End Function

    ''' <summary>
    ''' Non-network keys need no logout and report success without calling the key.
    ''' </summary>
    Public Function mLogOut() As Boolean
        If pChave <> chaveTipo.Net Then
            mLogOut = True
            Exit Function
        End If
        Dim blRetorno As Boolean
        rato(True)
        Aladdin.Hasp.HaspKey.Hasp(Aladdin.Hasp.HaspService.HASP_NETHASP_LOGOUT, seedCode, _itPrograma, passw1, passw2, Nothing, Nothing, Nothing, Nothing)
        rato(False)
        Dim ERR As Integer = LastStatus
        If Not (0 = ERR) Then
            _stUltimoErro = "O Logout falhou: " & Helper.Item(ERR)
        Else
            Return True
        End If
    End Function

    Public Sub limparErro()
        _stUltimoErro = ""
        _stUltimoErroInicial = ""
    End Sub

    ''' <summary>
    ''' Does nothing when `_stUltimoErro` is empty; when an initial error exists, both messages are
    ''' shown together. Errors are cleared afterwards unless False is passed.
    ''' </summary>
    Public Sub mostraErro(Optional ByVal blLimpaErrosAux As Boolean = True)
        If pSemErros Then Exit Sub
        Dim stErroAux As String = _stUltimoErro
        If Not _stUltimoErroInicial = "" Then stErroAux = "Notificação inicial: " + _stUltimoErroInicial + ControlChars.CrLf + "Erro: " + _stUltimoErro
        Apoio.Erro.mMostrar("Licença", "Ocorreu um erro ao ler licença", stErroAux, Apoio.Erro.IconCaixa.Aviso)
        If blLimpaErrosAux Then Me.limparErro()
    End Sub
#End Region

End Class
End Namespace
