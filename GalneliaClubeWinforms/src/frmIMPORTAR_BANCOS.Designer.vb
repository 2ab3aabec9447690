<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIMPORTAR_BANCOS
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTIPO = New System.Windows.Forms.Label()
        Me.cboTIPO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblSERVIDOR = New System.Windows.Forms.Label()
        Me.txtSERVIDOR = New Galnelia.ControlsNet.secTEXT()
        Me.lblBANCO = New System.Windows.Forms.Label()
        Me.txtBANCO = New Galnelia.ControlsNet.secTEXT()
        Me.lblUSUARIO = New System.Windows.Forms.Label()
        Me.txtUSUARIO = New Galnelia.ControlsNet.secTEXT()
        Me.lblSENHA = New System.Windows.Forms.Label()
        Me.txtSENHA = New Galnelia.ControlsNet.secTEXT()
        Me.lblPROCESSO = New System.Windows.Forms.Label()
        Me.pgbPROCESSO = New System.Windows.Forms.ProgressBar()
        Me.lblMENSAGEM = New System.Windows.Forms.Label()
        Me.btnIMPORTAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SuspendLayout()
        '
        'lblTIPO
        '
        Me.lblTIPO.AutoSize = True
        Me.lblTIPO.Location = New System.Drawing.Point(12, 15)
        Me.lblTIPO.Name = "lblTIPO"
        Me.lblTIPO.Text = "Tipo do banco"
        '
        'cboTIPO
        '
        Me.cboTIPO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO.Location = New System.Drawing.Point(130, 12)
        Me.cboTIPO.Name = "cboTIPO"
        Me.cboTIPO.Size = New System.Drawing.Size(170, 21)
        Me.cboTIPO.TabIndex = 0
        '
        'lblSERVIDOR
        '
        Me.lblSERVIDOR.AutoSize = True
        Me.lblSERVIDOR.Location = New System.Drawing.Point(12, 42)
        Me.lblSERVIDOR.Name = "lblSERVIDOR"
        Me.lblSERVIDOR.Text = "Servidor ou arquivo"
        '
        'txtSERVIDOR
        '
        Me.txtSERVIDOR.Location = New System.Drawing.Point(130, 39)
        Me.txtSERVIDOR.Name = "txtSERVIDOR"
        Me.txtSERVIDOR.Size = New System.Drawing.Size(270, 20)
        Me.txtSERVIDOR.TabIndex = 1
        '
        'lblBANCO
        '
        Me.lblBANCO.AutoSize = True
        Me.lblBANCO.Location = New System.Drawing.Point(12, 68)
        Me.lblBANCO.Name = "lblBANCO"
        Me.lblBANCO.Text = "Banco de dados"
        '
        'txtBANCO
        '
        Me.txtBANCO.Location = New System.Drawing.Point(130, 65)
        Me.txtBANCO.Name = "txtBANCO"
        Me.txtBANCO.Size = New System.Drawing.Size(270, 20)
        Me.txtBANCO.TabIndex = 2
        '
        'lblUSUARIO
        '
        Me.lblUSUARIO.AutoSize = True
        Me.lblUSUARIO.Location = New System.Drawing.Point(12, 94)
        Me.lblUSUARIO.Name = "lblUSUARIO"
        Me.lblUSUARIO.Text = "Usuário"
        '
        'txtUSUARIO
        '
        Me.txtUSUARIO.Location = New System.Drawing.Point(130, 91)
        Me.txtUSUARIO.Name = "txtUSUARIO"
        Me.txtUSUARIO.Size = New System.Drawing.Size(130, 20)
        Me.txtUSUARIO.TabIndex = 3
        '
        'lblSENHA
        '
        Me.lblSENHA.AutoSize = True
        Me.lblSENHA.Location = New System.Drawing.Point(12, 120)
        Me.lblSENHA.Name = "lblSENHA"
        Me.lblSENHA.Text = "Senha"
        '
        'txtSENHA
        '
        Me.txtSENHA.Location = New System.Drawing.Point(130, 117)
        Me.txtSENHA.Name = "txtSENHA"
        Me.txtSENHA.Size = New System.Drawing.Size(130, 20)
        Me.txtSENHA.TabIndex = 4
        Me.txtSENHA.UseSystemPasswordChar = True
        '
        'lblPROCESSO
        '
        Me.lblPROCESSO.Location = New System.Drawing.Point(12, 148)
        Me.lblPROCESSO.Name = "lblPROCESSO"
        Me.lblPROCESSO.Size = New System.Drawing.Size(388, 16)
        '
        'pgbPROCESSO
        '
        Me.pgbPROCESSO.Location = New System.Drawing.Point(12, 166)
        Me.pgbPROCESSO.Name = "pgbPROCESSO"
        Me.pgbPROCESSO.Size = New System.Drawing.Size(388, 16)
        '
        'lblMENSAGEM
        '
        Me.lblMENSAGEM.ForeColor = System.Drawing.Color.Maroon
        Me.lblMENSAGEM.Location = New System.Drawing.Point(12, 188)
        Me.lblMENSAGEM.Name = "lblMENSAGEM"
        Me.lblMENSAGEM.Size = New System.Drawing.Size(388, 30)
        '
        'btnIMPORTAR
        '
        Me.btnIMPORTAR.Location = New System.Drawing.Point(12, 226)
        Me.btnIMPORTAR.Name = "btnIMPORTAR"
        Me.btnIMPORTAR.Size = New System.Drawing.Size(84, 20)
        Me.btnIMPORTAR.TabIndex = 5
        Me.btnIMPORTAR.Text = "Importar"
        Me.btnIMPORTAR.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Enabled = False
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 226)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 6
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(316, 226)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 7
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'frmIMPORTAR_BANCOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(412, 258)
        Me.Controls.Add(Me.lblTIPO)
        Me.Controls.Add(Me.cboTIPO)
        Me.Controls.Add(Me.lblSERVIDOR)
        Me.Controls.Add(Me.txtSERVIDOR)
        Me.Controls.Add(Me.lblBANCO)
        Me.Controls.Add(Me.txtBANCO)
        Me.Controls.Add(Me.lblUSUARIO)
        Me.Controls.Add(Me.txtUSUARIO)
        Me.Controls.Add(Me.lblSENHA)
        Me.Controls.Add(Me.txtSENHA)
        Me.Controls.Add(Me.lblPROCESSO)
        Me.Controls.Add(Me.pgbPROCESSO)
        Me.Controls.Add(Me.lblMENSAGEM)
        Me.Controls.Add(Me.btnIMPORTAR)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmIMPORTAR_BANCOS"
        Me.Text = "Importar banco de dados"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTIPO As System.Windows.Forms.Label
    Friend WithEvents cboTIPO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblSERVIDOR As System.Windows.Forms.Label
    Friend WithEvents txtSERVIDOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblBANCO As System.Windows.Forms.Label
    Friend WithEvents txtBANCO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblUSUARIO As System.Windows.Forms.Label
    Friend WithEvents txtUSUARIO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblSENHA As System.Windows.Forms.Label
    Friend WithEvents txtSENHA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblPROCESSO As System.Windows.Forms.Label
    Friend WithEvents pgbPROCESSO As System.Windows.Forms.ProgressBar
    Friend WithEvents lblMENSAGEM As System.Windows.Forms.Label
    Friend WithEvents btnIMPORTAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
