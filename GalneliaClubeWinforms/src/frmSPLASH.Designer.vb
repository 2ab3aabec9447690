<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSPLASH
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
        Me.lblCARREGANDO = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblNOME
        '
        Me.lblNOME.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNOME.Location = New System.Drawing.Point(12, 40)
        Me.lblNOME.Name = "lblNOME"
        Me.lblNOME.Size = New System.Drawing.Size(376, 30)
        Me.lblNOME.TabIndex = 0
        Me.lblNOME.Text = "#(nome)"
        Me.lblNOME.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCARREGANDO
        '
        Me.lblCARREGANDO.Location = New System.Drawing.Point(12, 100)
        Me.lblCARREGANDO.Name = "lblCARREGANDO"
        Me.lblCARREGANDO.Size = New System.Drawing.Size(376, 20)
        Me.lblCARREGANDO.TabIndex = 1
        Me.lblCARREGANDO.Text = "Carregando..."
        Me.lblCARREGANDO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmSPLASH
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(400, 150)
        Me.Controls.Add(Me.lblNOME)
        Me.Controls.Add(Me.lblCARREGANDO)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSPLASH"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblNOME As System.Windows.Forms.Label
    Friend WithEvents lblCARREGANDO As System.Windows.Forms.Label
End Class
