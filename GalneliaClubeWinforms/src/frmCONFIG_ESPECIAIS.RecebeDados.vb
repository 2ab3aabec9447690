Imports Galnelia.Comum

Partial Public Class frmCONFIG_ESPECIAIS

    ''' <summary>
    ''' Puts on the screen every setting EnviarDados saves (the configs keys, the person defaults, the
    ''' screens per classification, the expiry notices and the Galnelia reader), so that Concluir saves
    ''' back what was stored. A check box is set before the fields its handler enables or clears.
    ''' </summary>
    Private Sub RecebeDados()
        ' Every helper below reads through Ler, so each use is a fresh LerConfig call for that
        ' key; Numero and Indice each call it twice.
        Dim Ler = Function(Chave As String) DLLSessao.LerConfig(Chave)
        ' A box is checked only when the stored text equals "True" exactly; any other stored text
        ' leaves it unchecked.
        Dim Marcado = Function(Chave As String) DLLSessao.LerConfig(Chave) = "True"
        ' Numero leaves the control at its current value when the stored text is not numeric. A
        ' numeric value outside the control's Minimum to Maximum range makes the Value setter
        ' throw ArgumentOutOfRangeException.
        Dim Numero = Sub(Campo As NumericUpDown, Chave As String)
                         If IsNumeric(Ler(Chave)) Then Campo.Value = CDec(Ler(Chave))
                     End Sub
        ' A non-numeric value becomes -1, which clears the combo's selection. For example, a
        ' stored "2" selects the third item, while a missing or non-numeric value shows no
        ' selection.
        Dim Indice = Function(Chave As String) If(IsNumeric(Ler(Chave)), CInt(Ler(Chave)), -1)

        'PASTAS
        txtPASTA_FOTOS.Text = Ler("PastaFotos")
        txtPASTA_DIGITAIS.Text = Ler("PastaDigitais")

        'OPÇÕES GERAIS
        chkIDENT_AUTO.Checked = Marcado("NIdentificadorAutomatico")
        chkATIVAR_ESTACIONAMENTO.Checked = Marcado("UsarControleVeiculos")
        chkOCULTAR_MASTER.Checked = Marcado("OcultarMaster")
        chkSALVAR_IMAGEM_BD.Checked = Marcado("SalvarImagensNoBancoDeDados")
        chkGRAVAR_AVISO_PESSOAS_BLOQ_EXTRAS.Checked = Marcado("Gravar_Aviso_Bloq_Extra")
        chkMANTER_NUMEROS_PESSOAS_DESLIGADAS.Checked = Marcado("ManterNumerosPessoasDeligadas")
        chkDESATIVAR_FORMATO_CNPJ.Checked = Marcado("DesativarFormatoCnpj")
        chkUsarMascaraNIdentificador.Checked = Marcado("UsarMascaraNIdentificador")
        txtESPECIAL.Text = Ler("Config_Especial")
        chkDESATIVAR_PROVISORIO.Checked = Marcado("Desativar_Provisorio")
        chkBLOQUEAR_N_IDENTIFICADOR_N_PROVISORIO.Checked = Marcado("BloquearAcessoNIdentificadorQuandoTiverNProvisorio")
        chkHABILITAR_SUGESTAO.Checked = Marcado("SugestaoNIdentificador")
        chkEXIBIR_NFOLHA_DISPLAY.Checked = Marcado("ExibirNFolhaDisplay")
        ' This box is checked whenever the key holds any text at all. The text box then shows that
        ' same text unchanged.
        chkSUGESTAO_N_DIGITOS.Checked = Ler("Sugestao_Quantidade_Digitos") <> ""
        txtSUGESTAO_N_DIGITOS.Text = Ler("Sugestao_Quantidade_Digitos")
        chkSUGESTAO_COPIAR_N_FOLHA.Checked = Marcado("Sugestao_Copiar_N_Folha")

        'FILTROS DE CADASTRO
        txtFILTRO1_SINGULAR.Text = Ler("Nome_Filtro1")
        txtFILTRO1_PLURAL.Text = Ler("Nome_Filtro1_Plural")
        txtFILTRO2_SINGULAR.Text = Ler("Nome_Filtro2")
        txtFILTRO2_PLURAL.Text = Ler("Nome_Filtro2_Plural")
        txtFILTRO3_SINGULAR.Text = Ler("Nome_Filtro3")
        txtFILTRO3_PLURAL.Text = Ler("Nome_Filtro3_Plural")
        txtFILTRO4_SINGULAR.Text = Ler("Nome_Filtro4")
        txtFILTRO4_PLURAL.Text = Ler("Nome_Filtro4_Plural")
        txtFILTRO5_SINGULAR.Text = Ler("Nome_Filtro5")
        txtFILTRO5_PLURAL.Text = Ler("Nome_Filtro5_Plural")

        'HENRY7X
        txtNIVEL_SEGURANCA.Text = Ler("Henry7x_Nivel_Seguranca")
        txtTEMPO_PESQUISA.Text = Ler("Henry7x_Tempo_Pesquisa")
        txtQUALIDADE_MIN.Text = Ler("Henry7x_Qualidade_Minima")
        txtMINIMO_CAPTURA.Text = Ler("Henry7x_Minimo_Captura")
        chkDETECTAR_CENTRO.Checked = Marcado("Henry7x_Detectar_Centro_Dedo")
        chkMIFARE_MESA.Checked = Marcado("Henry7x_Usa_Leitora_Mesa_Mifare")
        ' The Henry7x object is built only when tem_henry7x8x is set; otherwise objH7X keeps
        ' whatever it already held.
        If tem_henry7x8x Then objH7X = New Henry7x(DLLSessao)

        'HUMAM SMS
        txtSMS_CONTA.Text = Ler("HumamSMSConta")
        txtSMS_SENHA.Text = Ler("HumamSMSSenha")
        txtDDD.Text = Ler("HumamSMSDDDPadrao")

        'DVR
        chkUSAR_DVR.Checked = Ler("IntegracaoDRV_Sistema") <> ""
        chkDVR_CAPTURA_FOTOS.Checked = Marcado("DVR_Capturar_Foto")

        'EMAIL
        txtEMAIL_ORIGEM.Text = Ler("Email_Endereco_Origem")
        txtEMAIL_SMTP.Text = Ler("Email_Servidor_SMTP")
        txtEMAIL_USUARIO.Text = Ler("Email_Credencial_Usuario")
        txtEMAIL_SENHA.Text = Ler("Email_Credencial_Senha")
        chkSSL.Checked = Marcado("Email_Usar_SSL")
        txtPORTA_SMTP.Text = Ler("Email_Porta_SMTP")

        'SERVIDOR ONLINE
        chkIP_SERVIDOR_ONLINE.Checked = Not Marcado("IPServidor_Manualmente")
        txtIP_SERVIDOR_ONLINE.Text = Ler("IPServidorOnline")

        ''MUDANÇAS DIVERSOS
        txtNOME_PESSOAS_N_IDENTIFICADOR.Text = Ler("CONFIG_Nome_Pessoas_NIdentificador")
        txtNOME_PESSOAS_MATRICULA.Text = Ler("CONFIG_Nome_Pessoas_NFolha")
        txtNOME_PESSOAS_N_PROVISORIO.Text = Ler("CONFIG_Nome_Pessoas_NProvisorio")

        'TECNIBRA, TRIX, VIRDI, ANVIZ
        Numero(nudTEC_QUALIDADE_MINIMA, "IHM_Qualidade_Minima")
        Numero(nudTEC_MINIMO_CAPTURA, "IHM_Minimo_Cadastro")
        Numero(nudTEC_NIVEL_SEGURANCA, "IHM_Nivel_Seguranca")
        Numero(nudTEC_TIMEOUT_IDENTIFICACAO, "IHM_Timeout_Identificacao")
        Numero(nudTRIX_QUALIDADE_MINIMA, "TRIX_Qualidade_Minima")
        Numero(nudTRIX_MINIMO_CAPTURA, "TRIX_Minimo_Captura")
        chkTRIX_DETECTAR_CENTRO_DEDO.Checked = Marcado("TRIX_Detectar_Centro_Dedo")
        Numero(nudVIRDI_NIVEL_SEGURANCA_CADASTRO, "Virdi_Nivel_Seguranca")
        Numero(nudVIRDI_MINIMO_CAPTURA, "Virdi_Minimo_Captura")
        Numero(nudANVIZ_MIN_DIGITAIS, "Anviz_Minimo_Captura")

        'VISUALIZADOR DE ACESSOS
        chkPERMITEVISUALIZAR.Checked = Ler("Permitir_Acessos_Via_Visualizador") <> ""
        Procura_Item_Combo(cboEQUIPAMENTOS, Ler("Permitir_Acessos_Via_Visualizador"))

        'RECIBOS
        cboIDENTRECIBO.SelectedIndex = Indice("CampoIdentificadorRecibo")
        chkRECIBO_OCULTAR_DADOS_EMPRESA.Checked = Marcado("CampoOcultarDadosEmpresa")
        chkRECIBO_OCULTAR_NUMERO.Checked = Marcado("CampoOcultarNumeros")
        chkRECIBO_INCLUIR_OBS.Checked = Marcado("CampoIncluirObservacao")
        cboMODELOIMPRESSORA.SelectedIndex = Indice("ModeloImpressora")
        txtCOMANDOCORTE.Text = Ler("ComandoCorteCustomizado")

        'PADROES DE PESSOAS
        chkPessoas_Padroes.Checked = Marcado("Padroes_Pessoas")
        ' Assigning Checked the value it already holds raises no CheckedChanged. Calling the
        ' handler directly makes the dependent fields' enabled state match the box before the
        ' defaults are filled in.
        chkPessoas_Padroes_CheckedChanged(Nothing, Nothing)
        Dim tmpPadrao As New Pessoas.stuPESSOA_PADRAO
        ' The defaults are loaded only while the box is checked and CarregarPadroes returns True.
        ' Otherwise the default fields stay as the handler left them.
        If chkPessoas_Padroes.Checked AndAlso New Pessoas(DLLSessao).CarregarPadroes(tmpPadrao) Then
            ' The ids are turned into text so Procura_Item_Combo can match them against the combo
            ' items.
            Procura_Item_Combo(cboCLASSIF, tmpPadrao.ClassificacaoID.ToString)
            Procura_Item_Combo(cboEMPRESA, tmpPadrao.EmpresaID.ToString)
            ' The positions of cboESTADO are the values of TipoEstadoPessoa (Ativo, Bloqueado, Livre, Desligado).
            cboESTADO.SelectedIndex = tmpPadrao.Estado
            ' Schedule and level only where the state's chain leaves them open (cboESTADO_SelectedIndexChanged).
            If cboHORARIO.Enabled Then Procura_Item_Combo(cboHORARIO, tmpPadrao.HorarioID.ToString)
            If cboNIVEL.Enabled Then Procura_Item_Combo(cboNIVEL, tmpPadrao.NivelID.ToString)
            chkMASTER.Checked = tmpPadrao.Master
            chkN_DIGITAL.Checked = tmpPadrao.SemDigital
            txtOBS.Text = tmpPadrao.Obs
            ' A date equal to Nothing counts as unset and leaves the mask untouched. Any other
            ' date is written as day/month/four-digit year, the layout the masked box expects.
            If tmpPadrao.ValidadeDataIni <> Nothing Then mskDATA_INI.Text = tmpPadrao.ValidadeDataIni.ToString("dd/MM/yyyy")
            If tmpPadrao.ValidadeDataFim <> Nothing Then mskDATA_FIM.Text = tmpPadrao.ValidadeDataFim.ToString("dd/MM/yyyy")
            ' The hours are copied as stored text, with no format check.
            mskHORA_INI.Text = tmpPadrao.ValidadeHoraIni
            mskHORA_FIM.Text = tmpPadrao.ValidadeHoraFim
        End If

        ' A single Consultas object serves both queries below.
        Dim objCon As New Consultas(DLLSessao)

        'TELAS DE DADOS DAS PESSOAS: the columns in the order btnINCLUIR_CLASSIF_OK adds them
        dtConfigTelasClassif = objCon.RetornaTabela("select t.classificacao_id, c.descricao, t.cor_fundo_tela, t.bloqueia_filtro1, t.bloqueia_filtro2," &
            " t.bloqueia_filtro3, t.bloqueia_filtro4, t.bloqueia_filtro5 from config_telas_pessoas t left join classificacoes c on c.id = t.classificacao_id" &
            " order by c.descricao", 0, False)
        ' The list is bound to the same DataTable kept in dtConfigTelasClassif, so edits made to
        ' that table later appear in the list. Because of the left join, a screen row whose
        ' classification is missing gets a null descricao.
        lstCLASSIFICACOES.DataSource = dtConfigTelasClassif
        lstCLASSIFICACOES.DisplayMember = "descricao"
        lstCLASSIFICACOES.ValueMember = "classificacao_id"

        'AVISOS DE VENCIMENTO (one row, written by AvisosVencimento.SalvarConfigAvisosVencimento)
        Using tabAvisos As DataTable = objCon.RetornaTabela("select * from avisos_vencimento", 0, False)
            ' Only the first row is read. An empty table leaves every expiry-notice control as
            ' designed.
            If tabAvisos.Rows.Count > 0 Then
                With tabAvisos.Rows(0)
                    ' A null day count is treated as 0.
                    Dim dias As Integer = If(IsDBNull(.Item("exibir_dias_antes_vencimento")), 0, CInt(.Item("exibir_dias_antes_vencimento")))
                    ' Either a positive day count or a stored message checks this box. For
                    ' example, 0 days plus a message gives a checked box and a days field of "0".
                    chkEXIBIR_AVISO_VENCIMENTO_ANTES.Checked = dias > 0 OrElse Not IsDBNull(.Item("msg_antes_vencimento"))
                    ' The days field is written only when the box ends up checked. With 7 days
                    ' stored, it shows "7".
                    If chkEXIBIR_AVISO_VENCIMENTO_ANTES.Checked Then txtAVISO_VENCIMENTO_ANTES_DIAS.Text = dias.ToString
                    chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Checked = Not IsDBNull(.Item("msg_antes_vencimento"))
                    ' A null message produces no text, and its check box above stays unchecked.
                    txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Text = .Item("msg_antes_vencimento").ToString
                    chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.Checked = CBool(.Item("exibir_dentro_tolerancia"))
                    chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Checked = Not IsDBNull(.Item("msg_dentro_tolerancia"))
                    txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Text = .Item("msg_dentro_tolerancia").ToString
                    chkNAO_EXIBIR_AVISO_VENCIMENTO_DEPENDENTES.Checked = CBool(.Item("nao_exibir_dependentes"))
                End With
            End If
        End Using

        'BIOMETRIA GALNELIA
        Dim configBio As BiometriaGalnelia.ConfiguracaoGeral = New BiometriaGalnelia(DLLSessao).RetornaConfiguracaoGeral()
        ' The quality enum is cast to Byte, and its number as text is what selects the matching
        ' combo item.
        Procura_Item_Combo(cboSECBIO_QUALIDADE_MINIMA, CByte(configBio.QualidadeMinima).ToString)
        ' These values are assigned directly, without Numero's check. NumericUpDown rejects any
        ' value outside its Minimum to Maximum range with ArgumentOutOfRangeException.
        nudSECBIO_MINIMO_CAPTURAS.Value = configBio.MinimoCapturaDigitais
        chkSECBIO_DESATIVAR_CONFERENCIA.Checked = configBio.DesativarConferencia
        nudSECBIO_TOLERANCIA.Value = configBio.Tolerancia
        nudSECBIO_ROTACAO_MAXIMA.Value = configBio.RotacaoMaxima
        ' The licence key is shown exactly as RetornaConfiguracaoGeral returns it.
        txtSECBIO_CHAVELICENCA.Text = configBio.ChaveLicenca
    End Sub

End Class
