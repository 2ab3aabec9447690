' Stand-in base for the access-control devices below (their network protocols are not available here): what
' they all do the same way with MemoriaEquipamento, under the member names each device's callers use.

''' <summary>
''' A device that keeps what it is sent in the memory of its equipment id and answers from it. Every job is
''' reported by Mensagem and ends without a communication error, as a reachable device's would.
''' </summary>
Public MustInherit Class EquipamentoSimulado

    Public Event Mensagem(ByVal Texto As String)

    Protected ReadOnly minhaSESSAO As Sessao
    ''' <summary>Records taken by the last collection, until the caller deletes them.</summary>
    Protected ReadOnly ListaOffline As New List(Of stuDADOSOFFLINE)

    Protected Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Protected Sub Avisa(ByVal Texto As String)
        RaiseEvent Mensagem(minhaSESSAO.TraduzPalavra(Texto, False, False))
    End Sub

    Protected Shared Function Memoria(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As MemoriaEquipamento
        Return MemoriaEquipamento.DoEquipamento(Equipamento.ID)
    End Function

    Protected Shared Function Resposta(ByVal Processados As Integer) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE With {.MensagemErro = "", .RegistrosProcessados = Processados}
    End Function

    ''' <summary>Keeps one line the device was sent (a reply, a command, a message) in Enviados.</summary>
    Protected Shared Sub Registra(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Linha As String)
        Dim enviados As List(Of String) = Memoria(Equipamento).Enviados
        SyncLock enviados
            enviados.Add(Linha)
        End SyncLock
    End Sub

    Protected Function GravaDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Avisa("Enviando data e hora")
        Memoria(Equipamento).DataHora = Now
        Return Resposta(0)
    End Function

    Protected Function GravaPessoas(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal SomenteSemDigital As Boolean,
                                    ByVal IgnorarBloqueados As Boolean, Optional ByVal SomenteMasters As Boolean = False) As stuRESPOSTA_OFFLINE
        Avisa("Enviando pessoas")
        Return Resposta(Memoria(Equipamento).EnviaPessoas(minhaSESSAO, SomenteSemDigital, IgnorarBloqueados, SomenteMasters))
    End Function

    ''' <summary>Takes the records the device holds into ListaOffline.</summary>
    Protected Function ColetaRegistros(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Avisa("Coletando registros")
        ListaOffline.AddRange(Memoria(Equipamento).ColetaRegistros(minhaSESSAO, Equipamento))
        Return Resposta(ListaOffline.Count)
    End Function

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
                Registra(Equipamento, "Mensagem " & linha("n_identificador").ToString & ": " & linha("mensagem").ToString)
            Next
            Return Resposta(dt.Rows.Count)
        End Using
    End Function

    Protected Function GravaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Avisa("Enviando digitais")
        Return Resposta(Memoria(Equipamento).GuardaDigitais(minhaSESSAO, Lista))
    End Function

    Protected Function ListaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Avisa("Recebendo lista de digitais")
        Lista = Memoria(Equipamento).ListaDigitais(Lista)
        Return Resposta(Lista.Rows.Count)
    End Function

    Protected Function ImportaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Avisa("Recebendo digitais")
        Return Resposta(Memoria(Equipamento).ImportaDigitais(minhaSESSAO, Lista))
    End Function

    Protected Function RemoveDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, Optional ByVal Codigos As String() = Nothing) As stuRESPOSTA_OFFLINE
        Avisa("Apagando digitais")
        Return Resposta(Memoria(Equipamento).ApagaDigitais(Codigos))
    End Function

End Class
