Namespace Apoio
Partial Public Class fmConfiguracoes

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Loads the saved settings from the registry into the form's controls and returns True only
    ''' when the key opens. On failure it copies the registry object's error details onto the form
    ''' and returns False. A value that is not numeric leaves its control as it was.
    ''' </summary>
    Public Function mChamar() As Boolean
        With New recursos.RegistryLocal
            If Not .mAbrirChave(False) Then
                pUltimoErro = .pUltimoErro
                pUltimaExcepcao = .pUltimaExcepcao
                pUltimoErroTipo = .pUltimoErroTipo
            Else

                If IsNumeric(.mLerValor("TempoFiltros")) Then
                    ' A NumericUpDown throws if Value is set outside Minimum..Maximum, so an
                    ' out-of-range stored value is replaced by the agenda filter's current
                    ' interval.
                    If CInt(.mLerValor("TempoFiltros")) < ndIntervalo.Minimum Or CInt(.mLerValor("TempoFiltros")) > ndIntervalo.Maximum Then
                        ndIntervalo.Value = _afAgendaFiltros.pIntervalo
                    Else
                        ndIntervalo.Value = .mLerValor("TempoFiltros")
                    End If
                End If

                If IsNumeric(.mLerValor("AgendaInicial")) Then
                    ' Flags are stored as 1 or 0, and any other number unchecks the box, so 2
                    ' gives False.
                    chAgenda.Checked = IIf(CInt(.mLerValor("AgendaInicial")) = 1, True, False)
                End If
                If IsNumeric(.mLerValor("MostrarFiltros")) Then
                    chFiltros.Checked = IIf(CInt(.mLerValor("MostrarFiltros")) = 1, True, False)
                End If
                If IsNumeric(.mLerValor("MostrarDicas")) Then
                    chDicas.Checked = IIf(CInt(.mLerValor("MostrarDicas")) = 1, True, False)
                End If

                If IsNumeric(.mLerValor("NovasJanelas")) Then
                    chNovaJanela.Checked = IIf(CInt(.mLerValor("NovasJanelas")) = 1, True, False)
                End If
                If IsNumeric(.mLerValor("BarraFerramentas")) Then
                    chBarraFerramentas.Checked = IIf(CInt(.mLerValor("BarraFerramentas")) = 1, True, False)
                End If

                ' The key is only closed on the success path, after every value has been read.
                .mFecharChave()
                mChamar = True
            End If
        End With
    End Function

    Private Sub btConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConfirmar.Click

        Dim lbValid As Boolean
        Dim lsAux As String
        Dim lsAux2 As String
        Dim lsAux3 As String
        'validacao
        lsAux = ""
        lsAux2 = ndIntervalo.Value
        lsAux3 = ""
        ' The interval must also be greater than zero, so 0 fails even when numeroValido accepts
        ' it.
        lbValid = numeroValido(lsAux2, lsAux3, lsAux, False) And ndIntervalo.Value > 0
        mostrarErroValidacao(lbValid, "Tem preencher correctamente " & vbNewLine & _
                                        "- Um intervalo e este tem de ser maior que zero")
        If Not lbValid Then Exit Sub
        With New recursos.RegistryLocal
            ' If the key cannot be opened for writing, the dialog stays open and nothing is saved.
            If Not .mAbrirChave(True) Then Exit Sub
            ' Decimal.Truncate drops any fraction, so 4.7 is stored as 4, the same value later
            ' given to the agenda filter.
            .mEscreverValor("TempoFiltros", Convert.ToInt32(Decimal.Truncate(ndIntervalo.Value)))
            .mEscreverValor("AgendaInicial", IIf(chAgenda.Checked, 1, 0))
            .mEscreverValor("MostrarFiltros", IIf(chFiltros.Checked, 1, 0))
            .mEscreverValor("MostrarDicas", IIf(chDicas.Checked, 1, 0))
            .mEscreverValor("NovasJanelas", IIf(chNovaJanela.Checked, 1, 0))
            .mEscreverValor("BarraFerramentas", IIf(chBarraFerramentas.Checked, 1, 0))
            .mGravaEFecha()
            ' The Owner must be a Principal, or CType throws after the values are already saved.
            CType(Owner, Principal).pNovasJanelas = chNovaJanela.Checked
            _afAgendaFiltros.pIntervalo = Convert.ToInt32(Decimal.Truncate(ndIntervalo.Value))
            ' Setting OK tells a ShowDialog caller that the settings were confirmed and applied.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End With
    End Sub


End Class
End Namespace
