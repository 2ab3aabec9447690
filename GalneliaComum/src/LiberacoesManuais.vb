''' <summary>The turnstile releases an operator makes by hand (table liberacoes_manuais).</summary>
Partial Public Class LiberacoesManuais
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>Records the release; its hour is kept as seconds since midnight.</summary>
    Public Sub IncluirLiberacaoManual(ByVal Dados As DadosLiberacoesManuais)
        Inclui(minhaSESSAO, "liberacoes_manuais", "data", Dados.Data.Date, "hora", CInt(Dados.Hora.TimeOfDay.TotalSeconds),
               "equipamento_id", IDOuNulo(Dados.EquipamentoId), "usuario_id", IDOuNulo(Dados.UsuarioId), "tipo_liberacao", CInt(Dados.TipoLiberacao))
    End Sub
End Class
