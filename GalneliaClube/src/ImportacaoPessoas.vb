Imports System.IO
Imports Galnelia.Comum

''' <summary>
''' Imports people from a text file (config ImpPesArquivo for the scheduled task). A person whose
''' identifier is already registered is updated; a new one gets schedule 1 and level 1, as the
''' import of databases gives them. Lines that can't be saved are written to the error log.
''' </summary>
Public Class ImportacaoPessoas
    Private minhaSESSAO As Sessao

    Public Enum TipoResposta
        Ok
        ArquivoImportacaoNaoEncontrado
        ErroAbrirArquivo
        Cancelado
    End Enum

    Public Structure stuRESPOSTA_IMPORTACAO
        Dim Resposta As TipoResposta
        Dim Importadas As Integer
        Dim Recusadas As Integer
    End Structure

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function ImportarArquivo(ByVal Arquivo As String) As stuRESPOSTA_IMPORTACAO
        Dim resposta As New stuRESPOSTA_IMPORTACAO
        Dim linhas() As String

        If String.IsNullOrEmpty(Arquivo) OrElse Not File.Exists(Arquivo) Then
            resposta.Resposta = TipoResposta.ArquivoImportacaoNaoEncontrado
            Return resposta
        End If

        Try
            linhas = File.ReadAllLines(Arquivo)
        Catch ex As Exception
            GravaErro(minhaSESSAO, ex)
            resposta.Resposta = TipoResposta.ErroAbrirArquivo
            Return resposta
        End Try

        Dim cadastro As New Pessoas(minhaSESSAO)
        Dim classificacoes As New Classificacoes(minhaSESSAO)
        Dim empresas As New Empresas(minhaSESSAO)

        For i As Integer = 0 To linhas.Length - 1
            If linhas(i).Trim = "" Then Continue For

            ' Uma pessoa por linha: n_identificador;nome;classificação;empresa (classificação e empresa pelos nomes cadastrados)
            Dim campos() As String = (linhas(i) & ";;;").Split(";"c)
            Dim dados As New Pessoas.stuPESSOA
            Dim resultado As Pessoas.ResultadoGravacaoPessoa
            Dim id As Integer = cadastro.RetornaID(Pessoas.CamposPesquisa.NIdentificador, campos(0).Trim)

            If id = 0 OrElse Not cadastro.LocalizarPessoa(id, dados) Then
                id = 0
                dados.NIdentificador = campos(0).Trim
                dados.EstadoCivilID = Integer.MinValue
                dados.HorarioID = 1
                dados.NivelID = 1
            End If
            dados.Nome = campos(1).Trim
            dados.ClassificacaoID = classificacoes.RetornaID(campos(2).Trim)
            dados.EmpresaID = empresas.RetornaID(campos(3).Trim)

            If id = 0 Then
                resultado = cadastro.IncluirPessoa(dados)
            Else
                resultado = cadastro.AlterarPessoa(id, dados)
            End If

            If resultado = Pessoas.ResultadoGravacaoPessoa.Sucesso Then
                resposta.Importadas += 1
            Else
                resposta.Recusadas += 1
                GravaErro(minhaSESSAO, New Exception(minhaSESSAO.TraduzPalavra("Linha") & " " & (i + 1).ToString & ": " & linhas(i) & " - " & resultado.ToString))
            End If
        Next

        resposta.Resposta = TipoResposta.Ok
        Return resposta
    End Function
End Class
