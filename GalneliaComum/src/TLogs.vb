''' <summary>
''' Codes of the audit log (modPUBLICO.GeraLog) for the actions named here; other callers pass
''' their code as a number.
''' </summary>
Public Enum TLogs
    LiberarAcesso = 140
    LiberarAcessoContinuo = 141
    CancelarAcessoContinuo = 142
End Enum
