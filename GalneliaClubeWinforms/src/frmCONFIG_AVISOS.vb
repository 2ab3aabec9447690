''' <summary>The notices shown at start (table avisos_sistema, read by Comum.AvisosSistema).</summary>
Public Class frmCONFIG_AVISOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("avisos_sistema", "Avisos do Sistema")
    End Sub
End Class
