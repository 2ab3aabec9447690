' Stand-in base for the access-control devices below (their network protocols are not available here): what
' they all do the same way with MemoriaEquipamento, under the member names each device's callers use.

''' <summary>
''' A device that keeps what it is sent in the memory of its equipment id and answers from it: date/time,
''' people read from the database as the real device would, configuration, messages, fingerprint templates.
''' Every job is reported by Mensagem and ends without a communication error, as a reachable device's would.
''' Online it keeps the equipments on its link; what happens at one of them comes in through the Entrada* calls
''' (a test, or each line of equipamentos\&lt;id&gt;\entrada.txt beside the program, read every second: "entrada;1234"
''' or "saida;1234" a card read, "giro;entrada" or "giro;saida" the arm turned, "registros" records held offline, and
''' the lines only some devices take, see AvisaLinha) and each device raises it as its own event. What a device is
''' sent (replies, releases, messages) is kept in Enviados and appended to equipamentos\&lt;id&gt;\enviados.txt, one
''' line each (a reply is "resposta;liberação;mensagem;tempo").
''' </summary>
Public MustInherit Class EquipamentoSimulado

    Public Event Mensagem(ByVal Texto As String)

    Protected ReadOnly minhaSESSAO As Sessao
    ''' <summary>Records collected from each equipment (by id), kept until the caller clears them.</summary>
    Private ReadOnly listasOffline As New Dictionary(Of Integer, List(Of stuDADOSOFFLINE))

    Protected Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Protected Sub Avisa(ByVal Texto As String, Optional ByVal Quantidade As Integer = -1)
        RaiseEvent Mensagem(minhaSESSAO.TraduzPalavra(Texto, False, False) & If(Quantidade < 0, "", ": " & Quantidade.ToString))
    End Sub

    Protected Shared Function Memoria(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As MemoriaEquipamento
        Return MemoriaEquipamento.DoEquipamento(Equipamento.ID)
    End Function

    Protected Shared Function Resposta(ByVal Processados As Integer) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE With {.MensagemErro = "", .RegistrosProcessados = Processados}
    End Function

    ''' <summary>Keeps one line a device was sent (a reply, a command, a message) in the Enviados of its memory and its enviados.txt.</summary>
    Friend Shared Sub Registra(ByVal EquipamentoID As Integer, ByVal Linha As String)
        Dim enviados As List(Of String) = MemoriaEquipamento.DoEquipamento(EquipamentoID).Enviados
        SyncLock enviados
            enviados.Add(Linha)
        End SyncLock
        Kernel7x.ArquivosEquipamento.Escreve(Kernel7x.ArquivosEquipamento.Pasta("equipamentos", EquipamentoID), Linha)
    End Sub

    ''' <summary>The line kept for a reply sent online: resposta;liberacao;mensagem;tempo.</summary>
    Friend Shared Function LinhaResposta(ByVal Resposta As stuRESPOSTA_ONLINE) As String
        Return String.Format("resposta;{0};{1};{2}", CInt(Resposta.Liberacao), Resposta.Mensagem, Resposta.TempoMensagem)
    End Function

    Protected Function GravaDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Avisa("Enviando data e hora")
        Memoria(Equipamento).DataHora = Now
        Return Resposta(0)
    End Function

    ''' <summary>
    ''' Sends the people list as the program's own sender reads it: every person with an n_identificador (only
    ''' those without fingerprints, not blocked, or masters, as asked), kept as matricula → "nome;horario_id".
    ''' What the device held before is replaced.
    ''' </summary>
    Protected Function GravaPessoas(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal SomenteSemDigital As Boolean,
                                    ByVal IgnorarBloqueados As Boolean, Optional ByVal SomenteMasters As Boolean = False) As stuRESPOSTA_OFFLINE
        Dim con As New Consultas(minhaSESSAO)
        Dim sql As String = "select n_identificador, nome, horario_id from pessoas where n_identificador is not null"
        If SomenteSemDigital Then sql &= " and sem_digital = " & con.BooleanSQL(True)
        If IgnorarBloqueados Then sql &= " and estado <> 1"
        If SomenteMasters Then sql &= " and master = " & con.BooleanSQL(True)
        Dim pessoas As Dictionary(Of String, String) = Memoria(Equipamento).Pessoas
        Using dt As DataTable = con.RetornaTabela(sql, 0, False)
            Avisa("Enviando pessoas", dt.Rows.Count)
            SyncLock pessoas
                pessoas.Clear()
                For Each linha As DataRow In dt.Rows
                    pessoas(linha("n_identificador").ToString) = linha("nome").ToString & ";" & linha("horario_id").ToString
                Next
                Return Resposta(pessoas.Count)
            End SyncLock
        End Using
    End Function

#Region "Registros"

    ''' <summary>Takes the records the device holds; they replace the last list collected from it.</summary>
    Protected Function ColetaRegistros(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GuardaOffline(Equipamento.ID, Memoria(Equipamento).ColetaRegistros(minhaSESSAO, Equipamento))
    End Function

    ''' <summary>Makes these records the list collected from one equipment.</summary>
    Protected Function GuardaOffline(ByVal EquipamentoID As Integer, ByVal Registros As List(Of stuDADOSOFFLINE)) As stuRESPOSTA_OFFLINE
        SyncLock listasOffline
            listasOffline(EquipamentoID) = Registros
        End SyncLock
        Avisa("Registros coletados", Registros.Count)
        Return Resposta(Registros.Count)
    End Function

    ''' <summary>The records collected from one equipment, or from all of them with 0.</summary>
    Protected Function ListaOffline(Optional ByVal EquipamentoID As Integer = 0) As List(Of stuDADOSOFFLINE)
        SyncLock listasOffline
            If EquipamentoID = 0 Then Return listasOffline.Values.SelectMany(Function(l) l).ToList
            If listasOffline.ContainsKey(EquipamentoID) Then Return listasOffline(EquipamentoID)
            Return New List(Of stuDADOSOFFLINE)
        End SyncLock
    End Function

    Protected Sub LimpaListaOffline(Optional ByVal EquipamentoID As Integer = 0)
        SyncLock listasOffline
            If EquipamentoID = 0 Then listasOffline.Clear() Else listasOffline.Remove(EquipamentoID)
        End SyncLock
    End Sub

#End Region

#Region "Online"

    ''' <summary>The equipments on this object's online link, in the order they joined it.</summary>
    Private ReadOnly emLinha As New List(Of Equipamentos.stuEQUIPAMENTO)
    ''' <summary>Reads the input files of the equipments on the link while there is one.</summary>
    Private leituraEntradas As Threading.Timer

    ''' <summary>Puts the equipment on the online link (in its own place again when it is already there).</summary>
    Protected Sub EntraNaLinha(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        SyncLock emLinha
            Dim lugar As Integer = emLinha.FindIndex(Function(e) e.ID = Equipamento.ID)
            If lugar < 0 Then emLinha.Add(Equipamento) Else emLinha(lugar) = Equipamento
            If leituraEntradas Is Nothing Then leituraEntradas = Kernel7x.ArquivosEquipamento.Relogio(AddressOf LeEntradas)
        End SyncLock
    End Sub

    ''' <summary>Takes one equipment (all of them with 0) off the link; returns those that were on it.</summary>
    Protected Function SaemDaLinha(Optional ByVal EquipamentoID As Integer = 0) As List(Of Equipamentos.stuEQUIPAMENTO)
        SyncLock emLinha
            Dim sai As Predicate(Of Equipamentos.stuEQUIPAMENTO) = Function(e) EquipamentoID = 0 OrElse e.ID = EquipamentoID
            Dim saem As List(Of Equipamentos.stuEQUIPAMENTO) = emLinha.FindAll(sai)
            emLinha.RemoveAll(sai)
            If emLinha.Count = 0 AndAlso leituraEntradas IsNot Nothing Then
                leituraEntradas.Dispose()
                leituraEntradas = Nothing
            End If
            Return saem
        End SyncLock
    End Function

    ''' <summary>
    ''' Each line of the input of an equipment on the link: "entrada;number" or "saida;number" (a card read),
    ''' "giro;entrada" or "giro;saida" (the arm turned), "registros" (it holds records taken offline); any other to AvisaLinha.
    ''' </summary>
    Private Sub LeEntradas()
        For Each equipamento In NaLinha()
            Kernel7x.ArquivosEquipamento.Le(Kernel7x.ArquivosEquipamento.Pasta("equipamentos", equipamento.ID),
                                   Sub(campos)
                                       Select Case campos(0)
                                           Case "entrada", "saida" : EntradaAcesso(equipamento.ID, campos(1), campos(0) = "saida")
                                           Case "giro" : EntradaGiro(equipamento.ID, campos(1) = "saida")
                                           Case "registros" : EntradaRegistrosOffline(equipamento.ID)
                                           Case Else : AvisaLinha(equipamento, campos)
                                       End Select
                                   End Sub)
        Next
    End Sub

    ''' <summary>The equipments on the link (those that meet the condition, when one is given).</summary>
    Protected Function NaLinha(Optional ByVal Condicao As Func(Of Equipamentos.stuEQUIPAMENTO, Boolean) = Nothing) As List(Of Equipamentos.stuEQUIPAMENTO)
        SyncLock emLinha
            Return emLinha.Where(If(Condicao, Function(e) True)).ToList
        End SyncLock
    End Function

    ''' <summary>A card (finger, hand) was read at an equipment on the link, for an entry or an exit.</summary>
    Public Sub EntradaAcesso(ByVal EquipamentoID As Integer, ByVal Matricula As String, ByVal Saida As Boolean, Optional ByVal Periferico As TiposPerifericos = TiposPerifericos.Nenhum)
        For Each equipamento In NaLinha(Function(e) e.ID = EquipamentoID)
            AvisaAcesso(equipamento, Matricula, Saida, Periferico)
        Next
    End Sub

    ''' <summary>The turnstile arm of an equipment on the link turned, to the entry or the exit side.</summary>
    Public Sub EntradaGiro(ByVal EquipamentoID As Integer, ByVal Saida As Boolean)
        For Each equipamento In NaLinha(Function(e) e.ID = EquipamentoID)
            AvisaGiro(equipamento, Saida)
        Next
    End Sub

    ''' <summary>An equipment on the link tells it holds records taken offline: they are collected and reported.</summary>
    Public Sub EntradaRegistrosOffline(ByVal EquipamentoID As Integer)
        For Each equipamento In NaLinha(Function(e) e.ID = EquipamentoID)
            AvisaRegistros(equipamento, Memoria(equipamento).ColetaRegistros(minhaSESSAO, equipamento))
        Next
    End Sub

    ' Each device raises these as its own event; one that reports none of them online leaves them empty.
    Protected Overridable Sub AvisaAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Periferico As TiposPerifericos)
    End Sub

    Protected Overridable Sub AvisaGiro(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Saida As Boolean)
    End Sub

    Protected Overridable Sub AvisaRegistros(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Registros As List(Of stuDADOSOFFLINE))
    End Sub

    ''' <summary>A line of the input that only some devices take (a Digicon's "digital;N", a Tecnibra's "cofre").</summary>
    Protected Overridable Sub AvisaLinha(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Campos As String())
    End Sub

#End Region

#Region "Configuração e mensagens"

    Protected Function GravaConfiguracao(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Avisa("Enviando configurações")
        Memoria(Equipamento).Configuracao = Equipamento.Config
        Return Resposta(0)
    End Function

    ''' <summary>Reads back the configuration the device holds into Config; one never sent leaves Config as it is.</summary>
    Protected Function LeConfiguracao(ByRef Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Avisa("Recebendo configurações")
        Dim guardada As String = Memoria(Equipamento).Configuracao
        If guardada <> "" Then Equipamento.Config = guardada
        Return Resposta(0)
    End Function

    ''' <summary>Sends the messages of mensagens_especificas for this equipment (or for all), one line each in Enviados.</summary>
    Protected Function GravaMensagensEspecificas(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Avisa("Enviando mensagens")
        Dim con As New Consultas(minhaSESSAO)
        con.PreparaSelectComando("select p.n_identificador, m.mensagem from mensagens_especificas m join pessoas p on p.id = m.pessoa_id " &
                                 "where m.equipamento_id = @id or m.equipamento_id is null", 0)
        con.Insere_Parametro("id", Equipamento.ID, TiposCampos.Inteiro)
        Using dt As DataTable = con.RetornaSelectComando()
            For Each linha As DataRow In dt.Rows
                Registra(Equipamento.ID, "Mensagem " & linha("n_identificador").ToString & ": " & linha("mensagem").ToString)
            Next
            Return Resposta(dt.Rows.Count)
        End Using
    End Function

#End Region

#Region "Digitais"

    ''' <summary>
    ''' Sends the listed templates, read from pessoas_digitais by template_codigo, into Digitais (code → template in
    ''' Base64) with their rows in ListaDigitais; codes with no template are skipped.
    ''' </summary>
    Protected Function GravaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Dim memoria As MemoriaEquipamento = EquipamentoSimulado.Memoria(Equipamento)
        Dim consulta As New Consultas(minhaSESSAO)
        Dim gravadas As Integer

        For Each linha As DataRow In Lista.Rows
            Dim codigo As String = linha("template_codigo").ToString
            consulta.PreparaSelectComando("select template from pessoas_digitais where template_codigo = @codigo and template is not null order by id desc", 1)
            consulta.Insere_Parametro("@codigo", codigo, TiposCampos.Texto)
            Using digital As DataTable = consulta.RetornaSelectComando()
                If digital.Rows.Count = 0 Then Continue For
                SyncLock memoria.Digitais
                    RetiraDigital(memoria, codigo)
                    memoria.Digitais(codigo) = Convert.ToBase64String(CType(digital.Rows(0)(0), Byte()))
                    memoria.ListaDigitais.Rows.Add(linha.ItemArray)
                End SyncLock
            End Using
            gravadas += 1
        Next
        Avisa("Enviando digitais", gravadas)
        Return Resposta(gravadas)
    End Function

    ''' <summary>Fills Lista with the rows of the templates the device holds.</summary>
    Protected Function ListaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Avisa("Recebendo lista de digitais")
        Dim memoria As MemoriaEquipamento = EquipamentoSimulado.Memoria(Equipamento)
        If Lista Is Nothing Then Lista = New DataTableListaDigitais With {.minhaSESSAO = minhaSESSAO}
        SyncLock memoria.Digitais
            For Each linha As DataRow In memoria.ListaDigitais.Rows
                Lista.Rows.Add(linha.ItemArray)
            Next
        End SyncLock
        Return Resposta(Lista.Rows.Count)
    End Function

    ''' <summary>
    ''' Reads the listed templates the device holds into pessoas_digitais, for the person whose n_identificador
    ''' the row names (the row of the same person and code is updated). Returns how many were written.
    ''' </summary>
    Protected Function ImportaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Dim memoria As MemoriaEquipamento = EquipamentoSimulado.Memoria(Equipamento)
        Dim gravadas As Integer

        For Each linha As DataRow In Lista.Rows
            Dim template As String = Nothing
            SyncLock memoria.Digitais
                memoria.Digitais.TryGetValue(linha("template_codigo").ToString, template)
            End SyncLock
            If template IsNot Nothing AndAlso SalvaDigital(linha, Convert.FromBase64String(template)) Then gravadas += 1
        Next
        Avisa("Recebendo digitais", gravadas)
        Return Resposta(gravadas)
    End Function

    Private Function SalvaDigital(ByVal Linha As DataRow, ByVal Template As Byte()) As Boolean
        Dim bd As Galnelia.DBA.IDBConnection = Cria_Database(minhaSESSAO)
        Dim pessoaID As Integer, digitalID As Integer

        bd.PreparaSelectComando("select id from pessoas where n_identificador = @numero", 1)
        bd.Insere_Parametro("@numero", Linha("n_identificador").ToString, TiposCampos.Texto)
        Using pessoa As DataTable = bd.RetornaSelectComando()
            If pessoa.Rows.Count = 0 Then Return False
            pessoaID = CInt(pessoa.Rows(0)(0))
        End Using

        bd.PreparaSelectComando("select id from pessoas_digitais where pessoa_id = @pessoa and template_codigo = @codigo", 1)
        bd.Insere_Parametro("@pessoa", pessoaID, TiposCampos.Inteiro)
        bd.Insere_Parametro("@codigo", Linha("template_codigo").ToString, TiposCampos.Texto)
        Using digital As DataTable = bd.RetornaSelectComando()
            If digital.Rows.Count > 0 Then digitalID = CInt(digital.Rows(0)(0))
        End Using

        ' The finger travels as its number or as its letter (A = 0).
        Dim dedo As String = Linha("dedo").ToString
        If digitalID = 0 Then
            bd.Inicia_Insert("pessoas_digitais")
            bd.Insere_Campo("pessoa_id", pessoaID, TiposCampos.Inteiro)
            bd.Insere_Campo("matricula_digital", Linha("n_identificador").ToString, TiposCampos.Texto)
            bd.Insere_Campo("template_codigo", Linha("template_codigo").ToString, TiposCampos.Texto)
            bd.Insere_Campo("criacao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
            bd.Insere_Campo("criacao_data", Now, TiposCampos.Data)
        Else
            bd.Inicia_Update("pessoas_digitais")
            bd.Insere_Campo("alteracao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
            bd.Insere_Campo("alteracao_data", Now, TiposCampos.Data)
        End If
        bd.Insere_Campo("template", Template)
        bd.Insere_Campo("dedo", If(IsNumeric(dedo), CInt(dedo), Asc(dedo.ToUpper) - Asc("A")), TiposCampos.Inteiro)
        bd.Insere_Campo("master", CBool(Linha("master")), TiposCampos.Logico)
        bd.Insere_Campo("panico", CBool(Linha("panico")), TiposCampos.Logico)
        bd.Insere_Campo("tipo_biometria", CInt(Linha("tipo_biometria")), TiposCampos.Inteiro)
        If digitalID <> 0 Then bd.Insere_Where("id", digitalID, TiposCampos.Inteiro)
        Return bd.Atualiza() > 0
    End Function

    ''' <summary>Removes the templates with these codes; with no codes given, all of them. Returns how many.</summary>
    Protected Function RemoveDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, Optional ByVal Codigos As String() = Nothing) As stuRESPOSTA_OFFLINE
        Dim memoria As MemoriaEquipamento = EquipamentoSimulado.Memoria(Equipamento)
        Dim apagadas As Integer
        SyncLock memoria.Digitais
            If Codigos Is Nothing Then
                apagadas = memoria.Digitais.Count
                memoria.Digitais.Clear()
                memoria.ListaDigitais.Rows.Clear()
            Else
                apagadas = Codigos.Count(Function(codigo) codigo IsNot Nothing AndAlso RetiraDigital(memoria, codigo))
            End If
        End SyncLock
        Avisa("Apagando digitais", apagadas)
        Return Resposta(apagadas)
    End Function

    Private Shared Function RetiraDigital(ByVal Memoria As MemoriaEquipamento, ByVal Codigo As String) As Boolean
        For Each linha As DataRow In Memoria.ListaDigitais.Select("template_codigo = '" & Codigo.Replace("'", "''") & "'")
            Memoria.ListaDigitais.Rows.Remove(linha)
        Next
        Return Memoria.Digitais.Remove(Codigo)
    End Function

#End Region

End Class
