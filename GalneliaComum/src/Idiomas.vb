''' <summary>
''' Language of the texts. The program's texts are written in Portuguese (Portugues, Português,
''' PortuguesBR and pt_BR are spellings of it); another language comes from the language file
''' (Sessao.LerArquivoIdioma).
''' </summary>
Public Enum Idiomas
    Portugues = 0
    Ingles = 1
    Espanhol = 2

    Português = Portugues
    PortuguesBR = Portugues
    pt_BR = Portugues
End Enum
