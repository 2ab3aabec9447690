' Caixa de texto com máscara das telas.
Public Class secMASKED
    Inherits MaskedTextBox

End Class
