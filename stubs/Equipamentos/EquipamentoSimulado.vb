' Stand-in groundwork shared by the device stand-ins of this project (the devices themselves can't be had here).

''' <summary>
''' The work the device stand-ins share, under the names each device's own members hand it to: what a
''' device is sent goes into its MemoriaEquipamento (date/time, people read from the database as the
''' real device would, fingerprint templates), and the records of its input are collected from there.
''' </summary>
Public MustInherit Class EquipamentoSimulado
    ''' <summary>Progress text of the work in hand.</summary>
    Public Event Mensagem(ByVal Texto As String)

    Protected minhaSESSAO As Sessao
    ''' <summary>Records collected from each equipment (by id), kept until the caller clears them.</summary>
    Private ReadOnly listasOffline As New Dictionary(Of Integer, List(Of stuDADOSOFFLINE))

    Protected Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Protected Sub Informa(ByVal Texto As String, Optional ByVal Quantidade As Integer = -1)
        RaiseEvent Mensagem(minhaSESSAO.TraduzPalavra(Texto, False, False) & If(Quantidade < 0, "", ": " & Quantidade.ToString))
    End Sub

    ''' <summary>Keeps one line of what a device was sent (a command, a reply) in its memory.</summary>
    Friend Shared Sub Registra(ByVal EquipamentoID As Integer, ByVal Linha As String)
        Dim memoria As MemoriaEquipamento = MemoriaEquipamento.DoEquipamento(EquipamentoID)
        SyncLock memoria.Enviados
            memoria.Enviados.Add(Linha)
        End SyncLock
    End Sub

    Protected Function GravaDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        MemoriaEquipamento.DoEquipamento(Equipamento.ID).DataHora = Now
        Informa("Data e hora enviadas")
        Return New stuRESPOSTA_OFFLINE
    End Function

    ''' <summary>
    ''' Sends the people not switched off (without the blocked ones when asked), each as
    ''' "n_identificador;nome;horario_id". The whole list replaces what the device held; only those
    ''' without fingerprints are added to it.
    ''' </summary>
    Protected Function GravaPessoas(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal SomenteSemDigital As Boolean, ByVal IgnorarBloqueados As Boolean) As stuRESPOSTA_OFFLINE
        Dim sql As String = "select p.n_identificador, p.nome, p.horario_id from pessoas p where p.estado <> 3 and p.n_identificador <> ''"
        If IgnorarBloqueados Then sql &= " and p.estado <> 1"
        If SomenteSemDigital Then sql &= " and not exists (select 1 from pessoas_digitais d where d.pessoa_id = p.id)"

        Dim memoria As MemoriaEquipamento = MemoriaEquipamento.DoEquipamento(Equipamento.ID)
        Dim resposta As New stuRESPOSTA_OFFLINE
        Using pessoas As DataTable = New Consultas(minhaSESSAO).RetornaTabela(sql & " order by p.n_identificador")
            Informa("Enviando pessoas", pessoas.Rows.Count)
            SyncLock memoria.Pessoas
                If Not SomenteSemDigital Then memoria.Pessoas.Clear()
                For Each pessoa As DataRow In pessoas.Rows
                    memoria.Pessoas(pessoa("n_identificador").ToString) = String.Join(";", pessoa.ItemArray)
                Next
            End SyncLock
            resposta.RegistrosProcessados = pessoas.Rows.Count
        End Using
        Return resposta
    End Function

#Region "Registros"

    ''' <summary>Takes the records the device holds; they replace the last list collected from it.</summary>
    Protected Function ColetaRegistros(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Dim lista As List(Of stuDADOSOFFLINE) = MemoriaEquipamento.DoEquipamento(Equipamento.ID).ColetaRegistros(minhaSESSAO, Equipamento)
        SyncLock listasOffline
            listasOffline(Equipamento.ID) = lista
        End SyncLock
        Informa("Registros coletados", lista.Count)
        Return New stuRESPOSTA_OFFLINE With {.RegistrosProcessados = lista.Count}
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

#Region "Digitais"

    ''' <summary>Sends the listed templates, read from pessoas_digitais by template_codigo; codes with no template are skipped.</summary>
    Protected Function GravaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Dim memoria As MemoriaEquipamento = MemoriaEquipamento.DoEquipamento(Equipamento.ID)
        Dim consulta As New Consultas(minhaSESSAO)
        Dim resposta As New stuRESPOSTA_OFFLINE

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
            resposta.RegistrosProcessados += 1
        Next
        Informa("Biometrias enviadas", resposta.RegistrosProcessados)
        Return resposta
    End Function

    ''' <summary>Fills Lista with the templates the device holds.</summary>
    Protected Function LeListaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Dim memoria As MemoriaEquipamento = MemoriaEquipamento.DoEquipamento(Equipamento.ID)
        If Lista Is Nothing Then Lista = New DataTableListaDigitais With {.minhaSESSAO = minhaSESSAO}
        SyncLock memoria.Digitais
            For Each linha As DataRow In memoria.ListaDigitais.Rows
                Lista.Rows.Add(linha.ItemArray)
            Next
        End SyncLock
        Return New stuRESPOSTA_OFFLINE With {.RegistrosProcessados = Lista.Rows.Count}
    End Function

    ''' <summary>
    ''' Reads the listed templates from the device into pessoas_digitais, for the person whose
    ''' n_identificador the row names (the row of the same person and code is updated).
    ''' </summary>
    Protected Function LeDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Dim memoria As MemoriaEquipamento = MemoriaEquipamento.DoEquipamento(Equipamento.ID)
        Dim resposta As New stuRESPOSTA_OFFLINE

        For Each linha As DataRow In Lista.Rows
            Dim template As String = Nothing
            SyncLock memoria.Digitais
                memoria.Digitais.TryGetValue(linha("template_codigo").ToString, template)
            End SyncLock
            If template IsNot Nothing AndAlso SalvaDigital(linha, Convert.FromBase64String(template)) Then resposta.RegistrosProcessados += 1
        Next
        Informa("Biometrias recebidas", resposta.RegistrosProcessados)
        Return resposta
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

    Protected Function RemoveDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Codigos As String()) As stuRESPOSTA_OFFLINE
        Dim memoria As MemoriaEquipamento = MemoriaEquipamento.DoEquipamento(Equipamento.ID)
        Dim resposta As New stuRESPOSTA_OFFLINE
        SyncLock memoria.Digitais
            For Each codigo As String In Codigos
                If codigo IsNot Nothing AndAlso RetiraDigital(memoria, codigo) Then resposta.RegistrosProcessados += 1
            Next
        End SyncLock
        Informa("Biometrias apagadas", resposta.RegistrosProcessados)
        Return resposta
    End Function

    Protected Function RemoveTodasDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Dim memoria As MemoriaEquipamento = MemoriaEquipamento.DoEquipamento(Equipamento.ID)
        Dim resposta As New stuRESPOSTA_OFFLINE
        SyncLock memoria.Digitais
            resposta.RegistrosProcessados = memoria.Digitais.Count
            memoria.Digitais.Clear()
            memoria.ListaDigitais.Rows.Clear()
        End SyncLock
        Informa("Biometrias apagadas", resposta.RegistrosProcessados)
        Return resposta
    End Function

    Private Shared Function RetiraDigital(ByVal Memoria As MemoriaEquipamento, ByVal Codigo As String) As Boolean
        For Each linha As DataRow In Memoria.ListaDigitais.Select("template_codigo = '" & Codigo.Replace("'", "''") & "'")
            Memoria.ListaDigitais.Rows.Remove(linha)
        Next
        Return Memoria.Digitais.Remove(Codigo)
    End Function

#End Region

End Class
