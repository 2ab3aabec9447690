' Stand-in for a turnstile controller SDK: the values its calls and records carry.

''' <summary>Modo do braço da catraca pedido por EnviaTipoCatraca.</summary>
Public Enum SStatusGiro
    Normal
    LiberacaoContinuo
    LiberacaoContinuoRelogio
    CatracaBloqueada
    gsSentido
End Enum

''' <summary>Resposta a um pedido de acesso online (RespostaOn).</summary>
Public Enum SAcessoOnline
    DeniedNoResponse
    Allowed
    AllowedLockScreen
    LiberadoSemRelogio
    LiberadoGiro
End Enum

''' <summary>O que o registro conta: um pedido de acesso, um giro, ou (de Desbloqueado em diante) um evento sem giro.</summary>
Public Enum SFlagRegistro
    Acesso
    Catraca
    Desbloqueado
End Enum

''' <summary>A porta (leitor) de onde veio o registro.</summary>
Public Enum SFonteEntrada
    Port0
    Port1
    Port2
    Port3
End Enum

''' <summary>Motivo de negação dado pelo próprio equipamento.</summary>
Public Enum STipoNegado
    Nenhum
End Enum
