''' <summary>
''' Stands in for the fingerprints screen of the person record while its eight files
''' (frmPESSOA_DIGITAIS.vb, .designer.vb, .2-.6) wait outside the build for their issue: a titled
''' window with the member the person record calls. Delete this file when they join the build.
''' </summary>
Public Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Name = "frmPESSOA_DIGITAIS"
        Me.Text = "Digitais"
    End Sub

    Public Sub InformaPessoa(ByVal ID As Integer, Optional ByVal Nome As String = Nothing, Optional ByVal NIdentificador As String = Nothing)
        Me.Text = DLLSessao.TraduzPalavra("Digitais") & " - " & Nome
    End Sub
End Class
