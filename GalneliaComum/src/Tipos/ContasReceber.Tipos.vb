Partial Public Class ContasReceber

    Public Structure stuCONTA_RECEBER
        Public PessoaID As Integer
        Public ProdutoID As Integer
        Public Quantidade As Double
        ''' <summary>
        ''' ValorUnitario is Single while Quantidade and Valor are Double, so a product of them is
        ''' computed as Double.
        ''' </summary>
        Public ValorUnitario As Single
        Public Valor As Double
        Public Vencimento As Date
        Public Quitado As Boolean
    End Structure

    ''' <summary>
    ''' OK is 0 and the default; the failure reasons follow as 1 to 4 in declaration order.
    ''' </summary>
    Public Enum ResultadoGravacaoContaReceber
        OK
        PessoaIDInvalido
        ValorInvalido
        UsuarioNaoEncontrado
        RegistroNaoEncontrado
    End Enum

End Class
