' Handles events raised by access-control equipment for the online service: an access request is
' logged, judged by ProcessaAcessoOnline, answered back to the device that sent it and logged
' again with the outcome. Connection changes are logged and copied into the arrCONFIGS entry at
' the same position as the equipment in lstEQUIPAMENTOS, and they may start the process configured
' for connecting or disconnecting. Trix and Control iD events skip the online decision and are
' handed to offline record processing instead. Arm rotations are recorded through GravaGiro. The
' structures hold per-equipment runtime state, Henry board sensor data and the data passed to
' online registration handlers.
Option Strict Off

Imports System.ServiceModel
Imports Galnelia.Comum
Imports Galnelia.Comum.Henry7x
Imports Galnelia.Comum.ScannersDigitais

Partial Public Class ComunicacaoOnline
    Implements Galnelia.Comum.IWCFServicoOnline

    Public Delegate Sub GerouExceptionEventHandler(ByVal ex As Exception)

    Private Structure stuCTRL_SENHA
        Dim IDEquipamento As Integer
        Dim IDPessoa As Integer
        Dim Senha As String
    End Structure

#Region "Equipamentos"

#Region "Dimep"
    ''' <summary>
    ''' Handles a Dimep access request. The raw reading is logged first, so it is kept even if the
    ''' decision or the reply fails. The answer then goes to the Dimep object whose EquipamentoId
    ''' matches.
    ''' </summary>
    Private Sub objDIMEP_RegistroOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal dadosAcesso As Dimep.DadosAcesso)
        Dim I As Integer
        Dim Log As String
        Dim RESULTADO_ONLINE As stuRESPOSTA_ONLINE

        RESULTADO_ONLINE = New stuRESPOSTA_ONLINE()

        log_comu.SalvarLinha(dadosAcesso.NIdentificador, dadosAcesso.DataHora.Date, dadosAcesso.DataHora.ToString("HH:mm:ss"), Equipamento.Codigo, False, 255, False, dadosAcesso.Saida, Not Equipamento.Catraca, Equipamento.ID, 0, dadosAcesso.Periferico, "0")
        RESULTADO_ONLINE = ProcessaAcessoOnline(dadosAcesso.NIdentificador, Equipamento.ID, dadosAcesso.Saida, 255, False, Nothing, dadosAcesso.Periferico, False, False)

        For I = 0 To objDIMEP.Count - 1
            If objDIMEP.Item(I).EquipamentoId = Equipamento.ID Then Exit For
        Next

        If I < objDIMEP.Count Then objDIMEP.Item(I).ResponderAcesso(RESULTADO_ONLINE)
        ' The 3-second default is applied after ResponderAcesso, so here it only changes the log
        ' text, not what the device received.
        If RESULTADO_ONLINE.TempoMensagem = 0 Then RESULTADO_ONLINE.TempoMensagem = 3
        Log = String.Format(minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & Equipamento.ID & " " & RESULTADO_ONLINE.Mensagem & " " & RESULTADO_ONLINE.TempoMensagem, {})

        log_comu.SalvarLinha(TipoPacoteRegistro.Coment, Log)
    End Sub

    Private Sub objDIMEP_MudouEstado(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal conectado As Boolean)
        Dim I As Integer

        log_comu.SalvarLinha(TipoPacoteRegistro.Status, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & Equipamento.ID & " - Status: " & minhaSESSAO.TraduzPalavra(IIf(conectado, "Conectado", "Desconectado"), False, False))

        For I = 0 To lstEQUIPAMENTOS.Count - 1
            If lstEQUIPAMENTOS.Item(I).ID = Equipamento.ID Then Exit For
        Next

        If I >= Me.arrCONFIGS.Length Then Exit Sub

        arrCONFIGS(I).Conectado = conectado

        ' At most one process runs per change: the connected one when connecting, the disconnected
        ' one when disconnecting, and none when the configured ID is 0.
        Dim objProcessos As Processos = New Processos(minhaSESSAO)
        If conectado AndAlso lstEQUIPAMENTOS(I).ProcessoConectadoID <> 0 Then
            objProcessos.ExecutaProcesso(lstEQUIPAMENTOS.Item(I).ProcessoConectadoID, Me)
        ElseIf Not conectado AndAlso lstEQUIPAMENTOS(I).ProcessoDesconectadoID <> 0 Then
            objProcessos.ExecutaProcesso(lstEQUIPAMENTOS.Item(I).ProcessoDesconectadoID, Me)
        End If
    End Sub

#End Region

#Region "Trix e Control iD"
    ''' <summary>
    ''' The single event is wrapped in a one-item list so it reuses the batch path of
    ''' ComunicacaoOffline rather than the online decision in ProcessaAcessoOnline.
    ''' </summary>
    Private Sub ObjTrixZK_ReportarEventoOnline(ByVal dadosAcesso As stuDADOSOFFLINE)
        Dim lst As List(Of stuDADOSOFFLINE)

        lst = New List(Of stuDADOSOFFLINE)
        lst.Add(dadosAcesso)

        Dim ComunicaoOffline As New ComunicacaoOffline(minhaSESSAO)
        ComunicaoOffline.ProcessaRegistrosOffline(lst, Nothing)
    End Sub

    ''' <summary>
    ''' Uses the same state handling as the Dimep handler, but the log line shows the equipment ID
    ''' padded to five digits, e.g. ID 42 becomes 00042.
    ''' </summary>
    Private Sub ObjTrixZK_MudouEstadoConexao(ByVal dadosEquip As Equipamentos.stuEQUIPAMENTO, ByVal conectado As Boolean)
        log_comu.SalvarLinha(TipoPacoteRegistro.Status, dadosEquip.ID.ToString.PadLeft(5, "0") + " - Status: " & minhaSESSAO.TraduzPalavra(IIf(conectado, "Conectado", "Desconectado"), False, False))

        Dim I As Integer

        For I = 0 To lstEQUIPAMENTOS.Count - 1
            If lstEQUIPAMENTOS.Item(I).ID = dadosEquip.ID Then Exit For
        Next

        If I >= Me.arrCONFIGS.Length Then Exit Sub

        arrCONFIGS(I).Conectado = conectado

        Dim objProcessos As Processos = New Processos(minhaSESSAO)
        If conectado AndAlso lstEQUIPAMENTOS(I).ProcessoConectadoID <> 0 Then
            objProcessos.ExecutaProcesso(lstEQUIPAMENTOS.Item(I).ProcessoConectadoID, Me)
        ElseIf Not conectado AndAlso lstEQUIPAMENTOS(I).ProcessoDesconectadoID <> 0 Then
            objProcessos.ExecutaProcesso(lstEQUIPAMENTOS.Item(I).ProcessoDesconectadoID, Me)
        End If
    End Sub

#End Region

#Region "Demais equipamentos"
    Private Sub objEQUIP_ONLINE_RegistroOnline(ByVal equipamento As Equipamentos.stuEQUIPAMENTO, ByVal dados As DadosRegistroOnline)
        Dim rON_LINE As stuRESPOSTA_ONLINE = New stuRESPOSTA_ONLINE()
        Dim Log As String
        log_comu.SalvarLinha(dados.Matricula, dados.DataHora.Date, dados.DataHora.ToString("HH:mm:ss"), equipamento.Codigo, False, 255, False, dados.EhSaida, Not equipamento.Catraca, equipamento.ID, 0, dados.Periferico, "0")

        ' Chama o processo online
        rON_LINE = ProcessaAcessoOnline(dados.Matricula, equipamento.ID, dados.EhSaida, 255, False, Nothing, dados.Periferico, False, False)

        ' Unlike the Dimep path, the 3-second default is set before the reply, so the device
        ' itself receives it whenever the decision left TempoMensagem at 0.
        If rON_LINE.TempoMensagem = 0 Then rON_LINE.TempoMensagem = 3

        ' The device object is fetched directly by equipment ID rather than by a search loop.
        objEQUIP_ONLINE.Item(equipamento.ID).ResponderOnline(rON_LINE)

        ' Fields are zero-padded to fixed widths, e.g. ID 7, time 3 and Liberacao 1 are logged as
        ' 00007, then the message, then 003 001.
        Log = String.Format(equipamento.ID.ToString.PadLeft(5, "0") & " " & rON_LINE.Mensagem & " " & rON_LINE.TempoMensagem.ToString.PadLeft(3, "0") & " " & CInt(rON_LINE.Liberacao).ToString.PadLeft(3, "0"), {})

        log_comu.SalvarLinha(TipoPacoteRegistro.Coment, Log)
    End Sub

    Private Sub objEQUIP_ONLINE_MudouEstado(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal conectado As Boolean)
        Dim I As Integer
        log_comu.SalvarLinha(TipoPacoteRegistro.Status, Equipamento.ID.ToString.PadLeft(5, "0") + " - Status: " & minhaSESSAO.TraduzPalavra(IIf(conectado, "Conectado", "Desconectado"), False, False))

        For I = 0 To lstEQUIPAMENTOS.Count - 1
            If lstEQUIPAMENTOS.Item(I).ID = Equipamento.ID Then Exit For
        Next

        If I >= Me.arrCONFIGS.Length Then Exit Sub

        arrCONFIGS(I).Conectado = conectado

        Dim objProcessos As Processos = New Processos(minhaSESSAO)
        If conectado AndAlso lstEQUIPAMENTOS(I).ProcessoConectadoID <> 0 Then
            objProcessos.ExecutaProcesso(lstEQUIPAMENTOS.Item(I).ProcessoConectadoID, Me)
        ElseIf Not conectado AndAlso lstEQUIPAMENTOS(I).ProcessoDesconectadoID <> 0 Then
            objProcessos.ExecutaProcesso(lstEQUIPAMENTOS.Item(I).ProcessoDesconectadoID, Me)
        End If
    End Sub

    ''' <summary>
    ''' Logs the rotation with the matricula padded to 20 characters. The rotation is recorded
    ''' through GravaGiro only when the equipment position passes the arrCONFIGS bounds check.
    ''' </summary>
    Public Sub objEQUIP_ONLINE_GirouBraco(ByVal equipamento As Equipamentos.stuEQUIPAMENTO, ByVal dados As DadosRegistroGiro)
        Dim I As Integer

        log_comu.SalvarLinha(TipoPacoteRegistro.Comm_Check, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & equipamento.ID & " - Giro: " & dados.Matricula.PadLeft(20, "0") & " " & If(dados.EhSaida, minhaSESSAO.TraduzPalavra("Saída", False, False), minhaSESSAO.TraduzPalavra("Entrada", False, False)))

        For I = 0 To lstEQUIPAMENTOS.Count - 1
            If lstEQUIPAMENTOS.Item(I).ID = equipamento.ID Then Exit For
        Next

        If I >= Me.arrCONFIGS.Length Then Exit Sub

        Dim tipo As Char

        ' The direction is passed on as a single letter: S for exit, E for entry.
        If dados.EhSaida Then tipo = "S" Else tipo = "E"

        GravaGiro(equipamento.ID, tipo, "")
    End Sub
#End Region


#End Region

#Region "Biometrias"
    Public Delegate Sub RegistroOnlineEventHandler(ByVal DadoRegistro As stuDADOSONLINE)

    ''' <summary>
    ''' Payload carried by RegistroOnlineEventHandler, combining the person identified, the
    ''' equipment that read them and the response given.
    ''' </summary>
    Public Structure stuDADOSONLINE
        Dim PessoaID As Integer
        Dim PessoaNIdentificador As String
        Dim PessoaNome As String
        Dim PessoaRG As String
        Dim PessoaClassificacao As String
        Dim PessoaFoto As Drawing.Image
        Dim EquipamentoId As Integer
        Dim EquipamentoCodigo As String
        Dim EquipamentoDescricao As String
        Dim Resposta As TiposRespostaOnline
        Dim Mensagem As String
    End Structure

#End Region

#Region "Thread dos accionamentos e coletas"

    ''' <summary>
    ''' Holds one entry per equipment in arrCONFIGS. The state-change handlers in this class update
    ''' Conectado.
    ''' </summary>
    Private Structure stuCONFIG_EQUIPS
        ' Usado para verificar se esta conectado
        Dim Conectado As Boolean
        Dim RevistaVezes As Integer
        Dim AcessoGiro As Acessos.stuACESSO
        Dim H7xIndice As Integer
        Dim H7xConfig As ConfigHenry7x
        Dim Processando As Boolean
        Dim TentouConectar As Boolean
        Dim NumTesteReconexao As Integer
        Dim UltimoAcesso As DateTime
        Dim ColetarRegsOffline As Boolean
        Dim NaoControlarGiro As Boolean
        Dim DataHoraControlarGiro As DateTime
    End Structure

#End Region

#Region "Placa Henry"

    Private Structure sTHREAD_PLACA_HENRY
        Dim NumeroSensor As Integer
        Dim Estado As Boolean
        Dim Placa As HenryPControladora
    End Structure

#End Region

#Region "Logs"

#End Region

End Class
