' Shows a tips window that rotates general hints and can also show a bold hint tied to the window
' the user is in. A timer, started when the form becomes visible, replaces the text every 15
' seconds with a random entry from _stDicas in regular font. The shared mTexto overloads write to
' the open instance through _fmDicas, set the text bold and restart the timer so the context hint
' stays a full interval. On close the form clears _fmDicas, unchecks the owner's toggle controls,
' stops the timer and saves its position and size to the registry.
Imports seguros.recursos

Namespace Apoio
Public Class Dicas
    ''' <summary>
    ''' Shared by the rotating list and several context hints, so editing this one constant changes
    ''' the text in every place it appears.
    ''' </summary>
    Private Const _stGuardarTodosDocumentos As String = _
        "Pode guardar todo o tipo de documentos na ficha de um registo." & vbCrLf & _
        "Veja o tabulador ""Documentos""." & vbCrLf & _
        "Altere o repositório de documentos na ficha do Agente."
    Private Const _stCodigoExistente As String = _
        "Ao digitar um código existente, será redireccionado para esse registo."

    ''' <summary>
    ''' Created here but not started until the form becomes visible; the constructor only wires Tick
    ''' and sets the interval.
    ''' </summary>
    Dim _tmRelogio As New Timer
    ''' <summary>
    ''' Picked by index in rodaDica, so entries can be added or removed freely without touching
    ''' other code; the first entry is built from the assembly title when the form is created.
    ''' </summary>
    Dim _stDicas() As String = {"Bem-vindo(a) ao " & AssemblyInfo.Title & ".", _
                                _stGuardarTodosDocumentos, _
                                "Nos filtros, utilize o caracter ""?"" para definir um parâmetro.", _
                                "Nos filtros, utilize a palavra ""Hoje"" para utilizar a data actual.", _
                                "Nos filtros, nos campos ""Sim"" ou ""Não"", escreva apenas ""s"" para ""Sim"".", _
                                "Numa listagem, pode ir escrevendo texto em cima da lista para a aplicação procurar o registo desejado. " & vbCrLf & _
                                "Nota: A procura é feita sempre pelo primeiro campo da lista", _
                                "Pode manipular as tabelas auxiliares em Configurações|Tabelas", _
                                "Em qualquer grelha, para apagar uma linha, faça: " & vbCrLf & vbCrLf & _
                                    "1) Seleccione a linha no indicador da mesma (à esquerda desta)" & vbCrLf & _
                                    "2) Prima ""Delete"" no teclado", _
                                "Nas listas aparece sempre <identificador><nome>" & vbCrLf & vbCrLf & _
                                "Por ex.: SF  Quaritix" & vbCrLf & """SF"" e ""Quaritix"" são escolhidos por si.", _
                                "Consulte a Quaritix em www.quaritix.pt"}

    Public Sub New()
        InitializeComponent()

        AddHandler _tmRelogio.Tick, AddressOf rodaDica
        _tmRelogio.Interval = 15000 'Roda a cada 15 segundos
    End Sub

    ''' <summary>
    ''' Handler for the timer's Tick and also called directly with Nothing arguments from
    ''' Dicas_VisibleChanged, so it must not use sender or e.
    ''' </summary>
    Private Sub rodaDica(ByVal sender As System.Object, _
                         ByVal e As System.EventArgs)

        Dim iCont As Integer
        ' Se era simplesmente à 15 segundos que aparecia sempre a primeira dica,
        ' para procurar uma dica mais aleatória.
        iCont = Int(_stDicas.Length * Rnd())
        txTexto.Text = _stDicas(iCont)
        ' Clears any selection left on the text box so the new tip is not shown highlighted.
        txTexto.SelectionLength = 0

        ' Only a tip set by mTexto is bold; this turns it back to regular so rotating tips are
        ' visually distinct from context hints, and skips creating a new Font when it is already
        ' regular.
        If txTexto.Font.Bold Then
            With txTexto.Font
                txTexto.Font = New Font(.FontFamily, .Size, FontStyle.Regular, _
                                           GraphicsUnit.Point, Int(0))

            End With
        End If

    End Sub

    Private Sub Dicas_Closed(ByVal sender As Object, _
                             ByVal e As EventArgs) Handles Me.Closed

        ' After this, both mTexto overloads do nothing until a new instance is assigned to
        ' _fmDicas.
        _fmDicas = Nothing

        ' Keeps the owner's toolbar button and menu item in step with the form being closed; the
        ' owner is cast to Principal here.
        CType(Owner, Principal).tbDicas.Pushed = False
        CType(Owner, Principal).miDicas.Checked = False

        ' Stops the timer so no further Tick reaches the closed form.
        _tmRelogio.Stop()

        Dim regEditor As New RegistryLocal

        ' The geometry is written only when the key opens; otherwise the form closes without
        ' saving anything.
        If regEditor.mAbrirChave(True) Then
            ' Keys DicasX, DicasY, DicasW and DicasH hold the last location and size in pixels.
            regEditor.mEscreverValor("DicasX", Location.X)
            regEditor.mEscreverValor("DicasY", Location.Y)
            regEditor.mEscreverValor("DicasW", Width)
            regEditor.mEscreverValor("DicasH", Height)
            regEditor.mGravaEFecha()
        End If
    End Sub

    ''' <summary>
    ''' Fires on both show and hide, but only the show case acts; hiding leaves the timer running.
    ''' </summary>
    Private Sub Dicas_VisibleChanged(ByVal sender As Object, _
                                     ByVal e As EventArgs) Handles Me.VisibleChanged
        If Visible Then
            ' Fills the text box at once so it is not empty for the first 15-second interval.
            rodaDica(Nothing, Nothing)
            _tmRelogio.Start()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when no tips window is open, so callers can call it unconditionally.
    ''' </summary>
    Public Overloads Shared Sub mTexto(ByVal stTextoAux As String)
        If Not _fmDicas Is Nothing Then
            ' Stopping and then starting the timer resets its interval, so the bold hint stays 15
            ' seconds before rodaDica replaces it with a regular tip.
            _fmDicas._tmRelogio.Stop()
            _fmDicas.txTexto.Text = stTextoAux
            With _fmDicas.txTexto.Font
                _fmDicas.txTexto.Font = New Font(.FontFamily, .Size, FontStyle.Bold, _
                                           GraphicsUnit.Point, Int(0))

            End With
            _fmDicas._tmRelogio.Start()
        End If
    End Sub

    ''' <summary>
    ''' Maps a window type to a fixed hint and passes it to the string overload; any type not listed
    ''' in the Select Case leaves the current text, font and timer unchanged.
    ''' </summary>
    Public Overloads Shared Sub mTexto(ByVal jtJanelaAux As JanelasTipos)

        Select Case jtJanelaAux
            Case JanelasTipos.Premios, _
                 JanelasTipos.Sinistros, _
                 JanelasTipos.Estornos
                mTexto("Utilize o botão ""Prestação"" para incluir ou retirar recibos afectos para a próxima prestação de contas, " & _
                       "ou retira-los de uma outra anterior." & vbCrLf & _
                       "Pode seleccionar mais do que um registo para esse efeito.")
            Case JanelasTipos.FichaEntidades, _
                 JanelasTipos.FichaCredores
                mTexto(_stCodigoExistente & vbCrLf & vbCrLf & _
                   _stGuardarTodosDocumentos)
            Case JanelasTipos.FichaPremios, _
                 JanelasTipos.FichaEstornos, _
                 JanelasTipos.FichaSinistros
                mTexto(_stCodigoExistente & vbCrLf & vbCrLf & _
                       "Pode incluir o registo na próxima prestação de contas através desta ficha." & vbCrLf & vbCrLf & _
                       _stGuardarTodosDocumentos)
            Case JanelasTipos.FichaPropostas, _
                 JanelasTipos.FichaApolices
                mTexto(_stCodigoExistente & vbCrLf & vbCrLf & _
                       "Defina ramos em Configurações|Ramos" & vbCrLf & _
                       "Nas datas pode definir também a hora. Ex: " & Now & vbCrLf & vbCrLf & _
                       _stGuardarTodosDocumentos)
            Case JanelasTipos.FichaPrestacoes
                mTexto(_stCodigoExistente & vbCrLf & vbCrLf & _
                       "Defina o IRS em Configurações|Opções|Gerais" & vbCrLf & _
                       "Crie uma prestação nova escolhendo ""Nova"" no campo ""Prestação""." & vbCrLf & _
                       "Pode criar uma prestação de recibos directos ou normais.")
            Case JanelasTipos.Tabelas
                mTexto("Escolha a tabela na lista da esquerda." & vbCrLf & vbCrLf & _
                       "Pode manipular todas as tabelas auxiliares." & vbCrLf & _
                       "Terá de premir o botão ""Confirmar"" para gravar as alterações.")
            Case JanelasTipos.FichaAprovarProposta
                mTexto("Ao aprovar uma proposta, será criada uma apólice exactamente igual.")
            Case JanelasTipos.FolhaCaixa
                mTexto("Como o resumo de folha de caixa tem a noção de quais os valores que recebeu numa determinada data.")
            Case JanelasTipos.AgendaFiltros
                mTexto("Como a agenda de filtros saberá quais os filtros que estão em agenda e quais os seus resultados.")
            Case JanelasTipos.Cadastro
                mTexto("Pode ter a visão geral do movimento de um tomador de seguro. " & _
                       "Digite o código ou nome e pressione ""Ver cadastro"" " & _
                       "e terá acesso a todo o seu movimento e historial.")
            Case JanelasTipos.Colaboradores
                mTexto("Pode definir vários colaboradores, com vários perfis de acesso à aplicação.")
            Case JanelasTipos.Grupos
                mTexto("Pode definir vários tipos de permissões e atribui-las a colaboradores.")
            Case JanelasTipos.AnaliseConjunta
                mTexto("Existem vários relatórios que analisam a informação conjugada. " & vbCrLf & _
                       "Utilize-os para analisar a produção, rendimentos gerados por um segurado," & _
                       " apólice, colaborador, entre outros critérios possíveis." & _
                       vbCrLf & "Pode criar os seus próprios relatórios e utilizar este formulário para os gerar.")
            Case JanelasTipos.ContactosEntidades, _
                 JanelasTipos.ContactosCredores, _
                 JanelasTipos.CobrancaSinistros
                mTexto("Utilize esta listagem para pesquisar contactos ligados a uma entidade." & _
                       " Por exemplo: O técnico de vendas, o gestor de sinistros...")

            Case JanelasTipos.CertificadosPropostas, _
                 JanelasTipos.CertificadosApolices
                mTexto("Esta listagem reúne os certificados atribuidos a uma determina proposta ou apólice.")

            Case JanelasTipos.SinistradosParticipacoes
                mTexto("Esta listagem reúne os sinistrados envolvidos em participações.")

            Case JanelasTipos.ImportacaoCompanhia
                mTexto("Utilize este utilitário para importar informação (apólices, recibos ou segurados) " & _
                       "directamente da companhia. Pode criar vários modelos de importação e configura-los " & _
                       "de acordo com o formato do ficheiro a importar." & vbCrLf & _
                       "O botão ""Verificar"" verifica se os registos no ficheiro de importação já foram importados")
        End Select
    End Sub
End Class
End Namespace
