' Caixa de seleção das telas.
Public Class secCOMBOBOX
    Inherits ComboBox

End Class
