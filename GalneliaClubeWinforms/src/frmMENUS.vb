''' <summary>The menus barred to each user, by the menu's Name (table usuarios_restricoes_menus).</summary>
Public Class frmMENUS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("usuarios_restricoes_menus", "Restrições aos Menus")
    End Sub
End Class
