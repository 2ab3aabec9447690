''' <summary>The receivables overdue (AvisosSistema.VerificaContasEmAtraso).</summary>
Public Class frmAVISO_CONTAS_ATRASO
    Inherits frmAVISO

    Public Sub New()
        MyBase.New("Contas a Receber em Atraso")
    End Sub

    Public Sub InformaContas(ByVal Quantidade As Integer, ByVal Dias As Integer)
        ' With Dias 0 the text carries no {0} placeholder, so the count alone is shown; otherwise
        ' Dias goes with the text holding {0}.
        InformaQuantidade(If(Dias = 0, "Contas a receber em atraso", "Contas a receber em atraso há mais de {0} dias"), Dias, Quantidade)
    End Sub
End Class
