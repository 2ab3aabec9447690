Partial Public Class RestricoesCadastros

    Public Enum TiposAcao
        Incluir
        Alterar
        Excluir

        ''' <summary>
        ''' Inserir is an alias of Incluir, both 0; Alterar is 1 and Excluir 2.
        ''' </summary>
        Inserir = Incluir
    End Enum

    ''' <summary>Screen a user restriction applies to.</summary>
    Public Enum TiposTelasCadastro
        ''' <summary>
        ''' Pessoas is 0 and each screen after it takes the next value, up to
        ''' RelatoriosPersonalizados at 10.
        ''' </summary>
        Pessoas
        cadCLASSIFICACAO
        cadEMPRESA
        cadESTADO_CIVIL
        cadFILTRO1
        cadFILTRO2
        cadFILTRO3
        cadFILTRO4
        cadFILTRO5
        Clube_Nivel_de_Acesso
        RelatoriosPersonalizados
    End Enum

End Class
