Partial Public Class Empresas

    ''' <summary>
    ''' Every field besides ID is free text, so CNPJ, CEP and phone numbers keep whatever formatting
    ''' they were given.
    ''' </summary>
    Public Structure stuEMPRESA
        Public ID As Integer
        Public Nome As String
        Public CNPJ As String
        Public Inscricao As String
        Public Endereco As String
        Public Bairro As String
        Public Cidade As String
        Public UF As String
        Public CEP As String
        Public Telefone As String
        Public Fax As String
        Public Responsavel As String
        Public Obs As String
    End Structure

    ''' <summary>
    ''' Sucesso is the sole member and equals 0, the default value.
    ''' </summary>
    Public Enum ResultadoGravacaoEmpresa
        Sucesso
    End Enum

End Class
