<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOPCOES_LIMPEZA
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
        Me.lblDIAS = New System.Windows.Forms.Label()
        Me.txtDIAS = New Galnelia.ControlsNet.secTEXT()
        Me.lblDIAS_DEBITO = New System.Windows.Forms.Label()
        Me.txtDIAS_DEBITO = New Galnelia.ControlsNet.secTEXT()
        Me.lblPROCESSO = New System.Windows.Forms.Label()
        Me.pgbPROCESSO = New System.Windows.Forms.ProgressBar()
        Me.lblMENSAGEM = New System.Windows.Forms.Label()
        Me.btnSALVAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnEXECUTAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SuspendLayout()
        '
        'lblDIAS
        '
        Me.lblDIAS.AutoSize = True
        Me.lblDIAS.Location = New System.Drawing.Point(12, 15)
        Me.lblDIAS.Name = "lblDIAS"
        Me.lblDIAS.Text = "Desligar pessoas sem acessos há mais de (dias)"
        '
        'txtDIAS
        '
        Me.txtDIAS.Location = New System.Drawing.Point(340, 12)
        Me.txtDIAS.Name = "txtDIAS"
        Me.txtDIAS.Size = New System.Drawing.Size(60, 20)
        Me.txtDIAS.TabIndex = 0
        '
        'lblDIAS_DEBITO
        '
        Me.lblDIAS_DEBITO.AutoSize = True
        Me.lblDIAS_DEBITO.Location = New System.Drawing.Point(12, 41)
        Me.lblDIAS_DEBITO.Name = "lblDIAS_DEBITO"
        Me.lblDIAS_DEBITO.Text = "Desligar pessoas em débito há mais de (dias)"
        '
        'txtDIAS_DEBITO
        '
        Me.txtDIAS_DEBITO.Location = New System.Drawing.Point(340, 38)
        Me.txtDIAS_DEBITO.Name = "txtDIAS_DEBITO"
        Me.txtDIAS_DEBITO.Size = New System.Drawing.Size(60, 20)
        Me.txtDIAS_DEBITO.TabIndex = 1
        '
        'lblPROCESSO
        '
        Me.lblPROCESSO.Location = New System.Drawing.Point(12, 96)
        Me.lblPROCESSO.Name = "lblPROCESSO"
        Me.lblPROCESSO.Size = New System.Drawing.Size(388, 16)
        '
        'pgbPROCESSO
        '
        Me.pgbPROCESSO.Location = New System.Drawing.Point(12, 114)
        Me.pgbPROCESSO.Name = "pgbPROCESSO"
        Me.pgbPROCESSO.Size = New System.Drawing.Size(388, 16)
        '
        'lblMENSAGEM
        '
        Me.lblMENSAGEM.ForeColor = System.Drawing.Color.Maroon
        Me.lblMENSAGEM.Location = New System.Drawing.Point(12, 136)
        Me.lblMENSAGEM.Name = "lblMENSAGEM"
        Me.lblMENSAGEM.Size = New System.Drawing.Size(388, 30)
        '
        'btnSALVAR
        '
        Me.btnSALVAR.Location = New System.Drawing.Point(12, 174)
        Me.btnSALVAR.Name = "btnSALVAR"
        Me.btnSALVAR.Size = New System.Drawing.Size(84, 20)
        Me.btnSALVAR.TabIndex = 3
        Me.btnSALVAR.Text = "Salvar"
        Me.btnSALVAR.UseVisualStyleBackColor = True
        '
        'btnEXECUTAR
        '
        Me.btnEXECUTAR.Location = New System.Drawing.Point(102, 174)
        Me.btnEXECUTAR.Name = "btnEXECUTAR"
        Me.btnEXECUTAR.Size = New System.Drawing.Size(84, 20)
        Me.btnEXECUTAR.TabIndex = 4
        Me.btnEXECUTAR.Text = "Executar"
        Me.btnEXECUTAR.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Enabled = False
        Me.btnCANCELAR.Location = New System.Drawing.Point(192, 174)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 5
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(316, 174)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 6
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'frmOPCOES_LIMPEZA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(412, 206)
        Me.Controls.Add(Me.lblDIAS)
        Me.Controls.Add(Me.txtDIAS)
        Me.Controls.Add(Me.lblDIAS_DEBITO)
        Me.Controls.Add(Me.txtDIAS_DEBITO)
        Me.Controls.Add(Me.lblPROCESSO)
        Me.Controls.Add(Me.pgbPROCESSO)
        Me.Controls.Add(Me.lblMENSAGEM)
        Me.Controls.Add(Me.btnSALVAR)
        Me.Controls.Add(Me.btnEXECUTAR)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmOPCOES_LIMPEZA"
        Me.Text = "Opções de Limpeza"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDIAS As System.Windows.Forms.Label
    Friend WithEvents txtDIAS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblDIAS_DEBITO As System.Windows.Forms.Label
    Friend WithEvents txtDIAS_DEBITO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblPROCESSO As System.Windows.Forms.Label
    Friend WithEvents pgbPROCESSO As System.Windows.Forms.ProgressBar
    Friend WithEvents lblMENSAGEM As System.Windows.Forms.Label
    Friend WithEvents btnSALVAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnEXECUTAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
