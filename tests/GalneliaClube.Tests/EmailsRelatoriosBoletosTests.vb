Imports System.Windows.Forms
Imports Galnelia.ClubeWinforms
Imports Galnelia.Comum

''' <summary>Screens of issue 17 through their own code: e-mail to people, custom reports, bank return files.</summary>
Public Class EmailsRelatoriosBoletosTests

    Public Sub New()
        modPRINCIPAL.DLLSessao = NovaSessao()
    End Sub

    ''' <summary>
    ''' While the code under test waits on a window it opened (a dialog, a message box), hands each window opened
    ''' since the start to Responde every 50 ms; Responde clicks or closes it.
    ''' </summary>
    Private Function Respondendo(ByVal Responde As Action(Of Form)) As Timer
        Dim abertas As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList
        Dim relogio As New Timer With {.Interval = 50}
        AddHandler relogio.Tick, Sub()
                                     For Each janela In Application.OpenForms.Cast(Of Form).Except(abertas).ToList
                                         Responde(janela)
                                     Next
                                 End Sub
        relogio.Start()
        Return relogio
    End Function

    Private Shared Sub Invoca(ByVal Tela As Form, ByVal Metodo As String, ParamArray Argumentos() As Object)
        Tela.GetType.GetMethod(Metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Tela, Argumentos)
    End Sub

    Private Shared Function NovaPessoa(Optional ByVal Email As String = Nothing) As Integer
        Dim nome As String = Unico("Pessoa")
        Executa("insert into pessoas (nome, email) values ('" & nome & "', " & If(Email Is Nothing, "null", "'" & Email & "'") & ")")
        Return CInt(Valor("select id from pessoas where nome = '" & nome & "'"))
    End Function

    <Fact>
    Public Sub EmailChegaAoServidorSmtpDasConfiguracoes()
        Dim porta As Integer
        Dim ouvinte As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ouvinte.Start()
        porta = CType(ouvinte.LocalEndpoint, Net.IPEndPoint).Port
        ouvinte.Stop()

        Dim caixa As String = IO.Path.Combine(IO.Path.GetTempPath, Unico("caixa").Replace(" ", ""))
        Dim receptor As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("/usr/bin/python3", "-m aiosmtpd -n -l 127.0.0.1:" & porta & " -c aiosmtpd.handlers.Mailbox " & caixa) With {.UseShellExecute = False})
        Dim pessoa As Integer = NovaPessoa("socio@clube.test")
        Dim sessao As Sessao = NovaSessao()
        sessao.SalvarConfig("Email_Servidor_SMTP", "127.0.0.1")
        sessao.SalvarConfig("Email_Porta_SMTP", porta.ToString)
        sessao.SalvarConfig("Email_Endereco_Origem", "clube@clube.test")
        Dim assunto As String = Unico("Assembleia")
        Dim tela As New frmENVIAR_EMAILS
        Dim relogio As Timer = Respondendo(Sub(janela) janela.Close())
        Try
            For i = 1 To 100
                Try
                    Using cliente As New Net.Sockets.TcpClient("127.0.0.1", porta)
                    End Using
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            tela.Show()
            Invoca(tela, "AdicionarPessoa", "pessoas.id = " & pessoa, New List(Of Integer))
            tela.txtASSUNTO.Text = assunto
            tela.txtMENSAGEM.Text = "Convocação"
            Invoca(tela, "lnkENVIAR_LinkClicked", Nothing, Nothing)

            Dim recebidas As String() = IO.Directory.GetFiles(IO.Path.Combine(caixa, "new"))
            Assert.Single(recebidas)
            Dim texto As String = IO.File.ReadAllText(recebidas(0))
            Assert.Contains(assunto, texto)
            Assert.Contains("socio@clube.test", texto)
        Finally
            relogio.Stop()
            tela.Close()
            receptor.Kill()
            receptor.WaitForExit()
            If IO.Directory.Exists(caixa) Then IO.Directory.Delete(caixa, True)
            Executa("delete from configs where nome in ('Email_Servidor_SMTP', 'Email_Porta_SMTP', 'Email_Endereco_Origem')")
            Executa("delete from pessoas where id = " & pessoa)
        End Try
    End Sub

    <Fact>
    Public Sub RelatorioPersonalizadoComParametroEmiteOsDadosDaConsulta()
        Dim pessoa As Integer = NovaPessoa()
        Dim layout As String = IO.Path.GetTempFileName
        Dim relatorios As New RelatoriosPersonalizados(NovaSessao())
        Dim dados As New RelatoriosPersonalizados.DadosRelatorioPersonalizado With {.Nome = Unico("Ficha"), .ArquivoMrt = layout, .DadosSql = New RelatoriosPersonalizados.DadosSql(NovaSessao())}
        Assert.Equal("", dados.DadosSql.InformarComandoSql("select nome from pessoas where id = @Pessoa"))
        dados.DadosSql.Parametros(0).Tipo = DBA.TiposCampos.Inteiro
        Assert.Equal(RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado._0_OK, relatorios.Salvar(dados))

        Dim tela As New frmREL_PERSONALIZADOS_IMPRIMIR
        Dim emitidos As New List(Of DataTable)
        Dim relogio As Timer = Respondendo(Sub(janela)
                                               Dim abas = janela.Controls.OfType(Of TabControl).FirstOrDefault
                                               If abas IsNot Nothing Then emitidos.Add(CType(CType(abas.TabPages(0).Controls(0), DataGridView).DataSource, DataTable).Copy)
                                               janela.Close()
                                           End Sub)
        Try
            tela.InformarDados(dados.ID)
            tela.Show()
            tela.dgvFILTROS.Rows(0).Cells("Valor").Value = pessoa.ToString
            tela.btnOK.PerformClick()

            Assert.Single(emitidos)
            Assert.Equal(New Object() {Valor("select nome from pessoas where id = " & pessoa)}, emitidos(0).Rows.Cast(Of DataRow).Select(Function(r) r("nome")).ToArray)
        Finally
            relogio.Stop()
            tela.Close()
            IO.File.Delete(layout)
            Executa("delete from rel_personalizados where id = " & dados.ID)
            Executa("delete from pessoas where id = " & pessoa)
        End Try
    End Sub

    <Fact>
    Public Sub ComandoSqlQueNaoEhConsultaValidaEhRecusado()
        Dim dados As New RelatoriosPersonalizados.DadosRelatorioPersonalizado With {.DadosSql = New RelatoriosPersonalizados.DadosSql(NovaSessao())}
        dados.DadosSql.InformarComandoSql("select nome from pessoas where id = @Pessoa")
        Dim tela As New frmREL_PERSONALIZADOS_DADOS_SQL
        Dim relogio As Timer = Respondendo(Sub(janela) janela.Close())
        Try
            tela.Show()
            tela.InformarDados(dados)
            tela.txtSQL.Text = "delete from pessoas where id = @Pessoa"
            Invoca(tela, "AtualizarParametros")
            tela.btnCONCLUIR.PerformClick()

            Assert.False(tela.IsDisposed)
            Assert.Equal("select nome from pessoas where id = @Pessoa", dados.DadosSql.ComandoSql)
        Finally
            relogio.Stop()
            tela.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ArquivoDeRetornoQuitaAContaPaga()
        Dim pessoa As Integer = NovaPessoa()
        Dim descricao As String = Unico("Banco")
        Executa("insert into boletos_retornos_layouts (descricao, detalhe_posicao, detalhe_valor, numero_posicao, numero_tamanho, data_posicao, data_tamanho, data_formato, valor_posicao, valor_tamanho, valor_decimais) " &
                "values ('" & descricao & "', 1, '1', 2, 10, 12, 8, 'ddMMyyyy', 20, 10, 2)")
        Dim layout As Integer = CInt(Valor("select id from boletos_retornos_layouts where descricao = '" & descricao & "'"))
        Executa("insert into contas_receber (pessoa_id, vencimento, valor) values (" & pessoa & ", current_date, 80)")
        Dim conta As Integer = CInt(Valor("select id from contas_receber where pessoa_id = " & pessoa))
        Dim arquivo As String = IO.Path.GetTempFileName
        IO.File.WriteAllLines(arquivo, {"0CABECALHO", "1" & conta.ToString("0000000000") & "05032026" & "0000008000", "9RODAPE"})

        Dim tela As New frmBOLETOS_RETORNOS
        Dim relogio As Timer = Respondendo(Sub(janela)
                                               If TypeOf janela Is frmBOLETOS_RETORNOS_RESULTADO Then
                                                   CType(janela, frmBOLETOS_RETORNOS_RESULTADO).btnCONTINUAR.PerformClick()
                                               Else
                                                   janela.Close()
                                               End If
                                           End Sub)
        Try
            tela.Show()
            tela.cboLAYOUT.SelectedValue = layout
            tela.txtARQUIVO.Text = arquivo
            tela.btnPROCESSAR.PerformClick()

            Assert.True(CBool(Valor("select quitado from contas_receber where id = " & conta)))
            Assert.Equal(New Date(2026, 3, 5), CDate(Valor("select pagto_data from contas_receber_pagtos where conta_receber_id = " & conta)))
        Finally
            relogio.Stop()
            tela.Close()
            IO.File.Delete(arquivo)
            Executa("delete from contas_receber_pagtos where conta_receber_id = " & conta)
            Executa("delete from contas_receber where id = " & conta)
            Executa("delete from boletos_retornos_layouts where id = " & layout)
            Executa("delete from pessoas where id = " & pessoa)
        End Try
    End Sub

End Class
