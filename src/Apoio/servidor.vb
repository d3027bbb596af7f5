' Sets up and maintains the SQL Server database behind the application from a form: it creates a
' new database and runs the bundled scripts, drops or restores one, changes the SA password and
' saves the connection settings in the local registry. Every server operation follows the same
' order: PreparaLigacao builds the connection string for a catalog on the shared pLigacao, abrir
' opens it, a Consultar runs the command, and fechar closes it on both success and failure.
' Successful create, restore, drop and password changes end the application, because AlterarBD or
' the operation itself calls Application.Exit.
Imports System.Data.SqlClient
Imports seguros.Quaritix
Imports seguros.BD
Imports seguros.Apoio.Funcoes
Imports seguros.recursos
Imports System.IO

Namespace Apoio
Partial Public Class servidor
    Inherits seguros.Quaritix.QuaritixForm

    ''' <summary>
    ''' Defaults are filled in first by definirDemoRapida(False). Values saved earlier in the
    ''' registry then replace only the fields whose stored value is non-empty. If the key cannot be
    ''' opened, the defaults stay.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = "Servidor de base de dados - " & AssemblyInfo.Title
        ' pLigacao is the single connection object that every method below reconfigures and
        ' reuses.
        pLigacao = New Ligacao

        ' False selects the production database name rather than the demo name.
        Me.definirDemoRapida(False)

        'horario do plano Backup
        Me.dpHoraPlano.Value = New Date(Now.Year, Now.Month, Now.Day, 13, 0, 0)


        'tentar ler definições BD anteriores
        Dim regAux As New RegistryLocal
        ' Opened with False for reading; AlterarBD opens it with True before writing.
        If regAux.mAbrirChave(False) = False Then Exit Sub

        Dim stServidorBD As String = regAux.mLerValor("ServidorBD")

        'Nome BD (com Instalador)
        Dim stNomeBD As String = regAux.mLerValor("BaseDadosBD")
        Dim stUtilizadorBD As String = regAux.mLerValor("UtilizadorBD")
        ' The stored password was written through encriptar in AlterarBD, so it is decoded here
        ' before being shown.
        Dim stPasswrodBD As String = desencriptar(regAux.mLerValor("PasswordBD"))


        If stServidorBD <> "" Then Me.txServidor.Text = stServidorBD
        If stNomeBD <> "" Then Me.txBaseDados.Text = stNomeBD
        If stUtilizadorBD <> "" Then Me.txUtilizador.Text = stUtilizadorBD
        If stPasswrodBD <> "" Then Me.txPassword.Text = stPasswrodBD


        regAux.mFecharChave()



    End Sub
