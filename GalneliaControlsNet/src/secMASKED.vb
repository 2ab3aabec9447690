' Caixa de texto com máscara das telas.
Public Class secMASKED
    Inherits MaskedTextBox

    ''' <summary>Nothing is taken as an empty text, as the forms expect (Mono's MaskedTextBox throws on it).</summary>
    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = If(value, "")
        End Set
    End Property
End Class
