Imports System.Data.SqlClient

Namespace fichas
Public Class FichaAgente
    Inherits seguros.Quaritix.QuaritixForm

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

#Region " Membros da classe "

    Private _stIDAgente As String

    Private _dsDetalhes As New DataSet
    Private _daDetalhes As New SqlDataAdapter

    Private Const _stSelect As String = _
                "SELECT * FROM agentes " & _
                "WHERE (IDAgente = @PIDAgente)"

    Private Const _stInsert As String = _
                "INSERT INTO agentes " & _
                "(IDAgente, dtCriacao, nome, morada, localidade, codPostal, telefone, telemovel, fax, contribuinte, isp, www, mail, irs, repositorio, registoComercial, observacoes, campo1, campo2, campo3, utilizador, dtAlteracao) " & _
                "VALUES " & _
                "(@PIDAgente, @PdtCriacao, @Pnome, @Pmorada, @Plocalidade, @PcodPostal, @Ptelefone, @Ptelemovel, @Pfax, @Pcontribuinte, @Pisp, @Pwww, @Pmail, @Pirs, @Prepositorio, @PregistoComercial, @Pobservacoes, @Pcampo1, @Pcampo2, @Pcampo3, @Putilizador, @PdtAlteracao)"

    Private Const _stUpdate As String = _
                "UPDATE agentes SET " & _
                "dtCriacao =@PdtCriacao, nome =@Pnome, morada =@Pmorada, localidade =@Plocalidade, codPostal =@PcodPostal, " & _
                "telefone =@Ptelefone, telemovel =@Ptelemovel, fax =@Pfax, contribuinte =@Pcontribuinte, isp =@Pisp, www =@Pwww, " & _
                "mail =@Pmail, irs =@Pirs, repositorio =@Prepositorio, registoComercial =@PregistoComercial, observacoes =@Pobservacoes, " & _
                "campo1 =@PCampo1, campo2 =@PCampo2, campo3 =@PCampo3, utilizador =@Putilizador, dtAlteracao =@PdtAlteracao " & _
            "WHERE (IDAgente = @PIDAgente)"

#End Region

