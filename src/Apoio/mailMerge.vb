' Runs a step-by-step wizard for producing Word documents from the rows passed in through the
' constructor, using a table of field names and a list view. Panel 1 picks the mode. A mail merge
' then runs through panels 2, 4 and 5, while creating or editing a template runs through panels 3
' and 5. The Next and Back handlers decide the current step purely from which panel is visible, so
' exactly one panel must be visible at a time. On the finish step the chosen work is handed to
' cartaWord, and the form closes.
Imports seguros.Quaritix
Namespace Apoio
Public Class mailMerge

    'This call is required by the Windows Form Designer.
    Public Sub New(ByVal tbBibliotecaAux As dsApoio.BibliotecaDataTable, ByVal slListaAux As QuaritixListView)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Text = "Elaborar documento - " & AssemblyInfo.Title

        ' Both references are kept for the finish step, where they are passed on to cartaWord
        ' unchanged.
        _tbBiblioteca = tbBibliotecaAux
        _slLista = slListaAux

        Dim drBiblioteca As dsApoio.BibliotecaRow
        For Each drBiblioteca In _tbBiblioteca.Rows
            ' Each field name is stripped of hyphens and dots and has spaces turned into
            ' underscores, e.g. "Data-Nasc. Cliente" becomes "DataNasc_Cliente".
            cbCampoEmail.Items.Add(Replace(Replace(Replace(drBiblioteca.nome, "-", ""), " ", "_"), ".", ""))
        Next
        ' Selecting index 0 requires the table to have at least one row; with an empty table this
        ' assignment raises an ArgumentOutOfRangeException.
        cbCampoEmail.SelectedIndex = 0
        cbDestino.SelectedIndex = 0

        Dicas.mTexto("Utilize esta funcionalidade para elaborar envelopes, cartas, etiquetas, fax, e-mails...")
    End Sub

    'OBJECTOS GLOBAIS
    Dim _tbBiblioteca As dsApoio.BibliotecaDataTable
    Dim _slLista As QuaritixListView

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        'SAIR
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each branch hides the current panel and shows the next one, so the order of the ElseIf tests
    ''' matches the order of the wizard's steps.
    ''' </summary>
    Private Sub btSeguinte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSeguinte.Click

        If plPainel1.Visible Then
            'SEGUNDO PASSO
            plPainel1.Visible = False
            btAnterior.Enabled = True

            ' The mail merge path needs a template file chosen on panel 2, while the template path
            ' goes to panel 3 instead.
            If rbCriarMailMerge.Checked Then
                plPainel2.Visible = True
            Else
                plPainel3.Visible = True
            End If
        ElseIf plPainel2.Visible Then
            'PainelComTerceiroPasso
            If Not lfFicheiroModelo.mExisteFicheiro Then
                MessageBox.Show("Tem de escolher um ficheiro válido!", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                plPainel2.Visible = False
                If rbCriarMailMerge.Checked Then
                    plPainel4.Visible = True
                    Dicas.mTexto("Pode realizar uma tarefa directa com o documento." & vbNewLine & "Escolha uma das opções sugeridas na lista." & vbNewLine & "Nota: Para envio de e-mail tem de ter uma aplicação de e-mail em execução" & vbNewLine & "Para enviar fax tem de ter um serviço de fax instalado.")
                Else
                    plPainel5.Visible = True
                    btSeguinte.Text = "Finalizar"
                End If
            End If
        ElseIf plPainel3.Visible Then
            'PainelEditarModeloDocumento
            If (rbEditarModeloDocumento.Checked And Not lfFicheiroEditarModelo.mExisteFicheiro()) Then
                MessageBox.Show("Tem de escolher um ficheiro válido!", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                plPainel3.Visible = False
                plPainel5.Visible = True
                btSeguinte.Text = "Finalizar"
            End If
        ElseIf plPainel4.Visible Then
            'PainelTerminaSendTo
            plPainel4.Visible = False
            plPainel5.Visible = True
            btSeguinte.Text = "Finalizar"
        ElseIf plPainel5.Visible Then
            'TERMINA WIZARD
            'VERIFICA EXISTENCIA DE FICHEIROS NECESSÁRIOS A INCLUIR NA EXECUÇÃO DO WORD
            If (rbCriarMailMerge.Checked And Not lfFicheiroModelo.mExisteFicheiro()) Then
                MessageBox.Show("Tem de escolher um ficheiro válido!", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf (rbEditarModeloDocumento.Checked And Not lfFicheiroEditarModelo.mExisteFicheiro()) Then
                MessageBox.Show("Tem de escolher um ficheiro válido!", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                ' VALORES CORRECTOS PARA EXECUÇÃO DO WORD
                Dim objcartaWord As New seguros.recursos.cartaWord
                If rbCriarMailMerge.Checked Then
                    ' The destination's selected index, the chosen field, the subject and the
                    ' attachment flag are forwarded as-is; the e-mail options are sent even when
                    ' their group is hidden.
                    objcartaWord.mExecutarDataSource(lfFicheiroModelo.pFicheiro, _tbBiblioteca, _slLista, cbDestino.SelectedIndex, cbCampoEmail.Text, txAssunto.Text, chAnexo.Checked)
                ElseIf rbCriarModeloDocumento.Checked Then
                    'CRIAR NOVO MODELO
                    objcartaWord.mCriarCabecalho(Nothing, _tbBiblioteca)
                Else
                    'EDITAR MODELO
                    objcartaWord.mCriarCabecalho(lfFicheiroEditarModelo.pFicheiro, _tbBiblioteca)
                End If
                ' The form closes only after the cartaWord call returns; if it throws, the wizard
                ' stays open.
                Me.Close()
            End If
        End If

    End Sub

    Private Sub btAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnterior.Click
        ' Going back from the finish step must reopen panel 4 or panel 3 according to the chosen
        ' mode, mirroring the forward path, and restore the Next caption.
        If plPainel5.Visible Then
            'PainelComTerceiroPasso
            plPainel5.Visible = False
            btSeguinte.Text = "Seguinte >"
            If rbCriarMailMerge.Checked Then
                plPainel4.Visible = True
            Else
                plPainel3.Visible = True
            End If
        ElseIf plPainel4.Visible Then
            'PainelTerminaSendTo
            plPainel4.Visible = False
            plPainel2.Visible = True
        ElseIf plPainel3.Visible Then
            'PainelEditarModeloDocumento
            plPainel3.Visible = False
            plPainel1.Visible = True
            btAnterior.Enabled = False
        ElseIf plPainel2.Visible Then
            'Steps
            plPainel2.Visible = False
            plPainel1.Visible = True
            btAnterior.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Only panels 1, 2, 3 and 5 are handled, so showing panel 4 leaves lbDica with the text set by
    ''' the previous step.
    ''' </summary>
    Private Sub plPaineis_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles plPainel1.VisibleChanged, plPainel2.VisibleChanged, plPainel3.VisibleChanged, plPainel5.VisibleChanged
        ' Hiding a panel also fires VisibleChanged, so only the panel becoming visible updates the
        ' hint.
        If CType(sender, Panel).Visible Then
            If CType(sender, Panel) Is plPainel1 Then lbDica.Text = "Criar um documento ou configurar um modelo de documento?"
            If CType(sender, Panel) Is plPainel2 Then lbDica.Text = "Criar um documento utilizando um modelo de documento"
            If CType(sender, Panel) Is plPainel3 Then lbDica.Text = "Criar/editar um modelo de documento"
            If CType(sender, Panel) Is plPainel5 Then lbDica.Text = "Finalizar assistente"
        End If
    End Sub

    Private Sub rbEditarModeloDocumento_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbEditarModeloDocumento.CheckedChanged
        Dim rbBtEditarModelo As RadioButton = CType(sender, RadioButton)
        lfFicheiroEditarModelo.Enabled = rbBtEditarModelo.Checked
    End Sub

    Private Sub cbDestino_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDestino.SelectedIndexChanged
        'MOSTRAR MISC DE CADA TIPO

        'EMAIL
        Me.grEmail.Visible = (Me.cbDestino.SelectedIndex = 2)
        If Me.grEmail.Visible Then Dicas.mTexto("Atenção: O campo que escolher tem de conter um e-mail válido!")

    End Sub

    Private Sub llPastaModelos_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llPastaModelos.LinkClicked
        ' Create a new process.
        Dim myProcess As New Process()
        With myProcess
            With .StartInfo
                ' With UseShellExecute the folder path is opened by the Windows shell, so the
                ' templates folder under the start-up path appears in the default file browser.
                .WorkingDirectory = "\"
                .UseShellExecute = True
                .FileName = Application.StartupPath & "\modelos\"
            End With
            Try
                .Start()
            Catch ex As Exception
                ' A failure to start, for example a missing folder, is reported with the path and
                ' the exception message instead of propagating.
                MessageBox.Show("Impossível abrir " & myProcess.StartInfo.FileName & vbNewLine & ex.Message, AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End With
    End Sub

    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click

        'ABRIR AJUDA
        Funcoes.abrirAjuda(Me, "cartas")

    End Sub

End Class
End Namespace
