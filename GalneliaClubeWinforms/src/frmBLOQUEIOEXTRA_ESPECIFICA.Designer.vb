<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBLOQUEIOEXTRA_ESPECIFICA
    Inherits frmEXTRA_ESPECIFICA

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTIPO = New System.Windows.Forms.Label()
        Me.cboTIPO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblMSG_DISPLAY = New System.Windows.Forms.Label()
        Me.txtMSG_DISPLAY = New Galnelia.ControlsNet.secTEXT()
        Me.lblOBS = New System.Windows.Forms.Label()
        Me.txtOBS = New Galnelia.ControlsNet.secTEXT()
        Me.SuspendLayout()
        '
        'lblTIPO
        '
        Me.lblTIPO.AutoSize = True
        Me.lblTIPO.Location = New System.Drawing.Point(12, 365)
        Me.lblTIPO.Name = "lblTIPO"
        Me.lblTIPO.Text = "Tipo"
        '
        'cboTIPO
        '
        Me.cboTIPO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO.Location = New System.Drawing.Point(110, 362)
        Me.cboTIPO.Name = "cboTIPO"
        Me.cboTIPO.Size = New System.Drawing.Size(200, 21)
        Me.cboTIPO.TabIndex = 7
        '
        'lblMSG_DISPLAY
        '
        Me.lblMSG_DISPLAY.AutoSize = True
        Me.lblMSG_DISPLAY.Location = New System.Drawing.Point(12, 392)
        Me.lblMSG_DISPLAY.Name = "lblMSG_DISPLAY"
        Me.lblMSG_DISPLAY.Text = "Mensagem"
        '
        'txtMSG_DISPLAY
        '
        Me.txtMSG_DISPLAY.Location = New System.Drawing.Point(110, 389)
        Me.txtMSG_DISPLAY.MaxLength = 32
        Me.txtMSG_DISPLAY.Name = "txtMSG_DISPLAY"
        Me.txtMSG_DISPLAY.Size = New System.Drawing.Size(250, 21)
        Me.txtMSG_DISPLAY.TabIndex = 8
        '
        'lblOBS
        '
        Me.lblOBS.AutoSize = True
        Me.lblOBS.Location = New System.Drawing.Point(12, 419)
        Me.lblOBS.Name = "lblOBS"
        Me.lblOBS.Text = "Obs"
        '
        'txtOBS
        '
        Me.txtOBS.Location = New System.Drawing.Point(110, 416)
        Me.txtOBS.Name = "txtOBS"
        Me.txtOBS.Size = New System.Drawing.Size(458, 21)
        Me.txtOBS.TabIndex = 9
        '
        'frmBLOQUEIOEXTRA_ESPECIFICA
        '
        Me.btnINCLUIR.Top = 455
        Me.btnEXCLUIR.Top = 455
        Me.btnFECHAR.Top = 455
        Me.ClientSize = New System.Drawing.Size(580, 490)
        Me.Controls.Add(Me.lblTIPO)
        Me.Controls.Add(Me.cboTIPO)
        Me.Controls.Add(Me.lblMSG_DISPLAY)
        Me.Controls.Add(Me.txtMSG_DISPLAY)
        Me.Controls.Add(Me.lblOBS)
        Me.Controls.Add(Me.txtOBS)
        Me.Name = "frmBLOQUEIOEXTRA_ESPECIFICA"
        Me.Text = "Bloqueios Extras"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTIPO As System.Windows.Forms.Label
    Friend WithEvents cboTIPO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblMSG_DISPLAY As System.Windows.Forms.Label
    Friend WithEvents txtMSG_DISPLAY As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblOBS As System.Windows.Forms.Label
    Friend WithEvents txtOBS As Galnelia.ControlsNet.secTEXT
End Class
