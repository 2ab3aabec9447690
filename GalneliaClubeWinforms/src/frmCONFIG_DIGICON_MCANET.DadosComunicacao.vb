' Loads a Digicon MCA-NET device's stored settings into this form's controls, saves them back as a
' config string, and runs device commands through _comunicacaoOffline. CarregarDados fills the
' controls, and the default output states, from _configuracoesEquipamento and _dadosEquipamento,
' then rebuilds the output list through AtualizarListaAcionamentos. Each communication method
' follows the same order: call the device, check _cancelou, check ErroComunicacao, then refresh
' the form through Invoke. HabilitarCampos clears _cancelou when it locks the form, so a cancel
' from an earlier run does not carry over.
Imports Galnelia.Comum
Imports Galnelia.Clube
Imports Galnelia.Comum.DigiconMcaNet

Partial Public Class frmCONFIG_DIGICON_MCANET
    Inherits System.Windows.Forms.Form

#Region "Variaveis"

#End Region

#Region "Metodos"

    ''' <summary>
    ''' Builds the output list for the selected reader. Each row holds the released and denied
    ''' Acionamento for one output index, plus a translated label. Example: a non-turnstile Relé
    ''' device gets 3 rows (indexes 0, 1 and 3). A non-turnstile solenoid device gets 11 rows (0 to
    ''' 10).
    ''' </summary>
    Private Sub AtualizarListaAcionamentos(leitora As DigiconMcaNet.LeitoraDigicon)

        Dim tipoSaida = If(_configuracoesEquipamento.TipoDoEquipamento = DigiconMcaNet.DadosConfiguracoes.TipoEquipamento.Solenoide,
                           DLLSessao.TraduzPalavra("Solenóide", False, False),
                           DLLSessao.TraduzPalavra("Relé", False, False))

        Dim dtb As New DataTable
        dtb.Columns.Add("acionamentoLiberado", GetType(DigiconMcaNet.Acionamento))
        dtb.Columns.Add("acionamentoNegado", GetType(DigiconMcaNet.Acionamento))
        dtb.Columns.Add("descricao", GetType(String))

        ' A turnstile uses one row with null actions in place of outputs 0 and 1, so its first row
        ' holds no Acionamento.
        If _dadosEquipamento.Catraca Then
            dtb.Rows.Add(DBNull.Value, DBNull.Value, DLLSessao.TraduzPalavra("Catraca", False, False))
        Else
            dtb.Rows.Add(leitora.AcionamentosLiberado(0), leitora.AcionamentosNegado(0), tipoSaida + " 1")
            dtb.Rows.Add(leitora.AcionamentosLiberado(1), leitora.AcionamentosNegado(1), tipoSaida + " 2")
        End If

        If _configuracoesEquipamento.TipoDoEquipamento = DigiconMcaNet.DadosConfiguracoes.TipoEquipamento.Solenoide Then
            dtb.Rows.Add(leitora.AcionamentosLiberado(2), leitora.AcionamentosNegado(2), DLLSessao.TraduzPalavra("Urna / Fecho", False, False))
        End If
        ' Index 3 is always listed and is labelled "Saída 1", whatever the equipment type.
        dtb.Rows.Add(leitora.AcionamentosLiberado(3), leitora.AcionamentosNegado(3), DLLSessao.TraduzPalavra("Saída", False, False) + " 1")

        ' Labels are shifted from the indexes: "Saída 2" to "Saída 8" read indexes 4 to 10.
        If _configuracoesEquipamento.TipoDoEquipamento = DigiconMcaNet.DadosConfiguracoes.TipoEquipamento.Solenoide Then
            For auxiliar As Integer = 2 To 8
                dtb.Rows.Add(leitora.AcionamentosLiberado(auxiliar + 2), leitora.AcionamentosNegado(auxiliar + 2), DLLSessao.TraduzPalavra("Saída", False, False) + " " + auxiliar.ToString)
            Next
        End If

        Me.lstACIONAMENTOS_LEITORA.DisplayMember = "descricao"
        Me.lstACIONAMENTOS_LEITORA.DataSource = dtb
        ' Selecting the first row assumes the table is never empty, which holds because the index
        ' 3 row is always added.
        Me.lstACIONAMENTOS_LEITORA.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Copies the stored configuration into every control. The order matters: cboLEITORA must have
    ''' a selection before AtualizarListaAcionamentos reads its SelectedValue. _alterouDados is
    ''' cleared only at the very end.
    ''' </summary>
    Private Sub CarregarDados()

        txtCODIGO.Text = _dadosEquipamento.Codigo
        txtENDERECOIP.Text = _dadosEquipamento.IP
        txtMASCARA.Text = _configuracoesEquipamento.MascaraSubRede
        txtGATEWAY.Text = _configuracoesEquipamento.GateWay
        txtIPSERVIDOR.Text = _configuracoesEquipamento.IpServidor
        txtMENSAGEM.Text = _configuracoesEquipamento.MsgDisplay
        nudFUSOHORARIO.Value = _configuracoesEquipamento.FusoHorario
        chkUTILIZARDHCP.Checked = _configuracoesEquipamento.UsaDhcp
        chkEQUIPAMENTO_NAO_USA_DISPLAY.Checked = _configuracoesEquipamento.EquipamentoNaoUsaDisplay

        ' Daylight-saving dates are shown, and the checkbox ticked, only when a start date has
        ' been set.
        If _configuracoesEquipamento.VeraoInicio <> Nothing Then
            chkHABILITAHORARIOVERAO.Checked = True
            mskDATA_INI.Text = _configuracoesEquipamento.VeraoInicio.ToString
            mskDATA_FIM.Text = _configuracoesEquipamento.VeraoFim.ToString
        End If

        ' Appends the four stored digital inputs (indexes 0 to 3) to _listaEntradasDigital, which
        ' CarregarDadosEntradasDigitais then uses.
        For auxiliar As Integer = 0 To 3
            _listaEntradasDigital.Add(_configuracoesEquipamento.EntradasDigitais(auxiliar))
        Next

        CarregarProcessos()
        CarregarDadosEntradasDigitais()

        ' Uses the same output indexes as AtualizarListaAcionamentos. A turnstile starts at 2, so
        ' a turnstile Relé device runs 2 To 1 and sets none of these.
        Dim saidaInicial = 0
        If _dadosEquipamento.Catraca Then
            saidaInicial = 2
        End If

        ' Relé devices stop at index 1 and solenoid devices at 2. Each default state is stored as
        ' 1 for normally closed and 0 otherwise.
        For auxiliar As Integer = saidaInicial To If(_configuracoesEquipamento.TipoDoEquipamento = DigiconMcaNet.DadosConfiguracoes.TipoEquipamento.Rele, 1, 2)
            _estadoPadraoSaidasDigitais(auxiliar) = If(_configuracoesEquipamento.AcionamentosPadraoNormalmenteFechado(auxiliar), 1, 0)
        Next

        ' Relé devices set only index 3; solenoid devices set 3 through 10.
        For auxiliar As Integer = 3 To If(_configuracoesEquipamento.TipoDoEquipamento = DigiconMcaNet.DadosConfiguracoes.TipoEquipamento.Rele, 3, 10)
            _estadoPadraoSaidasDigitais(auxiliar) = If(_configuracoesEquipamento.AcionamentosPadraoNormalmenteFechado(auxiliar), 1, 0)
        Next

        ' Zero means no function is assigned, so the combo keeps its current selection.
        If _configuracoesEquipamento.FuncaoDigitacaoTeclado > 0 Then
            cboFUNCAO_TECLADO.SelectedItem = _configuracoesEquipamento.FuncaoDigitacaoTeclado
        End If

        If _configuracoesEquipamento.FuncaoCadastroBiometria > 0 Then
            cboFUNCAO_BIOMETRIA.SelectedItem = _configuracoesEquipamento.FuncaoCadastroBiometria
        End If

        ' The proximity type is assigned once here. It is assigned again below only when it is not
        ' Nenhuma; otherwise the first entry is selected.
        cboTIPO_PROXIMIDADE.SelectedValue = _configuracoesEquipamento.RfidTipo
        cboTIPO_CRIPTOGRAFIA.SelectedValue = _configuracoesEquipamento.BarrasTipoCriptografia

        If _configuracoesEquipamento.RfidTipo <> DigiconMcaNet.DadosConfiguracoes.TipoLeitoraProximidade.Nenhuma Then
            cboTIPO_PROXIMIDADE.SelectedValue = _configuracoesEquipamento.RfidTipo
        Else
            cboTIPO_PROXIMIDADE.SelectedIndex = 0
        End If

        ' The key and subtype fields stay as they are when no barcode encryption is set.
        If _configuracoesEquipamento.BarrasTipoCriptografia <> DigiconMcaNet.DadosConfiguracoes.TipoCriptografia.Nenhum Then
            txtBARRAS_CRIPTOGRAFIA_CHAVE.Text = _configuracoesEquipamento.BarrasChaveCriptografia
            txtBARRAS_CRIPTOGRAFIA_SUBTIPO.Text = _configuracoesEquipamento.BarrasSubTipoCriptografia.ToString
        End If

        cboLEITORA.SelectedIndex = 0
        nudNIVEL_CONFERENCIA_BIOMETRICA.Value = _configuracoesEquipamento.NivelConferenciaBiometrica
        cboQUANTIDADEMAXIMA.SelectedValue = _configuracoesEquipamento.QuantidadeMaximaDeBiometrias
        cboMODOCONTROLE.SelectedValue = _configuracoesEquipamento.TipoListaAcesso
        chkCADASTRARBIOMETRIASONLINE.Checked = _configuracoesEquipamento.CadastrarBiometriasOnline
        cboOPCOES_PROXIMIDADE.SelectedValue = _configuracoesEquipamento.TipoRfidComplemento
        Me.AtualizarListaAcionamentos(DirectCast(cboLEITORA.SelectedValue, DigiconMcaNet.LeitoraDigicon))
        chkCADASTROBIOMETRIAEXIGEMASTER.Checked = _configuracoesEquipamento.CadastrarBiometriasExigeCartaoMestre
        ' Calls the selection handlers directly so the panels that depend on the lists match the
        ' freshly loaded data.
        lstENTRADAS_DIGITAIS_SelectedIndexChanged(Nothing, Nothing)
        lstACIONAMENTOS_SelectedIndexChanged(Nothing, Nothing)
        cboTIPO_VERIFICACAO.SelectedValue = _configuracoesEquipamento.VerificacaoBiometrica

        ' Cleared last, so the programmatic assignments above leave the form marked as unchanged.
        _alterouDados = False
    End Sub

    ''' <summary>
    ''' Converts the in-memory configuration to its string form, keeps it on
    ''' _dadosEquipamento.Config, and saves that same string by equipment ID.
    ''' </summary>
    Private Sub SalvarDados()
        Dim equipamentos As New Equipamentos(DLLSessao)

        _dadosEquipamento.Config = _digicon.RetornarStringConfig(_configuracoesEquipamento)
        equipamentos.SalvaConfig(_dadosEquipamento.ID, _dadosEquipamento.Config)
    End Sub

    ''' <summary>
    ''' Locks or unlocks the command controls while a device operation runs. pnlCOMUNICANDO is shown
    ''' only while they are locked.
    ''' </summary>
    Private Sub HabilitarCampos(habilitar As Boolean)
        btnENVIAR.Enabled = habilitar
        btnCONCLUIR.Enabled = habilitar
        btnCANCELAR.Enabled = habilitar
        btnENVIA_COMANDO.Enabled = habilitar
        btnENVIARFIRMWARE.Enabled = habilitar
        btnRECEBER_STATUS.Enabled = habilitar
        btnRECEBER_STATUS_LISTA.Enabled = habilitar
        lnkENVIA_LISTA_FERIADO.Enabled = habilitar
        btnAPAGA_LISTA.Enabled = habilitar
        lnkSOLICITAR_BACKUP_ACESSOS.Enabled = habilitar
        lnkOBTERIPLOCAL.Enabled = habilitar

        pnlCOMUNICANDO.Visible = Not habilitar

        ' The cancel-operation button is only ever enabled here. Locking the form brings the
        ' progress panel forward and clears _cancelou for the new operation.
        If habilitar Then
            btnCANCELAR_OP.Enabled = habilitar
        Else
            pnlCOMUNICANDO.BringToFront()
            _cancelou = False
        End If
    End Sub

#End Region

#Region "Envia Configurações"

    ''' <summary>
    ''' Sends the stored configuration to the device by equipment ID. A cancel is checked before the
    ''' response, so a cancelled run reports only the cancellation, even when an error came back.
    ''' </summary>
    Private Sub EnviarConfiguracoes()
        Dim resposta As New stuRESPOSTA_OFFLINE

        resposta = _comunicacaoOffline.EnviaConfiguracoes(_dadosEquipamento.ID, False)

        If _cancelou Then
            MsgBox(DLLSessao.TraduzPalavra("Processo cancelado", False, False), MsgBoxStyle.Exclamation)
            Return
        End If

        If resposta.ErroComunicacao Then
            MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
            Return
        Else
            MsgBox(DLLSessao.TraduzPalavra("As configurações foram enviadas com êxito", False, False), MsgBoxStyle.Information)
        End If

    End Sub

#End Region

#Region "Receber Status Lista"

    ''' <summary>
    ''' One parameterless delegate type is reused for every UI refresh below. The generic delegate
    ''' reads a selection on the UI thread and returns it as T2.
    ''' </summary>
    Private Delegate Sub AtualizarGradeStatusListaInvoke()
    Private Delegate Function PegaSelectedValueInvoke(Of T2)() As T2

    ''' <summary>
    ''' Asks the device for its list summary. tiposDeListas is passed to the call, and the grid is
    ''' bound to whatever it holds afterwards.
    ''' </summary>
    Private Sub ReceberStatusLista()
        Dim resposta As New stuRESPOSTA_OFFLINE
        Dim tiposDeListas As DataTable

        resposta = _comunicacaoOffline.RetornarListaEquipamento(_dadosEquipamento.ID, tiposDeListas, False)

        If _cancelou Then
            MsgBox(DLLSessao.TraduzPalavra("Processo cancelado", False, False), MsgBoxStyle.Exclamation)
            Return
        End If

        If resposta.ErroComunicacao Then
            MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
            Return
        Else
            ' The binding must happen first: AtualizarGradeStatusLista looks up the grid columns
            ' by name, and those columns exist only once the table is bound.
            Invoke(Sub() dgvSTATUSLISTA.DataSource = tiposDeListas)
            Invoke(New AtualizarGradeStatusListaInvoke(AddressOf AtualizarGradeStatusLista))
        End If
    End Sub

    ''' <summary>
    ''' Requires the bound table to have the columns Lista, Quantidade, Tamanho and UltimoEnvio.
    ''' Looking up any other name fails.
    ''' </summary>
    Private Sub AtualizarGradeStatusLista()
        With Me.dgvSTATUSLISTA
            .Columns("Lista").HeaderText = DLLSessao.TraduzPalavra("Lista", False, False)
            .Columns("Quantidade").HeaderText = DLLSessao.TraduzPalavra("Quantidade", False, False)
            .Columns("Tamanho").HeaderText = DLLSessao.TraduzPalavra("Tamanho", False, False)
            .Columns("UltimoEnvio").HeaderText = DLLSessao.TraduzPalavra("Último Envio", False, False)

            .Columns("Lista").Width = 150
            .Columns("Quantidade").Width = 100
            .Columns("Tamanho").Width = 100
            .Columns("UltimoEnvio").Width = 150

            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Same flow as ReceberStatusLista, but it fills the equipment-status grid with the table
    ''' returned by ReceberStatusEquipamento.
    ''' </summary>
    Private Sub ReceberStatus()
        Dim resposta As New stuRESPOSTA_OFFLINE
        Dim tiposDeStatus As DataTable

        resposta = _comunicacaoOffline.ReceberStatusEquipamento(_dadosEquipamento.ID, tiposDeStatus, False)

        If _cancelou Then
            MsgBox(DLLSessao.TraduzPalavra("Processo cancelado", False, False), MsgBoxStyle.Exclamation)
            Return
        End If

        If resposta.ErroComunicacao Then
            MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
            Return
        Else
            Me.Invoke(Sub() dgvSTATUSEQUIPAMENTO.DataSource = tiposDeStatus)
            Me.Invoke(New AtualizarGradeStatusListaInvoke(AddressOf AtualizarGradeStatus))
        End If
    End Sub

    ''' <summary>
    ''' Requires the columns "Informação" and "Valor", with their accents, in the table bound by
    ''' ReceberStatus.
    ''' </summary>
    Private Sub AtualizarGradeStatus()
        With Me.dgvSTATUSEQUIPAMENTO
            .Columns("Informação").HeaderText = DLLSessao.TraduzPalavra("Informação", False, False)
            .Columns("Valor").HeaderText = DLLSessao.TraduzPalavra("Valor", False, False)

            .Columns("Informação").Width = 220
            .Columns("Valor").Width = 265

            .Refresh()
        End With
    End Sub

#End Region

#Region "Apagar Lista Equipamento"

    Private Sub ApagarListaEquipamento()
        Dim resposta As New stuRESPOSTA_OFFLINE

        ' The selected list type is read on the UI thread as a Byte. Invoke returns it boxed, and
        ' DirectCast converts it to TipoLista. This works only while TipoLista is backed by Byte.
        resposta = _comunicacaoOffline.ApagarLista(_dadosEquipamento.ID, DirectCast(Me.Invoke(New PegaSelectedValueInvoke(Of Byte)(AddressOf PegaSelectedValueApagaLista)), DigiconMcaNet.TipoLista), False)

        If _cancelou Then
            MsgBox(DLLSessao.TraduzPalavra("Processo cancelado", False, False), MsgBoxStyle.Exclamation)
            Return
        End If

        If resposta.ErroComunicacao Then
            MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
            Return
        Else
            Me.Invoke(New AtualizarGradeStatusListaInvoke(AddressOf AtualizarGradeApagaLista))
        End If
    End Sub

#End Region

#Region "Enviar Comando"

    ''' <summary>
    ''' Same pattern as ApagarListaEquipamento: the selected command is read on the UI thread as a
    ''' Byte and cast to TipoComando before sending.
    ''' </summary>
    Private Sub EnviarComando()
        Dim resposta As New stuRESPOSTA_OFFLINE

        resposta = _comunicacaoOffline.EnviaComandoEquipamento(_dadosEquipamento.ID, DirectCast(Me.Invoke(New PegaSelectedValueInvoke(Of Byte)(AddressOf PegaSelectedValueEnviaComando)), DigiconMcaNet.TipoComando), False)

        If _cancelou Then
            MsgBox(DLLSessao.TraduzPalavra("Processo cancelado", False, False), MsgBoxStyle.Exclamation)
            Return
        End If

        If resposta.ErroComunicacao Then
            MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
            Return
        Else
            Me.Invoke(New AtualizarGradeStatusListaInvoke(AddressOf AtualizarGradeEnviaComando))
        End If
    End Sub

#End Region

#Region "Atualizar Firmware"

    ''' <summary>
    ''' Passes the text of txtFIRMWARE to the device update. Unlike the selections above, that text
    ''' is read directly rather than through Invoke.
    ''' </summary>
    Private Sub AtualizarFirmware()
        Dim resposta As stuRESPOSTA_OFFLINE

        resposta = _comunicacaoOffline.AtualizarFirmware(_dadosEquipamento.ID, Me.txtFIRMWARE.Text, False)

        If _cancelou Then
            MsgBox(DLLSessao.TraduzPalavra("Processo cancelado", False, False), MsgBoxStyle.Exclamation)
            Return
        End If

        If resposta.ErroComunicacao Then
            MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
            Return
        Else
            Me.Invoke(New AtualizarGradeStatusListaInvoke(AddressOf AtualizarFirmwareInterface))
        End If
    End Sub

#End Region

#Region "Enviar Lista Feriados"

    ''' <summary>
    ''' Sends the holiday list for this equipment ID and, on success, refreshes the form through
    ''' EnviarListaFeriadosInterface.
    ''' </summary>
    Private Sub EnviarListaFeriados()
        Dim resposta As stuRESPOSTA_OFFLINE

        resposta = _comunicacaoOffline.EnviarListaFeriados(_dadosEquipamento.ID, False)

        If _cancelou Then
            MsgBox(DLLSessao.TraduzPalavra("Processo cancelado", False, False), MsgBoxStyle.Exclamation)
            Return
        End If

        If resposta.ErroComunicacao Then
            MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
            Return
        Else
            Me.Invoke(New AtualizarGradeStatusListaInvoke(AddressOf EnviarListaFeriadosInterface))
        End If
    End Sub

#End Region

End Class
