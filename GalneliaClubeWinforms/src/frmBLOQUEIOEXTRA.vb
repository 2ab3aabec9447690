''' <summary>Register of table bloqueios_extras.</summary>
Public Class frmBLOQUEIOEXTRA
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("bloqueios_extras", "Bloqueios Extras")
    End Sub
End Class
