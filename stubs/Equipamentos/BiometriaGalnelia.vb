' Stand-in for the online fingerprint readers served by the online server and their matching SDK (not available here).

''' <summary>
''' The equipments started with IniciarOnline report themselves connected. A finger read on one (EntradaAcesso: a
''' test, or a line of the equipment's input file, see LeEntradas) is matched byte for byte against the Galnelia
''' templates of pessoas_digitais, as Match does; captures read the desk scanner's input (ScannersDigitais). Releases and replies
''' are kept in the equipment's memory; the reader settings are the program's own (configs).
''' </summary>
Public Class BiometriaGalnelia

    Public Enum TipoLiberacao
        Padrao
        AcessoLiberado
        FimAcessoLiberado
    End Enum

    Public Enum QualidadeBiometria As Byte
        Nenhuma = 0
        Baixa = 1
        Media = 2
        Alta = 3
    End Enum

    Public Enum Sentido
        Indefinido = 0
        Entrada = 1
        Saida = 2
    End Enum

    Public Structure ConfiguracaoGeral
        Public QualidadeMinima As QualidadeBiometria
        Public MinimoCapturaDigitais As Byte
        Public DesativarConferencia As Boolean
        Public Tolerancia As Byte
        Public RotacaoMaxima As Byte
        Public ChaveLicenca As String
    End Structure

    Public Event AcessoOnline(ByVal pessoaId As Integer, ByVal matricula As String, ByVal equipamentoId As Integer,
                              ByVal sentido As Sentido, ByVal semDigital As Boolean, ByVal periferico As TiposPerifericos)
    Public Event EstadoComunicacao(ByVal equipamentoId As Integer, ByVal conectado As Boolean)
    Public Event GirouBraco(ByVal equipamentoId As Integer, ByVal sentido As Char?)

    Private minhaSESSAO As Sessao
    Private ReadOnly mOnline As New List(Of Integer)
    ''' <summary>Reads the input files of the equipments online here while there is one.</summary>
    Private mLeituraEntradas As Threading.Timer

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

#Region "Configuração"

    ''' <summary>The saved settings; unsaved ones take the values the settings screen offers.</summary>
    Public Function RetornaConfiguracaoGeral() As ConfiguracaoGeral
        Dim config As New ConfiguracaoGeral With {.QualidadeMinima = QualidadeBiometria.Media, .MinimoCapturaDigitais = 3, .Tolerancia = 70, .RotacaoMaxima = 90}
        With minhaSESSAO
            If .LerConfig("BioGalnelia_QualidadeMinima") <> "" Then config.QualidadeMinima = CByte(.LerConfig("BioGalnelia_QualidadeMinima"))
            If .LerConfig("BioGalnelia_MinimoCapturas") <> "" Then config.MinimoCapturaDigitais = CByte(.LerConfig("BioGalnelia_MinimoCapturas"))
            If .LerConfig("BioGalnelia_Tolerancia") <> "" Then config.Tolerancia = CByte(.LerConfig("BioGalnelia_Tolerancia"))
            If .LerConfig("BioGalnelia_RotacaoMaxima") <> "" Then config.RotacaoMaxima = CByte(.LerConfig("BioGalnelia_RotacaoMaxima"))
            config.DesativarConferencia = .LerConfig("BioGalnelia_DesativarConferencia") = "True"
            config.ChaveLicenca = .LerConfig("BioGalnelia_ChaveLicenca")
        End With
        Return config
    End Function

    Public Sub SalvarConfiguracaoGeral(ByVal Config As ConfiguracaoGeral)
        With minhaSESSAO
            .SalvarConfig("BioGalnelia_QualidadeMinima", CByte(Config.QualidadeMinima).ToString)
            .SalvarConfig("BioGalnelia_MinimoCapturas", Config.MinimoCapturaDigitais.ToString)
            .SalvarConfig("BioGalnelia_Tolerancia", Config.Tolerancia.ToString)
            .SalvarConfig("BioGalnelia_RotacaoMaxima", Config.RotacaoMaxima.ToString)
            .SalvarConfig("BioGalnelia_DesativarConferencia", Config.DesativarConferencia.ToString)
            .SalvarConfig("BioGalnelia_ChaveLicenca", If(Config.ChaveLicenca, ""))
        End With
    End Sub

    ''' <summary>Keeps the matching SDK's key with the settings; nothing here checks it.</summary>
    Public Sub InstalarLicenca(ByVal Chave As String)
        minhaSESSAO.SalvarConfig("BioGalnelia_ChaveLicenca", Chave)
    End Sub

    ''' <summary>The name of a quality level, to be translated by the caller.</summary>
    Public Shared Function TextoQualidadeBiometria(ByVal Qualidade As Byte) As String
        Select Case Qualidade
            Case QualidadeBiometria.Baixa : Return "Baixa"
            Case QualidadeBiometria.Media : Return "Média"
            Case QualidadeBiometria.Alta : Return "Alta"
            Case Else : Return "Nenhuma"
        End Select
    End Function

#End Region

#Region "Captura e identificação"

    ''' <summary>A capture from the scanner's input; with templateComparar it must be that same finger.</summary>
    Public Function CapturarUmaDigital(ByVal templateComparar As Byte(), ByVal fazerCadastro As Boolean) As ScannersDigitais.TemplateScanner
        Dim leitura As ScannersDigitais.TemplateScanner = ScannersDigitais.LeEntrada(minhaSESSAO)
        If Not leitura.Falha AndAlso templateComparar IsNot Nothing AndAlso Not leitura.Template.SequenceEqual(templateComparar) Then
            leitura.Falha = True
            leitura.MensagemFalha = minhaSESSAO.TraduzPalavra("A biometria não confere", False, False)
        End If
        Return leitura
    End Function

    Public Sub CancelaCapturaUmaDigital()
        ' A capture reads the input at once: none is ever left waiting.
    End Sub

    ''' <summary>True when another Galnelia template (not digitalId) is the same, unless checking is switched off.</summary>
    Public Function ConferirDigital(ByVal template As Byte(), ByVal digitalId As Integer) As Boolean
        If RetornaConfiguracaoGeral().DesativarConferencia Then Return False
        Return ScannersDigitais.DigitalCadastrada(minhaSESSAO, ScannersDigitais.TiposBiometrias.Galnelia, template, digitalId)
    End Function

    ''' <summary>The matricula_digital of the Galnelia template equal to this one; Nothing when none is.</summary>
    Public Function Match(ByVal DadosTemplate As ScannersDigitais.TemplateScanner) As String
        Dim digital As DataRow = Identifica(DadosTemplate.Template)
        Return If(digital Is Nothing, Nothing, digital("matricula_digital").ToString)
    End Function

    Private Function Identifica(ByVal Template As Byte()) As DataRow
        If Template Is Nothing Then Return Nothing
        Dim digitais As DataTable = New Consultas(minhaSESSAO).RetornaTabela(
            "select pessoa_id, matricula_digital, template from pessoas_digitais where tipo_biometria = 7 and template is not null")
        Return digitais.Rows.Cast(Of DataRow).FirstOrDefault(Function(d) CType(d("template"), Byte()).SequenceEqual(Template))
    End Function

#End Region

#Region "Online"

    Public Sub IniciarOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        SyncLock mOnline
            mOnline.Add(Equipamento.ID)
            If mLeituraEntradas Is Nothing Then mLeituraEntradas = Kernel7x.ArquivosEquipamento.Relogio(AddressOf LeEntradas)
        End SyncLock
        RaiseEvent EstadoComunicacao(Equipamento.ID, True)
    End Sub

    Public Sub PararOnline()
        Dim parados As List(Of Integer)
        SyncLock mOnline
            parados = mOnline.ToList
            mOnline.Clear()
            If mLeituraEntradas IsNot Nothing Then mLeituraEntradas.Dispose()
            mLeituraEntradas = Nothing
        End SyncLock
        For Each id As Integer In parados
            RaiseEvent EstadoComunicacao(id, False)
        Next
    End Sub

    ''' <summary>True when the equipment is online here, so its turnstile can be released.</summary>
    Public Function AcionamentoAtivado(ByVal IDEquipamento As Integer) As Boolean
        SyncLock mOnline
            Return mOnline.Contains(IDEquipamento)
        End SyncLock
    End Function

    Public Sub LiberarAcesso(ByVal IDEquipamento As Integer, ByVal Tipo As TipoLiberacao, ByVal Resposta As stuRESPOSTA_ONLINE)
        EquipamentoSimulado.Registra(IDEquipamento, String.Format("liberar;{0};{1}", Tipo, Resposta.Mensagem))
    End Sub

    Public Sub ResponderOnline(ByVal equipamentoId As Integer, ByVal resposta As stuRESPOSTA_ONLINE)
        EquipamentoSimulado.Registra(equipamentoId, EquipamentoSimulado.LinhaResposta(resposta))
    End Sub

    ''' <summary>A finger was read on the equipment: it is identified and reported (an unknown finger with no person).</summary>
    Public Sub EntradaAcesso(ByVal EquipamentoID As Integer, ByVal Template As Byte(), ByVal SentidoLido As Sentido, Optional ByVal Periferico As TiposPerifericos = TiposPerifericos.LeitorBiometrico)
        Dim digital As DataRow = Identifica(Template)
        If digital Is Nothing Then
            RaiseEvent AcessoOnline(0, "", EquipamentoID, SentidoLido, False, Periferico)
        Else
            RaiseEvent AcessoOnline(CInt(digital("pessoa_id")), digital("matricula_digital").ToString, EquipamentoID, SentidoLido, False, Periferico)
        End If
    End Sub

    Public Sub EntradaGiro(ByVal EquipamentoID As Integer, ByVal SentidoGiro As Char?)
        RaiseEvent GirouBraco(EquipamentoID, SentidoGiro)
    End Sub

    ''' <summary>
    ''' Each line of the input of an equipment online here: "entrada;template" or "saida;template" (a finger read, the
    ''' template in Base64), "giro;entrada" or "giro;saida" (the arm turned).
    ''' </summary>
    Private Sub LeEntradas()
        Dim online As List(Of Integer)
        SyncLock mOnline
            online = mOnline.ToList
        End SyncLock
        For Each id As Integer In online
            Kernel7x.ArquivosEquipamento.Le(Kernel7x.ArquivosEquipamento.Pasta("equipamentos", id),
                                   Sub(campos)
                                       Select Case campos(0)
                                           Case "entrada" : EntradaAcesso(id, Convert.FromBase64String(campos(1)), Sentido.Entrada)
                                           Case "saida" : EntradaAcesso(id, Convert.FromBase64String(campos(1)), Sentido.Saida)
                                           Case "giro" : EntradaGiro(id, If(campos(1) = "saida", "S"c, "E"c))
                                       End Select
                                   End Sub)
        Next
    End Sub

#End Region

End Class
