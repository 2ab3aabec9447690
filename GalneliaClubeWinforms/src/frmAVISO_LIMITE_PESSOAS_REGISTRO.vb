''' <summary>
''' The people (or visitors) limit of the registration was reached when a person was added
''' (RegistroSistema.ConsultaLimitePessoas); Visitante says which limit.
''' </summary>
Public Class frmAVISO_LIMITE_PESSOAS_REGISTRO
    Inherits frmAVISO

    Public Visitante As Boolean

    Public Sub New()
        MyBase.New("Limite de Pessoas")
    End Sub

    Private Sub frmAVISO_LIMITE_PESSOAS_REGISTRO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Visitante Then
            lblMENSAGEM.Text = DLLSessao.TraduzPalavra("O limite de visitantes do registro do sistema foi atingido. Para incluir mais visitantes, amplie o registro.", False, False)
        Else
            lblMENSAGEM.Text = DLLSessao.TraduzPalavra("O limite de pessoas do registro do sistema foi atingido. Para incluir mais pessoas, amplie o registro.", False, False)
        End If
    End Sub
End Class
