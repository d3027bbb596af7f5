' Handles the link menu items on a form. When one is clicked, it takes the ID object of the record
' selected in the list and opens a list window of the related kind through
' Janelas.procuraCriaJanela. It then rebuilds that window's filter with conditions on the shared
' keys and runs it. The target kind and its title depend on both the clicked item and the current
' window kind held in _jtJanelaNo. The filter rows come from the target window's field library,
' and a row gets an operator and value only when its SQL field matches one of the source record's
' key columns.
Partial Public Class Cadastro
    Inherits seguros.Quaritix.QuaritixForm

#Region "Variaveis locais"
    Private Enum seccao
        Conta
        Informacao
        Lista
    End Enum

#End Region

#Region "Menu"

#Region "Ligacoes"

    ''' <summary>
    ''' Executa a Ligação seleccionada
    ''' </summary>
    Private Sub miLigacoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        miPremios.Click, miEstornos.Click, miSinistros.Click, miParticipacoes.Click, miCertificados.Click, _
        miCobrancas.Click, miSinistrados.Click
        Dim nf As JanelasTipos
        Dim key As Object
        Dim stn As String
        ' When the list is shown, a selection is required before anything else happens, and the
        ' message box uses the assembly title as its caption.
        If lvLista.Visible AndAlso lvLista.SelectedItems.Count = 0 Then
            MessageBox.Show("Tem de seleccionar um registo", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        End If

        ' key is the IDs object attached to the first selected item, and its concrete ArmazemIDs
        ' type depends on the current window kind, so each branch below casts it to the matching
        ' type. When the list is hidden, key stays Nothing.
        If lvLista.Visible Then
            key = CType(lvLista.SelectedItems.Item(0), Quaritix.ListViewElemento).pIDs
        End If

        ' For Sinistros, Certificados and Cobrancas, the current window kind also decides the
        ' target and which ID type is read. For example, clicking Cobrancas from an Estornos
        ' window opens CobrancaEstornos titled "Cobranças de " followed by pIDEstorno.
        If sender Is miPremios Then
            nf = JanelasTipos.Premios : stn = "Prémios de " & CType(key, ArmazemIDs.IDsApolices).pIDApolice
        ElseIf sender Is miEstornos Then
            nf = JanelasTipos.Estornos : stn = "Estornos de " & CType(key, ArmazemIDs.IDsApolices).pIDApolice
        ElseIf sender Is miSinistros Then
            nf = JanelasTipos.Sinistros
            If _jtJanelaNo = JanelasTipos.Apolices Then
                stn = "Sinistros de " & CType(key, ArmazemIDs.IDsApolices).pIDApolice
            Else
                stn = "Sinistros de " & CType(key, ArmazemIDs.IDsParticipacoes).pIDParticipacao
            End If
        ElseIf sender Is miParticipacoes Then
            nf = JanelasTipos.Participacoes : stn = "Participações de " & CType(key, ArmazemIDs.IDsApolices).pIDApolice
        ElseIf sender Is miCertificados Then
            If _jtJanelaNo = JanelasTipos.Propostas Then
                nf = JanelasTipos.CertificadosPropostas : stn = "Certificados de " & CType(key, ArmazemIDs.IDsPropostas).pIDProposta
            ElseIf _jtJanelaNo = JanelasTipos.Apolices Then
                nf = JanelasTipos.CertificadosApolices : stn = "Certificados de " & CType(key, ArmazemIDs.IDsApolices).pIDApolice
            End If
        ElseIf sender Is miSinistrados Then
            nf = JanelasTipos.SinistradosParticipacoes : stn = "Contactos de " & CType(key, ArmazemIDs.IDsParticipacoes).pIDParticipacao
        ElseIf sender Is miCobrancas Then
            If _jtJanelaNo = JanelasTipos.Premios Then
                nf = JanelasTipos.CobrancaPremios : stn = "Cobranças de " & CType(key, ArmazemIDs.IDsPremios).pIDPremio
            ElseIf _jtJanelaNo = JanelasTipos.Estornos Then
                nf = JanelasTipos.CobrancaEstornos : stn = "Cobranças de " & CType(key, ArmazemIDs.IDsEstornos).pIDEstorno
            ElseIf _jtJanelaNo = JanelasTipos.Sinistros Then
                nf = JanelasTipos.CobrancaSinistros : stn = "Cobranças de " & CType(key, ArmazemIDs.IDsSinistros).pIDSinistro
            End If
        Else
            ' Any other sender leaves without opening a window.
            Exit Sub
        End If

        ' The target window's filter dataset supplies both the field library (Biblioteca) and the
        ' filter table (Filtro) edited below.
        Dim lt As Lista = Janelas.procuraCriaJanela(nf, False, 0, _fmPrincipal, True)
        Dim ds As dsApoio = lt.pFiltro.pDsApoio
        Dim dtf As dsApoio.FiltroDataTable = lt.pFiltro.pDsApoio.Filtro
        Dim dtb As dsApoio.BibliotecaDataTable = lt.pFiltro.pDsApoio.Biblioteca
        ' Only fields that are grid fields and are either mandatory or initial become filter rows.
        ' If none qualify, the method returns before the existing filter is touched.
        Dim drba() As DataRow = dtb.Select("(obrigatorio=True or inicio=True) AND grelha=True")
        Dim drbi As dsApoio.BibliotecaRow

        If drba.Length = 0 Then Exit Sub
        Dim drfn As dsApoio.FiltroRow
        ' Previous conditions are dropped so the new window is filtered only by the selected
        ' record's keys.
        dtf.Clear()

        ' A row is added for every qualifying field, even one matching no key column, in which
        ' case only IDCampo is set.
        For Each drbi In drba
            drfn = dtf.NewFiltroRow
            drfn.IDCampo = drbi.IDCampo
            ' From an Entidades window or with no window kind, only the IDEntidade field is bound,
            ' using _stIDEntidade instead of the list selection.
            If (_jtJanelaNo = JanelasTipos.Entidades Or _
                    _jtJanelaNo = JanelasTipos.Nenhuma) And drbi.campoSQL = "IDEntidade" Then
                ' Every key match uses the same operator value 1 with the key as the text.
                drfn.IDOperador = 1
                drfn.texto = _stIDEntidade
            ElseIf _jtJanelaNo = JanelasTipos.Apolices Then
                If drbi.campoSQL = "IDCompanhia" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsApolices).pIDCompanhia
                End If
                If drbi.campoSQL = "IDRamo" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsApolices).pIDRamo
                End If
                If drbi.campoSQL = "IDApolice" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsApolices).pIDApolice
                End If
            ElseIf _jtJanelaNo = JanelasTipos.Propostas Then
                ' Propostas carry no IDApolice, so the proposal's own ID fills the IDProposta
                ' field instead.
                If drbi.campoSQL = "IDCompanhia" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsPropostas).pIDCompanhia
                End If
                If drbi.campoSQL = "IDRamo" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsPropostas).pIDRamo
                End If
                If drbi.campoSQL = "IDProposta" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsPropostas).pIDProposta
                End If
            ElseIf _jtJanelaNo = JanelasTipos.Participacoes Then
                If drbi.campoSQL = "IDCompanhia" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsParticipacoes).pIDCompanhia
                End If
                If drbi.campoSQL = "IDRamo" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsParticipacoes).pIDRamo
                End If
                If drbi.campoSQL = "IDApolice" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsParticipacoes).pIDApolice
                End If
                If drbi.campoSQL = "IDParticipacao" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsParticipacoes).pIDParticipacao
                End If
            ElseIf _jtJanelaNo = JanelasTipos.Premios Then
                If drbi.campoSQL = "IDCompanhia" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsPremios).pIDCompanhia
                End If
                If drbi.campoSQL = "IDRamo" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsPremios).pIDRamo
                End If
                If drbi.campoSQL = "IDApolice" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsPremios).pIDApolice
                End If
                ' The library field for a premium is named IDRecibo, and it takes pIDPremio from
                ' the key.
                If drbi.campoSQL = "IDRecibo" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsPremios).pIDPremio
                End If
            ElseIf _jtJanelaNo = JanelasTipos.Estornos Then
                If drbi.campoSQL = "IDCompanhia" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsEstornos).pIDCompanhia
                End If
                If drbi.campoSQL = "IDRamo" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsEstornos).pIDRamo
                End If
                If drbi.campoSQL = "IDApolice" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsEstornos).pIDApolice
                End If
                If drbi.campoSQL = "IDEstorno" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsEstornos).pIDEstorno
                End If
            ElseIf _jtJanelaNo = JanelasTipos.Sinistros Then
                If drbi.campoSQL = "IDCompanhia" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsSinistros).pIDCompanhia
                End If
                If drbi.campoSQL = "IDRamo" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsSinistros).pIDRamo
                End If
                If drbi.campoSQL = "IDApolice" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsSinistros).pIDApolice
                End If
                If drbi.campoSQL = "IDSinistro" Then
                    drfn.IDOperador = 1
                    drfn.texto = CType(key, ArmazemIDs.IDsSinistros).pIDSinistro
                End If
            End If
            dtf.Rows.Add(drfn)
        Next drbi
        ' The title is set before the filter runs, so the window shows which record it was opened
        ' from.
        lt.txNomeFiltro.Text = stn
        lt.pFiltro.mExecutarFiltro(True)
    End Sub

#End Region
#End Region

End Class
