''' <summary>
''' The equipment models the program drives, by their code in equipamentos.tipo (the codes of TiposComRep,
''' TipoHenry, TipoEquipamento, enumTIPO_EQUIPAMENTO and Equipamentos.TiposEquipamento): the brand, the kind of
''' biometric template (a ScannersDigitais.TiposBiometrias value) and the offline jobs of each brand. A code that is
''' no model here may be a generic model of equipamentos_modelos (brand "Modelo").
''' </summary>
Public Class ListaEquipamentosDisponiveis
    Private minhaSESSAO As Sessao

    Private Shared ReadOnly Marcas As New Dictionary(Of Integer, String) From {
        {1, "Henry"}, {2, "Henry"}, {3, "Henry"}, {4, "Henry"}, {5, "Topdata"}, {6, "Henry"}, {7, "Henry"}, {8, "Digicon"},
        {9, "Henry"}, {10, "Henry"}, {11, "Trix"}, {12, "Tecnibra"}, {13, "Henry"}, {14, "IR/Schlage"}, {17, "Henry"},
        {18, "Virdi"}, {19, "Galnelia"}, {20, "Anviz"}, {21, "Trix"}, {22, "Digicon"}, {23, "Proveu"}, {24, "Digicon"},
        {25, "Maxtel"}, {26, "Control ID"}, {27, "CQS"}, {28, "Vetronic"}, {29, "Madis"}, {30, "Dimep"}}

    ''' <summary>Template kind of the models that read fingerprints, hands or faces; the others read none.</summary>
    Private Shared ReadOnly Biometrias As New Dictionary(Of Integer, Integer) From {
        {3, 0}, {4, 0}, {5, 1}, {8, 3}, {11, 5}, {12, 4}, {14, 2}, {17, 6}, {18, 10}, {19, 7}, {20, 8}, {21, 9}, {22, 3},
        {23, 10}, {24, 3}, {26, 9}}

    ''' <summary>
    ''' Offline jobs of each brand, as ComunicacaoOffline has them: D date/time, P people, R records,
    ''' L read templates, E send templates.
    ''' </summary>
    Private Shared ReadOnly Funcoes As New Dictionary(Of String, String) From {
        {"Henry", "DPRLE"}, {"Topdata", "DPRLE"}, {"Digicon", "DPRLE"}, {"Tecnibra", "DRLE"}, {"Trix", "DPRLE"},
        {"Control ID", "DPRLE"}, {"IR/Schlage", "DRLE"}, {"Maxtel", "DPR"}, {"Virdi", "PR"}, {"Proveu", "DPRE"},
        {"Anviz", "DPRLE"}, {"CQS", "DPR"}, {"Vetronic", "DPR"}, {"Madis", "DPR"}, {"Modelo", "PR"}}

    ''' <summary>The flag, False at every caller, changes nothing.</summary>
    Sub New(ByRef SessaoAtual As Sessao, Optional ByVal Opcao As Boolean = False)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>
    ''' The brand of a model ("" when unknown). With IncluirModelos a code of equipamentos_modelos gives "Modelo".
    ''' The second flag, False at every caller, changes nothing.
    ''' </summary>
    Public Function RetornaMarca(ByVal Tipo As Integer, Optional ByVal Opcao As Boolean = False, Optional ByVal IncluirModelos As Boolean = False) As String
        If Marcas.ContainsKey(Tipo) Then Return Marcas(Tipo)
        If IncluirModelos AndAlso Valor(minhaSESSAO, "select id from equipamentos_modelos where id = @p0", Tipo) IsNot Nothing Then Return "Modelo"
        Return ""
    End Function

    ''' <summary>The brands whose turnstiles the online server can release by hand, in capitals.</summary>
    Public Function RetornarListaMarcasComLiberacao() As List(Of String)
        Return New List(Of String) From {"HENRY", "TOPDATA", "DIGICON", "TECNIBRA", "TRIX", "PROVEU", "GALNELIA"}
    End Function

    Public Function UsaDigital(ByVal Tipo As Integer) As Boolean
        Return Biometrias.ContainsKey(Tipo)
    End Function

    ''' <summary>Only the Galnelia reader, whose numbers the server compares as text, takes letters.</summary>
    Public Function UsaNIdentificadorComLetras(ByVal Tipo As Integer) As Boolean
        Return RetornaMarca(Tipo) = "Galnelia"
    End Function

    Public Function PermiteEnvioDataHora(ByVal Tipo As Integer) As Boolean
        Return TemFuncao(Tipo, "D")
    End Function

    Public Function PermiteEnvioListaAcesso(ByVal Tipo As Integer) As Boolean
        Return TemFuncao(Tipo, "P")
    End Function

    Public Function PermiteRecebimentoRegistros(ByVal Tipo As Integer) As Boolean
        Return TemFuncao(Tipo, "R")
    End Function

    Public Function PermiteReceberDigitais(ByVal Tipo As Integer) As Boolean
        Return UsaDigital(Tipo) AndAlso TemFuncao(Tipo, "L")
    End Function

    Public Function PermiteEnviarDigitais(ByVal Tipo As Integer) As Boolean
        Return UsaDigital(Tipo) AndAlso TemFuncao(Tipo, "E")
    End Function

    ''' <summary>The Digicon controllers whose firmware reports the turn of the arm (MC550 WEB, MC750 WEB).</summary>
    Public Shared Function EhFirmwareDigicon(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As Boolean
        Return Equipamento.Tipo = TipoEquipamento.mcaNet OrElse Equipamento.Tipo = TipoEquipamento.mcaNetIDF
    End Function

    ''' <summary>The template kind of a model, -1 (none) when it reads none.</summary>
    Friend Shared Function TipoBiometria(ByVal Tipo As Integer) As Integer
        Return If(Biometrias.ContainsKey(Tipo), Biometrias(Tipo), -1)
    End Function

    Private Function TemFuncao(ByVal Tipo As Integer, ByVal Funcao As String) As Boolean
        Dim marca As String = RetornaMarca(Tipo, False, True)
        Return Funcoes.ContainsKey(marca) AndAlso Funcoes(marca).Contains(Funcao)
    End Function
End Class
