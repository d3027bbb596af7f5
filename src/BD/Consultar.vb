' Runs SQL Server commands and DataAdapter fills and updates, catching failures into three error
' strings instead of letting exceptions reach the caller. Each call returns a Boolean, and the
' stored error stays until limparErro or mostraErro clears it, so callers check the result and
' then pSemErros or pUltimoErro. The three public executarReader overloads all go through
' executarComando, whose flags choose scalar, non-query or reader execution. Every database call
' shows a status message through _neNotificarEstado and restores it in a Finally block.
Imports System.Data.SqlClient

Namespace BD
    Public Class Consultar
        ''' <summary>
        ''' Row count from the last non-query or reader call. It starts at -1 and is never reset, so
        ''' the scalar path leaves the previous call's value in place.
        ''' </summary>
        Private _itRegistosAfectos As Integer = -1
        ''' <summary>
        ''' When True, executarComando treats a row count below 1 as a failure and stores the
        ''' missing-record message, yet still returns True.
        ''' </summary>
        Private _blMostrarErroRegistosAfectos As Boolean = False
        ''' <summary>
        ''' pSemErros tests this field for an empty string. None of the execution methods clears
        ''' these fields on success, so an old error stays visible until limparErro or mostraErro
        ''' runs.
        ''' </summary>
        Private _stUltimoErro As String = ""
        Private _stUltimoErroTipo As String = ""
        Private _stUltimaExcepcao As String = ""

        Public ReadOnly Property pRegistosAfectos() As Integer
            Get
                Return _itRegistosAfectos
            End Get
        End Property
        Public Property pMostraRegistosAfectos() As Boolean

            Get
                Return _blMostrarErroRegistosAfectos
            End Get
            Set(ByVal Value As Boolean)
                _blMostrarErroRegistosAfectos = Value
            End Set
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

        '/*****
        '** Nome: executarComando
        '** Descrição: 
        '** Parâmetros:
        '** Retorno:
        '******/
        Private Function executarComando(ByRef drDRAux As SqlDataReader, ByVal scComandoAux As SqlCommand, ByRef stIDAux As Object, ByVal blRetornarIDAux As Boolean, ByVal blRetornarReaderAux As Boolean) As Boolean
            _neNotificarEstado.mMostrar("A consultar a base de dados...")

            Try
                Cursor.Current = Cursors.WaitCursor

                ' The two flags pick one of three calls: ExecuteScalar for a single value such as
                ' a new id, ExecuteNonQuery for the affected count, or ExecuteReader. In the
                ' reader case the open reader goes back through drDRAux and the caller must read
                ' and close it.
                If blRetornarIDAux Then
                    stIDAux = scComandoAux.ExecuteScalar()
                Else
                    If Not blRetornarReaderAux Then
                        _itRegistosAfectos = scComandoAux.ExecuteNonQuery()
                    Else
                        drDRAux = scComandoAux.ExecuteReader()
                        ' For a SELECT, RecordsAffected is -1, so with pMostraRegistosAfectos on,
                        ' every reader call stores the missing-record error.
                        _itRegistosAfectos = drDRAux.RecordsAffected
                    End If
                End If

                ' Example: an UPDATE that matches no rows gives 0, which stores the error, but
                ' True is still returned below. Callers using this flag must also check pSemErros.
                If _blMostrarErroRegistosAfectos AndAlso _itRegistosAfectos < 1 Then
                    _stUltimoErroTipo = "Consulta"
                    _stUltimoErro = "O registo já não existe ou não pode ser gravado"
                    _stUltimaExcepcao = "Poderá ter sido apagado por si ou por outro utilizador." & Chr(13) & Chr(10) & _
                                               "Pode estar arquivado."
                End If

                Return True
            Catch err As SqlException
                _stUltimoErroTipo = "Consulta"
                _stUltimoErro = "Operação cancelada.Poderá existir conflito com outras secções."
                _stUltimaExcepcao = err.Message
            Catch err As Exception
                _stUltimoErroTipo = "Geral"
                _stUltimoErro = "Impossível fazer consulta à base de dados."
                _stUltimaExcepcao = err.Message
            Finally
                _neNotificarEstado.mRestaurar()
            End Try
        End Function

        Public Sub limparErro()
            _stUltimoErroTipo = ""
            _stUltimoErro = ""
            _stUltimaExcepcao = ""
        End Sub
        Public Sub mostraErro(Optional ByVal blLimpaErrosAux As Boolean = True)
            ' Nothing is shown when no error is stored. By default the fields are cleared after
            ' display so the same error is not shown twice.
            If Me.pSemErros Then Exit Sub
            Apoio.Erro.mMostrar(_stUltimoErroTipo, _stUltimoErro, _stUltimaExcepcao, Apoio.Erro.IconCaixa.Aviso)
            If blLimpaErrosAux = True Then
                _stUltimoErroTipo = ""
                _stUltimoErro = ""
                _stUltimaExcepcao = ""
            End If
        End Sub
        Public Function fillDA(ByVal daDAAux As SqlDataAdapter, ByVal dsDSAux As DataSet, Optional ByVal stTabela As String = Nothing, Optional ByVal blEsquemaAux As Boolean = False) As Boolean
            Dim blRetorno As Boolean = False
            _neNotificarEstado.mMostrar("A consultar a base de dados...")

            Try
                Cursor.Current = Cursors.WaitCursor

                ' Schema mode builds only the table structure from the source, with no rows. A
                ' stTabela of Nothing leaves the adapter's default table naming.
                If blEsquemaAux = True Then
                    daDAAux.FillSchema(dsDSAux, SchemaType.Source, stTabela)
                Else
                    ' Without a table name, Fill maps results to the adapter's default table name,
                    ' "Table".
                    If stTabela Is Nothing Then
                        daDAAux.Fill(dsDSAux)
                    Else
                        daDAAux.Fill(dsDSAux, stTabela)

                    End If
                End If
                blRetorno = True
            Catch err As Exception
                _stUltimoErroTipo = "Consulta"
                _stUltimoErro = "Impossível fazer consulta à base de dados."
                _stUltimaExcepcao = err.Message
            Finally
                _neNotificarEstado.mRestaurar()
            End Try
            Return blRetorno
        End Function
        Public Function updateDA(ByVal daDAAux As SqlDataAdapter, ByVal dsDSAlteracaoAux As DataSet, ByVal dsDSAux As DataSet, ByVal stTabela As String) As Boolean
            _neNotificarEstado.mMostrar("A gravar...")
            Try
                Cursor.Current = Cursors.WaitCursor

                ' Only dsDSAlteracaoAux is sent to the adapter. On an exception the error is
                ' stored and the function falls through to return False.
                daDAAux.Update(dsDSAlteracaoAux, stTabela)
                Return True
            Catch err As Exception
                _stUltimoErroTipo = "Consulta"
                _stUltimoErro = "Impossível gravar na base de dados." & Chr(13) & Chr(10) & _
                       "Podem existir várias razões:" & Chr(13) & Chr(10) & _
                       " - Talvez esteja a duplicar códigos" & Chr(13) & Chr(10) & _
                       " - O registo está a ser utilizador noutras secções"
                _stUltimaExcepcao = err.Message
            Finally
                _neNotificarEstado.mRestaurar()
            End Try
        End Function
        '/*****
        '** Nome: executarReader
        '** Descrição: para select
        '** Parâmetros:
        '** Retorno: boolean
        '******/
        Public Function executarReader(ByRef drDRAux As SqlDataReader, ByVal scComandoAux As SqlCommand) As Boolean
            ' Reader path: drDRAux comes back open on success and is Nothing-untouched on failure.
            Return Me.executarComando(drDRAux, scComandoAux, Nothing, False, True)
        End Function
        '/*****
        '** Nome: executarReader
        '** Descrição: para insert, update, delete
        '** Parâmetros:
        '** Retorno: boolean
        '******/
        Public Function executarReader(ByVal scComandoAux As SqlCommand) As Boolean
            ' Non-query path: the affected count lands in pRegistosAfectos.
            Return Me.executarComando(Nothing, scComandoAux, Nothing, False, False)
        End Function
        '/*****
        '** Nome: executarReader
        '** Descrição: Para insert
        '** Parâmetros:
        '** Retorno: boolean
        '******/
        Public Function executarReader(ByVal scComandoAux As SqlCommand, ByRef stIDAux As Object) As Boolean
            ' Scalar path: stIDAux receives the first column of the first row, such as an inserted
            ' id or a COUNT(*).
            Return Me.executarComando(Nothing, scComandoAux, stIDAux, True, False)
        End Function
    End Class
End Namespace
