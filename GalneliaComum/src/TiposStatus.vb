''' <summary>
''' The counters asked of a device's status: fingerprints (users), people, stored records,
''' records not yet collected and cards.
''' </summary>
Public Enum TiposStatus
    ContaUsuarios = 0
    ContaCadastros = 1
    ContaRegistros = 2
    ContaAguardandoColeta = 3
    ContaCartoes = 4
End Enum
