' Runs the configured processes for device events and answers online access readings.
' VerificaProcesso runs processes after an access decision, and EstadoSensor runs them when a
' Henry board sensor changes. The Topdata handlers track each equipment's connection, hand over
' offline records and turn each card reading into a response sent back to the device. Henry 7x
' kernel events either collect offline records or start online processing on a new thread.
' lstEQUIPAMENTOS and arrCONFIGS are read by the same position, so a position found in one is used
' directly in the other.
Imports System.Threading
Imports Galnelia.Comum
Imports Galnelia.Comum.Inner

Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline

    ''' <summary>
    ''' Runs the processes tied to an access decision: the person and equipment processes first,
    ''' then those of filters 1 to 5 in that order. A filter is looked up only when its ID is not
    ''' DBNull. When it is not looked up, its structure is left as created, and only process IDs
    ''' greater than zero are run.
    ''' </summary>
    Private Sub VerificaProcesso(ByRef Acesso As stuRESPOSTA_ONLINE, ByVal ProcessoPessoaLiberada As Object,
                                 ByVal ProcessoPessoaNegada As Object, ByVal ProcessoEquipLiberado As Object,
                                 ByVal ProcessoEquipNegado As Object, ByVal PessoaID As Integer,
                                 ByVal Filtro1ID As Object, ByVal Filtro2ID As Object, ByVal Filtro3ID As Object,
                                 ByVal Filtro4ID As Object, ByVal Filtro5ID As Object)
        Dim objPROCESSOS As New Processos(minhaSESSAO)

        Dim objFILTRO1 As New Filtro1(minhaSESSAO)
        Dim flt1 As New Filtro1.stuFILTRO1
        Dim objFILTRO2 As New Filtro2(minhaSESSAO)
        Dim flt2 As New Filtro2.stuFILTRO2
        Dim objFILTRO3 As New Filtro3(minhaSESSAO)
        Dim flt3 As New Filtro3.stuFILTRO3
        Dim objFILTRO4 As New Filtro4(minhaSESSAO)
        Dim flt4 As New Filtro4.stuFILTRO4
        Dim objFILTRO5 As New Filtro5(minhaSESSAO)
        Dim flt5 As New Filtro5.stuFILTRO5

        If Filtro1ID IsNot DBNull.Value Then
            objFILTRO1.LocalizarFiltro1(Filtro1ID, flt1)
        End If
        If Filtro2ID IsNot DBNull.Value Then
            objFILTRO2.LocalizarFiltro2(Filtro2ID, flt2)
        End If
        If Filtro3ID IsNot DBNull.Value Then
            objFILTRO3.LocalizarFiltro3(Filtro3ID, flt3)
        End If
        If Filtro4ID IsNot DBNull.Value Then
            objFILTRO4.LocalizarFiltro4(Filtro4ID, flt4)
        End If
        If Filtro5ID IsNot DBNull.Value Then
            objFILTRO5.LocalizarFiltro5(Filtro5ID, flt5)
        End If

        ' Only Negar takes the denied branch. Every other Liberacao value goes to the released
        ' branch, including partial and automatic release.
        If Acesso.Liberacao = TiposRespostaOnline.Negar Then

            ' These two IDs arrive as Object and are checked only for DBNull, not for being
            ' greater than zero. Any non-null value is passed on to ExecutaProcesso.
            If Not IsDBNull(ProcessoPessoaNegada) Then objPROCESSOS.ExecutaProcesso(ProcessoPessoaNegada, PessoaID, Me)
            If Not IsDBNull(ProcessoEquipNegado) Then objPROCESSOS.ExecutaProcesso(ProcessoEquipNegado, PessoaID, Me)

            If flt1.ProcessoNegadoID > 0 Then
                objPROCESSOS.ExecutaProcesso(flt1.ProcessoNegadoID, PessoaID, Me)
            End If
            If flt2.ProcessoNegadoID > 0 Then
                objPROCESSOS.ExecutaProcesso(flt2.ProcessoNegadoID, PessoaID, Me)
            End If
            If flt3.ProcessoNegadoID > 0 Then
                objPROCESSOS.ExecutaProcesso(flt3.ProcessoNegadoID, PessoaID, Me)
            End If
            If flt4.ProcessoNegadoID > 0 Then
                objPROCESSOS.ExecutaProcesso(flt4.ProcessoNegadoID, PessoaID, Me)
            End If
            If flt5.ProcessoNegadoID > 0 Then
                objPROCESSOS.ExecutaProcesso(flt5.ProcessoNegadoID, PessoaID, Me)
            End If

        Else

            If Not IsDBNull(ProcessoPessoaLiberada) Then objPROCESSOS.ExecutaProcesso(ProcessoPessoaLiberada, PessoaID, Me)
            If Not IsDBNull(ProcessoEquipLiberado) Then objPROCESSOS.ExecutaProcesso(ProcessoEquipLiberado, PessoaID, Me)

            If flt1.ProcessoLiberadoID > 0 Then
                objPROCESSOS.ExecutaProcesso(flt1.ProcessoLiberadoID, PessoaID, Me)
            End If
            If flt2.ProcessoLiberadoID > 0 Then
                objPROCESSOS.ExecutaProcesso(flt2.ProcessoLiberadoID, PessoaID, Me)
            End If
            If flt3.ProcessoLiberadoID > 0 Then
                objPROCESSOS.ExecutaProcesso(flt3.ProcessoLiberadoID, PessoaID, Me)
            End If
            If flt4.ProcessoLiberadoID > 0 Then
                objPROCESSOS.ExecutaProcesso(flt4.ProcessoLiberadoID, PessoaID, Me)
            End If
            If flt5.ProcessoLiberadoID > 0 Then
                objPROCESSOS.ExecutaProcesso(flt5.ProcessoLiberadoID, PessoaID, Me)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Copies the board, sensor number and new state into a sTHREAD_PLACA_HENRY and starts
    ''' EstadoSensor on a new thread. The handler returns at once while the process runs.
    ''' </summary>
    Private Sub mHPlaca_MudouEstadoSensor(Placa As HenryPControladora, NumSensor As Integer, NovoEstado As Boolean)
        Dim sTPH As New sTHREAD_PLACA_HENRY
        sTPH.Placa = Placa
        sTPH.NumeroSensor = NumSensor
        sTPH.Estado = NovoEstado
        Dim thrEVENTO As New Thread(AddressOf EstadoSensor)
        thrEVENTO.Start(sTPH)
    End Sub

    ''' <summary>
    ''' Receives the sTHREAD_PLACA_HENRY built by mHPlaca_MudouEstadoSensor as an Object, since that
    ''' is the thread's start parameter.
    ''' </summary>
    Private Sub EstadoSensor(Parametro As Object)

        Try
            Dim objTH_PH As sTHREAD_PLACA_HENRY = Parametro
            Dim ProcessoID As Integer

            ' Only sensors 1, 2 and 3 are mapped. Any other number leaves ProcessoID at 0, so no
            ' process runs.
            Select Case objTH_PH.NumeroSensor
                Case 1
                    If objTH_PH.Estado Then
                        ProcessoID = objTH_PH.Placa.ConfigPlaca.Sensor1ProcessoAtivar
                    Else
                        ProcessoID = objTH_PH.Placa.ConfigPlaca.Sensor1ProcessoDesativar
                    End If
                Case 2
                    If objTH_PH.Estado Then
                        ProcessoID = objTH_PH.Placa.ConfigPlaca.Sensor2ProcessoAtivar
                    Else
                        ProcessoID = objTH_PH.Placa.ConfigPlaca.Sensor2ProcessoDesativar
                    End If
                Case 3
                    If objTH_PH.Estado Then
                        ProcessoID = objTH_PH.Placa.ConfigPlaca.Sensor3ProcessoAtivar
                    Else
                        ProcessoID = objTH_PH.Placa.ConfigPlaca.Sensor3ProcessoDesativar
                    End If
            End Select

            ' An Integer used as a condition is true when it is nonzero. For example, if
            ' Sensor2ProcessoAtivar is 7 and sensor 2 turns on, process 7 runs. A configured 0 is
            ' skipped.
            If ProcessoID Then
                Dim prcTRATAMENTO_ONLINE As New Processos(minhaSESSAO)
                prcTRATAMENTO_ONLINE.ExecutaProcesso(ProcessoID, Me)
            End If

        Catch ex As Exception
            ' The error is logged and not rethrown, because this code runs on its own thread.
            modPUBLICO.GravaErro(minhaSESSAO, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns at most the last 16 characters of the value, and an empty string for DBNull. For
    ''' example, a 20-character value "12345678901234567890" becomes Substring(4), which is
    ''' "5678901234567890".
    ''' </summary>
    Private Function FormataNFolhaDisplay(ByVal xFolha As Object) As String
        If xFolha Is DBNull.Value Then
            Return ""
        End If
        If xFolha.ToString.Length > 16 Then
            xFolha = xFolha.ToString.Substring(xFolha.ToString.Length - 16)
        End If
        Return xFolha.ToString
    End Function

    ''' <summary>
    ''' Collects the person's access levels that include the given equipment. It checks the main
    ''' level in pessoas.nivel_id and then each extra level in pessoas_niveis. A level is kept only
    ''' if niveis_itens has a row for that level and equipment. A level found in both tables is
    ''' added twice.
    ''' </summary>
    Private Function RetornaListaNiveisPessoaEquipamento(PessoaID As Integer, EquipamentoID As Integer) As List(Of Integer)

        Dim objCONSULTAS As New Consultas(minhaSESSAO)
        Dim lstNIVEIS As New List(Of Integer)

        Using tabNIVELPESSOAS As DataTable = objCONSULTAS.RetornaTabela("select nivel_id from pessoas where id = " & PessoaID.ToString, 0, False)

            If tabNIVELPESSOAS.Rows.Count > 0 AndAlso tabNIVELPESSOAS.Rows(0)("nivel_id") IsNot DBNull.Value Then

                If objCONSULTAS.TemRegistros("select id from niveis_itens where nivel_id = " & tabNIVELPESSOAS.Rows(0)("nivel_id").ToString & " and equipamento_id = " & EquipamentoID.ToString, 0) Then
                    ' The cell value is an Object, and Add converts it to Integer implicitly.
                    lstNIVEIS.Add(tabNIVELPESSOAS.Rows(0)("nivel_id"))
                End If

            End If

        End Using

        Using tabNIVELPESSOAS As DataTable = objCONSULTAS.RetornaTabela("select nivel_id from pessoas_niveis where pessoa_id = " & PessoaID.ToString, 0, False)

            For Each rowNIVEL As DataRow In tabNIVELPESSOAS.Rows
                If objCONSULTAS.TemRegistros("select id from niveis_itens where nivel_id = " & rowNIVEL.Item("nivel_id").ToString & " and equipamento_id = " & EquipamentoID.ToString, 0) Then
                    lstNIVEIS.Add(rowNIVEL.Item("nivel_id"))
                End If
            Next

        End Using

        Return lstNIVEIS

    End Function

    ''' <summary>
    ''' Finds the first equipment whose Codigo matches and whose brand is TOPDATA, and updates its
    ''' Conectado flag. Only the Conectado and Desconectado states change the flag. Other states
    ''' leave it as it was but are still logged below.
    ''' </summary>
    Private Sub objTOPDATA_MudouEstado(ByVal CodigoInner As String, ByVal Estado As Inner.EstadoOnline) Handles objTOPDATA.MudouEstado

        Dim lstInner As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        'Descobrir qual indice tem código!
        Dim intINDICE As Integer
        ' The loop counter is declared outside the loop so its final value can be tested after the
        ' loop ends.
        For intINDICE = 0 To lstEQUIPAMENTOS.Count - 1
            If lstEQUIPAMENTOS.Item(intINDICE).Codigo = CodigoInner Then

                If lstInner.RetornaMarca(lstEQUIPAMENTOS.Item(intINDICE).Tipo, False, False).ToUpper = "TOPDATA" Then

                    Select Case Estado
                        Case EstadoOnline.Desconectado
                            arrCONFIGS(intINDICE).Conectado = False

                        Case EstadoOnline.Conectado
                            arrCONFIGS(intINDICE).Conectado = True

                    End Select

                    Exit For
                End If
            End If
        Next intINDICE

        ' Without an Exit For the loop ends with intINDICE equal to Count, so nothing more happens
        ' when no Topdata equipment matches.
        If intINDICE < lstEQUIPAMENTOS.Count Then

            Dim objPROCESSOS As New Processos(minhaSESSAO)

            ' top_ult_estado_conectado is a single field shared by all equipment, so processes run
            ' only when the flag differs from that field. For example, if the field is False and
            ' the new state is Conectado, ProcessoConectadoID runs. A second Conectado does not
            ' run it again.
            If arrCONFIGS(intINDICE).Conectado = True Then
                If lstEQUIPAMENTOS(intINDICE).ProcessoConectadoID Then
                    If top_ult_estado_conectado = False Then
                        objPROCESSOS.ExecutaProcesso(lstEQUIPAMENTOS(intINDICE).ProcessoConectadoID, Me)
                    End If
                End If
            End If

            If arrCONFIGS(intINDICE).Conectado = False Then
                If lstEQUIPAMENTOS(intINDICE).ProcessoDesconectadoID Then
                    If top_ult_estado_conectado = True Then
                        objPROCESSOS.ExecutaProcesso(lstEQUIPAMENTOS(intINDICE).ProcessoDesconectadoID, Me)
                    End If
                End If
            End If

            'Em cada mudança de estado, salvar o novo status do equipamento
            top_ult_estado_conectado = arrCONFIGS(intINDICE).Conectado

            ' Only the non-working states are written to the log. A connected state is not logged
            ' here.
            If Estado = EstadoOnline.Parado Or Estado = EstadoOnline.Desconectado Or Estado = EstadoOnline.Rejeitado Or Estado = EstadoOnline.Desconhecido Then
                log_comu.SalvarLinha(TipoPacoteRegistro.Evento, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & lstEQUIPAMENTOS.Item(intINDICE).ID.ToString("00000") & " - Status " & Estado.ToString)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Passes the offline records sent by the Topdata component straight to ComunicacaoOffline. The
    ''' second argument is Nothing.
    ''' </summary>
    Private Sub objTOPDATA_ReceberRegistrosOff(RegistrosOff As List(Of Comum.stuDADOSOFFLINE)) Handles objTOPDATA.ReceberRegistrosOff

        Dim objREGISTROOFF As New ComunicacaoOffline(minhaSESSAO)
        objREGISTROOFF.ProcessaRegistrosOffline(RegistrosOff, Nothing)

    End Sub

    ''' <summary>
    ''' Handles one online reading from a Topdata device. It logs the reading, asks
    ''' ProcessaAcessoOnline for a decision, adjusts the response and sends it back through
    ''' objTOPDATA.ResponderOnline.
    ''' </summary>
    Private Sub objTOPDATA_RegistroOnline(ByVal Equipamento As Comum.Equipamentos.stuEQUIPAMENTO, ByVal Cracha As String,
                                          ByVal Tipo As TipoRegistroOnline, ByVal Master As Boolean, ByVal Funcao As Byte,
                                          ByVal GravarGiro As Boolean, ByVal Origem As TipoOrigemDados,
                                          ByVal Periferico As TiposPerifericos, ByVal IgnorarAmbosVisitantes As Boolean) Handles objTOPDATA.RegistroOnline

        Dim FuncionarioVisitante As Boolean
        Dim objPESSOAS As New Pessoas(minhaSESSAO)

        Try

            ' A turnstile-turn notice is only logged and recorded through GravaGiro, then the
            ' method exits without making any access decision.
            If GravarGiro = True Then

                ' Normal maps to a blank, Saida maps to "S", and every other type, queue included,
                ' maps to "E".
                Dim chrGIRO As Char = " "
                Select Case Tipo
                    Case TipoRegistroOnline.Normal : chrGIRO = " "
                    Case TipoRegistroOnline.Saida : chrGIRO = "S"
                    Case Else : chrGIRO = "E"
                End Select

                log_comu.SalvarLinha(TipoPacoteRegistro.Registro, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & Equipamento.ID.ToString("00000") & " " & minhaSESSAO.TraduzPalavra("GIRO", False, False).ToUpper & " " & chrGIRO)

                GravaGiro(Equipamento.ID, chrGIRO, "")

                Exit Sub

            End If

            ' The raw reading is logged before any decision is made.
            log_comu.SalvarLinha(Cracha, Now.Date, Now.ToString("HH:mm:ss"), Equipamento.Codigo, Master, Funcao, False, (Tipo = TipoRegistroOnline.Saida), Not Equipamento.Catraca, Equipamento.ID, 0, Nothing, "")

            'Se o parametro estiver marcado, ignorar se é visitante na entrada ou saída e processar como visitante
            If IgnorarAmbosVisitantes AndAlso Tipo = TipoRegistroOnline.Fila AndAlso objPESSOAS.EhVisitante(Cracha) Then
                ' This applies only to a queue reading from a visitor when IgnorarAmbosVisitantes
                ' is set. The side the reading came from sets the direction. Any other origin
                ' leaves the type as Fila.
                If Origem = TipoOrigemDados.Entrada Then
                    Tipo = TipoRegistroOnline.Entrada
                ElseIf Origem = TipoOrigemDados.Saida Then
                    Tipo = TipoRegistroOnline.Saida
                End If
            End If

            Dim stuRESPOSTA As stuRESPOSTA_ONLINE = ProcessaAcessoOnline(Cracha, Equipamento.ID, (Tipo = TipoRegistroOnline.Saida), Funcao, Master, Nothing, Periferico, False, False)
            ' A TempoMensagem left at its default value is replaced by 3.
            If stuRESPOSTA.TempoMensagem = Nothing Then stuRESPOSTA.TempoMensagem = 3

            ' The flag is set only when urn control is on, the person is a visitor, the release is
            ' automatic and the reading came from the exit side. It is passed on to
            ' ResponderOnline.
            If Equipamento.ControlarUrna = True And stuRESPOSTA.EhVisitante = True And stuRESPOSTA.Liberacao = TiposRespostaOnline.LiberarAutomatico And Origem = TipoOrigemDados.Saida Then
                FuncionarioVisitante = True
            End If

            ' A queue reading never gets a full release. Any result other than Negar becomes
            ' LiberacaoParcial.
            If Tipo = TipoRegistroOnline.Fila And stuRESPOSTA.Liberacao <> TiposRespostaOnline.Negar Then
                stuRESPOSTA.Liberacao = TiposRespostaOnline.LiberacaoParcial
            End If

            log_comu.SalvarLinha(TipoPacoteRegistro.Fila, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & Equipamento.ID.ToString("00000") & " " & stuRESPOSTA.Mensagem & " " & stuRESPOSTA.TempoMensagem)

            ' The third argument is True for every Funcao except 255.
            objTOPDATA.ResponderOnline(Equipamento, stuRESPOSTA, (Funcao <> 255), FuncionarioVisitante)

        Catch ex As Exception
            ' Any failure is reported through GerouException and then the online service is
            ' restarted.
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()

        End Try

    End Sub

#Region " Evento OnExistRegOff "

    ''' <summary>
    ''' Only flags the equipment for offline collection and logs it. RetornaPosicaoIndiceKernel maps
    ''' the kernel thread index and relay number to the position shared by arrCONFIGS and
    ''' lstEQUIPAMENTOS.
    ''' </summary>
    Private Sub mKernel_OnExistOff(ByVal pThreadIndex As Integer, ByVal pCount As Integer, ByVal pNumRel As Byte)

        Dim intINDICE As Integer = RetornaPosicaoIndiceKernel(pThreadIndex, pNumRel)
        arrCONFIGS(intINDICE).ColetarRegsOffline = True
        log_comu.SalvarLinha(TipoPacoteRegistro.Evento, minhaSESSAO.TraduzPalavra("Existem Registros Offline", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & lstEQUIPAMENTOS.Item(intINDICE).ID.ToString("00000") & " - KIndex:" & pThreadIndex.ToString("000"))

    End Sub

    ''' <summary>
    ''' Receives the equipment position as an Object, the form of a thread start parameter. It
    ''' collects and processes the offline records, then calls Iniciar for the same equipment to
    ''' resume online collection.
    ''' </summary>
    Private Sub ProcessaRegistroOff(ByVal objINDICE As Object)

        Try

            Dim intREL As Integer = 0
            Dim objH7x As New Henry7x(minhaSESSAO)
            Dim objREGISTROOFF As New ComunicacaoOffline(minhaSESSAO)
            Dim intINDICE As Integer = objINDICE

            Dim intTH As Integer = arrCONFIGS(intINDICE).H7xIndice
            log_comu.SalvarLinha(TipoPacoteRegistro.Evento, minhaSESSAO.TraduzPalavra("Coletar Registros Offline", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & lstEQUIPAMENTOS.Item(intINDICE).ID.ToString("00000") & " - KIndex:" & intTH.ToString("000"))

            'Verifica se a comunicação é Serial ou TCP/IP
            If arrCONFIGS(intINDICE).H7xConfig.Serial485 Then

                'SERIAL, não adianta tirar do Online, pois as coletas só acontecem após a entrada dos cartões, através do OnRegistro

            Else

                ' For TCP/IP the code waits one second and then stops online communication for
                ' this equipment. It then tells ComunicacaoOffline not to change the online side,
                ' and only after that collects through Henry7x.
                Thread.Sleep(1000)

                Finalizar(lstEQUIPAMENTOS.Item(intINDICE).ID)
                objREGISTROOFF.NaoAlterarComunicacaoOnline(True) 'Deve estar desconectando do Online, para conectar no Offline...

                Dim stuRESPOSTA As stuRESPOSTA_OFFLINE = objH7x.RecebeRegistrosOffline(lstEQUIPAMENTOS.Item(intINDICE), False)

                ' A communication error is only logged. Processing continues, so any records
                ' already listed are still handled and online collection is restarted.
                If stuRESPOSTA.ErroComunicacao = True Then

                    log_comu.SalvarLinha(TipoPacoteRegistro.Evento, minhaSESSAO.TraduzPalavra("Houve um erro na coleta de registros", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & lstEQUIPAMENTOS.Item(intINDICE).ID.ToString("00000") & " - " & stuRESPOSTA.MensagemErro)

                End If

            End If

            ' Records found in Henry7x's list are processed and then cleared. This happens on the
            ' serial path as well, where no collection call is made here.
            Dim intQTD As Integer = objH7x.RetornaListaDadosOffline.Count

            If intQTD > 0 Then

                log_comu.SalvarLinha(TipoPacoteRegistro.Evento, minhaSESSAO.TraduzPalavra("Coletados", False, False) & " " & intQTD.ToString & " " & minhaSESSAO.TraduzPalavra("registros", False, False).ToLower & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & lstEQUIPAMENTOS.Item(intINDICE).ID.ToString("00000"))
                objREGISTROOFF.ProcessaRegistrosOffline(objH7x.RetornaListaDadosOffline, Nothing)
                objH7x.ApagaListaDadosOffline()

            End If

            ' The Henry7x instance is released before online collection is restarted.
            objH7x = Nothing

            'Volta a Coletar Registros Online

            Iniciar(lstEQUIPAMENTOS(intINDICE).ID)

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try

    End Sub

#End Region

#Region " Evento OnRegistro "

    ''' <summary>
    ''' Finds the configuration whose H7xIndice matches the kernel thread index, and throws if there
    ''' is none. ProcessaOnline7x is then started on a new thread with the kernel thread index
    ''' itself, not the position found.
    ''' </summary>
    Private Sub mKernel_OnRegistro(ByVal pThreadIndex As Integer)

        Try
            Dim thrINDICES As Threading.Thread
            Dim intINDICE As Integer

            'Descobrir qual indice tem CODIGO!
            For intINDICE = 0 To arrCONFIGS.Length - 1
                If arrCONFIGS(intINDICE).H7xIndice = pThreadIndex Then Exit For
            Next intINDICE

            ' If no configuration matches, the loop ends with intINDICE equal to Length, which
            ' this test detects.
            If intINDICE >= arrCONFIGS.Length Then
                Throw New Exception("KernelThreadIndex " & minhaSESSAO.TraduzPalavra("não encontrado", False, False).ToLower)
            End If

            thrINDICES = New Threading.Thread(AddressOf ProcessaOnline7x)
            thrINDICES.Start(pThreadIndex)

        Catch ex As Exception
            ' Like the other kernel and Topdata handlers, a failure here raises GerouException and
            ' then restarts the online service.
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try

    End Sub

#End Region

End Class
