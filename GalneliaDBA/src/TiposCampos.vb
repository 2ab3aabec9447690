''' <summary>
''' Type of a value handed to Insere_Campo, Insere_Where and Insere_Parametro. Logico and Lógico,
''' Inteiro and TC_INTEIRO are two spellings of one type.
''' </summary>
Public Enum TiposCampos
    Texto = 0
    Data = 1
    Inteiro = 2
    [Decimal] = 3
    Logico = 4
    ''' <summary>A Boolean that may also be Nothing, sent as NULL.</summary>
    LogicoAceitaNulo = 5
    ''' <summary>Any number, sent with the type of the value itself.</summary>
    Numero = 6

    Lógico = Logico
    TC_INTEIRO = Inteiro
End Enum
