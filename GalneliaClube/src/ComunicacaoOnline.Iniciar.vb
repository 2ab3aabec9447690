Imports System.ServiceModel
Imports Galnelia.Comum

Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline

    ''' <summary>Next free index of a 7x controller in the kernel.</summary>
    Private mProximoIndiceKernel As Integer

    ''' <summary>
    ''' IDEquipamento 0 starts the server: loads the online equipments (equipamentos.on_line) and the display
    ''' messages (configs MSG_*), puts every equipment on line, creates the relay/sensor boards of the special-equipment
    ''' register (Placas), starts the timers and opens the WCF service on the address of RetornaIPePortaServidorOnline.
    ''' Any other value starts that equipment again (after Finalizar of it). False when the start failed; the error
    ''' goes to GerouException.
    ''' </summary>
    Public Function Iniciar(ByVal IDEquipamento As Integer) As Boolean
        Dim objEQUIPAMENTOS As New Equipamentos(minhaSESSAO)
        Dim equipamento As New Equipamentos.stuEQUIPAMENTO

        Try
            ' A non-zero id restarts one device and leaves the kernel, the brand objects, the
            ' timers and the service host as they are, so it relies on an earlier call with 0
            ' having created them.
            If IDEquipamento <> 0 Then
                ' When the lookup fails, the method returns False before lstEQUIPAMENTOS or
                ' arrCONFIGS is touched.
                If Not objEQUIPAMENTOS.LocalizarEquipamento(IDEquipamento, equipamento) Then Return False
                ' An id already in the list keeps its position, so the index pairing between
                ' lstEQUIPAMENTOS and arrCONFIGS that GravaGiro and the timers rely on still
                ' holds.
                Dim indice As Integer = lstEQUIPAMENTOS.FindIndex(Function(e) e.ID = IDEquipamento)
                If indice = -1 Then
                    lstEQUIPAMENTOS.Add(equipamento)
                    indice = lstEQUIPAMENTOS.Count - 1
                    ' A new device is appended and arrCONFIGS is grown to the same upper bound.
                    ' For example, with 4 devices the new one gets index 4 and arrCONFIGS goes
                    ' from bound 3 to bound 4, keeping the existing entries.
                    ReDim Preserve arrCONFIGS(indice)
                Else
                    lstEQUIPAMENTOS(indice) = equipamento
                End If
                ' IniciarEquipamento replaces the whole state entry at this index. A restart
                ' therefore clears NumTesteReconexao and any pending AcessoGiro, and a 7x device
                ' takes a fresh kernel index.
                IniciarEquipamento(indice)
                Return True
            End If

            Dim objCONSULTAS As New Consultas(minhaSESSAO)
            ' The display messages are read only on a full start, so restarting a single device
            ' does not refresh them.
            dtMSG_ONLINE = objCONSULTAS.RetornaTabela("select nome, valor from configs where nome like 'MSG_%'")

            ' The list is rebuilt from scratch in id order, and arrCONFIGS is then sized to match
            ' it one slot per device.
            lstEQUIPAMENTOS.Clear()
            Using dt As DataTable = objCONSULTAS.RetornaTabela("select id from equipamentos where on_line = " & objCONSULTAS.BooleanSQL(True) & " order by id")
                For Each linha As DataRow In dt.Rows
                    objEQUIPAMENTOS.LocalizarEquipamento(CInt(linha("id")), equipamento)
                    lstEQUIPAMENTOS.Add(equipamento)
                Next
            End Using
            ' The upper bound is Count - 1, so with no online devices the bound is -1 and the
            ' array is empty.
            arrCONFIGS = New stuCONFIG_EQUIPS(lstEQUIPAMENTOS.Count - 1) {}

            ' The kernel and its handlers must exist before the device loop, because
            ' IniciarEquipamento calls mKernel.Conecta for each 7x device.
            mKernel = New Kernel7x.Alternativo
            AddHandler mKernel.OnRegistro, AddressOf mKernel_OnRegistro
            AddHandler mKernel.OnStatus, AddressOf mKernel_OnStatus
            AddHandler mKernel.OnExistOff, AddressOf mKernel_OnExistOff
            objTOPDATA = New Inner(minhaSESSAO)
            objMCANET = New DigiconMcaNet(minhaSESSAO)
            objTRIX = New TrixXTM(minhaSESSAO)
            objSECBIO = New BiometriaGalnelia(minhaSESSAO)
            objPROVEU = New ProveuAcesso(minhaSESSAO)
            objCQSTCA = New CqsTca(minhaSESSAO)
            ' The per-brand lists are replaced on every full start, so device objects added by an
            ' earlier start are no longer held here.
            objPRIMME = New List(Of HenryPrimmeAcesso)
            objHENRY6x = New List(Of Henry6x)
            objSECMCANET = New List(Of SecMCANet)
            objTEC = New List(Of TecnibraTCAIHM)
            objIR = New List(Of IRHandKey)
            objMAXTEL = New List(Of MaxtelUTRM)
            objVETRONIC = New List(Of Vetronic)
            objDIMEP = New List(Of Dimep)
            objTRIXZK = New List(Of TrixZK)
            objEQUIP_ONLINE = New Dictionary(Of Integer, IEquipamentoOnline)

            ' Position i in lstEQUIPAMENTOS is the same i in arrCONFIGS, which IniciarEquipamento
            ' fills.
            For i As Integer = 0 To lstEQUIPAMENTOS.Count - 1
                IniciarEquipamento(i)
            Next
            Placas()

            ' The timers start only after the device loop. IniciarEquipamento is what sets the
            ' bioOnline flags that decide whether tmrDIGITAIS is created. Intervals: connection
            ' test every 30 s, offline collection every 60 s, template loading every 10 s.
            tmrTESTA_CONEXAO = New Timers.Timer(30000)
            tmrTESTA_CONEXAO.Start()
            tmrREGS_OFF = New Timers.Timer(60000)
            tmrREGS_OFF.Start()
            ' The flags are only ever set to True in the code shown, so one device with online
            ' biometry is enough to start template loading.
            If bioOnlineHenry7x OrElse bioOnlineTecnibraIHM OrElse bioOnlineProveu Then
                tmrDIGITAIS = New Timers.Timer(10000)
                tmrDIGITAIS.Start()
            End If

            Dim ip As String = "", porta As String = ""
            Comum.modPUBLICO.RetornaIPePortaServidorOnline(ip, porta, minhaSESSAO)
            ' Buffer and message limits are both 1048576 bytes (1 MiB), with no transport
            ' security.
            Dim tcp As New NetTcpBinding(SecurityMode.None)
            tcp.MaxBufferSize = 1048576
            tcp.MaxReceivedMessageSize = 1048576
            ' This object is hosted as the single service instance, so client calls work on the
            ' same device lists and state arrays as the timers.
            mSERVICE_HOST = New ServiceHost(Me)
            mSERVICE_HOST.AddServiceEndpoint(GetType(IWCFServicoOnline), tcp, "net.tcp://" & ip & ":" & porta)
            mSERVICE_HOST.Open()

            ' The active flag is saved only after the host opens. Any earlier failure goes to the
            ' Catch and returns False without saving it.
            minhaSESSAO.SalvarConfig("ServidorOnline_Ativo", "True")
            Return True

        Catch ex As Exception
            ' Objects and timers created before the failure are not undone here.
            RaiseEvent GerouException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Puts the equipment at this position of lstEQUIPAMENTOS on line through the device object of its brand, with
    ''' its handlers joined before it reports its state. A 7x controller gets its index in the kernel; an equipment
    ''' under a controller (controlador_id) is reached through the controller.
    ''' </summary>
    Private Sub IniciarEquipamento(ByVal Indice As Integer)
        Dim equipamento As Equipamentos.stuEQUIPAMENTO = lstEQUIPAMENTOS(Indice)
        ' H7xIndice -1 marks a non-7x device, so tmrTESTA_CONEXAO skips it. UltimoAcesso = Now
        ' makes tmrREGS_OFF wait more than 3 minutes before collecting offline records from this
        ' device.
        arrCONFIGS(Indice) = New stuCONFIG_EQUIPS With {.H7xIndice = -1, .TentouConectar = True, .UltimoAcesso = Now}
        ' A device under a controller keeps its state entry but opens no connection of its own.
        If equipamento.ControladorID <> 0 Then Exit Sub

        ' The brand text is upper-cased before matching. A brand not listed below leaves the
        ' device without a connection.
        Select Case New ListaEquipamentosDisponiveis(minhaSESSAO).RetornaMarca(equipamento.Tipo).ToUpper
            Case "HENRY"
                ' The Primme type is tested before the EPROM version, so a Primme device never
                ' takes the 6x or 7x path.
                If equipamento.Tipo = TipoHenry.HenryPrimme Then
                    Dim primme As New HenryPrimmeAcesso(minhaSESSAO)
                    AddHandler primme.RegistroOnline, AddressOf objPRIMME_RegistroOnline
                    AddHandler primme.MudouEstadoOnline, AddressOf objPRIMME_MudouEstadoOnline
                    AddHandler primme.GerouException, AddressOf objPRIMME_GerouException
                    AddHandler primme.ExistemRegistrosOffline, AddressOf objPRIMME_ExistemRegistrosOffline
                    AddHandler primme.EventoOnline, AddressOf objPRIMME_EventoOnline
                    objPRIMME.Add(primme)
                    primme.IniciarOnline(equipamento)
                ElseIf equipamento.VersaoEpron = 6 Then
                    Dim henry6x As New Henry6x(minhaSESSAO)
                    AddHandler henry6x.ExistemRegistrosOff, AddressOf objHENRY6x_ExistemRegistrosOff
                    AddHandler henry6x.MudouEstado, AddressOf objHENRY6x_MudouEstado
                    AddHandler henry6x.RegistroOnline, AddressOf objHENRY6x_RegistroOnline
                    AddHandler henry6x.GirouBraco, AddressOf objHENRY6x_GirouBraco
                    objHENRY6x.Add(henry6x)
                    henry6x.IniciarOnline(equipamento)
                ElseIf equipamento.VersaoEpron = 7 Then
                    arrCONFIGS(Indice).H7xConfig = New Henry7x(minhaSESSAO).RetornaConfigEquipamento(equipamento.Config)
                    ' Kernel indices come from a counter that only grows. For example, the first
                    ' two 7x devices get 0 and 1, and restarting the first one gives it 2.
                    arrCONFIGS(Indice).H7xIndice = mProximoIndiceKernel
                    mProximoIndiceKernel += 1
                    mKernel.Conecta(arrCONFIGS(Indice).H7xIndice, equipamento.ID)
                    ' Conectado is set to True as soon as Conecta returns, before any status from
                    ' the device arrives.
                    arrCONFIGS(Indice).Conectado = True
                    If arrCONFIGS(Indice).H7xConfig.BiometriaOnline Then bioOnlineHenry7x = True
                End If
            Case "TOPDATA"
                objTOPDATA.IniciarOnline(equipamento)
            Case "DIGICON"
                ' Only MCALAN devices get an object of their own. Every other Digicon device
                ' shares objMCANET.
                If equipamento.Tipo = enumTIPO_EQUIPAMENTO.MCALAN Then
                    Dim mcanet As New SecMCANet(minhaSESSAO)
                    AddHandler mcanet.GerouException, AddressOf objSECMCANET_GerouException
                    AddHandler mcanet.RegistroOnline, AddressOf objSECMCANET_RegistroOnline
                    AddHandler mcanet.SensorGiroCatraca, AddressOf objSECMCANET_SensorGiroCatraca
                    AddHandler mcanet.MudouEstadoOnline, AddressOf objSECMCANET_MudouEstadoOnline
                    AddHandler mcanet.ReceberRegistrosOff, AddressOf objSECMCANET_ReceberRegistrosOff
                    AddHandler mcanet.LogComunicacao, AddressOf objSECMCANET_LogComunicacao
                    objSECMCANET.Add(mcanet)
                    mcanet.IniciarOnline(equipamento)
                Else
                    objMCANET.IniciarOnline(equipamento)
                End If
            Case "TECNIBRA"
                Dim tecnibra As New TecnibraTCAIHM(minhaSESSAO)
                ' The device is passed in first; its biometry setting is read from
                ' ParametrosConfiguracao only after that. The first Tecnibra added becomes
                ' objTEC(0), the only IHM that ProcuraPessoaTemplate uses for matching.
                tecnibra.InformaEquipamento(equipamento)
                AddHandler tecnibra.Girou, AddressOf objTEC_Girou
                AddHandler tecnibra.DepositouCartao, AddressOf objTEC_DepositouCartao
                AddHandler tecnibra.Erro, AddressOf objTEC_Erro
                AddHandler tecnibra.MudouEstadoComunicacao, AddressOf objTEC_MudouEstadoComunicacao
                AddHandler tecnibra.HouveReconexao, AddressOf objTEC_HouveReconexao
                objTEC.Add(tecnibra)
                If tecnibra.ParametrosConfiguracao.BiometriaOnline <> TecnibraTCAIHM.tBiometriaOnline.boNENHUM Then bioOnlineTecnibraIHM = True
                tecnibra.Conectar()
            Case "TRIX", "CONTROL ID"
                ' The TRIX type shares objTRIX. Any other device of these two brands gets its own
                ' TrixZK.
                If equipamento.Tipo = enumTIPO_EQUIPAMENTO.TRIX Then
                    objTRIX.IniciarOnline(equipamento)
                Else
                    Dim trixZK As New TrixZK(minhaSESSAO)
                    AddHandler trixZK.ReportarEventoOnline, AddressOf ObjTrixZK_ReportarEventoOnline
                    AddHandler trixZK.MudouEstadoConexao, AddressOf ObjTrixZK_MudouEstadoConexao
                    objTRIXZK.Add(trixZK)
                    trixZK.IniciarOnline(equipamento)
                End If
            Case "IR/SCHLAGE"
                Dim handKey As New IRHandKey(minhaSESSAO)
                AddHandler handKey.RegistroOn, AddressOf objIR_RegistroOn
                objIR.Add(handKey)
                handKey.IniciarOnline(equipamento)
            Case "MAXTEL"
                Dim maxtel As New MaxtelUTRM(minhaSESSAO)
                AddHandler maxtel.RegistroOn, AddressOf objMAXTEL_RegistroOn
                objMAXTEL.Add(maxtel)
                maxtel.IniciarOnline(equipamento)
            Case "PROVEU"
                ' Any Proveu device turns on template loading, with no check of its settings.
                bioOnlineProveu = True
                objPROVEU.IniciarOnline(equipamento)
            Case "GALNELIA"
                objSECBIO.IniciarOnline(equipamento)
            Case "CQS"
                objCQSTCA.IniciarOnline(equipamento)
            Case "VETRONIC"
                Dim vetronic As New Vetronic(minhaSESSAO)
                AddHandler vetronic.RegistroOnline, AddressOf objVETRONIC_RegistroOnline
                AddHandler vetronic.GirouBraco, AddressOf objVETRONIC_GirouBraco
                AddHandler vetronic.MudouEstado, AddressOf objVETRONIC_MudouEstado
                AddHandler vetronic.RecebeuRegistrosOffline, AddressOf objVETRONIC_ReceberRegistrosOffline
                objVETRONIC.Add(vetronic)
                vetronic.IniciarOnline(equipamento)
            Case "DIMEP"
                Dim dimep As New Dimep(minhaSESSAO)
                AddHandler dimep.RegistroOnline, AddressOf objDIMEP_RegistroOnline
                AddHandler dimep.MudouEstado, AddressOf objDIMEP_MudouEstado
                objDIMEP.Add(dimep)
                dimep.IniciarOnline(equipamento)
        End Select
    End Sub

    ''' <summary>
    ''' The boards of the special-equipment register (equipamentos_especiais): tipo 1 a MIO board (mMIOSeries), any
    ''' other a Henry board (mHPlaca), each with the processes of its sensors (columns sensorN_processo_ativar/desativar
    ''' into the fields SensorNProcessoAtivar/Desativar of its ConfigPlaca), its relays fired by its id and its sensor
    ''' changes joined to their handlers.
    ''' </summary>
    Private Sub Placas()
        Dim henry As New List(Of HenryPControladora), mio As New List(Of CommboxMIO)
        ' Each call rebuilds both board arrays from the whole register, replacing the boards held
        ' before.
        Using dt As DataTable = New Consultas(minhaSESSAO).RetornaTabela("select * from equipamentos_especiais order by id", 0, False)
            For Each linha As DataRow In dt.Rows
                Dim id As Integer = CInt(linha("id"))
                ' tipo is compared as text, so a stored value of 1 selects a MIO board whatever
                ' the column's numeric type.
                If linha("tipo").ToString = "1" Then
                    Dim placa As New CommboxMIO(minhaSESSAO) With {.ConfigPlaca = ConfigDaPlaca(Of CommboxMIO.stuConfiguracoes)(linha),
                        .DadosEquipamento = New CommboxMIO.stuDadosEquipamento With {.ID = id, .IDEquipEspecial = id}}
                    AddHandler placa.MudouEstadoSensor, AddressOf mMIOSeries_MudouEstadoSensor
                    mio.Add(placa)
                Else
                    Dim placa As New HenryPControladora With {.IDEquipEspecial = id, .ConfigPlaca = ConfigDaPlaca(Of HenryPControladora.stuConfigPlaca)(linha)}
                    AddHandler placa.MudouEstadoSensor, AddressOf mHPlaca_MudouEstadoSensor
                    henry.Add(placa)
                End If
            Next
        End Using
        mHPlaca = henry.ToArray
        mMIOSeries = mio.ToArray
    End Sub

    ''' <summary>A board's settings from its register row: each column sensorN_processo_x sets the field SensorNProcessoX (empty: 0).</summary>
    Private Shared Function ConfigDaPlaca(Of T As Structure)(ByVal Linha As DataRow) As T
        ' A ValueType, not an Object: Visual Basic passes on a copy of a structure held in an Object, and would set the copy.
        Dim config As ValueType = New T
        For Each coluna As DataColumn In Linha.Table.Columns
            ' Underscores are removed and letter case is ignored, so sensor1_processo_ativar
            ' matches a field named Sensor1ProcessoAtivar. Columns with no matching public field
            ' are skipped.
            Dim campo As Reflection.FieldInfo = GetType(T).GetField(coluna.ColumnName.Replace("_", ""), Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
            ' A null value leaves the field at its default. Each matched value is converted with
            ' CInt and passed as an Integer.
            If campo IsNot Nothing AndAlso Not IsDBNull(Linha(coluna)) Then campo.SetValue(config, CInt(Linha(coluna)))
        Next
        ' The boxed copy that SetValue changed is unboxed back into T.
        Return DirectCast(config, T)
    End Function

    ''' <summary>
    ''' Runs on its own thread after a 7x turnstile was released by hand for Tempo seconds: when the time is over,
    ''' the arm goes back to the mode of the equipment's settings.
    ''' </summary>
    Private Sub ControlarTrava(ByVal Indice As Integer, ByVal Tempo As Byte)
        ' Tempo is a Byte, so the wait is at most 255 s (255000 ms). The thread is blocked for the
        ' whole wait.
        Threading.Thread.Sleep(Tempo * 1000)
        RetornaEstadoBracoHenry7x(Indice)
    End Sub

    ''' <summary>Collects and imports the records a V4 scanner kept offline (objINDICE: its position in lstEQUIPAMENTOS).</summary>
    Private Sub ProcessaRegistroOffScaV4(ByVal objINDICE As Object)
        Try
            ' objINDICE is the index n that tmrREGS_OFF passed to Thread.Start.
            Dim equipamento As Equipamentos.stuEQUIPAMENTO = lstEQUIPAMENTOS(CInt(objINDICE))
            log_comu.SalvarLinha(TipoPacoteRegistro.Evento, minhaSESSAO.TraduzPalavra("Coletar Registros Offline", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & equipamento.ID.ToString("00000"))
            ' tmrREGS_OFF cleared ColetarRegsOffline before starting this thread. Nothing here
            ' sets it again, whether the collection succeeds or fails.
            Dim resposta As stuRESPOSTA_OFFLINE = New ComunicacaoOffline(minhaSESSAO).RecebeRegistros(equipamento.ID, Nothing, True)
            If resposta.ErroComunicacao Then
                log_comu.SalvarLinha(TipoPacoteRegistro.Evento, minhaSESSAO.TraduzPalavra("Houve um erro na coleta de registros", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & equipamento.ID.ToString("00000") & " - " & resposta.MensagemErro)
            End If
        Catch ex As Exception
            ' Errors are only reported here. Unlike the template loaders and GravaGiro, this
            ' method does not restart the online service.
            RaiseEvent GerouException(ex)
        End Try
    End Sub

    ''' <summary>The reduced access control (levels give schedules, no routes): nothing in the program turns it on.</summary>
    Private Const UsaMiniAcesso As Boolean = False

End Class
