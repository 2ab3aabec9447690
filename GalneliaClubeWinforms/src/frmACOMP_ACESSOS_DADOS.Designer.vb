<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmACOMP_ACESSOS_DADOS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmACOMP_ACESSOS_DADOS))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTITULO = New System.Windows.Forms.Label()
        Me.Panel1 = New Galnelia.ControlsNet.secPANEL()
        Me.pnlLIBERAR = New Galnelia.ControlsNet.secPANEL()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.optOUTRA = New System.Windows.Forms.RadioButton()
        Me.optIMEDIATAMENTE = New System.Windows.Forms.RadioButton()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.imgFOTO = New System.Windows.Forms.PictureBox()
        Me.txtEMPRESA = New Galnelia.ControlsNet.secTEXT()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCLASSIFICACAO = New Galnelia.ControlsNet.secTEXT()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtNOME = New Galnelia.ControlsNet.secTEXT()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtN_IDENTIFICADOR = New Galnelia.ControlsNet.secTEXT()
        Me.lblN_IDENTIFICADOR = New System.Windows.Forms.Label()
        Me.txtCOLETOR = New Galnelia.ControlsNet.secTEXT()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDATA_HORA = New Galnelia.ControlsNet.secTEXT()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnLIBERAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlLIBERAR.SuspendLayout()
        CType(Me.imgFOTO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iACOMPANHAMENTOS_M
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 130
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(50, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(265, 18)
        Me.Label1.TabIndex = 128
        Me.Label1.Text = "Acompanhamento de acessos |"
        '
        'lblTITULO
        '
        Me.lblTITULO.AutoSize = True
        Me.lblTITULO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTITULO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblTITULO.Location = New System.Drawing.Point(320, 30)
        Me.lblTITULO.Name = "lblTITULO"
        Me.lblTITULO.Size = New System.Drawing.Size(87, 13)
        Me.lblTITULO.TabIndex = 129
        Me.lblTITULO.Text = "Detalhamento"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.pnlLIBERAR)
        Me.Panel1.Controls.Add(Me.imgFOTO)
        Me.Panel1.Controls.Add(Me.txtEMPRESA)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtCLASSIFICACAO)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtNOME)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtN_IDENTIFICADOR)
        Me.Panel1.Controls.Add(Me.lblN_IDENTIFICADOR)
        Me.Panel1.Controls.Add(Me.txtCOLETOR)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtDATA_HORA)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(12, 57)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(413, 344)
        Me.Panel1.TabIndex = 131
        '
        'pnlLIBERAR
        '
        Me.pnlLIBERAR.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlLIBERAR.Controls.Add(Me.btnCANCELAR)
        Me.pnlLIBERAR.Controls.Add(Me.optOUTRA)
        Me.pnlLIBERAR.Controls.Add(Me.optIMEDIATAMENTE)
        Me.pnlLIBERAR.Controls.Add(Me.Label57)
        Me.pnlLIBERAR.Controls.Add(Me.btnOK)
        Me.pnlLIBERAR.Location = New System.Drawing.Point(79, 124)
        Me.pnlLIBERAR.Name = "pnlLIBERAR"
        Me.pnlLIBERAR.Size = New System.Drawing.Size(252, 122)
        Me.pnlLIBERAR.TabIndex = 134
        Me.pnlLIBERAR.Visible = False
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.Location = New System.Drawing.Point(153, 91)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(80, 20)
        Me.btnCANCELAR.TabIndex = 146
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'optOUTRA
        '
        Me.optOUTRA.AutoSize = True
        Me.optOUTRA.Location = New System.Drawing.Point(26, 59)
        Me.optOUTRA.Name = "optOUTRA"
        Me.optOUTRA.Size = New System.Drawing.Size(207, 17)
        Me.optOUTRA.TabIndex = 137
        Me.optOUTRA.TabStop = True
        Me.optOUTRA.Text = "Em outra data e hora específica"
        Me.optOUTRA.UseVisualStyleBackColor = True
        '
        'optIMEDIATAMENTE
        '
        Me.optIMEDIATAMENTE.AutoSize = True
        Me.optIMEDIATAMENTE.Checked = True
        Me.optIMEDIATAMENTE.Location = New System.Drawing.Point(26, 37)
        Me.optIMEDIATAMENTE.Name = "optIMEDIATAMENTE"
        Me.optIMEDIATAMENTE.Size = New System.Drawing.Size(112, 17)
        Me.optIMEDIATAMENTE.TabIndex = 136
        Me.optIMEDIATAMENTE.TabStop = True
        Me.optIMEDIATAMENTE.Text = "Imediatamente"
        Me.optIMEDIATAMENTE.UseVisualStyleBackColor = True
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(14, 13)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(103, 13)
        Me.Label57.TabIndex = 126
        Me.Label57.Text = "Liberar acesso"
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(67, 91)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 20)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'imgFOTO
        '
        Me.imgFOTO.BackColor = System.Drawing.Color.White
        Me.imgFOTO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgFOTO.Location = New System.Drawing.Point(226, 68)
        Me.imgFOTO.Name = "imgFOTO"
        Me.imgFOTO.Size = New System.Drawing.Size(169, 120)
        Me.imgFOTO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgFOTO.TabIndex = 142
        Me.imgFOTO.TabStop = False
        '
        'txtEMPRESA
        '
        Me.txtEMPRESA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEMPRESA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtEMPRESA.Location = New System.Drawing.Point(16, 298)
        Me.txtEMPRESA.MaxLength = 50
        Me.txtEMPRESA.Name = "txtEMPRESA"
        Me.txtEMPRESA.ReadOnly = True
        Me.txtEMPRESA.Size = New System.Drawing.Size(379, 21)
        Me.txtEMPRESA.TabIndex = 70
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(13, 282)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 13)
        Me.Label8.TabIndex = 71
        Me.Label8.Text = "Nome da empresa"
        '
        'txtCLASSIFICACAO
        '
        Me.txtCLASSIFICACAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCLASSIFICACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCLASSIFICACAO.Location = New System.Drawing.Point(16, 252)
        Me.txtCLASSIFICACAO.MaxLength = 50
        Me.txtCLASSIFICACAO.Name = "txtCLASSIFICACAO"
        Me.txtCLASSIFICACAO.ReadOnly = True
        Me.txtCLASSIFICACAO.Size = New System.Drawing.Size(379, 21)
        Me.txtCLASSIFICACAO.TabIndex = 68
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(13, 236)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 13)
        Me.Label6.TabIndex = 69
        Me.Label6.Text = "Classificação"
        '
        'txtNOME
        '
        Me.txtNOME.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNOME.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNOME.Location = New System.Drawing.Point(16, 206)
        Me.txtNOME.MaxLength = 50
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.ReadOnly = True
        Me.txtNOME.Size = New System.Drawing.Size(379, 21)
        Me.txtNOME.TabIndex = 66
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(13, 190)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 67
        Me.Label5.Text = "Nome"
        '
        'txtN_IDENTIFICADOR
        '
        Me.txtN_IDENTIFICADOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN_IDENTIFICADOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtN_IDENTIFICADOR.Location = New System.Drawing.Point(16, 160)
        Me.txtN_IDENTIFICADOR.MaxLength = 50
        Me.txtN_IDENTIFICADOR.Name = "txtN_IDENTIFICADOR"
        Me.txtN_IDENTIFICADOR.ReadOnly = True
        Me.txtN_IDENTIFICADOR.Size = New System.Drawing.Size(191, 21)
        Me.txtN_IDENTIFICADOR.TabIndex = 64
        '
        'lblN_IDENTIFICADOR
        '
        Me.lblN_IDENTIFICADOR.AutoSize = True
        Me.lblN_IDENTIFICADOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblN_IDENTIFICADOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblN_IDENTIFICADOR.Location = New System.Drawing.Point(13, 144)
        Me.lblN_IDENTIFICADOR.Name = "lblN_IDENTIFICADOR"
        Me.lblN_IDENTIFICADOR.Size = New System.Drawing.Size(97, 13)
        Me.lblN_IDENTIFICADOR.TabIndex = 65
        Me.lblN_IDENTIFICADOR.Text = "Nº Identificador"
        '
        'txtCOLETOR
        '
        Me.txtCOLETOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCOLETOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCOLETOR.Location = New System.Drawing.Point(16, 114)
        Me.txtCOLETOR.MaxLength = 50
        Me.txtCOLETOR.Name = "txtCOLETOR"
        Me.txtCOLETOR.ReadOnly = True
        Me.txtCOLETOR.Size = New System.Drawing.Size(191, 21)
        Me.txtCOLETOR.TabIndex = 62
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(13, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 13)
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "Nome do equipamento"
        '
        'txtDATA_HORA
        '
        Me.txtDATA_HORA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDATA_HORA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtDATA_HORA.Location = New System.Drawing.Point(16, 68)
        Me.txtDATA_HORA.MaxLength = 50
        Me.txtDATA_HORA.Name = "txtDATA_HORA"
        Me.txtDATA_HORA.ReadOnly = True
        Me.txtDATA_HORA.Size = New System.Drawing.Size(191, 21)
        Me.txtDATA_HORA.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(13, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(137, 13)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Data e Hora do acesso"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(194, 18)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Dados de Identificação"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnFECHAR.Location = New System.Drawing.Point(341, 414)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 133
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'btnLIBERAR
        '
        Me.btnLIBERAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLIBERAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnLIBERAR.Location = New System.Drawing.Point(12, 414)
        Me.btnLIBERAR.Name = "btnLIBERAR"
        Me.btnLIBERAR.Size = New System.Drawing.Size(94, 20)
        Me.btnLIBERAR.TabIndex = 132
        Me.btnLIBERAR.Text = "Liberar acesso"
        Me.btnLIBERAR.UseVisualStyleBackColor = True
        '
        'frmACOMP_ACESSOS_DADOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(439, 447)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Controls.Add(Me.btnLIBERAR)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblTITULO)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmACOMP_ACESSOS_DADOS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Acompanhamento de acessos"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlLIBERAR.ResumeLayout(False)
        Me.pnlLIBERAR.PerformLayout()
        CType(Me.imgFOTO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTITULO As System.Windows.Forms.Label
    Friend WithEvents Panel1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents txtDATA_HORA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnLIBERAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents txtEMPRESA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCLASSIFICACAO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtNOME As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtN_IDENTIFICADOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblN_IDENTIFICADOR As System.Windows.Forms.Label
    Friend WithEvents txtCOLETOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents imgFOTO As System.Windows.Forms.PictureBox
    Friend WithEvents pnlLIBERAR As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents optOUTRA As RadioButton
    Friend WithEvents optIMEDIATAMENTE As RadioButton
    Friend WithEvents Label57 As Label
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
End Class