#Region "Criação de uma nova BD"
    ''' <summary>
    ''' Returns the whole text of a file in the script folder under the startup path, or the
    ''' sentinel "ND" if it is missing. Callers compare against "ND" to stop the current operation.
    ''' The connection is closed here before returning "ND", because callers exit immediately
    ''' without closing it.
    ''' </summary>
    Private Function lerFicheiro(ByVal stNomeAux As String) As String
        If Not ExisteFicheiro(Application.StartupPath & "\script\" & stNomeAux) Then
            MessageBox.Show("O ficheiro " & Application.StartupPath & "\script\" & stNomeAux & " não existe", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            pLigacao.fechar()
            Return "ND"
        End If
        'A ler o ficheiro
        Dim fsScritp As New FileStream(Application.StartupPath & "\script\" & stNomeAux, FileMode.Open, FileAccess.Read, FileShare.Read)
        ' Encoding.Default reads the scripts with the system ANSI code page, so the files are
        ' expected in that encoding.
        Dim tsLeitura As New StreamReader(fsScritp, System.Text.Encoding.Default)
        tsLeitura.BaseStream.Seek(0, SeekOrigin.Begin)
        Dim stTexto As String = tsLeitura.ReadToEnd
        tsLeitura.Close()
        fsScritp.Close()

        Return stTexto
    End Function
    ''' <summary>
    ''' Points pLigacao at catalog stBDAux with the typed server, user and password. Callers pass
    ''' "master" for server-level work, "msdb" for maintenance plans, or the new database name. If
    ''' pSemErros is false after the assignment, the user is warned and the error is cleared so the
    ''' next attempt starts clean.
    ''' </summary>
    Private Function PreparaLigacao(ByVal stBDAux As String) As Boolean

        pLigacao.ligacaoString = "Persist Security Info=False;User ID=" & txUtilizador.Text & _
                    ";Password=" & txPassword.Text & _
                    ";Initial Catalog=" & stBDAux & _
                    ";Data Source=" & txServidor.Text

        If Not pLigacao.pSemErros Then
            MessageBox.Show("Não foi possível construir ligação com o servidor. Preencha correctamente a informação para autenticação", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            pLigacao.limparErro()
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Fills lbPlanos with the maintenance plans in msdb that include the typed database, compared
    ''' in upper case on both sides. It returns False on a failed preparation, a failed open or a
    ''' failed query, and True once the list is loaded.
    ''' </summary>
    Private Function LerPlanos() As Boolean

        If PreparaLigacao("msdb") = False Then Exit Function


        Dim cmAux As SqlCommand
        Dim stSQL As String = "SELECT sysdbmaintplans.plan_id, sysdbmaintplans.plan_name, sysdbmaintplan_databases.database_name " & _
        "FROM sysdbmaintplans INNER JOIN sysdbmaintplan_databases ON sysdbmaintplans.plan_id = sysdbmaintplan_databases.plan_id " & _
        "WHERE (UPPER(sysdbmaintplan_databases.database_name) = @nomeBD)"


        cmAux = New SqlCommand(stSQL, pLigacao.conexao)
        ' The typed name is upper-cased to match the UPPER() applied to database_name in the
        ' query.
        cmAux.Parameters.Add("@nomeBD", SqlDbType.NVarChar).Value = txBaseDados.Text.ToUpper

        Dim cons As New Consultar
        Dim rdAux As SqlDataReader
        If pLigacao.abrir = True Then
            If Not cons.executarReader(rdAux, cmAux) Then
                pLigacao.fechar()
                cons.mostraErro(True)
                Return False
            End If

            Me.lbPlanos.Items.Clear()
            Do While rdAux.Read
                Me.lbPlanos.Items.Add(New ListaElemento(rdAux.Item("plan_id"), rdAux.Item("plan_name").ToString, True))
            Loop
            pLigacao.fechar()
            Return True
        End If

    End Function
    ''' <summary>
    ''' Drops the typed database after the user confirms, then ends the application. The default
    ''' button is No, so pressing Enter cancels.
    ''' </summary>
    Private Sub ApagarBD()

        If MessageBox.Show("Quer mesmo apagar a base de dados " & txBaseDados.Text & "?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        If PreparaLigacao("master") = False Then Exit Sub


        'Apagar a base de dados
        Dim stNomeAux As String = "[" & Replace(txBaseDados.Text, "]", "]]") & "]"
        ' SINGLE_USER WITH ROLLBACK IMMEDIATE disconnects other sessions and rolls back their
        ' work; without it DROP fails while the database is in use.
        Dim stSQL As String = "ALTER DATABASE " & stNomeAux & " SET SINGLE_USER WITH ROLLBACK IMMEDIATE " & vbNewLine & _
                             "DROP DATABASE " & stNomeAux


        Dim cmComando As New SqlCommand(stSQL, pLigacao.conexao)


        Dim cons As New Consultar
        If pLigacao.abrir = False Then Exit Sub

        If Not cons.executarReader(cmComando) Then
            pLigacao.fechar()
            cons.mostraErro(True)
            Exit Sub
        End If

        pLigacao.fechar()

        MessageBox.Show("A base de dados " & txBaseDados.Text & " foi apagada com sucesso", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Application.Exit()


    End Sub
    ''' <summary>
    ''' Builds a new database in nine ordered phases: create it, then tables, triggers, functions,
    ''' views, stored procedures, filters, reports and content. Each phase depends on the objects
    ''' made by the phases before it. pbTarefa tracks the scripts within a phase, and pbTotal steps
    ''' once per phase. Any failure hides the bars, closes the connection and shows the error.
    ''' Success ends in AlterarBD, which saves the settings and exits.
    ''' </summary>
    Private Sub CriarBD(ByVal blDemoAux As Boolean)
        '--------------------------------
        'Preparar a ligação
        If PreparaLigacao("master") = False Then Exit Sub

        Dim cmComando As New SqlCommand("", pLigacao.conexao)

        ' The placeholders are replaced as plain text, not as SQL parameters. With name Seguros,
        ' the logical data file becomes Seguros_Data and the physical file becomes the chosen
        ' folder followed by Seguros_Data.MDF.
        Dim stSQL As String = "CREATE DATABASE [@nomeBD] " & _
                                " ON (NAME = N'@nomeBD_Data', FILENAME = N'@caminho\@nomeBD_Data.MDF' , SIZE = 6, FILEGROWTH = 10%)" & _
                                " LOG ON (NAME = N'@nomeBD_Log', FILENAME = N'@caminho\@nomeBD_Log.LDF' , SIZE = 38, FILEGROWTH = 10%)"
        stSQL = Replace(stSQL, "@nomeBD", txBaseDados.Text)

        ' The backslash is replaced together with the placeholder, so the folder must end in one;
        ' the defaults from definirDemoRapida do.
        stSQL = Replace(stSQL, "@caminho\", lpPastaBD.pPasta)


        Dim cons As New Consultar
        If pLigacao.abrir = False Then Exit Sub

        'configurar a barra de evolução
        pbTarefa.Visible = True
        pbTotal.Visible = True
        pbTotal.Value = 0
        lbEstado.Text = "A criar a base de dados " & txBaseDados.Text
        lbEstado.Refresh()


        '1. Criar a base de dados
        'configurar a barra de evolução
        pbTarefa.Maximum = 1
        pbTarefa.Value = 0
        cmComando.CommandText = stSQL
        If Not cons.executarReader(cmComando) Then
            lbEstado.Text = String.Empty
            pbTarefa.Visible = False
            pbTotal.Visible = False
            pLigacao.fechar()
            cons.mostraErro(True)
            Exit Sub
        End If
        pbTarefa.PerformStep()
        pbTotal.PerformStep()

        ' CREATE DATABASE runs against master, so the connection is rebuilt with the new database
        ' as its catalog before any objects are created in it.
        pLigacao.fechar()

        '2. Criar as tabelas
        If PreparaLigacao(txBaseDados.Text) = False Then Exit Sub
        If pLigacao.abrir = False Then Exit Sub

        'configurar a barra de evolução

        lbEstado.Text = "A criar a plataforma (tabelas) para a BD " & txBaseDados.Text
        lbEstado.Refresh()

        stSQL = lerFicheiro("1Tabelas.sql")
        If stSQL = "ND" Then Exit Sub

        cmComando.CommandText = stSQL
        pbTarefa.Maximum = 1
        pbTarefa.Value = 0
        If Not cons.executarReader(cmComando) Then
            lbEstado.Text = String.Empty
            pbTarefa.Visible = False
            pbTotal.Visible = False
            pLigacao.fechar()
            cons.mostraErro(True)
            Exit Sub
        End If
        pbTarefa.PerformStep()
        pbTotal.PerformStep()


        '3. Criar as triggers
        lbEstado.Text = "A criar a plataforma (triggers) para a BD " & txBaseDados.Text
        lbEstado.Refresh()



        pbTarefa.Maximum = 10
        pbTarefa.Value = 0
        ' Files are numbered from 1, so the loop reads 1Trigger.sql through 10Trigger.sql. The
        ' loop bound, the file count and pbTarefa.Maximum must change together.
        For stContador As Integer = 1 To 10
            stSQL = lerFicheiro(stContador & "Trigger.sql")
            If stSQL = "ND" Then Exit Sub

            cmComando.CommandText = stSQL
            If Not cons.executarReader(cmComando) Then
                lbEstado.Text = String.Empty
                pbTarefa.Visible = False
                pbTotal.Visible = False
                pLigacao.fechar()
                cons.mostraErro(True)
                Exit Sub
            End If
            pbTarefa.PerformStep()
        Next
        pbTotal.PerformStep()
        '4. Criar as funções
        lbEstado.Text = "A criar a plataforma (funções) para a BD " & txBaseDados.Text
        lbEstado.Refresh()

        pbTarefa.Maximum = 4
        pbTarefa.Value = 0
        ' Reads 1Funcao.sql through 4Funcao.sql.
        For stContador As Integer = 1 To 4
            stSQL = lerFicheiro(stContador & "Funcao.sql")
            If stSQL = "ND" Then Exit Sub

            cmComando.CommandText = stSQL
            If Not cons.executarReader(cmComando) Then
                lbEstado.Text = String.Empty
                pbTarefa.Visible = False
                pbTotal.Visible = False
                pLigacao.fechar()
                cons.mostraErro(True)
                Exit Sub
            End If
            pbTarefa.PerformStep()
        Next
        pbTotal.PerformStep()

        '5. Criar as Views
        lbEstado.Text = "A criar a plataforma (views) para a BD " & txBaseDados.Text
        lbEstado.Refresh()

        pbTarefa.Maximum = 46
        pbTarefa.Value = 0
        ' Views are read as 1View.sql through 46View.sql. Numbering fixes the execution order, so
        ' a view can only refer to views with lower numbers.
        For stContador As Integer = 1 To 46
            stSQL = lerFicheiro(stContador & "View.sql")
            If stSQL = "ND" Then Exit Sub

            cmComando.CommandText = stSQL
            If Not cons.executarReader(cmComando) Then
                lbEstado.Text = String.Empty
                pbTarefa.Visible = False
                pbTotal.Visible = False
                pLigacao.fechar()
                cons.mostraErro(True)
                Exit Sub
            End If
            pbTarefa.PerformStep()
        Next
        pbTotal.PerformStep()

        '6. Criar as Stored
        lbEstado.Text = "A criar a plataforma (storeds) para a BD " & txBaseDados.Text
        lbEstado.Refresh()

        pbTarefa.Maximum = 39
        pbTarefa.Value = 0
        ' Reads 1Stored.sql through 39Stored.sql in numeric order.
        For stContador As Integer = 1 To 39
            stSQL = lerFicheiro(stContador & "Stored.sql")
            If stSQL = "ND" Then Exit Sub

            cmComando.CommandText = stSQL
            If Not cons.executarReader(cmComando) Then
                lbEstado.Text = String.Empty
                pbTarefa.Visible = False
                pbTotal.Visible = False
                pLigacao.fechar()
                cons.mostraErro(True)
                Exit Sub
            End If
            pbTarefa.PerformStep()
        Next
        pbTotal.PerformStep()

        '7. Criar os filtros
        lbEstado.Text = "A criar filtros para a BD " & txBaseDados.Text
        lbEstado.Refresh()

        pbTarefa.Maximum = 1
        pbTarefa.Value = 0
        stSQL = lerFicheiro("filtros.sql")
        If stSQL = "ND" Then Exit Sub

        cmComando.CommandText = stSQL
        If Not cons.executarReader(cmComando) Then
            lbEstado.Text = String.Empty
            pbTarefa.Visible = False
            pbTotal.Visible = False
            pLigacao.fechar()
            cons.mostraErro(True)
            Exit Sub
        End If
        pbTarefa.PerformStep()
        pbTotal.PerformStep()

        '8. Criar os os relatórios
        lbEstado.Text = "A criar definição de relatórios para a BD " & txBaseDados.Text
        lbEstado.Refresh()

        pbTarefa.Maximum = 1
        pbTarefa.Value = 0
        stSQL = lerFicheiro("relatorios.sql")
        If stSQL = "ND" Then Exit Sub
        ' Replaces the literal @caminho='C:\' in the script with the reports folder, doubling
        ' single quotes so the path stays one SQL string. If the script text differs even in
        ' spacing, nothing is replaced.
        stSQL = Replace(stSQL, "@caminho='C:\'", "@caminho='" & Replace(lpRelatorios.pPasta, "'", "''") & "'")
        cmComando.CommandText = stSQL
        If Not cons.executarReader(cmComando) Then
            lbEstado.Text = String.Empty
            pbTarefa.Visible = False
            pbTotal.Visible = False
            pLigacao.fechar()
            cons.mostraErro(True)
            Exit Sub
        End If
        pbTarefa.PerformStep()
        pbTotal.PerformStep()

        '9. Criar os os conteúdos
        lbEstado.Text = "A criar conteúdo para a BD " & txBaseDados.Text
        lbEstado.Refresh()

        pbTarefa.Maximum = 1
        pbTarefa.Value = 0

        ' The constants script and the content script are joined and sent as a single batch, so
        ' variables declared in the constants part are visible to the content part.
        Dim stConstante As String = lerFicheiro("cconteudo.sql")
        If stConstante = "ND" Then Exit Sub
        Dim stConteudo As String = lerFicheiro("conteudo.sql")
        If stConteudo = "ND" Then Exit Sub
        ' The demo flag is turned off only when all three option buttons are checked. Otherwise
        ' the value written in the script file is kept.
        If Me.rbEntrar.Checked And Me.rbCriarBD.Checked And Me.rbBdVazia.Checked Then
            stConstante = Replace(stConstante, "@demonstracao = 1", "@demonstracao = 0")
        End If


        ' Each replacement needs an exact textual match with the script, including the spaces
        ' around "=". User input has its quotes doubled so it stays inside the SQL literal.
        stConstante = Replace(stConstante, "@repositorio = 'C:\'", "@repositorio='" & Replace(lpRepositorio.pPasta, "'", "''") & "'")
        stConstante = Replace(stConstante, "@IDAgente = 'SF'", "@IDAgente = '" & Replace(txIDAgente.Text, "'", "''") & "'")
        stConstante = Replace(stConstante, "@agenteNome = 'Quaritix - Sistemas de Informação'", "@agenteNome = '" & Replace(txNomeAgente.Text, "'", "''") & "'")

        stConstante = Replace(stConstante, "@IDColaborador = 'ADM'", "@IDColaborador = '" & Replace(txIDColaborador.Text, "'", "''") & "'")
        stConstante = Replace(stConstante, "@colaboradorNome = 'Administrador'", "@colaboradorNome = '" & Replace(txNomeColaborador.Text, "'", "''") & "'")

        ' The two blank lines keep the last statement of the constants text apart from the first
        ' statement of the content text.
        stSQL = stConstante & vbNewLine & vbNewLine & stConteudo

        cmComando.CommandText = stSQL
        If Not cons.executarReader(cmComando) Then
            lbEstado.Text = String.Empty
            pbTarefa.Visible = False
            pbTotal.Visible = False
            pLigacao.fechar()
            cons.mostraErro(True)
            Exit Sub
        End If
        pbTarefa.PerformStep()
        pbTotal.PerformStep()
        pLigacao.fechar()

        '10. Alterar as conddições de acesso da BD
        lbEstado.Text = "A base de dados " & txBaseDados.Text & " foi crida com sucesso" & vbNewLine & "A aplicação terminará."
        lbEstado.Refresh()

        AlterarBD()
    End Sub

    ''' <summary>
    ''' Restores the typed database from the file chosen in flRestaurar after confirmation, then
    ''' exits the application. The database is forced into single-user mode first so the restore has
    ''' exclusive access.
    ''' </summary>
    Private Sub Restaurar()

        If MessageBox.Show("Tem a certeza que quer restaurar a base de dados " & txBaseDados.Text & "?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

        If PreparaLigacao("master") = False Then Exit Sub

        Dim stNomeAux As String = "[" & Replace(txBaseDados.Text, "]", "]]") & "]"
        Dim stSQL As String = "ALTER DATABASE " & stNomeAux & " SET SINGLE_USER WITH ROLLBACK IMMEDIATE " & vbNewLine & _
                            "RESTORE DATABASE " & stNomeAux & " FROM DISK = '" & Replace(flRestaurar.pFicheiro, "'", "''") & "'"

        Dim cmComando As New SqlCommand(stSQL, pLigacao.conexao)


        Dim cons As New Consultar
        If pLigacao.abrir = False Then Exit Sub

        Dim blComando As Boolean = cons.executarReader(cmComando)

        ' The connection is closed before any error is reported, so no error path leaves it open.
        pLigacao.fechar()

        If Not blComando Then cons.mostraErro(True) : Exit Sub

        MessageBox.Show("As base de dados foi restaurada com sucesso", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Application.Exit()

    End Sub
    ''' <summary>
    ''' Saves server, database, user and the encoded password under the local registry key that the
    ''' constructor reads. It then tells the user and ends the application. If the key cannot be
    ''' opened for writing, it returns silently and the application keeps running.
    ''' </summary>
    Private Sub AlterarBD()
        Dim regAux As New RegistryLocal
        If regAux.mAbrirChave(True) = False Then Exit Sub

        regAux.mEscreverValor("ServidorBD", txServidor.Text)
        regAux.mEscreverValor("BaseDadosBD", txBaseDados.Text)
        regAux.mEscreverValor("UtilizadorBD", txUtilizador.Text)
        regAux.mEscreverValor("PasswordBD", encriptar(txPassword.Text))
        regAux.mGravaEFecha()

        MessageBox.Show("As definições do servidor foram actualizadas com sucesso" & vbNewLine & "A aplicação terminará.", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Application.Exit()
    End Sub
    ''' <summary>
    ''' Sets a new password for the SA login through the sp_password procedure. On success the form
    ''' switches to SA with the new password and persists them through AlterarBD, so later
    ''' connections use the changed credentials.
    ''' </summary>
    Private Sub PassSA()
        If PreparaLigacao("master") = False Then Exit Sub

        Dim stSQL As String = "sp_password"
        Dim cmComando As SqlCommand = New SqlCommand(stSQL, pLigacao.conexao)
        cmComando.CommandType = CommandType.StoredProcedure

        With cmComando.Parameters
            .Add("@new", SqlDbType.VarChar).Value = txNovaPass.Text
            .Add("@loginame ", SqlDbType.VarChar).Value = "SA"
        End With

        Dim cons As New Consultar
        If pLigacao.abrir = False Then Exit Sub

        Dim blComando As Boolean = cons.executarReader(cmComando)

        pLigacao.fechar()

        If Not blComando Then cons.mostraErro(True) : Exit Sub

        Me.txUtilizador.Text = "SA"
        Me.txPassword.Text = Me.txNovaPass.Text

        AlterarBD()
    End Sub


#End Region
    ''' <summary>
    ''' Checks the connection fields before an operation. "localhost" in any case is rewritten to
    ''' "(LOCAL)". Server, database and user must be non-blank, but the password may be empty. A
    ''' database name different from _stNomeBD, ignoring case, is accepted only if the user answers
    ''' Yes to the warning.
    ''' </summary>
    Private Function LoginValido() As Boolean


        If txServidor.Text.ToUpper = "LOCALHOST" Then txServidor.Text = "(LOCAL)"

        If (txServidor.Text.Trim = "") Or (txBaseDados.Text.Trim = "") Or (txUtilizador.Text.Trim = "") Then
            MessageBox.Show("Tem de preencher todos os campos de autenticação", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        ElseIf txBaseDados.Text.ToUpper <> _stNomeBD.ToUpper Then
            If MessageBox.Show("Escolheu um nome da base de dados diferente de " & _stNomeBD & ", isso implica que os relatórios (impressões), não irão funcionar. Terá de contactar a Quaritix para uma adaptação. No entanto, pode utilizar a base de dados sem problemas. Quer manter o nome que escolheu?", AssemblyInfo.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Return False
            End If
        End If


        Return True
    End Function



    ''' <summary>
    ''' Fills every field with default values. The folder paths are built as subfolders of the
    ''' startup path and end in a backslash, which CriarBD relies on when it substitutes the path.
    ''' blDemoAux chooses between the demo name and the production name; the constructor passes
    ''' False.
    ''' </summary>
    Private Sub definirDemoRapida(Optional ByVal blDemoAux As Boolean = True)

        'Locais
        Me.lpRelatorios.pPasta = Application.StartupPath & "\relatorios\"
        Me.lpRepositorio.pPasta = Application.StartupPath & "\repositorio\"
        Me.lpPastaCopia.pPasta = Application.StartupPath & "\copia\"
        Me.lpPastaBD.pPasta = Application.StartupPath & "\BD\"

        'Ligação
        Me.txServidor.Text = "(LOCAL)"
        Me.txUtilizador.Text = "SA"
        Me.txPassword.Text = "quaritix"
        If blDemoAux Then
            ' The demo name is used here; LoginValido compares only against _stNomeBD.
            Me.txBaseDados.Text = _stNomeBDDemo
        Else
            Me.txBaseDados.Text = _stNomeBD
        End If


        'Nome do agente
        Me.txIDAgente.Text = "SF"
        Me.txNomeAgente.Text = "Quaritix - Sistemas de Informação"

        'Nome do responsável
        Me.txIDColaborador.Text = "ADM"
        Me.txNomeColaborador.Text = "Administrador"

    End Sub

    ''' <summary>
    ''' Closes the form without saving anything.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btCancelar.Click
        Me.Close()
    End Sub

End Class
End Namespace
