Partial Public Class PessoasDigitais

    ''' <summary>
    ''' One fingerprint template of a person. TipoBiometria holds a ScannersDigitais.TiposBiometrias
    ''' value (typed Integer: the scanner types live in the device assembly).
    ''' </summary>
    Public Structure stuDIGITAL
        Public PessoaID As Integer
        Public MatriculaDigital As String
        Public Dedo As Byte
        Public Master As Boolean
        Public Panico As Boolean
        Public Template As Byte()
        Public TemplateCodigo As String
        Public TemplateQualidade As Byte
        Public TipoBiometria As Integer
        Public ImagensDigitais As Image()
        Public ControleReg As ControleDeRegistro
    End Structure

    ''' <summary>Result of IncluirDigital/AlterarDigital; Sucesso is what the recording returns when it succeeds.</summary>
    Public Enum ResultadoGravacaoDigital
        Sucesso = 0
        PessoaNaoEncontrada
        UsuarioNaoEncontrado
        NIdentificadorInvalido
        CodigoInvalido
        CodigoDuplicado
        TemplateInvalido
    End Enum

End Class
