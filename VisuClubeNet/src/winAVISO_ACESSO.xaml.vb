''' <summary>The pop-up the viewer opens on an access with a person's message: the person's name and the message.</summary>
Partial Public Class winAVISO_ACESSO

    Public Property Pessoa As String
        Get
            Return txtPESSOA.Text
        End Get
        Set(value As String)
            txtPESSOA.Text = value
        End Set
    End Property

    Public Property Aviso As String
        Get
            Return txtAVISO.Text
        End Get
        Set(value As String)
            txtAVISO.Text = value
        End Set
    End Property

End Class
