' Stand-in for the device SDK's list of equipment models (not available here): the codes the program uses.

''' <summary>Model codes of equipamentos.tipo.</summary>
Public Enum EqGalnelia
    TTCA_IHM = 12
End Enum
