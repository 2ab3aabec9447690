Imports Galnelia.ClubeWinforms
Imports Galnelia.Comum

''' <summary>Screens through their own code: e-mail to people, custom reports, bank return files.</summary>
Public Class EmailsRelatoriosBoletosTests

    <Fact>
    Public Sub EmailChegaAoServidorSmtpDasConfiguracoes()
        Using d As New Cenario, smtp As New ReceptorSmtp, j As New Janelas
            modPRINCIPAL.DLLSessao = d.Sessao
            Dim pessoa = d.Pessoa("email", "socio@clube.test")
            ' The server, the port and the sender address point the send at the local receiver
            ' started by this Using block.
            d.Config("Email_Servidor_SMTP", "127.0.0.1")
            d.Config("Email_Porta_SMTP", smtp.Porta.ToString)
            d.Config("Email_Endereco_Origem", "clube@clube.test")
            Dim assunto As String = Unico("Assembleia")
            Using tela As New frmENVIAR_EMAILS
                tela.Show()
                ' AdicionarPessoa is called by name with a where clause that picks this person and
                ' an empty list of integers.
                Janelas.Invoca(tela, "AdicionarPessoa", "pessoas.id = " & pessoa, New List(Of Integer))
                tela.txtASSUNTO.Text = assunto
                tela.txtMENSAGEM.Text = "Convocação"
                ' The link handler is called directly, with no sender and no event args.
                Janelas.Invoca(tela, "lnkENVIAR_LinkClicked", Nothing, Nothing)
            End Using

            ' Assert.Single fails unless exactly one message arrived, and it returns that message.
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
            ' The report file is a temporary file, deleted once the screen is done with it.
            Dim dados As New RelatoriosPersonalizados.DadosRelatorioPersonalizado With {.Nome = Unico("Ficha"), .ArquivoMrt = IO.Path.GetTempFileName,
                .DadosSql = New RelatoriosPersonalizados.DadosSql(d.Sessao)}
            ' An empty string means the command was accepted; the @Pessoa it contains becomes
            ' Parametros(0).
            Assert.Equal("", dados.DadosSql.InformarComandoSql("select nome from pessoas where id = @Pessoa"))
            ' The parameter is made an integer, so the text typed for it in the filter grid is
            ' taken as a number.
            dados.DadosSql.Parametros(0).Tipo = DBA.TiposCampos.Inteiro
            Assert.Equal(RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado._0_OK, New RelatoriosPersonalizados(d.Sessao).Salvar(dados))
            ' dados.ID is read after Salvar, and the cleanup delete uses it.
            d.AoFim("delete from rel_personalizados where id = " & dados.ID)

            Using tela As New frmREL_PERSONALIZADOS_IMPRIMIR
                tela.InformarDados(dados.ID)
                tela.Show()
                ' Row 0 of the filter grid is the Pessoa parameter; its value is typed as text, as
                ' a user would.
                tela.dgvFILTROS.Rows(0).Cells("Valor").Value = pessoa.ToString
                tela.btnOK.PerformClick()
            End Using
            IO.File.Delete(dados.ArquivoMrt)

            ' The first table collected by Janelas holds the report's data: one row with the
            ' person's name.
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
            ' A delete in place of the select, with the same parameter, goes through the parameter
            ' refresh and then Concluir.
            tela.txtSQL.Text = "delete from pessoas where id = @Pessoa"
            Janelas.Invoca(tela, "AtualizarParametros")
            tela.btnCONCLUIR.PerformClick()

            ' The refused command keeps the screen open and leaves ComandoSql as it was.
            Assert.False(tela.IsDisposed)
            Assert.Equal("select nome from pessoas where id = @Pessoa", dados.DadosSql.ComandoSql)

            tela.txtSQL.Text = "select nome from pessoas where nome = @Nome"
            Janelas.Invoca(tela, "AtualizarParametros")
            ' Cancel drops even a valid new select, so both the command and the parameter list
            ' keep their earlier values.
            tela.btnCANCELAR.PerformClick()
            Assert.Equal("select nome from pessoas where id = @Pessoa", dados.DadosSql.ComandoSql)
            Assert.Equal({"Pessoa"}, dados.DadosSql.Parametros.Select(Function(p) p.Nome))
        End Using
    End Sub

    <Fact>
    Public Sub ArquivoDeRetornoQuitaAsContasENaoPagaALinhaSemConta()
        Dim vermelhas As Boolean() = Nothing
        Using d As New Cenario, j As New Janelas(Sub(f)
                                                     Dim tela = TryCast(f, frmBOLETOS_RETORNOS_RESULTADO)
                                                     If tela Is Nothing Then Exit Sub
                                                     ' For each grid row, the handler records whether it
                                                     ' is painted MistyRose, and then continues.
                                                     vermelhas = tela.dgvGRADE.Rows.Cast(Of Windows.Forms.DataGridViewRow).Select(Function(r) r.DefaultCellStyle.BackColor = Drawing.Color.MistyRose).ToArray
                                                     tela.btnCONTINUAR.PerformClick()
                                                 End Sub)
            modPRINCIPAL.DLLSessao = d.Sessao
            ' A line is a detail when position 1 is "1"; the number is at 2 (10 chars), the date
            ' at 12 (8 chars, ddMMyyyy) and the value at 20 (10 chars, 2 decimals).
            Dim layout = d.Novo("boletos_retornos_layouts", "descricao, detalhe_posicao, detalhe_valor, numero_posicao, numero_tamanho, data_posicao, data_tamanho, data_formato, valor_posicao, valor_tamanho, valor_decimais",
                                Unico("Banco"), 1, "1", 2, 10, 12, 8, "ddMMyyyy", 20, 10, 2)
            Dim contas = {d.Conta(d.Pessoa(), Today, 80), d.Conta(d.Pessoa(), Today, 80)}
            ' Adding 1000 to the highest id gives an id that no account had when it was read.
            Dim desconhecida = CInt(Valor("select max(id) + 1000 from contas_receber"))
            ' The unknown id is cleaned up as well, so that a payment written to it would not be
            ' left behind.
            For Each conta In contas.Concat({desconhecida})
                d.AoFim("delete from contas_receber_pagtos where conta_receber_id = " & conta)
            Next
            Dim arquivo As String = IO.Path.GetTempFileName
            ' For account 42, the line is "1" + "0000000042" + "05032026" + "0000008000", which
            ' gives account 42, 5 March 2026 and 80.00 with two decimals.
            Dim detalhes = {contas(0), desconhecida, contas(1)}.Select(Function(c) "1" & c.ToString("0000000000") & "05032026" & "0000008000")
            ' The header and the trailer do not start with "1", so they are not taken as detail
            ' lines.
            IO.File.WriteAllLines(arquivo, {"0CABECALHO"}.Concat(detalhes).Concat({"9RODAPE"}))

            Using tela As New frmBOLETOS_RETORNOS
                tela.Show()
                tela.cboLAYOUT.SelectedValue = layout
                tela.txtARQUIVO.Text = arquivo
                tela.btnPROCESSAR.PerformClick()
            End Using
            IO.File.Delete(arquivo)

            ' Only the middle line, the one without an account, is painted red.
            Assert.Equal({False, True, False}, vermelhas)
            Assert.Equal(0L, CLng(Valor("select count(*) from contas_receber_pagtos where conta_receber_id = " & desconhecida)))
            Assert.All(contas, Sub(c) Assert.True(CBool(Valor("select quitado from contas_receber where id = " & c))))
            ' "05032026" read as ddMMyyyy gives 5 March 2026.
            Assert.Equal(New Date(2026, 3, 5), CDate(Valor("select pagto_data from contas_receber_pagtos where conta_receber_id = " & contas(1))))
        End Using
    End Sub

End Class
