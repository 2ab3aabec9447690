''' <summary>The registration form's template, an RTF text with tags (config FichaInscricaoRTF).</summary>
Public Class FichaInscricao
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>False when no template was saved.</summary>
    Public Function RetornaDadosRTF(ByRef RTF As String) As Boolean
        RTF = minhaSESSAO.LerConfig("FichaInscricaoRTF")
        Return RTF <> ""
    End Function
End Class
