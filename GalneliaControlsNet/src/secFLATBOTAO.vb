' Botão plano das telas (o estilo plano e as cores vêm do designer).
Public Class secFLATBOTAO
    Inherits Button

End Class
