' Switches a settings screen between option panels and writes the edited settings back through
' DLLSessao. Picking an item in lstOPCOES hides the panels and shows the one whose number matches
' the item's value. EnviarDados saves most options as key/value pairs with DLLSessao.SalvarConfig,
' and saves a few groups as whole records through Pessoas, ConfigTelasPessoas, AvisosVencimento
' and BiometriaGalnelia. Small handlers keep the inputs consistent with what EnviarDados expects:
' they reset numeric boxes to "0" and enable or disable dependent controls. The class also relies
' on objH7X, dtConfigTelasClassif and DLLSessao, which are declared outside this file.
Imports Galnelia.Comum
Imports Galnelia.Clube
Imports Galnelia.ControlsNet
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports DiagramNet

Partial Public Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

    Private Sub lstOPCOES_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstOPCOES.SelectedIndexChanged
        ' Any non-Nothing Tag on the list turns this handler off, so panels do not change until
        ' the Tag is cleared again.
        If Me.lstOPCOES.Tag IsNot Nothing Then Exit Sub

        ' All panels are hidden first, so at most one is visible when the Select Case ends. A
        ' value outside 0 to 18 leaves every panel hidden.
        Me.pnlPASTAS_SISTEMA.Visible = False
        Me.pnlGERAIS.Visible = False
        Me.pnlCOM_ONLINE.Visible = False
        Me.pnlHENRY7X.Visible = False
        Me.pnlFILTROS_PESSOAS.Visible = False
        Me.pnlDVR.Visible = False
        Me.pnlEMAIL.Visible = False
        Me.pnlPADROES_CADASTROS.Visible = False
        Me.pnlGER_TAREFAS.Visible = False
        Me.pnlHUMAM_SMS.Visible = False
        Me.pnlTELAS_PESSOAS.Visible = False
        Me.pnlRENOMEAR_CAMPOS.Visible = False
        Me.pnlTECNIBRA.Visible = False
        Me.pnlTRIX.Visible = False
        Me.pnlVIRDI.Visible = False
        Me.pnlVISUALIZADOR_ACESSOS.Visible = False
        Me.pnlBIOMETRIA_GALNELIA.Visible = False
        ' The ANVIZ panel is moved to (168, 12) on every selection, so it always sits at that spot
        ' whatever its designer position is.
        Me.pnlANVIZ.Location = New Point(168, 12)
        Me.pnlANVIZ.Visible = False
        Me.pnlRECIBOS.Visible = False

        ' SelectedValue must convert to text that parses as an Integer. A Nothing value or
        ' non-numeric text throws here, before any panel is shown.
        Select Case Integer.Parse(Me.lstOPCOES.SelectedValue.ToString)

            Case 0 'OPÇÕES GERAIS
                Me.pnlGERAIS.Visible = True
            Case 1 'PASTAS DO SISTEMA
                Me.pnlPASTAS_SISTEMA.Visible = True
            Case 2 'COMUNICAÇÃO COM ONLINE
                Me.pnlCOM_ONLINE.Visible = True
                ' The message handler is called directly, with Nothing arguments that it never
                ' reads. This loads the stored text for the current message type each time the
                ' panel opens.
                Me.cboTIPO_MSG_SelectedIndexChanged(Nothing, Nothing)
            Case 3 'HENRY 7X
                Me.pnlHENRY7X.Visible = True
            Case 4 'FILTROS PESSOAS
                Me.pnlFILTROS_PESSOAS.Visible = True
            Case 5 'DVR
                Me.pnlDVR.Visible = True
            Case 6 'EMAIL
                Me.pnlEMAIL.Visible = True
            Case 7 'PADROES_CADASTROS
                Me.pnlPADROES_CADASTROS.Visible = True
            Case 8 'GERENCIADOR DE TAREFA
                Me.pnlGER_TAREFAS.Visible = True
            Case 9 'HUMAM
                Me.pnlHUMAM_SMS.Visible = True
            Case 10 'CONFIG. TELAS DE PESSOAS
                Me.pnlTELAS_PESSOAS.Visible = True
            Case 11 'RENOMEACAO DE CAMPOS
                Me.pnlRENOMEAR_CAMPOS.Visible = True
            Case 12 'TECNIBRA
                Me.pnlTECNIBRA.Visible = True
            Case 13 'TRIX
                Me.pnlTRIX.Visible = True
            Case 14 'VIRDI
                Me.pnlVIRDI.Visible = True
            Case 15 'VISUALIZADOR DE ACESSOS
                Me.pnlVISUALIZADOR_ACESSOS.Visible = True
            Case 16 'BIOMETRIA GALNELIA
                Me.pnlBIOMETRIA_GALNELIA.Visible = True
            Case 17 'ANVIZ
                Me.pnlANVIZ.Visible = True
            Case 18 'RECIBOS
                Me.pnlRECIBOS.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' The selected value of cboTIPO_MSG is itself the configuration key, and btnSALVAR_MSG writes
    ''' back to that same key. The Items.Count check skips the read when the combo has no entries.
    ''' </summary>
    Private Sub cboTIPO_MSG_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTIPO_MSG.SelectedIndexChanged
        If Me.cboTIPO_MSG.Items.Count > 0 Then
            Dim val As String = DLLSessao.LerConfig(Me.cboTIPO_MSG.SelectedValue.ToString)
            Me.txtMENSAGEM.Text = DLLSessao.LerConfig(Me.cboTIPO_MSG.SelectedValue.ToString)
        End If
    End Sub

    Private Sub btnSALVAR_MSG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSALVAR_MSG.Click
        Cursor.Current = Cursors.WaitCursor
        ' The value is written under the key that cboTIPO_MSG_SelectedIndexChanged reads, so
        ' switching types and back shows the saved text. The wait cursor is shown only while the
        ' write runs.
        DLLSessao.SalvarConfig(Me.cboTIPO_MSG.SelectedValue.ToString, Me.txtMENSAGEM.Text)
        Cursor.Current = Cursors.Default

    End Sub

