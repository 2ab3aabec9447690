' Saves and loads four consumption settings as strings through the session's SalvarConfig and
' LerConfig, each under its own key. SalvaConfigs writes them in the format that CarregaConfigs
' parses back, and CarregaConfigs supplies defaults when a value is missing.
Imports Galnelia.Comum

Public Class ConfigConsumo
    Private minhaSESSAO As Sessao

    Private Const CONFIG_LOCALIZAR_COM_DIGITAL As String = "CONFIG_FC_localizar_com_digital"
    Private Const CONFIG_PERGUNTAR_PRAZO_VISTA As String = "CONFIG_FC_perguntar_aprazo_avista"
    Private Const CONFIG_FORMA_PGTO_PADRAO As String = "CONFIG_FC_forma_pagto_padrao"
    Private Const CONFIG_IMPRIMIR_TICKET As String = "CONFIG_FC_imprimir_ticket_ao_salvar"

    Public Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>
    ''' Returns False if any write throws. Writes made before the failure are not undone.
    ''' </summary>
    Public Function SalvaConfigs(ByVal Configs As stuConfigs) As Boolean
        Try
            minhaSESSAO.SalvarConfig(CONFIG_LOCALIZAR_COM_DIGITAL, Configs.LocalizarComDigital.ToString)
            minhaSESSAO.SalvarConfig(CONFIG_PERGUNTAR_PRAZO_VISTA, Configs.PerguntarAPrazoAvista.ToString)
            ' The payment form is stored as its byte number, e.g. APrazo as 1, to match the CByte
            ' conversion in CarregaConfigs.
            minhaSESSAO.SalvarConfig(CONFIG_FORMA_PGTO_PADRAO, CByte(Configs.FormaPagamento).ToString)
            minhaSESSAO.SalvarConfig(CONFIG_IMPRIMIR_TICKET, Configs.ImprimirTicketAoFecharVenda.ToString)

            SalvaConfigs = True

        Catch ex As Exception
            SalvaConfigs = False
        End Try
    End Function

    Public Function CarregaConfigs() As stuConfigs
        Dim CONFIG As String
        Dim retorno As stuConfigs

        CONFIG = Me.minhaSESSAO.LerConfig(CONFIG_LOCALIZAR_COM_DIGITAL)
        ' Only the exact text True enables this, so a missing or different value means False.
        retorno.LocalizarComDigital = CONFIG.Equals("True")

        CONFIG = Me.minhaSESSAO.LerConfig(CONFIG_PERGUNTAR_PRAZO_VISTA)
        ' The test is inverted: anything except the exact text False, including an absent value,
        ' leaves the question enabled.
        retorno.PerguntarAPrazoAvista = Not CONFIG.Equals("False")

        CONFIG = Me.minhaSESSAO.LerConfig(CONFIG_FORMA_PGTO_PADRAO)
        ' With no stored value, FormaPagamento keeps its default of 0, which is AVista. A
        ' non-numeric value makes CByte throw, and nothing in this method catches it.
        If Not String.IsNullOrEmpty(CONFIG) Then
            retorno.FormaPagamento = CType(CByte(CONFIG), TFormaPagamento)
        End If

        CONFIG = Me.minhaSESSAO.LerConfig(CONFIG_IMPRIMIR_TICKET)
        retorno.ImprimirTicketAoFecharVenda = CONFIG.Equals("True")

        Return retorno
    End Function

    Public Structure stuConfigs
        Dim LocalizarComDigital As Boolean
        Dim PerguntarAPrazoAvista As Boolean
        Dim FormaPagamento As TFormaPagamento
        Dim ImprimirTicketAoFecharVenda As Boolean
    End Structure

    Public Enum TFormaPagamento As Byte
        AVista = 0
        APrazo = 1
    End Enum
End Class
