Imports System.data.sqlclient

''' <summary>
''' All members are Shared and keep state for the whole process. _pmPermissoes must be set before
''' registarAccoes or preparaInsertIDs run, and _stPastaRepositorio before pPastaRepositorio is
''' read. Either one left as Nothing throws NullReferenceException.
''' </summary>
Public Class Funcoes

    REM variaveis publicas estaticas
    Public Shared _neNotificarEstado As seguros.recursos.notificarEstado
    Public Shared _pmPermissoes As seguros.BD.Permissoes
    Public Shared _afAgendaFiltros As seguros.recursos.AgendaFiltros
    Public Shared _lcLicenca As seguros.recursos.Licenca
    Public Shared _fmDicas As Apoio.Dicas
    Public Shared _stPastaRepositorio As String
    Public Shared _dbIRS As Double
    Public Shared _stIDAgente As String 'tem o ID do agente
    Public Shared _fmPrincipal As Principal 'referencia ao formulário principal
    Public Shared _stServidorBD As String
    Public Shared _stBaseDadosBD As String
    Public Shared _stUtilizadorBD As String
    Public Shared _stPasswordBD As String

    Public Shared Property pPastaRepositorio() As String
        Get
            ' Reading this while _stPastaRepositorio is Nothing throws. A trailing backslash is
            ' added so callers can append a file name directly.
            If _stPastaRepositorio.Length = 0 Then Return String.Empty
            If Right(_stPastaRepositorio, 1) <> "\" Then
                Return _stPastaRepositorio + "\"
            Else
                Return _stPastaRepositorio
            End If
        End Get
        Set(ByVal Value As String)
            _stPastaRepositorio = Value
        End Set
    End Property

    REM verifica numa colecção de janelas se existe uma janela do tipo indicado no 2 parametro, se sim retorna a referencia a ela
    Public Shared Function formAberto(ByVal pcFormAux As Principal, ByVal jlJanelaAux As JanelasTipos, Optional ByVal blForcarJanelaAux As Boolean = False) As Quaritix.QuaritixForm
        Dim sfFormASeeAux As Quaritix.QuaritixForm
        Dim sfFormAbertoAux As Quaritix.QuaritixForm

        REM se o parametro de configuracao para novas janelas estiver activado, entao o metodo retorna sempre null
        REM a menos que seja forcada a utilizacao de janelas
        If pcFormAux.pNovasJanelas = True Or blForcarJanelaAux = True Then Return Nothing

        REM inicializa
        sfFormAbertoAux = Nothing
        REM percorre as janelas abertas
        For Each sfFormASeeAux In pcFormAux.MdiChildren
            REM se encontrar uma janela do jlJanelaAux entao retorna a referencia a ela
            If sfFormASeeAux.pJanela = jlJanelaAux Then
                ' Does not stop at the first hit, so with several windows of the same type the
                ' last one in MdiChildren is returned.
                sfFormAbertoAux = sfFormASeeAux
            End If
        Next

        Return sfFormAbertoAux
    End Function

    REM devolve o valor máximo que o contador pode ter para uma determinada tela
    Public Shared Function formCount(ByVal pcFormAux As Principal, ByVal jlJanelaAux As JanelasTipos) As Integer
        Dim sfFormASeeAux As Quaritix.QuaritixForm
        Dim itNumeroFormsAbertosAux, itNumeroMaiorAux As Integer

        If pcFormAux Is Nothing Then Return 0

        REM inicializa
        itNumeroFormsAbertosAux = 0
        itNumeroMaiorAux = 0
        REM percorre as janelas abertas
        For Each sfFormASeeAux In pcFormAux.MdiChildren
            REM se encontrar uma janela do jlJanelaAux entao retorna a referencia a ela
            If sfFormASeeAux.pJanela = jlJanelaAux Then
                itNumeroFormsAbertosAux = itNumeroFormsAbertosAux + 1
                If sfFormASeeAux.pContador > itNumeroMaiorAux Then
                    itNumeroMaiorAux = sfFormASeeAux.pContador
                End If
            End If
        Next

        REM devolve o número + 1
        If itNumeroMaiorAux >= itNumeroFormsAbertosAux Then itNumeroFormsAbertosAux = itNumeroMaiorAux + 1
        Return itNumeroFormsAbertosAux
    End Function

    REM cria uma expressao para ir buscar os ramos associados a agente e companhia
    REM retorna true se a expressao alterou e portanto ramos limpos
    Public Shared Function prepararRamo(ByVal blLimpaRamoAux As Boolean, ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, ByVal cbRamoAux As Quaritix.QuaritixComboBox) As Boolean
        Dim stWhere As String

        prepararRamo = False
        REM se companhia valida
        If stIDCompanhiaAux <> "" Then
            REM cria a condição
            stWhere = "IDAgente='" & stIDAgenteAux & "' AND IDCompanhia='" & stIDCompanhiaAux & "'"
            REM limpa ramo e preenche
            REM se a condicao de agente e companhia mudou, limpa o ramo
            If cbRamoAux.pWhereSQL <> stWhere And blLimpaRamoAux Then
                REM define nova expressao, limpa ramo
                cbRamoAux.pWhereSQL = stWhere
                cbRamoAux.mLimpar(True)
                rEM preenche novamente ramos
                cbRamoAux.mPreencheLista(True)
                If cbRamoAux.Items.Count > 0 Then cbRamoAux.SelectedIndex = 0
                REM retorna que mudou para que os calculos se possam desactivar
                Return True

            Else
                REM define nova expressao
                cbRamoAux.pWhereSQL = stWhere
            End If

        Else
            REM se nao tem companhia, entao limpa sempre
            cbRamoAux.pWhereSQL = ""
            cbRamoAux.mLimpar(True)
            cbRamoAux.mPreencheLista(True)
            If cbRamoAux.Items.Count > 0 Then cbRamoAux.SelectedIndex = 0
            Return True

        End If

    End Function

    REM encontra uma coluna numa dataset de apoio pelo seu nome SQL, sinonimo ou apontador, nome
    Public Shared Function encontrarColuna(ByVal stNomeColuna As String, ByVal dsApoioAux As dsApoio) As dsApoio.BibliotecaRow

        Dim drLinha() As DataRow
        Dim stWhere As String

        stWhere = "campoSQL='" & stNomeColuna & "' or sinonimo='" & stNomeColuna & "' or nome='" & stNomeColuna & "'"
        encontrarColuna = Nothing
        drLinha = dsApoioAux.Biblioteca.Select(stWhere)
        ' With more than one match, the search is repeated on sinonimo and nome only. If that
        ' second search finds nothing, Nothing is returned even though campoSQL matched.
        If drLinha.Length > 1 Then
            stWhere = "sinonimo='" & stNomeColuna & "' or nome='" & stNomeColuna & "'"
            drLinha = dsApoioAux.Biblioteca.Select(stWhere)
        End If
        If drLinha.Length > 0 Then encontrarColuna = drLinha(0)

    End Function

    REM encontra uma coluna numa dataset de apoio pelo seu indice da biblioteca
    Public Shared Function encontrarColuna(ByVal itCodigoBibliotecaAux As Integer, ByVal dsApoioAux As dsApoio) As dsApoio.BibliotecaRow
        Dim drLinha() As DataRow
        Dim stWhere As String

        stWhere = "IDCampo=" & itCodigoBibliotecaAux
        encontrarColuna = Nothing
        drLinha = dsApoioAux.Biblioteca.Select(stWhere)
        If drLinha.Length > 0 Then encontrarColuna = drLinha(0)

    End Function

    REM soma os valores dos 3 v.
    Public Shared Function somarValores(ByVal stV1Aux As String, ByVal stV2Aux As String, ByVal stv3aux As String) As String
        somarValores = "0"
        ' Trim throws on Nothing, so all three arguments must be strings. Empty ones count as 0.
        If stV1Aux.Trim = "" Then stV1Aux = "0"
        If stV2Aux.Trim = "" Then stV2Aux = "0"
        If stv3aux.Trim = "" Then stv3aux = "0"
        Try
            ' CDbl follows the current culture. Any value it cannot convert makes the whole result
            ' "0", for example "abc" + "1" + "2".
            somarValores = CStr(CDbl(stV1Aux) + CDbl(stV2Aux) + CDbl(stv3aux))
        Catch excpErro As Exception

        End Try
    End Function

    REM valida se uma apolice que introduziram já existe, e mostra informação da entidade a que pertence.
    REM caso a apolice não existe, NÃO mostra a informação da entidade e devolve erro
    REM se a apolice está rescindida, coloca uma mensagem a avisar
    REM devolve true se existe
    Public Shared Function analisaApolice(ByVal stIDAgenteAux As String, ByVal stIDCompanhiaAux As String, ByVal stIDRamoAux As String, ByVal stIDApoliceAux As String, ByRef stIDEntidadeAux As String, ByRef stEntidadeNomeAux As String, ByVal lgLigacaoAux As BD.Ligacao, ByVal mdModoAux As ModoEdicao) As Boolean
        Dim cmComando As SqlCommand
        Dim stComando As String
        Dim drDRAux As SqlDataReader
        Dim cs As BD.Consultar
        Dim flErro, flExiste, flRescindida As Boolean

        REM se os valores de companhia, ramo ou apolice estiverem vazios, sai
        If stIDApoliceAux = String.Empty Or stIDCompanhiaAux = String.Empty Or stIDRamoAux = String.Empty Then Return True


        stComando = "SELECT apolices.IDEntidade, entidades.nome AS entidadeNome" & _
                ", (SELECT IDApolice FROM apolicesRescisoes" & _
                " WHERE (IDAgente = apolices.IDAgente) AND (IDApolice = apolices.IDApolice)" & _
                " AND (IDCompanhia = apolices.IDCompanhia) AND " & _
                " (IDRamo = apolices.IDRamo)) AS ApoliceRescindida " & _
                "FROM apolices LEFT OUTER JOIN entidades ON apolices.IDAgente = entidades.IDAgente AND apolices.IDEntidade = entidades.IDEntidade" & _
                " WHERE (apolices.IDAgente = @IDAgente) AND (apolices.IDApolice = @IDApolice) AND (apolices.IDCompanhia = @IDCompanhia)" & _
                " AND (apolices.IDRamo = @IDRamo)"

        REM cria o comando
        cmComando = New SqlClient.SqlCommand(stComando, lgLigacaoAux.conexao)
        ' A parameter whose value is Nothing is not sent by SqlClient, and the query fails with a
        ' missing-parameter error. The empty string keeps the parameter present.
        cmComando.Parameters.AddWithValue("@IDAgente", If(stIDAgenteAux, String.Empty))
        cmComando.Parameters.AddWithValue("@IDApolice", stIDApoliceAux)
        cmComando.Parameters.AddWithValue("@IDCompanhia", stIDCompanhiaAux)
        cmComando.Parameters.AddWithValue("@IDRamo", stIDRamoAux)
        ' Returns False with the outputs unchanged when the connection cannot be opened.
        If lgLigacaoAux.abrir = False Then Exit Function
        flErro = False
        REM inicia os objectos de dados

        cs = New BD.Consultar
        If cs.executarReader(drDRAux, cmComando) = True Then

            REM encontrou o cliente fiscal
            If drDRAux.Read Then
                stIDEntidadeAux = drDRAux.Item("IDEntidade").ToString
                stEntidadeNomeAux = drDRAux.Item("entidadeNome").ToString
                flExiste = True
                ' The subquery returns DBNull unless a rescission row exists for the same agent,
                ' policy, company and branch.
                flRescindida = Not drDRAux.Item("ApoliceRescindida") Is DBNull.Value
            Else
                REM nao existe o cliente fiscal
                flErro = True
            End If
            drDRAux.Close()
        End If
        REM fecha a ligacao
        lgLigacaoAux.fechar()
        cs.mostraErro(True)

        REM avisa caso da apolice nao existir
        If flErro Then
            Apoio.Erro.mMostrar("Validação", "A apólice não existe", "Tem de escolher uma apólice existente", Apoio.Erro.IconCaixa.Aviso)
            stIDEntidadeAux = Nothing
            stEntidadeNomeAux = String.Empty
            Return False
        ElseIf flRescindida And mdModoAux = ModoEdicao.Adicionar Then
            MessageBox.Show("Esta apólice está rescindida, no entanto pode continuar", "Situação de apólice - " & AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If


        ' If executarReader fails, flErro stays False and flExiste stays False, so False is
        ' returned without the validation message.
        Return flExiste
    End Function

    REM Move a row to the location of the row specified by "toRow".
    REM Se o to for menor que 0 entao sai
    Public Shared Sub MoveRowDePara(ByVal from As Integer, ByVal [to] As Integer, ByVal dtTabelaAux As DataTable)
        ' Interpretation of to: it is applied after the source row is removed. Example: rows
        ' A,B,C,D with from=0 and to=2 give B,C,A,D. A to beyond the last row appends.
        If [to] < 0 Then Return

        Dim drRowNovaAux As DataRow = dtTabelaAux.NewRow
        Dim drLinhaAux As DataRow
        Dim itIndiceAux As Integer

        REM clone a row, insert it in the location of "to" remove the row
        REM at "from" and update the table.
        REM primeiro coloco os valores num buffer
        drLinhaAux = dtTabelaAux.Rows(from)
        For itIndiceAux = 0 To dtTabelaAux.Columns.Count - 1
            REM insiro esses mesmos valores na nova linha. [from]
            drRowNovaAux(itIndiceAux) = drLinhaAux(itIndiceAux)
        Next
        REM removo o registo antigo [from]
        dtTabelaAux.Rows.RemoveAt(from)
        REM adiciono a nova linha. [to]
        dtTabelaAux.Rows.InsertAt(drRowNovaAux, [to])
        REM actualiza o datatable
        dtTabelaAux.AcceptChanges()
    End Sub

    REM Abre o help do produto numa pagina
    Public Shared Sub abrirAjuda(ByVal clControlAux As Control, ByVal stPaginaAux As String)
        ' The help file is expected next to the executable. stPaginaAux is given without
        ' extension, and ".htm" is appended.
        System.Windows.Forms.Help.ShowHelp(clControlAux, Application.StartupPath & "\Quaritix Seguros Profissional.chm", HelpNavigator.Topic, stPaginaAux & ".htm")
    End Sub

    REM Abre o help do produto numa pagina
    Public Shared Sub abrirAjuda(ByVal clControlAux As Control)
        System.Windows.Forms.Help.ShowHelp(clControlAux, Application.StartupPath & "\Quaritix Seguros Profissional.chm")
    End Sub

    REM normaliza uma data para o ano mes e dia
    Public Shared Function dataSemHoras(ByVal dtDatatAux As Date) As Date
        ' Keeps only year, month and day. The result has DateTimeKind.Unspecified.
        Dim dataAux As New Date(dtDatatAux.Year, dtDatatAux.Month, dtDatatAux.Day)
        Return dataAux
    End Function

    REM Aceita dados como +20 -30 30 -14 +2
    REM Se receber simbolo + entao conta dias da frente
    REM Se receber - ou nao tiver nenhum simbolo, conta dias para tras
    REM Só aceita dados numéricos
    Public Shared Function dataInteligente(ByVal stDataAux As String) As Date
        Dim stData() As Char
        Dim stNumeroAux As String
        Dim itPosAux As Integer
        Dim blMais As Boolean = False
        Dim dtDataAgora As Date
        Dim dbNumeroDiasAux As Double

        stData = stDataAux.ToCharArray
        REM Procura o simbolo +
        For itPosAux = 0 To stData.Length - 1
            If stData(itPosAux) = "+" Then
                blMais = True
            End If
            ' Every digit is kept wherever it sits. A "+" anywhere makes the count go forward.
            ' Example: "+20" gives now plus 20 days. "30" or "-30" gives now minus 30. "1-2" reads
            ' "12" and goes back 12 days.
            If Asc(stData(itPosAux)) >= Asc("0") And Asc(stData(itPosAux)) <= Asc("9") Then
                stNumeroAux = stNumeroAux & stData(itPosAux)
            End If
        Next
        REM Extrai data inteligente
        dtDataAgora = Now
        REM Numero 
        If IsNumeric(stNumeroAux) = False Then stNumeroAux = "0"
        dbNumeroDiasAux = CDbl(stNumeroAux)
        REM Sai se numero zero ou superior a 50 mil
        If dbNumeroDiasAux = 0 Or dbNumeroDiasAux > 50000 Then Return dtDataAgora
        If blMais Then
            REM Caso seja para soma
            dtDataAgora = dtDataAgora.AddDays(dbNumeroDiasAux)
        Else
            REM Caso seja para diminuir
            dtDataAgora = dtDataAgora.AddDays(-dbNumeroDiasAux)
        End If

        Return dtDataAgora
    End Function

    REM Método que preenche os controlos de edicao de um form
    REM Modo de uso:
    REM colocar o campo TAG dos controlos que se encontram ligados a uma tabela com D
    REM no enduser.vb está a variavel loDrAce que contem a instancia do DataReader
    REM no campo TAG da textbox ou numeric essa coluna encontra-se definida com a letra
    REM que lhe foi atribuida para os movimentos da grelha, identificadores usados nas views da BD.
    REM no campo nome da textbox ou na combo estas têm de ter o nome do campo na tabela associada a precedido das letras txt
    REM EX: txtutilizador
    REM No caso da combo o nome da coluna na view é o nome da coluna com o sufixo nome
    REM EX: colaboradorNome
    REM Se for uma janela nova, o datareader é enviado com nulo

    Public Overloads Shared Sub preencherControlos(ByVal ccColeccaoAux As Control.ControlCollection)
        REM chama a funcao com datareader nulo
        preencherControlos(ccColeccaoAux, Nothing)
    End Sub

    REM preenche controlos com datareader
    Public Overloads Shared Sub preencherControlos(ByVal ccColeccaoAux As Control.ControlCollection, ByVal drDRAux As SqlClient.SqlDataReader)

        Dim stNomeColunaAux As String
        Dim dtDataAux As DateTime
        Dim cbComboBoxAux As Quaritix.QuaritixComboBox
        REM Auxiliar que mostra se é precisso limpar a combo no preenchimento pela função mPreencheLista()
        Dim flLimparComboAux As Boolean

        ' Only TabControl, TabPage and GroupBox are recursed into. Controls inside a Panel or any
        ' other container are neither filled nor cleared.
        For Each clControlo As Control In ccColeccaoAux

            REM apanha o nome a seguir aos primeiros 2 caracteres que sao identificadores
            stNomeColunaAux = Right(clControlo.Name, clControlo.Name.Length - 2)
            REM Controlo de Texto
            If TypeOf clControlo Is TextBox Then
                REM se nao houver datareader ou se houver datareader com campos que nao 
                REM dizem respeito a tabela dos movimentos id, limpa.
                REM caso contrario preenche pelo datareader com o campo do nome da coluna
                REM com o sufixo nome, substituindo o sufixo id
                If drDRAux Is Nothing Or CStr(clControlo.Tag) = "d" Then
                    REM Limpa
                    clControlo.Text = ""
                Else
                    If TypeOf drDRAux.Item(stNomeColunaAux) Is Date And drDRAux.Item(stNomeColunaAux) IsNot DBNull.Value Then
                        REM Preenche o controlo de texto com o Datetime que é pedido respeitando o tipo customizado
                        dtDataAux = drDRAux.GetDateTime(drDRAux.GetOrdinal(stNomeColunaAux))
                        ' A date stored at exactly midnight is shown in short-date format with no
                        ' time. Any other time uses ToString, which keeps the time part.
                        If dtDataAux.Hour = 0 And dtDataAux.Minute = 0 And dtDataAux.Second = 0 Then
                            clControlo.Text = Format(dtDataAux, "d")
                        Else
                            clControlo.Text = drDRAux.Item(stNomeColunaAux).ToString
                        End If
                    Else
                        REM Caso seja um texto normal
                        clControlo.Text = drDRAux.Item(stNomeColunaAux).ToString
                    End If
                End If

            REM Caso seja uma data
            ElseIf TypeOf clControlo Is DateTimePicker Then
                REM se nao houver datareader ou se houver datareader com campos que nao 
                REM dizem respeito a tabela dos movimentos id, limpa.
                REM caso contrario preenche pelo datareader com o campo do nome da coluna
                REM com o sufixo nome, substituindo o sufixo id
                REM no caso de ser uma data e novo, coloca a data com a data actual
                If drDRAux Is Nothing Or CStr(clControlo.Tag) = "d" Then
                    REM Limpa
                    CType(clControlo, DateTimePicker).Value = Date.Now
                Else
                    REM transforma em datetime para devolver o tipo
                    CType(clControlo, DateTimePicker).Value = drDRAux.GetDateTime(drDRAux.GetOrdinal(stNomeColunaAux))
                End If

            REM caso seja uma caixa de verificao
            ElseIf TypeOf clControlo Is CheckBox Then
                REM se nao houver datareader ou se houver datareader com campos que nao 
                REM dizem respeito a tabela dos movimentos id, limpa.
                REM caso contrario preenche pelo datareader com o campo do nome da coluna
                REM com o sufixo nome, substituindo o sufixo id

                If drDRAux Is Nothing Or CStr(clControlo.Tag) = "d" Then
                    REM Limpa
                    CType(clControlo, CheckBox).Checked = False
                Else
                    CType(clControlo, CheckBox).Checked = drDRAux.GetBoolean(drDRAux.GetOrdinal(stNomeColunaAux))
                End If

            REM Caso seja uma combobox
            ElseIf TypeOf clControlo Is Quaritix.QuaritixComboBox Then
                REM verifica se tem de limpar a lista, ou se o dropdown é esquivo ou se ja esta vazia
                REM E PRIMORDIAL TER ESTA CLAUSULA
                cbComboBoxAux = clControlo
                ' Computed before mLimpar runs, so it reflects the list as it was on entry. It is
                ' True for an editable DropDown combo or an empty list.
                flLimparComboAux = cbComboBoxAux.DropDownStyle = ComboBoxStyle.DropDown Or cbComboBoxAux.Items.Count = 0

                REM Caso não seja is no datareader leprea os valores para caso haja perda
                REM de ligação ter ficar guardada essa a escolha
                If drDRAux Is Nothing Then
                    cbComboBoxAux.mLimpar(cbComboBoxAux.DropDownStyle = ComboBoxStyle.DropDown)
                Else
                    With cbComboBoxAux
                        ' Reads two columns per combo. For "cbRamo" they are "IDRamo" and
                        ' "RamoNome". Both must exist in the reader.
                        .pValorInicialCampo1 = drDRAux.Item("ID" & stNomeColunaAux)
                        .pValorInicialCampo2 = drDRAux.Item(stNomeColunaAux & "Nome")
                    End With
                End If

                REM preenche uma nova lista se necessario
                cbComboBoxAux.mPreencheLista(flLimparComboAux)


            REM se tiver um tabMenu com tab's
            REM quando chegar ao tabpage significa que já nao vai haver mais containers
            REM caso isso possa acontecer esta parte terá de ser modificada para apanhar mais containers
            ElseIf TypeOf clControlo Is TabControl Then
                REM Chamada recursiva
                preencherControlos(CType(clControlo, TabControl).Controls, drDRAux)

            ElseIf TypeOf clControlo Is TabPage Then
                REM Chamada recursiva
                preencherControlos(CType(clControlo, TabPage).Controls, drDRAux)

            ElseIf TypeOf clControlo Is GroupBox Then
                REM Chamada recursiva
                preencherControlos(CType(clControlo, GroupBox).Controls, drDRAux)
            End If

        Next

    End Sub

    REM Actualiza os dados de ultima accao, ou seja, preenche as variaveis com as queries do enduser
    REM os primeiros 2 apontadores são para receber o valor das variaveis do enduser
    REM Se DrDRAux está a nulo, significa que não passa dados e fica nulo
    REM utilizador vem preenchido com "" caso este seja nulo
    REM Data vem preenchido com a data actual caso esta seja nula
    Public Shared Sub actualizaUltimaAccao(ByVal drDRAux As SqlClient.SqlDataReader, ByRef stUtilizadorAux As String, ByRef dtDtAlteracaoAux As Date)
        ' Defaults are set first so that the caller still gets "" and the current time when no
        ' reader is given.
        stUtilizadorAux = ""
        dtDtAlteracaoAux = Date.Now

        REM se o datareader for nulo sai pois as 2 ramben sao valores porp do enduser no entanto temos de 
        REM alterar os valotres para os preencher caso estes estejam a nulo
        If drDRAux Is Nothing Then Exit Sub
        REM Preenche os valores como sao no datareader
        stUtilizadorAux = drDRAux.Item("utilizador").ToString()
        ' GetDateTime throws if dtAlteracao is null, so the reader must carry a non-null value.
        dtDtAlteracaoAux = drDRAux.GetDateTime(drDRAux.GetOrdinal("dtAlteracao"))
    End Sub

    REM Mostra uma Última acção
    Public Shared Sub mostrarUltimaAccao(ByVal stUtilizadorAux As String, ByVal dtDtAlteracaoAux As DateTime)
        MessageBox.Show("Último utilizador a editar este registo:" & vbNewLine & _
                        "Utilizador: " & stUtilizadorAux & vbNewLine & _
                        "Data: " & dtDtAlteracaoAux, "Última acção - " & AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    REM consulta os dados dos movimentos filhos, tem de enviar o comando
    REM da grelha o DA, o DS e o nome da tabela
    REM blSoEsquemaAux define se os dados vem carregados com dados ou so com o esquema
    Public Shared Function consultarDetalhes(ByVal blSoEsquemaAux As Boolean, ByVal stTabelaAux As String, ByVal scSelectDetalheAux As SqlCommand, ByVal daDetalhesAux As SqlDataAdapter, ByVal dsDetalhesAux As DataSet, ByVal lgLigacaoAux As BD.Ligacao, ByVal dgGrelhaDetalhesAux As DataGrid, ByVal gdSuperGrelhaAux As Object, ByVal dtDetalheAux As Detalhes) As Boolean

        daDetalhesAux.SelectCommand = scSelectDetalheAux
        REM so actualiza se for na mesma tabela
        REM só vai buscar so o esquema caso este não esteja preenchido. Na nova janela a tabela será nula e vai buscar, no retorno já estará preenchido e putz
        REM remove os dados da tabela caso estes já tenham sido preenchidos e estes venham ao a grelha ao construtor de BD
        If dsDetalhesAux.Tables.IndexOf(stTabelaAux) >= 0 And blSoEsquemaAux Then
            REM remove todos os dados da tabela
            dsDetalhesAux.Tables(stTabelaAux).Rows.Clear()
            Return True
        End If
        REM instancia uma consulta

        Dim csConsultar As New BD.Consultar

        REM Preenchimento dos dados dos detalhes para mostrá-los e Guardar a informaçao dos detalhes no dataset local dsDetalhes
        REM caso seja para carregar só com o esquema
        If blSoEsquemaAux = True Then
            REM so temos de preencher caso a tabela nao exista
            If dsDetalhesAux.Tables.IndexOf(stTabelaAux) < 0 Then
                consultarDetalhes = csConsultar.fillDA(daDetalhesAux, dsDetalhesAux, stTabelaAux, True)
                csConsultar.mostraErro(True)
            End If
        Else

            REM temos de abrir a ligacao para obter as novas informações dos movimentos e saimos se nao foi possivel conectar-se a BD
            REM nova ligação
            If lgLigacaoAux.abrir() = False Then Exit Function

            REM se a tabela já existir vai retirar da lista de tabelas do dataset
            If dsDetalhesAux.Tables.Contains(stTabelaAux) And dsDetalhesAux.Tables.CanRemove(dsDetalhesAux.Tables(stTabelaAux)) Then dsDetalhesAux.Tables.Remove(stTabelaAux)
            REM Carrega dataset
            consultarDetalhes = csConsultar.fillDA(daDetalhesAux, dsDetalhesAux, stTabelaAux, False)

            REM Fecha a conexão
            lgLigacaoAux.fechar()

            REM Mostra erros
            csConsultar.mostraErro(True)

        End If

        REM Caso ocorra algum erro no carregamento do dataset limpa os dados.
        If consultarDetalhes = False Then
            REM Limpa todos os datasets
            dsDetalhesAux.Clear()
        Else

            REM o select já foi executado por isso podemos mandar as primary key como nao nulos
            REM e validar as colunas que podem ser calculadas
            REM ajustes dos controlos consoante o tipo de grelha que esta a ser 
            REM preenchida
            If dtDetalheAux = Detalhes.contactos Then 'grelha de contactos
                dsDetalhesAux.Tables(stTabelaAux).Columns("IDContacto").AllowDBNull = True

                REM campos que fazem o rowchange
                REM estuda qual o objecto de dados da grelha e continua
                AddHandler dsDetalhesAux.Tables(stTabelaAux).RowChanged, AddressOf seguros.recursos.grelhaContactos.validarLinha
                AddHandler dsDetalhesAux.Tables(stTabelaAux).ColumnChanged, AddressOf seguros.recursos.grelhaContactos.validarColuna

                REM chama a gestora dos contactos a interface nao será igual mas seram identicas
                CType(dgGrelhaDetalhesAux, seguros.recursos.grelhaContactos).mActivarEstilo()

            ElseIf dtDetalheAux = Detalhes.documentos Then 'grelha de documentos

                dsDetalhesAux.Tables(stTabelaAux).Columns("IDDocumento").AllowDBNull = True
                REM campos que fazem o rowchange
                REM estuda qual o objecto de dados da grelha e continua
                AddHandler dsDetalhesAux.Tables(stTabelaAux).RowChanged, AddressOf seguros.recursos.grelhaDocumentos.validarLinha
                AddHandler dsDetalhesAux.Tables(stTabelaAux).ColumnChanged, AddressOf seguros.recursos.grelhaDocumentos.validarColuna

                REM chama a gestora dos documentos
                CType(gdSuperGrelhaAux, seguros.recursos.grelhaDocumentos).mActivarEstilo()


            ElseIf dtDetalheAux = Detalhes.certificados Then 'grelha de certificados

                dsDetalhesAux.Tables(stTabelaAux).Columns("IDCertificado").AllowDBNull = True
                REM campos que fazem o rowchange
                REM estuda qual o objecto de dados da grelha e continua
                AddHandler dsDetalhesAux.Tables(stTabelaAux).RowChanged, AddressOf seguros.recursos.grelhaCertificados.validarLinha
                AddHandler dsDetalhesAux.Tables(stTabelaAux).ColumnChanged, AddressOf seguros.recursos.grelhaCertificados.validarColuna
                ' Returns False before the grid is bound if the certificate style cannot be
                ' loaded.
                If CType(dgGrelhaDetalhesAux, seguros.recursos.grelhaCertificados).mActivarEstilo(lgLigacaoAux) = False Then Return False

            ElseIf dtDetalheAux = Detalhes.sinistrados Then 'grelha de sinistrados

                dsDetalhesAux.Tables(stTabelaAux).Columns("IDSinistrado").AllowDBNull = True
                REM campos que fazem o rowchange
                REM estuda qual o objecto de dados da grelha e continua
                AddHandler dsDetalhesAux.Tables(stTabelaAux).RowChanged, AddressOf seguros.recursos.grelhaSinistrados.validarLinha
                AddHandler dsDetalhesAux.Tables(stTabelaAux).ColumnChanged, AddressOf seguros.recursos.grelhaSinistrados.validarColuna
                CType(dgGrelhaDetalhesAux, seguros.recursos.grelhaSinistrados).mActivarEstilo(lgLigacaoAux)

            ElseIf dtDetalheAux = Detalhes.modelosImportacao Then
                REM carrega um novo estilo para grelha de modelos de importação
                dsDetalhesAux.Tables(stTabelaAux).Columns("campoSQL").AllowDBNull = True
                REM insere os valores por defeito do booleanos. Quando é uma nova linha na grelha
                dsDetalhesAux.Tables(stTabelaAux).Columns("procuraNoDono").DefaultValue = 0
                dsDetalhesAux.Tables(stTabelaAux).Columns("procuraComNome").DefaultValue = 0
                dsDetalhesAux.Tables(stTabelaAux).Columns("ano4Digitos").DefaultValue = 0
                dsDetalhesAux.Tables(stTabelaAux).Columns("anoNoFim").DefaultValue = 0
                dsDetalhesAux.Tables(stTabelaAux).Columns("comSeparador").DefaultValue = 0
                dsDetalhesAux.Tables(stTabelaAux).Columns("retirarZerosAntes").DefaultValue = 0
                dsDetalhesAux.Tables(stTabelaAux).Columns("formatarTipo").DefaultValue = FormatarTipoImportacao.Nenhum

                REM chama a gestora de modelos e mostra o novo estilo
                CType(gdSuperGrelhaAux, seguros.recursos.grelhaModelosImportacao).mActivarEstilo()
            End If
            REM permite inserir registos no datagrid
            dsDetalhesAux.EnforceConstraints = False
            REM carrega o datagrid com o dataset
            dgGrelhaDetalhesAux.DataSource = dsDetalhesAux.Tables(stTabelaAux)
        End If
    End Function

    REM Função de criação de parâmetros para utilização com o sqlclient
    REM validar o tipo coluna
    REM de acordo com regras definidas
    Public Shared Function criarParametro(ByVal stNomeAux As String, ByVal tpTipoAux As SqlDbType, ByVal ojValorAux As Object) As SqlClient.SqlParameter
        REM instancia o novo parametro
        Dim cpAux As New SqlClient.SqlParameter

        REM define os dados do parâmetro
        With cpAux
            REM Nome do parâmetro adiciona o arroba
            .ParameterName = "@" & stNomeAux
            REM Tipo do parâmetro
            .SqlDbType = tpTipoAux
            REM Se o valor for nulo atribui nulo da BD
            If ojValorAux Is DBNull.Value Then
                .Value = DBNull.Value
            ElseIf CStr(ojValorAux) = "" Then
                REM Se o valor for vazio
                REM Se a coluna for número atribui zero
                REM Caso seja texto atribui nulo do sql server
                If tpTipoAux = SqlDbType.Float Then
                    .Value = 0
                Else
                    .Value = DBNull.Value
                End If
            Else
                REM caso haja valor é atribuido o campo tal qual vem
                .Value = ojValorAux
            End If
        End With

        REM devolve o parâmetro
        criarParametro = cpAux
    End Function

    REM função que apaga um registo da BD, recebe a ligação e o comando a executar e devolve se funcionou ou nao
    REM função criada para ser usada por varias classes, evita repetir codigo
    REM Caso haja uma Foreign Key
    Public Shared Function apagaRegistoGeral(ByVal lgLisgacaoAux As BD.Ligacao, ByVal scCmdAux As SqlClient.SqlCommand) As Boolean
        Dim csExecutar As BD.Consultar

        REM Faz a ligação à base de dados e sai caso não seja possível
        If lgLisgacaoAux.abrir() Then

            REM transaccao para apagar o conteudo que esta relacionado e apagar a area de trabalho
            Dim trnTrasaccaoAux As SqlClient.SqlTransaction = lgLisgacaoAux.conexao.BeginTransaction()
            ' A command run on a connection with an open transaction must carry that transaction,
            ' or SqlClient throws InvalidOperationException. scCmdAux must use
            ' lgLisgacaoAux.conexao.
            scCmdAux.Transaction = trnTrasaccaoAux

            REM apaga o cliente, declara objecto e mostra os registos afectados
            csExecutar = New BD.Consultar
            REM vou perguntar para confirma o numero de registos que foram afectados
            csExecutar.pMostraRegistosAfectos = True
            apagaRegistoGeral = csExecutar.executarReader(scCmdAux)

            REM verifica se conseguiu guardar o registo pai 
            If apagaRegistoGeral Then
                REM guarda todas as alterações feitas a tabela
                trnTrasaccaoAux.Commit()
            Else
                REM desfaz todas as alterações feitas a tabela
                trnTrasaccaoAux.Rollback()
            End If

            REM fecha a ligação
            lgLisgacaoAux.fechar()
            REM Mostra erros
            csExecutar.mostraErro(True)

        End If
    End Function


    REM metodo que grava todas as acções na BD consoante os dados que esta a receber
    REM Recebe obrigatoriamente o objecto de ligação da janela actual, para assim partilhar a mesma
    REM A janela, ao enviar os dados aqui para serem gravados grava dentro de uma if para saber se é preciso gravar
    REM A accao, a seccao (nome do documento) e o registo (o nome, o numero da apolice)
    REM por defeito vai inserir os dados do colaborador, apanhados do _pmPermissoes
    REM Não é preciso enviar os dados de data e utilizador
    Public Shared Sub registarAccoes(ByVal lgLisgacaoAux As BD.Ligacao, ByVal acAccaoAux As Accoes, ByVal jtSeccaoAux As JanelasTipos, ByVal stRegistoAux As String)
        REM se as accoes nao estao a ser guardadas entao saio
        If Funcoes._pmPermissoes.pRegistarAccoes = False Then Exit Sub

        ' This method neither opens nor closes the connection. The result of executarReader is
        ' ignored, so a failed log entry does not stop the caller.
        Dim scAccoAux As New SqlClient.SqlCommand("", lgLisgacaoAux.conexao)
        REM Define o comando SQL
        scAccoAux.CommandText = "INSERT INTO accoes (accao, seccao, registo, utilizador) VALUES (@Paccao, @Pseccao, @Pregisto, @Putilizador)"

        REM Define um objecto para usar na execução dos comandos
        Dim csAux As New BD.Consultar

        REM Adiciona os parâmetros do comando
        With scAccoAux.Parameters
            .Add(criarParametro("Paccao", SqlDbType.Int, acAccaoAux))
            .Add(criarParametro("Pseccao", SqlDbType.NVarChar, Janelas.JanelasTiposDescricao(jtSeccaoAux)))
            .Add(criarParametro("Pregisto", SqlDbType.NVarChar, stRegistoAux))
            .Add(criarParametro("Putilizador", SqlDbType.NVarChar, _pmPermissoes.pColaboradorNome20))
        End With

        REM executa o comando
        csAux.executarReader(scAccoAux)

    End Sub

    REM metodo de sobreposição que tal como o de cima grava algo nas acções
    REM Recebe o modo de edição que pode ser o aadicionar ou alterar
    REM O resto é igual
    Public Shared Sub registarAccoes(ByVal lgLisgacaoAux As BD.Ligacao, ByVal meModoAux As ModoEdicao, ByVal jtSeccaoAux As JanelasTipos, ByVal stRegistoAux As String)
        ' Adicionar maps to Accoes.Adicionar. Every other edit mode is logged as Accoes.Alterar.
        registarAccoes(lgLisgacaoAux, CType(IIf(meModoAux = ModoEdicao.Adicionar, Accoes.Adicionar, Accoes.Alterar), Accoes), jtSeccaoAux, stRegistoAux)
    End Sub

    REM Cria uma expressão sql de insert o conteudo da tabela coloca uma coleccao de 
    REM elementos importacao que constem da tabela (do datacolum que vem do datatable de importacao que esta no dataset) e um scSqlAux final para se continuarem, a op
    REM deve indicar o nome da tabela antes do geral, ficando a expressao insert into contactos (
    REM résta apenas abrir a ligação e executar, os parametros e o comando já vao definidos.

    Public Shared Sub preparaInsertIDs(ByVal scSQLAux As SqlClient.SqlCommand, ByVal stTabelaAux As String, ByVal alImportacaoAux As ArrayList)
        Dim impImportacaoAux As Utilitarios.Importacao
        REM string para concatenar os dados a entrar
        Dim stDadosAux1 As String = "utilizador"
        Dim stDadosAux As String = "@Putilizador"
        REM limpa parametros e adiciona o putilizador
        REM temos de limpar pois o sql passa o comando de uma classe para outra por ref
        scSQLAux.Parameters.Clear()
        ' The user value is capped at 20 characters: "Import-" is 7 characters plus at most 13
        ' from the name.
        scSQLAux.Parameters.Add(criarParametro("Putilizador", SqlDbType.NVarChar, "Import-" & Left(_pmPermissoes.pColaboradorNome20, 13)))
        REM adiciona os parametros para cada dado a inserir
        For Each impImportacaoAux In alImportacaoAux
            ' Column and table names go straight into the SQL text, so pCampo must be a column of
            ' stTabelaAux. Example: fields nome, nif give "INSERT INTO contactos (utilizador,
            ' nome, nif) VALUES (@Putilizador, @Pnome, @Pnif)".
            stDadosAux1 = stDadosAux1 & (", " & impImportacaoAux.pCampo)
            stDadosAux = stDadosAux & (", @P" & impImportacaoAux.pCampo)
            scSQLAux.Parameters.Add(criarParametro("P" & impImportacaoAux.pCampo, impImportacaoAux.pTipoBD, impImportacaoAux.pValor))
        Next

        REM adiciona os parenteses ao redor dos campos a inserir
        stDadosAux1 = "(" & stDadosAux1 & ")"
        stDadosAux = "(" & stDadosAux & ")"

        REM une tudo
        scSQLAux.CommandText = "INSERT INTO " & stTabelaAux & " " & stDadosAux1 & " VALUES " & stDadosAux

    End Sub

    REM função que mostra uma mensagem de erro
    REM recebe valor booleano indicando erro, e a mensagem a enviar
    REM se for verdade sai pois nao é erro, caso contrario mostra a mensagem
    Public Shared Sub mostrarErroValidacao(ByVal formValidoAux As Boolean, ByVal stMensagemAux As String)
        ' Shows the message only when the form is not valid.
        If formValidoAux = True Then Exit Sub
        Apoio.Erro.mMostrar("Validação", "Existe informação incorrecta.", stMensagemAux, Apoio.Erro.IconCaixa.Aviso)
    End Sub

    REM funcao para validacao de numeros em campos de texto
    REM recebe como parametro a string enviada e devolve true ou false convertendo a string no meio
    REM caso a string faça parte do comportamento padrão e o campo esteja nulo retorna true
    REM faz pela 1 forma, metodo is numeric visual basic (sim, é estranho mas o purista do vb nao o qq depois possa trocar
    REM 1- estando a false a string de msg é obrigatória
    REM nela adiciono o campo com erro caso já existam erros e acrescento um pelinone (\r\n) e depois no fim da linha eu adiciono a mensagem
    REM 2- Faz um teste de booleanos e displica um booleano
    Public Shared Function numeroValido(ByVal stValorAux As String, Optional ByVal stCampoAux As String = "", Optional ByRef stMensagemAux As String = "", Optional ByVal blDecimalAux As Boolean = False) As Boolean
        REM passa em 1,2,3 premissas para retornar true
        REM preparação do booleano
        numeroValido = True
        REM só testa caso este seja nulo senão dá erro
        If Not stValorAux Is Nothing Then
            REM testa caso não seja, podem passar null
            If stValorAux <> "" Then
                Try
                    REM Para verificar se é decimal ou não
                    If blDecimalAux = True Then
                        Dim dbValor As Double = CDbl(stValorAux)
                    Else
                        ' Nothing or "" is accepted as valid and leaves the message untouched. Any
                        ' other value is checked with CDbl when blDecimalAux is True, and with
                        ' IsNumeric otherwise.
                        numeroValido = IsNumeric(stValorAux)
                    End If
                Catch ex As Exception
                    numeroValido = False
                End Try

                If numeroValido = False Then
                    REM falha na condicao 1
                    REM acrescenta o campo a caixa de mensagens
                    REM caso já existam erros
                    REM se existirem erros, acrescento um pelinone e a mensagem
                    If stMensagemAux <> "" Then stMensagemAux = stMensagemAux & vbNewLine
                    ' Each error is appended on its own line, for example "- O campo NIF tem de
                    ' ter um número válido".
                    stMensagemAux = stMensagemAux & "- O campo " & stCampoAux & " tem de ter um número válido"
                End If
            End If
        End If
    End Function

    REM funcao para validacao de datas em campos de texto
    REM recebe como parametro a string enviada e devolve true ou false convertendo a string no meio
    REM caso a string faça parte do comportamento padrão e o campo esteja nulo retorna true
    REM 1- estando a false a string de msg é obrigatória
    REM nela adiciono o campo com erro caso já existam erros e acrescento um pelinone (\r\n) e depois no fim da linha eu adiciono a mensagem
    Public Shared Function dataValida(ByVal stValorAux As String, Optional ByVal stCampoAux As String = "", Optional ByRef stMensagemAux As String = "") As Boolean
        REM atribuição com redução para linha
        REM caso seja data ou seja nulo que é um tipo valido então converte para data, senão retorna false
        dataValida = IsDate(stValorAux) Or stValorAux = ""

        REM caso hajam erros acrescentar outra linha e a mensagem senão apenas a mensagen
        REM se ja houver uma linha no fim coloca um pelinggo
        If dataValida = False Then
            REM existem erros adicionar um pelinone na msg
            If stMensagemAux <> "" Then stMensagemAux = stMensagemAux & vbNewLine
            REM mete a mensagem no fim
            stMensagemAux = stMensagemAux & "- O campo " & stCampoAux & " tem de ter uma data válida"
        End If

    End Function

    REM Par qualquer combo
    REM Se a combo esta preenchida, então tem um valor válido
    REM Se está nula é porque está vazio
    REM optei por nao usar o metodo mValido porque este usa o texto nao o id da combo
    REM caso tenha um valor pode ocorrer um erro de combo limpa jogar aqui mas da outra classe
    REM que os separa, porque existe a funcao mValor1Seleccionado que devolve nulo caso a combo esteja vazia
    Public Shared Function dataCombo(ByVal cbComboAux As Quaritix.QuaritixComboBox, Optional ByVal stCampoAux As String = "", Optional ByRef stMensagemAux As String = "") As Boolean
        ' A combo with no selected value passes. This leaves the field required or optional at the
        ' caller's choice.
        dataCombo = cbComboAux.mValido Or cbComboAux.mValor1Seleccionado Is Nothing

        If dataCombo = False Then
            REM existem erros adicionar um pelinone na msg
            If stMensagemAux <> "" Then stMensagemAux = stMensagemAux & vbNewLine
            REM mete a mensagem no fim
            stMensagemAux = stMensagemAux & "- Tem de preencher o campo " & stCampoAux & ". O registo não existe"
        End If
    End Function

    REM função que valida uma dataTable de detalhes, quando recebe a informação de que as colunas obrigatorias estão preenchidas
    REM na tabela
    Public Shared Function tabelaValida(ByVal blValidaAux As Boolean, ByVal stNomeTabelaAux As String, ByRef stMensagemAux As String) As Boolean
        ' Only passes the flag through, adding a line to the message when it is False.
        tabelaValida = blValidaAux

        REM caso esteja o dt valido, retorna true, caso contrario tem de indicar que esta a haver erros
        If blValidaAux = False Then

            REM existem erros adicionar um pelinone na msg
            If stMensagemAux <> "" Then stMensagemAux = stMensagemAux & vbNewLine

            REM adicionar erros no fim
            stMensagemAux = stMensagemAux & "- A grelha de " & stNomeTabelaAux & " tem erros"

        End If

    End Function

    REM encripta uma string recebida e envia a nova
    REM sempre com o mesmo tamanho
    REM a string enviada é construida por:
    REM 2 caracteres, valor ao qual foi adicionado aos numeros das letras
    REM dois caracteres com o tamanho da string
    REM numeros: 3 digitos por caractere
    REM numeros random
    Public Shared Function encriptar(ByVal stValorAux As String) As String
        Dim tpStringAux() As Char
        Dim itVariacaoAux, itCounterAux As Integer
        Dim stCodigoAux As String
        Dim rdNumeroRandom As New Random
        Dim stLinhaAux As String

        REM Define a variação
        REM para dar uma maior aleatoridade ao tamanho do ramdom
        REM utilizei uma variação mínima de 37, assim o valor inicial do random começa a partir de quase metade da tabela
        itVariacaoAux = rdNumeroRandom.Next(1, 49)
        REM limpa o código auxiliar que serve para dar pistas de como está desencriptada
        stCodigoAux = CType(itVariacaoAux + 37, String)
        REM Coloca os dois caracteres que indicam a variação
        Do Until stCodigoAux.Length >= 2
            REM acrescenta zero até ter 2 digitos
            stCodigoAux = "0" & stCodigoAux
        Loop
        ' A length of 100 or more gives a 3-digit size field. The fixed 2-digit read in
        ' desencriptar would then misplace every character.
        Dim stTamanhoAux As String = stValorAux.Length
        REM acrescenta zero até ter 2 digitos caso a string seja menor que isso
        If stTamanhoAux.Length < 2 Then stTamanhoAux = "0" & stTamanhoAux
        stCodigoAux = stCodigoAux & stTamanhoAux
        REM Cria um array de caracteres com a string
        tpStringAux = stValorAux.ToCharArray
        REM percore o array
        For itCounterAux = 0 To stValorAux.Length - 1
            REM define o valor encriptado, com variação da tabela
            stLinhaAux = CType(Asc(tpStringAux(itCounterAux)) + itVariacaoAux, String)

            REM Acrescenta um zero para que tenha sempre 3 numeros se tiver menos
            Do Until stLinhaAux.Length >= 3
                REM acrescenta zero até ter 3 digitos
                stLinhaAux = "0" & stLinhaAux
            Loop

            REM acumula a string encriptada
            stCodigoAux = stCodigoAux & stLinhaAux
        Next

        REM acrescenta resto da string
        Do Until stCodigoAux.Length >= 40
            REM acrescenta caractere randomn
            stCodigoAux = stCodigoAux & CType(rdNumeroRandom.Next(1, 9), String)
        Loop

        REM envia a nova string
        Return stCodigoAux
    End Function

    REM desencripta uma string recebida e envia a nova
    REM a string recebida deve ser construida por:
    REM 2 caracteres, valor ao qual foi somado aos numeros das letras
    REM dois caracteres com o tamanho da string
    REM numeros: 3 digitos por caractere
    REM numeros random
    REM Valida se a string a descodificar é valida
    REM e uma string com o mesmo tamanho que as criadas inicialmente
    Public Shared Function desencriptar(ByVal stValorAux As String) As String
        Dim tpStringAux() As Char
        Dim itIndiceAux, itGerarAux As Integer
        Dim itValorAux, itVariacaoAux, itTamanhoTextoAux As Integer
        Dim stLeituraAux As String
        Dim blValidoAux As Boolean

        REM inicia a string desencriptada
        stLeituraAux = ""
        REM testa o tamanho da string a desencriptar
        If stValorAux Is Nothing Then Return stLeituraAux
        REM tem de ter 40 caracteres de comprimento
        If stValorAux.Length <> 40 Then Return stLeituraAux
        REM se forem 40 caracteres continua
        REM inicializa a variavel boleana como true e se um dos caracteres nao estiver num conjunto de caracteres validos
        REM fica com false, esses caracteres são os numeros entre 0 e 9
        blValidoAux = True
        REM converte a string num array de caracteres
        tpStringAux = stValorAux.ToCharArray
        REM percorre a string com todos os caracteres para fazer as verificações pedidas
        For itGerarAux = 0 To stValorAux.Length - 1
            REM se nao for um numero o caractere é incorrecto
            REM e a partir dai fica sempre false
            If Asc(tpStringAux(itGerarAux)) >= Asc("0") And Asc(tpStringAux(itGerarAux)) <= Asc("9") And blValidoAux Then
                REM Define como válido caso seja um desses caracteres
                blValidoAux = True
            Else

                ' Once a non-digit is found the flag stays False. The And with blValidoAux in the
                ' test above keeps later digits from resetting it. A single non-digit makes the
                ' result "".
                blValidoAux = False
            End If
        Next

        REM Passados os testes, então começa a desencriptação
        Dim stVariacao, stValor As String
        REM inicia o valor como 0
        itTamanhoTextoAux = 0
        REM Se continua a ser válido
        If blValidoAux Then
            REM inicia os caracteres
            stVariacao = ""
            stValor = ""
            REM Indica o inicio dos dados da string (2 da variação e 2 do tamanho)
            itTamanhoTextoAux = 0
            For itGerarAux = 0 To 1
                stVariacao = stVariacao & tpStringAux(itGerarAux)
            Next
            REM coloca a variação
            itVariacaoAux = CType(stVariacao, Integer) - 37

            REM vai buscar o tamanho do texto
            itTamanhoTextoAux = CType(stValorAux.Substring(2, 2), Integer)


            REM inicia a leitura dos caracteres depois dos 4 caracteres do inicio da string
            itIndiceAux = 4
            REM percore o array com o número de caracteres do texto
            For itGerarAux = itIndiceAux To itTamanhoTextoAux + 3
                stVariacao = ""
                REM 3 digitos por caractere
                For itValorAux = 0 To 2
                    stVariacao = stVariacao + CStr(tpStringAux(itIndiceAux + itValorAux))
                Next
                REM Obtêm o caractere fazendo o inverso da variação
                stLeituraAux = stLeituraAux & Chr(CType(stVariacao, Integer) - itVariacaoAux)
                REM avança em tres no array de caracteres
                itIndiceAux = itIndiceAux + 3
            Next
        End If

        REM envia a string desencriptada
        Return stLeituraAux
    End Function
    REM Encripta o numero de série de um disco

    Public Shared Function encriptarSerial() As String
        REM ver serie do disco c:
        Dim tpSerialAux() As Char
        encriptarSerial = ""
        Dim cnNomeAux As New recursos.GetVol
        Dim itCounterAux As Integer
        REM pega no numero de serie do disco
        Dim stSerialAux As String = cnNomeAux.GetVolumeSerial("c")
        ' Returns "" when the serial of drive c cannot be read.
        If cnNomeAux.pComErro = True Then Exit Function

        tpSerialAux = stSerialAux.ToCharArray
        REM Percorre a string e altera os numeros menores que 8
        stSerialAux = ""
        For itCounterAux = 0 To tpSerialAux.Length - 1
            If Not (Asc(tpSerialAux(itCounterAux)) >= 48 And Asc(tpSerialAux(itCounterAux)) <= 57) Then
                REM coloca em serial Aux os valores não numéricos
                stSerialAux = stSerialAux & tpSerialAux(itCounterAux)
            Else
                ' Digits 0..7 become 2..9, while 8, 9 and non-digits are kept. Example:
                ' "1A3F-09C7" becomes "3A5F-29C9".
                If (CInt(CStr(tpSerialAux(itCounterAux))) >= 8) Then
                    REM se o numero nao for inferior a 8 coloca tal e qual
                    stSerialAux = stSerialAux & tpSerialAux(itCounterAux)
                Else
                    REM os números inferiores a 8 são somados com 2
                    stSerialAux = stSerialAux & CType(CInt(CStr(tpSerialAux(itCounterAux))) + 2, String)
                End If
            End If
        Next

        REM Limita o Valor da string a 11 caracteres
        If stSerialAux.Length > 11 Then stSerialAux = Left(stSerialAux, 11)

        REM Envia valor para o nome do encriptador
        Return stSerialAux
    End Function
    REM verifica se existe um ficheiro
    REM retorna true se sim e false se nao existir
    Public Shared Function ExisteFicheiro(ByVal stCaminhoAux As String) As Boolean

        REM sai se o ficheiro for nulo
        If stCaminhoAux.Trim = "" Then Return False

        REM retorna o valor do testar se o ficheiro existe da class Files
        Return IO.File.Exists(stCaminhoAux)
    End Function
    REM copia um ficheiro (android )
    REM recebe como parametro a origem, o destino e o retorno true/false se conseguiu copiar
    REM dá erro caso os paramentros sejam nulos ou nao funcibne
    REM passos:
    REM valida parametros
    REM verifica se o ficheiro existe (caso contrario dá erro)
    REM cria a funcao de copiar ficheiro em system.io
    REM verifica se tem erros.
    Public Shared Function CopiarFicheiro(ByVal stOrigemAux As String, ByVal stDestinoAux As String) As Boolean

        REM sai logo se os parametros forem nulos dá erro caso contrario sai
        If stOrigemAux.Trim = "" Or stDestinoAux.Trim = "" Then Return False

        REM Valida se o ficheiro existe sai se nao existir o ficheiro
        If ExisteFicheiro(stOrigemAux) = False Then Return False

        REM Estado
        Dim fmEstado As New Apoio.Estado



        REM mostra o estado enquanto carrega o ficheiro
        fmEstado.Show("A copiar ficheiro " & stOrigemAux & vbNewLine & _
                            "Por favor aguarde...", True)

        REM copia o ficheiro
        REM caso de erro mostra a mensagem
        Try
            ' Returns False on any copy failure, because the function result defaults to False.
            FileCopy(stOrigemAux, stDestinoAux)
            REM coloca o valor boleano se existe valor
            CopiarFicheiro = True
        Catch ex As Exception
            REM esconde o estado primeiro para não dar erros
            fmEstado.Hide()
            Apoio.Erro.mMostrar(AssemblyInfo.Title, _
                "Erro ao tentar copiar o ficheiro", _
                "Ficheiro: " & stOrigemAux & _
                vbNewLine & "Destino: " & stDestinoAux & vbNewLine & _
                vbNewLine & ex.Message, Apoio.Erro.IconCaixa.Erro)
        Finally
            REM esconde o estado
            fmEstado.Close()
        End Try

    End Function
    REM apaga um ficheiro
    REM parametros: nome do ficheiro e retorna t/f se apagou ou nao
    Public Shared Function apagarFicheiro(ByVal stFicheiroAux As String, ByVal blMostraErrosAux As Boolean) As Boolean
        REM tenta ideologia android com exception
        REM verifica se existe o ficheiro
        If ExisteFicheiro(stFicheiroAux) = False Then
            ' A missing file returns False. The message appears only when blMostraErrosAux is set.
            If blMostraErrosAux Then MessageBox.Show("Impossível apagar. O ficheiro " & stFicheiroAux & " não existe.", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        REM apaga o ficheiro
        REM Estado
        Dim fmEstado As New Apoio.Estado

        REM mostra o estado enquanto apaga o ficheiro
        fmEstado.Show("A apagar ficheiro " & stFicheiroAux & vbNewLine & _
                            "Por favor aguarde...", True)
        REM caso de erro mostra a mensagem
        Try
            IO.File.Delete(stFicheiroAux)
            REM coloca o valor boleano se existe valor
            Return True
        Catch ex As Exception
            REM esconde o estado primeiro para não dar erros
            fmEstado.Hide()
            If blMostraErrosAux Then Apoio.Erro.mMostrar(AssemblyInfo.Title, _
                "Impossível apagar o ficheiro " & stFicheiroAux & ". Pode não ter permissões.", _
                ex.Message, Apoio.Erro.IconCaixa.Erro)
            Return False
        Finally
            REM esconde o estado
            fmEstado.Close()
        End Try
    End Function
    REM repositorio: Abre um ficheiro
    REM abre o ficheiro com a aplicaçao que estiver por defeito a aplicação
    REM pede por parametro o nome do ficheiro no repositorio
    REM garante o caminho com \ na pasta, caso nao tenha no fim, e qd faz combinação coloca caminho + ficheiro
    ''' <summary>
    ''' Abre um ficheiro contido no repositório
    ''' ATENÇÃO - Necessita do nome do ficheiro e não pode ser nulo
    ''' </summary>
    ''' <param name="stNomeFicheiroAux">Nome do ficheiro a abrir</param>
    ''' <remarks></remarks>
    Public Shared Sub Repositorio_abrir(ByVal stNomeFicheiroAux As String)

        REM caso seja nulo avisa
        If stNomeFicheiroAux.Trim() = String.Empty Then
            MessageBox.Show("Não existe ficheiro para abrir", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        REM Valida se o ficheiro existe, saindo
        If ExisteFicheiro(pPastaRepositorio & stNomeFicheiroAux.Trim()) = False Then
            Apoio.Erro.mMostrar(AssemblyInfo.Title, _
                "O ficheiro " & stNomeFicheiroAux.Trim() & " não existe", _
                "Na pasta " & pPastaRepositorio & vbNewLine & _
                "Ficheiro " & stNomeFicheiroAux, _
                Apoio.Erro.IconCaixa.Exclamacao)
            Exit Sub
        End If

        REM Abre o Ficheiro com a aplicação por defeito
        Dim prProcessoAux As New System.Diagnostics.Process
        With prProcessoAux.StartInfo
            .UseShellExecute = True
            .Verb = "open"
            .WindowStyle = ProcessWindowStyle.Normal
            ' coloca a pasta do repositorio e de seguida o nome do ficheiro
            .FileName = pPastaRepositorio & stNomeFicheiroAux.Trim()
        End With

        REM Tenta abrir o ficheiro
        Try
            ' Start returns False when the file went to an application already running, which
            ' opened it too, so only an exception counts as a failure.
            prProcessoAux.Start()
        Catch ex As Exception
            Apoio.Erro.mMostrar(AssemblyInfo.Title, _
            "Erro ao tentar abrir o ficheiro " & pPastaRepositorio & stNomeFicheiroAux.Trim(), _
            ex.Message, Apoio.Erro.IconCaixa.Erro)
        End Try
    End Sub
    REM importa um ficheiro
    REM recebe o nome do ficheiro e devolve o nome do novo no final
    REM passos:
    REM 1- escolher e validar
    REM 2- verificar nome valido (menos de 300 caracteres)
    REM 3- verificar se ja existe e confirmar
    REM 4- substituir - copia o ficheiro e apaga o anterior de acordo com as premissas
    REM retorna vale nulo quando por qualquer razao nao foi feito o input por isso a function tem de sr string
    REM Retorna o nome do novo ficheiro se tudo tiver funcionado corectamente
    ''' <summary>
    ''' Importa um ficheiro para o repositório
    ''' </summary>
    ''' <param name="stNomeFicheiroAntigoAux">Nome do ficheiro associado ao registo</param>
    ''' <returns>String, Devolve o nome do ficheiro, vazio se nada foi seleccionado ou se ocorreu erro no import</returns>
    ''' <remarks>Faz a verificação da existência do ficheiro, do nome pois só permite 300 caracteres e de outro ficheiro com o mesmo nome</remarks>
    Public Shared Function Repositorio_Importar(ByVal stNomeFicheiroAntigoAux As String) As String
        REM declara objectos
        Dim fmImportarAux As OpenFileDialog
        Dim fiFicheiroAntigoAux As IO.FileInfo

        REM validação para ver se já existe um ficheiro associado
        REM pede a confirmação para apagar o anterior

        If stNomeFicheiroAntigoAux = "" OrElse MessageBox.Show("Já tem um ficheiro importado, este vai ser apagado. Quer continuar?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then


            REM passo 1
            REM Pede um ficheiro
            fmImportarAux = New OpenFileDialog
            REM Indica que utilizador só pode selecionar um ficheiro e qual

            With fmImportarAux
                .Title = "Importar ficheiro"
                .Filter = "Todos os ficheiros|*.*"
                .RestoreDirectory = True
                REM Caso selecione o comando OK
                REM Retorna o nome do ficheiro original e do repositorio
                REM Caso retorne nada selecionado
                If .ShowDialog = DialogResult.OK Then
                    REM passo 2 -validação
                    REM nao existe
                    If ExisteFicheiro(.FileName) = False Then
                        MessageBox.Show("O ficheiro " & .FileName & " não existe", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        REM se existir entao importa
                    Else
                        REM inicia o objecto de acesso ao ficheiro
                        fiFicheiroAntigoAux = New IO.FileInfo(.FileName)

                        REM se tiver mais de 300 caracteres e avisa
                        If fiFicheiroAntigoAux.Name.Length > 300 Then
                            MessageBox.Show("O nome do ficheiro não pode ter mais do que 300 caracteres", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Function
                        End If

                        REM passo 3 - verifica se ja existe
                        REM se existir pede o ok para substituir
                        If ExisteFicheiro(pPastaRepositorio & fiFicheiroAntigoAux.Name) = True AndAlso _
                            MessageBox.Show("O ficheiro " & fiFicheiroAntigoAux.Name & " já existe no repositório. Quer substituir?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then

                            REM se disse que não quer substituir
                            REM nao substituiu e por isso sai
                            Exit Function

                            REM passo 4
                        Else
                            REM se nao existia, entao continua
                            REM se quer substituir passa para copiar
                            REM copia o ficheiro para dentro do repositorio
                            REM caso o ficheiro seja diferente do antigo e o antigo não seja vazio ("")
                            REM então apagar o antigo.
                            REM caso o ficheiro seja o mesmo então nao fazer nada. (Evita problemas ao apagar um ficheiro importado com o mesmo nome)
                            If CopiarFicheiro(.FileName, pPastaRepositorio & fiFicheiroAntigoAux.Name) = True AndAlso _
                                ((Not String.Equals(fiFicheiroAntigoAux.Name, stNomeFicheiroAntigoAux, StringComparison.OrdinalIgnoreCase) And stNomeFicheiroAntigoAux <> String.Empty) = False OrElse
                                apagarFicheiro(pPastaRepositorio & stNomeFicheiroAntigoAux, False) = True) Then
                                REM retorna o nome do ficheiro para se gravar
                                Return fiFicheiroAntigoAux.Name

                            End If
                        End If
                    End If
                End If
            End With
        End If
    End Function
    REM repositorio / apagar
    REM Apenas apaga um ficheiro
    ''' <summary>
    ''' Apaga um ficheiro contido no repositório
    ''' ATENÇÃO - Necessita do nome do ficheiro e não pode ser nulo
    ''' </summary>
    ''' <param name="stNomeFicheiroAux">Nome do ficheiro</param>
    ''' <remarks></remarks>
    Public Shared Function Repositorio_Apagar(ByVal stNomeFicheiroAux As String) As Boolean

        REM caso não exista nada para apagar manda uma mensagem
        If stNomeFicheiroAux.Trim() = String.Empty Then
            MessageBox.Show("Não existe ficheiro para apagar", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            REM se existir, verifica se existe fisicamente o ficheiro e depois apaga
            Return apagarFicheiro(pPastaRepositorio & stNomeFicheiroAux, True)
        End If
    End Function
    REM repositorio exportar
    REM Função que exporta um ficheiro
    REM apenas faz a copia do ficheiro, tem validações soliciadas
    REM Executa o metodo que testa se existe o ficheiro
    REM pergunta onde é para mandar
    REM solicita pasta, manda mensagem se já existe, e substitui, caso disser que sim


    ''' <summary>
    ''' Exportar um ficheiro do repositório para uma pasta.
    ''' </summary>
    ''' <param name="stNomeFicheiroAux">Nome do Ficheiro do repositório que se pretende exportar</param>
    ''' <remarks>Não existe valor de retorno. Não apaga o ficheiro original do repositório.</remarks>
    Public Shared Sub Repositorio_Exportar(ByVal stNomeFicheiroAux As String)
        REM caso não exista nada para exportar manda uma mensagem
        If stNomeFicheiroAux.Trim() = String.Empty Then
            MessageBox.Show("Não existe ficheiro para exportar", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        REM Valida se existe o ficheiro original no repositório
        REM saindo se nao existir
        If ExisteFicheiro(pPastaRepositorio & stNomeFicheiroAux.Trim()) = False Then
            Apoio.Erro.mMostrar(AssemblyInfo.Title, _
                "O ficheiro " & stNomeFicheiroAux.Trim() & " não existe", _
                "Na pasta " & pPastaRepositorio & vbNewLine & _
                "Ficheiro " & stNomeFicheiroAux, _
                Apoio.Erro.IconCaixa.Erro)
            Exit Sub
        End If
        REM Pede a Pasta onde quer exportar o ficheiro
        REM Mostra o explorador de pastas
        Dim fmExploraPastaAux As New recursos.ExplorarPastas
        REM mostra o form e seleciona a pasta para exportar
        REM sai caso carregue em cancelar ou X
        If fmExploraPastaAux.mMostrar() <> DialogResult.OK Then Exit Sub

        REM ja existe ficheiro
        REM confirma se quer substituir
        If ExisteFicheiro(fmExploraPastaAux.pPasta & stNomeFicheiroAux) = True Then
            REM caso exista pergunta se quer substituir
            REM se responder não sai
            If MessageBox.Show("O ficheiro " & stNomeFicheiroAux & " já existe em " & fmExploraPastaAux.pPasta & ". Quer substituir?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then
                Exit Sub
            End If
        End If
        REM Se chegou aqui é pq tem uma pasta de destino e confirmou a substituição se necessário
        REM copia o ficheiro do repositorio para a pasta definida
        CopiarFicheiro(pPastaRepositorio & stNomeFicheiroAux, fmExploraPastaAux.pPasta & stNomeFicheiroAux)
        REM fim de exportar
    End Sub

    REM fim da classe
End Class
