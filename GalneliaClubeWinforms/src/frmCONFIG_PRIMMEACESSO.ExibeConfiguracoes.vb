Imports Galnelia.Comum
Imports Galnelia.Comum.HenryPrimmeAcesso

Partial Public Class frmCONFIG_PRIMMEACESSO
    Inherits System.Windows.Forms.Form

    ''' <summary>The device this screen configures (before Show).</summary>
    Public Sub AbrirConfiguracoes(ByVal equipamentoId As Integer)
        ' The device record for this id is passed to LocalizarEquipamento as dadosEquipamento, and
        ' the Load handler then reads that record's Config and Catraca. That is why this call has
        ' to happen before the form loads.
        Call New Equipamentos(DLLSessao).LocalizarEquipamento(equipamentoId, dadosEquipamento)
    End Sub

    ''' <summary>The five direction combos, in the order of _ignorarAmbosLados.</summary>
    Private Function CombosSentido() As ControlsNet.secCOMBOBOX()
        ' A new array is built on each call. HabilitaDependentes passes each combo's position in
        ' this array (0 to 4) to HabilitarIgnorarAmbosLadosVisitantes, so reordering the array
        ' changes which flag each combo drives.
        Return {cboSENTIDO1, cboSENTIDO2, cboSENTIDO_LEITOR_EXTERNO, cboSENTIDO_TECLADO, cboSENTIDO_BIOMETRICO}
    End Function

    Private Sub frmCONFIG_PRIMMEACESSO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The stored configuration is parsed before the combos are filled because its Modelo
        ' decides how each direction combo is set up below. Modelo is also used when Config is
        ' empty.
        Dim configs As sDadosConfigs = primme.RetornaConfig(dadosEquipamento.Config)

        ' A new two-column table of information/value pairs is created each time the screen loads.
        dtStatus = New DataTable
        dtStatus.Columns.Add("Informação")
        dtStatus.Columns.Add("Valor")

        ' The lists must be filled first. SelectedValue assignments in ExibeConfiguracoes only
        ' match values already present in a combo.
        EncheCombos()
        ' For each of the five direction combos, TrocaPerguntaES_Ambos gets True only when the
        ' model is Argos.
        For Each combo In CombosSentido()
            TrocaPerguntaES_Ambos(combo, configs.Modelo = TiposModelo.Argos)
        Next
        ' These handlers are attached after the lists are filled, so filling raises none of them.
        ' They do fire while ExibeConfiguracoes sets values further down.
        JuntaEventos()
        DLLSessao.TraduzTela(Me, Nothing, False, False)

        ' Removing the tab does not remove its controls. AtualizaConfiguracao still reads the
        ' turnstile controls and puts their values into the settings it returns.
        If Not dadosEquipamento.Catraca Then tcCONFIGS.TabPages.Remove(tabCATRACA)
        ' A model with no entry in dicionarioModelo shows its enum name through ToString.
        txtMODELO.Text = If(dicionarioModelo.ContainsKey(configs.Modelo), dicionarioModelo(configs.Modelo), configs.Modelo.ToString)

        ' A device never configured keeps the screen's defaults until its configuration is received.
        If String.IsNullOrEmpty(dadosEquipamento.Config) Then
            ' BringToFront makes the notice cover the other controls. It stays until
            ' btnFECHAR_AVISO_PRIMEIRA_VEZ hides it.
            pnlAVISO_PRIMEIRA_VEZ.BringToFront()
            pnlAVISO_PRIMEIRA_VEZ.Visible = True
        Else
            ' This is the only place that fills the controls from stored settings.
            ExibeConfiguracoes(configs)
        End If

        ' Setting controls in ExibeConfiguracoes raises Configuracao_Changed, which sets
        ' alterou_dados to True. Resetting it here makes a freshly opened screen count as
        ' unchanged.
        alterou_dados = False
    End Sub

    ''' <summary>
    ''' In most lists the first option is the off or none choice. HabilitaDependentes treats index 0
    ''' of the reader, keyboard, biometric, sensor and relay combos as disabling the control that
    ''' depends on them.
    ''' </summary>
    Private Sub EncheCombos()
        ' cboMODOTCP is written and read by index in ExibeConfiguracoes and AtualizaConfiguracao:
        ' 0 is Servidor and 1 is Cliente. Changing the order of these texts swaps the two modes.
        EncheOpcoes(cboMODOTCP, GetType(Byte), "Servidor", "Cliente")
        EncheOpcoes(cboLAYOUT_TECLADO, GetType(Byte), "Português (ABNT2)", "Inglês (EUA)")
        EncheOpcoes(cboTAMPER, GetType(Byte), "Desabilitado", "Habilitado")
        ' The three reader combos carry ConfiguracoesLeitores values. AtualizaConfiguracao
        ' converts them back with CType instead of CByte.
        For Each combo In {cboTIPO_LEITORA1, cboTIPO_LEITORA2, cboLEITOR_EXTERNO}
            EncheOpcoes(combo, GetType(ConfiguracoesLeitores), "Nenhuma", "Depois", "Biometria", "Chip", "Selfie")
        Next
        For Each combo In CombosSentido()
            EncheOpcoes(combo, GetType(Byte), "Desativado", "Pergunta E/S", "Entrada", "Saída")
        Next
        EncheOpcoes(cboTIPO_TECLADO, GetType(Byte), "Nenhum", "Teclado do equipamento", "Teclado externo")
        EncheOpcoes(cboMODULO_BIOMETRICO, GetType(Byte), "Desativado", "Ativado")
        For Each combo In {cboSENSOR1, cboSENSOR2}
            EncheOpcoes(combo, GetType(Byte), "Desativado", "Sensor de porta", "Botoeira")
        Next
        For Each combo In {cboRELE1, cboRELE2, cboRELE3}
            EncheOpcoes(combo, GetType(Byte), "Desativado", "Acionar ao liberar", "Acionar pelo sensor")
        Next
        ' Modo is shown as CByte(.Modo) and saved with CType back to TiposValidacoes, so this
        ' combo's values must match that enum's byte values.
        EncheOpcoes(cboMODO, GetType(Byte), "Offline", "Online", "Offline / Online")
        EncheOpcoes(cboTIPO_GRAVACAO, GetType(Byte), "Gravar liberados", "Gravar liberados e negados")
        EncheOpcoes(cboGERENCIAMENTO_ACESSO, GetType(Byte), "Pelo equipamento", "Pelo servidor")
        For Each combo In {cboMEN_ENT_L1, cboMEN_ENT_L2, cboMEN_SAI_L1, cboMEN_SAI_L2}
            EncheOpcoes(combo, GetType(Byte), "Padrão do equipamento", "Nome da pessoa", "Texto personalizado")
        Next
        EncheOpcoes(cboLiberacaoCatraca, GetType(Byte), "Ambos bloqueados", "Entrada liberada", "Saída liberada", "Ambos liberados")
        EncheOpcoes(cboTipoPlacaCatraca, GetType(Byte), "Padrão", "Alternativa")
    End Sub

    ''' <summary>The handlers of ConsisteEnviaRecebe.vb and OpcoesComunicacao.vb, which name no event.</summary>
    Private Sub JuntaEventos()
        ' These handlers have no Handles clause, so this is their only wiring. Calling
        ' JuntaEventos a second time would attach every handler again, and each event would then
        ' run its handler twice.
        AddHandler btnRECEBER.Click, AddressOf btnRECEBER_Click
        AddHandler btnENVIAR.Click, AddressOf btnENVIAR_Click
        AddHandler btnCONCLUIR.Click, AddressOf btnCONCLUIR_Click
        AddHandler btnCANCELAR.Click, AddressOf btnCANCELAR_Click
        AddHandler chkMENU.CheckedChanged, AddressOf chkMENU_CheckedChanged
        AddHandler btnCANCELAR_OP.Click, AddressOf btnCANCELAR_OP_Click
        AddHandler cboMEN_ENT_L1.SelectedIndexChanged, AddressOf cboMEN_ENT_L1_SelectedIndexChanged
        AddHandler cboMEN_ENT_L2.SelectedIndexChanged, AddressOf cboMEN_ENT_L2_SelectedIndexChanged
        AddHandler cboMEN_SAI_L1.SelectedIndexChanged, AddressOf cboMEN_SAI_L1_SelectedIndexChanged
        AddHandler cboMEN_SAI_L2.SelectedIndexChanged, AddressOf cboMEN_SAI_L2_SelectedIndexChanged
        AddHandler btnMSG_ENVIAR.Click, AddressOf btnMSG_ENVIAR_Click
        AddHandler btnMSG_RECEBER.Click, AddressOf btnMSG_RECEBER_Click
        AddHandler btnRECEBER_STATUS.Click, AddressOf btnRECEBER_STATUS_Click
        AddHandler dgvGRADE.DataError, AddressOf dgvGRADE_DataError
        AddHandler cboTAMPER.SelectedIndexChanged, AddressOf cboTAMPER_SelectedIndexChanged
        AddHandler chkDESATIVAR_ICMP.CheckedChanged, AddressOf chkDESATIVAR_ICMP_CheckedChanged
        AddHandler txtULTIMOINDICE.KeyPress, AddressOf txtULTIMOINDICE_KeyPress
        AddHandler txtULTIMOINDICE.TextChanged, AddressOf txtULTIMOINDICE_TextChanged
        AddHandler chkCatracaInvertida.CheckedChanged, AddressOf chkCatracaInvertida_CheckedChanged
        AddHandler nudTempoAcionamentoCatraca.ValueChanged, AddressOf nudTempoAcionamentoCatraca_ValueChanged
        AddHandler cboLiberacaoCatraca.SelectedIndexChanged, AddressOf cboLiberacaoCatraca_SelectedIndexChanged
        AddHandler chkBIOMETRIA_ONLINE.CheckedChanged, AddressOf chkBIOMETRIA_ONLINE_CheckedChanged
        AddHandler cboTipoPlacaCatraca.SelectedIndexChanged, AddressOf cboTipoPlacaCatraca_SelectedIndexChanged
        AddHandler lnkOBTERIPLOCAL.LinkClicked, AddressOf lnkOBTERIPLOCAL_LinkClicked
        AddHandler cboMODOTCP.SelectedIndexChanged, AddressOf cboMODOTCP_SelectedIndexChanged
    End Sub

    ''' <summary>A job still talking to the device keeps the screen open.</summary>
    Private Sub frmCONFIG_PRIMMEACESSO_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' pnlCOMUNICANDO is shown by HabilitaCampos(False). Closing stays blocked until
        ' HabilitaCampos(True) hides the panel.
        If pnlCOMUNICANDO.Visible Then e.Cancel = True
    End Sub

    ''' <summary>False while a job talks to the device: the buttons wait and Cancelar (which the jobs read) is offered.</summary>
    Private Sub HabilitaCampos(ByVal Habilitar As Boolean)
        ' btnCANCELAR_OP is not in this list, so it never follows Habilitar here.
        For Each botao As Control In {btnRECEBER, btnENVIAR, btnCONCLUIR, btnCANCELAR, btnMSG_ENVIAR, btnMSG_RECEBER, btnRECEBER_STATUS}
            botao.Enabled = Habilitar
        Next

        ' FormClosing reads this visibility to decide whether to block closing.
        pnlCOMUNICANDO.Visible = Not Habilitar
        If Not Habilitar Then
            ' The cancel button is enabled again at the start of every job, because nothing here
            ' touches it when Habilitar is True.
            btnCANCELAR_OP.Enabled = True
            pnlCOMUNICANDO.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Clamps Valor into the closed range. For example, Faixa(300, 0, 255) gives 255, Faixa(-5, 0,
    ''' 255) gives 0, and Faixa(40, 0, 255) gives 40.
    ''' </summary>
    Private Shared Function Faixa(ByVal Valor As Decimal, ByVal Minimo As Decimal, ByVal Maximo As Decimal) As Decimal
        Return Math.Min(Math.Max(Valor, Minimo), Maximo)
    End Function

    ''' <summary>
    ''' NumericUpDown.Value throws ArgumentOutOfRangeException for a value outside Minimum..Maximum,
    ''' so a stored value out of range is clamped to the nearer limit instead of failing.
    ''' </summary>
    Private Shared Sub Exibe(ByVal Campo As NumericUpDown, ByVal Valor As Decimal)
        Campo.Value = Faixa(Valor, Campo.Minimum, Campo.Maximum)
    End Sub

    ''' <summary>
    ''' TrackBar.Value throws for out-of-range values in the same way. Because the clamped result
    ''' lies within the bar's Integer limits, CInt cannot overflow.
    ''' </summary>
    Private Shared Sub Exibe(ByVal Campo As TrackBar, ByVal Valor As Integer)
        Campo.Value = CInt(Faixa(Valor, Campo.Minimum, Campo.Maximum))
    End Sub

    ''' <summary>
    ''' Item i ends checked exactly when i appears in Marcados. Nothing unchecks every item, and
    ''' indices at or beyond Items.Count are ignored. This reads back the CheckedIndices arrays that
    ''' AtualizaConfiguracao saves.
    ''' </summary>
    Private Shared Sub Exibe(ByVal Lista As CheckedListBox, ByVal Marcados As Integer())
        For i = 0 To Lista.Items.Count - 1
            Lista.SetItemChecked(i, Marcados IsNot Nothing AndAlso Marcados.Contains(i))
        Next
    End Sub

    ''' <summary>Every control from the settings; a combo is set before the texts its handler enables or clears.</summary>
    Private Sub ExibeConfiguracoes(ByVal configs As sDadosConfigs)
        ' Each assignment that changes a value raises Configuracao_Changed, or a JuntaEventos
        ' handler, while the settings are still only partly shown.
        With configs
            txtMSG_DISPLAY.Text = .MsgDisplay
            Exibe(nudVOLUME, .Volume)
            cboLAYOUT_TECLADO.SelectedValue = .LayoutTeclado
            chkGER_INTELIGENTE.Checked = .GerenciamentoInteligente
            chkBEEP_TECLADO.Checked = .BeepTeclado
            chkARMAZENAMENTO_CICLICO.Checked = .ArmazenamentoCiclico
            chkCADASTRO_AUTOMATICO.Checked = .CadastroAutomatico
            chkLEITORAS_DIGITAIS.Checked = .LeitorasDigitais

            txtMAC.Text = .Mac
            ' Any ModoTcp other than Cliente is shown as Servidor (index 0).
            cboMODOTCP.SelectedIndex = If(.ModoTcp = ModoTCP.Cliente, 1, 0)
            txtIPSERVIDOR.Text = .IpServidor
            txtPORTA.Text = .PortaTCP.ToString
            chkDESATIVAR_ICMP.Checked = .DesativarICMP
            chkDHCP.Checked = .Dhcp
            txtMASCARA.Text = .Mascara
            txtGATEWAY.Text = .Gateway
            txtDNS.Text = .Dns
            chkCONEXAO_SEGURA.Checked = .ConexaoSegura
            txtIP_CONEXAO_SEGURA.Text = .IpConexaoSegura
            chkCRIPTOGRAFIA.Checked = .Criptografia
            txtCHAVE_CRIPTOGRAFIA.Text = .ChaveCriptografia
            chkMENU.Checked = .Menu
            txtSENHA.Text = .Senha

            ' Each reader combo is set before its direction combo, so the direction is enabled by
            ' the time its own value is assigned.
            cboTIPO_LEITORA1.SelectedValue = .TipoLeitora1
            cboSENTIDO1.SelectedValue = .Sentido1
            cboTIPO_LEITORA2.SelectedValue = .TipoLeitora2
            cboSENTIDO2.SelectedValue = .Sentido2
            cboLEITOR_EXTERNO.SelectedValue = .LeitorExterno
            cboSENTIDO_LEITOR_EXTERNO.SelectedValue = .SentidoLeitorExterno
            cboTIPO_TECLADO.SelectedValue = .TipoTeclado
            cboSENTIDO_TECLADO.SelectedValue = .SentidoTeclado
            cboMODULO_BIOMETRICO.SelectedValue = .ModuloBiometrico
            cboSENTIDO_BIOMETRICO.SelectedValue = .SentidoBiometrico
            ' cboTAMPER also has its own handler from JuntaEventos, which runs here when the value
            ' changes.
            cboTAMPER.SelectedValue = .Tamper
            chkIGNORAR_AMBOS_LADOS_VISITANTES.Checked = .IgnorarAmbosLadosVisitantes
            cboSENSOR1.SelectedValue = .Sensor1
            Exibe(clstSENSOR1, .ProcessosSensor1)
            cboSENSOR2.SelectedValue = .Sensor2
            Exibe(clstSENSOR2, .ProcessosSensor2)
            cboRELE1.SelectedValue = .Rele1
            Exibe(nudTEMPOR1, .TempoRele1)
            cboRELE2.SelectedValue = .Rele2
            Exibe(nudTEMPOR2, .TempoRele2)
            cboRELE3.SelectedValue = .Rele3
            Exibe(nudTEMPOR3, .TempoRele3)

            Exibe(trkBIO_SENSIBILIDADE, .BioSensibilidade)
            Exibe(trkBIO_QUALIDADE, .BioQualidade)
            Exibe(trkBIO_SEGURANCA, .BioSeguranca)
            Exibe(trkBIO_MIN_QUALIDADE, .BioMinQualidade)
            chkBIO_1N.Checked = .Bio1N
            chkBIO_AUTO_ON.Checked = .BioAutoOn
            radBIO_EXTERNO.Checked = .BioExterno
            ' Setting the complement of BioExterno leaves exactly one of the two radio buttons
            ' checked.
            radBIO_INTERNO.Checked = Not .BioExterno
            chkBIOMETRIA_ONLINE.Checked = .BiometriaOnline

            ' .Modo is a TiposValidacoes value. It is converted to Byte so it compares equal to
            ' the byte values this combo holds.
            cboMODO.SelectedValue = CByte(.Modo)
            cboTIPO_GRAVACAO.SelectedValue = .TipoGravacao
            chkREPORTA_OFFLINE.Checked = .ReportaOffline
            Exibe(nudTIMEOUT_ONLINE, .TimeoutOnline)
            Exibe(nudLATENCIA, .Latencia)
            cboGERENCIAMENTO_ACESSO.SelectedValue = .GerenciamentoAcesso
            chkMASTER.Checked = .Master
            chkCONTROLAR_HORARIOS.Checked = .ControlarHorarios
            chkCONTROLAR_VALIDADE.Checked = .ControlarValidade
            chkHABILITAR_PASS.Checked = .HabilitarPass
            chkDIRECAO_PASS.Checked = .DirecaoPass
            Exibe(nudTEMPO_PASS, .TempoPass)

            ' Each message type is set before its text, so the text assigned next is the one kept,
            ' whatever the type handler did.
            cboMEN_ENT_L1.SelectedValue = .Mensagens.TipoEntradaL1
            txtMEN_ENT_L1.Text = .Mensagens.EntradaL1
            cboMEN_ENT_L2.SelectedValue = .Mensagens.TipoEntradaL2
            txtMEN_ENT_L2.Text = .Mensagens.EntradaL2
            cboMEN_SAI_L1.SelectedValue = .Mensagens.TipoSaidaL1
            txtMEN_SAI_L1.Text = .Mensagens.SaidaL1
            cboMEN_SAI_L2.SelectedValue = .Mensagens.TipoSaidaL2
            txtMEN_SAI_L2.Text = .Mensagens.SaidaL2

            ' AtualizaConfiguracao reads this back through Val, so the value survives as plain
            ' digits.
            txtULTIMOINDICE.Text = .UltimoIndice.ToString

            chkCatracaInvertida.Checked = .CatracaInvertida
            Exibe(nudTempoAcionamentoCatraca, .TempoAcionamentoCatraca)
            cboLiberacaoCatraca.SelectedValue = .LiberacaoCatraca
            cboTipoPlacaCatraca.SelectedValue = .TipoPlacaCatraca
        End With

        ' A change event only fires when a value actually changes. This final call makes every
        ' dependent control match the shown values even when no event fired.
        HabilitaDependentes()
    End Sub

    ''' <summary>The settings as the controls show them, over the stored ones (model and what the device reports).</summary>
    Private Function AtualizaConfiguracao() As sDadosConfigs
        ' The configuration is parsed again on every call, so this method never alters
        ' dadosEquipamento.Config itself. It only returns a new settings value.
        Dim configs As sDadosConfigs = primme.RetornaConfig(dadosEquipamento.Config)

        With configs
            .MsgDisplay = txtMSG_DISPLAY.Text
            ' CByte raises OverflowException for a value outside 0 to 255 and rounds fractions to
            ' the nearest even integer.
            .Volume = CByte(nudVOLUME.Value)
            .LayoutTeclado = CByte(cboLAYOUT_TECLADO.SelectedValue)
            .GerenciamentoInteligente = chkGER_INTELIGENTE.Checked
            .BeepTeclado = chkBEEP_TECLADO.Checked
            .ArmazenamentoCiclico = chkARMAZENAMENTO_CICLICO.Checked
            .CadastroAutomatico = chkCADASTRO_AUTOMATICO.Checked
            .LeitorasDigitais = chkLEITORAS_DIGITAIS.Checked

            .Mac = txtMAC.Text
            ' Any index other than 1 is saved as Servidor, including -1 when nothing is selected.
            .ModoTcp = If(cboMODOTCP.SelectedIndex = 1, ModoTCP.Cliente, ModoTCP.Servidor)
            .IpServidor = txtIPSERVIDOR.Text
            ' CUShort throws InvalidCastException for empty or non-numeric text and
            ' OverflowException above 65535. For example, "8080" gives 8080, while "70000" throws.
            .PortaTCP = CUShort(txtPORTA.Text)
            .DesativarICMP = chkDESATIVAR_ICMP.Checked
            .Dhcp = chkDHCP.Checked
            .Mascara = txtMASCARA.Text
            .Gateway = txtGATEWAY.Text
            .Dns = txtDNS.Text
            .ConexaoSegura = chkCONEXAO_SEGURA.Checked
            .IpConexaoSegura = txtIP_CONEXAO_SEGURA.Text
            .Criptografia = chkCRIPTOGRAFIA.Checked
            .ChaveCriptografia = txtCHAVE_CRIPTOGRAFIA.Text
            .Menu = chkMENU.Checked
            .Senha = txtSENHA.Text

            .TipoLeitora1 = CType(cboTIPO_LEITORA1.SelectedValue, ConfiguracoesLeitores)
            ' CByte of a Nothing SelectedValue gives 0, so a combo with no selection is saved as
            ' 0.
            .Sentido1 = CByte(cboSENTIDO1.SelectedValue)
            .TipoLeitora2 = CType(cboTIPO_LEITORA2.SelectedValue, ConfiguracoesLeitores)
            .Sentido2 = CByte(cboSENTIDO2.SelectedValue)
            .LeitorExterno = CType(cboLEITOR_EXTERNO.SelectedValue, ConfiguracoesLeitores)
            .SentidoLeitorExterno = CByte(cboSENTIDO_LEITOR_EXTERNO.SelectedValue)
            .TipoTeclado = CByte(cboTIPO_TECLADO.SelectedValue)
            .SentidoTeclado = CByte(cboSENTIDO_TECLADO.SelectedValue)
            .ModuloBiometrico = CByte(cboMODULO_BIOMETRICO.SelectedValue)
            .SentidoBiometrico = CByte(cboSENTIDO_BIOMETRICO.SelectedValue)
            .Tamper = CByte(cboTAMPER.SelectedValue)
            .IgnorarAmbosLadosVisitantes = chkIGNORAR_AMBOS_LADOS_VISITANTES.Checked
            .Sensor1 = CByte(cboSENSOR1.SelectedValue)
            ' CheckedIndices gives the positions of the checked items in ascending order. Exibe
            ' uses the same form to check them again.
            .ProcessosSensor1 = clstSENSOR1.CheckedIndices.Cast(Of Integer).ToArray
            .Sensor2 = CByte(cboSENSOR2.SelectedValue)
            .ProcessosSensor2 = clstSENSOR2.CheckedIndices.Cast(Of Integer).ToArray
            .Rele1 = CByte(cboRELE1.SelectedValue)
            .TempoRele1 = CByte(nudTEMPOR1.Value)
            .Rele2 = CByte(cboRELE2.SelectedValue)
            .TempoRele2 = CByte(nudTEMPOR2.Value)
            .Rele3 = CByte(cboRELE3.SelectedValue)
            .TempoRele3 = CByte(nudTEMPOR3.Value)

            .BioSensibilidade = CByte(trkBIO_SENSIBILIDADE.Value)
            .BioQualidade = CByte(trkBIO_QUALIDADE.Value)
            .BioSeguranca = CByte(trkBIO_SEGURANCA.Value)
            .BioMinQualidade = CByte(trkBIO_MIN_QUALIDADE.Value)
            .Bio1N = chkBIO_1N.Checked
            .BioAutoOn = chkBIO_AUTO_ON.Checked
            .BioExterno = radBIO_EXTERNO.Checked
            .BiometriaOnline = chkBIOMETRIA_ONLINE.Checked

            ' The Byte conversion comes first so the boxed combo value can be cast to the enum.
            .Modo = CType(CByte(cboMODO.SelectedValue), TiposValidacoes)
            .TipoGravacao = CByte(cboTIPO_GRAVACAO.SelectedValue)
            .ReportaOffline = chkREPORTA_OFFLINE.Checked
            .TimeoutOnline = CInt(nudTIMEOUT_ONLINE.Value)
            .Latencia = CInt(nudLATENCIA.Value)
            .GerenciamentoAcesso = CByte(cboGERENCIAMENTO_ACESSO.SelectedValue)
            .Master = chkMASTER.Checked
            .ControlarHorarios = chkCONTROLAR_HORARIOS.Checked
            .ControlarValidade = chkCONTROLAR_VALIDADE.Checked
            .HabilitarPass = chkHABILITAR_PASS.Checked
            .DirecaoPass = chkDIRECAO_PASS.Checked
            .TempoPass = CInt(nudTEMPO_PASS.Value)

            .Mensagens.TipoEntradaL1 = CByte(cboMEN_ENT_L1.SelectedValue)
            .Mensagens.EntradaL1 = txtMEN_ENT_L1.Text
            .Mensagens.TipoEntradaL2 = CByte(cboMEN_ENT_L2.SelectedValue)
            .Mensagens.EntradaL2 = txtMEN_ENT_L2.Text
            .Mensagens.TipoSaidaL1 = CByte(cboMEN_SAI_L1.SelectedValue)
            .Mensagens.SaidaL1 = txtMEN_SAI_L1.Text
            .Mensagens.TipoSaidaL2 = CByte(cboMEN_SAI_L2.SelectedValue)
            .Mensagens.SaidaL2 = txtMEN_SAI_L2.Text

            ' Val reads leading digits and stops at the first invalid character, and empty text
            ' gives 0. For example, "123abc" gives 123 and "12.7" rounds to 13 through CLng.
            .UltimoIndice = CLng(Val(txtULTIMOINDICE.Text))

            .CatracaInvertida = chkCatracaInvertida.Checked
            ' Like the other CByte conversions, this throws if the control allows values outside 0
            ' to 255.
            .TempoAcionamentoCatraca = CByte(nudTempoAcionamentoCatraca.Value)
            .LiberacaoCatraca = CByte(cboLiberacaoCatraca.SelectedValue)
            .TipoPlacaCatraca = CByte(cboTipoPlacaCatraca.SelectedValue)
        End With

        Return configs
    End Function

    ''' <summary>The controls that follow another: a direction needs its reader, a sensor's relays, a relay's time, passback, the secure IP.</summary>
    Private Sub HabilitaDependentes()
        ' Index 0 is the none or off option, and -1 means nothing is selected. Both disable the
        ' direction, so a direction can only be chosen for a present reader.
        cboSENTIDO1.Enabled = cboTIPO_LEITORA1.SelectedIndex > 0
        cboSENTIDO2.Enabled = cboTIPO_LEITORA2.SelectedIndex > 0
        cboSENTIDO_LEITOR_EXTERNO.Enabled = cboLEITOR_EXTERNO.SelectedIndex > 0
        cboSENTIDO_TECLADO.Enabled = cboTIPO_TECLADO.SelectedIndex > 0
        cboSENTIDO_BIOMETRICO.Enabled = cboMODULO_BIOMETRICO.SelectedIndex > 0
        clstSENSOR1.Enabled = cboSENSOR1.SelectedIndex > 0
        clstSENSOR2.Enabled = cboSENSOR2.SelectedIndex > 0
        ' Only relays 2 and 3 gate their time fields. nudTEMPOR1 stays enabled whatever cboRELE1
        ' holds.
        nudTEMPOR2.Enabled = cboRELE2.SelectedIndex > 0
        nudTEMPOR3.Enabled = cboRELE3.SelectedIndex > 0
        chkDIRECAO_PASS.Enabled = chkHABILITAR_PASS.Checked
        nudTEMPO_PASS.Enabled = chkHABILITAR_PASS.Checked
        txtIP_CONEXAO_SEGURA.Enabled = chkCONEXAO_SEGURA.Checked
        txtCHAVE_CRIPTOGRAFIA.Enabled = chkCRIPTOGRAFIA.Checked
        ' The label appears for timeouts below 2000. For example, 1500 shows it and 2000 hides it.
        lblTIMEOUTON.Visible = nudTIMEOUT_ONLINE.Value < 2000

        Dim combos = CombosSentido()
        ' i is each combo's position in CombosSentido, and the combo's SelectedIndex is passed
        ' along with it.
        For i = 0 To combos.Length - 1
            HabilitarIgnorarAmbosLadosVisitantes(combos(i).SelectedIndex, i)
        Next

        ' The slider captions are refreshed only here. Their ValueChanged events reach this method
        ' through Configuracao_Changed.
        lblBIO_SENSIBILIDADE.Text = trkBIO_SENSIBILIDADE.Value.ToString
        lblBIO_QUALIDADE.Text = trkBIO_QUALIDADE.Value.ToString
        lblBIO_SEGURANCA.Text = trkBIO_SEGURANCA.Value.ToString
        lblBIO_MIN_QUALIDADE.Text = trkBIO_MIN_QUALIDADE.Value.ToString
    End Sub

    ''' <summary>The other settings: a change is kept to be sent, and what depends on it follows.</summary>
    Private Sub Configuracao_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMSG_DISPLAY.TextChanged, nudVOLUME.ValueChanged,
            cboLAYOUT_TECLADO.SelectedIndexChanged, chkGER_INTELIGENTE.CheckedChanged, chkBEEP_TECLADO.CheckedChanged, chkARMAZENAMENTO_CICLICO.CheckedChanged,
            chkCADASTRO_AUTOMATICO.CheckedChanged, chkLEITORAS_DIGITAIS.CheckedChanged, txtIPSERVIDOR.TextChanged, txtPORTA.TextChanged,
            chkCONEXAO_SEGURA.CheckedChanged, txtIP_CONEXAO_SEGURA.TextChanged, chkCRIPTOGRAFIA.CheckedChanged, txtCHAVE_CRIPTOGRAFIA.TextChanged,
            txtSENHA.TextChanged, cboTIPO_LEITORA1.SelectedIndexChanged, cboSENTIDO1.SelectedIndexChanged, cboTIPO_LEITORA2.SelectedIndexChanged,
            cboSENTIDO2.SelectedIndexChanged, cboLEITOR_EXTERNO.SelectedIndexChanged, cboSENTIDO_LEITOR_EXTERNO.SelectedIndexChanged,
            cboTIPO_TECLADO.SelectedIndexChanged, cboSENTIDO_TECLADO.SelectedIndexChanged, cboMODULO_BIOMETRICO.SelectedIndexChanged,
            cboSENTIDO_BIOMETRICO.SelectedIndexChanged, chkIGNORAR_AMBOS_LADOS_VISITANTES.CheckedChanged, cboSENSOR1.SelectedIndexChanged,
            clstSENSOR1.ItemCheck, cboSENSOR2.SelectedIndexChanged, clstSENSOR2.ItemCheck, cboRELE1.SelectedIndexChanged, nudTEMPOR1.ValueChanged,
            cboRELE2.SelectedIndexChanged, nudTEMPOR2.ValueChanged, cboRELE3.SelectedIndexChanged, nudTEMPOR3.ValueChanged,
            trkBIO_SENSIBILIDADE.ValueChanged, trkBIO_QUALIDADE.ValueChanged, trkBIO_SEGURANCA.ValueChanged, trkBIO_MIN_QUALIDADE.ValueChanged,
            chkBIO_1N.CheckedChanged, chkBIO_AUTO_ON.CheckedChanged, radBIO_EXTERNO.CheckedChanged, cboMODO.SelectedIndexChanged,
            cboTIPO_GRAVACAO.SelectedIndexChanged, chkREPORTA_OFFLINE.CheckedChanged, nudTIMEOUT_ONLINE.ValueChanged, nudLATENCIA.ValueChanged,
            cboGERENCIAMENTO_ACESSO.SelectedIndexChanged, chkMASTER.CheckedChanged, chkCONTROLAR_HORARIOS.CheckedChanged,
            chkCONTROLAR_VALIDADE.CheckedChanged, chkHABILITAR_PASS.CheckedChanged, chkDIRECAO_PASS.CheckedChanged, nudTEMPO_PASS.ValueChanged,
            txtMEN_ENT_L1.TextChanged, txtMEN_ENT_L2.TextChanged, txtMEN_SAI_L1.TextChanged, txtMEN_SAI_L2.TextChanged
        ' Every change recomputes all dependent controls, not just those tied to the control that
        ' raised the event.
        HabilitaDependentes()
        ' Any edit, including values set while ExibeConfiguracoes runs, marks the data as changed.
        ' The Load handler clears the flag afterwards.
        alterou_dados = True
    End Sub

    Private Sub btnBIO_PADRAO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBIO_PADRAO.Click
        ' These values bypass Exibe, so each must lie within its TrackBar's range or setting Value
        ' throws. Each change also goes through Configuracao_Changed, which updates the captions
        ' and marks the data as changed.
        trkBIO_SENSIBILIDADE.Value = 55
        trkBIO_QUALIDADE.Value = 49
        trkBIO_SEGURANCA.Value = 54
        trkBIO_MIN_QUALIDADE.Value = 70
    End Sub

    Private Sub btnFECHAR_AVISO_PRIMEIRA_VEZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR_AVISO_PRIMEIRA_VEZ.Click
        ' Hiding the notice does not load anything, so the controls keep their defaults.
        pnlAVISO_PRIMEIRA_VEZ.Visible = False
    End Sub

End Class
