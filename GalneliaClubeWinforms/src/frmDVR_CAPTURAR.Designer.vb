<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDVR_CAPTURAR
    Inherits System.Windows.Forms.Form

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
        Me.picIMAGEM = New System.Windows.Forms.PictureBox()
        Me.btnCAPTURAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.picIMAGEM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picIMAGEM
        '
        Me.picIMAGEM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picIMAGEM.BackColor = System.Drawing.Color.Black
        Me.picIMAGEM.Location = New System.Drawing.Point(12, 12)
        Me.picIMAGEM.Name = "picIMAGEM"
        Me.picIMAGEM.Size = New System.Drawing.Size(480, 360)
        Me.picIMAGEM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picIMAGEM.TabStop = False
        '
        'btnCAPTURAR
        '
        Me.btnCAPTURAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCAPTURAR.Location = New System.Drawing.Point(12, 382)
        Me.btnCAPTURAR.Name = "btnCAPTURAR"
        Me.btnCAPTURAR.Size = New System.Drawing.Size(110, 23)
        Me.btnCAPTURAR.TabIndex = 0
        Me.btnCAPTURAR.Text = "Capturar..."
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(326, 382)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnFECHAR.Location = New System.Drawing.Point(412, 382)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(80, 23)
        Me.btnFECHAR.TabIndex = 2
        Me.btnFECHAR.Text = "Fechar"
        '
        'frmDVR_CAPTURAR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnFECHAR
        Me.ClientSize = New System.Drawing.Size(504, 415)
        Me.Controls.Add(Me.picIMAGEM)
        Me.Controls.Add(Me.btnCAPTURAR)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimizeBox = False
        Me.Name = "frmDVR_CAPTURAR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Foto"
        CType(Me.picIMAGEM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picIMAGEM As System.Windows.Forms.PictureBox
    Friend WithEvents btnCAPTURAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
