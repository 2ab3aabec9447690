''' <summary>What each user may not do on the register screens (table usuarios_restricoes_cadastros).</summary>
Public Class frmRESTRI_CADASTRO
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("usuarios_restricoes_cadastros", "Restrições aos Cadastros")
    End Sub
End Class
