<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class paineclube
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
        Me.components = New System.ComponentModel.Container
        Me.tmrPRINCIPAL = New System.Windows.Forms.Timer(Me.components)
        Me.tmrINATIVIDADE = New System.Windows.Forms.Timer(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.LblMensagemOperador = New System.Windows.Forms.Label
        Me.lblDataHoraMovCaixa = New System.Windows.Forms.Label
        Me.grpPRIMARIO = New System.Windows.Forms.GroupBox
        Me.grpEstacao = New System.Windows.Forms.GroupBox
        Me.btnESTACAO_AUTORIZACAO = New Galnelia.ControlsNet.secBUTTON
        Me.btnESTACAO_CONSULTA = New Galnelia.ControlsNet.secBUTTON
        Me.btnESTACAO_MOVIMENTO = New Galnelia.ControlsNet.secBUTTON
        Me.btnESTACAO_LOGIN = New Galnelia.ControlsNet.secBUTTON
        Me.grpSecundario = New System.Windows.Forms.GroupBox
        Me.btnSEGURANCA_SUMIDOURO = New Galnelia.ControlsNet.secBUTTON
        Me.btnSEGURANCA_BARRAL = New Galnelia.ControlsNet.secBUTTON
        Me.grpTERTIARIO = New System.Windows.Forms.GroupBox
        Me.btnSUPERVISOR = New Galnelia.ControlsNet.secBUTTON
        Me.btnOPERADOR = New Galnelia.ControlsNet.secBUTTON
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.grpTIPO = New System.Windows.Forms.GroupBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel3.SuspendLayout()
        Me.grpPRIMARIO.SuspendLayout()
        Me.grpEstacao.SuspendLayout()
        Me.grpSecundario.SuspendLayout()
        Me.grpTERTIARIO.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpTIPO.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrPRINCIPAL
        '
        '
        'tmrINATIVIDADE
        '
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = Global.Galnelia.ClubeWinforms.My.Resources.Recursos.fundovertical
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel3.Controls.Add(Me.LblMensagemOperador)
        Me.Panel3.Controls.Add(Me.lblDataHoraMovCaixa)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(2, 2)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(6)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(791, 121)
        Me.Panel3.TabIndex = 3
        '
        'LblMensagemOperador
        '
        Me.LblMensagemOperador.BackColor = System.Drawing.Color.Transparent
        Me.LblMensagemOperador.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMensagemOperador.ForeColor = System.Drawing.Color.White
        Me.LblMensagemOperador.Location = New System.Drawing.Point(23, 54)
        Me.LblMensagemOperador.Name = "LblMensagemOperador"
        Me.LblMensagemOperador.Size = New System.Drawing.Size(290, 47)
        Me.LblMensagemOperador.TabIndex = 4
        '
        'lblDataHoraMovCaixa
        '
        Me.lblDataHoraMovCaixa.BackColor = System.Drawing.Color.Transparent
        Me.lblDataHoraMovCaixa.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataHoraMovCaixa.ForeColor = System.Drawing.Color.White
        Me.lblDataHoraMovCaixa.Location = New System.Drawing.Point(20, 2)
        Me.lblDataHoraMovCaixa.Name = "lblDataHoraMovCaixa"
        Me.lblDataHoraMovCaixa.Size = New System.Drawing.Size(451, 50)
        Me.lblDataHoraMovCaixa.TabIndex = 4
        '
        'grpPRIMARIO
        '
        Me.grpPRIMARIO.BackColor = System.Drawing.Color.Transparent
        Me.grpPRIMARIO.Controls.Add(Me.grpEstacao)
        Me.grpPRIMARIO.Controls.Add(Me.grpSecundario)
        Me.grpPRIMARIO.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpPRIMARIO.Location = New System.Drawing.Point(2, 248)
        Me.grpPRIMARIO.Name = "grpPRIMARIO"
        Me.grpPRIMARIO.Size = New System.Drawing.Size(791, 230)
        Me.grpPRIMARIO.TabIndex = 7
        Me.grpPRIMARIO.TabStop = False
        '
        'grpEstacao
        '
        Me.grpEstacao.BackColor = System.Drawing.Color.Transparent
        Me.grpEstacao.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.grpEstacao.Controls.Add(Me.btnESTACAO_AUTORIZACAO)
        Me.grpEstacao.Controls.Add(Me.btnESTACAO_CONSULTA)
        Me.grpEstacao.Controls.Add(Me.btnESTACAO_MOVIMENTO)
        Me.grpEstacao.Controls.Add(Me.btnESTACAO_LOGIN)
        Me.grpEstacao.Dock = System.Windows.Forms.DockStyle.Left
        Me.grpEstacao.Location = New System.Drawing.Point(0, 0)
        Me.grpEstacao.Name = "grpEstacao"
        Me.grpEstacao.Padding = New System.Windows.Forms.Padding(6)
        Me.grpEstacao.Size = New System.Drawing.Size(547, 230)
        Me.grpEstacao.TabIndex = 2
        Me.grpEstacao.TabStop = False
        '
        'btnESTACAO_AUTORIZACAO
        '
        Me.btnESTACAO_AUTORIZACAO.BackColor = System.Drawing.Color.Transparent
        Me.btnESTACAO_AUTORIZACAO.BaseColor = System.Drawing.Color.White
        Me.btnESTACAO_AUTORIZACAO.BaseColor2 = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.btnESTACAO_AUTORIZACAO.Enabled = False
        Me.btnESTACAO_AUTORIZACAO.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnESTACAO_AUTORIZACAO.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnESTACAO_AUTORIZACAO.Image = Global.Galnelia.ClubeWinforms.My.Resources.Recursos.icone_buscar_modulo_400
        Me.btnESTACAO_AUTORIZACAO.Location = New System.Drawing.Point(280, 6)
        Me.btnESTACAO_AUTORIZACAO.Name = "btnESTACAO_AUTORIZACAO"
        Me.btnESTACAO_AUTORIZACAO.Size = New System.Drawing.Size(246, 218)
        Me.btnESTACAO_AUTORIZACAO.TabIndex = 8
        Me.btnESTACAO_AUTORIZACAO.Text = "AUTORIZAÇÃO"
        Me.btnESTACAO_AUTORIZACAO.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        '
        'btnESTACAO_CONSULTA
        '
        Me.btnESTACAO_CONSULTA.BackColor = System.Drawing.Color.Transparent
        Me.btnESTACAO_CONSULTA.BaseColor = System.Drawing.Color.White
        Me.btnESTACAO_CONSULTA.BaseColor2 = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.btnESTACAO_CONSULTA.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnESTACAO_CONSULTA.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnESTACAO_CONSULTA.Image = Global.Galnelia.ClubeWinforms.My.Resources.Recursos.icone_buscar2_400
        Me.btnESTACAO_CONSULTA.Location = New System.Drawing.Point(15, 6)
        Me.btnESTACAO_CONSULTA.Name = "btnESTACAO_CONSULTA"
        Me.btnESTACAO_CONSULTA.Size = New System.Drawing.Size(246, 218)
        Me.btnESTACAO_CONSULTA.TabIndex = 12
        Me.btnESTACAO_CONSULTA.Text = "CONSULTA"
        Me.btnESTACAO_CONSULTA.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        '
        'btnESTACAO_MOVIMENTO
        '
        Me.btnESTACAO_MOVIMENTO.BackColor = System.Drawing.Color.Transparent
        Me.btnESTACAO_MOVIMENTO.BaseColor = System.Drawing.Color.White
        Me.btnESTACAO_MOVIMENTO.BaseColor2 = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.btnESTACAO_MOVIMENTO.Enabled = False
        Me.btnESTACAO_MOVIMENTO.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnESTACAO_MOVIMENTO.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnESTACAO_MOVIMENTO.Image = Global.Galnelia.ClubeWinforms.My.Resources.Recursos.icone_cartao_de_acesso_400
        Me.btnESTACAO_MOVIMENTO.Location = New System.Drawing.Point(1685, 5)
        Me.btnESTACAO_MOVIMENTO.Name = "btnESTACAO_MOVIMENTO"
        Me.btnESTACAO_MOVIMENTO.Size = New System.Drawing.Size(246, 218)
        Me.btnESTACAO_MOVIMENTO.TabIndex = 11
        Me.btnESTACAO_MOVIMENTO.Text = "MOVIMENTO"
        Me.btnESTACAO_MOVIMENTO.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        '
        'btnESTACAO_LOGIN
        '
        Me.btnESTACAO_LOGIN.BackColor = System.Drawing.Color.Transparent
        Me.btnESTACAO_LOGIN.BaseColor = System.Drawing.Color.White
        Me.btnESTACAO_LOGIN.BaseColor2 = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.btnESTACAO_LOGIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnESTACAO_LOGIN.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnESTACAO_LOGIN.Image = Global.Galnelia.ClubeWinforms.My.Resources.Recursos.icone_login_400_branco
        Me.btnESTACAO_LOGIN.Location = New System.Drawing.Point(1420, 5)
        Me.btnESTACAO_LOGIN.Name = "btnESTACAO_LOGIN"
        Me.btnESTACAO_LOGIN.Size = New System.Drawing.Size(246, 218)
        Me.btnESTACAO_LOGIN.TabIndex = 10
        Me.btnESTACAO_LOGIN.Text = "LOGIN"
        Me.btnESTACAO_LOGIN.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnESTACAO_LOGIN.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        '
        'grpSecundario
        '
        Me.grpSecundario.BackColor = System.Drawing.Color.Transparent
        Me.grpSecundario.Controls.Add(Me.btnSEGURANCA_SUMIDOURO)
        Me.grpSecundario.Controls.Add(Me.btnSEGURANCA_BARRAL)
        Me.grpSecundario.Dock = System.Windows.Forms.DockStyle.Right
        Me.grpSecundario.Location = New System.Drawing.Point(547, 0)
        Me.grpSecundario.Name = "grpSecundario"
        Me.grpSecundario.Padding = New System.Windows.Forms.Padding(6)
        Me.grpSecundario.Size = New System.Drawing.Size(244, 230)
        Me.grpSecundario.TabIndex = 1
        Me.grpSecundario.TabStop = False
        '
        'btnSEGURANCA_SUMIDOURO
        '
        Me.btnSEGURANCA_SUMIDOURO.BackColor = System.Drawing.Color.Transparent
        Me.btnSEGURANCA_SUMIDOURO.BaseColor = System.Drawing.Color.White
        Me.btnSEGURANCA_SUMIDOURO.BaseColor2 = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.btnSEGURANCA_SUMIDOURO.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSEGURANCA_SUMIDOURO.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnSEGURANCA_SUMIDOURO.Image = Global.Galnelia.ClubeWinforms.My.Resources.Recursos.icone_cofre_400
        Me.btnSEGURANCA_SUMIDOURO.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSEGURANCA_SUMIDOURO.Location = New System.Drawing.Point(8, 6)
        Me.btnSEGURANCA_SUMIDOURO.Name = "btnSEGURANCA_SUMIDOURO"
        Me.btnSEGURANCA_SUMIDOURO.Size = New System.Drawing.Size(231, 218)
        Me.btnSEGURANCA_SUMIDOURO.TabIndex = 14
        Me.btnSEGURANCA_SUMIDOURO.Text = "SUMIDOURO"
        Me.btnSEGURANCA_SUMIDOURO.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        '
        'btnSEGURANCA_BARRAL
        '
        Me.btnSEGURANCA_BARRAL.BackColor = System.Drawing.Color.Transparent
        Me.btnSEGURANCA_BARRAL.BaseColor = System.Drawing.Color.White
        Me.btnSEGURANCA_BARRAL.BaseColor2 = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.btnSEGURANCA_BARRAL.Enabled = False
        Me.btnSEGURANCA_BARRAL.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSEGURANCA_BARRAL.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnSEGURANCA_BARRAL.Image = Global.Galnelia.ClubeWinforms.My.Resources.Recursos.icone_barral_64
        Me.btnSEGURANCA_BARRAL.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSEGURANCA_BARRAL.Location = New System.Drawing.Point(280, 5)
        Me.btnSEGURANCA_BARRAL.Name = "btnSEGURANCA_BARRAL"
        Me.btnSEGURANCA_BARRAL.Size = New System.Drawing.Size(246, 218)
        Me.btnSEGURANCA_BARRAL.TabIndex = 13
        Me.btnSEGURANCA_BARRAL.Text = "BARRAL"
        Me.btnSEGURANCA_BARRAL.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSEGURANCA_BARRAL.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        '
        'grpTERTIARIO
        '
        Me.grpTERTIARIO.BackColor = System.Drawing.Color.Transparent
        Me.grpTERTIARIO.Controls.Add(Me.btnSUPERVISOR)
        Me.grpTERTIARIO.Controls.Add(Me.btnOPERADOR)
        Me.grpTERTIARIO.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpTERTIARIO.Location = New System.Drawing.Point(2, 123)
        Me.grpTERTIARIO.Name = "grpTERTIARIO"
        Me.grpTERTIARIO.Padding = New System.Windows.Forms.Padding(6)
        Me.grpTERTIARIO.Size = New System.Drawing.Size(791, 125)
        Me.grpTERTIARIO.TabIndex = 6
        Me.grpTERTIARIO.TabStop = False
        '
        'btnSUPERVISOR
        '
        Me.btnSUPERVISOR.BackColor = System.Drawing.Color.Transparent
        Me.btnSUPERVISOR.BaseColor = System.Drawing.Color.White
        Me.btnSUPERVISOR.BaseColor2 = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.btnSUPERVISOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSUPERVISOR.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnSUPERVISOR.Image = Global.Galnelia.ClubeWinforms.My.Resources.Recursos.empresa_200
        Me.btnSUPERVISOR.Location = New System.Drawing.Point(365, 6)
        Me.btnSUPERVISOR.Name = "btnSUPERVISOR"
        Me.btnSUPERVISOR.Size = New System.Drawing.Size(270, 113)
        Me.btnSUPERVISOR.TabIndex = 2
        Me.btnSUPERVISOR.Text = "SUPERVISOR"
        Me.btnSUPERVISOR.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        '
        'btnOPERADOR
        '
        Me.btnOPERADOR.BackColor = System.Drawing.Color.Transparent
        Me.btnOPERADOR.BaseColor = System.Drawing.Color.White
        Me.btnOPERADOR.BaseColor2 = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.btnOPERADOR.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnOPERADOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOPERADOR.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnOPERADOR.Image = Global.Galnelia.ClubeWinforms.My.Resources.Recursos.empresa_200
        Me.btnOPERADOR.Location = New System.Drawing.Point(6, 6)
        Me.btnOPERADOR.Name = "btnOPERADOR"
        Me.btnOPERADOR.Size = New System.Drawing.Size(281, 113)
        Me.btnOPERADOR.TabIndex = 1
        Me.btnOPERADOR.Text = "OPERADOR"
        Me.btnOPERADOR.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.grpPRIMARIO)
        Me.Panel1.Controls.Add(Me.grpTERTIARIO)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(2)
        Me.Panel1.Size = New System.Drawing.Size(795, 481)
        Me.Panel1.TabIndex = 5
        '
        'grpTIPO
        '
        Me.grpTIPO.BackColor = System.Drawing.Color.Transparent
        Me.grpTIPO.Controls.Add(Me.Panel1)
        Me.grpTIPO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpTIPO.Location = New System.Drawing.Point(0, 0)
        Me.grpTIPO.Margin = New System.Windows.Forms.Padding(6)
        Me.grpTIPO.Name = "grpTIPO"
        Me.grpTIPO.Padding = New System.Windows.Forms.Padding(2)
        Me.grpTIPO.Size = New System.Drawing.Size(799, 504)
        Me.grpTIPO.TabIndex = 4
        Me.grpTIPO.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.grpTIPO)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(799, 504)
        Me.Panel4.TabIndex = 5
        '
        'paineclube
        '
        Me.ClientSize = New System.Drawing.Size(799, 504)
        Me.Controls.Add(Me.Panel4)
        Me.Name = "paineclube"
        Me.Text = "Clube.Net"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel3.ResumeLayout(False)
        Me.grpPRIMARIO.ResumeLayout(False)
        Me.grpEstacao.ResumeLayout(False)
        Me.grpSecundario.ResumeLayout(False)
        Me.grpTERTIARIO.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.grpTIPO.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents tmrPRINCIPAL As System.Windows.Forms.Timer
    Private WithEvents tmrINATIVIDADE As System.Windows.Forms.Timer
    Private WithEvents Panel3 As System.Windows.Forms.Panel
    Private WithEvents lblDataHoraMovCaixa As System.Windows.Forms.Label
    Private WithEvents grpPRIMARIO As System.Windows.Forms.GroupBox
    Friend WithEvents grpEstacao As System.Windows.Forms.GroupBox
    Private WithEvents btnESTACAO_AUTORIZACAO As Galnelia.ControlsNet.secBUTTON
    Private WithEvents btnESTACAO_CONSULTA As Galnelia.ControlsNet.secBUTTON
    Private WithEvents btnESTACAO_MOVIMENTO As Galnelia.ControlsNet.secBUTTON
    Private WithEvents btnESTACAO_LOGIN As Galnelia.ControlsNet.secBUTTON
    Friend WithEvents grpSecundario As System.Windows.Forms.GroupBox
    Private WithEvents btnSEGURANCA_SUMIDOURO As Galnelia.ControlsNet.secBUTTON
    Private WithEvents btnSEGURANCA_BARRAL As Galnelia.ControlsNet.secBUTTON
    Private WithEvents grpTERTIARIO As System.Windows.Forms.GroupBox
    Private WithEvents btnSUPERVISOR As Galnelia.ControlsNet.secBUTTON
    Private WithEvents btnOPERADOR As Galnelia.ControlsNet.secBUTTON
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents grpTIPO As System.Windows.Forms.GroupBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Private WithEvents LblMensagemOperador As System.Windows.Forms.Label

End Class
