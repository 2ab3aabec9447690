Imports System.ServiceModel
Imports Galnelia.Comum
Imports Galnelia.Clube

''' <summary>
''' The online access server started here (Iniciar(0)) with a terminal registered as online, asked over a real
''' NetTcp channel as the programs ask it. The server listens on an address of its own in the loopback range, set
''' in the configs for the test (the port is fixed), so that other test runs on this machine do not collide.
''' </summary>
Public Class ComunicacaoOnlineTests
    Private Const TOPDATA As Integer = 5

    <Fact>
    Public Sub DecideAcessosPeloCanalEGravaEmEventosAcessos()
        Dim sorteio As New Random
        Dim ip As String = "127." & sorteio.Next(1, 255) & "." & sorteio.Next(1, 255) & "." & sorteio.Next(1, 255)
        Dim ipAnterior As Object = Valor("select valor from configs where nome = 'IPServidorOnline'")
        Executa("update configs set valor = '" & ip & "' where nome = 'IPServidorOnline'")

        Dim equip As Integer = CInt(Valor("insert into equipamentos (codigo, descricao, tipo, on_line) values ('" & Unico("E") & "', 'Teste', " & TOPDATA & ", true) returning id"))
        Dim livre As Integer = CInt(Valor("insert into horarios (nome) values ('Teste livre') returning id"))
        Executa("insert into horarios_itens (horario_id, inicio, fim, domingo, segunda, terca, quarta, quinta, sexta, sabado) values (" & livre & ", '00:00', '23:59', true, true, true, true, true, true, true)")
        Dim fechado As Integer = CInt(Valor("insert into horarios (nome) values ('Teste sem itens') returning id"))
        Dim ativo As String = Unico("A").Replace(" ", ""), bloqueado As String = Unico("B").Replace(" ", ""), fora As String = Unico("F").Replace(" ", "")
        Executa("insert into pessoas (nome, n_identificador, horario_id, estado) values ('Ativo', '" & ativo & "', " & livre & ", 0), " &
                "('Bloqueado', '" & bloqueado & "', " & livre & ", 1), ('Fora', '" & fora & "', " & fechado & ", 0)")

        Dim servidor As New ComunicacaoOnline(NovaSessao())
        Try
            Assert.True(servidor.Iniciar(0))
            Dim canal As New NetTcpBinding(SecurityMode.None)
            canal.OpenTimeout = TimeSpan.FromSeconds(3)
            Dim fabrica As New ChannelFactory(Of IWCFServicoOnline)(canal, "net.tcp://" & ip & ":8090")
            Dim proxy As IWCFServicoOnline = fabrica.CreateChannel()
            Dim respostas As stuRESPOSTA_ONLINE() = {proxy.ProcuraPessoaServidor(ativo, equip), proxy.ProcuraPessoaServidor(bloqueado, equip),
                proxy.ProcuraPessoaServidor("0" & Unico("X").Replace(" ", ""), equip), proxy.ProcuraPessoaServidor(fora, equip)}
            Dim liberou As Boolean = proxy.LiberarAcesso(equip, New stuRESPOSTA_ONLINE With {.Liberacao = TiposRespostaOnline.Liberar})
            Dim negado As Boolean = proxy.LiberarAcesso(equip, New stuRESPOSTA_ONLINE With {.Liberacao = TiposRespostaOnline.Negar})
            fabrica.Close()

            Assert.Equal(TiposRespostaOnline.Entrada, respostas(0).Liberacao)
            Assert.StartsWith("Liberado", respostas(0).Mensagem)
            Assert.Equal(TipoAcessoNegado.PessoaBloqueada, respostas(1).TipoAcessoNegado)
            Assert.Equal(TipoAcessoNegado.MatriculaNaoEncontrado, respostas(2).TipoAcessoNegado)
            Assert.Equal(TiposRespostaOnline.NaoAutorizado, respostas(3).Liberacao)
            Assert.Equal(TipoAcessoNegado.ForaHorario, respostas(3).TipoAcessoNegado)
            Assert.True(liberou)
            Assert.False(negado)
            Assert.Contains(MemoriaEquipamento.DoEquipamento(equip).Enviados, Function(l) l.Contains("Acesso          Liberado"))

            Assert.Equal("Ativo:false:true;Bloqueado:true:true;Fora:true:true", Valor(
                "select string_agg(p.nome || ':' || a.negado || ':' || a.confirmado, ';' order by p.nome) from eventos_acessos a " &
                "join pessoas p on p.id = a.pessoa_id where a.equipamento_id = " & equip))
        Finally
            servidor.Finalizar(0)
            Executa("update configs set valor = '" & ipAnterior.ToString & "' where nome = 'IPServidorOnline'")
            Executa("delete from eventos_acessos where equipamento_id = " & equip)
            Executa("delete from eventos_registros where equipamento_id = " & equip)
            Executa("delete from pessoas where n_identificador in ('" & ativo & "', '" & bloqueado & "', '" & fora & "')")
            Executa("delete from horarios_itens where horario_id = " & livre)
            Executa("delete from horarios where id in (" & livre & ", " & fechado & ")")
            Executa("delete from equipamentos where id = " & equip)
        End Try
    End Sub

End Class
