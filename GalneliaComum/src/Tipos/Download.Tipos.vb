Partial Public Class Download

    Public Enum RespostaDownloadArquivo
        Ok
        FalhaConectarServidor
        CanceladoUsuario
        ErroExecutar
        ArquivoJaBaixado
    End Enum

    Public Enum RespostaUploadArquivo
        Ok
        FalhaConectarServidor
        CanceladoUsuario
        ErroExecutar
        ArquivoLocalInvalido
        LimiteEsgotado
        FalhaApagarArquivosAntigos
    End Enum

    ''' <summary>What to do when the remote file exists (config BacRemotoArquivoExiste "1" = overwrite).</summary>
    Public Enum TipoAcaoArquivoExiste
        Renomear = 0
        Sobrescrever = 1
    End Enum

    ''' <summary>What to do when the remote space is used up (config BacRemotoSemEspaco "1" = delete old files).</summary>
    Public Enum TipoAcaoLmiteEsgotado
        Cancelar = 0
        ApagarAutomaticamente = 1
    End Enum

End Class
