' Drives the page flow of a multi-panel setup wizard on the servidor form and runs its SQL Server
' actions. The Seguinte and Anterior handlers pick the next panel only from which panel is visible
' and which radio buttons are checked, so those controls hold all of the wizard's state. Each step
' hides the current panel and shows one other. One VisibleChanged handler updates the hint label
' whenever a panel appears. The plan handlers work on maintenance plans and Agent jobs in msdb
' through pLigacao: PreparaLigacao, then abrir, then fechar on every exit after opening, and
' finally LerPlanos to refresh the list.
Imports System.Data.SqlClient
Imports seguros.Funcoes
Imports seguros.BD
Imports seguros.Quaritix

Namespace Apoio
Partial Public Class servidor
    Inherits seguros.Quaritix.QuaritixForm

#Region "BOTÕES COMUNS"
    ''' <summary>
    ''' Each block tests the visible panel, moves one page forward and leaves with Exit Sub, so only
    ''' one transition happens per click. plLogin is shared by the create, alter, SA and backup
    ''' paths, so its blocks also test the radio buttons that chose the path.
    ''' </summary>
    Private Sub btSeguinte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSeguinte.Click
        If plPreEntrada.Visible Then
            plPreEntrada.Visible = False
            btAnterior.Enabled = True
            ' The quick demo option skips every other page and goes straight to the final panel,
            ' which turns this button into Finalizar.
            If rbDemoRapido.Checked Then
                Call definirDemoRapida(True)
                plFim.Visible = True
                btSeguinte.Text = "Finalizar"
            Else
                plEntrada.Visible = True
            End If
            Exit Sub
        End If

        If plEntrada.Visible Then
            plEntrada.Visible = False
            btAnterior.Enabled = True
            ' A choice that is none of create, alter or SA falls through to the backup/restore
            ' page.
            If rbCriarBD.Checked Then
                plVaziaDemo.Visible = True
            ElseIf rbAlteraBD.Checked Or rbSA.Checked Then
                plLogin.Visible = True
            Else
                plCopiarRestaurar.Visible = True
            End If
            Exit Sub
        End If

        If plLogin.Visible And rbAlteraBD.Checked Then
            ' The page does not advance until LoginValido returns True, so an invalid login keeps
            ' the user on plLogin.
            If LoginValido() Then
                plLogin.Visible = False
                plFim.Visible = True
                btSeguinte.Text = "Finalizar"
            End If
            Exit Sub
        End If
        If plVaziaDemo.Visible Then
            ' IIf evaluates both names and picks the empty-database name only when rbBdVazia is
            ' checked; the demo choice and the delete choice both get _stNomeBDDemo.
            txBaseDados.Text = IIf(rbBdVazia.Checked, _stNomeBD, _stNomeBDDemo)
            plVaziaDemo.Visible = False
            plLogin.Visible = True
            Exit Sub
        End If

        If plLogin.Visible And rbCriarBD.Checked Then
            If LoginValido() Then
                plLogin.Visible = False
                ' An empty database first asks for the initial agent and collaborator. A demo
                ' database goes straight to the folder pages. The delete choice needs neither and
                ' goes to the final panel.
                If rbBdVazia.Checked Then
                    plIntervenientes.Visible = True
                ElseIf rbBdDemo.Checked Then
                    plPastas.Visible = True
                Else
                    plFim.Visible = True
                    btSeguinte.Text = "Finalizar"
                End If
            End If
            Exit Sub
        End If
        If plIntervenientes.Visible Then
            ' Or does not short-circuit, so every field is trimmed and tested; a single blank
            ' field is enough to block the step.
            If txIDAgente.Text.Trim = "" Or txNomeAgente.Text.Trim = "" Or _
                txIDColaborador.Text.Trim = "" Or txNomeColaborador.Text.Trim = "" Then
                MessageBox.Show("Tem de preencher todos os campos dos intervenientes", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            plIntervenientes.Visible = False
            plPastas.Visible = True
            Exit Sub
        End If
        If plPastas.Visible Then
            ' pPasta values are trimmed only for this test; a folder made only of spaces counts as
            ' empty.
            If lpRelatorios.pPasta.Trim = "" Or lpRepositorio.pPasta.Trim = "" Then
                MessageBox.Show("Tem de preencher as pastas de suporte", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            plPastas.Visible = False
            plPastaBD.Visible = True
            Exit Sub
        End If
        If plPastaBD.Visible Then
            If lpPastaBD.pPasta.Trim = "" Then
                MessageBox.Show("Tem de preencher uma pasta", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            plPastaBD.Visible = False
            plFim.Visible = True
            btSeguinte.Text = "Finalizar"
            Exit Sub
        End If
        'FAZER PLANOS E GRAVAR
        If plCopiarRestaurar.Visible Then
            plCopiarRestaurar.Visible = False
            plLogin.Visible = True
            Exit Sub
        End If
        If plLogin.Visible And rbCopias.Checked And rbPlano.Checked Then
            If Not LoginValido() Then Exit Sub
            ' Both the login check and LerPlanos must succeed before the plan page appears. Plans
            ' are saved by btGravarPlano, not at the end of the wizard.
            If Not LerPlanos() Then Exit Sub
            'carrega definições do plano default

            lbTituloPlanos.Text = "Planos da base de dados " & txBaseDados.Text
            txPlanoNome.Text = "Cópia de segurança da BD " & txBaseDados.Text
            plLogin.Visible = False
            plPlano.Visible = True
            btSeguinte.Text = "Finalizar"
            Exit Sub
        End If
        If plLogin.Visible And rbCopias.Checked And rbRestaurar.Checked Then
            If Not LoginValido() Then Exit Sub
            plLogin.Visible = False
            plRestaurar.Visible = True
            Exit Sub
        End If

        If plLogin.Visible And rbSA.Checked Then
            If LoginValido() Then
                plLogin.Visible = False
                plSA.Visible = True
            End If
            Exit Sub
        End If

        If plSA.Visible Then
            ' The two password boxes are compared exactly, with no trimming, so a trailing space
            ' makes them differ.
            If txNovaPass.Text <> txConfirmacao.Text Then
                MessageBox.Show("Tem de verificar a palavra-passe", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            plSA.Visible = False
            plFim.Visible = True
            btSeguinte.Text = "Finalizar"
            Exit Sub
        End If

        If plRestaurar.Visible Then
            ' Restoring is only offered when flRestaurar reports that the chosen file exists.
            If Not flRestaurar.mExisteFicheiro() Then
                MessageBox.Show("O ficheiro não existe", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            plRestaurar.Visible = False
            plFim.Visible = True
            btSeguinte.Text = "Finalizar"
            Exit Sub
        End If
        If plPlano.Visible Then
            ' The plan page closes the dialog with OK instead of going to plFim, so the plan path
            ' never reaches the dispatch below.
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
            Exit Sub
        End If
        ' Finalizar on plFim runs the action for the chosen path: alter, delete, create (with True
        ' for the demo database), change the SA password, or restore.
        If plFim.Visible Then
            If rbAlteraBD.Checked Then
                AlterarBD()
            ElseIf rbCriarBD.Checked Then
                If rbApagarBD.Checked Then
                    ApagarBD()
                Else
                    CriarBD(rbBdDemo.Checked)
                End If
            ElseIf rbSA.Checked Then
                PassSA()
            ElseIf rbCopias.Checked And rbRestaurar.Checked Then
                Restaurar()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Anterior mirrors Seguinte. Most blocks below have no Exit Sub, but each one shows a panel
    ''' whose own block appears earlier. One click therefore still moves back exactly one page.
    ''' </summary>
    Private Sub btAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnterior.Click
        If plFim.Visible Then

            plFim.Visible = False
            btSeguinte.Text = "Seguinte >"
            ' The final panel is reached from several pages, so the page to return to depends on
            ' the path. Quick demo goes back to the first page and disables Anterior. Backups go
            ' to plRestaurar, because only restore reaches plFim. Delete goes to plLogin, because
            ' it skips the folder pages. Create goes to plPastaBD. SA goes to plSA. Alter goes to
            ' plLogin.
            If rbDemoRapido.Checked Then
                plPreEntrada.Visible = True
                btAnterior.Enabled = False
            ElseIf rbCopias.Checked Then
                plRestaurar.Visible = True
            ElseIf rbCriarBD.Checked Then
                If rbApagarBD.Checked Then
                    plLogin.Visible = True
                Else
                    plPastaBD.Visible = True
                End If
            ElseIf rbSA.Checked Then
                plSA.Visible = True
            Else
                plLogin.Visible = True
            End If
            Exit Sub
        End If
        ' Returning to the first page disables Anterior again, because there is nothing before it.
        If plEntrada.Visible Then
            plEntrada.Visible = False
            plPreEntrada.Visible = True
            btAnterior.Enabled = False
            Exit Sub
        End If


        If plVaziaDemo.Visible Then
            plVaziaDemo.Visible = False
            plEntrada.Visible = True
        End If
        If plSA.Visible Then
            plSA.Visible = False
            plLogin.Visible = True
            Exit Sub
        End If
        If plCopiarRestaurar.Visible Then
            plCopiarRestaurar.Visible = False
            plEntrada.Visible = True
        End If
        If plLogin.Visible And (rbAlteraBD.Checked Or rbSA.Checked) Then
            plLogin.Visible = False
            plEntrada.Visible = True
        End If
        If plLogin.Visible And rbCriarBD.Checked Then
            plLogin.Visible = False
            plVaziaDemo.Visible = True
        End If
        If plLogin.Visible And rbCopias.Checked Then
            plLogin.Visible = False
            plCopiarRestaurar.Visible = True
        End If
        If plIntervenientes.Visible Then
            plIntervenientes.Visible = False
            plLogin.Visible = True
        End If
        ' Only an empty new database passed through plIntervenientes. A demo database came to
        ' plPastas straight from plLogin.
        If plPastas.Visible Then
            plPastas.Visible = False
            If rbCriarBD.Checked And rbBdVazia.Checked Then
                plIntervenientes.Visible = True
            Else
                plLogin.Visible = True
            End If
        End If
        If plPastaBD.Visible Then
            plPastaBD.Visible = False
            plPastas.Visible = True
        End If
        'PLANOS E RESTAURAR
        If plPlano.Visible Then
            plPlano.Visible = False
            plLogin.Visible = True
            btSeguinte.Text = "Seguinte >"
        End If
        If plRestaurar.Visible Then
            plRestaurar.Visible = False
            plLogin.Visible = True
        End If

    End Sub

#End Region
#Region "EFEITOS ESPECIAIS"
    ''' <summary>
    ''' VisibleChanged fires both when a panel is hidden and when it is shown. Only the newly shown
    ''' panel updates the hint, so after a transition the label describes the page now on screen.
    ''' </summary>
    Private Sub plPaineis_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                        Handles plEntrada.VisibleChanged, plLogin.VisibleChanged, plPreEntrada.VisibleChanged, _
                                plVaziaDemo.VisibleChanged, plIntervenientes.VisibleChanged, plPastas.VisibleChanged, _
                                plSA.VisibleChanged, plPastaBD.VisibleChanged, plFim.VisibleChanged, plPlano.VisibleChanged, plRestaurar.VisibleChanged, plCopiarRestaurar.VisibleChanged
        If Not CType(sender, Panel).Visible Then Exit Sub
        If sender Is plEntrada Or sender Is plPreEntrada Then
            lbDica.Text = "Criar uma base de dados ou fazer manutenção?"
        End If
        If sender Is plVaziaDemo Then
            lbDica.Text = "Criar uma base de dados"
        End If
        If sender Is plLogin Then
            lbDica.Text = "Informação de autenticação"
        End If
        If sender Is plCopiarRestaurar Then
            lbDica.Text = "Cópias de segurança"
        End If
        If sender Is plRestaurar Then
            lbDica.Text = "Restaurar Base de Dados"
        End If
        If sender Is plPlano Then
            lbDica.Text = "Plano de cópias de segurança"
        End If
        If sender Is plIntervenientes Then
            lbDica.Text = "Identifique os intervenientes iniciais da aplicação"
        End If
        If sender Is plPastas Then
            lbDica.Text = "Localize as pastas de suporte"
        End If
        If sender Is plSA Then
            lbDica.Text = "Palavra-passe do utilizador 'SA'"
        End If
        If sender Is plPastaBD Then
            lbDica.Text = "Pasta onde será guardada a Base de Dados"
        End If

        If sender Is plFim Then
            lbDica.Text = "Finalizar assistente"
            ' The status label is cleared each time the final page appears, so text left from an
            ' earlier attempt does not stay.
            lbEstado.Text = ""
        End If
    End Sub

#End Region
#Region "PLANOS"
    ''' <summary>
    ''' Deletes the selected maintenance plan. Its Agent jobs are deleted first, one sp_delete_job
    ''' call per job_id linked to the plan, and then sp_delete_maintenance_plan removes the plan
    ''' itself.
    ''' </summary>
    Private Sub btRemoverPlano_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoverPlano.Click
        If lbPlanos.Items.Count = 0 Then Exit Sub
        If IsNothing(lbPlanos.SelectedItem) Then
            MessageBox.Show("Tem de seleccionar um plano na lista", AssemblyInfo.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' pValor2 is shown to the user as the plan's name. pValor1 is the plan id used in the
        ' queries below.
        If MessageBox.Show("Quer mesmo apagar o plano " & CType(lbPlanos.SelectedItem, ListaElemento).pValor2 & "?", _
                    AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then _
                Exit Sub
        If Not PreparaLigacao("msdb") Then Exit Sub
        Dim sql As String
        sql = "SELECT job_id FROM sysdbmaintplan_jobs " & _
            "WHERE (plan_id = @plan_id)"
        Dim sqlComm As SqlCommand = New SqlCommand(sql, pLigacao.conexao)
        sqlComm.Parameters.Add(New SqlParameter("@plan_id", CType(lbPlanos.SelectedItem, ListaElemento).pValor1.ToString))
        ' The job ids are loaded into a DataSet before the deletes start, so the list of rows is
        ' fixed while the same command is reused.
        Dim da As New SqlDataAdapter(sqlComm)
        Dim ds As New DataSet
        Dim cmd As New Consultar

        If Not pLigacao.abrir() Then Exit Sub
        If Not cmd.fillDA(da, ds, Nothing, False) Then
            pLigacao.fechar()
            cmd.mostraErro(True)
            Exit Sub
        End If
        Dim dr As DataRow
        Dim param As SqlParameter
        ' The same SqlCommand and connection are reused as a stored-procedure call. Its parameters
        ' are cleared each time so @plan_id from the query does not go along with @job_id.
        sqlComm.CommandText = "sp_delete_job"
        sqlComm.CommandType = CommandType.StoredProcedure
        For Each dr In ds.Tables(0).Rows
            With sqlComm.Parameters
                .Clear()
                param = New SqlParameter
                With param
                    .ParameterName = "@job_id"
                    .SqlDbType = SqlDbType.UniqueIdentifier
                    .Value = dr("job_id")
                End With
                .Add(param)
            End With
            ' On the first failure the connection is closed and the loop stops. Jobs already
            ' deleted stay deleted, and the plan itself is kept.
            If Not cmd.executarReader(sqlComm) Then
                pLigacao.fechar()
                cmd.mostraErro(True)
                Exit Sub
            End If
        Next
        sqlComm.CommandText = "sp_delete_maintenance_plan"
        With sqlComm.Parameters
            .Clear()
            param = New SqlParameter
            With param
                .ParameterName = "@plan_id"
                .SqlDbType = SqlDbType.UniqueIdentifier
                .Value = CType(lbPlanos.SelectedItem, ListaElemento).pValor1
            End With
            .Add(param)
        End With
        If Not cmd.executarReader(sqlComm) Then
            pLigacao.fechar()
            cmd.mostraErro(True)
            Exit Sub
        End If
        pLigacao.fechar()
        ' Reloading the list removes the deleted plan from lbPlanos.
        LerPlanos()
    End Sub

    ''' <summary>
    ''' Creates a daily backup maintenance plan for the current database after checking that the
    ''' name is not already used in msdb.
    ''' </summary>
    Private Sub btGravarPlano_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGravarPlano.Click
        If txPlanoNome.Text.Trim = "" Or lpPastaCopia.pPasta.Trim = "" Then
            MessageBox.Show("Tem de escrever um nome para o plano e localizar uma pasta", AssemblyInfo.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim pasta As String = lpPastaCopia.pPasta
        ' The folder is placed inside double quotes in the xp_sqlmaint command, so one trailing
        ' backslash is removed to keep it from sitting right before the closing quote. For
        ' example, D:\Copias\ becomes D:\Copias.
        If Microsoft.VisualBasic.Right(pasta, 1) = "\" Then
            pasta = Microsoft.VisualBasic.Left(pasta, pasta.Length - 1)
        End If

        If Not PreparaLigacao("msdb") Then Exit Sub
        Dim sql As String
        sql = "SELECT count(*) FROM sysdbmaintplans " & _
            "WHERE (plan_name = @NomePlano)"

        Dim sqlComm As SqlCommand = New SqlCommand(sql, pLigacao.conexao)
        sqlComm.Parameters.Add(New SqlParameter("@NomePlano", txPlanoNome.Text))
        Dim da As New SqlDataAdapter(sqlComm)
        Dim ds As New DataSet
        Dim cmd As New Consultar
        Dim prova As Object
        If Not pLigacao.abrir() Then Exit Sub
        If Not cmd.executarReader(sqlComm, prova) Then
            pLigacao.fechar()
            cmd.mostraErro(True)
            Exit Sub
        End If
        ' The count query returns how many plans already have this exact name; any value above
        ' zero stops the save.
        If CType(prova, Integer) > 0 Then
            pLigacao.fechar()
            MessageBox.Show("O plano " & txPlanoNome.Text & " já existe", AssemblyInfo.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The command that ran the count keeps @NomePlano. The four new parameters join it, and
        ' the text is replaced by a single batch that creates the plan, adds the database, creates
        ' a job owned by @Utilizador, adds its step and schedule, targets @Servidor and links the
        ' job to the plan.
        With sqlComm
            .Parameters.Add(New SqlParameter("@BaseDados", txBaseDados.Text))
            .Parameters.Add(New SqlParameter("@Utilizador", txUtilizador.Text))
            .Parameters.Add(New SqlParameter("@Pasta", pasta))
            .Parameters.Add(New SqlParameter("@Servidor", txServidor.Text))
            ' The step text is a quoted string run by xp_sqlmaint, so REPLACE doubles any single
            ' quote in the folder: a\'b becomes a\''b. The step backs the database up to disk as
            ' .BAK files, verifies the backup and removes backups older than one day.
            .CommandText = ("DECLARE @PlanName varchar(128) " & vbCrLf & "SET @PlanName=@NomePlano " & vbCrLf & "-- Create new Maintenance Plan " & vbCrLf & _
                "DECLARE @Plan_ID char(36) " & vbCrLf & "DECLARE @JobID BINARY(16) " & vbCrLf & "DECLARE @ReturnCode INT " & vbCrLf & _
                "DECLARE @PlanStep varchar(2000) " & vbCrLf & "DECLARE @JobName nvarchar(256) " & vbCrLf & "SELECT @ReturnCode=0 " & vbCrLf & "EXECUTE sp_add_maintenance_plan @PlanName, @Plan_ID OUTPUT " & vbCrLf & _
                "-- Add databases to the maintenance plan " & vbCrLf & "EXECUTE sp_add_maintenance_plan_db @Plan_ID, @BaseDados " & vbCrLf & _
                "SET @JobName=N'Cópia de segurança diária para ' + @NomePlano " & vbCrLf & _
                "-- Start Adding Jobs " & vbCrLf & "  EXECUTE @ReturnCode=sp_add_job @job_id=@JobID  " & vbCrLf & "   OUTPUT, @job_name=@JobName," & _
                " " & vbCrLf & "   @owner_login_name=@Utilizador,  " & vbCrLf & "   @description=N'Faz uma cópia de segurança diária eliminando a anterior.',  " & vbCrLf & _
                "   @category_name=N'Database Maintenance',  " & vbCrLf & "   @enabled=1, @notify_level_email=0,  " & vbCrLf & "   @notify_level_page=0, @notify_level_netsend=0, " & _
                " " & vbCrLf & "   @notify_level_eventlog=2, @delete_level= 0 " & vbCrLf & "  -- Add the job steps " & vbCrLf & _
                "set @PlanSTep='EXECUTE master.dbo.xp_sqlmaint N''-PlanID ' + @Plan_ID + ' -WriteHistory  -VrfyBackup -BkUpMedia DISK -BkUpDB  ""' + REPLACE(@Pasta, '''', '''''') + " & _
                "'""  -DelBkUps 1DAYS -BkExt ""BAK""''' " & vbCrLf)
            ' Only the start time is built into the text, not passed as a parameter. It forms an
            ' HHMMSS number with the hour unpadded and the minutes and seconds padded to two
            ' digits: 7:05:00 gives 70500 and 14:30:15 gives 143015. freq_type 4 with
            ' freq_interval 1 runs it every day.
            .CommandText &= ("  EXECUTE @ReturnCode=sp_add_jobstep @job_id= " & vbCrLf & "   @JobID, @step_id=1, @step_name=N'Primeiro passo',  " & vbCrLf & _
                "   @command=@PlanStep, @database_name=N'master',  " & vbCrLf & "   @server=N'', @database_user_name=N'',  " & vbCrLf & "   @subsystem=N'TSQL', @cmdexec_success_code=0, " & _
                " " & vbCrLf & "   @flags=4, @retry_attempts=0, @retry_interval=0,  " & vbCrLf & "   @output_file_name=N'', @on_success_step_id=0,  " & vbCrLf & "   @on_success_action=1, @on_fail_step_id=0, " & _
                " " & vbCrLf & "   @on_fail_action=2 " & vbCrLf & " EXECUTE @ReturnCode=sp_update_job @job_id=@JobID,  " & vbCrLf & "   @start_step_id=1  " & vbCrLf & "-- Add the job schedules" & _
                " " & vbCrLf & "  EXECUTE @ReturnCode=sp_add_jobschedule  " & vbCrLf & "   @job_id=@JobID, @name=N'Primeira calendarizarão',  " & vbCrLf & "   @enabled=1, @freq_type=4,  --diario " & _
                vbCrLf & "   @active_start_time=" & dpHoraPlano.Value.Hour & Format(dpHoraPlano.Value.Minute, "00") & Format(dpHoraPlano.Value.Second, "00") & ", " & vbCrLf & "   @freq_interval=1, @freq_subday_type=1,  " & vbCrLf & "  @freq_subday_interval=0, " & _
                " " & vbCrLf & "   @freq_relative_interval=0,  " & vbCrLf & "   @freq_recurrence_factor=1  " & vbCrLf & "  -- Add the Target Servers " & vbCrLf & _
                "  EXECUTE @ReturnCode=msdb.dbo.sp_add_jobserver  " & vbCrLf & "       @job_id=@JobID, @server_name=@Servidor" & "  " & vbCrLf & _
                "  -- Insert into Maintenance Plan " & vbCrLf & "  EXECUTE sp_add_maintenance_plan_job @Plan_ID, @JobID  SET @JobID=NULL")
            If Not cmd.executarReader(sqlComm) Then
                pLigacao.fechar()
                cmd.mostraErro(True)
                Exit Sub
            End If
            pLigacao.fechar()
            ' Reloading shows the new plan in the list. The wizard stays on the plan page, so more
            ' plans can be added.
            LerPlanos()
        End With

    End Sub

#End Region

    Private Sub btTestarLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTestarLogin.Click
        If Not LoginValido() Then Exit Sub
        ' When a database is being created it may not exist yet, so the test connects to master;
        ' otherwise it connects to the named database.
        If Not PreparaLigacao(IIf(rbCriarBD.Checked, "master", txBaseDados.Text)) Then Exit Sub
        ' Only success is reported here; when abrir fails, no message is shown by this handler.
        If pLigacao.abrir() Then
            pLigacao.fechar()
            MessageBox.Show("A ligação ao servidor é possível", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAjuda.Click
        ' Help opens at the "baseDados" topic, whichever panel is visible.
        abrirAjuda(Me, "baseDados")
    End Sub
End Class
End Namespace
