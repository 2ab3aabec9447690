Imports System.IO
Imports Galnelia.Comum

''' <summary>
''' Imports a punch file into the accesses the way the offline collection does
''' (ComunicacaoOffline.ProcessaRegistrosOffline). The file is then renamed (Renomear; config
''' ImpRegRenomear of the scheduled task) or deleted, so that it is not read twice.
''' </summary>
Public Class ArquivoImportacao
    Private minhaSESSAO As Sessao

    Public Enum TipoResposta
        Ok
        ArquivoImportacaoNaoEncontrado
        ErroAbrirArquivo
        FicheiroSemConfiguracao
        SemEquipamentosCadastrados
    End Enum

    Public Structure stuRESPOSTA_IMPORTACAO
        Dim Resposta As TipoResposta
        Dim Registros As Integer
    End Structure

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>Lines that don't fit the layout, or name a device not registered, are skipped; a file with none that fits is left as it is.</summary>
    Public Function ImportarArquivo(ByVal Arquivo As String, ByVal Renomear As Boolean) As stuRESPOSTA_IMPORTACAO
        Dim resposta As New stuRESPOSTA_IMPORTACAO
        Dim equipamentos As New Dictionary(Of String, Integer)
        Dim registros As New List(Of stuDADOSOFFLINE)
        Dim linhas() As String

        If String.IsNullOrEmpty(Arquivo) OrElse Not File.Exists(Arquivo) Then
            resposta.Resposta = TipoResposta.ArquivoImportacaoNaoEncontrado
            Return resposta
        End If

        Using dt As DataTable = New Consultas(minhaSESSAO).RetornaTabela("select id, codigo from equipamentos")
            For Each linha As DataRow In dt.Rows
                equipamentos(linha("codigo").ToString) = CInt(linha("id"))
            Next
        End Using
        If equipamentos.Count = 0 Then
            resposta.Resposta = TipoResposta.SemEquipamentosCadastrados
            Return resposta
        End If

        Try
            linhas = File.ReadAllLines(Arquivo)
        Catch ex As Exception
            GravaErro(minhaSESSAO, ex)
            resposta.Resposta = TipoResposta.ErroAbrirArquivo
            Return resposta
        End Try

        For Each linha As String In linhas
            ' Uma batida por linha, como as grava o arquivo de batidas dos equipamentos: matrícula;dd/MM/aaaa;HH:mm:ss;entrada|saida;código do equipamento[;função]
            Dim campos() As String = linha.Split(";"c)
            Dim registro As New stuDADOSOFFLINE
            Dim hora As TimeSpan

            If campos.Length < 5 OrElse Not Date.TryParseExact(campos(1).Trim, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, registro.Data) OrElse
               Not TimeSpan.TryParse(campos(2).Trim, hora) OrElse Not equipamentos.TryGetValue(TiraZerosEsquerda(campos(4).Trim), registro.EquipamentoID) Then Continue For

            registro.Matricula = campos(0).Trim
            registro.Hora = hora.ToString("hh\:mm\:ss")
            registro.EquipamentoCodigo = TiraZerosEsquerda(campos(4).Trim)
            registro.TipoRegistro = If(campos(3).Trim.Equals("saida", StringComparison.CurrentCultureIgnoreCase), TiposRegistroAcesso.Saida, TiposRegistroAcesso.Entrada)
            If campos.Length < 6 OrElse Not Integer.TryParse(campos(5), registro.Funcao) Then registro.Funcao = 255
            registro.Confirmado = True
            registros.Add(registro)
        Next

        If registros.Count = 0 AndAlso linhas.Any(Function(l) l.Trim <> "") Then
            resposta.Resposta = TipoResposta.FicheiroSemConfiguracao
            Return resposta
        End If

        Using comunicacao As New ComunicacaoOffline(minhaSESSAO)
            comunicacao.ProcessaRegistrosOffline(registros)
        End Using
        resposta.Registros = registros.Count

        If Renomear Then
            File.Move(Arquivo, Arquivo & "." & Now.ToString("yyyyMMddHHmmss"))
        Else
            File.Delete(Arquivo)
        End If

        resposta.Resposta = TipoResposta.Ok
        Return resposta
    End Function
End Class
