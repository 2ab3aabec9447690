''' <summary>
''' Messages for one person (table mensagens_especificas): a text for the device display and a
''' popup text for the monitors, on one device or on all (equipamento_id NULL).
''' </summary>
Partial Public Class MensagensEspecificas
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>The id of the person's message for the device (one for that device first), with a popup text when Popup, else with a display text; 0 when none.</summary>
    Public Function RetornaID(ByVal PessoaID As Integer, ByVal EquipamentoID As Integer, ByVal Popup As Boolean) As Integer
        Dim coluna As String = If(Popup, "mensagem_popup", "mensagem")
        Return CInt(If(Valor(minhaSESSAO, "select id from mensagens_especificas where pessoa_id = @p0 and (equipamento_id = @p1 or equipamento_id is null) and " &
                             coluna & " <> '' order by equipamento_id, id", PessoaID, EquipamentoID), 0))
    End Function

    Public Function LocalizarMensagem(ByVal MensagemID As Integer, ByRef Dados As stuMensagemEspecifica) As Boolean
        Using dt As DataTable = Consulta(minhaSESSAO, "select pessoa_id, mensagem, mensagem_popup from mensagens_especificas where id = @p0", MensagemID)
            If dt.Rows.Count = 0 Then Return False
            Dados.PessoaID = LeInteiro(dt.Rows(0), "pessoa_id")
            Dados.Mensagem = LeTexto(dt.Rows(0), "mensagem")
            Dados.MensagemPopup = LeTexto(dt.Rows(0), "mensagem_popup")
        End Using
        Return True
    End Function
End Class
