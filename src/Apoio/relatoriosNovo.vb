' A dialog that creates or edits one row of the relatorios table. The caller sets pIDRelatorio and
' pJanelaRelatorio, then calls mChamarFicha. That call either switches to add mode, or loads the
' row and switches to update mode. btConfirmar_Click validates the form, builds an INSERT or
' UPDATE from the current mode, and runs it in one transaction. When the report is marked
' preferential, the same transaction first clears the preferential flag on the other reports of
' that window.
Imports System.Data.SqlClient


Namespace Apoio
Public Class relatoriosNovo
    Inherits seguros.Quaritix.QuaritixForm

#Region " Variaveis para instrução SQL "

    ''' <summary>
    ''' The update leaves janela untouched, so an edited report stays with its window; only the
    ''' insert writes janela, from _jtJanelaRelatorio.
    ''' </summary>
    Private _stSelect As String = "SELECT relatorios.* FROM relatorios WHERE (IDRelatorio = @PIDRelatorio)"
    Private _stUpdate As String = "UPDATE relatorios SET IDAgente =@PIDAgente, nome =@Pnome, ficheiro =@Pficheiro, descricao =@Pdescricao, preferencial =@Ppreferencial, mostraGrupos = @PmostraGrupos WHERE (IDRelatorio = @PIDRelatorio)"
    Private _stInsert As String = "INSERT INTO relatorios (IDAgente, nome, ficheiro, descricao, janela, preferencial, mostraGrupos) VALUES (@PIDAgente, @Pnome, @Pficheiro, @Pdescricao, @Pjanela, @Ppreferencial, @PmostraGrupos)"

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dicas.mTexto("Pode criar os seus próprios relatórios e partilha-los para impressão." & vbNewLine & "- Um relatório preferencial aparece no inicio da lista" & vbNewLine & "- Se definir a opção ""Mostrar grupos"", aparecerá uma lista no lado esquerdo do relatório com os grupos deste, caso existam.")
    End Sub

    ''' <summary>
    ''' Zero means a new report: mChamarFicha then skips the database and enters add mode.
    ''' </summary>
    Private _lgIDRelatorio As Long
    Public Property pIDRelatorio() As Long
        Get
            Return _lgIDRelatorio
        End Get
        Set(ByVal value As Long)
            _lgIDRelatorio = value
        End Set
    End Property
    Private _jtJanelaRelatorio As JanelasTipos
    Public Property pJanelaRelatorio() As JanelasTipos
        Get
            Return _jtJanelaRelatorio
        End Get
        Set(ByVal value As JanelasTipos)
            _jtJanelaRelatorio = value
            ' Every assignment appends another " - description" suffix to the current title, so
            ' the property is meant to be set once.
            Me.Text = Me.Text & " - " & Janelas.JanelasTiposDescricao(_jtJanelaRelatorio)
        End Set
    End Property

    Private Function formValido() As Boolean
        Dim bRet As Boolean = True, stMsg As String = ""

        ' Both the name and the file path must be non-blank. The file-existence check below can
        ' still turn a True into False and add its own line to the message.
        bRet = (Me.txNome.Text.Trim <> "" And Me.lfFicheiro.pFicheiro.Trim <> "")
        If Me.lfFicheiro.mExisteFicheiro = False Then
            bRet = False
            stMsg = vbNewLine & "- O ficheiro não existe"
        End If
        Call Funcoes.mostrarErroValidacao(bRet, "- Tem de preencher um nome e um ficheiro de relatório" & vbNewLine & stMsg)

        Return bRet
    End Function

    Private Sub configuraParametroID(ByRef scSelectAux As System.Data.SqlClient.SqlCommand)
        ' The parameter takes the field's value at call time, so pIDRelatorio must already be set.
        scSelectAux.Parameters.Add(Funcoes.criarParametro("PIDRelatorio", SqlDbType.BigInt, _lgIDRelatorio))
    End Sub
    Private Function preencherFormulario(ByVal drAux As System.Data.SqlClient.SqlDataReader) As Boolean
        Dim bRet As Boolean = True

        If Not drAux Is Nothing Then
            If drAux.Read = True Then
                Call Funcoes.preencherControlos(Me.Controls, drAux)
                ' The file control is filled explicitly from the ficheiro column, apart from the
                ' generic control filling above.
                Me.lfFicheiro.pFicheiro = drAux("ficheiro").ToString
                ' A null IDAgente marks a general (shared) report. Any agent value marks a
                ' particular one, matching how btConfirmar_Click writes IDAgente.
                If IsDBNull(drAux("IDAgente")) = True Then
                    Me.rbGeral.Checked = True
                Else
                    Me.rbParticular.Checked = True
                End If
                ' Reports flagged sistema cannot have their sharing changed, so the sharing group
                ' is disabled.
                If drAux.GetBoolean(drAux.GetOrdinal("sistema")) = True Then
                    Me.grPartilha.Enabled = False
                End If
                ' Update mode is set only when a row was actually read; with no row the mode is
                ' left as it was. The function returns True in every case.
                Me.pModo = ModoEdicao.Actualizar
            End If
        End If

        Return bRet
    End Function

    Public Function mChamarFicha() As Boolean
        If _lgIDRelatorio = 0 Then
            Me.pModo = ModoEdicao.Adicionar
            Return True
        Else
            Dim sqlCmd As New SqlCommand(_stSelect, Me.pLigacao.conexao)

            Call configuraParametroID(sqlCmd)

            If Me.pLigacao.abrir = True Then
                Dim drAux As SqlDataReader
                Dim csAux As New seguros.BD.Consultar

                ' On failure the connection is closed before the error is shown, and the caller
                ' gets False.
                If csAux.executarReader(drAux, sqlCmd) = False Then
                    Me.pLigacao.fechar()
                    csAux.mostraErro(True)
                    Return False
                End If

                Call preencherFormulario(drAux)

                Me.pLigacao.fechar()
                csAux.mostraErro(True)
                Return True
            End If
        End If
    End Function

    Private Sub btConfirmar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        Dim sqlCmd As SqlCommand, stSQL As String

        If formValido() = False Then
            Exit Sub
        End If

        sqlCmd = New SqlCommand("", Me.pLigacao.conexao)
        ' Only an insert needs the window; an update identifies the row by the ID parameter
        ' instead.
        If pModo = ModoEdicao.Adicionar Then
            sqlCmd.CommandText = _stInsert
            sqlCmd.Parameters.Add(Funcoes.criarParametro("Pjanela", SqlDbType.Int, _jtJanelaRelatorio))
        Else
            sqlCmd.CommandText = _stUpdate
            configuraParametroID(sqlCmd)
        End If
        With sqlCmd.Parameters
            ' A particular report stores the current agent ID, while a general one passes Nothing
            ' for the agent.
            .Add(Funcoes.criarParametro("PIDAgente", SqlDbType.NVarChar, IIf(Me.rbParticular.Checked, Funcoes._stIDAgente, Nothing)))
            .Add(Funcoes.criarParametro("Pnome", SqlDbType.NVarChar, Me.txNome.Text))
            .Add(Funcoes.criarParametro("Pficheiro", SqlDbType.NVarChar, Me.lfFicheiro.pFicheiro))
            .Add(Funcoes.criarParametro("Pdescricao", SqlDbType.NVarChar, Me.txDescricao.Text))
            ' The checkboxes are mapped to 1 or 0 for the bit columns.
            .Add(Funcoes.criarParametro("Ppreferencial", SqlDbType.Bit, IIf(Me.chPreferencial.Checked, 1, 0)))
            .Add(Funcoes.criarParametro("PmostraGrupos", SqlDbType.Bit, IIf(Me.chMostraGrupos.Checked, 1, 0)))
        End With

        If Me.pLigacao.abrir = True Then
            ' Both the clearing statement and the save share this transaction, so they commit or
            ' roll back together.
            Dim stTransaccao As SqlClient.SqlTransaction = Me.pLigacao.conexao.BeginTransaction
            sqlCmd.Transaction = stTransaccao
            Dim csAux As New seguros.BD.Consultar

            ' For example, if report A is preferential in window 3 and B is saved as preferential,
            ' every window-3 row is first set to 0. B's own statement then sets it to 1, which is
            ' why this runs before the main statement.
            If Me.chPreferencial.Checked = True Then
                'O relatório é preferencial, retirar o estatuto os outros relatórios
                stSQL = "UPDATE relatorios SET preferencial = 0 WHERE (janela = " & _jtJanelaRelatorio & ")"
                Dim sqlAux As New SqlClient.SqlCommand(stSQL, Me.pLigacao.conexao)
                sqlAux.Transaction = stTransaccao
                If csAux.executarReader(sqlAux) = False Then
                    stTransaccao.Rollback()
                    Me.pLigacao.fechar()
                    csAux.mostraErro(True)
                    Exit Sub
                End If
            End If
            csAux.pMostraRegistosAfectos = True 'Uma alteração de relatório tem de ter alterado 1, 0 é sinal que alguém não fez alguma coisa
            If csAux.executarReader(sqlCmd) = False Then
                stTransaccao.Rollback()
                Me.pLigacao.fechar()
                csAux.mostraErro(True)
                Exit Sub
            End If
            ' The commit is reached only after both statements succeed; the dialog then closes
            ' with OK.
            stTransaccao.Commit()

            Me.pLigacao.fechar()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub btAjuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        ' Opens the help topic named "relatorios" for this form.
        Call Funcoes.abrirAjuda(Me, "relatorios")
    End Sub
End Class
End Namespace
