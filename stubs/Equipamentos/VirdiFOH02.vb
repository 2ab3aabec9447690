' Stand-in for a USB fingerprint scanner's driver (not available here): its settings are the program's own.

Public Class VirdiFOH02

    Public Structure Configuracoes
        Public QuantidadeCapturasNecessarias As Integer
    End Structure

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>The captures an enrolment needs: the setting Virdi_Minimo_Captura, 2 when not set.</summary>
    Public Function RetornarConfiguracoes() As Configuracoes
        Dim minimo As Integer
        If Not Integer.TryParse(minhaSESSAO.LerConfig("Virdi_Minimo_Captura"), minimo) Then minimo = 2
        Return New Configuracoes With {.QuantidadeCapturasNecessarias = minimo}
    End Function

End Class
