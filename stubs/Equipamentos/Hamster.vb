' Stand-in for the fingerprint scanner SDK's user encoder (not available here).

Public Interface Hamster
    Function SetUser(ByVal Template As String, ByVal Matricula As String, ByVal Master As Boolean) As String
End Interface
