<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmENVIAR_RECEBER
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
        Me.lblEQUIPAMENTOS = New System.Windows.Forms.Label()
        Me.lstEQUIPAMENTOS = New System.Windows.Forms.CheckedListBox()
        Me.lblOPERACOES = New System.Windows.Forms.Label()
        Me.chkDATA_HORA = New System.Windows.Forms.CheckBox()
        Me.chkPESSOAS = New System.Windows.Forms.CheckBox()
        Me.chkSOMENTE_SEM_DIGITAIS = New System.Windows.Forms.CheckBox()
        Me.chkIGNORAR_BLOQUEADOS = New System.Windows.Forms.CheckBox()
        Me.chkREGISTROS = New System.Windows.Forms.CheckBox()
        Me.chkRECEBER_DIGITAIS = New System.Windows.Forms.CheckBox()
        Me.chkENVIAR_DIGITAIS = New System.Windows.Forms.CheckBox()
        Me.txtRESULTADO = New Galnelia.ControlsNet.secTEXT()
        Me.btnEXECUTAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SuspendLayout()
        '
        'lblEQUIPAMENTOS
        '
        Me.lblEQUIPAMENTOS.Location = New System.Drawing.Point(12, 9)
        Me.lblEQUIPAMENTOS.Name = "lblEQUIPAMENTOS"
        Me.lblEQUIPAMENTOS.Size = New System.Drawing.Size(250, 16)
        Me.lblEQUIPAMENTOS.Text = "Equipamentos"
        '
        'lstEQUIPAMENTOS
        '
        Me.lstEQUIPAMENTOS.CheckOnClick = True
        Me.lstEQUIPAMENTOS.FormattingEnabled = True
        Me.lstEQUIPAMENTOS.Location = New System.Drawing.Point(12, 28)
        Me.lstEQUIPAMENTOS.Name = "lstEQUIPAMENTOS"
        Me.lstEQUIPAMENTOS.Size = New System.Drawing.Size(250, 244)
        Me.lstEQUIPAMENTOS.TabIndex = 1
        '
        'lblOPERACOES
        '
        Me.lblOPERACOES.Location = New System.Drawing.Point(276, 9)
        Me.lblOPERACOES.Name = "lblOPERACOES"
        Me.lblOPERACOES.Size = New System.Drawing.Size(272, 16)
        Me.lblOPERACOES.Text = "Operações"
        '
        'chkDATA_HORA
        '
        Me.chkDATA_HORA.Location = New System.Drawing.Point(276, 28)
        Me.chkDATA_HORA.Name = "chkDATA_HORA"
        Me.chkDATA_HORA.Size = New System.Drawing.Size(272, 20)
        Me.chkDATA_HORA.TabIndex = 3
        Me.chkDATA_HORA.Text = "Enviar data e hora"
        '
        'chkPESSOAS
        '
        Me.chkPESSOAS.Location = New System.Drawing.Point(276, 52)
        Me.chkPESSOAS.Name = "chkPESSOAS"
        Me.chkPESSOAS.Size = New System.Drawing.Size(272, 20)
        Me.chkPESSOAS.TabIndex = 4
        Me.chkPESSOAS.Text = "Enviar pessoas"
        '
        'chkSOMENTE_SEM_DIGITAIS
        '
        Me.chkSOMENTE_SEM_DIGITAIS.Location = New System.Drawing.Point(294, 76)
        Me.chkSOMENTE_SEM_DIGITAIS.Name = "chkSOMENTE_SEM_DIGITAIS"
        Me.chkSOMENTE_SEM_DIGITAIS.Size = New System.Drawing.Size(254, 20)
        Me.chkSOMENTE_SEM_DIGITAIS.TabIndex = 5
        Me.chkSOMENTE_SEM_DIGITAIS.Text = "Somente pessoas sem digitais"
        '
        'chkIGNORAR_BLOQUEADOS
        '
        Me.chkIGNORAR_BLOQUEADOS.Location = New System.Drawing.Point(294, 100)
        Me.chkIGNORAR_BLOQUEADOS.Name = "chkIGNORAR_BLOQUEADOS"
        Me.chkIGNORAR_BLOQUEADOS.Size = New System.Drawing.Size(254, 20)
        Me.chkIGNORAR_BLOQUEADOS.TabIndex = 6
        Me.chkIGNORAR_BLOQUEADOS.Text = "Ignorar pessoas bloqueadas"
        '
        'chkREGISTROS
        '
        Me.chkREGISTROS.Location = New System.Drawing.Point(276, 124)
        Me.chkREGISTROS.Name = "chkREGISTROS"
        Me.chkREGISTROS.Size = New System.Drawing.Size(272, 20)
        Me.chkREGISTROS.TabIndex = 7
        Me.chkREGISTROS.Text = "Receber registros"
        '
        'chkRECEBER_DIGITAIS
        '
        Me.chkRECEBER_DIGITAIS.Location = New System.Drawing.Point(276, 148)
        Me.chkRECEBER_DIGITAIS.Name = "chkRECEBER_DIGITAIS"
        Me.chkRECEBER_DIGITAIS.Size = New System.Drawing.Size(272, 20)
        Me.chkRECEBER_DIGITAIS.TabIndex = 8
        Me.chkRECEBER_DIGITAIS.Text = "Receber digitais"
        '
        'chkENVIAR_DIGITAIS
        '
        Me.chkENVIAR_DIGITAIS.Location = New System.Drawing.Point(276, 172)
        Me.chkENVIAR_DIGITAIS.Name = "chkENVIAR_DIGITAIS"
        Me.chkENVIAR_DIGITAIS.Size = New System.Drawing.Size(272, 20)
        Me.chkENVIAR_DIGITAIS.TabIndex = 9
        Me.chkENVIAR_DIGITAIS.Text = "Enviar digitais"
        '
        'txtRESULTADO
        '
        Me.txtRESULTADO.Multiline = True
        Me.txtRESULTADO.ReadOnly = True
        Me.txtRESULTADO.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRESULTADO.Location = New System.Drawing.Point(12, 280)
        Me.txtRESULTADO.Name = "txtRESULTADO"
        Me.txtRESULTADO.Size = New System.Drawing.Size(536, 136)
        Me.txtRESULTADO.TabIndex = 10
        '
        'btnEXECUTAR
        '
        Me.btnEXECUTAR.UseVisualStyleBackColor = True
        Me.btnEXECUTAR.Location = New System.Drawing.Point(376, 424)
        Me.btnEXECUTAR.Name = "btnEXECUTAR"
        Me.btnEXECUTAR.Size = New System.Drawing.Size(84, 20)
        Me.btnEXECUTAR.TabIndex = 11
        Me.btnEXECUTAR.Text = "Executar"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.UseVisualStyleBackColor = True
        Me.btnFECHAR.Location = New System.Drawing.Point(464, 424)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 12
        Me.btnFECHAR.Text = "Fechar"
        '
        'frmENVIAR_RECEBER
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 456)
        Me.Controls.Add(Me.lblEQUIPAMENTOS)
        Me.Controls.Add(Me.lstEQUIPAMENTOS)
        Me.Controls.Add(Me.lblOPERACOES)
        Me.Controls.Add(Me.chkDATA_HORA)
        Me.Controls.Add(Me.chkPESSOAS)
        Me.Controls.Add(Me.chkSOMENTE_SEM_DIGITAIS)
        Me.Controls.Add(Me.chkIGNORAR_BLOQUEADOS)
        Me.Controls.Add(Me.chkREGISTROS)
        Me.Controls.Add(Me.chkRECEBER_DIGITAIS)
        Me.Controls.Add(Me.chkENVIAR_DIGITAIS)
        Me.Controls.Add(Me.txtRESULTADO)
        Me.Controls.Add(Me.btnEXECUTAR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmENVIAR_RECEBER"
        Me.Text = "Enviar e Receber"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblEQUIPAMENTOS As System.Windows.Forms.Label
    Friend WithEvents lstEQUIPAMENTOS As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblOPERACOES As System.Windows.Forms.Label
    Friend WithEvents chkDATA_HORA As System.Windows.Forms.CheckBox
    Friend WithEvents chkPESSOAS As System.Windows.Forms.CheckBox
    Friend WithEvents chkSOMENTE_SEM_DIGITAIS As System.Windows.Forms.CheckBox
    Friend WithEvents chkIGNORAR_BLOQUEADOS As System.Windows.Forms.CheckBox
    Friend WithEvents chkREGISTROS As System.Windows.Forms.CheckBox
    Friend WithEvents chkRECEBER_DIGITAIS As System.Windows.Forms.CheckBox
    Friend WithEvents chkENVIAR_DIGITAIS As System.Windows.Forms.CheckBox
    Friend WithEvents txtRESULTADO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnEXECUTAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
