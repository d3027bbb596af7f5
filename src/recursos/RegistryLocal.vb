Option Explicit On
Option Strict On

Namespace recursos

    '*********************************************************************************
    ' Classe de acesso ao Registry Local
    '*********************************************************************************
    Public Class RegistryLocal

        '----------------------------------------------------------------------------
        ' Objectos da janela
        '----------------------------------------------------------------------------
        Private _rkChave As Microsoft.Win32.RegistryKey
        ''' <summary>
        ''' The default path under HKEY_LOCAL_MACHINE is Software, a fixed vendor folder, then the
        ''' assembly title. To use another key, set pChaveNome before mAbrirChave.
        ''' </summary>
        Private _stChaveNome As String = "Software\" & "Quaritix\" & AssemblyInfo.Title
        ''' <summary>
        ''' An empty string means no error is pending. pSemErros tests this field only.
        ''' </summary>
        Private _stUltimoErro As String = ""       'Guarda o último erro ocorrido
        Private _stUltimoErroTipo As String = ""   'Tipo do Último erro 
        Private _stUltimaExcepcao As String = "" 'Última Excepcao do Sql

        '-------------------------------------------------------------------------------------------------
        ' Propriedade Chave
        '-------------------------------------------------------------------------------------------------
        Public Property pChave() As Microsoft.Win32.RegistryKey
            Get
                pChave = _rkChave
            End Get
            Set(ByVal Value As Microsoft.Win32.RegistryKey)
                ' When a key is assigned here, mAbrirChave reuses it instead of opening one by
                ' name.
                _rkChave = Value
            End Set
        End Property
        Public Property pChaveNome() As String
            Get
                pChaveNome = _stChaveNome
            End Get
            Set(ByVal Value As String)
                _stChaveNome = Value
            End Set
        End Property

        '-------------------------------------------------------------------------------------------------
        ' Propriedade Erro
        '-------------------------------------------------------------------------------------------------
        Public ReadOnly Property pSemErros() As Boolean
            Get
                pSemErros = (_stUltimoErro = "")
            End Get
        End Property
        Public ReadOnly Property pUltimoErro() As String
            Get
                pUltimoErro = _stUltimoErro
            End Get
        End Property
        Public ReadOnly Property pUltimoErroTipo() As String
            Get
                pUltimoErroTipo = _stUltimoErroTipo
            End Get
        End Property
        Public ReadOnly Property pUltimaExcepcao() As String
            Get
                pUltimaExcepcao = _stUltimaExcepcao
            End Get
        End Property
        ''' <summary>
        ''' Works like the other classes' mostraErro but shows the error icon. It clears the three
        ''' strings unless called with False.
        ''' </summary>
        Public Sub mostraErro(Optional ByVal blLimpaErrosAux As Boolean = True)
            If pSemErros = True Then Exit Sub
            Call Apoio.Erro.mMostrar(_stUltimoErroTipo, _stUltimoErro, _stUltimaExcepcao, Apoio.Erro.IconCaixa.Erro)
            If blLimpaErrosAux = True Then
                _stUltimoErroTipo = ""
                _stUltimoErro = ""
                _stUltimaExcepcao = ""
            End If
        End Sub
 
        '-------------------------------------------------------------------------------------------------
        ' Abre a chave do registry com o nome "Chave". Para escrita o argumento a True
        '-------------------------------------------------------------------------------------------------
        Public Function mAbrirChave(Optional ByVal blEscritaAux As Boolean = False) As Boolean
            Try
                ' The blEscritaAux argument only matters when no key is held. To switch from read
                ' access to write access, call mFecharChave first.
                If IsNothing(_rkChave) = False Then
                    mAbrirChave = True
                Else
                    ' OpenSubKey returns Nothing when the key does not exist. That case triggers
                    ' creation below.
                    Dim rkChaveAux As Microsoft.Win32.RegistryKey = _
                        Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_stChaveNome, blEscritaAux)
                    If IsNothing(rkChaveAux) = True Then
                        ' Creates the key, then reopens it with the requested access. If creation
                        ' fails, the result stays False and the error recorded by mCriarChave
                        ' remains.
                        If mCriarChave() = True Then
                            _rkChave = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_stChaveNome, blEscritaAux)
                            mAbrirChave = Not IsNothing(_rkChave)
                        End If
                    Else
                        _rkChave = rkChaveAux
                        mAbrirChave = True
                    End If
                End If
            Catch Excepc As Exception
                ' Exceptions here, such as lacking rights to write under HKEY_LOCAL_MACHINE, are
                ' recorded and the function returns False.
                _stUltimoErroTipo = "Registry"
                _stUltimoErro = "Não foi possível abrir a chave " & _stChaveNome
                _stUltimaExcepcao = Excepc.Message
            End Try
        End Function

        '-------------------------------------------------------------------------------------------------
        ' Fecha a chave aberta
        '-------------------------------------------------------------------------------------------------
        Public Function mGravaEFecha() As Boolean
            If IsNothing(_rkChave) = False Then
                ' Flush writes pending changes to disk before the key is closed.
                _rkChave.Flush()
            End If
            mGravaEFecha = mFecharChave()
        End Function
        ''' <summary>
        ''' Closes the held key and clears the field, so the next mAbrirChave opens it again.
        ''' Returns True when no key was held.
        ''' </summary>
        Public Function mFecharChave() As Boolean

            Try
                If IsNothing(_rkChave) = False Then
                    _rkChave.Close()
                    _rkChave = Nothing
                End If
                mFecharChave = True
            Catch Excepc As Exception
                _stUltimoErroTipo = "Registry"
                _stUltimoErro = "Não foi possível fechar a chave " & _stChaveNome
                _stUltimaExcepcao = Excepc.Message
            End Try

        End Function

        '-------------------------------------------------------------------------------------------------
        ' Cria a chave do registry com o nome "Chave"
        '-------------------------------------------------------------------------------------------------
        Public Function mCriarChave() As Boolean
            Try
                ' CreateSubKey opens the key if it already exists, otherwise it creates it. The
                ' handle is closed at once because mAbrirChave reopens the key with the access it
                ' needs.
                Dim vlRegistoAux As Microsoft.Win32.RegistryKey = _
                    Microsoft.Win32.Registry.LocalMachine.CreateSubKey(_stChaveNome)
                vlRegistoAux.Close()
                mCriarChave = True
            Catch Excepc As Exception
                _stUltimoErroTipo = "Registry"
                _stUltimoErro = "Não foi possível criar a chave " & _stChaveNome
                _stUltimaExcepcao = Excepc.Message
            End Try
        End Function


        '-------------------------------------------------------------------------------------------------
        ' Lê um conteúdo do registry
        '-------------------------------------------------------------------------------------------------
        Public Function mLerValor(ByVal stNomeValorAux As String) As Object
            Try
                ' GetValue returns Nothing when the value name is absent. Calling without an open
                ' key raises an exception, which is recorded, and the function returns Nothing.
                mLerValor = _rkChave.GetValue(stNomeValorAux)
            Catch Excepc As Exception
                _stUltimoErroTipo = "Registry"
                _stUltimoErro = "Não foi possível ler o valor " & stNomeValorAux & " da chave " & _stChaveNome
                _stUltimaExcepcao = Excepc.Message
            End Try
        End Function

        '-------------------------------------------------------------------------------------------------
        ' Escreve um valor no registry
        '-------------------------------------------------------------------------------------------------
        Public Function mEscreverValor(ByVal stNomeValorAux As String, _
                ByVal ojValorAux As Object) As Boolean
            Try
                ' The key must have been opened with mAbrirChave(True). A read-only key makes
                ' SetValue raise, which is recorded and gives False. The registry value type is
                ' inferred from the object passed.
                _rkChave.SetValue(stNomeValorAux, ojValorAux)
                mEscreverValor = True
            Catch Excepc As Exception
                _stUltimoErroTipo = "Registry"
                _stUltimoErro = "Não foi possível escrever no valor " & stNomeValorAux & " da chave " & _stChaveNome
                _stUltimaExcepcao = Excepc.Message
            End Try
        End Function

    End Class
End Namespace
