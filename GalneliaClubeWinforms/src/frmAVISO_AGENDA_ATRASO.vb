''' <summary>The agenda entries overdue (AvisosSistema.VerificaAgendas).</summary>
Public Class frmAVISO_AGENDA_ATRASO
    Inherits frmAVISO

    ''' <summary>
    ''' Sets only the title; InformaAgendas supplies the message later.
    ''' </summary>
    Public Sub New()
        MyBase.New("Agenda em Atraso")
    End Sub

    Public Sub InformaAgendas(ByVal Quantidade As Integer, ByVal Dias As Integer)
        ' With Dias 0 the text has no "{0}". With Dias 5 and Quantidade 2 it ends "há mais de 5
        ' dias: 2".
        InformaQuantidade(If(Dias = 0, "Compromissos da agenda em atraso", "Compromissos da agenda em atraso há mais de {0} dias"), Dias, Quantidade)
    End Sub
End Class
