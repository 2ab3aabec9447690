''' <summary>The day to generate the receivables has come (ContasReceber.ChecaDataGeracaoContasReceber).</summary>
Public Class frmAVISO_CONTAS
    Inherits frmAVISO

    Public Sub New()
        MyBase.New("Gerar Contas a Receber", "Chegou a data de gerar as contas a receber (menu Movimentações, Gerar Contas a Receber).")
    End Sub
End Class
