Imports System.ServiceModel
Imports Galnelia.Comum

''' <summary>
''' The online access server started here with a terminal registered as online, asked over a real NetTcp channel
''' as the programs ask it.
''' </summary>
Public Class ComunicacaoOnlineTests
    Private Const TOPDATA As Integer = 5, HENRY As Integer = 1

    <Fact>
    Public Sub DecideAcessosPeloCanalEGravaEmEventosAcessos()
        Using d As New Cenario
            Dim equip = d.Equipamento("tipo", TOPDATA, "on_line", True)
            Dim livre = d.Novo("horarios", "nome", "Teste livre"), fechado = d.Novo("horarios", "nome", "Teste sem itens")
            d.Novo("horarios_itens", "horario_id, inicio, fim, domingo, segunda, terca, quarta, quinta, sexta, sabado", livre, "00:00", "23:59", True, True, True, True, True, True, True)
            Dim Numero = Function() Unico("N").Replace(" ", "")
            Dim ativo = Numero(), bloqueado = Numero(), fora = Numero()
            Dim pessoas = {d.Pessoa("n_identificador", ativo, "horario_id", livre, "nivel_id", Nothing),
                           d.Pessoa("n_identificador", bloqueado, "horario_id", livre, "nivel_id", Nothing, "estado", 1),
                           d.Pessoa("n_identificador", fora, "horario_id", fechado, "nivel_id", Nothing)}

            Dim fabrica As New ChannelFactory(Of IWCFServicoOnline)(New NetTcpBinding(SecurityMode.None) With {.OpenTimeout = TimeSpan.FromSeconds(3)},
                                                                    "net.tcp://" & d.ServidorOnline() & ":8090")
            Dim proxy As IWCFServicoOnline = fabrica.CreateChannel()
            Dim respostas As stuRESPOSTA_ONLINE() = {proxy.ProcuraPessoaServidor(ativo, equip), proxy.ProcuraPessoaServidor(bloqueado, equip),
                proxy.ProcuraPessoaServidor("0" & Numero(), equip), proxy.ProcuraPessoaServidor(fora, equip)}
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
            Assert.Equal({"false:true", "true:true", "true:true"},
                         pessoas.Select(Function(p) CStr(Valor("select negado || ':' || confirmado from eventos_acessos where pessoa_id = " & p))))
        End Using
    End Sub

    ''' <summary>
    ''' A Henry 7x (through the turnstile SDK's kernel) and an Inner terminal, both online, each read a card: the
    ''' server decides, answers the device and writes the access; an unknown card at the Inner is refused.
    ''' </summary>
    <Fact>
    Public Sub RespondeAosEquipamentosOnlineOsCartoesLidos()
        Using d As New Cenario
            Dim id7x = d.Equipamento("tipo", HENRY, "versao_epron", 7, "on_line", True), idInner = d.Equipamento("tipo", TOPDATA, "on_line", True)
            Dim livre = d.Novo("horarios", "nome", "Teste livre")
            d.Novo("horarios_itens", "horario_id, inicio, fim, domingo, segunda, terca, quarta, quinta, sexta, sabado", livre, "00:00", "23:59", True, True, True, True, True, True, True)
            Dim ativo = Unico("N").Replace(" ", ""), desconhecido = "0" & Unico("N").Replace(" ", "")
            Dim pessoa = d.Pessoa("n_identificador", ativo, "horario_id", livre, "nivel_id", Nothing)
            d.ServidorOnline()
            Dim Dispositivo = Function(nome As String) GetType(Galnelia.Clube.ComunicacaoOnline).GetProperty(nome, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d.Servidor)
            Dim kernel As Kernel7x.Alternativo = Dispositivo("mKernel"), leitor As Inner = Dispositivo("objTOPDATA")

            ' the 7x is the kernel's index 0; its flag False is read by the server as not an exit
            kernel.EntradaRegistro(0, 0, ativo, Kernel7x.SFlagRegistro.Acesso, Kernel7x.SFonteEntrada.Port1, False)
            leitor.EntradaAcesso(idInner, ativo, False)
            leitor.EntradaAcesso(idInner, desconhecido, False)
            Dim Resposta7x = Function() kernel.Enviados.ToArray.FirstOrDefault(Function(l) l.StartsWith("RespostaOn "))
            Dim limite = Now.AddSeconds(10)
            While Resposta7x() Is Nothing AndAlso Now < limite : Threading.Thread.Sleep(100) : End While

            Assert.StartsWith("RespostaOn 0 Allowed 3 ", Resposta7x())
            Dim respostas = MemoriaEquipamento.DoEquipamento(idInner).Enviados
            Assert.Equal(2, respostas.Count)
            Assert.StartsWith("resposta;" & CInt(TiposRespostaOnline.Entrada) & ";", respostas(0))
            Assert.StartsWith("resposta;" & CInt(TiposRespostaOnline.Negado) & ";", respostas(1))
            Assert.Equal(id7x & ":false:true " & idInner & ":false:true",
                         Valor("select string_agg(equipamento_id || ':' || negado || ':' || confirmado, ' ' order by equipamento_id) from eventos_acessos where pessoa_id = " & pessoa))
        End Using
    End Sub

End Class
