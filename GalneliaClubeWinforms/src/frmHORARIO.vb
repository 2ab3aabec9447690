''' <summary>Register of table horarios without the reserved pseudo-schedules 1 and 2.</summary>
Public Class frmHORARIO
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("horarios", "Horários", "select * from horarios where id > 2 order by id")
    End Sub
End Class
