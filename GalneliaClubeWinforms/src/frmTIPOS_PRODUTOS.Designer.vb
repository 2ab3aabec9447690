<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTIPOS_PRODUTOS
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
        Me.lstTIPOS = New System.Windows.Forms.ListBox()
        Me.lblDESCRICAO = New System.Windows.Forms.Label()
        Me.txtDESCRICAO = New Galnelia.ControlsNet.secTEXT()
        Me.lblMENSAGEM = New System.Windows.Forms.Label()
        Me.btnNOVO = New Galnelia.ControlsNet.secBOTAO()
        Me.btnSALVAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnEXCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SuspendLayout()
        '
        'lstTIPOS
        '
        Me.lstTIPOS.Location = New System.Drawing.Point(12, 12)
        Me.lstTIPOS.Name = "lstTIPOS"
        Me.lstTIPOS.Size = New System.Drawing.Size(200, 238)
        Me.lstTIPOS.TabIndex = 0
        '
        'lblDESCRICAO
        '
        Me.lblDESCRICAO.AutoSize = True
        Me.lblDESCRICAO.Location = New System.Drawing.Point(224, 12)
        Me.lblDESCRICAO.Name = "lblDESCRICAO"
        Me.lblDESCRICAO.Text = "Descrição"
        '
        'txtDESCRICAO
        '
        Me.txtDESCRICAO.Location = New System.Drawing.Point(224, 28)
        Me.txtDESCRICAO.MaxLength = 50
        Me.txtDESCRICAO.Name = "txtDESCRICAO"
        Me.txtDESCRICAO.Size = New System.Drawing.Size(244, 20)
        Me.txtDESCRICAO.TabIndex = 1
        '
        'lblMENSAGEM
        '
        Me.lblMENSAGEM.ForeColor = System.Drawing.Color.Maroon
        Me.lblMENSAGEM.Location = New System.Drawing.Point(224, 56)
        Me.lblMENSAGEM.Name = "lblMENSAGEM"
        Me.lblMENSAGEM.Size = New System.Drawing.Size(244, 190)
        '
        'btnNOVO
        '
        Me.btnNOVO.Location = New System.Drawing.Point(12, 262)
        Me.btnNOVO.Name = "btnNOVO"
        Me.btnNOVO.Size = New System.Drawing.Size(84, 20)
        Me.btnNOVO.TabIndex = 2
        Me.btnNOVO.Text = "Novo"
        Me.btnNOVO.UseVisualStyleBackColor = True
        '
        'btnSALVAR
        '
        Me.btnSALVAR.Location = New System.Drawing.Point(102, 262)
        Me.btnSALVAR.Name = "btnSALVAR"
        Me.btnSALVAR.Size = New System.Drawing.Size(84, 20)
        Me.btnSALVAR.TabIndex = 3
        Me.btnSALVAR.Text = "Salvar"
        Me.btnSALVAR.UseVisualStyleBackColor = True
        '
        'btnEXCLUIR
        '
        Me.btnEXCLUIR.Location = New System.Drawing.Point(192, 262)
        Me.btnEXCLUIR.Name = "btnEXCLUIR"
        Me.btnEXCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnEXCLUIR.TabIndex = 4
        Me.btnEXCLUIR.Text = "Excluir"
        Me.btnEXCLUIR.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(384, 262)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 5
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'frmTIPOS_PRODUTOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 294)
        Me.Controls.Add(Me.lstTIPOS)
        Me.Controls.Add(Me.lblDESCRICAO)
        Me.Controls.Add(Me.txtDESCRICAO)
        Me.Controls.Add(Me.lblMENSAGEM)
        Me.Controls.Add(Me.btnNOVO)
        Me.Controls.Add(Me.btnSALVAR)
        Me.Controls.Add(Me.btnEXCLUIR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmTIPOS_PRODUTOS"
        Me.Text = "Tipos de Produtos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstTIPOS As System.Windows.Forms.ListBox
    Friend WithEvents lblDESCRICAO As System.Windows.Forms.Label
    Friend WithEvents txtDESCRICAO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblMENSAGEM As System.Windows.Forms.Label
    Friend WithEvents btnNOVO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnSALVAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnEXCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
