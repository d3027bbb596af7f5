' Edits one import template, stored as a modelosImportacao row plus its ordered field rows in
' modelosImportacaoCampos. mChamarFicha must run first: with no ID it opens an empty template in
' Adicionar mode, otherwise it reads the master row into the controls and loads the field rows
' into the grid. btConfirmar_Click validates the input, then saves the master with INSERT or
' UPDATE and the field rows through the shared adapter, all in one transaction. _dsDetalhes and
' _daDetalhes carry the field rows between loading, editing and saving, and the ID written to the
' master is stamped onto every field row.
Imports System.data.SqlClient

Namespace Utilitarios
Public Class modeloNovo
    Inherits Quaritix.QuaritixForm
    '--------------------------------------------------------------------------------------------------------------------------------
    '                                            Declaração de variáveis
    '--------------------------------------------------------------------------------------------------------------------------------
    Private _lgIDModelo As Long
    ''' <summary>
    ''' Holds the "Campos" table that lerDetalhes fills and gravarDetalhes saves, so both must work
    ''' on this same instance.
    ''' </summary>
    Private _dsDetalhes As New DataSet
    ''' <summary>
    ''' Filled by lerDetalhes; gravarDetalhes later builds its insert, update and delete commands
    ''' from this adapter's select command.
    ''' </summary>
    Private _daDetalhes As New SqlDataAdapter
    Private _stSelect As String = "SELECT modelosImportacao.* " & _
                                  "FROM modelosImportacao " & _
                                  "WHERE (IDModeloImportacao = @PIDModeloImportacao)"
    Private _stUpdate As String = "UPDATE modelosImportacao " & _
                              "SET IDAgente =@PIDAgente, nome =@Pnome, ficheiro =@Pficheiro, descricao =@Pdescricao, preferencial =@Ppreferencial, tabela = @Ptabela, caracterSeparador = @PcaracterSeparador " & _
                              "WHERE (IDModeloImportacao = @PIDModeloImportacao)"
    Private _stInsert As String = "INSERT INTO modelosImportacao (IDAgente, nome, ficheiro, descricao, tabela, preferencial, caracterSeparador) " & _
                               "VALUES (@PIDAgente, @Pnome, @Pficheiro, @Pdescricao, @Ptabela, @Ppreferencial, @PcaracterSeparador)" & _
                               "SELECT @@IDENTITY"
    ''' <summary>
    ''' Sorting by ordem shows the rows in their saved sequence, which gravarDetalhes renumbers on
    ''' every save.
    ''' </summary>
    Private Const _stCampos As String = "SELECT * " & _
                                        "FROM modelosImportacaoCampos " & _
                                        "WHERE (IDModeloImportacao = @PIDModeloImportacao)" & _
                                        " ORDER BY ordem"


    Private _tsTabelaEstilo As DataGridTableStyle

    '--------------------------------------------------------------------------------------------------------------------------------
    '                                            Construtor da classe
    '--------------------------------------------------------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Each item carries a JanelasTipos value in pValor1; that value is saved in the tabela
        ' column and matched again in preencherFormulario.
        With Me.cbTabela.Items
            .Add(New Quaritix.ListaElemento(JanelasTipos.Premios, "Prémios", True))
            .Add(New Quaritix.ListaElemento(JanelasTipos.Estornos, "Estornos", True))
            .Add(New Quaritix.ListaElemento(JanelasTipos.Sinistros, "Sinistros", True))
            .Add(New Quaritix.ListaElemento(JanelasTipos.Participacoes, "Participações", True))
            .Add(New Quaritix.ListaElemento(JanelasTipos.Propostas, "Propostas", True))
            .Add(New Quaritix.ListaElemento(JanelasTipos.Apolices, "Apólices", True))
            .Add(New Quaritix.ListaElemento(JanelasTipos.Entidades, "Tomadores/Segurados", True))
            .Add(New Quaritix.ListaElemento(JanelasTipos.Credores, "Credores", True))
            .Add(New Quaritix.ListaElemento(JanelasTipos.Sinistrados, "Sinistrados", True))
            .Add(New Quaritix.ListaElemento(JanelasTipos.Ramos, "Ramos", True))
        End With

        '--- Selecciona a 1ª tabela
        Me.cbTabela.SelectedIndex = 0

        seguros.Apoio.Dicas.mTexto("Pode criar os seus próprios modelos e partilha-los para importação." & ControlChars.NewLine & _
                                   "- Um modelo preferencial aparece no inicio da lista" & ControlChars.NewLine & _
                                   "- O modelo de campos não é mais do que a definição de campos onde o sistema vai colocar a informação." & ControlChars.NewLine & _
                                   "- Consulte a ajuda para saber como preencher o modelo de campos.")
    End Sub

    '--------------------------------------------------------------------------------------------------------------------------------
    '                                            Propriedades
    '--------------------------------------------------------------------------------------------------------------------------------
    Public Property pIDModelo() As Long
        Get
            Return _lgIDModelo
        End Get
        Set(ByVal Value As Long)
            _lgIDModelo = Value
        End Set
    End Property


    '--------------------------------------------------------------------------------------------------------------------------------
    '                                            Funções e Rotinas
    '--------------------------------------------------------------------------------------------------------------------------------
    Private Sub criaColuna(ByVal stMapaAux As String, ByVal stCabecalhoAux As String, ByVal itTamanhoAux As Integer, ByVal itCaracteresAux As Integer)
        ' Appends one text column to _tsTabelaEstilo: NullText "" shows database nulls as blank
        ' cells, and MaxLength limits how many characters the user can type.
        Dim tcAux As New DataGridTextBoxColumn
        With tcAux
            .MappingName = stMapaAux
            .HeaderText = stCabecalhoAux
            .NullText = ""
            .Width = itTamanhoAux
            .TextBox.MaxLength = itCaracteresAux
        End With
        _tsTabelaEstilo.GridColumnStyles.Add(tcAux)
    End Sub

    ''' <summary>
    ''' Checks three rules and shows every broken one in a single message: a name must be given, the
    ''' field table must have no row errors, and any file path that was entered must exist. An empty
    ''' path is accepted. The name error is placed first in the message.
    ''' </summary>
    Private Function formValido() As Boolean
        Dim mResult As Boolean
        Dim stErros As String = ""
        ' Ending the pending grid edit first makes sure the cell being typed in is included in the
        ' HasErrors check.
        gmModelos.mEndEdit()
        ' The non-short-circuit And always runs tabelaValida, so table errors are collected even
        ' when the name is empty.
        mResult = txNome.Text.Trim <> "" And Funcoes.tabelaValida(Not _dsDetalhes.Tables(0).HasErrors, "Campos", stErros)
        If Not lfFicheiro.mExisteFicheiro() And lfFicheiro.pFicheiro <> "" Then
            mResult = False
            stErros &= CStr(IIf(stErros = "", "", ControlChars.NewLine)) & "- O ficheiro não existe"
        End If
        Funcoes.mostrarErroValidacao(mResult, CStr(IIf(txNome.Text.Trim = "", "- Tem de preencher um nome" & ControlChars.NewLine, "")) & stErros)

        Return mResult
    End Function

    Private Sub configuraParametroID(ByRef scSelectAux As SqlCommand)
        scSelectAux.Parameters.Add(Funcoes.criarParametro("PIDModeloImportacao", SqlDbType.BigInt, _lgIDModelo))
    End Sub

    ''' <summary>
    ''' Fills the form from the first row of the reader. A null reader or an empty result leaves the
    ''' form and the mode unchanged, and the function returns True in every case.
    ''' </summary>
    Private Function preencherFormulario(ByVal drAux As SqlDataReader) As Boolean
        Dim mResult As Boolean = True
        If Not drAux Is Nothing Then
            If drAux.Read Then
                Funcoes.preencherControlos(Me.Controls, drAux)
                ' These controls are set by hand after the generic fill: the file picker, the
                ' table combo and the two radio groups.
                lfFicheiro.pFicheiro = drAux("ficheiro").ToString

                For Each leAux As Quaritix.ListaElemento In cbTabela.Items
                    If CInt(leAux.pValor1) = CInt(drAux("tabela")) Then
                        cbTabela.SelectedItem = leAux
                        Exit For
                    End If
                Next

                ' A NULL IDAgente marks a general template and a set one a private template,
                ' mirroring how btConfirmar_Click writes PIDAgente.
                If IsDBNull(drAux("IDAgente")) Then
                    Me.rbGeral.Checked = True
                Else
                    Me.rbParticular.Checked = True
                End If

                ' A NULL separator means fixed-width; any stored value selects delimited mode and
                ' fills the separator box.
                If IsDBNull(drAux("caracterSeparador")) Then
                    rbFixo.Checked = True
                Else
                    rbDelimitador.Checked = True
                    Me.txCaracterSeparador.Text = drAux("caracterSeparador").ToString
                End If

                '--- Partilha
                Me.grPartilha.Enabled = False
                ' Switching to Actualizar makes btConfirmar_Click send the UPDATE instead of the
                ' INSERT.
                pModo = ModoEdicao.Actualizar
            End If
        End If

        Return mResult
    End Function

    ''' <summary>
    ''' Loads the field rows of the current ID into _dsDetalhes and binds them to the grid;
    ''' mChamarFicha passes True when there is no ID.
    ''' </summary>
    Private Function lerDetalhes(ByVal blSoEsquemaAux As Boolean) As Boolean
        Const nome As String = "Campos"
        Dim stSQL As String = _stCampos
        Dim dgAux As DataGrid = gmModelos.dgGrelha
        Dim scAux As New SqlCommand(stSQL, pLigacao.conexao)

        configuraParametroID(scAux)

        ' The default value makes grid rows added later carry the template key; for a new template
        ' it stays 0 until gravarDetalhes writes the real ID.
        If Funcoes.consultarDetalhes(blSoEsquemaAux, nome, scAux, _daDetalhes, _dsDetalhes, pLigacao, dgAux, gmModelos, Detalhes.modelosImportacao) Then
            If _lgIDModelo = 0 Then
                _dsDetalhes.Tables(nome).Columns("IDModeloImportacao").DefaultValue = 0
            Else
                _dsDetalhes.Tables(nome).Columns("IDModeloImportacao").DefaultValue = _lgIDModelo
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' Links every row that is not deleted to the given ID and renumbers ordem by its position in
    ''' the table. For example, with three rows and the middle one deleted, the two left get ordem 1
    ''' and 2. Returns True when nothing changed.
    ''' </summary>
    Private Function gravarDetalhes(ByVal lgIDModeloImportacaoAux As Long) As Boolean
        Const nome As String = "Campos"
        Dim stSQL As String = _stCampos
        Dim itOrdem As Integer = 0
        For Each drlinha As DataRow In _dsDetalhes.Tables(nome).Rows
            If Not drlinha.RowState = DataRowState.Deleted Then
                If CLng(drlinha("IDModeloImportacao")) <> lgIDModeloImportacaoAux Then
                    drlinha("IDModeloImportacao") = lgIDModeloImportacaoAux
                End If
                itOrdem += 1
                drlinha("ordem") = itOrdem
            End If
        Next

        '--- grava os detalhes
        Dim dsAlteracoes As DataSet = _dsDetalhes.GetChanges
        If dsAlteracoes Is Nothing Then
            Return True
        Else
            ' Restores the field query as the select text, because SqlCommandBuilder builds the
            ' insert, update and delete commands from it.
            _daDetalhes.SelectCommand.CommandText = stSQL
            Dim scbAux As New SqlCommandBuilder(_daDetalhes)
            Dim cbAux As New seguros.BD.Consultar
            Dim mResult As Boolean = cbAux.updateDA(_daDetalhes, dsAlteracoes, _dsDetalhes, nome)
            ' Copies the error details onto the form so that mMostraErro in btConfirmar_Click can
            ' report them.
            If Not cbAux.pSemErros Then
                pUltimoErroTipo = cbAux.pUltimoErroTipo
                pUltimoErro = cbAux.pUltimoErro
                pUltimaExcepcao = cbAux.pUltimaExcepcao
            End If
            Return mResult
        End If
    End Function

    ''' <summary>
    ''' Prepares the form for pIDModelo and returns whether the data loaded. It returns False when
    ''' the connection cannot be opened or the master query fails.
    ''' </summary>
    Public Function mChamarFicha() As Boolean
        If _lgIDModelo = 0 Then
            'Sem ID são todos registos novos
            '------------------------------
            pModo = ModoEdicao.Adicionar
            ' These grid buttons are disabled only for a new template.
            Me.gmModelos.btSetaCima.Enabled = False
            Me.gmModelos.btSetaBaixo.Enabled = False
            Me.gmModelos.btLimpaFiltro.Enabled = False

            Return Me.lerDetalhes(True)
        Else
            '--- Obtém o master
            Dim scAux As New SqlCommand(_stSelect, pLigacao.conexao)
            configuraParametroID(scAux)
            If pLigacao.abrir Then
                Dim cnAux As New seguros.BD.Consultar
                Dim drAuxMaster As SqlDataReader
                If cnAux.executarReader(drAuxMaster, scAux) Then
                    preencherFormulario(drAuxMaster)
                    ' The connection is closed before lerDetalhes runs.
                    pLigacao.fechar()
                    cnAux.mostraErro(True)

                    '--- Se existir o master, os detalhes também necessitam de aparecer
                    '-----------------------------------------------------------------
                    If Me.lerDetalhes(False) Then
                        ' Sets up the grid combo for the stored table type, which
                        ' preencherFormulario has just selected in cbTabela.
                        Me.gmModelos.mConfiguraCombo(CType(Me.cbTabela.SelectedItem, Quaritix.ListaElemento).pValor1)
                        Return True
                    End If
                Else
                    pLigacao.fechar()
                    cnAux.mostraErro(True)
                    Return False
                End If
            End If
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------------------------------
    '                                            Eventos do controlo
    '--------------------------------------------------------------------------------------------------------------------------------
    Private Sub btConfirmar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        ' Order of the save: validate, build the master command, open a transaction, clear other
        ' preferred templates if needed, write the master, then write the field rows. Only the
        ' last step decides between commit and rollback.
        If Not formValido() Then Exit Sub

        Dim scAux As New SqlCommand("", pLigacao.conexao)

        '--- Verifica se e um novo registo
        If pModo = ModoEdicao.Adicionar Then
            scAux.CommandText = _stInsert
        Else
            scAux.CommandText = _stUpdate
            configuraParametroID(scAux)
        End If

        With scAux.Parameters
            ' Nothing sends NULL for a general template; a private one takes the current agent's
            ' ID.
            .Add(Funcoes.criarParametro("PIDAgente", SqlDbType.NVarChar, IIf(rbParticular.Checked, Funcoes._stIDAgente, Nothing)))
            .Add(Funcoes.criarParametro("Pnome", SqlDbType.NVarChar, txNome.Text))
            .Add(Funcoes.criarParametro("Pficheiro", SqlDbType.NVarChar, lfFicheiro.pFicheiro))
            .Add(Funcoes.criarParametro("Pdescricao", SqlDbType.NVarChar, txDescricao.Text))
            .Add(Funcoes.criarParametro("Ppreferencial", SqlDbType.Bit, IIf(Me.chPreferencial.Checked, 1, 0)))
            .Add(Funcoes.criarParametro("Ptabela", SqlDbType.Int, CType(Me.cbTabela.SelectedItem, Quaritix.ListaElemento).pValor1))
            .Add(Funcoes.criarParametro("PcaracterSeparador ", SqlDbType.Char, txCaracterSeparador.Text))
        End With

        If pLigacao.abrir Then
            Dim trAux As SqlTransaction = pLigacao.conexao.BeginTransaction()
            scAux.Transaction = trAux
            ' Joins the field adapter's select command to the same transaction as the master
            ' command before gravarDetalhes uses it.
            Me._daDetalhes.SelectCommand.Transaction = trAux

            Dim cnAux As New seguros.BD.Consultar

            '--- Retira outros modelos preferenciais caso o modelo seja preferencial
            '-------------------------------------------------------------------
            If Me.chPreferencial.Checked Then
                ' This UPDATE clears preferencial on the shared templates and on the current
                ' agent's private ones. It runs inside the save transaction, so a later rollback
                ' restores the previous preferred template.
                Dim stSQL As String = "UPDATE modelosImportacao " & _
                                      "SET preferencial = 0 " & _
                                      "WHERE (IDAgente IS NULL OR IDAgente = @PIDAgente)"
                Dim sc As New SqlCommand(stSQL, pLigacao.conexao)
                sc.Parameters.Add(Funcoes.criarParametro("PIDAgente", SqlDbType.NVarChar, Funcoes._stIDAgente))
                sc.Transaction = trAux
                ' Any failure here rolls back, closes the connection and keeps the form open.
                If Not cnAux.executarReader(sc) Then
                    trAux.Rollback()
                    pLigacao.fechar()
                    cnAux.mostraErro(True)
                    Exit Sub
                End If
            End If

            '--- Apresenta todos os resultados
            cnAux.pMostraRegistosAfectos = True
            Dim mResult As Boolean
            ' Starts as the existing ID so that an update passes the current key to
            ' gravarDetalhes; for an insert executarReader replaces it with the value from SELECT
            ' @@IDENTITY.
            Dim _lgNovoIDModeloImportacao As Object = _lgIDModelo
            If _lgIDModelo = 0 Then
                mResult = cnAux.executarReader(scAux, _lgNovoIDModeloImportacao)
            Else
                mResult = cnAux.executarReader(scAux)
            End If

            '-- Se não der erro grava os detalhes
            '---------------------------------
            If Not mResult Then
                trAux.Rollback()
                pLigacao.fechar()
                cnAux.mostraErro(True)
                Exit Sub
            Else
                '--- Altera os detalhes com o ID do novo registo
                '-----------------------------------------------
                mResult = gravarDetalhes(CLng(_lgNovoIDModeloImportacao))

                If mResult Then
                    trAux.Commit()
                Else
                    trAux.Rollback()
                End If

                '--- Caso se verifique um problema mostra o erro e não fecha o form
                '-------------------------------------------------------------
                pLigacao.fechar()
                ' The form closes with OK only after a commit; on failure it stays open to show
                ' the error.
                Me.mMostraErro(True)
                If mResult Then
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only while the grid reports pEstiloActivado. All field rows are deleted and the combo
    ''' is rebuilt for the new table type, so fields defined for the previous type are not kept.
    ''' </summary>
    Private Sub cbTabela_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTabela.SelectedIndexChanged
        If Me.gmModelos.pEstiloActivado Then
            ' Going backwards keeps the indexes valid, because deleting a row in the Added state
            ' removes it from the collection.
            For itLinha As Integer = _dsDetalhes.Tables(0).Rows.Count - 1 To 0 Step -1
                If _dsDetalhes.Tables(0).Rows(itLinha).RowState <> DataRowState.Deleted Then _dsDetalhes.Tables(0).Rows(itLinha).Delete()
            Next
            Me.gmModelos.mConfiguraCombo(CType(Me.cbTabela.SelectedItem, Quaritix.ListaElemento).pValor1)
        End If
    End Sub

    Private Sub btAjuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        Funcoes.abrirAjuda(Me, "importacao")
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler: fixed-width clears and disables the separator box,
    ''' and delimited enables it.
    ''' </summary>
    Private Sub rbDelimitadores_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbFixo.CheckedChanged, rbDelimitador.CheckedChanged
        If sender Is rbFixo Then
            Me.txCaracterSeparador.Text = String.Empty
            Me.txCaracterSeparador.Enabled = False
        Else
            Me.txCaracterSeparador.Enabled = True
        End If
    End Sub
End Class
End Namespace