#Region " Métodos privados "

    Private Sub limparFormulario()
        ' Clearing always returns the form to add mode with no current ID.
        pModo = ModoEdicao.Adicionar
        _stIDAgente = Nothing

        preencherControlos(Controls)
        ' Passing Nothing resets the last user and change date shown by the context menu.
        actualizaUltimaAccao(Nothing, pUltimoUtilizador, pDtUltimaAlteracao)

        ' From here on a lookup of a missing ID keeps the typed ID instead of silently opening
        ' blank.
        pPrimeiraChamada = False
    End Sub

    '! Preenche as várias componentes do form com a informação existente na base de dados do QUARITIX
    Private Function preencherFormulario(ByVal drAux As SqlDataReader) As Boolean
        ' This always returns True, so callers cannot detect a missing record from the result.
        preencherFormulario = True

        If drAux Is Nothing Then            'drAux = Nothing corresponde a uma actualização do formulário com o estado inicial.
            limparFormulario()
        Else
            'Não existe registo relativo ao agente especificado
            If drAux.Read() = False Then
                'Se for a primeira vez que se chama o form e sendo o agente especificado incorrecto o form abre normalmente.
                If pPrimeiraChamada Then
                    limparFormulario()
                Else
                    ' A missing ID after the first call keeps the typed ID through the clear, so
                    ' saving creates a new record under that ID in add mode.
                    Dim stAux As String = _stIDAgente
                    limparFormulario()
                    _stIDAgente = stAux
                    txIDAgente.Text = stAux

                End If
            Else
                preencherControlos(Controls, drAux)
                actualizaUltimaAccao(drAux, pUltimoUtilizador, pDtUltimaAlteracao)
                pModo = ModoEdicao.Actualizar

                pPrimeiraChamada = False
            End If
        End If

    End Function

    '! Caso o agente exista este método é executado para ir buscar a informação desse agente
    Public Function mChamarFicha() As Boolean
        'Não existe agente
        If _stIDAgente Is Nothing Then
            ' With no ID the form opens blank, ready for a new record.
            preencherFormulario(Nothing)
            Return True
        End If

        Dim cs As New SqlCommand(_stSelect, pLigacao.conexao)
        configuraParametroID(cs)

        If pLigacao.abrir Then
            Dim c As New seguros.BD.Consultar

            Dim dr As SqlDataReader

            If c.executarReader(dr, cs) Then
                ' The reader is consumed before the connection is closed, because it needs the
                ' open connection.
                preencherFormulario(dr)
                pLigacao.fechar()
                c.mostraErro(True)
                ' Every other path ends without a Return True and so returns False.
                Return True
            Else
                pLigacao.fechar()
                c.mostraErro(True)
            End If
        End If

    End Function

    Private Function formValido() As Boolean
        ' And evaluates every condition, so all fields are checked before the single error message
        ' is shown.
        formValido = Not (txIDAgente.Text.Trim = "") And _
                     Not (txNome.Text.Trim = "") And _
                     numeroValido(txIRS.Text, "") And _
                     Not (txRepositorio.Text.Trim = "")

        mostrarErroValidacao(formValido, "Tem preencher correctamente " & vbCrLf & _
                                        "- Um Agente" & vbCrLf & _
                                        "- Um Nome" & vbCrLf & _
                                        "- Uma taxa de IRS" & vbCrLf & _
                                        "- Repositório de documentos")
    End Function

    '! Configura o parametro com ligação a tabela agentes que se usa no caso da ficha ser aberta para consultar.
    Private Sub configuraParametroID(ByRef scSelectAux As SqlCommand)
        scSelectAux.Parameters.Add(criarParametro("PIDAgente", SqlDbType.NVarChar, _stIDAgente))
    End Sub

    '! Recebe um SqlCommand para a tabela agentes e coloca o comando SQL Insert ou Update e respectivos parametros
    Private Function prepararGravacao(ByRef scComando As SqlCommand) As Boolean
        Dim stInstrucao As String

        ' The mode chooses the statement; both statements use the same parameter set, which
        ' includes the ID.
        If pModo = ModoEdicao.Adicionar Then
            stInstrucao = _stInsert
        Else
            stInstrucao = _stUpdate
        End If

        ' The ID parameter comes from _stIDAgente, which is set when the ID field is left, not
        ' from the text box at save time.
        configuraParametroID(scComando)
        scComando.CommandText = stInstrucao

        With scComando.Parameters
            'Colocação dos parametros e dos valores para os passar a BD
            .Add(criarParametro("PdtCriacao", SqlDbType.DateTime, dataSemHoras(dpDtCriacao.Value)))
            .Add(criarParametro("Pnome", SqlDbType.NVarChar, txNome.Text.Trim()))
            .Add(criarParametro("Pmorada", SqlDbType.NVarChar, txMorada.Text.Trim))
            .Add(criarParametro("Plocalidade", SqlDbType.NVarChar, txLocalidade.Text.Trim()))
            .Add(criarParametro("PcodPostal", SqlDbType.NVarChar, txCodPostal.Text.Trim()))
            .Add(criarParametro("Ptelefone", SqlDbType.NVarChar, txTelefone.Text.Trim()))
            .Add(criarParametro("Ptelemovel", SqlDbType.NVarChar, txTelemovel.Text.Trim()))
            .Add(criarParametro("Pfax", SqlDbType.NVarChar, txFax.Text.Trim()))
            .Add(criarParametro("Pcontribuinte", SqlDbType.BigInt, txContribuinte.Text.Trim()))
            .Add(criarParametro("Pisp", SqlDbType.NVarChar, txIsp.Text.Trim()))
            .Add(criarParametro("Pwww", SqlDbType.NVarChar, txWww.Text.Trim()))
            .Add(criarParametro("Pmail", SqlDbType.NVarChar, txMail.Text.Trim()))
            .Add(criarParametro("Pirs", SqlDbType.Float, txIRS.Text.Trim()))
            .Add(criarParametro("Prepositorio", SqlDbType.NVarChar, txRepositorio.Text.Trim()))
            .Add(criarParametro("PregistoComercial", SqlDbType.NVarChar, txRegistoComercial.Text.Trim()))
            .Add(criarParametro("Pobservacoes", SqlDbType.NVarChar, txObservacoes.Text.Trim()))
            .Add(criarParametro("Pcampo1", SqlDbType.NVarChar, txCampo1.Text.Trim()))
            .Add(criarParametro("Pcampo2", SqlDbType.NVarChar, txCampo2.Text.Trim()))
            .Add(criarParametro("Pcampo3", SqlDbType.NVarChar, txCampo3.Text.Trim()))
            ' The current collaborator name and the local clock are stored as the last change for
            ' the audit display.
            .Add(criarParametro("Putilizador", SqlDbType.NVarChar, _pmPermissoes.pColaboradorNome20))
            .Add(criarParametro("PdtAlteracao", SqlDbType.DateTime, DateTime.Now))
        End With

        Return True
    End Function

    '! Invoca os métodos de validação e formatação do formulário,<br> 
    '! prepara a instrução Sql de insert ou update conforme o estado do form<br>
    '! executa a instrução SQL e actualiza o estado do formulário para Modo.Actualizar
    Private Function gravar() As Boolean
        Dim stAux As String
        stAux = _stIDAgente

        If formValido() Then 'Verifica se existe erros no preenchimento dos campos

            'Verifica se a licença permite mais uma operação deste tipo
            If Not (_lcLicenca.mPodeGravar("agentes", pModo)) Then
                Return False
            End If

            'Prepara o comando para a operação de acordo com o modo de edição
            Dim scGravar As New SqlCommand("", pLigacao.conexao)
            prepararGravacao(scGravar)

            If pLigacao.abrir Then

                Dim c As New seguros.BD.Consultar
                ' This makes the count of affected rows visible to the user.
                c.pMostraRegistosAfectos = True

                gravar = c.executarReader(scGravar)

                If gravar Then
                    ' The audit entry is written before the mode switch below, so it records
                    ' whether this save was an insert or an update.
                    registarAccoes(pLigacao, pModo, pJanela, _stIDAgente)

                    pModo = ModoEdicao.Actualizar
                End If

                pLigacao.fechar()
                c.mostraErro(True)

                'Se o utilizador actualizou o agente actual então ler o IRS
                If gravar AndAlso _stIDAgente = Funcoes._stIDAgente Then
                    _dbIRS = CDbl(txIRS.Text)
                    pPastaRepositorio = txRepositorio.Text.Trim
                End If

            End If
        End If
    End Function

