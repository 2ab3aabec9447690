' Botão comum das telas.
Public Class secBOTAO
    Inherits Button

End Class
