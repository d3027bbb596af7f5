Imports seguros.Apoio

Namespace recursos
    '''<sumario>Classe para comunicar com o Ms Word</sumario>
    Public Class cartaWord

#Region "Criar Cabeçalho"

        '''<sumario>Função que determina a pasta temporária</sumario>
        '''<remarks>
        '''i) Parâmetros de entra: Sem parêmetros.
        '''ii) Parâmetros de saída: O nome da pasta temporária
        '''</remarks>
        Private Function pastaTemporaria() As String

            pastaTemporaria = ""

            Try

                ' If TEMP is not set this returns Nothing. Callers compare the result with "", and
                ' in Visual Basic that comparison also matches Nothing, so an unset variable stops
                ' the merge too.
                pastaTemporaria = System.Environment.GetEnvironmentVariable("TEMP")

            Catch ex As Exception

                Erro.mMostrar("Pasta temporária", "Impossível saber a pasta temporária", ex.Message, Erro.IconCaixa.Erro)

            End Try

        End Function

        '''<sumario>Função que guarda o cabeçalho dado</sumario>
        '''<remarks>
        '''i) Parâmetros de entra: O nome do ficheiro temporário e a biblioteca onde estão os dados.
        '''ii) Parâmetros de saída: Verdadeiro ou falso conforme o resultado e a sua validade
        '''</remarks>
        Private Function gravarCabecalho(ByVal stFicheiroAux As String, ByVal dtBibliotecaAux As dsApoio.BibliotecaDataTable) As Boolean

            Dim ePonteiro As IEnumerator
            Dim drLinha As dsApoio.BibliotecaRow

            Dim blRes As Boolean = True
            Dim stCabecalho As String = ""
            Dim fiArquivo As IO.FileStream
            Dim swEscrever As IO.StreamWriter
            Dim ecEstado As New Estado

            ecEstado.Show("A criar ficheiro de exportação", True)

            Try

                Try

                    ePonteiro = dtBibliotecaAux.GetEnumerator

                    While ePonteiro.MoveNext

                        drLinha = ePonteiro.Current

                        If stCabecalho <> "" Then
                            ' Each field is a quoted name, and fields are joined by the current
                            ' culture's list separator. With ";" the result is "nome";"morada". An
                            ' empty table gives an empty header.
                            stCabecalho &= Application.CurrentCulture.TextInfo.ListSeparator
                        End If

                        stCabecalho &= Chr(34) & drLinha.nome & Chr(34)

                    End While

                    ' Create truncates an existing file, so no earlier content remains after the
                    ' new lines.
                    fiArquivo = New IO.FileStream(stFicheiroAux, IO.FileMode.Create, IO.FileAccess.Write)
                    swEscrever = New IO.StreamWriter(fiArquivo)

                    With swEscrever

                        'para o ficheiro ser criado sem nenhum erro, gravamos 2 linhas [é possível que apenas 1 linha crie erro do word]
                        .BaseStream.Seek(0, IO.SeekOrigin.Begin)
                        ' WriteLine adds its own line break after the explicit CrLf, so each
                        ' header line is followed by a blank line.
                        .WriteLine(stCabecalho & Chr(13) & Chr(10))
                        .WriteLine(stCabecalho & Chr(13) & Chr(10))

                        .Close()

                    End With

                    swEscrever = Nothing
                    fiArquivo.Close()
                    fiArquivo = Nothing

                Catch ex As Exception

                    ecEstado.Hide()

                    blRes = False
                    Erro.mMostrar("Ficheiro", "Impossível criar/escrever no ficheiro de exportação", ex.Message, Erro.IconCaixa.Erro)

                End Try

            Finally

                ecEstado.Close()

            End Try

            gravarCabecalho = blRes

        End Function

        '''<sumario>Função que cria o cabeçalho do documento</sumario>
        '''<remarks>
        '''i) Parâmetros de entra: O documento e a biblioteca dos dados
        '''ii) Parâmetros de saída: Falso ou verdadeiro conforme o resultado 
        '''</remarks>
        Public Function mCriarCabecalho(ByVal stDocumentoAux As String, _
                                        ByVal dtBibliotecaAux As dsApoio.BibliotecaDataTable) As Boolean

            Dim ecEstado As Estado
            Dim inItem As Integer
            Dim blRes As Boolean = True

            Dim stFicheiro As String
            Dim appWord As Word.Application
            Dim wdDocumento As Word._Document
            Dim stDiretorio As String = pastaTemporaria()

            If stDiretorio = "" Then
                Return False
            End If

            Randomize()
            ' Rnd returns a value in [0, 1), so the suffix is an integer from 1 to 100.
            inItem = Int((100 * Rnd()) + 1)

            ' The parts are not zero-padded. Day 5 at 14:03:09 with suffix 42 gives
            ' "SSEGC5143942.tmp", and other moments can produce the same name, so an earlier file
            ' may be reused.
            stFicheiro = stDiretorio & "\SSEGC" & Now.Day & Now.Hour & Now.Minute & Now.Second & inItem & ".tmp"

            ' The header file must exist before Word opens it as the data source. If writing
            ' fails, Word is never started.
            If Not gravarCabecalho(stFicheiro, dtBibliotecaAux) Then

                Return False

            End If

            ecEstado = New Estado

            ecEstado.Show("A comunicar com o Microsoft Word" & Chr(13) & Chr(10) & "Por favor aguarde...", True)

            Try

                appWord = CreateObject("Word.Application", "")
                appWord.Visible = True

                ' An empty path makes Word start a new blank document.
                If stDocumentoAux <> "" Then

                    wdDocumento = appWord.Documents.Open(stDocumentoAux)

                Else

                    wdDocumento = appWord.Documents.Add()

                End If

                wdDocumento.Select()
                ' Word and the document stay open and visible for the user. Nothing here closes
                ' them or deletes the header file.
                wdDocumento.MailMerge.OpenDataSource(stFicheiro)

            Catch ex As Exception

                ecEstado.Hide()

                blRes = False
                Erro.mMostrar("Word", "Impossível comunicar com o Microsoft Word", ex.Message, Erro.IconCaixa.Erro)

            Finally

                ecEstado.Close()

            End Try

            Return blRes

        End Function

