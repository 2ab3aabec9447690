''' <summary>
''' The notice a device shows next to the name of a person whose account is about to fall due or
''' is overdue while access is still allowed (settings in table avisos_vencimento, one row).
''' </summary>
Partial Public Class AvisosVencimento
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Sub SalvarConfigAvisosVencimento(ByVal Config As stuCONFIG_AVISOS)
        Exclui(minhaSESSAO, "avisos_vencimento")
        With Config
            Inclui(minhaSESSAO, "avisos_vencimento", "exibir_dias_antes_vencimento", .ExibirDiasAntesVencimento, "msg_antes_vencimento", TextoOuNulo(.MsgAntesVencimento),
                   "exibir_dentro_tolerancia", .ExibirDentroTolerancia, "msg_dentro_tolerancia", TextoOuNulo(.MsgDentroTolerancia),
                   "nao_exibir_dependentes", .NaoExibirDependentes)
        End With
    End Sub

    ''' <summary>
    ''' For the person's earliest open account: overdue and ExibirDentroTolerancia gives the
    ''' tolerance notice; due within ExibirDiasAntesVencimento days gives the before-due notice
    ''' (the set message, else a default one). "" otherwise, and for dependants with
    ''' NaoExibirDependentes.
    ''' </summary>
    Public Function VerificaMensagemVencimento(ByVal PessoaID As Integer) As String
        Using dt As DataTable = Consulta(minhaSESSAO, "select * from avisos_vencimento")
            If dt.Rows.Count = 0 Then Return ""
            Dim cfg As DataRow = dt.Rows(0)

            If CBool(cfg("nao_exibir_dependentes")) AndAlso Valor(minhaSESSAO, "select pessoa_id from pessoas_dependentes where dependente_id = @p0", PessoaID) IsNot Nothing Then Return ""

            Dim vencimento As Object = Valor(minhaSESSAO, "select min(vencimento) from contas_receber where pessoa_id = @p0 and quitado = @p1", PessoaID, False)
            If vencimento Is Nothing Then Return ""

            If CDate(vencimento) < Today Then
                If CBool(cfg("exibir_dentro_tolerancia")) Then Return If(LeTexto(cfg, "msg_dentro_tolerancia"), minhaSESSAO.TraduzPalavra("Conta vencida"))
            ElseIf CDate(vencimento) <= Today.AddDays(LeInteiro(cfg, "exibir_dias_antes_vencimento")) Then
                Return If(LeTexto(cfg, "msg_antes_vencimento"), minhaSESSAO.TraduzPalavra("Vence em") & " " & CDate(vencimento).ToString("dd/MM"))
            End If
        End Using
        Return ""
    End Function
End Class
