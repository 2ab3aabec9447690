' Painel das telas.
Public Class secPANEL
    Inherits Panel

End Class
