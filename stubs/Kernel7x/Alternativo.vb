' Stand-in for a turnstile controller SDK: keeps what its own input gives and what it is asked to send, and the templates loaded into it.

''' <summary>
''' O núcleo que fala com as controladoras, por índice. Os registros entram por EntradaRegistro (um teste, ou as
''' linhas do arquivo de entrada do equipamento ligado ao índice por Conecta), que avisa OnRegistro;
''' RegistroOn/RegistroOnExt os entregam na ordem. Os comandos e as respostas pedidas ficam em Enviados, uma linha
''' cada, e vão para o arquivo enviados.txt do equipamento. As digitais carregadas ficam na memória e
''' Bio_ProcuraTemplate as compara byte a byte.
''' </summary>
Public Class Alternativo

    Public Event OnRegistro(pThreadIndex As Integer)
    Public Event OnStatus(pThreadIndex As Integer, pDeviceID As Integer, pStatus As Integer)
    Public Event OnExistOff(pThreadIndex As Integer, pCount As Integer, pNumRel As Byte)

    Private Const ERRO_TEMPLATE_INVALIDO As Integer = 602

    Private Class Registro
        Public NumRel As Byte
        Public Comando As Byte
        Public Cartao As String
        Public Data As Date
        Public Flag As SFlagRegistro
        Public EhEntrada As Boolean
        Public Fonte As SFonteEntrada
        Public Estado As Byte
    End Class

    Private ReadOnly trava As New Object
    Private ReadOnly registros As New Dictionary(Of Integer, Queue(Of Registro))
    Private ReadOnly desconectados As New HashSet(Of Integer)
    ' matrícula e template (um caractere por byte), na ordem em que foram carregados
    Private ReadOnly templates As New List(Of KeyValuePair(Of String, String))
    Private ultimoErro As Integer
    ' a pasta de cada índice ligado a um equipamento (equipamentos\<id> ao lado do programa), até RemoveCard
    Private ReadOnly pastas As New Dictionary(Of Integer, String)
    Private leituraEntradas As Threading.Timer

    ''' <summary>Cada comando ou resposta enviado a um equipamento, uma linha cada, na ordem.</summary>
    Public ReadOnly Property Enviados As New List(Of String)

    Public ReadOnly Property KernelLastError As Integer
        Get
            Return ultimoErro
        End Get
    End Property

#Region "Entradas (o que o equipamento manda)"

    ''' <summary>O equipamento no índice leu um cartão (ou girou, conforme pFlag): guarda o registro e avisa OnRegistro.</summary>
    Public Sub EntradaRegistro(pIndice As Integer, pNumRel As Byte, pCartao As String, pFlag As SFlagRegistro,
                               pFonte As SFonteEntrada, pEhEntrada As Boolean, Optional pEstado As Byte = 0, Optional pComando As Byte = 0)
        SyncLock trava
            If Not registros.ContainsKey(pIndice) Then registros(pIndice) = New Queue(Of Registro)
            registros(pIndice).Enqueue(New Registro With {.NumRel = pNumRel, .Comando = pComando, .Cartao = pCartao, .Data = Now,
                                                          .Flag = pFlag, .EhEntrada = pEhEntrada, .Fonte = pFonte, .Estado = pEstado})
        End SyncLock
        RaiseEvent OnRegistro(pIndice)
    End Sub

    ''' <summary>O equipamento mudou de estado (0 conectado, 1 desconectado, 2 a 5 porta e botão): avisa OnStatus.</summary>
    Public Sub EntradaStatus(pIndice As Integer, pDeviceID As Integer, pStatus As Integer)
        If pStatus = 0 Then SetConectado(pIndice, True)
        If pStatus = 1 Then SetConectado(pIndice, False)
        RaiseEvent OnStatus(pIndice, pDeviceID, pStatus)
    End Sub

    ''' <summary>O equipamento tem pQuantidade registros guardados offline: avisa OnExistOff.</summary>
    Public Sub EntradaRegistrosOffline(pIndice As Integer, pQuantidade As Integer, pNumRel As Byte)
        RaiseEvent OnExistOff(pIndice, pQuantidade, pNumRel)
    End Sub

    ''' <summary>
    ''' Lê, a cada segundo, o arquivo entrada.txt da pasta de cada índice ligado (apagado depois de lido), uma linha
    ''' por evento: "entrada;número" ou "saida;número" (cartão lido; a saída vai com pEhEntrada True, como o servidor
    ''' a lê), "giro;entrada" ou "giro;saida" (com ";número", de quem passou), "status;código" (EntradaStatus),
    ''' "registros;quantidade" (EntradaRegistrosOffline).
    ''' </summary>
    Private Sub LeEntradas()
        Dim ligados As List(Of KeyValuePair(Of Integer, String))
        SyncLock trava
            ligados = New List(Of KeyValuePair(Of Integer, String))(pastas)
        End SyncLock
        For Each ligado In ligados
            ArquivosEquipamento.Le(ligado.Value,
                                   Sub(campos)
                                       Select Case campos(0)
                                           Case "entrada", "saida"
                                               EntradaRegistro(ligado.Key, 0, campos(1), SFlagRegistro.Acesso, SFonteEntrada.Port1, campos(0) = "saida")
                                           Case "giro"
                                               EntradaRegistro(ligado.Key, 0, If(campos.Length > 2, campos(2), ""), SFlagRegistro.Catraca, SFonteEntrada.Port2, campos(1) = "saida")
                                           Case "status"
                                               EntradaStatus(ligado.Key, 0, CInt(campos(1)))
                                           Case "registros"
                                               EntradaRegistrosOffline(ligado.Key, CInt(campos(1)), 0)
                                       End Select
                                   End Sub)
        Next
    End Sub

#End Region

#Region "Registros e respostas online"

    Private Function ProximoRegistro(pIndice As Integer) As Registro
        SyncLock trava
            If registros.ContainsKey(pIndice) AndAlso registros(pIndice).Count > 0 Then Return registros(pIndice).Dequeue()
        End SyncLock
        Return Nothing
    End Function

    ''' <summary>Entrega o registro mais antigo do índice; sem registro pendente, nada muda.</summary>
    Public Sub RegistroOn(pIndice As Integer, ByRef pNumRel As Byte, ByRef pComando As Byte, ByRef pCartao As String, ByRef pData As Date,
                          ByRef pFlag As SFlagRegistro, ByRef pEhEntrada As Boolean, ByRef pIDEntrada As Boolean, ByRef pReservado As Boolean,
                          ByRef pMultiCampos As Boolean, ByRef pFonte As SFonteEntrada, ByRef pTipoNegado As STipoNegado)
        Dim r = ProximoRegistro(pIndice)
        If r Is Nothing Then Exit Sub
        pNumRel = r.NumRel : pComando = r.Comando : pCartao = r.Cartao : pData = r.Data
        pFlag = r.Flag : pEhEntrada = r.EhEntrada : pFonte = r.Fonte
        pIDEntrada = False : pReservado = False : pMultiCampos = False : pTipoNegado = STipoNegado.Nenhum
    End Sub

    ''' <summary>Como RegistroOn, com o estado (o código do equipamento sob a controladora).</summary>
    Public Sub RegistroOnExt(pIndice As Integer, ByRef pNumRel As Byte, ByRef pComando As Byte, ByRef pCartao As String, ByRef pData As Date,
                             ByRef pFlag As SFlagRegistro, ByRef pEhEntrada As Boolean, ByRef pIDEntrada As Boolean, ByRef pFonte As SFonteEntrada,
                             ByRef pReservado As Boolean, ByRef pMultiCampos As Boolean, ByRef pTipoNegado As STipoNegado,
                             ByRef pEstado As Byte, ByRef pEstado7 As Byte)
        Dim r = ProximoRegistro(pIndice)
        If r Is Nothing Then Exit Sub
        pNumRel = r.NumRel : pComando = r.Comando : pCartao = r.Cartao : pData = r.Data
        pFlag = r.Flag : pEhEntrada = r.EhEntrada : pFonte = r.Fonte : pEstado = r.Estado
        pIDEntrada = False : pReservado = False : pMultiCampos = False : pTipoNegado = STipoNegado.Nenhum : pEstado7 = 0
    End Sub

    Private Sub Envia(pIndice As Integer, linha As String)
        Dim pasta As String = Nothing
        SyncLock trava
            Enviados.Add(linha)
            If Not pastas.TryGetValue(pIndice, pasta) Then Exit Sub
        End SyncLock
        ArquivosEquipamento.Escreve(pasta, linha)
    End Sub

    Public Sub RespostaOn(pIndice As Integer, pAcesso As SAcessoOnline, pMensagem As String, pTempo As Integer)
        Envia(pIndice, "RespostaOn " & pIndice & " " & pAcesso.ToString() & " " & pTempo & " " & pMensagem)
    End Sub

    Public Sub RespostaOnB(pIndice As Integer, pLiberado As Boolean, pEstado As Byte, pRele1 As Boolean, pRele2 As Boolean, pRele3 As Boolean)
        Envia(pIndice, "RespostaOnB " & pIndice & " " & pLiberado & " " & pEstado & " " & pRele1 & " " & pRele2 & " " & pRele3)
    End Sub

#End Region

#Region "Equipamentos"

    ''' <summary>Manda o modo do braço; aceito só por um equipamento conectado.</summary>
    Public Function EnviaTipoCatraca(pIndice As Integer, pStatus As SStatusGiro, pTempo As Byte) As Boolean
        If pIndice < 0 Then Return False
        SyncLock trava
            If desconectados.Contains(pIndice) Then Return False
        End SyncLock
        Envia(pIndice, "EnviaTipoCatraca " & pIndice & " " & pStatus.ToString() & " " & pTempo)
        Return True
    End Function

    ''' <summary>
    ''' Liga ao índice o equipamento de id pEquipamentoID (o núcleo fala com ele pela pasta equipamentos\&lt;id&gt; ao
    ''' lado do programa), conectado, até RemoveCard.
    ''' </summary>
    Public Sub Conecta(pIndice As Integer, pEquipamentoID As Integer)
        SetConectado(pIndice, True)
        SyncLock trava
            pastas(pIndice) = ArquivosEquipamento.Pasta("equipamentos", pEquipamentoID)
            If leituraEntradas Is Nothing Then leituraEntradas = ArquivosEquipamento.Relogio(AddressOf LeEntradas)
        End SyncLock
    End Sub

    Public Sub SetConectado(pIndice As Integer, pConectado As Boolean)
        SyncLock trava
            If pConectado Then desconectados.Remove(pIndice) Else desconectados.Add(pIndice)
        End SyncLock
    End Sub

    ''' <summary>Libera o índice: esquece seus registros pendentes e seu estado.</summary>
    Public Function RemoveCard(pIndice As Integer) As Boolean
        If pIndice < 0 Then Return False
        SyncLock trava
            registros.Remove(pIndice)
            desconectados.Remove(pIndice)
            pastas.Remove(pIndice)
            If pastas.Count = 0 AndAlso leituraEntradas IsNot Nothing Then
                leituraEntradas.Dispose()
                leituraEntradas = Nothing
            End If
        End SyncLock
        Return True
    End Function

#End Region

#Region "Digitais"

    Public Sub Bio_DropTemplates()
        SyncLock trava
            templates.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Carrega um usuário montado como "matrícula;master;template" (master 1 ou 0, o template com um caractere por
    ''' byte). Sem matrícula ou sem template: erro 602 (template inválido).
    ''' </summary>
    Public Function Bio_CarregaTemplate(pUsuario As String) As Boolean
        Dim partes = If(pUsuario, "").Split(New Char() {";"c}, 3)
        If partes.Length < 3 OrElse partes(0) = "" OrElse partes(2) = "" Then
            ultimoErro = ERRO_TEMPLATE_INVALIDO
            Return False
        End If
        Dim par As New KeyValuePair(Of String, String)(partes(0), partes(2))
        SyncLock trava
            If Not templates.Contains(par) Then templates.Add(par)
        End SyncLock
        ultimoErro = 0
        Return True
    End Function

    ''' <summary>A matrícula cujo template carregado é igual, byte a byte, ao dado (só a pMatricula, se informada); Nothing se nenhum.</summary>
    Public Function Bio_ProcuraTemplate(pMatricula As String, pTemplate As String) As String
        SyncLock trava
            For Each par In templates
                If (pMatricula = "" OrElse par.Key = pMatricula) AndAlso String.Equals(par.Value, pTemplate, StringComparison.Ordinal) Then Return par.Key
            Next
        End SyncLock
        Return Nothing
    End Function

    Public Function ErrorDescription(pErro As Integer) As String
        Select Case pErro
            Case 0 : Return "Sem erro"
            Case ERRO_TEMPLATE_INVALIDO : Return "Template inválido"
            Case Else : Return "Erro " & pErro
        End Select
    End Function

#End Region

End Class
