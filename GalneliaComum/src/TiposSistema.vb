''' <summary>
''' Which program the session runs: the club system (Clube_Net is another spelling of CLUBE),
''' its point-of-sale mode, the academy edition or the task service.
''' </summary>
Public Enum TiposSistema
    CLUBE = 0
    CONSUMO = 1
    ACADEMIA = 2
    ClubeNetGerTarefas = 3

    Clube_Net = CLUBE
End Enum
