Partial Class frmPRINCIPAL
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPRINCIPAL))
        Me.pnlBOTOES = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdFECHAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.cmdTROCA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.cmdACESSO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.cmdCONTAS_RECEBER = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.cmdHORARIOS = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.cmdPESSOAS = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lblGALNELIA = New System.Windows.Forms.Label()
        Me.imgLOGO = New System.Windows.Forms.PictureBox()
        Me.ApplicationTitle = New System.Windows.Forms.Label()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnu1CADASTRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2EMPRESA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2PESSOA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2CLASSIFICACAO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2TELAS_PESSOAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2CONTROLE_ACESSO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2HORARIO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2NIVEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2LIBERACAO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2BLOQUEIOEXTRA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2AMBIENTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2FINANCEIRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2SERVICOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2CONTAS_CORRENTES = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2BANCOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2TIPOS_SERVICOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2PRODUTOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2TIPOS_PRODUTOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2FILTROS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3FILTRO1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3FILTRO2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3FILTRO3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3FILTRO4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3FILTRO5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2ESTADOCIVIL = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2GRAU_PARENTESCO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2TURMAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2FERIADOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2VEICULOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu1MOVIMENTACOES = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2CONTAS_RECEBER = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2CONTAS_PAGAR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2GERAR_CONTAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.BoletosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3BOLETOS_EXPORTACAO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3BOLETOS_RETORNOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2MOV_AGENDA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2MOV_ACESSO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2ENVIARRECEBER = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2ONLINE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2ARQUIVO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu1MANUTENCAO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2USUARIOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3CADUSU = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3MENUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3RESTRI_CADASTROS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3LOG = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2EQUIPAMENTOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3CONTROLES_DE_ACESSO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu4CADEQUIP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu4AGENDA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu4FUNCOES = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu4MSGESPEC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu4LIBCATRACA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3EQUIP_ESP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3CAMERAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3STATUS_COMU = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3VISU_ACESSOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2SERVICOS_ONLINE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3AT_AUTO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3_BAC_REMOTO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2PROCESSOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CópiaDeSegurançaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2IMPORTAR_BANCOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3OPCOES_LIMPEZA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2BOLETOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3LAYOUTS_BOLETOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3IMPORTACAO_BOLETOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2IMPFUNC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2NUMESP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2PERGUNTAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2TIPOFOTO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2FICHA_INSCRICAO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2AVISOS_SISTEMA = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnvioDeEmailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2AVISOS_EMAILS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2CONFIG_ESPECIAIS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu1RELATORIO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2ACESSOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3ACESSOPESSOAL = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3ACESSODIARIO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3ACESSOEQUIP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3RESUMOACESSO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3ESTATISTICAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3INCONFORMIDADE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3ULTIMO_ACESSO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_FINANCEIRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_CONTAS_RECEBER = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_CONTAS_RECEBER_ATRASO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3REL_CONTAS_PAGAR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3REL_FLUXO_CAIXA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_PRODUTOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_CHEQUES = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2ACOMPANHAMENTOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2PLANTA_BAIXA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_IMAGENS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2HISTORICO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2HISTORICO_CLASSIF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_NUMEROS_PROVISORIOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_NUMEROS_NAO_ENCONTRADOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2LIBEXTRAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_BLOQEXTRA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_DIST_HORARIOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_VEICULOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2RELPESSOAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListaDeChamadaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2ETIQUETAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_PERSONALIZADOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3REL_PERSONALIZADOS_CADASTRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu1JANELA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2FECHAR_TODAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu1AJUDA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2CONTEUDO_AJUDA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2OBTER_SUPORTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2SOBRE = New System.Windows.Forms.ToolStripMenuItem()
        Me.lnkMENSAGENS = New System.Windows.Forms.LinkLabel()
        Me.imgMensagemAviso = New System.Windows.Forms.PictureBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.mnu3LIBERACOES = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlBOTOES.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.imgLOGO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip.SuspendLayout()
        CType(Me.imgMensagemAviso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBOTOES
        '
        Me.pnlBOTOES.BackgroundImage = My.Resources.Resources.fundo_barra
        Me.pnlBOTOES.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlBOTOES.Controls.Add(Me.Button1)
        Me.pnlBOTOES.Controls.Add(Me.Panel1)
        Me.pnlBOTOES.Controls.Add(Me.lblGALNELIA)
        Me.pnlBOTOES.Controls.Add(Me.imgLOGO)
        Me.pnlBOTOES.Controls.Add(Me.ApplicationTitle)
        Me.pnlBOTOES.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBOTOES.Location = New System.Drawing.Point(0, 24)
        Me.pnlBOTOES.Name = "pnlBOTOES"
        Me.pnlBOTOES.Size = New System.Drawing.Size(1028, 57)
        Me.pnlBOTOES.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(194, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "#Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImage = My.Resources.Resources.barra
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel1.Controls.Add(Me.cmdFECHAR)
        Me.Panel1.Controls.Add(Me.cmdTROCA)
        Me.Panel1.Controls.Add(Me.cmdACESSO)
        Me.Panel1.Controls.Add(Me.cmdCONTAS_RECEBER)
        Me.Panel1.Controls.Add(Me.cmdHORARIOS)
        Me.Panel1.Controls.Add(Me.cmdPESSOAS)
        Me.Panel1.Location = New System.Drawing.Point(264, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(686, 45)
        Me.Panel1.TabIndex = 19
        '
        'cmdFECHAR
        '
        Me.cmdFECHAR.FlatAppearance.BorderSize = 0
        Me.cmdFECHAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdFECHAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cmdFECHAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFECHAR.Image = My.Resources.Resources.iSAIR
        Me.cmdFECHAR.Location = New System.Drawing.Point(571, 1)
        Me.cmdFECHAR.Name = "cmdFECHAR"
        Me.cmdFECHAR.Size = New System.Drawing.Size(69, 39)
        Me.cmdFECHAR.TabIndex = 5
        Me.cmdFECHAR.TabStop = False
        Me.cmdFECHAR.Text = "Sair"
        Me.cmdFECHAR.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdFECHAR.UseVisualStyleBackColor = True
        '
        'cmdTROCA
        '
        Me.cmdTROCA.FlatAppearance.BorderSize = 0
        Me.cmdTROCA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdTROCA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cmdTROCA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTROCA.Image = My.Resources.Resources.iTROCA
        Me.cmdTROCA.Location = New System.Drawing.Point(455, 1)
        Me.cmdTROCA.Name = "cmdTROCA"
        Me.cmdTROCA.Size = New System.Drawing.Size(113, 39)
        Me.cmdTROCA.TabIndex = 4
        Me.cmdTROCA.TabStop = False
        Me.cmdTROCA.Text = "Trocar Usuário"
        Me.cmdTROCA.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdTROCA.UseVisualStyleBackColor = True
        '
        'cmdACESSO
        '
        Me.cmdACESSO.FlatAppearance.BorderSize = 0
        Me.cmdACESSO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdACESSO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cmdACESSO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdACESSO.Image = My.Resources.Resources.iPESSOAS_P
        Me.cmdACESSO.Location = New System.Drawing.Point(331, 1)
        Me.cmdACESSO.Name = "cmdACESSO"
        Me.cmdACESSO.Size = New System.Drawing.Size(121, 39)
        Me.cmdACESSO.TabIndex = 3
        Me.cmdACESSO.TabStop = False
        Me.cmdACESSO.Text = "Acesso Pessoal"
        Me.cmdACESSO.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdACESSO.UseVisualStyleBackColor = True
        '
        'cmdCONTAS_RECEBER
        '
        Me.cmdCONTAS_RECEBER.FlatAppearance.BorderSize = 0
        Me.cmdCONTAS_RECEBER.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdCONTAS_RECEBER.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cmdCONTAS_RECEBER.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCONTAS_RECEBER.Image = My.Resources.Resources.iCONTA_RECEBER_P
        Me.cmdCONTAS_RECEBER.Location = New System.Drawing.Point(196, 1)
        Me.cmdCONTAS_RECEBER.Name = "cmdCONTAS_RECEBER"
        Me.cmdCONTAS_RECEBER.Size = New System.Drawing.Size(132, 39)
        Me.cmdCONTAS_RECEBER.TabIndex = 2
        Me.cmdCONTAS_RECEBER.TabStop = False
        Me.cmdCONTAS_RECEBER.Text = "Contas a Receber"
        Me.cmdCONTAS_RECEBER.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdCONTAS_RECEBER.UseVisualStyleBackColor = True
        '
        'cmdHORARIOS
        '
        Me.cmdHORARIOS.FlatAppearance.BorderSize = 0
        Me.cmdHORARIOS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdHORARIOS.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cmdHORARIOS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHORARIOS.Image = My.Resources.Resources.iHORARIOS_P2
        Me.cmdHORARIOS.Location = New System.Drawing.Point(120, 1)
        Me.cmdHORARIOS.Name = "cmdHORARIOS"
        Me.cmdHORARIOS.Size = New System.Drawing.Size(73, 39)
        Me.cmdHORARIOS.TabIndex = 1
        Me.cmdHORARIOS.TabStop = False
        Me.cmdHORARIOS.Text = "Horários"
        Me.cmdHORARIOS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdHORARIOS.UseVisualStyleBackColor = True
        '
        'cmdPESSOAS
        '
        Me.cmdPESSOAS.FlatAppearance.BorderSize = 0
        Me.cmdPESSOAS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdPESSOAS.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cmdPESSOAS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPESSOAS.Image = My.Resources.Resources.iPESSOAS_P
        Me.cmdPESSOAS.Location = New System.Drawing.Point(43, 1)
        Me.cmdPESSOAS.Name = "cmdPESSOAS"
        Me.cmdPESSOAS.Size = New System.Drawing.Size(74, 39)
        Me.cmdPESSOAS.TabIndex = 0
        Me.cmdPESSOAS.TabStop = False
        Me.cmdPESSOAS.Text = "Pessoas"
        Me.cmdPESSOAS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdPESSOAS.UseVisualStyleBackColor = True
        '
        'lblGALNELIA
        '
        Me.lblGALNELIA.BackColor = System.Drawing.Color.Transparent
        Me.lblGALNELIA.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGALNELIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblGALNELIA.Location = New System.Drawing.Point(66, 4)
        Me.lblGALNELIA.Name = "lblGALNELIA"
        Me.lblGALNELIA.Size = New System.Drawing.Size(159, 23)
        Me.lblGALNELIA.TabIndex = 18
        Me.lblGALNELIA.Text = "Galnelia"
        Me.lblGALNELIA.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'imgLOGO
        '
        Me.imgLOGO.BackColor = System.Drawing.Color.Transparent
        Me.imgLOGO.Image = My.Resources.Resources.imgICONE
        Me.imgLOGO.Location = New System.Drawing.Point(14, 7)
        Me.imgLOGO.Name = "imgLOGO"
        Me.imgLOGO.Size = New System.Drawing.Size(48, 48)
        Me.imgLOGO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgLOGO.TabIndex = 16
        Me.imgLOGO.TabStop = False
        '
        'ApplicationTitle
        '
        Me.ApplicationTitle.BackColor = System.Drawing.Color.Transparent
        Me.ApplicationTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplicationTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.ApplicationTitle.Location = New System.Drawing.Point(66, 2)
        Me.ApplicationTitle.Name = "ApplicationTitle"
        Me.ApplicationTitle.Size = New System.Drawing.Size(185, 46)
        Me.ApplicationTitle.TabIndex = 17
        Me.ApplicationTitle.Text = "Clube.Net"
        Me.ApplicationTitle.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'MenuStrip
        '
        Me.MenuStrip.BackColor = System.Drawing.SystemColors.Menu
        Me.MenuStrip.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu1CADASTRO, Me.mnu1MOVIMENTACOES, Me.mnu1MANUTENCAO, Me.mnu1RELATORIO, Me.mnu1JANELA, Me.mnu1AJUDA})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.mnu1JANELA
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1028, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "#"
        '
        'mnu1CADASTRO
        '
        Me.mnu1CADASTRO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2EMPRESA, Me.mnu2PESSOA, Me.mnu2CLASSIFICACAO, Me.mnu2TELAS_PESSOAS, Me.ToolStripSeparator1, Me.mnu2CONTROLE_ACESSO, Me.mnu2FINANCEIRO, Me.mnu2FILTROS, Me.mnu2ESTADOCIVIL, Me.mnu2GRAU_PARENTESCO, Me.mnu2TURMAS, Me.ToolStripSeparator2, Me.mnu2FERIADOS, Me.mnu2VEICULOS})
        Me.mnu1CADASTRO.Name = "mnu1CADASTRO"
        Me.mnu1CADASTRO.Size = New System.Drawing.Size(77, 20)
        Me.mnu1CADASTRO.Text = "Cadastros"
        '
        'mnu2EMPRESA
        '
        Me.mnu2EMPRESA.Image = My.Resources.Resources.iEMPRESAS
        Me.mnu2EMPRESA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2EMPRESA.Name = "mnu2EMPRESA"
        Me.mnu2EMPRESA.Size = New System.Drawing.Size(215, 38)
        Me.mnu2EMPRESA.Text = "Empresas"
        '
        'mnu2PESSOA
        '
        Me.mnu2PESSOA.Image = My.Resources.Resources.iPESSOAS
        Me.mnu2PESSOA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2PESSOA.Name = "mnu2PESSOA"
        Me.mnu2PESSOA.Size = New System.Drawing.Size(215, 38)
        Me.mnu2PESSOA.Text = "Pessoas"
        '
        'mnu2CLASSIFICACAO
        '
        Me.mnu2CLASSIFICACAO.Image = My.Resources.Resources.iCLASSIF
        Me.mnu2CLASSIFICACAO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2CLASSIFICACAO.Name = "mnu2CLASSIFICACAO"
        Me.mnu2CLASSIFICACAO.Size = New System.Drawing.Size(215, 38)
        Me.mnu2CLASSIFICACAO.Text = "Classificações"
        '
        'mnu2TELAS_PESSOAS
        '
        Me.mnu2TELAS_PESSOAS.Name = "mnu2TELAS_PESSOAS"
        Me.mnu2TELAS_PESSOAS.Size = New System.Drawing.Size(215, 38)
        Me.mnu2TELAS_PESSOAS.Text = "Telas de Pessoas"
        Me.mnu2TELAS_PESSOAS.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(212, 6)
        '
        'mnu2CONTROLE_ACESSO
        '
        Me.mnu2CONTROLE_ACESSO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2HORARIO, Me.mnu2NIVEL, Me.mnu2LIBERACAO, Me.mnu2BLOQUEIOEXTRA, Me.mnu2AMBIENTE})
        Me.mnu2CONTROLE_ACESSO.Name = "mnu2CONTROLE_ACESSO"
        Me.mnu2CONTROLE_ACESSO.Size = New System.Drawing.Size(215, 38)
        Me.mnu2CONTROLE_ACESSO.Text = "Controle de Acesso"
        '
        'mnu2HORARIO
        '
        Me.mnu2HORARIO.Image = My.Resources.Resources.iHORARIOS
        Me.mnu2HORARIO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2HORARIO.Name = "mnu2HORARIO"
        Me.mnu2HORARIO.Size = New System.Drawing.Size(191, 38)
        Me.mnu2HORARIO.Text = "Horários"
        '
        'mnu2NIVEL
        '
        Me.mnu2NIVEL.Image = My.Resources.Resources.iNIVEIS
        Me.mnu2NIVEL.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2NIVEL.Name = "mnu2NIVEL"
        Me.mnu2NIVEL.Size = New System.Drawing.Size(191, 38)
        Me.mnu2NIVEL.Text = "Níveis"
        '
        'mnu2LIBERACAO
        '
        Me.mnu2LIBERACAO.Image = My.Resources.Resources.iLIBEXTRAS
        Me.mnu2LIBERACAO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2LIBERACAO.Name = "mnu2LIBERACAO"
        Me.mnu2LIBERACAO.Size = New System.Drawing.Size(191, 38)
        Me.mnu2LIBERACAO.Text = "Liberações Extras"
        '
        'mnu2BLOQUEIOEXTRA
        '
        Me.mnu2BLOQUEIOEXTRA.Image = My.Resources.Resources.iBLOQEXTRAS
        Me.mnu2BLOQUEIOEXTRA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2BLOQUEIOEXTRA.Name = "mnu2BLOQUEIOEXTRA"
        Me.mnu2BLOQUEIOEXTRA.Size = New System.Drawing.Size(191, 38)
        Me.mnu2BLOQUEIOEXTRA.Text = "Bloqueios Extras"
        '
        'mnu2AMBIENTE
        '
        Me.mnu2AMBIENTE.Image = My.Resources.Resources.iAMBIENTES
        Me.mnu2AMBIENTE.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2AMBIENTE.Name = "mnu2AMBIENTE"
        Me.mnu2AMBIENTE.Size = New System.Drawing.Size(191, 38)
        Me.mnu2AMBIENTE.Text = "Ambientes"
        '
        'mnu2FINANCEIRO
        '
        Me.mnu2FINANCEIRO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2SERVICOS, Me.mnu2CONTAS_CORRENTES, Me.mnu2BANCOS, Me.mnu2TIPOS_SERVICOS, Me.mnu2PRODUTOS, Me.mnu2TIPOS_PRODUTOS})
        Me.mnu2FINANCEIRO.Name = "mnu2FINANCEIRO"
        Me.mnu2FINANCEIRO.Size = New System.Drawing.Size(215, 38)
        Me.mnu2FINANCEIRO.Text = "Financeiro"
        '
        'mnu2SERVICOS
        '
        Me.mnu2SERVICOS.Image = My.Resources.Resources.iSERVICO
        Me.mnu2SERVICOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2SERVICOS.Name = "mnu2SERVICOS"
        Me.mnu2SERVICOS.Size = New System.Drawing.Size(192, 38)
        Me.mnu2SERVICOS.Text = "Serviços"
        '
        'mnu2CONTAS_CORRENTES
        '
        Me.mnu2CONTAS_CORRENTES.Image = My.Resources.Resources.iCONTA_CORRENTE
        Me.mnu2CONTAS_CORRENTES.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2CONTAS_CORRENTES.Name = "mnu2CONTAS_CORRENTES"
        Me.mnu2CONTAS_CORRENTES.Size = New System.Drawing.Size(192, 38)
        Me.mnu2CONTAS_CORRENTES.Text = "Contas Correntes"
        '
        'mnu2BANCOS
        '
        Me.mnu2BANCOS.Image = My.Resources.Resources.iBANCOS
        Me.mnu2BANCOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2BANCOS.Name = "mnu2BANCOS"
        Me.mnu2BANCOS.Size = New System.Drawing.Size(192, 38)
        Me.mnu2BANCOS.Text = "Bancos"
        '
        'mnu2TIPOS_SERVICOS
        '
        Me.mnu2TIPOS_SERVICOS.Image = My.Resources.Resources.iTIPO_SERVICO
        Me.mnu2TIPOS_SERVICOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2TIPOS_SERVICOS.Name = "mnu2TIPOS_SERVICOS"
        Me.mnu2TIPOS_SERVICOS.Size = New System.Drawing.Size(192, 38)
        Me.mnu2TIPOS_SERVICOS.Text = "Tipos de Serviços"
        '
        'mnu2PRODUTOS
        '
        Me.mnu2PRODUTOS.Image = My.Resources.Resources.iPRODUTOS
        Me.mnu2PRODUTOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2PRODUTOS.Name = "mnu2PRODUTOS"
        Me.mnu2PRODUTOS.Size = New System.Drawing.Size(192, 38)
        Me.mnu2PRODUTOS.Text = "Produtos"
        '
        'mnu2TIPOS_PRODUTOS
        '
        Me.mnu2TIPOS_PRODUTOS.Image = My.Resources.Resources.iTIPO_PRODUTO
        Me.mnu2TIPOS_PRODUTOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2TIPOS_PRODUTOS.Name = "mnu2TIPOS_PRODUTOS"
        Me.mnu2TIPOS_PRODUTOS.Size = New System.Drawing.Size(192, 38)
        Me.mnu2TIPOS_PRODUTOS.Text = "Tipos de Produtos"
        '
        'mnu2FILTROS
        '
        Me.mnu2FILTROS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3FILTRO1, Me.mnu3FILTRO2, Me.mnu3FILTRO3, Me.mnu3FILTRO4, Me.mnu3FILTRO5})
        Me.mnu2FILTROS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2FILTROS.Name = "mnu2FILTROS"
        Me.mnu2FILTROS.Size = New System.Drawing.Size(215, 38)
        Me.mnu2FILTROS.Text = "Filtros de Pessoas"
        '
        'mnu3FILTRO1
        '
        Me.mnu3FILTRO1.Image = My.Resources.Resources.iCLASSIF
        Me.mnu3FILTRO1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3FILTRO1.Name = "mnu3FILTRO1"
        Me.mnu3FILTRO1.Size = New System.Drawing.Size(134, 38)
        Me.mnu3FILTRO1.Text = "#Filtro1"
        '
        'mnu3FILTRO2
        '
        Me.mnu3FILTRO2.Image = My.Resources.Resources.iCLASSIF
        Me.mnu3FILTRO2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3FILTRO2.Name = "mnu3FILTRO2"
        Me.mnu3FILTRO2.Size = New System.Drawing.Size(134, 38)
        Me.mnu3FILTRO2.Text = "#Filtro2"
        '
        'mnu3FILTRO3
        '
        Me.mnu3FILTRO3.Image = My.Resources.Resources.iCLASSIF
        Me.mnu3FILTRO3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3FILTRO3.Name = "mnu3FILTRO3"
        Me.mnu3FILTRO3.Size = New System.Drawing.Size(134, 38)
        Me.mnu3FILTRO3.Text = "#Filtro3"
        '
        'mnu3FILTRO4
        '
        Me.mnu3FILTRO4.Image = My.Resources.Resources.iCLASSIF
        Me.mnu3FILTRO4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3FILTRO4.Name = "mnu3FILTRO4"
        Me.mnu3FILTRO4.Size = New System.Drawing.Size(134, 38)
        Me.mnu3FILTRO4.Text = "#Filtro4"
        '
        'mnu3FILTRO5
        '
        Me.mnu3FILTRO5.Image = My.Resources.Resources.iCLASSIF
        Me.mnu3FILTRO5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3FILTRO5.Name = "mnu3FILTRO5"
        Me.mnu3FILTRO5.Size = New System.Drawing.Size(134, 38)
        Me.mnu3FILTRO5.Text = "#Filtro5"
        '
        'mnu2ESTADOCIVIL
        '
        Me.mnu2ESTADOCIVIL.Image = My.Resources.Resources.iESTADOCIVIL
        Me.mnu2ESTADOCIVIL.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2ESTADOCIVIL.Name = "mnu2ESTADOCIVIL"
        Me.mnu2ESTADOCIVIL.Size = New System.Drawing.Size(215, 38)
        Me.mnu2ESTADOCIVIL.Text = "Estados Civis"
        '
        'mnu2GRAU_PARENTESCO
        '
        Me.mnu2GRAU_PARENTESCO.Image = My.Resources.Resources.iESTADOCIVIL
        Me.mnu2GRAU_PARENTESCO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2GRAU_PARENTESCO.Name = "mnu2GRAU_PARENTESCO"
        Me.mnu2GRAU_PARENTESCO.Size = New System.Drawing.Size(215, 38)
        Me.mnu2GRAU_PARENTESCO.Text = "Graus de Parentescos"
        '
        'mnu2TURMAS
        '
        Me.mnu2TURMAS.Image = My.Resources.Resources.iTURMA
        Me.mnu2TURMAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2TURMAS.Name = "mnu2TURMAS"
        Me.mnu2TURMAS.Size = New System.Drawing.Size(215, 38)
        Me.mnu2TURMAS.Text = "Turmas"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(212, 6)
        '
        'mnu2FERIADOS
        '
        Me.mnu2FERIADOS.Image = My.Resources.Resources.iFERIADOS
        Me.mnu2FERIADOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2FERIADOS.Name = "mnu2FERIADOS"
        Me.mnu2FERIADOS.Size = New System.Drawing.Size(215, 38)
        Me.mnu2FERIADOS.Text = "Feriados"
        '
        'mnu2VEICULOS
        '
        Me.mnu2VEICULOS.Image = My.Resources.Resources.iVEICULOS
        Me.mnu2VEICULOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2VEICULOS.Name = "mnu2VEICULOS"
        Me.mnu2VEICULOS.Size = New System.Drawing.Size(215, 38)
        Me.mnu2VEICULOS.Text = "Veículos"
        '
        'mnu1MOVIMENTACOES
        '
        Me.mnu1MOVIMENTACOES.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2CONTAS_RECEBER, Me.mnu2CONTAS_PAGAR, Me.mnu2GERAR_CONTAS, Me.BoletosToolStripMenuItem, Me.mnu2MOV_AGENDA, Me.ToolStripSeparator5, Me.mnu2MOV_ACESSO})
        Me.mnu1MOVIMENTACOES.Name = "mnu1MOVIMENTACOES"
        Me.mnu1MOVIMENTACOES.Size = New System.Drawing.Size(107, 20)
        Me.mnu1MOVIMENTACOES.Text = "Movimentações"
        '
        'mnu2CONTAS_RECEBER
        '
        Me.mnu2CONTAS_RECEBER.Image = My.Resources.Resources.iCONTA_RECEBER
        Me.mnu2CONTAS_RECEBER.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2CONTAS_RECEBER.Name = "mnu2CONTAS_RECEBER"
        Me.mnu2CONTAS_RECEBER.Size = New System.Drawing.Size(229, 38)
        Me.mnu2CONTAS_RECEBER.Text = "Contas a Receber"
        '
        'mnu2CONTAS_PAGAR
        '
        Me.mnu2CONTAS_PAGAR.Image = My.Resources.Resources.iCONTA_PAGAR
        Me.mnu2CONTAS_PAGAR.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2CONTAS_PAGAR.Name = "mnu2CONTAS_PAGAR"
        Me.mnu2CONTAS_PAGAR.Size = New System.Drawing.Size(229, 38)
        Me.mnu2CONTAS_PAGAR.Text = "Contas a Pagar"
        '
        'mnu2GERAR_CONTAS
        '
        Me.mnu2GERAR_CONTAS.Image = My.Resources.Resources.iMASSA
        Me.mnu2GERAR_CONTAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2GERAR_CONTAS.Name = "mnu2GERAR_CONTAS"
        Me.mnu2GERAR_CONTAS.Size = New System.Drawing.Size(229, 38)
        Me.mnu2GERAR_CONTAS.Text = "Gerar Contas a Receber"
        '
        'BoletosToolStripMenuItem
        '
        Me.BoletosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3BOLETOS_EXPORTACAO, Me.mnu3BOLETOS_RETORNOS})
        Me.BoletosToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BoletosToolStripMenuItem.Name = "BoletosToolStripMenuItem"
        Me.BoletosToolStripMenuItem.Size = New System.Drawing.Size(229, 38)
        Me.BoletosToolStripMenuItem.Text = "Boletos"
        '
        'mnu3BOLETOS_EXPORTACAO
        '
        Me.mnu3BOLETOS_EXPORTACAO.Image = My.Resources.Resources.ico_boleto_faturado
        Me.mnu3BOLETOS_EXPORTACAO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3BOLETOS_EXPORTACAO.Name = "mnu3BOLETOS_EXPORTACAO"
        Me.mnu3BOLETOS_EXPORTACAO.Size = New System.Drawing.Size(156, 30)
        Me.mnu3BOLETOS_EXPORTACAO.Text = "Exportação"
        '
        'mnu3BOLETOS_RETORNOS
        '
        Me.mnu3BOLETOS_RETORNOS.Image = My.Resources.Resources.ico_boleto_faturado
        Me.mnu3BOLETOS_RETORNOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3BOLETOS_RETORNOS.Name = "mnu3BOLETOS_RETORNOS"
        Me.mnu3BOLETOS_RETORNOS.Size = New System.Drawing.Size(156, 30)
        Me.mnu3BOLETOS_RETORNOS.Text = "Retornos"
        '
        'mnu2MOV_AGENDA
        '
        Me.mnu2MOV_AGENDA.Image = My.Resources.Resources.iAGENDA1
        Me.mnu2MOV_AGENDA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2MOV_AGENDA.Name = "mnu2MOV_AGENDA"
        Me.mnu2MOV_AGENDA.Size = New System.Drawing.Size(229, 38)
        Me.mnu2MOV_AGENDA.Text = "Agenda"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(226, 6)
        '
        'mnu2MOV_ACESSO
        '
        Me.mnu2MOV_ACESSO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2ENVIARRECEBER, Me.mnu2ONLINE, Me.mnu2ARQUIVO})
        Me.mnu2MOV_ACESSO.Name = "mnu2MOV_ACESSO"
        Me.mnu2MOV_ACESSO.Size = New System.Drawing.Size(229, 38)
        Me.mnu2MOV_ACESSO.Text = "Controle de Acesso"
        '
        'mnu2ENVIARRECEBER
        '
        Me.mnu2ENVIARRECEBER.Image = My.Resources.Resources.iENVREC
        Me.mnu2ENVIARRECEBER.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2ENVIARRECEBER.Name = "mnu2ENVIARRECEBER"
        Me.mnu2ENVIARRECEBER.Size = New System.Drawing.Size(203, 38)
        Me.mnu2ENVIARRECEBER.Text = "Enviar e Receber"
        '
        'mnu2ONLINE
        '
        Me.mnu2ONLINE.Image = My.Resources.Resources.iONLINE
        Me.mnu2ONLINE.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2ONLINE.Name = "mnu2ONLINE"
        Me.mnu2ONLINE.Size = New System.Drawing.Size(203, 38)
        Me.mnu2ONLINE.Text = "Ligar Online"
        '
        'mnu2ARQUIVO
        '
        Me.mnu2ARQUIVO.Image = My.Resources.Resources.iRECEBER
        Me.mnu2ARQUIVO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2ARQUIVO.Name = "mnu2ARQUIVO"
        Me.mnu2ARQUIVO.Size = New System.Drawing.Size(203, 38)
        Me.mnu2ARQUIVO.Text = "Receber de Arquivo"
        '
        'mnu1MANUTENCAO
        '
        Me.mnu1MANUTENCAO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2USUARIOS, Me.mnu2EQUIPAMENTOS, Me.mnu2SERVICOS_ONLINE, Me.mnu2PROCESSOS, Me.ToolStripSeparator3, Me.ToolStripMenuItem1, Me.mnu2BOLETOS, Me.mnu2IMPFUNC, Me.mnu2NUMESP, Me.mnu2PERGUNTAS, Me.mnu2TIPOFOTO, Me.mnu2FICHA_INSCRICAO, Me.mnu2AVISOS_SISTEMA, Me.EnvioDeEmailsToolStripMenuItem, Me.mnu2AVISOS_EMAILS, Me.ToolStripSeparator6, Me.mnu2CONFIG_ESPECIAIS})
        Me.mnu1MANUTENCAO.Name = "mnu1MANUTENCAO"
        Me.mnu1MANUTENCAO.Size = New System.Drawing.Size(93, 20)
        Me.mnu1MANUTENCAO.Text = "Manutenções"
        '
        'mnu2USUARIOS
        '
        Me.mnu2USUARIOS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3CADUSU, Me.mnu3MENUS, Me.mnu3RESTRI_CADASTROS, Me.mnu3LOG})
        Me.mnu2USUARIOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2USUARIOS.Name = "mnu2USUARIOS"
        Me.mnu2USUARIOS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2USUARIOS.Text = "Usuários"
        '
        'mnu3CADUSU
        '
        Me.mnu3CADUSU.Image = My.Resources.Resources.iUSUARIOS
        Me.mnu3CADUSU.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3CADUSU.Name = "mnu3CADUSU"
        Me.mnu3CADUSU.Size = New System.Drawing.Size(235, 38)
        Me.mnu3CADUSU.Text = "Cadastro"
        '
        'mnu3MENUS
        '
        Me.mnu3MENUS.Image = My.Resources.Resources.iMENUS
        Me.mnu3MENUS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3MENUS.Name = "mnu3MENUS"
        Me.mnu3MENUS.Size = New System.Drawing.Size(235, 38)
        Me.mnu3MENUS.Text = "Restrições aos Menus"
        '
        'mnu3RESTRI_CADASTROS
        '
        Me.mnu3RESTRI_CADASTROS.Image = My.Resources.Resources.iMENUS
        Me.mnu3RESTRI_CADASTROS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3RESTRI_CADASTROS.Name = "mnu3RESTRI_CADASTROS"
        Me.mnu3RESTRI_CADASTROS.Size = New System.Drawing.Size(235, 38)
        Me.mnu3RESTRI_CADASTROS.Text = "Restrições aos Cadastros"
        '
        'mnu3LOG
        '
        Me.mnu3LOG.Image = My.Resources.Resources.iLOGS
        Me.mnu3LOG.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3LOG.Name = "mnu3LOG"
        Me.mnu3LOG.Size = New System.Drawing.Size(235, 38)
        Me.mnu3LOG.Text = "Log de Informações"
        '
        'mnu2EQUIPAMENTOS
        '
        Me.mnu2EQUIPAMENTOS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3CONTROLES_DE_ACESSO, Me.mnu3EQUIP_ESP, Me.mnu3CAMERAS, Me.mnu3STATUS_COMU, Me.mnu3VISU_ACESSOS})
        Me.mnu2EQUIPAMENTOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2EQUIPAMENTOS.Name = "mnu2EQUIPAMENTOS"
        Me.mnu2EQUIPAMENTOS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2EQUIPAMENTOS.Text = "Equipamentos"
        '
        'mnu3CONTROLES_DE_ACESSO
        '
        Me.mnu3CONTROLES_DE_ACESSO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu4CADEQUIP, Me.mnu4AGENDA, Me.mnu4FUNCOES, Me.mnu4MSGESPEC, Me.mnu4LIBCATRACA})
        Me.mnu3CONTROLES_DE_ACESSO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3CONTROLES_DE_ACESSO.Name = "mnu3CONTROLES_DE_ACESSO"
        Me.mnu3CONTROLES_DE_ACESSO.Size = New System.Drawing.Size(239, 38)
        Me.mnu3CONTROLES_DE_ACESSO.Text = "Controladores de Acessos"
        '
        'mnu4CADEQUIP
        '
        Me.mnu4CADEQUIP.Image = My.Resources.Resources.iEQUIPS
        Me.mnu4CADEQUIP.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu4CADEQUIP.Name = "mnu4CADEQUIP"
        Me.mnu4CADEQUIP.Size = New System.Drawing.Size(268, 38)
        Me.mnu4CADEQUIP.Text = "Cadastro"
        '
        'mnu4AGENDA
        '
        Me.mnu4AGENDA.Image = My.Resources.Resources.iAGENDA
        Me.mnu4AGENDA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu4AGENDA.Name = "mnu4AGENDA"
        Me.mnu4AGENDA.Size = New System.Drawing.Size(268, 38)
        Me.mnu4AGENDA.Text = "Agendamento de Comunicação"
        '
        'mnu4FUNCOES
        '
        Me.mnu4FUNCOES.Image = My.Resources.Resources.iEQUIP_FUNCOES
        Me.mnu4FUNCOES.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu4FUNCOES.Name = "mnu4FUNCOES"
        Me.mnu4FUNCOES.Size = New System.Drawing.Size(268, 38)
        Me.mnu4FUNCOES.Text = "Funções"
        '
        'mnu4MSGESPEC
        '
        Me.mnu4MSGESPEC.Image = My.Resources.Resources.iMENSAGENS
        Me.mnu4MSGESPEC.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu4MSGESPEC.Name = "mnu4MSGESPEC"
        Me.mnu4MSGESPEC.Size = New System.Drawing.Size(268, 38)
        Me.mnu4MSGESPEC.Text = "Mensagens Específicas"
        '
        'mnu4LIBCATRACA
        '
        Me.mnu4LIBCATRACA.Image = My.Resources.Resources.iEQUIPS
        Me.mnu4LIBCATRACA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu4LIBCATRACA.Name = "mnu4LIBCATRACA"
        Me.mnu4LIBCATRACA.Size = New System.Drawing.Size(268, 38)
        Me.mnu4LIBCATRACA.Text = "Liberar Catracas"
        '
        'mnu3EQUIP_ESP
        '
        Me.mnu3EQUIP_ESP.Image = My.Resources.Resources.iEQUIP_ESP
        Me.mnu3EQUIP_ESP.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3EQUIP_ESP.Name = "mnu3EQUIP_ESP"
        Me.mnu3EQUIP_ESP.Size = New System.Drawing.Size(239, 38)
        Me.mnu3EQUIP_ESP.Text = "Equipamentos Especiais"
        '
        'mnu3CAMERAS
        '
        Me.mnu3CAMERAS.Image = My.Resources.Resources.iCAMERA
        Me.mnu3CAMERAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3CAMERAS.Name = "mnu3CAMERAS"
        Me.mnu3CAMERAS.Size = New System.Drawing.Size(239, 38)
        Me.mnu3CAMERAS.Text = "Câmeras"
        '
        'mnu3STATUS_COMU
        '
        Me.mnu3STATUS_COMU.Image = My.Resources.Resources.iONLINE
        Me.mnu3STATUS_COMU.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3STATUS_COMU.Name = "mnu3STATUS_COMU"
        Me.mnu3STATUS_COMU.Size = New System.Drawing.Size(239, 38)
        Me.mnu3STATUS_COMU.Text = "Status da Comunicação"
        '
        'mnu3VISU_ACESSOS
        '
        Me.mnu3VISU_ACESSOS.Image = CType(resources.GetObject("mnu3VISU_ACESSOS.Image"), System.Drawing.Image)
        Me.mnu3VISU_ACESSOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3VISU_ACESSOS.Name = "mnu3VISU_ACESSOS"
        Me.mnu3VISU_ACESSOS.Size = New System.Drawing.Size(239, 38)
        Me.mnu3VISU_ACESSOS.Text = "Visualizador de Acessos"
        '
        'mnu2SERVICOS_ONLINE
        '
        Me.mnu2SERVICOS_ONLINE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3AT_AUTO, Me.mnu3_BAC_REMOTO})
        Me.mnu2SERVICOS_ONLINE.Name = "mnu2SERVICOS_ONLINE"
        Me.mnu2SERVICOS_ONLINE.Size = New System.Drawing.Size(246, 38)
        Me.mnu2SERVICOS_ONLINE.Text = "Serviços Online"
        '
        'mnu3AT_AUTO
        '
        Me.mnu3AT_AUTO.Image = My.Resources.Resources.iONLINE
        Me.mnu3AT_AUTO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3AT_AUTO.Name = "mnu3AT_AUTO"
        Me.mnu3AT_AUTO.Size = New System.Drawing.Size(235, 38)
        Me.mnu3AT_AUTO.Text = "Atualizações Automáticas"
        '
        'mnu3_BAC_REMOTO
        '
        Me.mnu3_BAC_REMOTO.Image = My.Resources.Resources.iONLINE
        Me.mnu3_BAC_REMOTO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3_BAC_REMOTO.Name = "mnu3_BAC_REMOTO"
        Me.mnu3_BAC_REMOTO.Size = New System.Drawing.Size(235, 38)
        Me.mnu3_BAC_REMOTO.Text = "Backup Remoto"
        '
        'mnu2PROCESSOS
        '
        Me.mnu2PROCESSOS.Image = My.Resources.Resources.iPROCESSO
        Me.mnu2PROCESSOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2PROCESSOS.Name = "mnu2PROCESSOS"
        Me.mnu2PROCESSOS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2PROCESSOS.Text = "Processos"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(243, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CópiaDeSegurançaToolStripMenuItem, Me.mnu2IMPORTAR_BANCOS, Me.mnu3OPCOES_LIMPEZA})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(246, 38)
        Me.ToolStripMenuItem1.Text = "Banco de dados"
        '
        'CópiaDeSegurançaToolStripMenuItem
        '
        Me.CópiaDeSegurançaToolStripMenuItem.Image = My.Resources.Resources.iBACKUP
        Me.CópiaDeSegurançaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CópiaDeSegurançaToolStripMenuItem.Name = "CópiaDeSegurançaToolStripMenuItem"
        Me.CópiaDeSegurançaToolStripMenuItem.Size = New System.Drawing.Size(235, 38)
        Me.CópiaDeSegurançaToolStripMenuItem.Text = "Cópia de Segurança"
        '
        'mnu2IMPORTAR_BANCOS
        '
        Me.mnu2IMPORTAR_BANCOS.Image = My.Resources.Resources.iRECEBER
        Me.mnu2IMPORTAR_BANCOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2IMPORTAR_BANCOS.Name = "mnu2IMPORTAR_BANCOS"
        Me.mnu2IMPORTAR_BANCOS.Size = New System.Drawing.Size(235, 38)
        Me.mnu2IMPORTAR_BANCOS.Text = "Importar banco de dados"
        '
        'mnu3OPCOES_LIMPEZA
        '
        Me.mnu3OPCOES_LIMPEZA.Image = My.Resources.Resources.iDB_LIMPEZA
        Me.mnu3OPCOES_LIMPEZA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3OPCOES_LIMPEZA.Name = "mnu3OPCOES_LIMPEZA"
        Me.mnu3OPCOES_LIMPEZA.Size = New System.Drawing.Size(235, 38)
        Me.mnu3OPCOES_LIMPEZA.Text = "Opções de Limpeza"
        '
        'mnu2BOLETOS
        '
        Me.mnu2BOLETOS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3LAYOUTS_BOLETOS, Me.mnu3IMPORTACAO_BOLETOS})
        Me.mnu2BOLETOS.Name = "mnu2BOLETOS"
        Me.mnu2BOLETOS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2BOLETOS.Text = "Boletos"
        '
        'mnu3LAYOUTS_BOLETOS
        '
        Me.mnu3LAYOUTS_BOLETOS.Image = My.Resources.Resources.iLAYOUTS
        Me.mnu3LAYOUTS_BOLETOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3LAYOUTS_BOLETOS.Name = "mnu3LAYOUTS_BOLETOS"
        Me.mnu3LAYOUTS_BOLETOS.Size = New System.Drawing.Size(220, 38)
        Me.mnu3LAYOUTS_BOLETOS.Text = "Layouts de Exportação"
        '
        'mnu3IMPORTACAO_BOLETOS
        '
        Me.mnu3IMPORTACAO_BOLETOS.Image = My.Resources.Resources.iLAYOUTS
        Me.mnu3IMPORTACAO_BOLETOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3IMPORTACAO_BOLETOS.Name = "mnu3IMPORTACAO_BOLETOS"
        Me.mnu3IMPORTACAO_BOLETOS.Size = New System.Drawing.Size(220, 38)
        Me.mnu3IMPORTACAO_BOLETOS.Text = "Layouts de Retornos"
        '
        'mnu2IMPFUNC
        '
        Me.mnu2IMPFUNC.Image = My.Resources.Resources.iRECEBER
        Me.mnu2IMPFUNC.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2IMPFUNC.Name = "mnu2IMPFUNC"
        Me.mnu2IMPFUNC.Size = New System.Drawing.Size(246, 38)
        Me.mnu2IMPFUNC.Text = "Importação de Pessoas"
        '
        'mnu2NUMESP
        '
        Me.mnu2NUMESP.Image = My.Resources.Resources.iNUMESP
        Me.mnu2NUMESP.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2NUMESP.Name = "mnu2NUMESP"
        Me.mnu2NUMESP.Size = New System.Drawing.Size(246, 38)
        Me.mnu2NUMESP.Text = "Números Especiais"
        '
        'mnu2PERGUNTAS
        '
        Me.mnu2PERGUNTAS.Image = My.Resources.Resources.iPERGUNTAS
        Me.mnu2PERGUNTAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2PERGUNTAS.Name = "mnu2PERGUNTAS"
        Me.mnu2PERGUNTAS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2PERGUNTAS.Text = "Perguntas Adicionais"
        '
        'mnu2TIPOFOTO
        '
        Me.mnu2TIPOFOTO.Image = My.Resources.Resources.iTIPFOTO
        Me.mnu2TIPOFOTO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2TIPOFOTO.Name = "mnu2TIPOFOTO"
        Me.mnu2TIPOFOTO.Size = New System.Drawing.Size(246, 38)
        Me.mnu2TIPOFOTO.Text = "Tipos de Fotos de Cadastro"
        '
        'mnu2FICHA_INSCRICAO
        '
        Me.mnu2FICHA_INSCRICAO.Image = My.Resources.Resources.iESTADOCIVIL
        Me.mnu2FICHA_INSCRICAO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2FICHA_INSCRICAO.Name = "mnu2FICHA_INSCRICAO"
        Me.mnu2FICHA_INSCRICAO.Size = New System.Drawing.Size(246, 38)
        Me.mnu2FICHA_INSCRICAO.Text = "Ficha de Inscrição"
        '
        'mnu2AVISOS_SISTEMA
        '
        Me.mnu2AVISOS_SISTEMA.Image = My.Resources.Resources.iAVISOS
        Me.mnu2AVISOS_SISTEMA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2AVISOS_SISTEMA.Name = "mnu2AVISOS_SISTEMA"
        Me.mnu2AVISOS_SISTEMA.Size = New System.Drawing.Size(246, 38)
        Me.mnu2AVISOS_SISTEMA.Text = "Avisos do Sistema"
        '
        'EnvioDeEmailsToolStripMenuItem
        '
        Me.EnvioDeEmailsToolStripMenuItem.Image = My.Resources.Resources.iEMAIL_MULTIPLOS
        Me.EnvioDeEmailsToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.EnvioDeEmailsToolStripMenuItem.Name = "EnvioDeEmailsToolStripMenuItem"
        Me.EnvioDeEmailsToolStripMenuItem.Size = New System.Drawing.Size(246, 38)
        Me.EnvioDeEmailsToolStripMenuItem.Text = "Envio de Emails"
        '
        'mnu2AVISOS_EMAILS
        '
        Me.mnu2AVISOS_EMAILS.Image = My.Resources.Resources.iEMAILS
        Me.mnu2AVISOS_EMAILS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2AVISOS_EMAILS.Name = "mnu2AVISOS_EMAILS"
        Me.mnu2AVISOS_EMAILS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2AVISOS_EMAILS.Text = "Emails de Aviso"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(243, 6)
        '
        'mnu2CONFIG_ESPECIAIS
        '
        Me.mnu2CONFIG_ESPECIAIS.Image = My.Resources.Resources.iCONFIG
        Me.mnu2CONFIG_ESPECIAIS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2CONFIG_ESPECIAIS.Name = "mnu2CONFIG_ESPECIAIS"
        Me.mnu2CONFIG_ESPECIAIS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2CONFIG_ESPECIAIS.Text = "Configurações Especiais"
        '
        'mnu1RELATORIO
        '
        Me.mnu1RELATORIO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2ACESSOS, Me.mnu2REL_FINANCEIRO, Me.ToolStripSeparator4, Me.mnu2ACOMPANHAMENTOS, Me.mnu2PLANTA_BAIXA, Me.mnu2REL_IMAGENS, Me.mnu2HISTORICO, Me.mnu2HISTORICO_CLASSIF, Me.mnu2REL_NUMEROS_PROVISORIOS, Me.mnu2REL_NUMEROS_NAO_ENCONTRADOS, Me.mnu2LIBEXTRAS, Me.mnu2REL_BLOQEXTRA, Me.mnu2REL_DIST_HORARIOS, Me.mnu2REL_VEICULOS, Me.mnu2RELPESSOAS, Me.ListaDeChamadaToolStripMenuItem, Me.mnu2ETIQUETAS, Me.mnu2REL_PERSONALIZADOS})
        Me.mnu1RELATORIO.Name = "mnu1RELATORIO"
        Me.mnu1RELATORIO.Size = New System.Drawing.Size(76, 20)
        Me.mnu1RELATORIO.Text = "Relatórios"
        '
        'mnu2ACESSOS
        '
        Me.mnu2ACESSOS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3ACESSOPESSOAL, Me.mnu3ACESSODIARIO, Me.mnu3ACESSOEQUIP, Me.mnu3RESUMOACESSO, Me.mnu3ESTATISTICAS, Me.mnu3INCONFORMIDADE, Me.mnu3ULTIMO_ACESSO, Me.mnu3LIBERACOES})
        Me.mnu2ACESSOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2ACESSOS.Name = "mnu2ACESSOS"
        Me.mnu2ACESSOS.Size = New System.Drawing.Size(257, 38)
        Me.mnu2ACESSOS.Text = "Acessos"
        '
        'mnu3ACESSOPESSOAL
        '
        Me.mnu3ACESSOPESSOAL.Image = My.Resources.Resources.imgREL
        Me.mnu3ACESSOPESSOAL.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3ACESSOPESSOAL.Name = "mnu3ACESSOPESSOAL"
        Me.mnu3ACESSOPESSOAL.Size = New System.Drawing.Size(274, 38)
        Me.mnu3ACESSOPESSOAL.Text = "Acesso Pessoal"
        '
        'mnu3ACESSODIARIO
        '
        Me.mnu3ACESSODIARIO.Image = My.Resources.Resources.imgREL
        Me.mnu3ACESSODIARIO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3ACESSODIARIO.Name = "mnu3ACESSODIARIO"
        Me.mnu3ACESSODIARIO.Size = New System.Drawing.Size(274, 38)
        Me.mnu3ACESSODIARIO.Text = "Acesso Diário"
        '
        'mnu3ACESSOEQUIP
        '
        Me.mnu3ACESSOEQUIP.Image = My.Resources.Resources.imgREL
        Me.mnu3ACESSOEQUIP.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3ACESSOEQUIP.Name = "mnu3ACESSOEQUIP"
        Me.mnu3ACESSOEQUIP.Size = New System.Drawing.Size(274, 38)
        Me.mnu3ACESSOEQUIP.Text = "Acesso por Equipamento"
        '
        'mnu3RESUMOACESSO
        '
        Me.mnu3RESUMOACESSO.Image = My.Resources.Resources.imgREL
        Me.mnu3RESUMOACESSO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3RESUMOACESSO.Name = "mnu3RESUMOACESSO"
        Me.mnu3RESUMOACESSO.Size = New System.Drawing.Size(274, 38)
        Me.mnu3RESUMOACESSO.Text = "Resumo de Acessos"
        '
        'mnu3ESTATISTICAS
        '
        Me.mnu3ESTATISTICAS.Image = My.Resources.Resources.imgREL
        Me.mnu3ESTATISTICAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3ESTATISTICAS.Name = "mnu3ESTATISTICAS"
        Me.mnu3ESTATISTICAS.Size = New System.Drawing.Size(274, 38)
        Me.mnu3ESTATISTICAS.Text = "Estatísticas"
        '
        'mnu3INCONFORMIDADE
        '
        Me.mnu3INCONFORMIDADE.Image = My.Resources.Resources.imgREL
        Me.mnu3INCONFORMIDADE.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3INCONFORMIDADE.Name = "mnu3INCONFORMIDADE"
        Me.mnu3INCONFORMIDADE.Size = New System.Drawing.Size(274, 38)
        Me.mnu3INCONFORMIDADE.Text = "Inconformidades"
        '
        'mnu3ULTIMO_ACESSO
        '
        Me.mnu3ULTIMO_ACESSO.Image = My.Resources.Resources.imgREL
        Me.mnu3ULTIMO_ACESSO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3ULTIMO_ACESSO.Name = "mnu3ULTIMO_ACESSO"
        Me.mnu3ULTIMO_ACESSO.Size = New System.Drawing.Size(274, 38)
        Me.mnu3ULTIMO_ACESSO.Text = "Último Acesso"
        '
        'mnu2REL_FINANCEIRO
        '
        Me.mnu2REL_FINANCEIRO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2REL_CONTAS_RECEBER, Me.mnu2REL_CONTAS_RECEBER_ATRASO, Me.mnu3REL_CONTAS_PAGAR, Me.mnu3REL_FLUXO_CAIXA, Me.mnu2REL_PRODUTOS, Me.mnu2REL_CHEQUES})
        Me.mnu2REL_FINANCEIRO.Name = "mnu2REL_FINANCEIRO"
        Me.mnu2REL_FINANCEIRO.Size = New System.Drawing.Size(257, 38)
        Me.mnu2REL_FINANCEIRO.Text = "Financeiro"
        '
        'mnu2REL_CONTAS_RECEBER
        '
        Me.mnu2REL_CONTAS_RECEBER.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_CONTAS_RECEBER.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_CONTAS_RECEBER.Name = "mnu2REL_CONTAS_RECEBER"
        Me.mnu2REL_CONTAS_RECEBER.Size = New System.Drawing.Size(255, 38)
        Me.mnu2REL_CONTAS_RECEBER.Text = "Contas a Receber"
        '
        'mnu2REL_CONTAS_RECEBER_ATRASO
        '
        Me.mnu2REL_CONTAS_RECEBER_ATRASO.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_CONTAS_RECEBER_ATRASO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_CONTAS_RECEBER_ATRASO.Name = "mnu2REL_CONTAS_RECEBER_ATRASO"
        Me.mnu2REL_CONTAS_RECEBER_ATRASO.Size = New System.Drawing.Size(255, 38)
        Me.mnu2REL_CONTAS_RECEBER_ATRASO.Text = "Contas a Receber em Atraso"
        '
        'mnu3REL_CONTAS_PAGAR
        '
        Me.mnu3REL_CONTAS_PAGAR.Image = My.Resources.Resources.imgREL
        Me.mnu3REL_CONTAS_PAGAR.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3REL_CONTAS_PAGAR.Name = "mnu3REL_CONTAS_PAGAR"
        Me.mnu3REL_CONTAS_PAGAR.Size = New System.Drawing.Size(255, 38)
        Me.mnu3REL_CONTAS_PAGAR.Text = "Contas a Pagar"
        '
        'mnu3REL_FLUXO_CAIXA
        '
        Me.mnu3REL_FLUXO_CAIXA.Image = My.Resources.Resources.imgREL
        Me.mnu3REL_FLUXO_CAIXA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3REL_FLUXO_CAIXA.Name = "mnu3REL_FLUXO_CAIXA"
        Me.mnu3REL_FLUXO_CAIXA.Size = New System.Drawing.Size(255, 38)
        Me.mnu3REL_FLUXO_CAIXA.Text = "Fluxo de Caixa"
        '
        'mnu2REL_PRODUTOS
        '
        Me.mnu2REL_PRODUTOS.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_PRODUTOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_PRODUTOS.Name = "mnu2REL_PRODUTOS"
        Me.mnu2REL_PRODUTOS.Size = New System.Drawing.Size(255, 38)
        Me.mnu2REL_PRODUTOS.Text = "Produtos"
        '
        'mnu2REL_CHEQUES
        '
        Me.mnu2REL_CHEQUES.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_CHEQUES.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_CHEQUES.Name = "mnu2REL_CHEQUES"
        Me.mnu2REL_CHEQUES.Size = New System.Drawing.Size(255, 38)
        Me.mnu2REL_CHEQUES.Text = "Cheques"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(254, 6)
        '
        'mnu2ACOMPANHAMENTOS
        '
        Me.mnu2ACOMPANHAMENTOS.Image = My.Resources.Resources.iACOMPANHAMENTOS_M
        Me.mnu2ACOMPANHAMENTOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2ACOMPANHAMENTOS.Name = "mnu2ACOMPANHAMENTOS"
        Me.mnu2ACOMPANHAMENTOS.Size = New System.Drawing.Size(257, 38)
        Me.mnu2ACOMPANHAMENTOS.Text = "Acompanhamentos"
        '
        'mnu2PLANTA_BAIXA
        '
        Me.mnu2PLANTA_BAIXA.Image = My.Resources.Resources.iPLANTA
        Me.mnu2PLANTA_BAIXA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2PLANTA_BAIXA.Name = "mnu2PLANTA_BAIXA"
        Me.mnu2PLANTA_BAIXA.Size = New System.Drawing.Size(257, 38)
        Me.mnu2PLANTA_BAIXA.Text = "Plantas Baixas"
        '
        'mnu2REL_IMAGENS
        '
        Me.mnu2REL_IMAGENS.Image = My.Resources.Resources.iREL_FOTOS
        Me.mnu2REL_IMAGENS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_IMAGENS.Name = "mnu2REL_IMAGENS"
        Me.mnu2REL_IMAGENS.Size = New System.Drawing.Size(257, 38)
        Me.mnu2REL_IMAGENS.Text = "Imagens salvas"
        '
        'mnu2HISTORICO
        '
        Me.mnu2HISTORICO.Image = My.Resources.Resources.imgREL
        Me.mnu2HISTORICO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2HISTORICO.Name = "mnu2HISTORICO"
        Me.mnu2HISTORICO.Size = New System.Drawing.Size(257, 38)
        Me.mnu2HISTORICO.Text = "Histórico de Números Usados"
        '
        'mnu2HISTORICO_CLASSIF
        '
        Me.mnu2HISTORICO_CLASSIF.Image = My.Resources.Resources.imgREL
        Me.mnu2HISTORICO_CLASSIF.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2HISTORICO_CLASSIF.Name = "mnu2HISTORICO_CLASSIF"
        Me.mnu2HISTORICO_CLASSIF.Size = New System.Drawing.Size(257, 38)
        Me.mnu2HISTORICO_CLASSIF.Text = "Histórico de Classificações"
        '
        'mnu2REL_NUMEROS_PROVISORIOS
        '
        Me.mnu2REL_NUMEROS_PROVISORIOS.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_NUMEROS_PROVISORIOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_NUMEROS_PROVISORIOS.Name = "mnu2REL_NUMEROS_PROVISORIOS"
        Me.mnu2REL_NUMEROS_PROVISORIOS.Size = New System.Drawing.Size(257, 38)
        Me.mnu2REL_NUMEROS_PROVISORIOS.Text = "Números Provisórios"
        '
        'mnu2REL_NUMEROS_NAO_ENCONTRADOS
        '
        Me.mnu2REL_NUMEROS_NAO_ENCONTRADOS.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_NUMEROS_NAO_ENCONTRADOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_NUMEROS_NAO_ENCONTRADOS.Name = "mnu2REL_NUMEROS_NAO_ENCONTRADOS"
        Me.mnu2REL_NUMEROS_NAO_ENCONTRADOS.Size = New System.Drawing.Size(257, 38)
        Me.mnu2REL_NUMEROS_NAO_ENCONTRADOS.Text = "Números Não Encontrados"
        '
        'mnu2LIBEXTRAS
        '
        Me.mnu2LIBEXTRAS.Image = My.Resources.Resources.imgREL
        Me.mnu2LIBEXTRAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2LIBEXTRAS.Name = "mnu2LIBEXTRAS"
        Me.mnu2LIBEXTRAS.Size = New System.Drawing.Size(257, 38)
        Me.mnu2LIBEXTRAS.Text = "Liberações Extras"
        '
        'mnu2REL_BLOQEXTRA
        '
        Me.mnu2REL_BLOQEXTRA.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_BLOQEXTRA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_BLOQEXTRA.Name = "mnu2REL_BLOQEXTRA"
        Me.mnu2REL_BLOQEXTRA.Size = New System.Drawing.Size(257, 38)
        Me.mnu2REL_BLOQEXTRA.Text = "Bloqueios Extras"
        '
        'mnu2REL_DIST_HORARIOS
        '
        Me.mnu2REL_DIST_HORARIOS.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_DIST_HORARIOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_DIST_HORARIOS.Name = "mnu2REL_DIST_HORARIOS"
        Me.mnu2REL_DIST_HORARIOS.Size = New System.Drawing.Size(257, 38)
        Me.mnu2REL_DIST_HORARIOS.Text = "Distribuição de Horários"
        '
        'mnu2REL_VEICULOS
        '
        Me.mnu2REL_VEICULOS.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_VEICULOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_VEICULOS.Name = "mnu2REL_VEICULOS"
        Me.mnu2REL_VEICULOS.Size = New System.Drawing.Size(257, 38)
        Me.mnu2REL_VEICULOS.Text = "Veículos"
        '
        'mnu2RELPESSOAS
        '
        Me.mnu2RELPESSOAS.Image = My.Resources.Resources.imgREL
        Me.mnu2RELPESSOAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2RELPESSOAS.Name = "mnu2RELPESSOAS"
        Me.mnu2RELPESSOAS.Size = New System.Drawing.Size(257, 38)
        Me.mnu2RELPESSOAS.Text = "Pessoas"
        '
        'ListaDeChamadaToolStripMenuItem
        '
        Me.ListaDeChamadaToolStripMenuItem.Image = My.Resources.Resources.imgREL
        Me.ListaDeChamadaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ListaDeChamadaToolStripMenuItem.Name = "ListaDeChamadaToolStripMenuItem"
        Me.ListaDeChamadaToolStripMenuItem.Size = New System.Drawing.Size(257, 38)
        Me.ListaDeChamadaToolStripMenuItem.Text = "Lista de Chamada"
        '
        'mnu2ETIQUETAS
        '
        Me.mnu2ETIQUETAS.Image = My.Resources.Resources.iETIQUETA
        Me.mnu2ETIQUETAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2ETIQUETAS.Name = "mnu2ETIQUETAS"
        Me.mnu2ETIQUETAS.Size = New System.Drawing.Size(257, 38)
        Me.mnu2ETIQUETAS.Text = "Etiquetas"
        '
        'mnu2REL_PERSONALIZADOS
        '
        Me.mnu2REL_PERSONALIZADOS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3REL_PERSONALIZADOS_CADASTRO})
        Me.mnu2REL_PERSONALIZADOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_PERSONALIZADOS.Name = "mnu2REL_PERSONALIZADOS"
        Me.mnu2REL_PERSONALIZADOS.Size = New System.Drawing.Size(257, 38)
        Me.mnu2REL_PERSONALIZADOS.Text = "Personalizados"
        '
        'mnu3REL_PERSONALIZADOS_CADASTRO
        '
        Me.mnu3REL_PERSONALIZADOS_CADASTRO.Image = My.Resources.Resources.imgREL_PERSONALIZADO
        Me.mnu3REL_PERSONALIZADOS_CADASTRO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3REL_PERSONALIZADOS_CADASTRO.Name = "mnu3REL_PERSONALIZADOS_CADASTRO"
        Me.mnu3REL_PERSONALIZADOS_CADASTRO.Size = New System.Drawing.Size(142, 38)
        Me.mnu3REL_PERSONALIZADOS_CADASTRO.Text = "Cadastro"
        '
        'mnu1JANELA
        '
        Me.mnu1JANELA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2FECHAR_TODAS})
        Me.mnu1JANELA.Name = "mnu1JANELA"
        Me.mnu1JANELA.Size = New System.Drawing.Size(55, 20)
        Me.mnu1JANELA.Text = "Janela"
        '
        'mnu2FECHAR_TODAS
        '
        Me.mnu2FECHAR_TODAS.Image = My.Resources.Resources.iFECHAR_TODAS
        Me.mnu2FECHAR_TODAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2FECHAR_TODAS.Name = "mnu2FECHAR_TODAS"
        Me.mnu2FECHAR_TODAS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mnu2FECHAR_TODAS.Size = New System.Drawing.Size(210, 38)
        Me.mnu2FECHAR_TODAS.Text = "Fechar Todas"
        '
        'mnu1AJUDA
        '
        Me.mnu1AJUDA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2CONTEUDO_AJUDA, Me.mnu2OBTER_SUPORTE, Me.ToolStripSeparator7, Me.mnu2SOBRE})
        Me.mnu1AJUDA.Name = "mnu1AJUDA"
        Me.mnu1AJUDA.Size = New System.Drawing.Size(52, 20)
        Me.mnu1AJUDA.Text = "Ajuda"
        '
        'mnu2CONTEUDO_AJUDA
        '
        Me.mnu2CONTEUDO_AJUDA.Image = My.Resources.Resources.iAJUDA
        Me.mnu2CONTEUDO_AJUDA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2CONTEUDO_AJUDA.Name = "mnu2CONTEUDO_AJUDA"
        Me.mnu2CONTEUDO_AJUDA.Size = New System.Drawing.Size(209, 38)
        Me.mnu2CONTEUDO_AJUDA.Text = "Conteúdo da Ajuda"
        '
        'mnu2OBTER_SUPORTE
        '
        Me.mnu2OBTER_SUPORTE.Image = My.Resources.Resources.iSUPORTE
        Me.mnu2OBTER_SUPORTE.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2OBTER_SUPORTE.Name = "mnu2OBTER_SUPORTE"
        Me.mnu2OBTER_SUPORTE.Size = New System.Drawing.Size(209, 38)
        Me.mnu2OBTER_SUPORTE.Text = "Como Obter Suporte"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(206, 6)
        '
        'mnu2SOBRE
        '
        Me.mnu2SOBRE.Name = "mnu2SOBRE"
        Me.mnu2SOBRE.Size = New System.Drawing.Size(209, 38)
        Me.mnu2SOBRE.Text = "Sobre o Sistema"
        '
        'lnkMENSAGENS
        '
        Me.lnkMENSAGENS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkMENSAGENS.AutoSize = True
        Me.lnkMENSAGENS.Location = New System.Drawing.Point(123, 5)
        Me.lnkMENSAGENS.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lnkMENSAGENS.Name = "lnkMENSAGENS"
        Me.lnkMENSAGENS.Size = New System.Drawing.Size(70, 13)
        Me.lnkMENSAGENS.TabIndex = 8
        Me.lnkMENSAGENS.TabStop = True
        Me.lnkMENSAGENS.Text = "Mensagens"
        Me.lnkMENSAGENS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'imgMensagemAviso
        '
        Me.imgMensagemAviso.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgMensagemAviso.Image = My.Resources.Resources.invalido
        Me.imgMensagemAviso.Location = New System.Drawing.Point(199, 3)
        Me.imgMensagemAviso.Name = "imgMensagemAviso"
        Me.imgMensagemAviso.Size = New System.Drawing.Size(19, 17)
        Me.imgMensagemAviso.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgMensagemAviso.TabIndex = 10
        Me.imgMensagemAviso.TabStop = False
        Me.imgMensagemAviso.Visible = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.BackColor = System.Drawing.SystemColors.Menu
        Me.FlowLayoutPanel1.Controls.Add(Me.imgMensagemAviso)
        Me.FlowLayoutPanel1.Controls.Add(Me.lnkMENSAGENS)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(807, 1)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(221, 23)
        Me.FlowLayoutPanel1.TabIndex = 11
        '
        'mnu3LIBERACOES
        '
        Me.mnu3LIBERACOES.Image = My.Resources.Resources.imgREL
        Me.mnu3LIBERACOES.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3LIBERACOES.Name = "mnu3LIBERACOES"
        Me.mnu3LIBERACOES.Size = New System.Drawing.Size(274, 38)
        Me.mnu3LIBERACOES.Text = "Liberações Manuais de Catracas"
        '
        'frmPRINCIPAL
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.BackgroundImage = My.Resources.Resources.fundo_workspace
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1028, 595)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.pnlBOTOES)
        Me.Controls.Add(Me.MenuStrip)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "frmPRINCIPAL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " "
        Me.pnlBOTOES.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.imgLOGO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.imgMensagemAviso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
