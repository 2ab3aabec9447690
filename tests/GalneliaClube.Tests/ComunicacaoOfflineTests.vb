Imports Galnelia.Comum
Imports Galnelia.Clube

''' <summary>
''' The device jobs of ComunicacaoOffline on equipments of the test database, driven through the stand-in devices
''' (what they were sent is read back from MemoriaEquipamento). Each test makes its own equipments and people.
''' </summary>
Public Class ComunicacaoOfflineTests
    Implements IDisposable

    ''' <summary>
    ''' The device model used by most tests here; the other models are given by number where used.
    ''' </summary>
    Private Const HENRY7X As Integer = 3
    ''' <summary>
    ''' xUnit makes a new instance for each test and disposes it, so each test gets its own Cenario
    ''' (pt-BR culture, own rows) and its own cleanup.
    ''' </summary>
    Private ReadOnly d As New Cenario
    Private ReadOnly sessao As Sessao = d.Sessao

    Public Sub Dispose() Implements IDisposable.Dispose
        d.Dispose()
    End Sub

    ''' <summary>A device of the model; Extras: column, value pairs. What the jobs write for it goes too.</summary>
    Private Function NovoEquipamento(ByVal Tipo As Integer, ByVal ParamArray Extras() As Object) As Integer
        ' The "tipo" pair goes first, so a later "tipo" in Extras would overwrite it in the
        ' NovoCom dictionary.
        Dim id As Integer = d.Equipamento({"tipo", Tipo}.Concat(Extras).ToArray)
        ' The cleanup stack pops this delete before those Equipamento pushed and before the
        ' equipment row itself, so dependent rows go first.
        d.AoFim("delete from mensagens_especificas where equipamento_id = " & id)
        Return id
    End Function

    ''' <summary>A new person; returns her n_identificador.</summary>
    Private Function NovaPessoa(Optional ByRef PessoaID As Integer = 0) As String
        ' Spaces are stripped so the number can stand as a card number in device records and
        ' inside the quoted DataTable.Select filters.
        Dim numero As String = Unico("N").Replace(" ", "")
        PessoaID = d.Pessoa("n_identificador", numero)
        ' Pushed after the person's own deletes, so the fingerprints are removed before the person
        ' row.
        d.AoFim("delete from pessoas_digitais where pessoa_id = " & PessoaID)
        Return numero
    End Function

    Private Shared Function Registro(ByVal EquipamentoID As Integer, ByVal Matricula As String, ByVal Data As Date, ByVal Hora As String,
                                     Optional ByVal Tipo As TiposRegistroAcesso = TiposRegistroAcesso.Entrada) As stuDADOSOFFLINE
        ' Every record is a confirmed entry unless Tipo says otherwise; Hora stays text, and the
        ' job converts it to seconds.
        Return New stuDADOSOFFLINE With {.EquipamentoID = EquipamentoID, .EquipamentoCodigo = "1", .Matricula = Matricula, .Data = Data,
                                         .Hora = Hora, .TipoRegistro = Tipo, .Funcao = 255, .Confirmado = True}
    End Function

    <Fact>
    Public Sub RecebeRegistrosImportaAcessosERejeitaCartaoDesconhecido()
        Dim id As Integer = NovoEquipamento(HENRY7X, "versao_epron", 7)
        Dim memoria As MemoriaEquipamento = MemoriaEquipamento.DoEquipamento(id)
        ' No person row is created for desconhecido, so its record cannot become an access.
        Dim n1 As String = NovaPessoa(), n2 As String = NovaPessoa(), desconhecido As String = Unico("X").Replace(" ", "")
        memoria.InsereRegistro(Registro(id, n1, Today, "08:00:00"))
        memoria.InsereRegistro(Registro(id, n2, Today, "08:05:00"))
        memoria.InsereRegistro(Registro(id, n1, Today, "17:30:00", TiposRegistroAcesso.Saida))
        memoria.InsereRegistro(Registro(id, desconhecido, Today, "09:00:00"))
        Dim rejeitados As DataTableRejeitados = Nothing

        ' rejeitados is filled by the call through the ByRef argument.
        Dim resposta As stuRESPOSTA_OFFLINE = New ComunicacaoOffline(sessao).RecebeRegistros(id, rejeitados)

        Assert.Equal(4, resposta.RegistrosProcessados)
        ' Four records are processed but only three become accesses; the unknown card is written
        ' to eventos_registros instead.
        Assert.Equal(3L, Valor("select count(*) from eventos_acessos where equipamento_id = " & id))
        ' The exit at 17:30:00 is stored as seconds: 17*3600 + 30*60 = 63000.
        Assert.Equal(17 * 3600 + 30 * 60, Valor("select hora from eventos_acessos where equipamento_id = " & id & " and tipo_acesso = " & CInt(TiposRegistroAcesso.Saida)))
        Assert.Equal(desconhecido, Valor("select n_identificador from eventos_registros where equipamento_id = " & id))
        Assert.Equal(desconhecido, rejeitados.Rows.Cast(Of DataRow).Single()("matricula"))
        Assert.Equal(CInt(DataTableRejeitados.TiposMotivos.MatriculaNaoEncontrada), rejeitados.Rows(0)("motivo"))
        ' What was collected has left the device.
        Assert.Equal(0, New ComunicacaoOffline(sessao).RecebeRegistros(id).RegistrosProcessados)
    End Sub

    <Fact>
    Public Sub RegistroDeRefeitorioConfirmaOAcessoPendente()
        Dim id As Integer = NovoEquipamento(HENRY7X, "controlar_giro", True)
        Dim pessoaID As Integer, n As String = NovaPessoa(pessoaID)
        ' A pending (unconfirmed) access at 44990 seconds, that is 12:29:50, ten seconds before
        ' the refectory record.
        Executa("insert into eventos_acessos (pessoa_id, equipamento_id, data, hora, confirmado) values (" & pessoaID & ", " & id & ", current_date, 44990, false)")
        Dim refeicao As stuDADOSOFFLINE = Registro(id, n, Today, "12:30:00", TiposRegistroAcesso.Saida)
        refeicao.TipoEvento = TiposEventoRegsOffline.Registro_Refeitorio

        ' The record goes straight to ProcessaRegistrosOffline, with no device in between.
        Call New ComunicacaoOffline(sessao).ProcessaRegistrosOffline(New List(Of stuDADOSOFFLINE) From {refeicao})

        ' Still one row: the refectory record confirms the pending access instead of adding
        ' another.
        Assert.Equal(1L, Valor("select count(*) from eventos_acessos where equipamento_id = " & id))
        Assert.Equal(True, Valor("select confirmado from eventos_acessos where equipamento_id = " & id))
    End Sub

    <Fact>
    Public Sub RegistrosJaRecebidosOnlineNaoSeRepetem()
        Dim id As Integer = NovoEquipamento(21, "on_line", True)
        Dim n As String = NovaPessoa()
        Dim lista As New List(Of stuDADOSOFFLINE) From {Registro(id, n, Today, "10:00:00"), Registro(id, Unico("X").Replace(" ", ""), Today, "10:01:00")}
        Dim com As New ComunicacaoOffline(sessao)

        ' The same two records are processed twice, one known card and one unknown.
        com.ProcessaRegistrosOffline(lista)
        com.ProcessaRegistrosOffline(lista)

        ' One row each after two passes shows that a record already stored is not written again,
        ' in either table.
        Assert.Equal(1L, Valor("select count(*) from eventos_acessos where equipamento_id = " & id))
        Assert.Equal(1L, Valor("select count(*) from eventos_registros where equipamento_id = " & id))
    End Sub

    <Fact>
    Public Sub EnviaERecebeConfiguracao()
        ' The configuration text stored for the equipment is what EnviaConfiguracoes sends to the
        ' device.
        Dim id As Integer = NovoEquipamento(HENRY7X, "versao_epron", 7, "config", "leitor=1")
        Dim com As New ComunicacaoOffline(sessao)
        Assert.False(com.EnviaConfiguracoes(id).ErroComunicacao)
        ' Changing the database after the send lets the next check tell the device's copy from the
        ' stored one.
        Executa("update equipamentos set config = 'leitor=3' where id = " & id)

        Dim dados As New Equipamentos.stuEQUIPAMENTO
        Assert.False(com.RecebeConfiguracoes(id, dados).ErroComunicacao)
        ' "leitor=1" shows RecebeConfiguracoes read the device, not the database row that now says
        ' "leitor=3".
        Assert.Equal("leitor=1", dados.Config)
    End Sub

    <Fact>
    Public Sub EnviaEApagaDigitais()
        Dim id As Integer = NovoEquipamento(HENRY7X, "versao_epron", 7)
        Dim memoria As MemoriaEquipamento = MemoriaEquipamento.DoEquipamento(id)
        Dim pessoaID As Integer, n As String = NovaPessoa(pessoaID)
        Dim digitais As New PessoasDigitais(sessao)
        ' One person with two fingers; TemplateCodigo becomes n-0 and n-1 in the loop.
        Dim digital As New PessoasDigitais.stuDIGITAL With {.PessoaID = pessoaID, .MatriculaDigital = n, .TipoBiometria = CInt(ScannersDigitais.TiposBiometrias.Henry7x)}
        For dedo As Byte = 0 To 1
            digital.Dedo = dedo
            digital.Template = {7, 7, dedo}
            digital.TemplateCodigo = n & "-" & dedo
            Assert.Equal(PessoasDigitais.ResultadoGravacaoDigital.Sucesso, digitais.IncluirDigital(digital))
        Next
        ' The last template again (code n-1) is refused as a duplicate code rather than stored
        ' twice.
        Assert.Equal(PessoasDigitais.ResultadoGravacaoDigital.CodigoDuplicado, digitais.IncluirDigital(digital))

        Dim lista As New DataTableListaDigitais With {.minhaSESSAO = sessao}
        ' Only this person's rows of the maintenance list are copied into the list to send.
        For Each l As DataRow In digitais.RetornaListaManutencaoDigitais(id, digital.TipoBiometria, True, False).Select("n_identificador = '" & n & "'")
            lista.IncluirLinha(n, l("dedo_nome").ToString, CBool(l("master")), CBool(l("panico")), l("template_codigo").ToString, CInt(l("tipo_biometria")))
        Next
        Dim com As New ComunicacaoOffline(sessao)
        Assert.False(com.EnviaDigitais(id, lista).ErroComunicacao)
        Assert.True(memoria.Digitais.ContainsKey(n & "-0") AndAlso memoria.Digitais.ContainsKey(n & "-1"))
        ' Each template sent leaves a row with a send date, two in all.
        Assert.Equal(2L, Valor("select count(*) from pessoas_digitais_envios where data is not null and equipamento_id = " & id))
        ' Once sent, the person no longer appears in the same maintenance query.
        Assert.Empty(digitais.RetornaListaManutencaoDigitais(id, digital.TipoBiometria, True, False).Select("n_identificador = '" & n & "'"))

        ' Deleting one template by code removes it from the device and removes its send row.
        Assert.False(com.ApagarDigitais(id, {n & "-0"}).ErroComunicacao)
        Assert.False(memoria.Digitais.ContainsKey(n & "-0"))
        Assert.Equal(0L, Valor("select count(*) from pessoas_digitais_envios where equipamento_id = " & id & " and digital_id = " & digitais.RetornaID(n & "-0")))
        ' Clearing all templates empties the device's memory.
        Assert.False(com.ApagarDigitaisTodas(id).ErroComunicacao)
        Assert.Empty(memoria.Digitais)
    End Sub

    <Fact>
    Public Sub EnviaMensagensEspecificas()
        Dim id As Integer = NovoEquipamento(HENRY7X, "versao_epron", 7)
        Dim memoria As MemoriaEquipamento = MemoriaEquipamento.DoEquipamento(id)
        Dim pessoaID As Integer, n As String = NovaPessoa(pessoaID)
        Executa("insert into mensagens_especificas (pessoa_id, equipamento_id, mensagem) values (" & pessoaID & ", " & id & ", 'Procure a secretaria')")

        Assert.False(New ComunicacaoOffline(sessao).EnviaMensagensEspeficicas(id).ErroComunicacao)
        Assert.Contains(memoria.Enviados, Function(l) l.Contains(n) AndAlso l.Contains("Procure a secretaria"))
    End Sub

    <Fact>
    Public Sub TarefasDeManutencaoDoMcaNet()
        ' Holidays, lists, backup and firmware are exercised on this model only.
        Dim id As Integer = NovoEquipamento(TipoEquipamento.mcaNet)
        Dim memoria As MemoriaEquipamento = MemoriaEquipamento.DoEquipamento(id)
        Dim n As String = NovaPessoa()
        Dim com As New ComunicacaoOffline(sessao)
        ' Holidays are added through the scenario so they are deleted on Dispose.
        d.Novo("feriados", "data, descricao", #12/25/2021#, "Natal")
        d.Novo("feriados", "data, descricao", #1/1/2022#, "Ano novo")

        Assert.False(com.EnviaComandoEquipamento(id, DigiconMcaNet.TipoComando.Bloquear).ErroComunicacao)
        ' The holidays of the register go to the controller, and its list status counts them.
        Assert.Equal(2, com.EnviarListaFeriados(id).RegistrosProcessados)
        Dim listas As DataTable = Nothing
        Assert.False(com.RetornarListaEquipamento(id, listas).ErroComunicacao)
        ' The list status read back counts the two holidays just sent.
        Assert.Equal(2, listas.Select("Lista = 'Feriados'").Single()("Quantidade"))
        ' A firmware file that does not exist is reported as a communication error.
        Assert.True(com.AtualizarFirmware(id, IO.Path.Combine(sessao.CaminhoApp, "nao_existe.bin")).ErroComunicacao)
        Assert.Contains("Comando Bloquear", memoria.Enviados)
        Assert.Contains(memoria.Enviados, Function(l) l.StartsWith("Lista Feriados "))

        ' The backup brings only the accesses of the period; the older one stays in the controller.
        memoria.InsereRegistro(Registro(id, n, Today.AddDays(-1), "10:00:00"))
        ' One record one day old and one ten days old; only the first falls in the window asked
        ' for below.
        memoria.InsereRegistro(Registro(id, n, Today.AddDays(-10), "10:00:00"))
        Dim rejeitados As DataTableRejeitados = Nothing
        Assert.False(com.SolicitarBackupAcessos(id, Today.AddDays(-2), Now, rejeitados).ErroComunicacao)
        Assert.Equal(1L, Valor("select count(*) from eventos_acessos where equipamento_id = " & id))
        ' The ten-day-old record is the one left in the controller.
        Assert.Single(memoria.Registros)

        ' The result is not checked; the people are loaded so the access list has something to
        ' erase.
        Call com.EnviarPessoas(id, False, False)
        Assert.False(com.ApagarLista(id, DigiconMcaNet.TipoLista.ListaAcesso).ErroComunicacao)
        Assert.Empty(memoria.Pessoas)
        Assert.False(com.ApagarLista(id, DigiconMcaNet.TipoLista.Feriados).ErroComunicacao)
        Assert.Empty(memoria.Feriados)
        ' Called last with no assertion; it must not throw after the jobs above.
        com.CancelarComunicacao(id)
    End Sub

    <Fact>
    Public Sub EquipamentoOcupadoRecusaOSegundo()
        Dim id As Integer = NovoEquipamento(HENRY7X, "versao_epron", 7)
        Dim memoria As MemoriaEquipamento = MemoriaEquipamento.DoEquipamento(id)
        Dim equip As New Equipamentos(sessao)
        Dim com As New ComunicacaoOffline(sessao)
        ' True means the mark was set, so the equipment was free before.
        Assert.True(equip.MarcaComunicando(id))

        Dim resposta As stuRESPOSTA_OFFLINE = com.EnviarDataHora(id)
        Assert.True(resposta.ErroComunicacao)
        Assert.Equal(com.MSG_JA_COMUNICANDO, resposta.MensagemErro)
        ' The refused job never touched the device clock, which keeps Date.MinValue.
        Assert.Equal(Date.MinValue, memoria.DataHora)

        ' A mark more than an hour old keeps no one out; the job frees the equipment when it ends.
        Executa("update equipamentos set comunicando_data = now() - interval '2 hours' where id = " & id)
        ' With the mark two hours old, the job runs.
        Assert.False(com.EnviarDataHora(id).ErroComunicacao)
        ' Marking succeeds again, so the job released the equipment when it ended.
        Assert.True(equip.MarcaComunicando(id))
    End Sub

    <Fact>
    Public Sub SemServidorOnline()
        ' An equipment online is paused on the server only when the server runs; the job goes on without it.
        Dim id As Integer = NovoEquipamento(HENRY7X, "versao_epron", 7, "on_line", True)
        Dim com As New ComunicacaoOffline(sessao)
        ' No server is started in this test, so disconnect and connect report False while the date
        ' and time job itself succeeds.
        Assert.False(com.EnviaComandoDescontectar(id))
        Assert.False(com.EnviarDataHora(id).ErroComunicacao)
        Assert.False(com.EnviaComandoConectar(id))

        ' One reached only through the server reports the failure and is left free.
        Dim id2 As Integer = NovoEquipamento(HENRY7X, "versao_epron", 7, "comunicar_servidor", True)
        ' An equipment set to communicate through the server fails when no server runs.
        Assert.True(com.EnviarPessoas(id2, False, False).ErroComunicacao)
        ' The failed job still left the equipment unmarked.
        Assert.True(New Equipamentos(sessao).MarcaComunicando(id2))
    End Sub

    <Fact>
    Public Sub BiometriasDosEquipamentosCadastrados()
        Dim id As Integer = NovoEquipamento(20)
        Dim com As New ComunicacaoOffline(sessao)

        Assert.Contains(ScannersDigitais.TiposBiometrias.Anviz, com.RetornaListaBiometrias())
        ' The largest number of templates for Anviz biometrics is 2.
        Assert.Equal(2, com.RetornaQuantidadeMaxDigitais(ScannersDigitais.TiposBiometrias.Anviz))
        Assert.Equal(CInt(ScannersDigitais.TiposBiometrias.Anviz), New Equipamentos(sessao).RetornaTipoBiometria(id))
    End Sub
End Class
