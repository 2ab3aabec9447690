' Runs biometric capture for a person inside a capture panel. ScannersDigitais.CapturaUma produces
' each template, every success goes into lstTEMPLATES, and melhor_template tracks the
' highest-quality one. The usual order is this: lnkCAPTURAR picks a device or opens the panel,
' then cmdCAPTURAR runs ProcessaCaptura once per click, then cmdCAP_OK checks the count, quality
' and duplicates before closing the panel, and ConsisteDados validates again before saving. Shared
' state such as tipo_biometria_selecionada, cancelouCaptura and the Tag values of lblAVISO and
' cmdCAPTURAR steers the branches, so a change in one method affects the others.
Imports Galnelia.Comum
Imports Galnelia.ControlsNet
Imports Galnelia.Comum.ScannersDigitais

Partial Public Class frmPESSOA_DIGITAIS
    Inherits Form


    ''' <summary>
    ''' Returns False after a warning when the grid already holds the device's maximum of
    ''' biometrics. It also stores that maximum in quantidade_digitais. With one scanner type every
    ''' grid row counts. With several types only rows of a matching type count, and when no type is
    ''' selected (-1) nothing is checked.
    ''' </summary>
    Private Function VerificaLimiteMaximoCadastro() As Boolean

        Dim msg = DLLSessao.TraduzPalavra("Não é possível incluir biometrias, pois o limite máximo permitido pelo equipamento foi atingido", False, False)

        Dim comOff As New Clube.ComunicacaoOffline(DLLSessao)
        quantidade_digitais = comOff.RetornaQuantidadeMaxDigitais(tipo_biometria_selecionada)

        If tipos_scanner.Length = 1 Then

            If Me.dgvGRADE.Rows.Count >= quantidade_digitais Then
                MsgBox(msg, MsgBoxStyle.Exclamation)
                Return False
            End If

        ElseIf tipo_biometria_selecionada <> -1 Then

            Dim qtd_captura As Integer = 0
            Dim tipo_cadastro_aux As TiposBiometrias

            For linha As Integer = 0 To dgvGRADE.RowCount - 1

                ' A row with an empty type is treated as -1, and that counts against whatever type
                ' is selected.
                If String.IsNullOrEmpty(dgvGRADE.Rows(linha).Cells("tipo_biometria").Value.ToString) Then
                    tipo_cadastro_aux = -1
                Else
                    ' The cell text is converted implicitly to the enum, so a non-empty cell must
                    ' hold a numeric value.
                    tipo_cadastro_aux = dgvGRADE.Rows(linha).Cells("tipo_biometria").Value.ToString
                End If


                If tipo_cadastro_aux = -1 Then

                    qtd_captura += 1

                ElseIf tipo_cadastro_aux = tipo_biometria_selecionada Then

                    qtd_captura += 1

                ElseIf tipo_biometria_selecionada = TiposBiometrias.Henry7x And tipo_cadastro_aux = TiposBiometrias.Henry8x Then

                    qtd_captura += 1

                ElseIf tipo_biometria_selecionada = TiposBiometrias.Henry8x And tipo_cadastro_aux = TiposBiometrias.Henry7x Then

                    qtd_captura += 1

                End If

            Next

            ' Uses >= because one more capture would pass the limit. For example, a maximum of 5
            ' with 5 matching rows is refused.
            If qtd_captura >= quantidade_digitais Then
                MsgBox(msg, MsgBoxStyle.Exclamation)
                Return False
            End If

        End If

        Return True

    End Function


    ''' <summary>
    ''' Discards the stored earlier capture and its image list.
    ''' </summary>
    Private Sub LimpaPrimeiraDigital()

        tmp_antes = Nothing
        imagens_antes.Clear()

    End Sub

    ''' <summary>
    ''' And binds tighter than OrElse, so the first test reads (TecnibraVenus and e is Nothing)
    ''' OrElse (several scanner types and e is Nothing and not ZKTeco). An e of Nothing means the
    ''' call came from code and not from a click. That route opens the device selection with the
    ''' combo unlocked. A real click on TecnibraVenus with a nonzero pnlDIGITAL.Tag opens it locked
    ''' to TecnibraVenus. Sagem captures at once, and every other case opens an empty capture panel.
    ''' </summary>
    Private Sub lnkCAPTURAR_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkCAPTURAR.LinkClicked

        If tipo_biometria_selecionada = TiposBiometrias.TecnibraVenus And e Is Nothing OrElse tipos_scanner.Length > 1 And e Is Nothing And tipo_biometria_selecionada <> TiposBiometrias.ZKTeco Then

            ' When TecnibraVenus is the only option in both combos, the selection is confirmed
            ' directly and the panel is never shown.
            If TestaSomenteTecnibraComUmEquipamento() Then Return

            Me.pnlDIGITAL.Visible = False

            Me.pnlSELECIONAR_EQUIP.Visible = True
            Me.pnlSELECIONAR_EQUIP.BringToFront()
            Me.cmbSEL_EQUIP.Enabled = True

        ElseIf e IsNot Nothing And tipo_biometria_selecionada = TiposBiometrias.TecnibraVenus And CInt(Me.pnlDIGITAL.Tag) <> 0 Then

            If TestaSomenteTecnibraComUmEquipamento() Then Return

            Me.pnlSELECIONAR_EQUIP.Visible = True
            Me.pnlSELECIONAR_EQUIP.BringToFront()

            ' Finds the combo row whose "id" is TecnibraVenus and selects it. The combo is then
            ' disabled so the operator cannot switch device.
            For I = 0 To Me.cmbSEL_EQUIP.Items.Count - 1
                If DirectCast(DirectCast(Me.cmbSEL_EQUIP.Items.Item(I), DataRowView)("id"), TiposBiometrias) = TiposBiometrias.TecnibraVenus Then
                    Me.cmbSEL_EQUIP.SelectedIndex = I
                    Exit For
                End If
            Next

            Me.cmbSEL_EQUIP.Enabled = False

        ElseIf tipo_biometria_selecionada = TiposBiometrias.Sagem Then
            CapturaSagem()
        Else

            LimparDigitais()

            Me.pnlCAPTURA.Visible = True
            Me.pnlCAPTURA.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' Captures a single Sagem template with no previous template and equipment 0. The buttons are
    ''' disabled and DoEvents repaints the form before the blocking call. On success the list is
    ''' replaced by this one capture and cmdCAP_OK_Click confirms it at once, since Sagem's minimum
    ''' is 1. The controls are re-enabled whether the capture failed or succeeded.
    ''' </summary>
    Private Sub CapturaSagem()

        Me.btnDIG_FECHAR.Enabled = False
        Me.btnDIG_OK.Enabled = False
        Me.lnkCAPTURAR.Enabled = False
        Application.DoEvents()

        Dim comando As New Comum.ScannersDigitais(DLLSessao)
        Dim tmp As TemplateScanner = comando.CapturaUma(TiposBiometrias.Sagem, Nothing, 0)

        If tmp.Falha Then
            MsgBox(tmp.MensagemFalha, MsgBoxStyle.Critical)
        Else

            LimparDigitais()

            AdicionaDigital(tmp)
            cmdCAP_OK_Click(Nothing, Nothing)

        End If

        Me.cmbIMAGENS.Enabled = True
        Me.cmdABRIR_IMAGEM.Enabled = True
        Me.lnkCAPTURAR.Enabled = True
        Me.btnDIG_FECHAR.Enabled = True
        Me.btnDIG_OK.Enabled = True

    End Sub

    ''' <summary>
    ''' Returns True only when the selected value is TecnibraVenus and both equipment combos hold
    ''' exactly one item. In that case it also completes the selection itself, so callers just
    ''' return.
    ''' </summary>
    Private Function TestaSomenteTecnibraComUmEquipamento() As Boolean

        If CShort(Me.cmbSEL_EQUIP.SelectedValue) = TiposBiometrias.TecnibraVenus And Me.cmbCAP_EQUIP.Items.Count = 1 And Me.cmbSEL_EQUIP.Items.Count = 1 Then
            cmdOK_SEL_EQUIP_Click(Nothing, Nothing)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Runs one capture on the selected device, shows the result and adds it to the list on
    ''' success. For Galnelia it may call itself again through cmdCAPTURAR_Click until the quality
    ''' is good enough.
    ''' </summary>
    Private Sub ProcessaCaptura()

        ' With no supported scanner type there is nothing to capture.
        If tipos_scanner.Length = 0 Then

            Dim msg = DLLSessao.TraduzPalavra("Nenhum dos equipamentos cadastrados suporta cadastro via hamster", False, False)
            MsgBox(msg, MsgBoxStyle.Exclamation)
            Return

        End If

        Dim antigo_template() As Byte = Nothing
        Dim comando As New Comum.ScannersDigitais(DLLSessao)

        ' Face allows a single template. Once melhor_template holds one, any further capture is
        ' refused.
        If tipo_biometria_selecionada = TiposBiometrias.Face And Not IsNothing(melhor_template.Template) Then

            Dim msg = DLLSessao.TraduzPalavra("É possível capturar somente uma biometria", False, False)
            MsgBox(msg, MsgBoxStyle.Exclamation)
            Return

        End If

        ' The warning is centred, shown and refreshed before the blocking capture call so it is
        ' actually painted while the operator waits.
        CentralizaObjeto(Me.pnlAVISO, Me.pnlCAPTURA)
        Me.pnlAVISO.Visible = True
        Me.pnlAVISO.BringToFront()
        Me.pnlAVISO.Refresh()
        Me.pnlDIG_CAPS.Refresh()

        ' A non-Nothing tag means the caller already set its own prompt, as in the repeated
        ' Galnelia capture, and that prompt must not be overwritten.
        If Me.lblAVISO.Tag Is Nothing Then
            Me.lblAVISO.Text = MSG_Insira_Biometria()
        End If

        Application.DoEvents()

        ' The current best template, or Nothing when none exists, goes to CapturaUma together with
        ' the selected equipment value.
        If Not IsNothing(melhor_template) Then
            antigo_template = melhor_template.Template
        End If

        Dim tmp = comando.CapturaUma(tipo_biometria_selecionada, antigo_template, Me.cmbCAP_EQUIP.SelectedValue)

        Application.DoEvents()

        If tipo_biometria_selecionada = TiposBiometrias.Galnelia Then


            If Not tmp.Falha Then

                Me.imgDIG_PRINC.Image = tmp.Imagem
                ' The Galnelia quality is cast to a byte and mapped to a translated text, not
                ' shown as a number.
                Me.lblQUALIDADE.Text = DLLSessao.TraduzPalavra(Comum.BiometriaGalnelia.TextoQualidadeBiometria(CByte(tmp.Qualidade)), False, False)
                AdicionaDigital(tmp)

                Dim cfg As BiometriaGalnelia.ConfiguracaoGeral
                ' The configuration is read again after every capture, so a changed minimum
                ' quality applies at once.
                cfg = (New Comum.BiometriaGalnelia(DLLSessao)).RetornaConfiguracaoGeral()

                ' Galnelia stops at 10 captures. The "des" tag keeps cmdCAPTURAR_Click from
                ' re-enabling the button until LimparDigitais clears it.
                If Me.lstTEMPLATES.Count >= 10 Then

                    Dim msg = DLLSessao.TraduzPalavra("O limite máximo de capturas foi atingido. Clique em OK para concluir o cadastro.", False, False)
                    MsgBox(msg, MsgBoxStyle.Exclamation)
                    Me.cmdCAPTURAR.Enabled = False
                    Me.cmdCAPTURAR.Tag = "des"

                ElseIf Me.melhor_template.Qualidade < cfg.QualidadeMinima Then

                    Me.lblAVISO.Tag = "n"
                    Me.lblAVISO.Text = DLLSessao.TraduzPalavra("Continue informando a mesma digital várias vezes para completar o cadastro", False, False)
                    cmdCAPTURAR_Click(Nothing, Nothing)
                    Me.lblAVISO.Tag = Nothing

                End If

            Else

                ' A failure after the operator cancelled shows no error, only when the capture
                ' itself failed.
                If Not cancelouCaptura Then

                    Me.imgDIG_PRINC.Image = tmp.Imagem
                    Me.lblQUALIDADE.Text = "0"
                    MsgBox(tmp.MensagemFalha, MsgBoxStyle.Critical)

                End If

            End If

        Else

            ' The main image is left unchanged for Face, and for TecnibraVenus on a nonzero
            ' equipment, where ListaDigitais shows a fixed resource picture instead.
            If tipo_biometria_selecionada <> TiposBiometrias.Face AndAlso (tipo_biometria_selecionada <> TiposBiometrias.TecnibraVenus OrElse CInt(Me.cmbCAP_EQUIP.SelectedValue) = 0) Then
                Me.imgDIG_PRINC.Image = tmp.Imagem
            End If

            Me.lblQUALIDADE.Text = tmp.Qualidade.ToString

            If Not tmp.Falha Then

                AdicionaDigital(tmp)

            Else

                MsgBox(tmp.MensagemFalha, MsgBoxStyle.Critical)

            End If

        End If

        ' For Face the first thumbnail becomes a hand image. Find(...)(0) depends on ListaDigitais
        ' having already created PictureBoxDig0.
        If tmp.Qualidade > 0 AndAlso (tipo_biometria_selecionada = TiposBiometrias.Face) Then

            Dim v_hand = CType(Me.Controls.Find("PictureBoxDig0", True)(0), PictureBox)
            v_hand.Image = My.Resources.mao_pqn

        End If
        Me.pnlAVISO.Visible = False

    End Sub

    ''' <summary>
    ''' Appends the capture and promotes it to best when its quality is at least the current best's.
    ''' Ties go to the newer capture, so qualities 60 then 60 make the second the best. A best with
    ''' a Nothing Template means none has been chosen yet.
    ''' </summary>
    Private Sub AdicionaDigital(ByVal tmp As TemplateScanner)

        Me.lstTEMPLATES.Add(tmp)

        If Not IsNothing(melhor_template.Template) Then
            If melhor_template.Qualidade <= tmp.Qualidade Then
                melhor_template = tmp
            End If
        Else
            melhor_template = tmp
        End If

        ListaDigitais()

    End Sub

    ''' <summary>
    ''' Rebuilds the thumbnail list from lstTEMPLATES. Controls are disposed from last to first
    ''' because disposing one removes it from the collection. Only fonts that differ from the
    ''' panel's font are disposed, which are the bold fonts created below, so the inherited shared
    ''' font stays alive.
    ''' </summary>
    Private Sub ListaDigitais()

        For J As Integer = Me.pnlDIG_CAPS.Controls.Count - 1 To 0 Step -1
            Dim v_ctrl As Control = Me.pnlDIG_CAPS.Controls(J)
            Dim v_fonte As Font = v_ctrl.Font
            v_ctrl.Dispose()
            If v_fonte IsNot Me.pnlDIG_CAPS.Font Then v_fonte.Dispose()
        Next
        Me.pnlDIG_CAPS.Controls.Clear()
        ' Each entry takes 151 pixels of height, with the title at 6, the picture at 22 and the
        ' quality at 125. For I = 2 that places them at 308, 324 and 427.
        For I = 0 To Me.lstTEMPLATES.Count - 1

            Dim v_label As New Label
            With v_label
                .AutoSize = True
                .Location = New Point(8, 6 + (151 * I))
                .Text = "Biometria " & (I + 1).ToString
            End With
            Me.pnlDIG_CAPS.Controls.Add(v_label)

            Dim v_PictureBox As New PictureBox
            With v_PictureBox
                .BorderStyle = BorderStyle.FixedSingle
                .Size = New Size(87, 100)
                .SizeMode = PictureBoxSizeMode.Zoom
                .Location = New Point(11, 22 + (151 * I))

                ' TecnibraVenus on a nonzero equipment shows a generic resource image in place of
                ' the captured image.
                If Me.tipo_biometria_selecionada = TiposBiometrias.TecnibraVenus AndAlso CInt(Me.cmbCAP_EQUIP.SelectedValue) <> 0 Then
                    .Image = My.Resources.biometria
                Else
                    .Image = Me.lstTEMPLATES(I).Imagem
                End If

                .Name = "PictureBoxDig" & I
            End With
            Me.pnlDIG_CAPS.Controls.Add(v_PictureBox)

            Dim label_qualidade As Label
            ' Quality is hidden when it is 0, except on Galnelia, where 0 still maps to a text.
            If lstTEMPLATES(I).Qualidade <> 0 Or (Me.tipo_biometria_selecionada = TiposBiometrias.Galnelia) Then
                label_qualidade = New Label
                With label_qualidade
                    .AutoSize = True
                    .Location = New Point(8, 125 + (151 * I))
                    .Text = "Qualidade"
                End With
                Me.pnlDIG_CAPS.Controls.Add(label_qualidade)

                Dim v_texto_qualidade As New Label
                With v_texto_qualidade
                    .AutoSize = False
                    .Location = New Point(67, 125 + (151 * I))
                    .Size = New Size(31, 23)
                    .TextAlign = ContentAlignment.TopRight
                    .Font = New Font(.Font, FontStyle.Bold)

                    If Me.tipo_biometria_selecionada = TiposBiometrias.Galnelia Then
                        .Text = DLLSessao.TraduzPalavra(Comum.BiometriaGalnelia.TextoQualidadeBiometria(CByte(lstTEMPLATES(I).Qualidade)), False, False)
                    Else
                        .Text = lstTEMPLATES(I).Qualidade.ToString
                    End If

                End With
                Me.pnlDIG_CAPS.Controls.Add(v_texto_qualidade)
            End If


        Next

    End Sub

    Private Sub btnAPAGAR_TODAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPAGAR_TODAS.Click

        LimparDigitais()

    End Sub

    Private Sub btnAPAGAR_ULTIMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPAGAR_ULTIMA.Click

        ' Removing the last capture picks melhor_template again from the remaining captures. An
        ' empty list resets it, through LimparDigitais.
        If Me.lstTEMPLATES.Count <> 0 Then
            Me.lstTEMPLATES.RemoveAt(Me.lstTEMPLATES.Count - 1)
        End If

        If lstTEMPLATES.Count = 0 Then
            LimparDigitais()
        Else
            melhor_template = Nothing
            For Each v_tmp In Me.lstTEMPLATES
                ' Uses the same tie rule as AdicionaDigital, so among equal qualities the later
                ' capture stays best.
                If IsNothing(melhor_template.Template) OrElse melhor_template.Qualidade <= v_tmp.Qualidade Then
                    melhor_template = v_tmp
                End If
            Next
            ListaDigitais()
        End If

    End Sub

    Private Sub pnlDIG_CAPS_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles pnlDIG_CAPS.Scroll
        Me.pnlDIG_CAPS.Refresh()
    End Sub

    ''' <summary>
    ''' Closing the panel discards every capture taken in it.
    ''' </summary>
    Private Sub cmdCAP_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCAP_FECHAR.Click

        LimparDigitais()
        Me.pnlCAPTURA.Visible = False

    End Sub

    ''' <summary>
    ''' Capture is disabled and cancel enabled while ProcessaCaptura runs, and cancelouCaptura is
    ''' reset for the new attempt. The capture button comes back only when its Tag is Nothing.
    ''' ProcessaCaptura sets the Tag to "des" at the Galnelia limit, and only LimparDigitais clears
    ''' it.
    ''' </summary>
    Private Sub cmdCAPTURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCAPTURAR.Click

        Me.cmdCAPTURAR.Enabled = False
        Me.btnCAP_CANCELAR.Enabled = True
        cancelouCaptura = False

        ProcessaCaptura()

        Me.btnCAP_CANCELAR.Enabled = False

        If Me.cmdCAPTURAR.Tag Is Nothing Then
            Me.cmdCAPTURAR.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Resets the list and the best template, and clears the "des" tag so capturing can resume.
    ''' ListaDigitais then redraws an empty panel. The main image is kept under the same Face and
    ''' TecnibraVenus rule used in ProcessaCaptura.
    ''' </summary>
    Private Sub LimparDigitais()

        lstTEMPLATES.Clear()
        melhor_template = Nothing

        If tipo_biometria_selecionada <> TiposBiometrias.Face AndAlso (tipo_biometria_selecionada <> TiposBiometrias.TecnibraVenus OrElse CInt(Me.cmbCAP_EQUIP.SelectedValue) = 0) Then Me.imgDIG_PRINC.Image = Nothing

        Me.lblQUALIDADE.Text = "0"
        Me.cmbIMAGENS.Items.Clear()
        Me.cmdCAPTURAR.Enabled = True
        Me.cmdCAPTURAR.Tag = Nothing
        ListaDigitais()

    End Sub

    ''' <summary>
    ''' Confirms the captures. It enforces the device's minimum count, rejects a Galnelia template
    ''' below the minimum quality, and refuses a template that ConferirDigital reports as already
    ''' registered. Only after that does it fill the combos and close the capture panel.
    ''' </summary>
    Private Sub cmdCAP_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCAP_OK.Click

        Dim comando As New Comum.ScannersDigitais(DLLSessao)
        Dim minima_captura As String

        ' Each device takes its minimum from its own source, mostly configuration strings. Any
        ' type without its own branch uses the Henry7x setting.
        If tipo_biometria_selecionada = TiposBiometrias.TecnibraVenus Then
            minima_captura = DLLSessao.LerConfig("IHM_Minimo_Cadastro")
        ElseIf tipo_biometria_selecionada = TiposBiometrias.Sagem Then
            minima_captura = "1"
        ElseIf tipo_biometria_selecionada = TiposBiometrias.TRIX Then
            minima_captura = DLLSessao.LerConfig("TRIX_Minimo_Captura")
        ElseIf tipo_biometria_selecionada = TiposBiometrias.Anviz Then
            minima_captura = DLLSessao.LerConfig("Anviz_Minimo_Captura")
        ElseIf tipo_biometria_selecionada = TiposBiometrias.Galnelia Then

            Dim cfg As BiometriaGalnelia.ConfiguracaoGeral
            cfg = (New Comum.BiometriaGalnelia(DLLSessao)).RetornaConfiguracaoGeral()

            ' A Galnelia best below the minimum quality never confirms. Answering Yes clears
            ' everything and starts a new capture straight away, and both answers return here.
            If melhor_template.Template IsNot Nothing AndAlso melhor_template.Qualidade < cfg.QualidadeMinima Then

                Dim msg = DLLSessao.TraduzPalavra("A biometria informada não é de boa qualidade. Deseja reiniciar o processo de captura?", False, False)

                If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    LimparDigitais()
                    cmdCAPTURAR_Click(Nothing, Nothing)
                End If

                Return

            Else
                minima_captura = cfg.MinimoCapturaDigitais.ToString
            End If

        ElseIf tipo_biometria_selecionada = TiposBiometrias.VirdiFOH02 Then

            minima_captura = CStr(New Comum.VirdiFOH02(DLLSessao).RetornarConfiguracoes().QuantidadeCapturasNecessarias)

        Else
            minima_captura = DLLSessao.LerConfig("Henry7x_Minimo_Captura")
        End If

        ' An empty setting falls back to 2 captures, and Face always needs exactly 1.
        If minima_captura.Length = 0 Then minima_captura = "2"
        If tipo_biometria_selecionada = TiposBiometrias.Face Then minima_captura = "1"

        ' Count <= minimum - 1 means fewer than the minimum. With a minimum of "3", two captures
        ' give 2 <= 2 and are refused.
        If Me.lstTEMPLATES.Count <= CInt(minima_captura) - 1 Then

            Dim msg = DLLSessao.TraduzPalavra("É necessário no mínimo", False, False) & " " & minima_captura & " " & DLLSessao.TraduzPalavra("imagens para o cadastro", False, False)
            MsgBox(msg, MsgBoxStyle.Exclamation)
            Return

        End If

        ' The best template and pnlDIGITAL.Tag go to the duplicate check. A match blocks
        ' confirmation and leaves the panel open.
        If comando.ConferirDigital(tipo_biometria_selecionada, melhor_template.Template, Me.pnlDIGITAL.Tag) Then

            Dim msg = DLLSessao.TraduzPalavra("Esta digital já está cadastrada no banco de dados", False, False)
            MsgBox(msg, MsgBoxStyle.Exclamation)

        Else

            EncheCombos()
            If Me.tipo_biometria_selecionada = TiposBiometrias.Galnelia Then
                Me.txtQUALIDADE.Text = DLLSessao.TraduzPalavra(Comum.BiometriaGalnelia.TextoQualidadeBiometria(CByte(melhor_template.Qualidade)), False, False)
            Else
                Me.txtQUALIDADE.Text = melhor_template.Qualidade.ToString
            End If
            Me.pnlCAPTURA.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Hides the biometric panel without touching the captured list.
    ''' </summary>
    Private Sub btnDIG_FECHAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDIG_FECHAR.Click

        Me.pnlDIGITAL.Visible = False

    End Sub

    ''' <summary>
    ''' Validates before saving. Face may pass with an empty list as long as a best template exists.
    ''' A Galnelia best quality of 0 is rejected.
    ''' </summary>
    Private Function ConsisteDados() As Boolean

        If Me.lstTEMPLATES.Count = 0 AndAlso Me.tipo_biometria_selecionada <> TiposBiometrias.Face Then
            Dim msg = DLLSessao.TraduzPalavra("É necessário capturar biometrias para completar o cadastro", False, False)
            MsgBox(msg, MsgBoxStyle.Exclamation)
            Return False
        End If

        ' This also stops a Face registration that passed the empty-list test but has no template.
        If melhor_template.Template Is Nothing Then
            Dim msg = DLLSessao.TraduzPalavra("Não foi possível escolher uma biometria para o cadastro", False, False)
            MsgBox(msg, MsgBoxStyle.Exclamation)
            Return False
        End If

        If Me.tipo_biometria_selecionada = TiposBiometrias.Galnelia Then
            If melhor_template.Qualidade = 0 Then
                Dim msg = DLLSessao.TraduzPalavra("As biometrias capturadas nao tem qualidade suficiente para o cadastro", False, False)
                MsgBox(msg, MsgBoxStyle.Exclamation)
                Return False
            End If
        End If

        Return True

    End Function

End Class
