''' <summary>
''' A small read-only window with the items of one register (frmMINI_HOR: a schedule's times,
''' frmMINI_NIVEL: a level's devices), opened beside the combo that picks it.
''' </summary>
Public Class frmMINI

    ''' <summary>Shows the rows of the SQL under the title.</summary>
    Protected Sub Mostra(ByVal Titulo As String, ByVal SQL As String)
        Me.Text = Titulo
        dgvITENS.DataSource = New Comum.Consultas(DLLSessao).RetornaTabela(SQL, 0, False)
        DLLSessao.TraduzGrid(dgvITENS)
    End Sub

    Private Sub frmMINI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub
End Class
