''' <summary>
''' The licence screen: the system is not registered, how it gets registered and how many starts
''' were counted. A registration key is issued and checked by the maker, so none is taken here.
''' </summary>
Public Class frmREGISTRO

    Private Sub frmREGISTRO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        Dim acessos As Integer = 0
        Using dt As DataTable = New Comum.Consultas(DLLSessao).RetornaTabela("select acessos from registro_sistema_config", 1)
            If dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)(0)) Then acessos = CInt(dt.Rows(0)(0))
        End Using
        lblACESSOS.Text = DLLSessao.TraduzPalavra("Acessos sem registro", False, False) & ": " & acessos.ToString
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
