Partial Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCONFIG_ESPECIAIS))
        Label96.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label96.Location = New System.Drawing.Point(26, 35)
        Label96.Name = "Label96"
        Label96.Size = New System.Drawing.Size(207, 13)
        Label96.TabIndex = 137
        Label96.Text = "Campo de identificação de Recibos"
        pnlVIRDI.BackColor = System.Drawing.Color.White
        pnlVIRDI.Controls.Add(nudVIRDI_MINIMO_CAPTURA)
        pnlVIRDI.Controls.Add(nudVIRDI_NIVEL_SEGURANCA_CADASTRO)
        pnlVIRDI.Controls.Add(Label97)
        pnlVIRDI.Controls.Add(Label99)
        pnlVIRDI.Controls.Add(Label100)
        pnlVIRDI.Location = New System.Drawing.Point(726, 220)
        pnlVIRDI.Name = "pnlVIRDI"
        pnlVIRDI.Size = New System.Drawing.Size(437, 420)
        pnlVIRDI.TabIndex = 143
        pnlVIRDI.Visible = False
        nudVIRDI_MINIMO_CAPTURA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        nudVIRDI_MINIMO_CAPTURA.Location = New System.Drawing.Point(259, 80)
        nudVIRDI_MINIMO_CAPTURA.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        nudVIRDI_MINIMO_CAPTURA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        nudVIRDI_MINIMO_CAPTURA.Name = "nudVIRDI_MINIMO_CAPTURA"
        nudVIRDI_MINIMO_CAPTURA.Size = New System.Drawing.Size(55, 21)
        nudVIRDI_MINIMO_CAPTURA.TabIndex = 123
        nudVIRDI_MINIMO_CAPTURA.Value = New Decimal(New Integer() {2, 0, 0, 0})
        nudVIRDI_NIVEL_SEGURANCA_CADASTRO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Location = New System.Drawing.Point(259, 53)
        nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Name = "nudVIRDI_NIVEL_SEGURANCA_CADASTRO"
        nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Size = New System.Drawing.Size(55, 21)
        nudVIRDI_NIVEL_SEGURANCA_CADASTRO.TabIndex = 122
        nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Value = New Decimal(New Integer() {5, 0, 0, 0})
        Label97.AutoSize = True
        Label97.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label97.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Label97.Location = New System.Drawing.Point(19, 87)
        Label97.Name = "Label97"
        Label97.Size = New System.Drawing.Size(174, 13)
        Label97.TabIndex = 120
        Label97.Text = "Mínimo de captura de digitais"
        Label99.AutoSize = True
        Label99.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label99.Location = New System.Drawing.Point(19, 24)
        Label99.Name = "Label99"
        Label99.Size = New System.Drawing.Size(154, 13)
        Label99.TabIndex = 119
        Label99.Text = "Cadastro com hamster"
        Label100.AutoSize = True
        Label100.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label100.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Label100.Location = New System.Drawing.Point(19, 61)
        Label100.Name = "Label100"
        Label100.Size = New System.Drawing.Size(199, 13)
        Label100.TabIndex = 118
        Label100.Text = "Nível de segurança para cadastro"
        chkDESATIVAR_FORMATO_CNPJ.AutoSize = True
        chkDESATIVAR_FORMATO_CNPJ.Location = New System.Drawing.Point(19, 316)
        chkDESATIVAR_FORMATO_CNPJ.Name = "chkDESATIVAR_FORMATO_CNPJ"
        chkDESATIVAR_FORMATO_CNPJ.Size = New System.Drawing.Size(169, 17)
        chkDESATIVAR_FORMATO_CNPJ.TabIndex = 18
        chkDESATIVAR_FORMATO_CNPJ.TabStop = False
        chkDESATIVAR_FORMATO_CNPJ.Text = "Desabilitar formato CNPJ"
        chkDESATIVAR_FORMATO_CNPJ.UseVisualStyleBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1182, 529)
        Me.Controls.Add(Me.pnlVIRDI)
        Me.Controls.Add(Me.pnlRECIBOS)
        Me.Controls.Add(Me.pnlCONFIG_AVISOS_VENCIMENTO)
        Me.Controls.Add(Me.pnlBIOMETRIA_GALNELIA)
        Me.Controls.Add(Me.pnlHUMAM_SMS)
        Me.Controls.Add(Me.pnlVISUALIZADOR_ACESSOS)
        Me.Controls.Add(Me.pnlFILTROS_PESSOAS)
        Me.Controls.Add(Me.pnlRENOMEAR_CAMPOS)
        Me.Controls.Add(Me.pnlTRIX)
        Me.Controls.Add(Me.pnlANVIZ)
        Me.Controls.Add(Me.pnlTECNIBRA)
        Me.Controls.Add(Me.pnlDVR)
        Me.Controls.Add(Me.pnlPASTAS_SISTEMA)
        Me.Controls.Add(Me.pnlEMAIL)
        Me.Controls.Add(Me.pnlPADROES_CADASTROS)
        Me.Controls.Add(Me.pnlTELAS_PESSOAS)
        Me.Controls.Add(Me.btnMODELOS)
        Me.Controls.Add(Me.pnlGER_TAREFAS)
        Me.Controls.Add(Me.pnlHENRY7X)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Controls.Add(Me.lstOPCOES)
        Me.Controls.Add(Me.pnlCOM_ONLINE)
        Me.Controls.Add(Me.pnlGERAIS)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmCONFIG_ESPECIAIS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações especiais"
        Me.pnlHUMAM_SMS.ResumeLayout(False)
        Me.pnlHUMAM_SMS.PerformLayout()
        Me.pnlGERAIS.ResumeLayout(False)
        Me.pnlGERAIS.PerformLayout()
        Me.pnlCOM_ONLINE.ResumeLayout(False)
        Me.pnlCOM_ONLINE.PerformLayout()
        Me.pnlDICA.ResumeLayout(False)
        Me.pnlHENRY7X.ResumeLayout(False)
        Me.pnlHENRY7X.PerformLayout()
        Me.pnlFILTROS_PESSOAS.ResumeLayout(False)
        Me.pnlFILTROS_PESSOAS.PerformLayout()
        Me.pnlDVR.ResumeLayout(False)
        Me.pnlDVR.PerformLayout()
        Me.pnlEMAIL.ResumeLayout(False)
        Me.pnlEMAIL.PerformLayout()
        Me.pnlPADROES_CADASTROS.ResumeLayout(False)
        Me.pnlPADROES_CADASTROS.PerformLayout()
        Me.pnlGER_TAREFAS.ResumeLayout(False)
        Me.pnlGER_TAREFAS.PerformLayout()
        Me.pnlPASTAS_SISTEMA.ResumeLayout(False)
        Me.pnlPASTAS_SISTEMA.PerformLayout()
        Me.pnlTELAS_PESSOAS.ResumeLayout(False)
        Me.pnlINCLUIR_CLASSIF.ResumeLayout(False)
        Me.pnlINCLUIR_CLASSIF.PerformLayout()
        Me.pnlCLASSIF_CONFIGS.ResumeLayout(False)
        Me.pnlCLASSIF_CONFIGS.PerformLayout()
        Me.pnlRENOMEAR_CAMPOS.ResumeLayout(False)
        Me.pnlRENOMEAR_CAMPOS.PerformLayout()
        Me.pnlCONFIG_AVISOS_VENCIMENTO.ResumeLayout(False)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.PerformLayout()
        Me.SecPANEL1.ResumeLayout(False)
        Me.pnlTECNIBRA.ResumeLayout(False)
        Me.pnlTECNIBRA.PerformLayout()
        CType(Me.nudTEC_NIVEL_SEGURANCA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTEC_TIMEOUT_IDENTIFICACAO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTEC_MINIMO_CAPTURA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTEC_QUALIDADE_MINIMA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTRIX.ResumeLayout(False)
        Me.pnlTRIX.PerformLayout()
        CType(Me.nudTRIX_MINIMO_CAPTURA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTRIX_QUALIDADE_MINIMA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVISUALIZADOR_ACESSOS.ResumeLayout(False)
        Me.pnlVISUALIZADOR_ACESSOS.PerformLayout()
        Me.pnlBIOMETRIA_GALNELIA.ResumeLayout(False)
        Me.pnlBIOMETRIA_GALNELIA.PerformLayout()
        CType(Me.nudSECBIO_ROTACAO_MAXIMA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSECBIO_TOLERANCIA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSECBIO_MINIMO_CAPTURAS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlANVIZ.ResumeLayout(False)
        Me.pnlANVIZ.PerformLayout()
        CType(Me.nudANVIZ_MIN_DIGITAIS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRECIBOS.ResumeLayout(False)
        Me.pnlRECIBOS.PerformLayout()
        Me.pnlVIRDI.ResumeLayout(False)
        Me.pnlVIRDI.PerformLayout()
        CType(Me.nudVIRDI_MINIMO_CAPTURA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVIRDI_NIVEL_SEGURANCA_CADASTRO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
