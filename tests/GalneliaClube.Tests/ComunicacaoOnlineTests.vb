Imports System.ServiceModel
Imports Galnelia.Comum

''' <summary>
''' The online access server started here with terminals registered as online, asked over a real NetTcp channel
''' as the programs ask it, or fed through the input files of its devices and boards (Entrada), its replies read
''' from their output files (Enviados).
''' </summary>
Public Class ComunicacaoOnlineTests
    Private Const TOPDATA As Integer = 5, HENRY As Integer = 1, TECNIBRA As Integer = 12, DIGICON As Integer = 22

    <Fact>
    Public Sub DecideAcessosPeloCanalEGravaEmEventosAcessos()
        Using d As New Cenario
            Dim equip = d.Equipamento("tipo", TOPDATA, "on_line", True)
            Dim livre = HorarioLivre(d), fechado = d.Novo("horarios", "nome", "Teste sem itens")
            Dim Numero = Function() Unico("N").Replace(" ", "")
            Dim ativo = Numero(), bloqueado = Numero(), fora = Numero(), naEscala = Numero()
            Dim escala = d.Novo("horarios", "nome, escala_tamanho, escala_data", "Teste escala", 3, Today.AddDays(-2))
            d.Novo("horarios_itens", "horario_id, inicio, fim, ciclo, dias_escala", escala, "00:00", "23:59", 1, 2)
            d.Pessoa("n_identificador", naEscala, "horario_id", escala, "nivel_id", Nothing)
            Dim pessoas = {d.Pessoa("n_identificador", ativo, "horario_id", livre, "nivel_id", Nothing),
                           d.Pessoa("n_identificador", bloqueado, "horario_id", livre, "nivel_id", Nothing, "estado", 1),
                           d.Pessoa("n_identificador", fora, "horario_id", fechado, "nivel_id", Nothing)}

            Dim fabrica As New ChannelFactory(Of IWCFServicoOnline)(New NetTcpBinding(SecurityMode.None) With {.OpenTimeout = TimeSpan.FromSeconds(3)},
                                                                    "net.tcp://" & d.ServidorOnline() & ":8090")
            Dim proxy As IWCFServicoOnline = fabrica.CreateChannel()
            Dim respostas As stuRESPOSTA_ONLINE() = {proxy.ProcuraPessoaServidor(ativo, equip), proxy.ProcuraPessoaServidor(bloqueado, equip),
                proxy.ProcuraPessoaServidor("0" & Numero(), equip), proxy.ProcuraPessoaServidor(fora, equip),
                proxy.ProcuraPessoaServidor(naEscala, equip)}
            Dim liberou As Boolean = proxy.LiberarAcesso(equip, New stuRESPOSTA_ONLINE With {.Liberacao = TiposRespostaOnline.Liberar})
            Dim negado As Boolean = proxy.LiberarAcesso(equip, New stuRESPOSTA_ONLINE With {.Liberacao = TiposRespostaOnline.Negar})
            ' people sent to a Henry: the masters only, when so asked
            Dim henry7x = d.Equipamento("tipo", HENRY, "versao_epron", 7), master = Numero()
            d.Pessoa("n_identificador", master, "master", True)
            Assert.False(proxy.EnviarPessoas(henry7x, False, False, True).ErroComunicacao)
            fabrica.Close()
            Assert.Contains(master, MemoriaEquipamento.DoEquipamento(henry7x).Pessoas.Keys)
            Assert.DoesNotContain(ativo, MemoriaEquipamento.DoEquipamento(henry7x).Pessoas.Keys)

            Assert.Equal(TiposRespostaOnline.Entrada, respostas(0).Liberacao)
            Assert.StartsWith("Liberado", respostas(0).Mensagem)
            Assert.Equal(TipoAcessoNegado.PessoaBloqueada, respostas(1).TipoAcessoNegado)
            Assert.Equal(TipoAcessoNegado.MatriculaNaoEncontrado, respostas(2).TipoAcessoNegado)
            Assert.Equal(TiposRespostaOnline.NaoAutorizado, respostas(3).Liberacao)
            Assert.Equal(TipoAcessoNegado.ForaHorario, respostas(3).TipoAcessoNegado)
            Assert.Equal(TiposRespostaOnline.Entrada, respostas(4).Liberacao)
            Assert.True(liberou)
            Assert.False(negado)
            Assert.Contains(MemoriaEquipamento.DoEquipamento(equip).Enviados, Function(l) l.Contains("Acesso          Liberado"))
            Assert.Equal({"false:true", "true:true", "true:true"},
                         pessoas.Select(Function(p) CStr(Valor("select negado || ':' || confirmado from eventos_acessos where pessoa_id = " & p))))
        End Using
    End Sub

    ''' <summary>
    ''' A Henry 7x (through the turnstile SDK's kernel) and an Inner terminal, both online, each read a card written to
    ''' the input file of the equipment: the server decides, writes the access and answers the device (the reply in its
    ''' output file); an unknown card at the Inner is refused.
    ''' </summary>
    <Fact>
    Public Sub RespondeAosEquipamentosOnlineOsCartoesLidos()
        Using d As New Cenario
            Dim id7x = d.Equipamento("tipo", HENRY, "versao_epron", 7, "on_line", True), idInner = d.Equipamento("tipo", TOPDATA, "on_line", True)
            Dim livre = HorarioLivre(d)
            Dim ativo = Unico("N").Replace(" ", ""), desconhecido = "0" & Unico("N").Replace(" ", "")
            Dim pessoa = d.Pessoa("n_identificador", ativo, "horario_id", livre, "nivel_id", Nothing)
            d.ServidorOnline()

            Entrada("equipamentos", id7x, "entrada;" & ativo)
            Entrada("equipamentos", idInner, "entrada;" & ativo, "entrada;" & desconhecido)
            Dim respostas7x = Enviados("equipamentos", id7x, 1), respostas = Enviados("equipamentos", idInner, 2)

            Assert.Matches("^RespostaOn \d+ Allowed 3 ", respostas7x(0))
            Assert.StartsWith("resposta;" & CInt(TiposRespostaOnline.Entrada) & ";", respostas(0))
            Assert.StartsWith("resposta;" & CInt(TiposRespostaOnline.Negado) & ";", respostas(1))
            Assert.Equal(id7x & ":false:true " & idInner & ":false:true",
                         Valor("select string_agg(equipamento_id || ':' || negado || ':' || confirmado, ' ' order by equipamento_id) from eventos_acessos where pessoa_id = " & pessoa))
        End Using
    End Sub

    ''' <summary>
    ''' The boards of the special-equipment register, created by the server's start: a sensor turned on at the Henry
    ''' board and one turned off at the MIO board, written to their input files, run the processes of their settings,
    ''' and each process fires the relays of its board for its times (in the board's output file).
    ''' </summary>
    <Fact>
    Public Sub SensoresDasPlacasAcionamOsRelesDosProcessos()
        Using d As New Cenario
            Dim henry = d.Novo("equipamentos_especiais", "descricao", Unico("Placa")), mio = d.Novo("equipamentos_especiais", "descricao, tipo", Unico("Placa"), 1)
            Dim abre = d.Novo("processos", "descricao, equipamento_especial_id, tempos_reles", Unico("Abre"), henry, "5;2")
            Dim fecha = d.Novo("processos", "descricao, equipamento_especial_id, tempos_reles", Unico("Fecha"), mio, "1;0;3")
            Executa("update equipamentos_especiais set sensor1_processo_ativar = " & abre & " where id = " & henry)
            Executa("update equipamentos_especiais set sensor2_processo_desativar = " & fecha & " where id = " & mio)
            d.ServidorOnline()

            Entrada("equipamentos_especiais", henry, "sensor;1;1")
            Entrada("equipamentos_especiais", mio, "sensor;2;0")

            Assert.Equal({"reles;5;2;0"}, Enviados("equipamentos_especiais", henry, 1))
            Assert.Equal({"reles;1;0;3" & String.Concat(Enumerable.Repeat(";0", 21))}, Enviados("equipamentos_especiais", mio, 1))
        End Using
    End Sub

    ''' <summary>
    ''' Digital input 1 of an online Digicon, written to its input file, runs the process its settings give to it (the
    ''' relays of its board in the board's output file) and input 2, with none, nothing; a card deposited in the urn of
    ''' an online Tecnibra is written to the communication log.
    ''' </summary>
    <Fact>
    Public Sub EntradaDigitalDoDigiconExecutaSeuProcessoECofreDaTecnibraVaiAoLog()
        Using d As New Cenario
            Dim placa = d.Novo("equipamentos_especiais", "descricao", Unico("Placa"))
            Dim config As New DigiconMcaNet.DadosConfiguracoes
            config.EntradasDigitais(0).ProcessoId = d.Novo("processos", "descricao, equipamento_especial_id, tempos_reles", Unico("Abre"), placa, "0;4")
            Dim idDigicon = d.Equipamento("tipo", DIGICON, "on_line", True, "config", MemoriaEquipamento.TextoConfig(config))
            Dim idTecnibra = d.Equipamento("tipo", TECNIBRA, "on_line", True)
            Dim log As String = IO.Path.Combine(d.Sessao.CaminhoApp, "log", "comunicacao_" & Now.ToString("yyyyMMdd") & ".txt")
            Dim Depositos = Function(l As String()) l.Count(Function(x) x.EndsWith(idTecnibra.ToString("00000") & " - DEPOSITOU CARTAO NO COFRE"))
            Dim antes As Integer = Depositos(If(IO.File.Exists(log), IO.File.ReadAllLines(log), {}))
            Entrada("equipamentos_especiais", placa)
            d.ServidorOnline()

            Entrada("equipamentos", idDigicon, "digital;2", "digital;1")
            Entrada("equipamentos", idTecnibra, "cofre")

            Assert.Equal({"reles;0;4;0"}, Enviados("equipamentos_especiais", placa, 1))
            Assert.Equal(antes + 1, Depositos(Linhas(log, Function(l) Depositos(l) > antes)))
        End Using
    End Sub

    ''' <summary>A schedule open all day, every day of the week.</summary>
    Private Shared Function HorarioLivre(ByVal d As Cenario) As Integer
        Dim id As Integer = d.Novo("horarios", "nome", "Teste livre")
        d.Novo("horarios_itens", "horario_id, inicio, fim, domingo, segunda, terca, quarta, quinta, sexta, sabado", id, "00:00", "23:59", True, True, True, True, True, True, True)
        Return id
    End Function

    ''' <summary>Writes the lines to the input file of an equipment (Cadastro "equipamentos") or a board, its folder made anew.</summary>
    Private Shared Sub Entrada(ByVal Cadastro As String, ByVal ID As Integer, ByVal ParamArray Linhas() As String)
        Dim pasta As String = Kernel7x.ArquivosEquipamento.Pasta(Cadastro, ID)
        If IO.Directory.Exists(pasta) Then IO.Directory.Delete(pasta, True)
        IO.Directory.CreateDirectory(pasta)
        IO.File.WriteAllLines(IO.Path.Combine(pasta, "escrevendo"), Linhas)
        IO.File.Move(IO.Path.Combine(pasta, "escrevendo"), IO.Path.Combine(pasta, "entrada.txt"))
    End Sub

    ''' <summary>The lines of the output file of an equipment or a board, once it holds Quantas of them.</summary>
    Private Shared Function Enviados(ByVal Cadastro As String, ByVal ID As Integer, ByVal Quantas As Integer) As String()
        Return Linhas(IO.Path.Combine(Kernel7x.ArquivosEquipamento.Pasta(Cadastro, ID), "enviados.txt"), Function(l) l.Length >= Quantas)
    End Function

    ''' <summary>The lines of a file once they are Prontas (10 seconds at most).</summary>
    Private Shared Function Linhas(ByVal Arquivo As String, ByVal Prontas As Func(Of String(), Boolean)) As String()
        Dim limite = Now.AddSeconds(10)
        Dim lidas As String() = {}
        Do
            Threading.Thread.Sleep(200)
            If IO.File.Exists(Arquivo) Then lidas = IO.File.ReadAllLines(Arquivo)
        Loop Until Prontas(lidas) OrElse Now > limite
        Return lidas
    End Function

End Class
