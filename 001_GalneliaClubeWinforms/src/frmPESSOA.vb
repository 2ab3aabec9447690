''' <summary>Titled window until the people issue fills it (FORMS.md rule 1: the list of people with search).</summary>
Public Class frmPESSOA
    Inherits frmJANELA

    Private mClassificacaoID As Integer

    Public Sub New()
        MyBase.New("Pessoas")
    End Sub

    ''' <summary>Keeps the screen to the people of one classification (menu Telas de Pessoas).</summary>
    Public Sub AtivarFiltroClassificacao(ByVal ClassificacaoID As Integer)
        mClassificacaoID = ClassificacaoID
    End Sub
End Class
