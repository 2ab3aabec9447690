' Stand-in for the maker's remote services (remote backup, automatic update, remote log), which can't be had:
' there is no contract with them here, so every check answers that, no update is ever offered and no log is sent.

Public Class ServicosOnline

    Public Enum TipoServicoOnline
        BackupRemoto
        AtualizacaoAutomatica
    End Enum

    Public Enum ResultadoVerificacaoBackupRemoto
        Ok
        FalhaAutenticacao
        NaoExisteContrato
        ServicoDesconhecido
        SemConfiguracaoFTP
        VencimentoContrato
    End Enum

    Public Enum ResultadoVerificacaoAtualizacaoAutomatica
        Ok
        FalhaAutenticacao
        NaoExisteContrato
        ServicoDesconhecido
        VencimentoContrato
        NENHUMA_ATUALIZACAO_DISPONIVEL
    End Enum

    Public Enum ResultadoSalvarLogRemoto
        Ok
        FalhaAutenticacao
        FalhaConexao
    End Enum

    Private minhaSESSAO As Sessao
    ''' <summary>The program's version, as last told (major.minor.build).</summary>
    Private mVersao As String = ""

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Sub InformaVersao(ByVal Major As String, ByVal Minor As String, ByVal Build As String)
        mVersao = Major & "." & Minor & "." & Build
    End Sub

    ''' <summary>No contract: the service, FTP account and file name are left as they were.</summary>
    Public Function VerificaBackupRemoto(ByVal Cnpj As String, ByRef ServicoIdUpload As Integer, ByRef ServicoId As Integer, ByRef Extensao As String,
                                         ByRef UsuarioFTP As String, ByRef SenhaFTP As String) As ResultadoVerificacaoBackupRemoto
        Return ResultadoVerificacaoBackupRemoto.NaoExisteContrato
    End Function

    ''' <summary>No contract: no version or download address is given.</summary>
    Public Function VerificaAtualizacaoAutomatica(ByVal Cnpj As String, ByRef ServicoIdDownload As Integer, ByRef Versao As String, ByRef Caminho As String) As ResultadoVerificacaoAtualizacaoAutomatica
        Return ResultadoVerificacaoAtualizacaoAutomatica.NaoExisteContrato
    End Function

    ''' <summary>No update was downloaded, so there is none to install.</summary>
    Public Function VerificaInstalarAtualizacao(ByRef CaminhoArquivo As String) As Boolean
        Return False
    End Function

    ''' <summary>The log can't reach the maker's server.</summary>
    Public Function SalvarLog(ByVal ServicoId As Integer, ByVal Inicio As Date, ByVal Fim As Date, ByVal Mensagem As String, ByVal Tipo As TipoServicoOnline) As ResultadoSalvarLogRemoto
        Return ResultadoSalvarLogRemoto.FalhaConexao
    End Function

End Class
