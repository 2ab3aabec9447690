' Stand-in for the fingerprint scanner SDK's user encoder (not available here).

''' <summary>Makes the user line the turnstile kernel loads: "matricula;master;template", master 1 or 0.</summary>
Public Class HamsterClass
    Implements Hamster

    Public Function SetUser(ByVal Template As String, ByVal Matricula As String, ByVal Master As Boolean) As String Implements Hamster.SetUser
        Return Matricula & ";" & If(Master, "1", "0") & ";" & Template
    End Function
End Class
