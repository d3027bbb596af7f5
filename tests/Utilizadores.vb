Imports System.Windows.Forms
Imports Xunit

' Collaborators, permission groups and the audit, through Configurações > Intervenientes.
Public Class Utilizadores
    Implements IClassFixture(Of Utilizadores.Base)

    ' A fresh demonstration database with an operator (password "segredo") in an active group that
    ' may only see tomadores and in an inactive one that may see credores, and a collaborator only
    ' in the inactive group; made fresh again afterwards.
    Public Class Base
        Implements IDisposable
        ''' <summary>
        ''' Through IClassFixture, xUnit makes one Base for the whole class, so its tests share this
        ''' database and see each other's changes. Dispose rebuilds it after the last test.
        ''' </summary>
        Public Sub New()
            Programa.NovaBaseTestes()
            Bd.Executar(Programa.BaseTestes,
                "INSERT INTO grupos (IDGrupo, nome, activo, entidadesV) VALUES ('OPS', 'Operadores', 1, 1) " &
                "INSERT INTO grupos (IDGrupo, nome, activo, credoresV) VALUES ('OPX', 'Parados', 0, 1) " &
                "INSERT INTO colaboradores (IDColaborador, nome, activo, administrador, password) VALUES ('OPE', 'Operador', 1, 0, 'segredo') " &
                "INSERT INTO colaboradores (IDColaborador, nome, activo, administrador, password) VALUES ('SOI', 'Só inactivo', 1, 0, NULL) " &
                "INSERT INTO colaboradoresGrupos (IDColaborador, IDGrupo) VALUES ('OPE', 'OPS') " &
                "INSERT INTO colaboradoresGrupos (IDColaborador, IDGrupo) VALUES ('OPE', 'OPX') " &
                "INSERT INTO colaboradoresGrupos (IDColaborador, IDGrupo) VALUES ('SOI', 'OPX')")
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Programa.NovaBaseTestes()
        End Sub
    End Class

    ' A new collaborator with a password and a group, changed (name and groups, the password
    ' kept) and deleted from the list.
    <Fact>
    Public Sub ColaboradorCriadoAlteradoEApagado()
        Dim erros As New List(Of String)
        Dim lido As New List(Of String)
        Programa.Sessao(Sub(p)
                            p.menuColaboradores.PerformClick()
                            ' Single fails if the session shows more than one Lista.
                            Dim lt As seguros.Lista = p.MdiChildren.OfType(Of seguros.Lista).Single
                            lt.btNovo.PerformClick()
                            Dim f As seguros.fichas.FichaColaborador = p.MdiChildren.OfType(Of seguros.fichas.FichaColaborador).Single
                            ' Setting Text raises no Leave event, so OnLeave is invoked directly,
                            ' as when the user leaves the id box.
                            f.txIDColaborador.Text = "NOVO" : Arranque.Invocar(f.txIDColaborador, "OnLeave", EventArgs.Empty)
                            f.txNome.Text = "Novo colaborador"
                            f.chDefinirPassword.Checked = True
                            f.txPassword.Text = "abc" : f.txConfirmacao.Text = "abc"
                            Marcar(f.chLsPermissoes, "OPS", True)
                            f.btConfirmar.PerformClick()
                            ' The password is stored as typed, so the row reads "Novo
                            ' colaborador|abc|1|OPS".
                            lido.Add(Linha("NOVO"))

                            ' f is used again, so the record opened by Propriedades shows in the
                            ' same card instance; the read below confirms this with "Novo
                            ' colaborador|OPS".
                            Abrir(lt, "NOVO")
                            lido.Add(f.txNome.Text & "|" & Marcados(f.chLsPermissoes))
                            f.txNome.Text = "Outro nome"
                            Marcar(f.chLsPermissoes, "OPS", False)
                            Marcar(f.chLsPermissoes, "ADM", True)
                            f.btConfirmar.PerformClick()
                            ' The name and group change while the stored password stays abc,
                            ' giving "Outro nome|abc|1|ADM".
                            lido.Add(Linha("NOVO"))

                            ' The list is refreshed so it holds NOVO before it is selected. Apagar
                            ' asks "Quer mesmo apagar 1 registos?", which is answered Yes, and
                            ' Linha then gives "||".
                            lt.btActualizar.PerformClick()
                            Seleccionar(lt.lvLista, "NOVO")
                            lt.btApagar.PerformClick()
                            lido.Add(Linha("NOVO"))
                        End Sub, erros, resposta:=DialogResult.Yes)

        ' That question is the only message, so neither save raised an error.
        Assert.Equal({"Quer mesmo apagar 1 registos?"}, erros.ToArray)
        Assert.Equal({"Novo colaborador|abc|1|OPS", "Novo colaborador|OPS", "Outro nome|abc|1|ADM", "||"}, lido.ToArray)
    End Sub

    ' The card refuses a collaborator without a name and a password typed differently twice;
    ' nothing is written.
    <Fact>
    Public Sub ColaboradorInvalidoNaoEGravado()
        Dim erros As New List(Of String)
        Programa.Sessao(Sub(p)
                            ' With Nothing as the id, the collaborator card is opened directly
                            ' without the list, and it is then filled in as a new one.
                            seguros.ArmazemIDs.IDsColaboradores.mFicha(Nothing, p, False)
                            Dim f As seguros.fichas.FichaColaborador = p.MdiChildren.OfType(Of seguros.fichas.FichaColaborador).Single
                            f.txIDColaborador.Text = "MAU" : Arranque.Invocar(f.txIDColaborador, "OnLeave", EventArgs.Empty)
                            ' The first confirm has no name and the second has passwords abc and
                            ' abd; each gives one error, two in all.
                            f.btConfirmar.PerformClick()
                            f.txNome.Text = "Mau"
                            f.chDefinirPassword.Checked = True
                            f.txPassword.Text = "abc" : f.txConfirmacao.Text = "abd"
                            f.btConfirmar.PerformClick()
                        End Sub, erros)

        Assert.Equal(2, erros.Count)
        Assert.All(erros, Sub(e) Assert.StartsWith("Erro: Existe informação incorrecta.", e))
        ' "||" means no row for MAU was written.
        Assert.Equal("||", Linha("MAU"))
    End Sub

    ' A new group with the first bit of each area (see, create, delete), then changed through
    ' grupos_update to every other bit; the card shows what was saved. Each of the 57 bits differs
    ' from its area's other two in one of the saves at least.
    <Fact>
    Public Sub GrupoGravaOs57Bits()
        Dim erros As New List(Of String)
        Dim gravados As New List(Of String)
        Dim mostrado As String = Nothing
        Programa.Sessao(Sub(p)
                            p.menuGrupos.PerformClick()
                            Dim lt As seguros.Lista = p.MdiChildren.OfType(Of seguros.Lista).Single
                            lt.btNovo.PerformClick()
                            Dim g As seguros.fichas.FichaGrupo = p.MdiChildren.OfType(Of seguros.fichas.FichaGrupo).Single
                            g.txIDGrupo.Text = "BITS" : Arranque.Invocar(g.txIDGrupo, "OnLeave", EventArgs.Empty)
                            g.txNome.Text = "Bits"
                            ' Primeiros ticks indexes 0, 3, 6 and so on, the first box of each
                            ' area. For indexes 0 to 5 it gives 100100, while Alternados gives
                            ' 010101.
                            Bits(g, Primeiros)
                            g.btConfirmar.PerformClick()
                            ' Read straight from the table: "Bits|1|" and the 57 bits, with the
                            ' group saved as active.
                            gravados.Add(BitsGravados("BITS"))

                            Abrir(lt, "BITS")
                            ' Read from the reopened card before any change, to check that it
                            ' shows what the first save stored.
                            mostrado = Bits(g)
                            Bits(g, Alternados)
                            g.chActivo.Checked = False
                            g.btConfirmar.PerformClick()
                            gravados.Add(BitsGravados("BITS"))
                        End Sub, erros)

        ' The expected strings follow enum order over the 57 positions. That is the same order in
        ' which Bits ticks the boxes and BitsGravados selects the columns.
        Dim criado As String = String.Concat(Enumerable.Range(0, 57).Select(Function(i) If(Primeiros(i), "1", "0")))
        Dim alterado As String = String.Concat(Enumerable.Range(0, 57).Select(Function(i) If(Alternados(i), "1", "0")))
        Assert.Empty(erros)
        Assert.Equal({"Bits|1|" & criado, "Bits|0|" & alterado}, gravados.ToArray)
        Assert.Equal(criado, mostrado)
    End Sub

    ' What a user may open and save is what his active groups allow; a user whose only group
    ' is inactive can't sign in.
    <Fact>
    Public Sub GruposDecidemOQueOColaboradorAbreEGrava()
        Dim erros As New List(Of String)
        Dim visto As New List(Of Object)
        Programa.Sessao(Sub(p)
                            ' OPE's active group OPS grants only entidadesV, and OPX, which grants
                            ' credoresV, is inactive. So entities are enabled, while credores and
                            ' Intervenientes are not.
                            visto.AddRange({p.menuEntidades.Enabled, p.menuCredores.Enabled, p.MenuIntervenientes.Enabled})
                            ' Opening the credores window is refused and gives Nothing; this first
                            ' session yields one message, the permission one.
                            visto.Add(seguros.Janelas.procuraCriaJanela(seguros.JanelasTipos.Credores, False, 0, p) Is Nothing)
                            p.menuEntidades.PerformClick()
                            Dim lt As seguros.Lista = p.MdiChildren.OfType(Of seguros.Lista).Single
                            ' With only the see bit, Novo and Apagar are off and Propriedades is
                            ' on; the entity card's Confirmar is off too.
                            visto.AddRange({lt.btNovo.Enabled, lt.btApagar.Enabled, lt.btPropriedades.Enabled})
                            seguros.ArmazemIDs.IDsEntidades.mFicha(Nothing, p, False)
                            visto.Add(p.MdiChildren.OfType(Of seguros.fichas.FichaEntidade).Single.btConfirmar.Enabled)
                        End Sub, erros, colaborador:="OPE", password:="segredo")
        ' SOI's only group is inactive, so the sign-in fails: pLoginOk is False and "Acesso
        ' recusado!" is shown.
        Programa.Sessao(Sub(p) visto.Add(seguros.Funcoes._pmPermissoes.pLoginOk), erros, colaborador:="SOI")

        Assert.Equal({"Não tem permissões para tal", "Acesso recusado!"}, erros.ToArray)
        Assert.Equal(New Object() {True, False, False, True, False, False, True, False, False}, visto.ToArray)
    End Sub

    ' Once a collaborator logs his actions, saving a group writes an audit row that the
    ' Auditoria list shows; Apagar there empties the log.
    <Fact>
    Public Sub AuditoriaRegistaEApaga()
        Dim erros As New List(Of String)
        Dim visto As New List(Of Object)
        Programa.Sessao(Sub(p)
                            p.menuColaboradores.PerformClick()
                            Dim lt As seguros.Lista = p.MdiChildren.OfType(Of seguros.Lista).Single
                            Abrir(lt, "ADM")
                            Dim f As seguros.fichas.FichaColaborador = p.MdiChildren.OfType(Of seguros.fichas.FichaColaborador).Single
                            f.chRegistarAccoes.Checked = True
                            f.btConfirmar.PerformClick()
                            ' Saving the flag writes no audit row, so the count is 0.
                            visto.Add(CInt(Bd.Escalar(Programa.BaseTestes, "SELECT COUNT(*) FROM accoes")))

                            ' Signing in again as ADM comes before the audited save, and the group
                            ' saved after it is the one that gets logged.
                            p.menuIniciarSessao.PerformClick()
                            Programa.Escolher(p.ltColaborador, "ADM")
                            p.btConfirmar.PerformClick()
                            seguros.ArmazemIDs.IDsGrupos.mFicha(Nothing, p, False)
                            Dim g As seguros.fichas.FichaGrupo = p.MdiChildren.OfType(Of seguros.fichas.FichaGrupo).Single
                            g.txIDGrupo.Text = "AUD" : Arranque.Invocar(g.txIDGrupo, "OnLeave", EventArgs.Empty)
                            g.txNome.Text = "Auditado"
                            g.btConfirmar.PerformClick()
                            ' The stored action is 1, which the Auditoria list shows as Adicionar.
                            visto.Add(CStr(Bd.Escalar(Programa.BaseTestes, "SELECT CONCAT(accao, '|', seccao, '|', registo, '|', utilizador) FROM accoes")))

                            p.miAuditoria.PerformClick()
                            ' The collaborators list is still open, so the audit list is picked
                            ' out by its window type.
                            Dim au As seguros.Lista = p.MdiChildren.OfType(Of seguros.Lista).Single(Function(l) l.pJanela = seguros.JanelasTipos.AuditoriaAccoes)
                            ' For each item, the subitems after the first are joined with |, and
                            ' then the items are joined the same way.
                            visto.Add(String.Join("|", au.lvLista.Items.Cast(Of ListViewItem).Select(Function(it) String.Join("|", it.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(c) c.Text)))))
                            ' Apagar asks the confirmation checked below, which is answered Yes;
                            ' both the list and the accoes table end empty.
                            au.btApagar.PerformClick()
                            visto.Add(au.lvLista.Items.Count)
                            visto.Add(CInt(Bd.Escalar(Programa.BaseTestes, "SELECT COUNT(*) FROM accoes")))
                        End Sub, erros, resposta:=DialogResult.Yes)

        Assert.Equal({"Irá apagar todos os registo de auditoria. Deseja continuar?"}, erros.ToArray)
        Dim seccao As String = seguros.Janelas.JanelasTiposDescricao(seguros.JanelasTipos.FichaGrupos)
        Assert.Equal(New Object() {0, "1|" & seccao & "|AUD|Administrador", "Adicionar|" & seccao & "|AUD|Administrador", 0, 0}, visto.ToArray)
    End Sub

    ' The collaborator's name, password, active flag and first group as stored ("||" when he
    ' doesn't exist).
    Private Shared Function Linha(ByVal id As String) As String
        ' CONCAT writes a NULL password or group as empty, and MIN picks the lowest group id,
        ' which is the only one in these tests. An id with no collaborator gives Nothing, which is
        ' returned as "||".
        Dim l As Object = Bd.Escalar(Programa.BaseTestes,
            "SELECT CONCAT(c.nome, '|', c.password, '|', c.activo, '|', " &
            "(SELECT MIN(IDGrupo) FROM colaboradoresGrupos WHERE IDColaborador = c.IDColaborador)) " &
            "FROM colaboradores c WHERE c.IDColaborador = '" & id & "'")
        Return If(l Is Nothing, "||", CStr(l))
    End Function

    ' A group's name, active flag and its 57 bits in PermissoesTipos order.
    Private Shared Function BitsGravados(ByVal id As String) As String
        ' The enum names serve as the grupos column names, so their order fixes the order of the
        ' bits, and the loop from 2 skips nome and activo. When there is no row for id, dr.Read
        ' returns False and GetString throws.
        Dim colunas As String = String.Join(", ", [Enum].GetNames(GetType(seguros.PermissoesTipos)))
        Using cn As New SqlClient.SqlConnection(Bd.Texto(Programa.BaseTestes))
            cn.Open()
            Using dr As SqlClient.SqlDataReader = New SqlClient.SqlCommand("SELECT nome, activo, " & colunas & " FROM grupos WHERE IDGrupo = '" & id & "'", cn).ExecuteReader
                dr.Read()
                Dim s As String = dr.GetString(0) & "|" & If(dr.GetBoolean(1), "1", "0") & "|"
                For i As Integer = 2 To dr.FieldCount - 1
                    s &= If(dr.GetBoolean(i), "1", "0")
                Next
                Return s
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Primeiros marks every third index from 0, and Alternados marks every odd one.
    ''' </summary>
    Private Shared ReadOnly Primeiros As Func(Of Integer, Boolean) = Function(i) i Mod 3 = 0
    Private Shared ReadOnly Alternados As Func(Of Integer, Boolean) = Function(i) i Mod 2 = 1

    ' Ticks the card's 57 boxes (in PermissoesTipos order) that padrao picks.
    Private Shared Sub Bits(ByVal g As Form, ByVal padrao As Func(Of Integer, Boolean))
        ' i counts positions in GetNames order, so padrao sees the same index that the expected
        ' strings use.
        Dim i As Integer = 0
        For Each nome As String In [Enum].GetNames(GetType(seguros.PermissoesTipos))
            Caixa(g, nome).Checked = padrao(i)
            i += 1
        Next
    End Sub

    ' The 57 boxes as shown, in PermissoesTipos order.
    Private Shared Function Bits(ByVal g As Form) As String
        Return String.Concat([Enum].GetNames(GetType(seguros.PermissoesTipos)).Select(Function(n) If(Caixa(g, n).Checked, "1", "0")))
    End Function

    Private Shared Function Caixa(ByVal g As Form, ByVal coluna As String) As CheckBox
        ' The box name is "ch" followed by the enum name with its first letter in upper case; for
        ' example, entidadesV gives chEntidadesV. Find searches nested controls, and Single throws
        ' unless exactly one box matches.
        Return DirectCast(g.Controls.Find("ch" & Char.ToUpper(coluna(0)) & coluna.Substring(1), True).Single, CheckBox)
    End Function

    Private Shared Sub Marcar(ByVal lista As CheckedListBox, ByVal id As String, ByVal marcado As Boolean)
        For i As Integer = 0 To lista.Items.Count - 1
            ' Items are compared by pValor1 as text, so every item with the group id is set.
            If CStr(CType(lista.Items(i), seguros.Quaritix.ListaElemento).pValor1) = id Then lista.SetItemChecked(i, marcado)
        Next
    End Sub

    Private Shared Function Marcados(ByVal lista As CheckedListBox) As String
        ' The ids of the checked items, joined with commas, for example "OPS".
        Return String.Join(",", lista.CheckedItems.Cast(Of seguros.Quaritix.ListaElemento).Select(Function(e) CStr(e.pValor1)))
    End Function

    ' Refreshes the list and opens the record's card with Propriedades.
    Private Shared Sub Abrir(ByVal lt As seguros.Lista, ByVal id As String)
        ' Refreshing first lets a record saved a moment ago be found and selected.
        lt.btActualizar.PerformClick()
        Seleccionar(lt.lvLista, id)
        lt.btPropriedades.PerformClick()
    End Sub

End Class
