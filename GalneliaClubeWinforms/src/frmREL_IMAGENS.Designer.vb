<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREL_IMAGENS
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
        Me.lblNOME = New System.Windows.Forms.Label()
        Me.btnPROCURAR = New Galnelia.ControlsNet.secBOTAO()
        Me.pnlIMAGENS = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblVAZIO = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblNOME
        '
        Me.lblNOME.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNOME.Location = New System.Drawing.Point(12, 14)
        Me.lblNOME.Name = "lblNOME"
        Me.lblNOME.Size = New System.Drawing.Size(520, 18)
        Me.lblNOME.TabIndex = 0
        '
        'btnPROCURAR
        '
        Me.btnPROCURAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPROCURAR.Location = New System.Drawing.Point(548, 12)
        Me.btnPROCURAR.Name = "btnPROCURAR"
        Me.btnPROCURAR.Size = New System.Drawing.Size(80, 20)
        Me.btnPROCURAR.TabIndex = 1
        Me.btnPROCURAR.Text = "Procurar"
        Me.btnPROCURAR.UseVisualStyleBackColor = True
        '
        'pnlIMAGENS
        '
        Me.pnlIMAGENS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlIMAGENS.AutoScroll = True
        Me.pnlIMAGENS.Location = New System.Drawing.Point(12, 42)
        Me.pnlIMAGENS.Name = "pnlIMAGENS"
        Me.pnlIMAGENS.Size = New System.Drawing.Size(616, 366)
        Me.pnlIMAGENS.TabIndex = 2
        '
        'lblVAZIO
        '
        Me.lblVAZIO.AutoSize = True
        Me.lblVAZIO.Location = New System.Drawing.Point(18, 48)
        Me.lblVAZIO.Name = "lblVAZIO"
        Me.lblVAZIO.TabIndex = 3
        Me.lblVAZIO.Text = "Não há imagens salvas desta pessoa"
        Me.lblVAZIO.Visible = False
        '
        'frmREL_IMAGENS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 420)
        Me.Controls.Add(Me.lblVAZIO)
        Me.Controls.Add(Me.lblNOME)
        Me.Controls.Add(Me.btnPROCURAR)
        Me.Controls.Add(Me.pnlIMAGENS)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmREL_IMAGENS"
        Me.Text = "Imagens salvas"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNOME As System.Windows.Forms.Label
    Friend WithEvents btnPROCURAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents pnlIMAGENS As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblVAZIO As System.Windows.Forms.Label
End Class