#End Region

#Region "Executar Data Source"

        '''<sumario>Função que repõe os campos no documento</sumario>
        '''<remarks>
        '''i) Parâmetros de entra: O documento e a biblioteca de dados para
        '''  que os dados possam ser repostos no word
        '''ii) Parâmetros de saída: O retorno é verdadeiro em caso de
        '''  sucesso e falso em caso de insucesso.
        '''</remarks>
        Public Function mExecutarDataSource(ByVal stDocumentoAux As String, _
                                            ByVal dtBibliotecaAux As dsApoio.BibliotecaDataTable, _
                                            ByVal slvListaAux As Quaritix.QuaritixListView, _
                                            ByVal wdDestinoAux As Word.WdMailMergeDestination, _
                                            ByVal stCampoMailAux As String, _
                                            ByVal stAssuntoAux As String, _
                                            ByVal blAnexoAux As Boolean) As Boolean

            Dim ecEstado As Estado
            Dim inItem As Integer
            Dim blRes As Boolean = True

            ' A document path is required. An empty one returns False before any file or Word is
            ' touched.
            If stDocumentoAux = "" Then

                Return False

            End If

            Dim stFicheiro, stDiretorio As String

            stDiretorio = pastaTemporaria()
            If stDiretorio = "" Then
                Return False
            End If

            Randomize()
            inItem = Int((100 * Rnd()) + 1)

            stFicheiro = stDiretorio & "\SSEGD" & Now.Day & Now.Hour & Now.Minute & Now.Second & inItem & ".tmp"

            ' The list view writes its rows to the temporary file, which then becomes the merge
            ' data source.
            If Not slvListaAux.mExportarTxt(stFicheiro, dtBibliotecaAux) Then

                Return False

            End If

            Dim wdDocumento As Word._Document

            Dim appWord As Word.Application
            Dim wdAplicar As Word.MailMerge

            ecEstado = New Estado

            ecEstado.Show("A comunicar com o Microsoft Word" & Chr(13) & Chr(10) & "Por favor aguarde...", True)

            Try

                appWord = CreateObject("Word.Application", "")
                appWord.Visible = True

                wdDocumento = appWord.Documents.Open(stDocumentoAux)
                wdDocumento.Select()

                wdAplicar = wdDocumento.MailMerge

                ' The address field, subject and attachment flag are set only for e-mail merges.
                If wdDestinoAux = Word.WdMailMergeDestination.wdSendToEmail Then

                    wdAplicar.MailAddressFieldName = stCampoMailAux
                    wdAplicar.MailSubject = stAssuntoAux
                    wdAplicar.MailAsAttachment = blAnexoAux

                End If

                wdAplicar.OpenDataSource(stFicheiro)
                wdAplicar.Destination = wdDestinoAux
                ' Passing False means Word does not pause to report merge errors.
                wdAplicar.Execute(False)
                wdAplicar = Nothing

                'no caso de ser email nunca tem que responder a salvar
                wdDocumento.Saved = True
                wdDocumento.Close(False)

                If stFicheiro <> "" Then
                    ' An error from Delete is not caught by this block. It reaches the outer
                    ' Catch, so the function returns False even though the merge has already run.
                    Try
                        IO.File.Delete(stFicheiro)
                    Finally
                    End Try
                End If

            Catch ex As Exception

                ' The status window is hidden before the error message is shown, and Finally
                ' closes it on every path.
                ecEstado.Hide()

                Try
                    IO.File.Delete(stFicheiro)
                Catch
                End Try

                blRes = False
                Erro.mMostrar("Word", "Impossível comunicar com o Microsoft Word", ex.Message, Erro.IconCaixa.Erro)

            Finally

                ecEstado.Close()

            End Try

            mExecutarDataSource = blRes

        End Function

#End Region

    End Class
End Namespace
