<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGERAR_CONTAS_RECEBER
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
        Me.lblTEXTO = New System.Windows.Forms.Label()
        Me.lblMENSAGEM = New System.Windows.Forms.Label()
        Me.btnGERAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SuspendLayout()
        '
        'lblTEXTO
        '
        Me.lblTEXTO.Location = New System.Drawing.Point(12, 12)
        Me.lblTEXTO.Name = "lblTEXTO"
        Me.lblTEXTO.Size = New System.Drawing.Size(370, 44)
        Me.lblTEXTO.Text = "Gera uma conta a receber, com vencimento hoje, para cada serviço das pessoas ainda não cobrado neste mês."
        '
        'lblMENSAGEM
        '
        Me.lblMENSAGEM.ForeColor = System.Drawing.Color.Maroon
        Me.lblMENSAGEM.Location = New System.Drawing.Point(12, 60)
        Me.lblMENSAGEM.Name = "lblMENSAGEM"
        Me.lblMENSAGEM.Size = New System.Drawing.Size(370, 40)
        '
        'btnGERAR
        '
        Me.btnGERAR.Location = New System.Drawing.Point(12, 108)
        Me.btnGERAR.Name = "btnGERAR"
        Me.btnGERAR.Size = New System.Drawing.Size(84, 20)
        Me.btnGERAR.TabIndex = 0
        Me.btnGERAR.Text = "Gerar"
        Me.btnGERAR.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(298, 108)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 1
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'frmGERAR_CONTAS_RECEBER
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 140)
        Me.Controls.Add(Me.lblTEXTO)
        Me.Controls.Add(Me.lblMENSAGEM)
        Me.Controls.Add(Me.btnGERAR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmGERAR_CONTAS_RECEBER"
        Me.Text = "Gerar Contas a Receber"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTEXTO As System.Windows.Forms.Label
    Friend WithEvents lblMENSAGEM As System.Windows.Forms.Label
    Friend WithEvents btnGERAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
