''' <summary>
''' A titled window of the main menu whose screen this source does not hold yet: its Name is its
''' class's and its title is translated at Load. The screens listed in README as belonging to the
''' larger program stay like this.
''' </summary>
Public Class frmJANELA
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Name = Me.GetType.Name
        Me.ClientSize = New System.Drawing.Size(640, 420)
    End Sub

    Public Sub New(ByVal Titulo As String)
        Me.New()
        Me.Text = Titulo
    End Sub

    Private Sub frmJANELA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub
End Class