#Region "HENRY7X"
    Private Sub lnkH7X_REGISTRAR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkH7X_REGISTRAR.LinkClicked
        ' AndAlso keeps RegistrarBiometriaOnline from being called when objH7X is Nothing, and in
        ' that case nothing is shown. The error message appears only when the call returns False.
        If Not Me.objH7X Is Nothing AndAlso Not Me.objH7X.RegistrarBiometriaOnline Then
            MsgBox("Arquivo de registro não encontrado", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Non-numeric text is replaced with "0" when the box loses focus, so the Henry7x keys saved by
    ''' EnviarDados hold numeric text. IsNumeric also accepts values such as "1.5" or "-3", and
    ''' those are kept as typed.
    ''' </summary>
    Private Sub txtNIVEL_SEGURANCA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNIVEL_SEGURANCA.LostFocus
        If Not IsNumeric(Me.txtNIVEL_SEGURANCA.Text) Then Me.txtNIVEL_SEGURANCA.Text = "0"
    End Sub

    Private Sub txtTEMPO_PESQUISA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTEMPO_PESQUISA.LostFocus
        If Not IsNumeric(Me.txtTEMPO_PESQUISA.Text) Then Me.txtTEMPO_PESQUISA.Text = "0"
    End Sub

    Private Sub txtQUALIDADE_MIN_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQUALIDADE_MIN.LostFocus
        If Not IsNumeric(Me.txtQUALIDADE_MIN.Text) Then Me.txtQUALIDADE_MIN.Text = "0"
    End Sub

    Private Sub txtMINIMO_CAPTURA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMINIMO_CAPTURA.LostFocus
        If Not IsNumeric(Me.txtMINIMO_CAPTURA.Text) Then Me.txtMINIMO_CAPTURA.Text = "0"
    End Sub

#End Region

#Region "DVR"


    ''' <summary>
    ''' When DVR is turned off, photo capture is also cleared and disabled. This way
    ''' DVR_Capturar_Foto is saved as False whenever DVR integration is off.
    ''' </summary>
    Private Sub chkUSAR_DVR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUSAR_DVR.CheckedChanged
        If Me.chkUSAR_DVR.Checked = True Then
            Me.chkDVR_CAPTURA_FOTOS.Enabled = True
        Else
            Me.chkDVR_CAPTURA_FOTOS.Checked = False
            Me.chkDVR_CAPTURA_FOTOS.Enabled = False
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Saving runs in a fixed order. First come the plain key writes, then the filter menu refresh,
    ''' then the structured records for person defaults, screen colours, expiry warnings and
    ''' biometrics. The wait cursor is set at the start and reset at the end.
    ''' </summary>
    Private Sub EnviarDados()
        Cursor.Current = Cursors.WaitCursor

        ''PASTAS
        DLLSessao.SalvarConfig("PastaFotos", Me.txtPASTA_FOTOS.Text)
        DLLSessao.SalvarConfig("PastaDigitais", Me.txtPASTA_DIGITAIS.Text)

        'OPÇÕES GERAIS
        DLLSessao.SalvarConfig("NIdentificadorAutomatico", Me.chkIDENT_AUTO.Checked.ToString)
        DLLSessao.SalvarConfig("UsarControleVeiculos", Me.chkATIVAR_ESTACIONAMENTO.Checked.ToString)
        DLLSessao.SalvarConfig("OcultarMaster", Me.chkOCULTAR_MASTER.Checked.ToString)

        'SALVA IMAGEM NO BANCO 
        DLLSessao.SalvarConfig("SalvarImagensNoBancoDeDados", Me.chkSALVAR_IMAGEM_BD.Checked.ToString)

        DLLSessao.SalvarConfig("Gravar_Aviso_Bloq_Extra", Me.chkGRAVAR_AVISO_PESSOAS_BLOQ_EXTRAS.Checked.ToString)

        'NUMEROS NÃO REUTILIZADOS DE PESSOAS DESLIGADAS
        DLLSessao.SalvarConfig("ManterNumerosPessoasDeligadas", Me.chkMANTER_NUMEROS_PESSOAS_DESLIGADAS.Checked.ToString)

        DLLSessao.SalvarConfig("DesativarFormatoCnpj", Me.chkDESATIVAR_FORMATO_CNPJ.Checked.ToString)

        DLLSessao.SalvarConfig("UsarMascaraNIdentificador", Me.chkUsarMascaraNIdentificador.Checked.ToString)

        'CAMPOS ESPECIAIS
        DLLSessao.SalvarConfig("Config_Especial", Me.txtESPECIAL.Text)

        'FILTROS DE CADASTRO
        DLLSessao.SalvarConfig("Nome_Filtro1", Me.txtFILTRO1_SINGULAR.Text)
        DLLSessao.SalvarConfig("Nome_Filtro1_Plural", Me.txtFILTRO1_PLURAL.Text)
        DLLSessao.SalvarConfig("Nome_Filtro2", Me.txtFILTRO2_SINGULAR.Text)
        DLLSessao.SalvarConfig("Nome_Filtro2_Plural", Me.txtFILTRO2_PLURAL.Text)
        DLLSessao.SalvarConfig("Nome_Filtro3", Me.txtFILTRO3_SINGULAR.Text)
        DLLSessao.SalvarConfig("Nome_Filtro3_Plural", Me.txtFILTRO3_PLURAL.Text)
        DLLSessao.SalvarConfig("Nome_Filtro4", Me.txtFILTRO4_SINGULAR.Text)
        DLLSessao.SalvarConfig("Nome_Filtro4_Plural", Me.txtFILTRO4_PLURAL.Text)
        DLLSessao.SalvarConfig("Nome_Filtro5", Me.txtFILTRO5_SINGULAR.Text)
        DLLSessao.SalvarConfig("Nome_Filtro5_Plural", Me.txtFILTRO5_PLURAL.Text)

        ' This runs only after all ten Nome_Filtro keys have been written.
        frmPRINCIPAL.ArrumaMenusFiltros()

        'HENRY7X
        DLLSessao.SalvarConfig("Henry7x_Nivel_Seguranca", Me.txtNIVEL_SEGURANCA.Text)
        DLLSessao.SalvarConfig("Henry7x_Tempo_Pesquisa", Me.txtTEMPO_PESQUISA.Text)
        DLLSessao.SalvarConfig("Henry7x_Qualidade_Minima", Me.txtQUALIDADE_MIN.Text)
        DLLSessao.SalvarConfig("Henry7x_Minimo_Captura", Me.txtMINIMO_CAPTURA.Text)
        DLLSessao.SalvarConfig("Henry7x_Detectar_Centro_Dedo", Me.chkDETECTAR_CENTRO.Checked.ToString)
        DLLSessao.SalvarConfig("Henry7x_Usa_Leitora_Mesa_Mifare", Me.chkMIFARE_MESA.Checked.ToString)

        DLLSessao.SalvarConfig("Desativar_Provisorio", Me.chkDESATIVAR_PROVISORIO.Checked.ToString)

        'HUMAM SMS
        DLLSessao.SalvarConfig("HumamSMSConta", Me.txtSMS_CONTA.Text)
        DLLSessao.SalvarConfig("HumamSMSSenha", Me.txtSMS_SENHA.Text)
        DLLSessao.SalvarConfig("HumamSMSDDDPadrao", Me.txtDDD.Text)

        ' These objects are declared here but used further down. valor receives the TryParse
        ' result for the digit count.
        Dim objSecBio As New BiometriaGalnelia(DLLSessao)
        Dim configBio As New BiometriaGalnelia.ConfiguracaoGeral
        Dim objAvisos As AvisosVencimento
        Dim objConfigTelas As ConfigTelasPessoas
        Dim tmpConfig As AvisosVencimento.stuCONFIG_AVISOS
        Dim valor As Integer
        'DVR
        If Me.chkUSAR_DVR.Checked Then
            ' DVR integration is stored as "0" when enabled and as an empty string when disabled.
            DLLSessao.SalvarConfig("IntegracaoDRV_Sistema", "0")
        Else
            DLLSessao.SalvarConfig("IntegracaoDRV_Sistema", "")
        End If

        'EMAIL
        DLLSessao.SalvarConfig("Email_Endereco_Origem", Me.txtEMAIL_ORIGEM.Text)
        DLLSessao.SalvarConfig("Email_Servidor_SMTP", Me.txtEMAIL_SMTP.Text)
        DLLSessao.SalvarConfig("Email_Credencial_Usuario", Me.txtEMAIL_USUARIO.Text)
        DLLSessao.SalvarConfig("Email_Credencial_Senha", Me.txtEMAIL_SENHA.Text)

        ' The stored flag is the inverse of the checkbox: checked means automatic, so
        ' IPServidor_Manualmente is False. IPServidorOnline is written only in manual mode, so in
        ' automatic mode the previous address is left as it was.
        DLLSessao.SalvarConfig("IPServidor_Manualmente", Not Me.chkIP_SERVIDOR_ONLINE.Checked)
        If Not Me.chkIP_SERVIDOR_ONLINE.Checked Then
            DLLSessao.SalvarConfig("IPServidorOnline", Me.txtIP_SERVIDOR_ONLINE.Text)
        End If

        DLLSessao.SalvarConfig("DVR_Capturar_Foto", Me.chkDVR_CAPTURA_FOTOS.Checked.ToString)


        ''GERADOR DE NUMERO DE IDENTIFICADOR

        DLLSessao.SalvarConfig("SugestaoNIdentificador", Me.chkHABILITAR_SUGESTAO.Checked.ToString)
        DLLSessao.SalvarConfig("ExibirNFolhaDisplay", Me.chkEXIBIR_NFOLHA_DISPLAY.Checked.ToString)

        ' The digit count is saved only when the option is checked and the text parses. For
        ' example, " 06" parses to 6 and is stored as "6". Unchecked, or text such as "abc",
        ' stores an empty string.
        If Me.chkSUGESTAO_N_DIGITOS.Checked AndAlso Integer.TryParse(Me.txtSUGESTAO_N_DIGITOS.Text, valor) Then
            DLLSessao.SalvarConfig("Sugestao_Quantidade_Digitos", valor.ToString)
        Else
            DLLSessao.SalvarConfig("Sugestao_Quantidade_Digitos", "")
        End If

        DLLSessao.SalvarConfig("Sugestao_Copiar_N_Folha", Me.chkSUGESTAO_COPIAR_N_FOLHA.Checked.ToString)

        'PADROES DE PESSOAS
        DLLSessao.SalvarConfig("Padroes_Pessoas", Me.chkPessoas_Padroes.Checked.ToString)
        ' The flag is always saved. The default record is rewritten only when it is checked, so
        ' unchecking keeps the old defaults stored.
        If Me.chkPessoas_Padroes.Checked Then
            Dim objPessoas As New Comum.Pessoas(DLLSessao)
            Dim tmpPadrao As New Comum.Pessoas.stuPESSOA_PADRAO

            ' Horario and Nivel start at 1. They take the combo values only for the Ativo state
            ' with a selection, so an Inativo default with a schedule selected still saves
            ' HorarioID 1.
            tmpPadrao.HorarioID = 1
            tmpPadrao.NivelID = 1
            tmpPadrao.ClassificacaoID = CInt(Me.cboCLASSIF.SelectedValue)
            tmpPadrao.EmpresaID = CInt(Me.cboEMPRESA.SelectedValue)

            ' The combo index maps to the state enum by position. An index of -1 leaves Estado at
            ' the structure's default value.
            Select Case Me.cboESTADO.SelectedIndex
                Case 0 : tmpPadrao.Estado = TipoEstadoPessoa.Ativo
                Case 1 : tmpPadrao.Estado = TipoEstadoPessoa.ProximoInativar
                Case 2 : tmpPadrao.Estado = TipoEstadoPessoa.Inativo
                Case 3 : tmpPadrao.Estado = TipoEstadoPessoa.Desligado
            End Select

            ' This check follows the state mapping above, so it sees the state just chosen.
            If tmpPadrao.Estado = TipoEstadoPessoa.Ativo Then
                If Me.cboHORARIO.SelectedIndex <> -1 Then tmpPadrao.HorarioID = CInt(Me.cboHORARIO.SelectedValue)
                If Me.cboNIVEL.SelectedIndex <> -1 Then tmpPadrao.NivelID = CInt(Me.cboNIVEL.SelectedValue)
            End If

            tmpPadrao.Master = Me.chkMASTER.Checked
            tmpPadrao.Obs = Me.txtOBS.Text

            tmpPadrao.SemDigital = Me.chkN_DIGITAL.Checked

            ' An invalid date stores Nothing, which is Date.MinValue for a Date field. The hour
            ' fields below are stored as raw text, and are set only when the text is a valid date
            ' or time.
            If IsDate(Me.mskDATA_INI.Text) Then tmpPadrao.ValidadeDataIni = CDate(Me.mskDATA_INI.Text) Else tmpPadrao.ValidadeDataIni = Nothing
            If IsDate(Me.mskDATA_FIM.Text) Then tmpPadrao.ValidadeDataFim = CDate(Me.mskDATA_FIM.Text) Else tmpPadrao.ValidadeDataFim = Nothing
            If IsDate(Me.mskHORA_INI.Text) Then tmpPadrao.ValidadeHoraIni = Me.mskHORA_INI.Text
            If IsDate(Me.mskHORA_FIM.Text) Then tmpPadrao.ValidadeHoraFim = Me.mskHORA_FIM.Text

            objPessoas.SalvarPadroes(tmpPadrao)
        End If

        'TELAS DE DADOS DAS PESSOAS
        objConfigTelas = New ConfigTelasPessoas(DLLSessao)
        ' Every stored screen configuration is deleted first, then each row of
        ' dtConfigTelasClassif is inserted again. The table therefore fully replaces the stored
        ' set, and an empty table leaves none.
        objConfigTelas.ApagaConfigTela()
        For Each drwLinha As DataRow In Me.dtConfigTelasClassif.Rows
            Dim tmpConfigTela As New ConfigTelasPessoas.stuConfigTela
            tmpConfigTela.ClassificacaoID = CInt(drwLinha.Item("classificacao_id"))
            ' The colour column holds a packed ARGB integer. For example, -1 becomes opaque white.
            tmpConfigTela.CorFundoTela = Color.FromArgb(CInt(drwLinha.Item("cor_fundo_tela")))
            tmpConfigTela.BloqueiaFiltro1 = CBool(drwLinha.Item("bloqueia_filtro1"))
            tmpConfigTela.BloqueiaFiltro2 = CBool(drwLinha.Item("bloqueia_filtro2"))
            tmpConfigTela.BloqueiaFiltro3 = CBool(drwLinha.Item("bloqueia_filtro3"))
            tmpConfigTela.BloqueiaFiltro4 = CBool(drwLinha.Item("bloqueia_filtro4"))
            tmpConfigTela.BloqueiaFiltro5 = CBool(drwLinha.Item("bloqueia_filtro5"))

            objConfigTelas.IncluirConfigTela(tmpConfigTela)
        Next

        ''MUDANÇAS DIVERSOS
        DLLSessao.SalvarConfig("CONFIG_Nome_Pessoas_NIdentificador", Me.txtNOME_PESSOAS_N_IDENTIFICADOR.Text)
        DLLSessao.SalvarConfig("CONFIG_Nome_Pessoas_NFolha", Me.txtNOME_PESSOAS_MATRICULA.Text)
        DLLSessao.SalvarConfig("CONFIG_Nome_Pessoas_NProvisorio", Me.txtNOME_PESSOAS_N_PROVISORIO.Text)

        'SSL
        DLLSessao.SalvarConfig("Email_Usar_SSL", Me.chkSSL.Checked.ToString)

        'PORTA SMTP
        DLLSessao.SalvarConfig("Email_Porta_SMTP", Me.txtPORTA_SMTP.Text)

        ' The expiry-warning settings are built into one record and saved in a single call.
        objAvisos = New AvisosVencimento(DLLSessao)
        tmpConfig = New AvisosVencimento.stuCONFIG_AVISOS

        If Me.chkEXIBIR_AVISO_VENCIMENTO_ANTES.Checked Then
            ' TryParse writes straight into the record field. A failed parse sets 0, which is the
            ' same as leaving the option unchecked. For example, "7" becomes 7 and "x" becomes 0.
            Integer.TryParse(Me.txtAVISO_VENCIMENTO_ANTES_DIAS.Text, tmpConfig.ExibirDiasAntesVencimento)
        Else
            tmpConfig.ExibirDiasAntesVencimento = 0
        End If

        ' An unchecked specific message is saved as an empty string, not left at its previous
        ' value.
        If Me.chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Checked Then
            tmpConfig.MsgAntesVencimento = Me.txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Text
        Else
            tmpConfig.MsgAntesVencimento = ""
        End If

        If Me.chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.Checked Then
            tmpConfig.ExibirDentroTolerancia = True
        Else
            tmpConfig.ExibirDentroTolerancia = False
        End If

        If Me.chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Checked Then
            tmpConfig.MsgDentroTolerancia = Me.txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Text
        Else
            tmpConfig.MsgDentroTolerancia = ""
        End If

        tmpConfig.NaoExibirDependentes = Me.chkNAO_EXIBIR_AVISO_VENCIMENTO_DEPENDENTES.Checked

        objAvisos.SalvarConfigAvisosVencimento(tmpConfig)

        'TECNIBRA
        DLLSessao.SalvarConfig("IHM_Qualidade_Minima", Me.nudTEC_QUALIDADE_MINIMA.Value.ToString)
        DLLSessao.SalvarConfig("IHM_Minimo_Cadastro", Me.nudTEC_MINIMO_CAPTURA.Value.ToString)
        DLLSessao.SalvarConfig("IHM_Nivel_Seguranca", Me.nudTEC_NIVEL_SEGURANCA.Value.ToString)
        DLLSessao.SalvarConfig("IHM_Timeout_Identificacao", Me.nudTEC_TIMEOUT_IDENTIFICACAO.Value.ToString)

        'TRIX
        DLLSessao.SalvarConfig("TRIX_Qualidade_Minima", Me.nudTRIX_QUALIDADE_MINIMA.Value.ToString)
        DLLSessao.SalvarConfig("TRIX_Minimo_Captura", Me.nudTRIX_MINIMO_CAPTURA.Value.ToString)
        DLLSessao.SalvarConfig("TRIX_Detectar_Centro_Dedo", Me.chkTRIX_DETECTAR_CENTRO_DEDO.Checked.ToString)

        'VIRDI
        DLLSessao.SalvarConfig("Virdi_Nivel_Seguranca", Me.nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Value.ToString)
        DLLSessao.SalvarConfig("Virdi_Minimo_Captura", Me.nudVIRDI_MINIMO_CAPTURA.Value.ToString)

        'VISUALIZADOR DE ACESSOS
        If Me.chkPERMITEVISUALIZAR.Checked Then
            ' The selected equipment's value enables viewer access, and an empty string disables
            ' it. With the option checked, a Nothing SelectedValue would throw on ToString.
            DLLSessao.SalvarConfig("Permitir_Acessos_Via_Visualizador", Me.cboEQUIPAMENTOS.SelectedValue.ToString)
        Else

            DLLSessao.SalvarConfig("Permitir_Acessos_Via_Visualizador", "")
        End If

        'ANVIZ
        DLLSessao.SalvarConfig("Anviz_Minimo_Captura", Me.nudANVIZ_MIN_DIGITAIS.Value.ToString)

        'N_IDENTIFICADOR X N_PROVISORIO
        DLLSessao.SalvarConfig("BloquearAcessoNIdentificadorQuandoTiverNProvisorio", Me.chkBLOQUEAR_N_IDENTIFICADOR_N_PROVISORIO.Checked.ToString)

        'RECIBOS
        DLLSessao.SalvarConfig("CampoIdentificadorRecibo", Me.cboIDENTRECIBO.SelectedIndex.ToString)
        ' These three recibo flags, and IPServidor_Manualmente above, are passed as Boolean values
        ' rather than through ToString like the other checkboxes.
        DLLSessao.SalvarConfig("CampoOcultarDadosEmpresa", Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.Checked)
        DLLSessao.SalvarConfig("CampoOcultarNumeros", Me.chkRECIBO_OCULTAR_NUMERO.Checked)
        DLLSessao.SalvarConfig("CampoIncluirObservacao", Me.chkRECIBO_INCLUIR_OBS.Checked)

        'MODELO IMPRESSORA
        DLLSessao.SalvarConfig("ModeloImpressora", Me.cboMODELOIMPRESSORA.SelectedIndex)

        'COMANDO DE CORTE
        DLLSessao.SalvarConfig("ComandoCorteCustomizado", Me.txtCOMANDOCORTE.Text)


        'BIOMETRIA GALNELIA 
        configBio.QualidadeMinima = CType(Me.cboSECBIO_QUALIDADE_MINIMA.SelectedValue, BiometriaGalnelia.QualidadeBiometria)
        ' Convert.ToByte rounds decimal values, with ties going to the even number. It throws
        ' OverflowException for values above 255 or below 0.
        configBio.MinimoCapturaDigitais = Convert.ToByte(Me.nudSECBIO_MINIMO_CAPTURAS.Value)
        configBio.DesativarConferencia = Me.chkSECBIO_DESATIVAR_CONFERENCIA.Checked
        configBio.Tolerancia = Convert.ToByte(Me.nudSECBIO_TOLERANCIA.Value)
        configBio.RotacaoMaxima = Convert.ToByte(Me.nudSECBIO_ROTACAO_MAXIMA.Value)
        configBio.ChaveLicenca = Me.txtSECBIO_CHAVELICENCA.Text

        ' The biometrics settings are saved last, as one structure built from the six controls
        ' above.
        objSecBio.SalvarConfiguracaoGeral(configBio)

        '----------------------------------------------------------------------------------
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub chkIP_SERVIDOR_ONLINE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIP_SERVIDOR_ONLINE.CheckedChanged
        ' The comparison is evaluated before the assignment, so Enabled is the opposite of
        ' Checked. The address box can be edited only in manual mode, which matches the
        ' conditional write in EnviarDados.
        Me.txtIP_SERVIDOR_ONLINE.Enabled = Me.chkIP_SERVIDOR_ONLINE.Checked = False
    End Sub

End Class
