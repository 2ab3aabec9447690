<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBOLETOS_RETORNOS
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
        Me.lblLAYOUT = New System.Windows.Forms.Label()
        Me.cboLAYOUT = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblARQUIVO = New System.Windows.Forms.Label()
        Me.txtARQUIVO = New Galnelia.ControlsNet.secTEXT()
        Me.btnARQUIVO = New Galnelia.ControlsNet.secBOTAO()
        Me.btnPROCESSAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SuspendLayout()
        '
        'lblLAYOUT
        '
        Me.lblLAYOUT.AutoSize = True
        Me.lblLAYOUT.Location = New System.Drawing.Point(12, 15)
        Me.lblLAYOUT.Name = "lblLAYOUT"
        Me.lblLAYOUT.Text = "Layout"
        '
        'cboLAYOUT
        '
        Me.cboLAYOUT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLAYOUT.Location = New System.Drawing.Point(80, 12)
        Me.cboLAYOUT.Name = "cboLAYOUT"
        Me.cboLAYOUT.Size = New System.Drawing.Size(300, 21)
        Me.cboLAYOUT.TabIndex = 0
        '
        'lblARQUIVO
        '
        Me.lblARQUIVO.AutoSize = True
        Me.lblARQUIVO.Location = New System.Drawing.Point(12, 44)
        Me.lblARQUIVO.Name = "lblARQUIVO"
        Me.lblARQUIVO.Text = "Arquivo"
        '
        'txtARQUIVO
        '
        Me.txtARQUIVO.Location = New System.Drawing.Point(80, 41)
        Me.txtARQUIVO.Name = "txtARQUIVO"
        Me.txtARQUIVO.Size = New System.Drawing.Size(300, 21)
        Me.txtARQUIVO.TabIndex = 1
        '
        'btnARQUIVO
        '
        Me.btnARQUIVO.Location = New System.Drawing.Point(386, 41)
        Me.btnARQUIVO.Name = "btnARQUIVO"
        Me.btnARQUIVO.Size = New System.Drawing.Size(30, 21)
        Me.btnARQUIVO.TabIndex = 2
        Me.btnARQUIVO.Text = "..."
        Me.btnARQUIVO.UseVisualStyleBackColor = True
        '
        'btnPROCESSAR
        '
        Me.btnPROCESSAR.Location = New System.Drawing.Point(248, 78)
        Me.btnPROCESSAR.Name = "btnPROCESSAR"
        Me.btnPROCESSAR.Size = New System.Drawing.Size(80, 20)
        Me.btnPROCESSAR.TabIndex = 3
        Me.btnPROCESSAR.Text = "Processar"
        Me.btnPROCESSAR.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(336, 78)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(80, 20)
        Me.btnFECHAR.TabIndex = 4
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'frmBOLETOS_RETORNOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 110)
        Me.Controls.Add(Me.lblLAYOUT)
        Me.Controls.Add(Me.cboLAYOUT)
        Me.Controls.Add(Me.lblARQUIVO)
        Me.Controls.Add(Me.txtARQUIVO)
        Me.Controls.Add(Me.btnARQUIVO)
        Me.Controls.Add(Me.btnPROCESSAR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmBOLETOS_RETORNOS"
        Me.Text = "Retornos de Boletos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLAYOUT As System.Windows.Forms.Label
    Friend WithEvents cboLAYOUT As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblARQUIVO As System.Windows.Forms.Label
    Friend WithEvents txtARQUIVO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnARQUIVO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnPROCESSAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
