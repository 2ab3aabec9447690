Partial Public Class Turmas

    ''' <summary>
    ''' A class, not a structure, so a variable of this type starts as Nothing.
    ''' </summary>
    Public Class stuTURMA
    End Class

End Class
