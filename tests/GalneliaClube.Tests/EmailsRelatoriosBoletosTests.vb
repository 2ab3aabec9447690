Imports Galnelia.ClubeWinforms
Imports Galnelia.Comum

''' <summary>Screens of issue 17 through their own code: e-mail to people, custom reports, bank return files.</summary>
Public Class EmailsRelatoriosBoletosTests

    <Fact>
    Public Sub EmailChegaAoServidorSmtpDasConfiguracoes()
        Using d As New Cenario, smtp As New ReceptorSmtp, j As New Janelas
            modPRINCIPAL.DLLSessao = d.Sessao
            Dim pessoa = d.Pessoa("email", "socio@clube.test")
            d.Config("Email_Servidor_SMTP", "127.0.0.1")
            d.Config("Email_Porta_SMTP", smtp.Porta.ToString)
            d.Config("Email_Endereco_Origem", "clube@clube.test")
            Dim assunto As String = Unico("Assembleia")
            Using tela As New frmENVIAR_EMAILS
                tela.Show()
                Janelas.Invoca(tela, "AdicionarPessoa", "pessoas.id = " & pessoa, New List(Of Integer))
                tela.txtASSUNTO.Text = assunto
                tela.txtMENSAGEM.Text = "Convocação"
                Janelas.Invoca(tela, "lnkENVIAR_LinkClicked", Nothing, Nothing)
            End Using

            Dim recebida As String = Assert.Single(smtp.Mensagens)
            Assert.Contains(assunto, recebida)
            Assert.Contains("socio@clube.test", recebida)
        End Using
    End Sub

    <Fact>
    Public Sub RelatorioPersonalizadoComParametroEmiteOsDadosDaConsulta()
        Using d As New Cenario, j As New Janelas
            modPRINCIPAL.DLLSessao = d.Sessao
            Dim pessoa = d.Pessoa()
            Dim dados As New RelatoriosPersonalizados.DadosRelatorioPersonalizado With {.Nome = Unico("Ficha"), .ArquivoMrt = IO.Path.GetTempFileName,
                .DadosSql = New RelatoriosPersonalizados.DadosSql(d.Sessao)}
            Assert.Equal("", dados.DadosSql.InformarComandoSql("select nome from pessoas where id = @Pessoa"))
            dados.DadosSql.Parametros(0).Tipo = DBA.TiposCampos.Inteiro
            Assert.Equal(RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado._0_OK, New RelatoriosPersonalizados(d.Sessao).Salvar(dados))
            d.AoFim("delete from rel_personalizados where id = " & dados.ID)

            Using tela As New frmREL_PERSONALIZADOS_IMPRIMIR
                tela.InformarDados(dados.ID)
                tela.Show()
                tela.dgvFILTROS.Rows(0).Cells("Valor").Value = pessoa.ToString
                tela.btnOK.PerformClick()
            End Using
            IO.File.Delete(dados.ArquivoMrt)

            Assert.Equal({d.Nome(pessoa)}, Cenario.Coluna(j.Tabelas.Values.First, "nome"))
        End Using
    End Sub

    <Fact>
    Public Sub ComandoSqlQueNaoEhConsultaValidaEhRecusado()
        Dim dados As New RelatoriosPersonalizados.DadosRelatorioPersonalizado With {.DadosSql = New RelatoriosPersonalizados.DadosSql(NovaSessao())}
        dados.DadosSql.InformarComandoSql("select nome from pessoas where id = @Pessoa")
        modPRINCIPAL.DLLSessao = NovaSessao()
        Using j As New Janelas, tela As New frmREL_PERSONALIZADOS_DADOS_SQL
            tela.Show()
            tela.InformarDados(dados)
            tela.txtSQL.Text = "delete from pessoas where id = @Pessoa"
            Janelas.Invoca(tela, "AtualizarParametros")
            tela.btnCONCLUIR.PerformClick()

            Assert.False(tela.IsDisposed)
            Assert.Equal("select nome from pessoas where id = @Pessoa", dados.DadosSql.ComandoSql)
        End Using
    End Sub

    <Fact>
    Public Sub ArquivoDeRetornoQuitaAContaPaga()
        Using d As New Cenario, j As New Janelas(Sub(f) If TypeOf f Is frmBOLETOS_RETORNOS_RESULTADO Then DirectCast(f, frmBOLETOS_RETORNOS_RESULTADO).btnCONTINUAR.PerformClick())
            modPRINCIPAL.DLLSessao = d.Sessao
            Dim layout = d.Novo("boletos_retornos_layouts", "descricao, detalhe_posicao, detalhe_valor, numero_posicao, numero_tamanho, data_posicao, data_tamanho, data_formato, valor_posicao, valor_tamanho, valor_decimais",
                                Unico("Banco"), 1, "1", 2, 10, 12, 8, "ddMMyyyy", 20, 10, 2)
            Dim conta = d.Conta(d.Pessoa(), Today, 80)
            d.AoFim("delete from contas_receber_pagtos where conta_receber_id = " & conta)
            Dim arquivo As String = IO.Path.GetTempFileName
            IO.File.WriteAllLines(arquivo, {"0CABECALHO", "1" & conta.ToString("0000000000") & "05032026" & "0000008000", "9RODAPE"})

            Using tela As New frmBOLETOS_RETORNOS
                tela.Show()
                tela.cboLAYOUT.SelectedValue = layout
                tela.txtARQUIVO.Text = arquivo
                tela.btnPROCESSAR.PerformClick()
            End Using
            IO.File.Delete(arquivo)

            Assert.True(CBool(Valor("select quitado from contas_receber where id = " & conta)))
            Assert.Equal(New Date(2026, 3, 5), CDate(Valor("select pagto_data from contas_receber_pagtos where conta_receber_id = " & conta)))
        End Using
    End Sub

End Class
