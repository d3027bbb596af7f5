' Wraps a single SqlConnection: it holds the connection string, opens and closes the connection,
' and exposes it through conexao so commands can use it. Failures are stored in three error
' strings and shown immediately through Apoio.Erro, unless pMostraErros is False, in which case
' they stay stored for the caller.
Imports System.Data.SqlClient

Namespace BD
    Public Class Ligacao
        ''' <summary>
        ''' One connection per Ligacao. abrir, fechar and every command built on conexao share it.
        ''' </summary>
        Private _cnConexao As New SqlConnection
        Private _stStringConection As String = ""
        Private _stUltimoErro As String = ""
        Private _stUltimoErroTipo As String = ""
        Private _stUltimaExcepcao As String = ""
        ''' <summary>
        ''' When False, mostraErro shows nothing and does not clear, so errors remain readable
        ''' through the properties.
        ''' </summary>
        Private _blMostrarErros As Boolean = True

        Public Property ligacaoString() As String
            Get
                Return _stStringConection
            End Get
            Set(ByVal Value As String)
                ' The connection is assigned first, so a malformed string throws before
                ' _stStringConection changes and the old value is kept. The error is shown without
                ' being cleared.
                Try
                    _cnConexao.ConnectionString = Value
                    _stStringConection = Value
                Catch err As Exception
                    _stUltimoErroTipo = "Ligação"
                    _stUltimoErro = "Erro ao tentar configurar a ligação com a base de dados"
                    _stUltimaExcepcao = err.Message
                    Me.mostraErro(False)
                End Try
            End Set
        End Property
        Public ReadOnly Property conexao() As SqlConnection
            Get
                Return _cnConexao
            End Get
        End Property
        Public ReadOnly Property pSemErros() As Boolean
            Get
                Return _stUltimoErro = ""
            End Get
        End Property
        Public ReadOnly Property pUltimoErro() As String
            Get
                Return _stUltimoErro
            End Get
        End Property
        Public ReadOnly Property pUltimoErroTipo() As String
            Get
                Return _stUltimoErroTipo
            End Get
        End Property
        Public ReadOnly Property pUltimaExcepcao() As String
            Get
                Return _stUltimaExcepcao
            End Get
        End Property
        Public Property pMostraErros() As Boolean

            Get
                Return _blMostrarErros
            End Get
            Set(ByVal Value As Boolean)
                _blMostrarErros = Value
            End Set
        End Property

        Public Sub limparErro()
            _stUltimoErroTipo = ""
            _stUltimoErro = ""
            _stUltimaExcepcao = ""
        End Sub
        Public Sub mostraErro(Optional ByVal blLimpaErrosAux As Boolean = True)
            If Me.pSemErros Or Not _blMostrarErros Then Exit Sub
            Apoio.Erro.mMostrar(_stUltimoErroTipo, _stUltimoErro, _stUltimaExcepcao, Apoio.Erro.IconCaixa.Aviso)
            If blLimpaErrosAux = True Then
                Me.limparErro()
            End If
        End Sub

        '***********************
        Public Function abrir() As Boolean
            ' An already-open connection returns at once, without touching the notifier, so nested
            ' abrir calls are harmless.
            If _cnConexao.State = ConnectionState.Open Then
                Return True
            End If
            _neNotificarEstado.mMostrar("A ligar ao servidor..")
            Dim cr As Cursor = Cursor.Current
            Try
                ' On either catch the function falls through and returns False, after the Finally
                ' has shown the error.
                _cnConexao.Open()
                Return True
            Catch err As SqlException
                _stUltimoErroTipo = "Ligação ao servidor"
                _stUltimoErro = "Impossível estabelecer ligação com o servidor de base de dados"
                _stUltimaExcepcao = err.Message
            Catch err As Exception
                _stUltimoErroTipo = "Geral"
                _stUltimoErro = "mpossível estabelecer ligação com o servidor de base de dados"
                _stUltimaExcepcao = err.Message
            Finally
                _neNotificarEstado.mRestaurar()
                ' This also runs after a successful open, so any error still stored from earlier
                ' is shown then. When shown, the fields are cleared.
                Me.mostraErro()
            End Try
        End Function

        Public Sub fechar()
            Try
                ' Close is skipped when the connection is already Closed, so calling fechar
                ' repeatedly is harmless.
                If Not (_cnConexao.State = ConnectionState.Closed) Then
                    _cnConexao.Close()
                End If
            Finally
            End Try
        End Sub
    End Class
End Namespace
