''' <summary>Model codes of equipamentos.tipo named by the offline jobs.</summary>
Public Enum enumTIPO_EQUIPAMENTO
    MCALAN = 8
    TRIX = 11
    SF = 13
    TRIXZK = 21
End Enum

Public Enum TiposComRep
    DigiconMC550PC = 8
    TrixXTM = 11
    TrixATPRO = 21
    DigiconMC550WEB = 22
    DigiconMC750WEB = 24
End Enum

Public Enum TipoHenry
    HenryPrimme = 17
End Enum

Public Enum TipoEquipamento
    mcaNet = 22
    mcaNetIDF = 24
End Enum

''' <summary>Validation mode of a Henry Primme.</summary>
Public Enum TiposValidacoes
    Offline
    Online
    OffOn
End Enum

''' <summary>One equipment in the viewer's list of equipments to watch.</summary>
Public Class Equipamento
    Public Property ID As Integer
    Public Property Descricao As String
    Public Property Selecionado As Boolean
End Class

''' <summary>A device served online through the generic dictionary of the online server.</summary>
Public Interface IEquipamentoOnline
    Event RegistroOnline(ByVal equipamento As Equipamentos.stuEQUIPAMENTO, ByVal dados As DadosRegistroOnline)
    Event MudouEstado(ByVal equipamento As Equipamentos.stuEQUIPAMENTO, ByVal conectado As Boolean)
    Event GirouBraco(ByVal equipamento As Equipamentos.stuEQUIPAMENTO, ByVal dados As DadosRegistroGiro)
    Sub ResponderOnline(ByVal resposta As stuRESPOSTA_ONLINE)
    Sub Finalizar()
End Interface
