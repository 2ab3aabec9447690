' Imports offline access records into the database, sends equipment configuration, reads it back,
' and forwards device messages as MensagemEquipamento. ProcessaRegistrosOffline handles the list
' one record at a time. For each record it reads the equipment row, finds the person by identifier
' or provisional number, and then logs, rejects, confirms or inserts the access.
' CancelarProcessaRegistrosOff sets a shared flag that the loop checks at the top of each
' iteration. EnviaConfiguracoes and RecebeConfiguracoes disconnect online equipment and pick a
' driver by brand. Their Finally blocks reconnect the equipment and clear the communicating mark.
Imports System.ServiceModel
Imports Galnelia.Comum
Imports Galnelia.DBA
Imports System.Text


Partial Public Class ComunicacaoOffline
    Implements IDisposable



#Region "Métodos mantidos por motivo de compatibilidade interna"

    'Processa as marcações que vieram de equipamentos Offline ou Online caso esteja usando o servidor como intermediador 
    Public Sub ProcessaRegistrosOffline(ByVal ListaOff As List(Of stuDADOSOFFLINE),
Optional ByRef dtREJEITADOS As DataTableRejeitados = Nothing)
        ' When set, a person matched by the main identifier who still holds a provisional number
        ' has that number cleared.
        Dim desativarProvisorio As Boolean
        Dim comando As New Consultas(minhaSESSAO)
        Dim ComandoAcesso As New Acessos(minhaSESSAO, True)
        Dim dtEQUIPAMENTO As DataTable
        Dim dtCONSULTA As DataTable
        Dim provisorio As DataTable
        Dim BuscaPessoa As New StringBuilder
        Dim naoInseriuCartao As Boolean
        Dim matricula As String
        ' Counts records skipped because they were already received online. The total is reported
        ' once, after the loop.
        Dim RegistrosDuplicados As Integer = 0
        Dim ComandoFuncao As New EquipamentosFuncoes(minhaSESSAO)
        Dim tipoEquip As Integer
        Dim confirMatricula As Boolean
        Dim ComandoPessoa As New Pessoas(minhaSESSAO)
        Dim ComandoEventos As New EventosRegistros(minhaSESSAO, False)
        Dim REGISTRO As New Acessos.stuACESSO

        ' Only the exact string "True" turns this on. Any other value, including other casing,
        ' leaves it False.
        If minhaSESSAO.LerConfig("Desativar_Provisorio") = "True" Then desativarProvisorio = True

        ' Reset before the loop so a cancel from an earlier run does not stop this one. A cancel
        ' during the run is seen only at the next iteration, so the current record always
        ' finishes.
        _cancelarProcessaRegistrosOff = False

        For i As Integer = 0 To ListaOff.Count - 1
            If _cancelarProcessaRegistrosOff Then
                RaiseEvent Processo(0, 0, "Cancelado")
                Exit For
            End If

            ' Progress is one-based, for example 3 of 10 while the third record is processed.
            RaiseEvent Processo(i + 1, ListaOff.Count, minhaSESSAO.TraduzPalavra("Importando") & " " & minhaSESSAO.TraduzPalavra("registros").ToLower)

            ' The equipment row is read again for each record, because the list may mix
            ' equipments. Later code reads Rows(0) directly.
            dtEQUIPAMENTO = comando.RetornaTabela("SELECT " _
                                                          & "ignorar_registro, Controlar_Refeitorio, ignorar_cobranca_ref, tipo, on_line, controlar_giro from equipamentos where id = " & CStr(ListaOff(i).EquipamentoID), 0)

            ' Both flags are reset for each record so an earlier record's outcome does not carry
            ' over.
            naoInseriuCartao = False
            confirMatricula = False

            ' Leading zeros are stripped so a padded identifier from the device matches the stored
            ' value. The unstripped Matricula is still used for the event log and for rejections.
            matricula = TiraZerosEsquerda(ListaOff(i).Matricula)

            'Fazer esta verificação para reduzir o tamanho do banco de dados
            tipoEquip = CInt(dtEQUIPAMENTO.Rows(0)("tipo"))

            ' For types 21 and 26 with on_line set, a record already stored as an access or an
            ' event is counted and skipped, never inserted again.
            If tipoEquip = 21 OrElse tipoEquip = 26 Then 'Regras para Primme Acesso e Bio Primme Acesso
                If CBool(dtEQUIPAMENTO.Rows(0)("on_line")) Then
                    If ComandoAcesso.EhAcessoDuplicado(ListaOff(i)) OrElse ComandoEventos.EhRegistroDuplicado(ListaOff(i)) Then
                        RegistrosDuplicados += 1
                        Continue For
                    End If
                End If
            End If

            ' The StringBuilder is cleared and reused. The base query joins pessoas to
            ' classificacoes, and the identifier is appended below with single quotes doubled.
            BuscaPessoa.Remove(0, BuscaPessoa.Length)
            BuscaPessoa.Append("SELECT pessoas.id, n_identificador,n_provisorio, ultimo_acesso_entrada, provisorio_inicio, ")
            BuscaPessoa.Append("provisorio_fim, classificacoes.descricao as classif ")
            BuscaPessoa.Append("from pessoas, classificacoes ")
            BuscaPessoa.Append("where classificacao_id = classificacoes.id ")


            ' Looks up the main identifier first and falls back to the provisional number only
            ' when nothing matches.
            dtCONSULTA = comando.RetornaTabela(BuscaPessoa.ToString & " AND n_identificador = '" & Replace(matricula, "'", "''") & "'", 0)

            If dtCONSULTA.Rows.Count = 0 Then
                dtCONSULTA = comando.RetornaTabela(BuscaPessoa.ToString & " AND n_provisorio = '" & Replace(matricula, "'", "''") & "'", 0)

                If dtCONSULTA.Rows.Count = 0 Then
                    ' Neither number matched. An event is logged, and naoInseriuCartao sends the
                    ' record to the rejection branch further down.
                    naoInseriuCartao = True

                    Dim horaRegistro As String = ListaOff(i).Hora

                    ' Hora may arrive as HH:mm, so seconds are appended before the fixed Substring
                    ' offsets are used. For example, "08:15" becomes "08:15:00", and the event
                    ' time is Data plus 8 hours, 15 minutes and 0 seconds.
                    If horaRegistro.Length = 5 Then
                        horaRegistro = horaRegistro & ":00"
                    End If

                    Dim DataEvento As Date = ListaOff(i).Data.AddHours(CDbl(horaRegistro.Substring(0, 2))).AddMinutes(CDbl(horaRegistro.Substring(3, 2))).AddSeconds(CDbl(horaRegistro.Substring(6, 2)))

                    ComandoEventos.IncluirRegistro(ListaOff(i).Matricula, minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório") & " " & minhaSESSAO.TraduzPalavra("não encontrado", False, False), DataEvento, ListaOff(i).EquipamentoID)

                Else
                    confirMatricula = True
                End If
            Else
                ' The person was found by the main identifier but still has a provisional number.
                ' With desativarProvisorio on, that number is cleared using an empty value and
                ' midnight dates. Both operands of And are evaluated.
                If Not IsDBNull(dtCONSULTA.Rows(0)("n_provisorio")) And desativarProvisorio Then
                    ComandoPessoa.AlterarNumero(CInt(dtCONSULTA.Rows(0)("id")),
                                TiposNumero.Provisório, "", #12:00:00 AM#, #12:00:00 AM#, False)
                End If
            End If

            ' Resets the structure so no field from the previous record leaks into this one, for
            ' example FuncaoEquipID, which is set only when Funcao is not 255.
            REGISTRO = Nothing

            If Not naoInseriuCartao Then
                ' A cafeteria record inserts nothing new. When the equipment controls the
                ' turnstile, it looks for a pending unconfirmed access just before this time and
                ' confirms it.
                If ListaOff(i).TipoEvento = TiposEventoRegsOffline.Registro_Refeitorio Then
                    If CBool(dtEQUIPAMENTO.Rows(0)("controlar_giro")) Then
                        REGISTRO.Data = ListaOff(i).Data
                        REGISTRO.EquipamentoID = ListaOff(i).EquipamentoID
                        ' Hora holds the number returned by Segundos, so the window below
                        ' subtracts 20 in that same unit.
                        REGISTRO.Hora = Segundos(ListaOff(i).Hora)
                        REGISTRO.PessoaID = CInt(dtCONSULTA.Rows(0)("id"))

                        Select Case ListaOff(i).TipoRegistro
                            Case TiposRegistroAcesso.Entrada
                                REGISTRO.Descricao = minhaSESSAO.TraduzPalavra("Entrada")
                                REGISTRO.TipoAcesso = TiposRegistroAcesso.Entrada
                            Case TiposRegistroAcesso.Saida
                                REGISTRO.Descricao = minhaSESSAO.TraduzPalavra("Saída")
                                REGISTRO.TipoAcesso = TiposRegistroAcesso.Saida
                            Case TiposRegistroAcesso.Nulo
                                REGISTRO.Descricao = minhaSESSAO.TraduzPalavra("Registro")
                                REGISTRO.TipoAcesso = TiposRegistroAcesso.Nulo
                        End Select

                        ' Selects unconfirmed accesses by this person on this equipment and date
                        ' with hora from Hora-20 to Hora. For example, Hora 30600 gives a range of
                        ' 30580 to 30600. Parameters are used here, unlike in the person lookup.
                        BuscaPessoa.Remove(0, BuscaPessoa.Length)
                        BuscaPessoa.Append("select id from eventos_acessos ")
                        BuscaPessoa.Append("where confirmado = @confirmado ")
                        BuscaPessoa.Append("and equipamento_id = @equipamento ")
                        BuscaPessoa.Append("and pessoa_id = @pessoa ")
                        BuscaPessoa.Append("and data = @data ")
                        BuscaPessoa.Append("and hora >= @hora_ini ")
                        BuscaPessoa.Append("and hora <= @hora_fim ")

                        comando.PreparaSelectComando(BuscaPessoa.ToString, 0)
                        comando.Insere_Parametro("@confirmado", False, TiposCampos.LogicoAceitaNulo)
                        comando.Insere_Parametro("@equipamento", REGISTRO.EquipamentoID, TiposCampos.Numero)
                        comando.Insere_Parametro("@pessoa", REGISTRO.PessoaID, TiposCampos.Numero)
                        comando.Insere_Parametro("@data", REGISTRO.Data, TiposCampos.Data)
                        comando.Insere_Parametro("@hora_ini", REGISTRO.Hora - 20, TiposCampos.Numero)
                        comando.Insere_Parametro("@hora_fim", REGISTRO.Hora, TiposCampos.Numero)

                        provisorio = comando.RetornaSelectComando()

                        ' Only the first matching row is used.
                        If provisorio.Rows.Count <> 0 Then
                            REGISTRO.ID = CInt(provisorio.Rows(0)(0))

                            ComandoAcesso.ConfirmarAcesso(REGISTRO.EquipamentoID, True, REGISTRO.Descricao, REGISTRO.TipoAcesso)
                        End If

                        ' provisorio is assigned only inside the controlar_giro branch, so it is
                        ' disposed there.
                        provisorio.Dispose()
                    End If

                Else
                    ' A regular access record is built from the device fields plus the person id
                    ' found above.
                    REGISTRO.Data = ListaOff(i).Data
                    REGISTRO.EquipamentoID = ListaOff(i).EquipamentoID
                    REGISTRO.Hora = Segundos(ListaOff(i).Hora)
                    REGISTRO.Negado = ListaOff(i).Negado
                    REGISTRO.PessoaID = CInt(dtCONSULTA.Rows(0)("id"))
                    REGISTRO.Periferico = ListaOff(i).TipoPeriferico

                    Select Case ListaOff(i).TipoRegistro
                        Case TiposRegistroAcesso.Entrada
                            REGISTRO.Descricao = minhaSESSAO.TraduzPalavra("Entrada")
                            REGISTRO.TipoAcesso = TiposRegistroAcesso.Entrada
                        Case TiposRegistroAcesso.Saida
                            REGISTRO.Descricao = minhaSESSAO.TraduzPalavra("Saída")
                            REGISTRO.TipoAcesso = TiposRegistroAcesso.Saida
                        Case TiposRegistroAcesso.Nulo
                            REGISTRO.Descricao = minhaSESSAO.TraduzPalavra("Registro")
                            REGISTRO.TipoAcesso = TiposRegistroAcesso.Nulo
                    End Select

                    ' A Funcao of 255 marks no function key. Any other value is appended as two
                    ' digits, for example 3 becomes " - F03", and its id is resolved through
                    ' RetornaID.
                    If ListaOff(i).Funcao <> 255 Then
                        REGISTRO.Descricao = REGISTRO.Descricao & " - F" & ListaOff(i).Funcao.ToString("00")
                        REGISTRO.FuncaoEquipID = ComandoFuncao.RetornaID(ListaOff(i).Funcao.ToString)
                    End If

                    REGISTRO.Confirmado = ListaOff(i).Confirmado

                    'Se estiver definido para ignorar as marcações de acesso ou refeitório, verificar se o tipo é correspondente e não fazer a inclusão
                    Dim IncluirRegistro As Boolean = True

                    ' A null ignorar_registro means nothing is skipped. Otherwise only records
                    ' whose direction matches the configured Entrada or Saida are dropped, so Nulo
                    ' records pass this check.
                    If Not IsDBNull(dtEQUIPAMENTO.Rows(0)("ignorar_registro")) Then
                        If ListaOff(i).TipoRegistro = TiposRegistroAcesso.Saida And CByte(dtEQUIPAMENTO.Rows(0)("ignorar_registro")) = Equipamentos.TiposIgnorarRegistro.Saida Then
                            IncluirRegistro = False
                        ElseIf ListaOff(i).TipoRegistro = TiposRegistroAcesso.Entrada And CByte(dtEQUIPAMENTO.Rows(0)("ignorar_registro")) = Equipamentos.TiposIgnorarRegistro.Entrada Then
                            IncluirRegistro = False
                        End If
                    End If

                    ' A record with a Hora that does not parse, or with Date.MinValue, is never
                    ' inserted. It is listed as HoraInvalida only when the caller supplied a
                    ' rejection table.
                    If (Not IsDate(ListaOff(i).Hora)) Or ListaOff(i).Data = Date.MinValue Then
                        If Not dtREJEITADOS Is Nothing Then
                            dtREJEITADOS.IncluirLinha(ListaOff(i).Matricula, CStr(ListaOff(i).Data), ListaOff(i).Hora, ListaOff(i).EquipamentoCodigo, DataTableRejeitados.TiposMotivos.HoraInvalida)
                        End If

                        IncluirRegistro = False

                    End If

                    ' The insertion happens only after both the ignore rule and the date check
                    ' have passed.
                    If IncluirRegistro Then
                        ComandoAcesso.IncluirAcessos(REGISTRO)
                    End If
                End If

            Else
                ' The optional rejection table receives MatriculaNaoEncontrada for records whose
                ' person was not found. Without a table, such records are only logged as events
                ' above.
                If Not dtREJEITADOS Is Nothing Then
                    dtREJEITADOS.IncluirLinha(ListaOff(i).Matricula, CStr(ListaOff(i).Data), ListaOff(i).Hora, ListaOff(i).EquipamentoCodigo, DataTableRejeitados.TiposMotivos.MatriculaNaoEncontrada)
                End If
            End If

            dtCONSULTA.Dispose()
            dtEQUIPAMENTO.Dispose()

        Next

        ' The summary message is raised only when at least one duplicate was skipped.
        If RegistrosDuplicados > 0 Then
            RaiseEvent MensagemEquipamento(RegistrosDuplicados.ToString & " " & minhaSESSAO.TraduzPalavra("registros já foram recebidos em online", False, False))
        End If

    End Sub

    ''' <summary>
    ''' Cancela o processamento de registros off-line em andamento
    ''' </summary>
    Public Sub CancelarProcessaRegistrosOff()
        ' Only sets the flag. The loop sees it at its next iteration, raises Processo(0, 0,
        ' "Cancelado") and exits.
        _cancelarProcessaRegistrosOff = True
    End Sub

#End Region

#Region "Métodos que foram incorporados no Rotinas.vb"

    ''' <summary>
    ''' Envia as configurações do equipamento para o servidor.
    ''' </summary>
    ''' <param name="IDEquipamento">Id do equipamento</param>
    Public Function EnviaConfiguracoes(ByVal IDEquipamento As Integer, Optional ByVal ComunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE

        Dim resp As New stuRESPOSTA_OFFLINE
        Dim DadosEquip As New Equipamentos.stuEQUIPAMENTO
        Dim ComandoEquipamento As New Equipamentos(minhaSESSAO)
        Dim ListaDisp As New ListaEquipamentosDisponiveis(minhaSESSAO)
        Dim Marca As String
        Dim comando As New Consultas(minhaSESSAO)
        Dim DadosModelo As DataTable
        Dim caminho As String = ""
        Dim parametros As String = ""
        Dim indice As Integer

        ' Fills DadosEquip, which drives the routing below and the reconnect in Finally.
        ComandoEquipamento.LocalizarEquipamento(IDEquipamento, DadosEquip)

        ' Online equipment is disconnected before it is configured. The Finally block reconnects
        ' it only when ComunicandoServidor is False.
        If DadosEquip.Online Then
            EnviaComandoDescontectar(IDEquipamento, True)
        End If

        Try
        ' With ComunicandoServidor False and server routing enabled for this equipment, the
        ' request is forwarded to the remote service. Passing True makes this call use the local
        ' brand drivers.
        If ComunicarPeloServidor(DadosEquip) And Not ComunicandoServidor Then
            Try

                Dim objNetTcpBinding As New NetTcpBinding
                ' No transport security and a 3-second open timeout, with unlimited send and
                ' receive times so a long configuration transfer is not cut off.
                objNetTcpBinding.Security.Mode = SecurityMode.None
                objNetTcpBinding.OpenTimeout = New TimeSpan(0, 0, 3)
                objNetTcpBinding.SendTimeout = TimeSpan.MaxValue
                objNetTcpBinding.ReceiveTimeout = TimeSpan.MaxValue

                Dim objNetTcpFactory As New ChannelFactory(Of IWCFServicoOnline)(objNetTcpBinding, "net.tcp://" & ip_servidor & ":" & porta)
                Dim objWCFServicoOnline As IWCFServicoOnline = objNetTcpFactory.CreateChannel
                ' On success the factory is closed. On failure it is aborted and the exception is
                ' rethrown to the outer handlers, which turn it into an error in resp.
                Try
                    resp = objWCFServicoOnline.EnviarConfiguracoes(IDEquipamento)
                    objNetTcpFactory.Close()
                Catch
                    objNetTcpFactory.Abort()
                    Throw
                End Try

            Catch ex As EndpointNotFoundException
                resp.ErroComunicacao = True
                resp.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor")
            Catch ex As Exception
                GravaErro(minhaSESSAO, ex)
                resp.ErroComunicacao = True
                resp.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor")
            End Try

        Else
            ' The brand is upper-cased so the comparisons below ignore case. A brand that matches
            ' none of them leaves resp at its default.
            Marca = ListaDisp.RetornaMarca(DadosEquip.Tipo, False, True).ToUpper

            If Marca = "HENRY" Then

                ' Henry devices are chosen in order: the Primme type, then Epron version 6, then
                ' 7x. The 7x instance is kept and reused across calls, while the others are
                ' created and released each time.
                If DadosEquip.Tipo = TipoHenry.HenryPrimme Then
                    objPRIMME = New HenryPrimmeAcesso(minhaSESSAO)
                    resp = objPRIMME.EnviaConfiguracoes(DadosEquip)
                    objPRIMME = Nothing
                ElseIf DadosEquip.VersaoEpron = 6 Then
                    objHENRY6x = New Henry6x(minhaSESSAO)
                    resp = objHENRY6x.EnviaConfiguracoes(DadosEquip)
                    objHENRY6x = Nothing
                Else
                    If objHENRY7x Is Nothing Then
                        objHENRY7x = New Henry7x(minhaSESSAO)
                    End If
                    resp = objHENRY7x.EnviaConfiguracoes(DadosEquip)
                End If

            ElseIf Marca = "TOPDATA" Then
                objTOPDATA = New Inner(minhaSESSAO)
                resp = objTOPDATA.EnviaConfiguracoes(DadosEquip)
                objTOPDATA = Nothing
            ElseIf Marca = "DIGICON" Then
                ' Digicon devices are chosen by type. A Digicon type other than these three leaves
                ' resp unchanged.
                If DadosEquip.Tipo = enumTIPO_EQUIPAMENTO.MCALAN Then
                    objSECMCANET = New SecMCANet(minhaSESSAO)
                    resp = objSECMCANET.EnviaConfiguracoes(DadosEquip)
                    objSECMCANET = Nothing
                ElseIf DadosEquip.Tipo = TipoEquipamento.mcaNet OrElse DadosEquip.Tipo = TipoEquipamento.mcaNetIDF Then
                    ' An existing online mcaNet instance is reused instead of creating a new one.
                    If objMCANET_ONLINE IsNot Nothing Then
                        objMCANET = objMCANET_ONLINE
                    Else
                        objMCANET = New DigiconMcaNet(minhaSESSAO)
                    End If
                    resp = objMCANET.EnviarConfiguracoes(DadosEquip)
                    objMCANET = Nothing
                End If

            ElseIf Marca = "MODELO" Then
                ' The MODELO brand runs an external program named by equipamentos_modelos. The
                ' system folder is prefixed to it when buscar_diretorio_sistema is set.
                DadosModelo = comando.RetornaTabela("select prg_configuracao, buscar_diretorio_sistema from equipamentos_modelos where id = " & DadosEquip.Tipo.ToString, 0)

                If CBool(DadosModelo.Rows(0)("buscar_diretorio_sistema")) Then
                    caminho = minhaSESSAO.CaminhoApp
                End If

                caminho &= DadosModelo.Rows(0)(0).ToString

                ' The " /N" placeholder becomes the equipment code, for example "cfg.exe /N" with
                ' code 5 becomes "cfg.exe 5".
                If caminho.Contains(" /N") Then
                    caminho = caminho.Replace(" /N", " " & DadosEquip.Codigo)
                End If

                ' Splits just after ".exe". For example, "C:\x\cfg.exe 5" gives caminho
                ' "C:\x\cfg.exe" and parametros " 5", whose leading space separates it from the
                ' quoted path.
                indice = caminho.IndexOf(".exe", StringComparison.CurrentCultureIgnoreCase)

                If indice <> -1 Then
                    indice = indice + 4
                    parametros = caminho.Substring(indice)
                    caminho = caminho.Substring(0, indice).Trim
                End If

                If DadosModelo.Rows.Count <> 0 AndAlso Not IsDBNull(DadosModelo.Rows(0)(0)) Then
                    If System.IO.File.Exists(caminho) = True Then
                        ' The path is quoted so spaces survive, and Wait True blocks until the
                        ' program exits.
                        Shell("""" & caminho & """" & parametros, AppWinStyle.NormalFocus, True)
                    Else
                        resp.ErroComunicacao = True
                        resp.MensagemErro = minhaSESSAO.TraduzPalavra("Arquivo não encontrado") & ": " & caminho
                    End If
                Else
                    resp.ErroComunicacao = True
                    resp.MensagemErro = minhaSESSAO.TraduzPalavra("Falha na configuração do modelo")
                End If

                DadosModelo.Dispose()

            End If
        End If

        Finally
            ' Runs even after an exception. When ComunicandoServidor is False, online equipment is
            ' reconnected and the communicating mark is cleared.
            If Not ComunicandoServidor Then
                If DadosEquip.Online Then
                    EnviaComandoConectar(DadosEquip.ID, True)
                End If

                ComandoEquipamento.MarcaComunicando(IDEquipamento, False)
            End If
        End Try

        Return resp
    End Function

    ''' <summary>
    ''' Faz o recebimento das configurações do equipamento off-line
    ''' </summary>
    ''' <param name="IDEquipamento">Id do equipamento</param>
    ''' <param name="DadosEquip">Dados do equipamento</param>
    Public Function RecebeConfiguracoes(ByVal IDEquipamento As Integer, ByRef DadosEquip As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE

        Dim resp As New stuRESPOSTA_OFFLINE
        Dim ComandoEquipamento As New Equipamentos(minhaSESSAO)
        Dim ListaDisp As New ListaEquipamentosDisponiveis(minhaSESSAO)
        Dim Marca As String

        ComandoEquipamento.LocalizarEquipamento(IDEquipamento, DadosEquip)

        ' If the equipment cannot be marked as communicating, the call returns MSG_JA_COMUNICANDO
        ' without disconnecting or touching the device.
        If Not ComandoEquipamento.MarcaComunicando(IDEquipamento, True) Then
            resp.ErroComunicacao = True
            resp.MensagemErro = MSG_JA_COMUNICANDO
            Return resp
        End If

        ' The Try starts only after the mark succeeds, so the Finally block clears only a mark
        ' this call has set.
        Try
        If DadosEquip.Online Then
            EnviaComandoDescontectar(DadosEquip.ID, True)
        End If

        Marca = ListaDisp.RetornaMarca(DadosEquip.Tipo, False, False).ToUpper

        ' Only Henry and Digicon are handled. Other brands return the default resp with no error
        ' set.
        If Marca = "HENRY" Then

            If DadosEquip.Tipo = TipoHenry.HenryPrimme Then
                objPRIMME = New HenryPrimmeAcesso(minhaSESSAO)
                resp = objPRIMME.RecebeConfiguracoes(DadosEquip)
                objPRIMME = Nothing
            ElseIf DadosEquip.VersaoEpron = 6 Then
                objHENRY6x = New Henry6x(minhaSESSAO)
                resp = objHENRY6x.RecebeConfiguracoes(DadosEquip)
                objHENRY6x = Nothing
            Else
                ' Unlike in EnviaConfiguracoes, the 7x instance here is created fresh and released
                ' after use.
                objHENRY7x = New Henry7x(minhaSESSAO)
                resp = objHENRY7x.RecebeConfiguracoes(DadosEquip)
                objHENRY7x = Nothing
            End If

        ElseIf Marca = "DIGICON" Then
            objSECMCANET = New SecMCANet(minhaSESSAO)
            resp = objSECMCANET.RecebeConfiguracoes(DadosEquip)
            objSECMCANET = Nothing

        End If


        Finally
            ' Reconnects online equipment and clears the communicating mark, whether reading
            ' succeeded or threw.
            If DadosEquip.Online Then
                EnviaComandoConectar(DadosEquip.ID, True)
            End If

            ComandoEquipamento.MarcaComunicando(IDEquipamento, False)
        End Try

        Return resp
    End Function

#End Region

    ''' <summary>
    ''' Each device handler forwards its Mensagem text through MensagemEquipamento, so callers
    ''' subscribe to a single event.
    ''' </summary>
    Private Sub objHENRY7x_Mensagem(ByVal Texto As String) Handles objHENRY7x.Mensagem
        RaiseEvent MensagemEquipamento(Texto)
    End Sub

    Private Sub objTRIXZK_Mensagem(ByVal Texto As String) Handles objTRIXZK.Mensagem
        RaiseEvent MensagemEquipamento(Texto)
    End Sub

    Private Sub objCONTROLID_Mensagem(ByVal Texto As String) Handles objCONTROLID.Mensagem
        RaiseEvent MensagemEquipamento(Texto)
    End Sub

End Class
