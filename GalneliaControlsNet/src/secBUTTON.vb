' Botão do painel com as duas cores de base que o designer define.
Public Class secBUTTON
    Inherits Button

    Public Property BaseColor As Color
    Public Property BaseColor2 As Color

End Class