#End Region

#Region " Propriedades públicas "

    Public Property pIDAgente() As String
        Get
            Return _stIDAgente
        End Get
        Set(ByVal Value As String)
            _stIDAgente = Value
        End Set
    End Property

#End Region

#Region " Acções de controlos "

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Close()
    End Sub

    Private Sub btNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNovo.Click
        preencherFormulario(Nothing)
    End Sub

    Private Sub btActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualizar.Click
        mChamarFicha()
    End Sub

    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click
        ' After a successful save the form is cleared straight away, which puts it back in add
        ' mode and overrides the switch to update mode in gravar.
        If gravar() Then btNovo_Click(sender, e)
    End Sub

    '! Ao sair do campo do agente carrega a ficha do IDAgente escrito
    Private Sub txIDAgente_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txIDAgente.Leave
        Dim stAux As String

        stAux = txIDAgente.Text.Trim
        ' A blank ID does nothing here and keeps the previous record and mode.
        If stAux = "" Then Exit Sub

        ' The record is reloaded only when the ID changes, so leaving the field with the same ID
        ' keeps unsaved edits.
        If _stIDAgente <> stAux Then
            _stIDAgente = stAux
            mChamarFicha()
        End If
    End Sub

    '! Mostra do ultimo utilizador do registo actual.<br>
    '! Este item de menu só aparece no menu de contexto do form
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        mostrarUltimaAccao(pUltimoUtilizador, pDtUltimaAlteracao)
    End Sub

    Private Sub btLocalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLocalizar.Click
        Dim fDialogo As New seguros.recursos.ExplorarPastas

        ' A cancelled dialog leaves the folder field unchanged.
        If fDialogo.mMostrar() <> DialogResult.OK Then Exit Sub

        txRepositorio.Text = fDialogo.pPasta
    End Sub

    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        seguros.Funcoes.abrirAjuda(Me, "Intervenientes")
    End Sub

#End Region

End Class
End Namespace
