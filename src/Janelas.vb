''' <summary>
''' Janelas turns window types into Portuguese captions and opens the list window for a given type.
''' JanelasTiposDescricao maps each JanelasTipos value to a caption. procuraCriaJanela first checks
''' _pmPermissoes. It then asks formAberto for an open window of that type, and either brings that
''' window forward (refiltering it when asked) or builds a new Lista as an MDI child of the given
''' Principal. For a new window it sets buttons and menus by permission and type, attaches the
''' filter library for the type, reads and runs the filter, and only then shows it. Callers must
''' handle Nothing, which is returned when permission is denied, the type has no filter library, or
''' a new window's filter fails.
''' </summary>
Public Class Janelas

    ''' <summary>
    ''' Devolver uma string com o Descrição das janelas (pedido para o utilizador localizado)
    ''' </summary>
    Public Shared Function JanelasTiposDescricao(ByVal jtJanelaTipoAux As JanelasTipos) As String

        ' Pure lookup with no side effects. A listed value returns its caption, so Impressao gives
        ' "Impressão". A member not listed falls to Case Else and returns its enum name. An
        ' integer not defined in the enum gives its digits, because Enum.ToString returns the
        ' number for undefined values.
        Select Case jtJanelaTipoAux

            Case JanelasTipos.Agentes : Return "Agentes"
            Case JanelasTipos.Apolices : Return "Apólices"
            Case JanelasTipos.Caixa : Return "Caixa"
            Case JanelasTipos.CobrancaEstornos : Return "Cobrança de estornos"
            Case JanelasTipos.CobrancaPremios : Return "Cobrança de prémios"
            Case JanelasTipos.CobrancaSinistros : Return "Cobrança de sinistros"
            ' The caption does not follow the enum name here: the apólices devolution type is
            ' shown to the user as a rescission, and the next line shows propostas devolution as a
            ' rejection.
            Case JanelasTipos.DevolucoesApolices : Return "Rescisão de apólices"
            Case JanelasTipos.DevolucoesPropostas : Return "Reprovação de propostas"
            Case JanelasTipos.DevolucoesPremios : Return "Devolução de prémios"
            Case JanelasTipos.DevolucoesEstornos : Return "Devolução de estornos"
            Case JanelasTipos.DevolvucoesSinistros : Return "Devolução de sinistros"
            Case JanelasTipos.FichaCobrar : Return "Cobrar"
            Case JanelasTipos.Companhias : Return "Companhias"
            Case JanelasTipos.Credores : Return "Credores"
            Case JanelasTipos.FichaDevolver : Return "Devolver"
            ' Entidades is shown to the user as policyholders/insured, not by its enum name; its
            ' contacts and record captions below follow the same wording.
            Case JanelasTipos.Entidades : Return "Tomadores/Segurados"
            Case JanelasTipos.Estornos : Return "Estornos"
            Case JanelasTipos.FichaAgentes : Return "Ficha de agente"
            Case JanelasTipos.FichaApolices : Return "Ficha de apólice"
            Case JanelasTipos.FichaCompanhias : Return "Ficha de companhia"
            Case JanelasTipos.FichaCredores : Return "Ficha de credor"
            Case JanelasTipos.FichaEntidades : Return "Ficha de tomador/segurado"
            Case JanelasTipos.FichaEstornos : Return "Ficha de estorno"
            Case JanelasTipos.FichaPremios : Return "Ficha de prémio"
            Case JanelasTipos.FichaPropostas : Return "Ficha de proposta"
            Case JanelasTipos.FichaRamos : Return "Ficha de ramo"
            Case JanelasTipos.FichaSinistros : Return "Ficha de sinistro"
            Case JanelasTipos.FichaPrestacoes : Return "Ficha de prestação"
            Case JanelasTipos.Impressao : Return "Impressão"
            Case JanelasTipos.Premios : Return "Prémios"
            Case JanelasTipos.Prestacoes : Return "Prestações"
            Case JanelasTipos.Propostas : Return "Propostas"
            Case JanelasTipos.Ramos : Return "Ramos"
            Case JanelasTipos.Sinistros : Return "Sinistros"
            Case JanelasTipos.Tabelas : Return "Tabelas"
            Case JanelasTipos.Sinistrados : Return "Sinistrados"
            Case JanelasTipos.FichaSinistrados : Return "Ficha de sinistrados"
            Case JanelasTipos.FichaCaixa : Return "Ficha de caixa"
            Case JanelasTipos.FichaAprovarProposta : Return "Ficha de Aprovação"
            Case JanelasTipos.AprovarProposta : Return "Aprovações de propostas"
            Case JanelasTipos.Participacoes : Return "Participações"
            Case JanelasTipos.FichaParticipacoes : Return "Ficha de participação"
            Case JanelasTipos.RecibosCompanhia : Return "Recibos para companhia"
            Case JanelasTipos.FichaReciboCompanhia : Return "Ficha de recibos para companhia"
            Case JanelasTipos.AuditoriaAccoes : Return "Auditoria de acções"
            Case JanelasTipos.FolhaCaixa : Return "Folha de caixa"
            Case JanelasTipos.AgendaFiltros : Return "Agenda de filtros"
            Case JanelasTipos.Cadastro : Return "Cadastro completo"
            Case JanelasTipos.Colaboradores : Return "Colaboradores"
            Case JanelasTipos.FichaColaboradores : Return "Ficha de colaborador"
            Case JanelasTipos.Grupos : Return "Grupos de permissões"
            Case JanelasTipos.FichaGrupos : Return "Ficha de grupo"
            Case JanelasTipos.RelatoriosListagem : Return "Relatórios"
            Case JanelasTipos.FichaRelatorio : Return "Ficha de relatório"
            Case JanelasTipos.AnaliseConjunta : Return "Análise conjunta"
            Case JanelasTipos.CertificadosApolices : Return "Certificados de apólices"
            Case JanelasTipos.CertificadosPropostas : Return "Certificados de propostas"
            Case JanelasTipos.ContactosCredores : Return "Contactos de credores"
            Case JanelasTipos.ContactosEntidades : Return "Contactos de tomadores/segurados"
            Case JanelasTipos.ContactosSinistrados : Return "Contactos de sinistrados"
            Case JanelasTipos.ContactosCompanhias : Return "Contactos de companhias"
            Case JanelasTipos.SinistradosParticipacoes : Return "Sinistrados em participações"
            Case JanelasTipos.ImportacaoCompanhia : Return "Importação da companhia"
            ' Any window type added to JanelasTipos without a case here still gets a non-empty
            ' caption, just the untranslated member name.
            Case Else : Return jtJanelaTipoAux.ToString

        End Select

    End Function

    ''' <summary>
    ''' Mostra a janela correspondente, verificando todos os filtros e apontadores
    ''' </summary>
    ''' <param name="jtJanelaAux">Tipo de janela a procurar ou a criar</param>
    ''' <param name="blNovaJanelaAux">indica se é para criar uma janela nova</param>
    ''' <param name="lgIDFiltroAux">id do filtro a ler</param>
    ''' <param name="pcPrincipalAux">apontador</param>
    ''' <param name="blExecutarFiltroAux">indica se é para executar o filtro</param>
    ''' <returns>apontador para a janela a usar</returns>
    Public Shared Function procuraCriaJanela(ByVal jtJanelaAux As JanelasTipos, _
                                             ByVal blNovaJanelaAux As Boolean, _
                                             ByVal lgIDFiltroAux As Long, _
                                             ByVal pcPrincipalAux As Principal, _
                                             Optional ByVal blExecutarFiltroAux As Boolean = True) As Lista

        'Verificar se tem permissao para ver
        If _pmPermissoes.mPodeVer(jtJanelaAux) = False Then
            ' Denial is reported to the user here and Nothing is returned, so no window is
            ' searched for or created. The message box caption comes from AssemblyInfo.Title.
            MessageBox.Show("Não tem permissões para tal", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return Nothing
        End If

        'colocar o apontador para a janela pedida, caso esteja aberta
        Dim flJanela As Lista = formAberto(pcPrincipalAux, jtJanelaAux, blNovaJanelaAux)

        'verificar se existe o formulário, e se a funcionalidade nao for para Nova ou por conta dum filtro
        If Not flJanela Is Nothing And lgIDFiltroAux = 0 And blNovaJanelaAux = False Then
            ' An open window is reused as-is only when all three conditions hold: one was found,
            ' the filter id is 0, and no new window was requested. Its current filter is left
            ' untouched and it is just raised above the other MDI children.
            flJanela.BringToFront()
            Return flJanela
        End If

        'abrir a janela, caso ja existante
        If Not flJanela Is Nothing Then

            ' Reached when a window was found but a filter id was given or a new window was asked
            ' for. The window is kept, refiltered and returned, and the window setup below is not
            ' repeated.
            With flJanela
                ' Loads filter lgIDFiltroAux into the existing window and runs it according to
                ' blExecutarFiltroAux. Unlike the new-window path below, a False result from
                ' either call does not close the window; it is returned either way.
                .pFiltro.mLerFiltro(lgIDFiltroAux)
                .pFiltro.mExecutarFiltro(blExecutarFiltroAux)
                .BringToFront()
            End With
            ' No buttons, menus or filter library are rebuilt for a reused window, since they were
            ' set when it was first created.
            Return flJanela

        Else

            'abrir novo
            flJanela = New Lista
            ' Everything inside this With block only adjusts controls. The filter is attached in
            ' the next block, so the order is: controls, then mCriarBiblio, then mLerFiltro, then
            ' mExecutarFiltro, then Show.
            With flJanela

                ' Makes the new list an MDI child of the main form passed in, so it opens inside
                ' that form.
                .MdiParent = pcPrincipalAux

                'Inicializações comuns
                .pJanela = jtJanelaAux
                ' The new window reuses the main form's connection object rather than opening its
                ' own.
                .pLigacao = pcPrincipalAux.pLigacao

                'caso seja uma janela com cobrança e prestações
                If .pJanela = JanelasTipos.Premios _
                    Or .pJanela = JanelasTipos.Estornos _
                    Or .pJanela = JanelasTipos.Sinistros _
                    Or .pJanela = JanelasTipos.Caixa _
                    Then

                    'menus de prestação
                    With .btPrestacao
                        ' The installment button is only made visible for these four types. It is
                        ' enabled by create/edit permission, so a read-only user sees it greyed
                        ' out.
                        .Visible = True
                        .Enabled = _pmPermissoes.mPodeCriarEditar(jtJanelaAux)
                    End With
                    ' The menu entry copies the button's enabled state so menu and toolbar agree.
                    .miPrestacao.Enabled = .btPrestacao.Enabled
                    ' CloneMenu is used because a WinForms MenuItem can belong to only one parent
                    ' menu. The copies let the same include/remove commands appear under
                    ' miPrestacao while the originals stay where they are.
                    .miPrestacao.MenuItems.Add(.miIncluir.CloneMenu)
                    .miPrestacao.MenuItems.Add(.miRetirar.CloneMenu)
                    .miPrestacao.MenuItems.Add(.miPrestacaoSeparadorMenuBotao.CloneMenu)
                    .miPrestacao.MenuItems.Add(.miIncluirPrestAntiga.CloneMenu)
                    .miPrestacao.MenuItems.Add(.miRetirarPrestAntiga.CloneMenu)
                    'botao de cobranca ja teve tratamento no construtor
                    'botao de devolucao ja teve tratamento no construtor
                    .miSeparador.Visible = True
                    .miPrestacao.Visible = True
                End If

                'prestação e recibos companhia, nao apagam (são limpas ao sair da prestação normal)
                If .pJanela = JanelasTipos.Prestacoes _
                    Or .pJanela = JanelasTipos.RecibosCompanhia _
                    Then
                    ' For these two types delete stays off whatever the user's permissions are.
                    ' Every other type gets delete from mPodeApagar, which later type-specific
                    ' blocks may still turn off.
                    .btApagar.Enabled = False
                Else
                    .btApagar.Enabled = _pmPermissoes.mPodeApagar(jtJanelaAux)

                End If

                'coloca os permissoes para o Novo e para o Propriedades
                .btNovo.Enabled = _pmPermissoes.mPodeCriarEditar(jtJanelaAux)
                ' The permission check at the top already required mPodeVer to be True for this
                ' type, so this reads the same answer again.
                .btPropriedades.Enabled = _pmPermissoes.mPodeVer(jtJanelaAux)

                'os contactos apenas vão ter um base de criar, e ler, mais nada
                If .pJanela = JanelasTipos.ContactosCredores _
                            Or .pJanela = JanelasTipos.ContactosEntidades _
                            Or .pJanela = JanelasTipos.ContactosSinistrados _
                            Or .pJanela = JanelasTipos.ContactosCompanhias _
                            Or .pJanela = JanelasTipos.CertificadosApolices _
                            Or .pJanela = JanelasTipos.CertificadosPropostas _
                            Or .pJanela = JanelasTipos.SinistradosParticipacoes _
                            Then
                    ' These types override the mPodeApagar result set a few lines above. Even a
                    ' user allowed to delete gets the delete button disabled.
                    .btApagar.Enabled = False
                    'noutras janelas têm o botão apagar já verificado, usando a função "mPodeApagar"
                    'noutras janelas têm o botão Novo e Propriedades já verificado, usando a função "mpodercreareditar" ou "mpodever"
                End If
                ' The action audit list is read-only: create, properties and letter are all turned
                ' off regardless of permission. Because this runs before the context menu sync
                ' below, miNovo and miPropriedades end up disabled too.
                If .pJanela = JanelasTipos.AuditoriaAccoes Then
                    .btNovo.Enabled = False
                    .btPropriedades.Enabled = False
                    .btCarta.Enabled = False
                    .miCarta.Enabled = False
                End If

                'grupos nao tem impressao
                If .pJanela = JanelasTipos.Grupos Then
                    ' Only the letter/print actions are turned off for groups; create, delete and
                    ' properties keep their permission-based state.
                    .btCarta.Enabled = False
                    .miCarta.Enabled = False
                End If

                'organizar os menus de relacoes
                If .pJanela = JanelasTipos.Entidades _
                    Or .pJanela = JanelasTipos.Credores _
                    Or .pJanela = JanelasTipos.Sinistrados Then

                    ' Entidades, Credores and Sinistrados share one relations menu. The common
                    ' hides come first and each type then re-shows or relabels items, so the
                    ' per-type branches must stay after these lines.
                    .miSeparador.Visible = True
                    .miRelacoes.Visible = True
                    ' Under Mono, showing a menu item shows all its sub-items too, so the ones the
                    ' designer hides are hidden again; the branches below show those they need.
                    .miCadastro.Visible = False : .miRelSeparador1.Visible = False : .miCobrancas.Visible = False

                    .miCertificados.Visible = False
                    .miSinistrados.Visible = False

                    If .pJanela = JanelasTipos.Entidades Then

                        ' Only Entidades gets the full register entry and its separator back after
                        ' the shared hide above.
                        .miCadastro.Visible = True
                        .miRelSeparador1.Visible = True

                    ElseIf .pJanela = JanelasTipos.Credores Then

                        ' Only the label changes for creditors. The & marks the following letter
                        ' as the menu access key, here D.
                        .miRelacoes.Text = "&Deste credor quero ver"

                    ElseIf .pJanela = JanelasTipos.Sinistrados Then

                        ' Injured parties do not relate to proposals or policies, so those entries
                        ' and their separator are hidden on top of the shared hides.
                        .miPropostas.Visible = False
                        .miApolices.Visible = False
                        .miRelSeparador2.Visible = False
                        .miRelacoes.Text = "&Deste sinistrado quero ver"

                    End If

                    ' This runs after the per-type branch and hides premium, reversal, claim and
                    ' participation entries for both Credores and Sinistrados. For Sinistrados,
                    ' miRelSeparador2 is hidden by both blocks with the same result.
                    If .pJanela = JanelasTipos.Credores _
                        Or .pJanela = JanelasTipos.Sinistrados Then

                        .miPremios.Visible = False
                        .miEstornos.Visible = False
                        .miSinistros.Visible = False
                        .miRelSeparador2.Visible = False

                        .miParticipacoes.Visible = False
                        .miRelSeparador3.Visible = False

                    End If

                End If


                'organizar os menus de relacoes
                If .pJanela = JanelasTipos.Propostas _
                        Or .pJanela = JanelasTipos.Apolices Then

                    ' Proposals and policies start by hiding the register, contacts, injured
                    ' parties and the proposal/policy entries themselves. miCertificados is not
                    ' touched here, so it keeps whatever state it already had.
                    .miSeparador.Visible = True
                    .miRelacoes.Visible = True
                    .miCadastro.Visible = False : .miRelSeparador1.Visible = False : .miCobrancas.Visible = False


                    .miContactos.Visible = False
                    .miSinistrados.Visible = False

                    .miPropostas.Visible = False
                    .miApolices.Visible = False
                    .miRelSeparador2.Visible = False

                    If .pJanela = JanelasTipos.Propostas Then
                        ' A proposal additionally hides premiums, reversals, claims and
                        ' participations along with separators 2 to 4. miRelSeparador2 was already
                        ' hidden a few lines above.
                        .miPremios.Visible = False
                        .miEstornos.Visible = False
                        .miSinistros.Visible = False
                        .miRelSeparador2.Visible = False
                        .miParticipacoes.Visible = False
                        .miRelSeparador3.Visible = False
                        .miRelSeparador4.Visible = False

                        .miRelacoes.Text = "&Desta prposta quero ver"

                    ElseIf .pJanela = JanelasTipos.Apolices Then

                        ' Apólices keeps the premium, reversal, claim and participation entries
                        ' and only changes the menu caption.
                        .miRelacoes.Text = "&Desta apólice quero ver"

                    End If

                End If

                'organizar os menus de relacoes
                If .pJanela = JanelasTipos.Participacoes Then

                    ' Participations hide most entries, but miSinistros and miSinistrados are not
                    ' touched here, so they keep their existing visibility.
                    .miSeparador.Visible = True
                    .miRelacoes.Visible = True
                    .miCadastro.Visible = False : .miRelSeparador1.Visible = False : .miCobrancas.Visible = False


                    .miContactos.Visible = False
                    .miCertificados.Visible = False

                    .miPropostas.Visible = False
                    .miApolices.Visible = False
                    .miRelSeparador2.Visible = False

                    .miPremios.Visible = False
                    .miEstornos.Visible = False

                    .miParticipacoes.Visible = False
                    .miRelSeparador4.Visible = False

                    .miRelacoes.Text = "&Desta participação quero ver"

                End If

                'organizar os menus de relacoes
                If .pJanela = JanelasTipos.Premios _
                        Or .pJanela = JanelasTipos.Estornos _
                        Or .pJanela = JanelasTipos.Sinistros Then

                    ' Premios, Estornos and Sinistros hide every relation entry first, including
                    ' miCobrancas on the shared line. Only miCobrancas is then switched back on
                    ' further down.
                    .miSeparador.Visible = True
                    .miRelacoes.Visible = True
                    .miCadastro.Visible = False : .miRelSeparador1.Visible = False : .miCobrancas.Visible = False


                    .miContactos.Visible = False
                    .miCertificados.Visible = False
                    .miSinistrados.Visible = False


                    .miPropostas.Visible = False
                    .miApolices.Visible = False
                    .miRelSeparador2.Visible = False

                    .miPremios.Visible = False
                    .miEstornos.Visible = False
                    .miSinistros.Visible = False
                    .miRelSeparador3.Visible = False

                    .miParticipacoes.Visible = False
                    .miRelSeparador4.Visible = False

                    ' This must come after the shared hide a few lines above; moving it earlier
                    ' would leave the collection entry hidden for these three types.
                    .miCobrancas.Visible = True

                    ' Only the caption differs among the three movement types; the visible entries
                    ' are identical.
                    If .pJanela = JanelasTipos.Premios Then
                        .miRelacoes.Text = "&Deste prémio quero ver"

                    ElseIf .pJanela = JanelasTipos.Estornos Then

                        .miRelacoes.Text = "&Deste estorno quero ver"

                    ElseIf .pJanela = JanelasTipos.Sinistros Then

                        .miRelacoes.Text = "&Deste sinistro quero ver"

                    End If

                End If

                'menu de contexto, reflectir as opcoes de permissoes
                .miNovo.Enabled = .btNovo.Enabled
                .miPropriedades.Enabled = .btPropriedades.Enabled
                .miPropriedadesNova.Enabled = .btPropriedades.Enabled
                .miApagar.Enabled = .btApagar.Enabled

            End With

            'tratamento dos filtros
            With flJanela.pFiltro

                ' The back-reference to the list is set before the Select, so the filter already
                ' points at this window when its mCriarBiblio method runs.
                .pFmLista = flJanela

                ' Each supported type installs its own filter library. Grouped types pass
                ' jtJanelaAux along so a single method can serve several variants.
                Select Case jtJanelaAux

                    Case JanelasTipos.Agentes
                        .mCriarBiblioAgentes()

                    Case JanelasTipos.Apolices
                        .mCriarBiblioApolices()

                    Case JanelasTipos.CobrancaPremios, _
                            JanelasTipos.CobrancaEstornos, _
                            JanelasTipos.CobrancaSinistros
                        ' The three collection types share one library, which receives the
                        ' concrete type to tell them apart.
                        .mCriarBiblioCobrancas(jtJanelaAux)

                    Case JanelasTipos.DevolucoesPropostas, _
                        JanelasTipos.DevolucoesApolices, _
                        JanelasTipos.DevolucoesPremios, _
                        JanelasTipos.DevolucoesEstornos, _
                        JanelasTipos.DevolvucoesSinistros
                        ' The five devolution types, including the one spelled
                        ' DevolvucoesSinistros, share one library that is told which type it is
                        ' serving.
                        .mCriarBiblioDevolucoes(jtJanelaAux)

                    Case JanelasTipos.Companhias
                        .mCriarBiblioCompanhias()

                    Case JanelasTipos.Credores
                        .mCriarBiblioCredores()

                    Case JanelasTipos.Entidades
                        .mCriarBiblioEntidades()

                    Case JanelasTipos.Estornos
                        .mCriarBiblioEstornos()

                    Case JanelasTipos.Premios
                        .mCriarBiblioPremios()

                    Case JanelasTipos.Prestacoes
                        .mCriarBiblioPrestacao()

                    Case JanelasTipos.Propostas
                        .mCriarBiblioPropostas()

                    Case JanelasTipos.Ramos
                        .mCriarBiblioRamos()

                    Case JanelasTipos.Sinistros
                        .mCriarBiblioSinistros()

                    Case JanelasTipos.Sinistrados
                        .mCriarBiblioSinistrados()

                    Case JanelasTipos.Caixa
                        .mCriarBiblioCaixa()

                    Case JanelasTipos.AprovarProposta
                        .mCriarBiblioAprovacoes()

                    Case JanelasTipos.Participacoes
                        .mCriarBiblioParticipacoes()

                    Case JanelasTipos.RecibosCompanhia
                        .mCriarBiblioRecibosCompanhia()

                    Case JanelasTipos.AuditoriaAccoes
                        .mCriarBiblioAuditoriaAccoes()

                    Case JanelasTipos.Colaboradores
                        .mCriarBiblioColaboradores()

                    Case JanelasTipos.Grupos
                        .mCriarBiblioGrupos()

                    Case JanelasTipos.CertificadosPropostas, _
                        JanelasTipos.CertificadosApolices
                        ' Certificates for proposals and policies share one library, selected by
                        ' the type passed in.
                        .mCriarBiblioCertificados(jtJanelaAux)

                    Case JanelasTipos.ContactosEntidades, _
                        JanelasTipos.ContactosCredores, _
                        JanelasTipos.ContactosSinistrados, _
                        JanelasTipos.ContactosCompanhias
                        ' All four contact list types share one library; the type passed in tells
                        ' them apart.
                        .mCriarBiblioContactos(jtJanelaAux)

                    Case JanelasTipos.SinistradosParticipacoes
                        .mCriarBiblioSinistradosParticipacoes()

                    Case Else
                        ' Types with no filter library here, such as the Ficha types, Impressao or
                        ' Tabelas, end here. The new window is disposed and Exit Function returns
                        ' Nothing, the default for a reference return type. For example, asking
                        ' for Tabelas with no open window found builds and configures a Lista,
                        ' then discards it and returns Nothing.
                        flJanela.Dispose()
                        Exit Function

                End Select

                'ler o filtro pedido
                If .mLerFiltro(lgIDFiltroAux) = False Then
                    ' The filter id is read only after the library exists, because the library is
                    ' created just above. A False result discards the window and returns Nothing.
                    flJanela.Dispose()
                    Exit Function
                End If

                'executar o filtro, se for para executá-lo
                If .mExecutarFiltro(blExecutarFiltroAux) = False Then
                    ' blExecutarFiltroAux is passed through, so the caller decides whether data is
                    ' loaded now. A False result discards the window and returns Nothing, the same
                    ' as a failed read.
                    flJanela.Dispose()
                    Exit Function
                End If

            End With

            'mostrar a janela
            flJanela.Show()

            'ligação com as dicas
            Apoio.Dicas.mTexto(jtJanelaAux)

            ' Only this path and the two reuse paths above return a window. Every other exit from
            ' the function yields Nothing.
            Return flJanela

        End If

    End Function

End Class
