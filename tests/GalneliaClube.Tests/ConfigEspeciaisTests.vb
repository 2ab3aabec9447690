Imports Galnelia.ClubeWinforms

''' <summary>
''' The special settings (frmCONFIG_ESPECIAIS) load what is stored; Concluir saves it back and the main
''' window shows the changed options.
''' </summary>
Public Class ConfigEspeciaisTests

    ''' <summary>The tables Concluir writes whole: copied before the test and put back after it.</summary>
    Private Shared ReadOnly Tabelas() As String = {"configs", "pessoas_padroes", "avisos_vencimento", "config_telas_pessoas"}

    <Fact>
    Public Sub DuasOpcoesSalvasVoltamEAsTelasDePessoasFicam()
        Dim copia As String = "copia_" & Guid.NewGuid.ToString("N").Substring(0, 8) & "_"
        For Each t In Tabelas : Executa("create table " & copia & t & " as select * from " & t) : Next
        Using d As New Cenario
            DLLSessao = d.Sessao
            Dim classif As Integer = d.Classificacao()
            Dim nomeFiltro As String = Unico("Setores")
            Try
                Executa("insert into config_telas_pessoas (classificacao_id, cor_fundo_tela, bloqueia_filtro2) values (" & classif & ", -16776961, true)")

                Using frm As New frmCONFIG_ESPECIAIS
                    frm.Show()
                    frm.txtFILTRO1_PLURAL.Text = nomeFiltro
                    frm.chkPessoas_Padroes.Checked = True
                    frm.cboESTADO.SelectedIndex = 3 ' Desligado
                    frm.btnCONCLUIR.PerformClick()
                End Using
                ' The main window shows the new name in its menu.
                Assert.Equal(nomeFiltro, Galnelia.ClubeWinforms.My.MyProject.Forms.frmPRINCIPAL.mnu3FILTRO1.Text)

                Using frm As New frmCONFIG_ESPECIAIS
                    frm.Show()
                    Assert.Equal(nomeFiltro, frm.txtFILTRO1_PLURAL.Text)
                    Assert.True(frm.chkPessoas_Padroes.Checked)
                    Assert.Equal(3, frm.cboESTADO.SelectedIndex)
                    frm.lstCLASSIFICACOES.SelectedValue = classif
                    Assert.True(frm.chkBLOQUEIA_FILTRO2.Checked)
                End Using
                Assert.Equal(1L, Valor("select count(*) from config_telas_pessoas where bloqueia_filtro2 and classificacao_id = " & classif))
            Finally
                For Each t In Tabelas
                    Executa("delete from " & t & "; insert into " & t & " select * from " & copia & t & "; drop table " & copia & t)
                Next
            End Try
        End Using
    End Sub
End Class
