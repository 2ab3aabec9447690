<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIMPORTAR_PESSOAS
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
        Me.lblARQUIVO = New System.Windows.Forms.Label()
        Me.txtARQUIVO = New Galnelia.ControlsNet.secTEXT()
        Me.btnPROCURAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lblMENSAGEM = New System.Windows.Forms.Label()
        Me.btnIMPORTAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SuspendLayout()
        '
        'lblARQUIVO
        '
        Me.lblARQUIVO.AutoSize = True
        Me.lblARQUIVO.Location = New System.Drawing.Point(12, 12)
        Me.lblARQUIVO.Name = "lblARQUIVO"
        Me.lblARQUIVO.Text = "Arquivo: nº identificador;nome;classificação;empresa"
        '
        'txtARQUIVO
        '
        Me.txtARQUIVO.Location = New System.Drawing.Point(12, 28)
        Me.txtARQUIVO.Name = "txtARQUIVO"
        Me.txtARQUIVO.Size = New System.Drawing.Size(340, 20)
        Me.txtARQUIVO.TabIndex = 0
        '
        'btnPROCURAR
        '
        Me.btnPROCURAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPROCURAR.Location = New System.Drawing.Point(358, 28)
        Me.btnPROCURAR.Name = "btnPROCURAR"
        Me.btnPROCURAR.Size = New System.Drawing.Size(24, 20)
        Me.btnPROCURAR.TabIndex = 1
        Me.btnPROCURAR.Text = "..."
        '
        'lblMENSAGEM
        '
        Me.lblMENSAGEM.ForeColor = System.Drawing.Color.Maroon
        Me.lblMENSAGEM.Location = New System.Drawing.Point(12, 56)
        Me.lblMENSAGEM.Name = "lblMENSAGEM"
        Me.lblMENSAGEM.Size = New System.Drawing.Size(370, 44)
        '
        'btnIMPORTAR
        '
        Me.btnIMPORTAR.Location = New System.Drawing.Point(12, 108)
        Me.btnIMPORTAR.Name = "btnIMPORTAR"
        Me.btnIMPORTAR.Size = New System.Drawing.Size(84, 20)
        Me.btnIMPORTAR.TabIndex = 2
        Me.btnIMPORTAR.Text = "Importar"
        Me.btnIMPORTAR.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(298, 108)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 3
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'frmIMPORTAR_PESSOAS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 140)
        Me.Controls.Add(Me.lblARQUIVO)
        Me.Controls.Add(Me.txtARQUIVO)
        Me.Controls.Add(Me.btnPROCURAR)
        Me.Controls.Add(Me.lblMENSAGEM)
        Me.Controls.Add(Me.btnIMPORTAR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmIMPORTAR_PESSOAS"
        Me.Text = "Importação de Pessoas"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblARQUIVO As System.Windows.Forms.Label
    Friend WithEvents txtARQUIVO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnPROCURAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lblMENSAGEM As System.Windows.Forms.Label
    Friend WithEvents btnIMPORTAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
