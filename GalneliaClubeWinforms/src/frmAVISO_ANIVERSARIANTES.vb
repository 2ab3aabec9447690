''' <summary>The people whose birthday comes (AvisosSistema.VerificaAniversariantes).</summary>
Public Class frmAVISO_ANIVERSARIANTES
    Inherits frmAVISO

    ''' <summary>
    ''' Sets only the title; InformaAniversariantes supplies the message later.
    ''' </summary>
    Public Sub New()
        MyBase.New("Aniversariantes")
    End Sub

    Public Sub InformaAniversariantes(ByVal Quantidade As Integer, ByVal Dias As Integer)
        ' With Dias 0 only today's birthdays are named. With Dias 7 and Quantidade 3 it ends
        ' "próximos 7 dias: 3".
        InformaQuantidade(If(Dias = 0, "Aniversariantes de hoje", "Aniversariantes de hoje e dos próximos {0} dias"), Dias, Quantidade)
    End Sub
End Class
