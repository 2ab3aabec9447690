Imports System.IO
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components

Partial Module modPUBLICO

    ''' <summary>The mark an unregistered system puts on its reports, as on the devices' displays.</summary>
    Private Const MARCA_DEMONSTRACAO As String = "Em Demonstração"

    ''' <summary>
    ''' Fills the variables every template reads: Logo (the company's, else the program's logo
    ''' jcm.lgt in Caminho when there is one), NomePrograma and, on an unregistered system,
    ''' Demonstracao with the trial mark.
    ''' </summary>
    Public Sub ConfiguraRelatorio(ByVal Rel As StiReport, ByVal Logo As Image, ByVal Caminho As String, ByVal NomePrograma As String, Optional ByVal NaoRegistrado As Boolean = False)
        If Logo Is Nothing AndAlso File.Exists(Caminho & "jcm.lgt") Then Logo = AbrirImagem(Caminho & "jcm.lgt")

        Rel.Dictionary.Variables("Logo").ValueObject = Logo
        Rel.Dictionary.Variables("NomePrograma").Value = NomePrograma
        If NaoRegistrado Then Rel.Dictionary.Variables("Demonstracao").Value = MARCA_DEMONSTRACAO
    End Sub

    ''' <summary>Translates the texts of the report's components into the session's language.</summary>
    Public Sub TraduzRelatorio(ByVal Rel As StiReport, ByVal SessaoAtual As Sessao)
        For Each componente As StiComponent In Rel.GetComponents()
            If TypeOf componente Is StiText Then
                Dim texto As StiText = CType(componente, StiText)
                texto.Text = SessaoAtual.TraduzPalavra(texto.Text)
            End If
        Next
    End Sub

End Module
