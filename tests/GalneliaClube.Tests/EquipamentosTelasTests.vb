Imports System.Windows.Forms
Imports Galnelia.ClubeWinforms
Imports Galnelia.Comum

''' <summary>
''' The device screens through their own buttons on a screen under Xvfb, against the device
''' stand-ins (what a device was sent is read back from MemoriaEquipamento) and, for the turnstile
''' release and the status, the online server started on a loopback address of its own.
''' </summary>
Public Class EquipamentosTelasTests
    ''' <summary>
    ''' These are the values written to the tipo column of equipamentos, one per model the tests
    ''' use.
    ''' </summary>
    Private Const TOPDATA As Integer = 5, HENRY7X As Integer = 3, PRIMME As Integer = 17, MCANET As Integer = 22

    ''' <summary>
    ''' The grids are read through their DataTable sources; DirectCast throws if a source is some
    ''' other type.
    ''' </summary>
    Private Shared Function Grade(ByVal dgv As DataGridView) As DataTable
        Return DirectCast(dgv.DataSource, DataTable)
    End Function

    <Fact>
    Public Sub DigiconEnviaConfiguracaoEMostraStatusEListas()
        Using d As New Cenario
            d.Telas()
            Dim id = d.Equipamento("tipo", MCANET)
            ' The device memory is taken by equipment id, so the assertions can read what the
            ' screen sent.
            Dim memoria = MemoriaEquipamento.DoEquipamento(id)
            Dim frm As New frmCONFIG_DIGICON_MCANET
            frm.AbrirConfiguracoes(id)
            frm.Show()
            frm.txtMENSAGEM.Text = "Bem-vindo"
            ' A negative time zone, -2, is sent and then read back after the screen is reopened.
            frm.nudFUSOHORARIO.Value = -2

            Using dialogos As New Janelas
                ' The send, the status and the list are all clicked inside the Janelas block, so
                ' their dialogs are collected.
                frm.btnENVIAR.PerformClick()
                frm.tcCONFIGS.SelectedTab = frm.tabSTATUS
                frm.btnRECEBER_STATUS.PerformClick()
                frm.tcCONFIGS.SelectedTab = frm.tabLISTA
                frm.btnRECEBER_STATUS_LISTA.PerformClick()
                Assert.Contains(dialogos.Textos, Function(t) t.Contains("As configurações foram enviadas com êxito"))
            End Using

            ' The device holds what the register holds, and the screen opened again reads it back.
            Dim config As String = CStr(Valor("select config from equipamentos where id = " & id))
            ' The configuration kept in the register and the one held by the device are the same
            ' string.
            Assert.Equal(config, memoria.Configuracao)
            Assert.Contains("Data e hora", Cenario.Coluna(Grade(frm.dgvSTATUSEQUIPAMENTO), "Informação"))
            Assert.Equal("Valor", frm.dgvSTATUSEQUIPAMENTO.Columns(1).HeaderText)
            ' The list status shows the three lists in this order.
            Assert.Equal({"ListaAcesso", "Biometrias", "Feriados"}, Cenario.Coluna(Grade(frm.dgvSTATUSLISTA), "Lista"))
            frm.Close()

            ' The new screen loads from the register, so the message and the time zone come back
            ' as they were sent.
            Using outra As New frmCONFIG_DIGICON_MCANET
                outra.AbrirConfiguracoes(id)
                outra.Show()
                Assert.Equal("Bem-vindo", outra.txtMENSAGEM.Text)
                Assert.Equal(-2D, outra.nudFUSOHORARIO.Value)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub PrimmeEnviaERecebeConfiguracaoEStatus()
        Using d As New Cenario
            d.Telas()
            Dim terminal As New HenryPrimmeAcesso(d.Sessao)
            Dim id = d.Equipamento("tipo", PRIMME, "config", terminal.RetornaStringConfig(New HenryPrimmeAcesso.sDadosConfigs With {.Modelo = HenryPrimmeAcesso.TiposModelo.Argos, .PortaTCP = 3000}))
            Dim memoria = MemoriaEquipamento.DoEquipamento(id)
            Dim frm As New frmCONFIG_PRIMMEACESSO
            frm.AbrirConfiguracoes(id)
            frm.Show()
            Assert.Equal("Argos", frm.txtMODELO.Text)
            frm.txtMSG_DISPLAY.Text = "Bom dia"
            ' The biometric quality value 50 comes back as a byte on the device and as "50" in the
            ' label.
            frm.trkBIO_QUALIDADE.Value = 50

            Using dialogos As New Janelas
                frm.btnENVIAR.PerformClick()
                Assert.Contains(dialogos.Textos, Function(t) t.Contains("As configurações foram enviadas com êxito"))

                ' What the device holds comes back to the screen.
                Dim noEquipamento = terminal.RetornaConfig(memoria.Configuracao)
                Assert.Equal("Bom dia", noEquipamento.MsgDisplay)
                Assert.Equal(CByte(50), noEquipamento.BioQualidade)
                noEquipamento.MsgDisplay = "Alterada no equipamento"
                memoria.Configuracao = terminal.RetornaStringConfig(noEquipamento)
                ' Receber replaces the screen's message with the one the device now holds.
                frm.btnRECEBER.PerformClick()
                Assert.Equal("Alterada no equipamento", frm.txtMSG_DISPLAY.Text)
                Assert.Equal("50", frm.lblBIO_QUALIDADE.Text)

                frm.tcCONFIGS.SelectedTab = frm.tabSTATUS
                frm.btnRECEBER_STATUS.PerformClick()
                Assert.Contains("Quantidade de Registros", Cenario.Coluna(Grade(frm.dgvGRADE), "Informação"))

                ' In client mode the server's IP is checked: characters that do not belong to an IP are refused.
                frm.cboMODOTCP.SelectedIndex = 1
                frm.txtIPSERVIDOR.Text = "10.0.0.1'"
                frm.btnENVIAR.PerformClick()
                Assert.Contains(dialogos.Textos, Function(t) t.Contains("'IP do Servidor' contém caracteres inválidos"))
            End Using
            ' The refused send did not overwrite the device, which still holds the message changed
            ' there.
            Assert.Equal("Alterada no equipamento", terminal.RetornaConfig(memoria.Configuracao).MsgDisplay)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub EnviarReceberComunicaOsEquipamentosMarcados()
        Using d As New Cenario
            d.Telas()
            Dim id = d.Equipamento("tipo", HENRY7X, "versao_epron", 7)
            Dim memoria = MemoriaEquipamento.DoEquipamento(id)
            ' The unique string, without spaces, is both the person's number and the registration
            ' number the device uses.
            Dim numero As String = Unico("N").Replace(" ", "")
            Dim pessoa = d.Pessoa("n_identificador", numero)
            ' Finger 0 makes the template code numero-0, the key checked in memoria.Digitais.
            Dim digital As New PessoasDigitais.stuDIGITAL With {.PessoaID = pessoa, .MatriculaDigital = numero, .Dedo = 0, .Template = {1, 2, 3},
                .TemplateCodigo = numero & "-0", .TipoBiometria = CInt(ScannersDigitais.TiposBiometrias.Henry7x)}
            Assert.Equal(PessoasDigitais.ResultadoGravacaoDigital.Sucesso, New PessoasDigitais(d.Sessao).IncluirDigital(digital))
            d.AoFim("delete from pessoas_digitais where pessoa_id = " & pessoa)
            d.AoFim("delete from configs where nome like 'EnviarReceber_%'")
            ' An entry held in the device memory for this number is expected to come in as one
            ' access event for the person.
            memoria.InsereRegistro(New stuDADOSOFFLINE With {.EquipamentoID = id, .EquipamentoCodigo = "1", .Matricula = numero, .Data = Today,
                                                                 .Hora = "08:00:00", .TipoRegistro = TiposRegistroAcesso.Entrada, .Funcao = 255, .Confirmado = True})

            Using frm As New frmENVIAR_RECEBER
                frm.Show()
                Using dialogos As New Janelas
                    ' With nothing marked, Executar only reports that no equipment was chosen.
                    frm.btnEXECUTAR.PerformClick()
                    Assert.Contains(dialogos.Textos, Function(t) t.Contains("Nenhum equipamento foi selecionado"))
                End Using

                Janelas.Marca(frm.lstEQUIPAMENTOS, id)
                frm.chkDATA_HORA.Checked = True
                frm.chkPESSOAS.Checked = True
                frm.chkREGISTROS.Checked = True
                frm.chkENVIAR_DIGITAIS.Checked = True
                frm.chkIGNORAR_BLOQUEADOS.Checked = True
                frm.btnEXECUTAR.PerformClick()

                ' The device clock must have been set within the last minute.
                Assert.InRange(memoria.DataHora, Now.AddMinutes(-1), Now)
                Assert.True(memoria.Pessoas.ContainsKey(numero))
                Assert.True(memoria.Digitais.ContainsKey(numero & "-0"))
                Assert.Equal(1L, Valor("select count(*) from eventos_acessos where equipamento_id = " & id & " and pessoa_id = " & pessoa))
                Assert.Equal("True", d.Sessao.LerConfig("EnviarReceber_IgnorarBloqueados"))

                ' Received back, the template deleted here returns to the register.
                Executa("delete from pessoas_digitais where pessoa_id = " & pessoa)
                frm.chkDATA_HORA.Checked = False
                frm.chkPESSOAS.Checked = False
                frm.chkREGISTROS.Checked = False
                frm.chkENVIAR_DIGITAIS.Checked = False
                frm.chkRECEBER_DIGITAIS.Checked = True
                frm.btnEXECUTAR.PerformClick()
                ' The received template has the same bytes, 1, 2, 3, under the same code.
                Assert.Equal(New Byte() {1, 2, 3}, CType(Valor("select template from pessoas_digitais where template_codigo = '" & numero & "-0'"), Byte()))
                Assert.DoesNotContain("erro", frm.txtRESULTADO.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LiberaCatracaPeloServidorOnlineEMostraStatus()
        Using d As New Cenario
            d.Telas()
            ' The equipment is online and is a turnstile, so the online server started next can
            ' release it.
            Dim id = d.Equipamento("tipo", TOPDATA, "on_line", True, "catraca", True)
            d.AoFim("delete from liberacoes_manuais where equipamento_id = " & id)
            d.ServidorOnline()

            Using frm As New frmLIBERA_CATRACA, dialogos As New Janelas
                frm.Show()
                ' Without a marked equipment, the release is refused.
                frm.btnLIBERAR.PerformClick()
                Assert.Contains(dialogos.Textos, Function(t) t.Contains("Nenhum equipamento foi selecionado"))

                Janelas.Marca(frm.lstEQUIPAMENTOS, id)
                frm.rbtLIBERA_UM_ACESSO.Checked = True
                frm.btnLIBERAR.PerformClick()
                Assert.Contains(dialogos.Textos, Function(t) t.Contains("Acesso liberado com sucesso"))

                frm.rbtLIBERA_CONTINUO.Checked = True
                frm.btnLIBERAR.PerformClick()
                Assert.Contains(dialogos.Textos, Function(t) t.Contains("não permitem liberação contínua"))
            End Using
            Assert.Equal(0L, Valor("select count(*) from liberacoes_manuais where tipo_liberacao = " & CInt(LiberacoesManuais.TipoLiberacao.Continua) & " and equipamento_id = " & id))
            Assert.Equal(CInt(LiberacoesManuais.TipoLiberacao.Unica), Valor("select tipo_liberacao from liberacoes_manuais where equipamento_id = " & id))

            Using frm As New frmSTATUS_COMUNICACAO
                frm.Show()
                ' The status screen reports the online server as running.
                Assert.EndsWith("em execução", frm.lblSERVIDOR.Text)
                Dim linha = Grade(frm.dgvEQUIPAMENTOS).Select("Código = '" & CStr(Valor("select codigo from equipamentos where id = " & id)) & "'").Single
                ' The equipment is connected but not communicating.
                Assert.True(CBool(linha("Conectado")))
                Assert.False(CBool(linha("Comunicando")))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CadastroAbreAsConfiguracoesDoModelo()
        Using d As New Cenario
            d.Telas()
            Dim id = d.Equipamento("tipo", PRIMME)
            Using frm As New frmEQUIPAMENTOS, dialogos As New Janelas
                frm.Show()
                ' The row is found by comparing the boxed id cell with Equals, and its codigo cell
                ' becomes the current cell, so the button acts on that row.
                frm.dgvGRADE.CurrentCell = frm.dgvGRADE.Rows.Cast(Of DataGridViewRow).Single(Function(r) id.Equals(r.Cells("id").Value)).Cells("codigo")
                frm.btnCONFIGURACOES.PerformClick()
                ' The dialog's title starting with the Primme names shows that the button opened
                ' that model's configuration.
                Assert.Contains(dialogos.Textos, Function(t) t.StartsWith("Henry Primme Acesso / Argos / Primme SF"))
            End Using
        End Using
    End Sub

End Class
