' Caixa de texto das telas.
Public Class secTEXT
    Inherits TextBox

End Class
