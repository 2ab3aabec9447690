Partial Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.nudTEC_NIVEL_SEGURANCA.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudTEC_NIVEL_SEGURANCA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTEC_NIVEL_SEGURANCA.Name = "nudTEC_NIVEL_SEGURANCA"
        Me.nudTEC_NIVEL_SEGURANCA.Size = New System.Drawing.Size(55, 21)
        Me.nudTEC_NIVEL_SEGURANCA.TabIndex = 124
        Me.nudTEC_NIVEL_SEGURANCA.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label71.Location = New System.Drawing.Point(19, 164)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(116, 13)
        Me.Label71.TabIndex = 129
        Me.Label71.Text = "Nível de segurança"
        '
        'nudTEC_TIMEOUT_IDENTIFICACAO
        '
        Me.nudTEC_TIMEOUT_IDENTIFICACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudTEC_TIMEOUT_IDENTIFICACAO.Location = New System.Drawing.Point(259, 184)
        Me.nudTEC_TIMEOUT_IDENTIFICACAO.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudTEC_TIMEOUT_IDENTIFICACAO.Name = "nudTEC_TIMEOUT_IDENTIFICACAO"
        Me.nudTEC_TIMEOUT_IDENTIFICACAO.Size = New System.Drawing.Size(55, 21)
        Me.nudTEC_TIMEOUT_IDENTIFICACAO.TabIndex = 125
        '
        'nudTEC_MINIMO_CAPTURA
        '
        Me.nudTEC_MINIMO_CAPTURA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudTEC_MINIMO_CAPTURA.Location = New System.Drawing.Point(259, 84)
        Me.nudTEC_MINIMO_CAPTURA.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudTEC_MINIMO_CAPTURA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTEC_MINIMO_CAPTURA.Name = "nudTEC_MINIMO_CAPTURA"
        Me.nudTEC_MINIMO_CAPTURA.Size = New System.Drawing.Size(55, 21)
        Me.nudTEC_MINIMO_CAPTURA.TabIndex = 123
        Me.nudTEC_MINIMO_CAPTURA.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'nudTEC_QUALIDADE_MINIMA
        '
        Me.nudTEC_QUALIDADE_MINIMA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudTEC_QUALIDADE_MINIMA.Location = New System.Drawing.Point(259, 57)
        Me.nudTEC_QUALIDADE_MINIMA.Name = "nudTEC_QUALIDADE_MINIMA"
        Me.nudTEC_QUALIDADE_MINIMA.Size = New System.Drawing.Size(55, 21)
        Me.nudTEC_QUALIDADE_MINIMA.TabIndex = 122
        Me.nudTEC_QUALIDADE_MINIMA.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label69.Location = New System.Drawing.Point(19, 192)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(146, 13)
        Me.Label69.TabIndex = 121
        Me.Label69.Text = "Timeout de identificação"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label67.Location = New System.Drawing.Point(19, 91)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(174, 13)
        Me.Label67.TabIndex = 120
        Me.Label67.Text = "Mínimo de captura de digitais"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(19, 128)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(115, 13)
        Me.Label68.TabIndex = 119
        Me.Label68.Text = "Biometria Online"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label70.Location = New System.Drawing.Point(19, 65)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(110, 13)
        Me.Label70.TabIndex = 118
        Me.Label70.Text = "Qualidade mínima"
        '
        'pnlTRIX
        '
        Me.pnlTRIX.BackColor = System.Drawing.Color.White
        Me.pnlTRIX.Controls.Add(Me.chkTRIX_DETECTAR_CENTRO_DEDO)
        Me.pnlTRIX.Controls.Add(Me.nudTRIX_MINIMO_CAPTURA)
        Me.pnlTRIX.Controls.Add(Me.nudTRIX_QUALIDADE_MINIMA)
        Me.pnlTRIX.Controls.Add(Me.Label75)
        Me.pnlTRIX.Controls.Add(Me.Label76)
        Me.pnlTRIX.Controls.Add(Me.Label77)
        Me.pnlTRIX.Location = New System.Drawing.Point(865, 112)
        Me.pnlTRIX.Name = "pnlTRIX"
        Me.pnlTRIX.Size = New System.Drawing.Size(437, 420)
        Me.pnlTRIX.TabIndex = 137
        Me.pnlTRIX.Visible = False
        '
        'chkTRIX_DETECTAR_CENTRO_DEDO
        '
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.AutoSize = True
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.Location = New System.Drawing.Point(22, 117)
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.Name = "chkTRIX_DETECTAR_CENTRO_DEDO"
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.Size = New System.Drawing.Size(165, 17)
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.TabIndex = 127
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.TabStop = False
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.Text = "Detectar centro do dedo"
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.UseVisualStyleBackColor = True
        '
        'nudTRIX_MINIMO_CAPTURA
        '
        Me.nudTRIX_MINIMO_CAPTURA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudTRIX_MINIMO_CAPTURA.Location = New System.Drawing.Point(259, 80)
        Me.nudTRIX_MINIMO_CAPTURA.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudTRIX_MINIMO_CAPTURA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTRIX_MINIMO_CAPTURA.Name = "nudTRIX_MINIMO_CAPTURA"
        Me.nudTRIX_MINIMO_CAPTURA.Size = New System.Drawing.Size(55, 21)
        Me.nudTRIX_MINIMO_CAPTURA.TabIndex = 123
        Me.nudTRIX_MINIMO_CAPTURA.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'nudTRIX_QUALIDADE_MINIMA
        '
        Me.nudTRIX_QUALIDADE_MINIMA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudTRIX_QUALIDADE_MINIMA.Location = New System.Drawing.Point(259, 53)
        Me.nudTRIX_QUALIDADE_MINIMA.Name = "nudTRIX_QUALIDADE_MINIMA"
        Me.nudTRIX_QUALIDADE_MINIMA.Size = New System.Drawing.Size(55, 21)
        Me.nudTRIX_QUALIDADE_MINIMA.TabIndex = 122
        Me.nudTRIX_QUALIDADE_MINIMA.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label75.Location = New System.Drawing.Point(19, 87)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(174, 13)
        Me.Label75.TabIndex = 120
        Me.Label75.Text = "Mínimo de captura de digitais"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.Location = New System.Drawing.Point(19, 24)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(154, 13)
        Me.Label76.TabIndex = 119
        Me.Label76.Text = "Cadastro com hamster"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label77.Location = New System.Drawing.Point(19, 61)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(110, 13)
        Me.Label77.TabIndex = 118
        Me.Label77.Text = "Qualidade mínima"
        '
        'pnlVISUALIZADOR_ACESSOS
        '
        Me.pnlVISUALIZADOR_ACESSOS.BackColor = System.Drawing.Color.White
        Me.pnlVISUALIZADOR_ACESSOS.Controls.Add(Me.cboEQUIPAMENTOS)
        Me.pnlVISUALIZADOR_ACESSOS.Controls.Add(Me.Label73)
        Me.pnlVISUALIZADOR_ACESSOS.Controls.Add(Me.chkPERMITEVISUALIZAR)
        Me.pnlVISUALIZADOR_ACESSOS.Controls.Add(Me.Label74)
        Me.pnlVISUALIZADOR_ACESSOS.Location = New System.Drawing.Point(835, 140)
        Me.pnlVISUALIZADOR_ACESSOS.Name = "pnlVISUALIZADOR_ACESSOS"
        Me.pnlVISUALIZADOR_ACESSOS.Size = New System.Drawing.Size(437, 420)
        Me.pnlVISUALIZADOR_ACESSOS.TabIndex = 138
        Me.pnlVISUALIZADOR_ACESSOS.Visible = False
        '
        'cboEQUIPAMENTOS
        '
        Me.cboEQUIPAMENTOS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboEQUIPAMENTOS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboEQUIPAMENTOS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEQUIPAMENTOS.Enabled = False
        Me.cboEQUIPAMENTOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboEQUIPAMENTOS.FormattingEnabled = True
        Me.cboEQUIPAMENTOS.Location = New System.Drawing.Point(169, 80)
        Me.cboEQUIPAMENTOS.Name = "cboEQUIPAMENTOS"
        Me.cboEQUIPAMENTOS.Size = New System.Drawing.Size(182, 21)
        Me.cboEQUIPAMENTOS.TabIndex = 136
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.Location = New System.Drawing.Point(17, 89)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(81, 13)
        Me.Label73.TabIndex = 137
        Me.Label73.Text = "Equipamento"
        '
        'chkPERMITEVISUALIZAR
        '
        Me.chkPERMITEVISUALIZAR.AutoSize = True
        Me.chkPERMITEVISUALIZAR.Location = New System.Drawing.Point(22, 60)
        Me.chkPERMITEVISUALIZAR.Name = "chkPERMITEVISUALIZAR"
        Me.chkPERMITEVISUALIZAR.Size = New System.Drawing.Size(336, 17)
        Me.chkPERMITEVISUALIZAR.TabIndex = 127
        Me.chkPERMITEVISUALIZAR.TabStop = False
        Me.chkPERMITEVISUALIZAR.Text = "Permitir registrar acessos em Visualizador de Acessos"
        Me.chkPERMITEVISUALIZAR.UseVisualStyleBackColor = True
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(19, 24)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(274, 13)
        Me.Label74.TabIndex = 119
        Me.Label74.Text = "Configuração do Visualizador de Acessos"
        '
        'pnlBIOMETRIA_GALNELIA
        '
        Me.pnlBIOMETRIA_GALNELIA.BackColor = System.Drawing.Color.White
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.lnkGERENCIADOR_GRIAULE)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.lnkREGISTRAR_BIO_GALNELIA)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.txtSECBIO_CHAVELICENCA)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label84)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label83)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.nudSECBIO_ROTACAO_MAXIMA)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label82)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.nudSECBIO_TOLERANCIA)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label81)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label80)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.chkSECBIO_DESATIVAR_CONFERENCIA)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.nudSECBIO_MINIMO_CAPTURAS)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label79)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.cboSECBIO_QUALIDADE_MINIMA)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label78)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label85)
        Me.pnlBIOMETRIA_GALNELIA.Location = New System.Drawing.Point(810, 161)
        Me.pnlBIOMETRIA_GALNELIA.Name = "pnlBIOMETRIA_GALNELIA"
        Me.pnlBIOMETRIA_GALNELIA.Size = New System.Drawing.Size(437, 420)
        Me.pnlBIOMETRIA_GALNELIA.TabIndex = 139
        Me.pnlBIOMETRIA_GALNELIA.Visible = False
        '
        'lnkGERENCIADOR_GRIAULE
        '
        Me.lnkGERENCIADOR_GRIAULE.AutoSize = True
        Me.lnkGERENCIADOR_GRIAULE.Location = New System.Drawing.Point(19, 350)
        Me.lnkGERENCIADOR_GRIAULE.Name = "lnkGERENCIADOR_GRIAULE"
        Me.lnkGERENCIADOR_GRIAULE.Size = New System.Drawing.Size(203, 13)
        Me.lnkGERENCIADOR_GRIAULE.TabIndex = 140
        Me.lnkGERENCIADOR_GRIAULE.TabStop = True
        Me.lnkGERENCIADOR_GRIAULE.Text = "Gerenciador avançado de licenças"
        '
        'lnkREGISTRAR_BIO_GALNELIA
        '
        Me.lnkREGISTRAR_BIO_GALNELIA.AutoSize = True
        Me.lnkREGISTRAR_BIO_GALNELIA.Location = New System.Drawing.Point(19, 319)
        Me.lnkREGISTRAR_BIO_GALNELIA.Name = "lnkREGISTRAR_BIO_GALNELIA"
        Me.lnkREGISTRAR_BIO_GALNELIA.Size = New System.Drawing.Size(94, 13)
        Me.lnkREGISTRAR_BIO_GALNELIA.TabIndex = 139
        Me.lnkREGISTRAR_BIO_GALNELIA.TabStop = True
        Me.lnkREGISTRAR_BIO_GALNELIA.Text = "Instalar licença"
        '
        'txtSECBIO_CHAVELICENCA
        '
        Me.txtSECBIO_CHAVELICENCA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtSECBIO_CHAVELICENCA.Location = New System.Drawing.Point(22, 295)
        Me.txtSECBIO_CHAVELICENCA.MaxLength = 300
        Me.txtSECBIO_CHAVELICENCA.Name = "txtSECBIO_CHAVELICENCA"
        Me.txtSECBIO_CHAVELICENCA.Size = New System.Drawing.Size(377, 21)
        Me.txtSECBIO_CHAVELICENCA.TabIndex = 136
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label84.Location = New System.Drawing.Point(19, 276)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(105, 13)
        Me.Label84.TabIndex = 135
        Me.Label84.Text = "Chave de licença"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.Location = New System.Drawing.Point(19, 254)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(56, 13)
        Me.Label83.TabIndex = 134
        Me.Label83.Text = "Licença"
        '
        'nudSECBIO_ROTACAO_MAXIMA
        '
        Me.nudSECBIO_ROTACAO_MAXIMA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudSECBIO_ROTACAO_MAXIMA.Location = New System.Drawing.Point(238, 208)
        Me.nudSECBIO_ROTACAO_MAXIMA.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.nudSECBIO_ROTACAO_MAXIMA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSECBIO_ROTACAO_MAXIMA.Name = "nudSECBIO_ROTACAO_MAXIMA"
        Me.nudSECBIO_ROTACAO_MAXIMA.Size = New System.Drawing.Size(55, 21)
        Me.nudSECBIO_ROTACAO_MAXIMA.TabIndex = 133
        Me.nudSECBIO_ROTACAO_MAXIMA.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label82.Location = New System.Drawing.Point(19, 216)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(103, 13)
        Me.Label82.TabIndex = 132
        Me.Label82.Text = "Rotação máxima"
        '
        'nudSECBIO_TOLERANCIA
        '
        Me.nudSECBIO_TOLERANCIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudSECBIO_TOLERANCIA.Location = New System.Drawing.Point(238, 181)
        Me.nudSECBIO_TOLERANCIA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSECBIO_TOLERANCIA.Name = "nudSECBIO_TOLERANCIA"
        Me.nudSECBIO_TOLERANCIA.Size = New System.Drawing.Size(55, 21)
        Me.nudSECBIO_TOLERANCIA.TabIndex = 131
        Me.nudSECBIO_TOLERANCIA.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label81.Location = New System.Drawing.Point(19, 189)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(66, 13)
        Me.Label81.TabIndex = 130
        Me.Label81.Text = "Tolerância"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.Location = New System.Drawing.Point(19, 154)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(80, 13)
        Me.Label80.TabIndex = 129
        Me.Label80.Text = "Verificação"
        '
        'chkSECBIO_DESATIVAR_CONFERENCIA
        '
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.AutoSize = True
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.Location = New System.Drawing.Point(22, 115)
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.Name = "chkSECBIO_DESATIVAR_CONFERENCIA"
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.Size = New System.Drawing.Size(289, 17)
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.TabIndex = 128
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.TabStop = False
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.Text = "Desativar conferência de digitais ao cadastrar"
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.UseVisualStyleBackColor = True
        '
        'nudSECBIO_MINIMO_CAPTURAS
        '
        Me.nudSECBIO_MINIMO_CAPTURAS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudSECBIO_MINIMO_CAPTURAS.Location = New System.Drawing.Point(238, 79)
        Me.nudSECBIO_MINIMO_CAPTURAS.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudSECBIO_MINIMO_CAPTURAS.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSECBIO_MINIMO_CAPTURAS.Name = "nudSECBIO_MINIMO_CAPTURAS"
        Me.nudSECBIO_MINIMO_CAPTURAS.Size = New System.Drawing.Size(55, 21)
        Me.nudSECBIO_MINIMO_CAPTURAS.TabIndex = 125
        Me.nudSECBIO_MINIMO_CAPTURAS.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label79.Location = New System.Drawing.Point(19, 87)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(174, 13)
        Me.Label79.TabIndex = 124
        Me.Label79.Text = "Mínimo de captura de digitais"
        '
        'cboSECBIO_QUALIDADE_MINIMA
        '
        Me.cboSECBIO_QUALIDADE_MINIMA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboSECBIO_QUALIDADE_MINIMA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboSECBIO_QUALIDADE_MINIMA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSECBIO_QUALIDADE_MINIMA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboSECBIO_QUALIDADE_MINIMA.FormattingEnabled = True
        Me.cboSECBIO_QUALIDADE_MINIMA.Location = New System.Drawing.Point(238, 52)
        Me.cboSECBIO_QUALIDADE_MINIMA.MaxLength = 50
        Me.cboSECBIO_QUALIDADE_MINIMA.Name = "cboSECBIO_QUALIDADE_MINIMA"
        Me.cboSECBIO_QUALIDADE_MINIMA.Size = New System.Drawing.Size(119, 21)
        Me.cboSECBIO_QUALIDADE_MINIMA.TabIndex = 122
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label78.Location = New System.Drawing.Point(19, 60)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(110, 13)
        Me.Label78.TabIndex = 121
        Me.Label78.Text = "Qualidade mínima"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.Location = New System.Drawing.Point(19, 24)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(65, 13)
        Me.Label85.TabIndex = 120
        Me.Label85.Text = "Cadastro"
        '
        'pnlANVIZ
        '
        Me.pnlANVIZ.BackColor = System.Drawing.Color.White
        Me.pnlANVIZ.Controls.Add(Me.nudANVIZ_MIN_DIGITAIS)
        Me.pnlANVIZ.Controls.Add(Me.Label86)
        Me.pnlANVIZ.Controls.Add(Me.Label87)
        Me.pnlANVIZ.Location = New System.Drawing.Point(749, 209)
        Me.pnlANVIZ.Name = "pnlANVIZ"
        Me.pnlANVIZ.Size = New System.Drawing.Size(437, 420)
        Me.pnlANVIZ.TabIndex = 140
        Me.pnlANVIZ.Visible = False
        '
        'nudANVIZ_MIN_DIGITAIS
        '
        Me.nudANVIZ_MIN_DIGITAIS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudANVIZ_MIN_DIGITAIS.Location = New System.Drawing.Point(259, 53)
        Me.nudANVIZ_MIN_DIGITAIS.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudANVIZ_MIN_DIGITAIS.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudANVIZ_MIN_DIGITAIS.Name = "nudANVIZ_MIN_DIGITAIS"
        Me.nudANVIZ_MIN_DIGITAIS.Size = New System.Drawing.Size(55, 21)
        Me.nudANVIZ_MIN_DIGITAIS.TabIndex = 123
        Me.nudANVIZ_MIN_DIGITAIS.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label86.Location = New System.Drawing.Point(19, 60)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(174, 13)
        Me.Label86.TabIndex = 120
        Me.Label86.Text = "Mínimo de captura de digitais"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.Location = New System.Drawing.Point(19, 24)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(154, 13)
        Me.Label87.TabIndex = 119
        Me.Label87.Text = "Cadastro com hamster"
        '
        'pnlRECIBOS
        '
        Me.pnlRECIBOS.BackColor = System.Drawing.Color.White
        Me.pnlRECIBOS.Controls.Add(Me.txtCOMANDOCORTE)
        Me.pnlRECIBOS.Controls.Add(Me.cboMODELOIMPRESSORA)
        Me.pnlRECIBOS.Controls.Add(Me.lblCOMANDODECORTE)
        Me.pnlRECIBOS.Controls.Add(Me.lblMODELOIMPRESSORA)
        Me.pnlRECIBOS.Controls.Add(Me.chkRECIBO_INCLUIR_OBS)
        Me.pnlRECIBOS.Controls.Add(Me.chkRECIBO_OCULTAR_NUMERO)
        Me.pnlRECIBOS.Controls.Add(Me.chkRECIBO_OCULTAR_DADOS_EMPRESA)
        Me.pnlRECIBOS.Controls.Add(Me.cboIDENTRECIBO)
        Me.pnlRECIBOS.Controls.Add(Me.Label96)
        Me.pnlRECIBOS.Location = New System.Drawing.Point(696, 233)
        Me.pnlRECIBOS.Name = "pnlRECIBOS"
        Me.pnlRECIBOS.Size = New System.Drawing.Size(437, 420)
        Me.pnlRECIBOS.TabIndex = 78
        Me.pnlRECIBOS.Visible = False
        '
        'txtCOMANDOCORTE
        '
        Me.txtCOMANDOCORTE.Enabled = False
        Me.txtCOMANDOCORTE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCOMANDOCORTE.Location = New System.Drawing.Point(241, 216)
        Me.txtCOMANDOCORTE.MaxLength = 250
        Me.txtCOMANDOCORTE.Name = "txtCOMANDOCORTE"
        Me.txtCOMANDOCORTE.Size = New System.Drawing.Size(160, 21)
        Me.txtCOMANDOCORTE.TabIndex = 141
        '
        'cboMODELOIMPRESSORA
        '
        Me.cboMODELOIMPRESSORA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboMODELOIMPRESSORA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboMODELOIMPRESSORA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMODELOIMPRESSORA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboMODELOIMPRESSORA.FormattingEnabled = True
        Me.cboMODELOIMPRESSORA.Items.AddRange(New Object() {"Diebold", "Epson", "Outra"})
        Me.cboMODELOIMPRESSORA.Location = New System.Drawing.Point(241, 185)
        Me.cboMODELOIMPRESSORA.Name = "cboMODELOIMPRESSORA"
        Me.cboMODELOIMPRESSORA.Size = New System.Drawing.Size(161, 21)
        Me.cboMODELOIMPRESSORA.TabIndex = 140
        '
        'lblCOMANDODECORTE
        '
        Me.lblCOMANDODECORTE.AutoSize = True
        Me.lblCOMANDODECORTE.Location = New System.Drawing.Point(26, 221)
        Me.lblCOMANDODECORTE.Name = "lblCOMANDODECORTE"
        Me.lblCOMANDODECORTE.Size = New System.Drawing.Size(116, 13)
        Me.lblCOMANDODECORTE.TabIndex = 139
        Me.lblCOMANDODECORTE.Text = "Comando de Corte"
        '
        'lblMODELOIMPRESSORA
        '
        Me.lblMODELOIMPRESSORA.AutoSize = True
        Me.lblMODELOIMPRESSORA.Location = New System.Drawing.Point(25, 187)
        Me.lblMODELOIMPRESSORA.Name = "lblMODELOIMPRESSORA"
        Me.lblMODELOIMPRESSORA.Size = New System.Drawing.Size(117, 13)
        Me.lblMODELOIMPRESSORA.TabIndex = 138
        Me.lblMODELOIMPRESSORA.Text = "Modelo Impressora"
        '
        'chkRECIBO_INCLUIR_OBS
        '
        Me.chkRECIBO_INCLUIR_OBS.AutoSize = True
        Me.chkRECIBO_INCLUIR_OBS.Location = New System.Drawing.Point(29, 136)
        Me.chkRECIBO_INCLUIR_OBS.Name = "chkRECIBO_INCLUIR_OBS"
        Me.chkRECIBO_INCLUIR_OBS.Size = New System.Drawing.Size(266, 17)
        Me.chkRECIBO_INCLUIR_OBS.TabIndex = 18
        Me.chkRECIBO_INCLUIR_OBS.TabStop = False
        Me.chkRECIBO_INCLUIR_OBS.Text = "Incluir observação da conta na impressão"
        Me.chkRECIBO_INCLUIR_OBS.UseVisualStyleBackColor = True
        '
        'chkRECIBO_OCULTAR_NUMERO
        '
        Me.chkRECIBO_OCULTAR_NUMERO.AutoSize = True
        Me.chkRECIBO_OCULTAR_NUMERO.Location = New System.Drawing.Point(29, 102)
        Me.chkRECIBO_OCULTAR_NUMERO.Name = "chkRECIBO_OCULTAR_NUMERO"
        Me.chkRECIBO_OCULTAR_NUMERO.Size = New System.Drawing.Size(196, 17)
        Me.chkRECIBO_OCULTAR_NUMERO.TabIndex = 18
        Me.chkRECIBO_OCULTAR_NUMERO.TabStop = False
        Me.chkRECIBO_OCULTAR_NUMERO.Text = "Ocultar número na impressão"
        Me.chkRECIBO_OCULTAR_NUMERO.UseVisualStyleBackColor = True
        '
        'chkRECIBO_OCULTAR_DADOS_EMPRESA
        '
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.AutoSize = True
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.Location = New System.Drawing.Point(29, 68)
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.Name = "chkRECIBO_OCULTAR_DADOS_EMPRESA"
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.Size = New System.Drawing.Size(258, 17)
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.TabIndex = 18
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.TabStop = False
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.Text = "Ocultar dados da empresa na impressão"
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.UseVisualStyleBackColor = True
        '
        'cboIDENTRECIBO
        '
        Me.cboIDENTRECIBO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboIDENTRECIBO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboIDENTRECIBO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIDENTRECIBO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboIDENTRECIBO.FormattingEnabled = True
        Me.cboIDENTRECIBO.Items.AddRange(New Object() {"Número da Conta", "Número do Recibo"})
        Me.cboIDENTRECIBO.Location = New System.Drawing.Point(239, 27)
        Me.cboIDENTRECIBO.Name = "cboIDENTRECIBO"
        Me.cboIDENTRECIBO.Size = New System.Drawing.Size(161, 21)
        Me.cboIDENTRECIBO.TabIndex = 136
        '
        'Label96
        '
        Me.Label96.AutoSize = True
    End Sub

End Class
