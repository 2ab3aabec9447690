Imports Galnelia.DBA

''' <summary>
''' Receivables (contas_receber): the charges of the point of sale, the monthly charges of the
''' people's services (pessoas_servicos) and the financial situation of a person. A person is in
''' debt while a receivable of his own, or of the person he depends on (a dependent's consumption
''' is charged to the titular's account), is unpaid after its due date.
''' </summary>
Partial Public Class ContasReceber
    Private minhaSESSAO As Sessao

    Private Const LOG_INCLUSAO_CONTA_RECEBER As Integer = 140

    Public Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function IncluirContaReceber(ByVal Dados As stuCONTA_RECEBER, ByVal GravarLog As Boolean) As ResultadoGravacaoContaReceber
        If Dados.PessoaID <= 0 OrElse Valor(minhaSESSAO, "select id from pessoas where id = @p0", Dados.PessoaID) Is Nothing Then Return ResultadoGravacaoContaReceber.PessoaIDInvalido
        If Dados.Valor <= 0 Then Return ResultadoGravacaoContaReceber.ValorInvalido
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoContaReceber.UsuarioNaoEncontrado

        If Inclui(minhaSESSAO, "contas_receber", "pessoa_id", Dados.PessoaID, "produto_id", IDOuNulo(Dados.ProdutoID), "quantidade", CDec(Dados.Quantidade),
                  "valor_unitario", CDec(Dados.ValorUnitario), "valor", CDec(Dados.Valor), "vencimento", Dados.Vencimento.Date, "quitado", Dados.Quitado,
                  "criacao_usu_id", minhaSESSAO.DadosUsuario.ID, "criacao_data", Now) = 0 Then Return ResultadoGravacaoContaReceber.RegistroNaoEncontrado

        If GravarLog Then GeraLog(minhaSESSAO, LOG_INCLUSAO_CONTA_RECEBER, "Pessoa ID " & Dados.PessoaID.ToString)
        Return ResultadoGravacaoContaReceber.OK
    End Function

    ''' <summary>
    ''' Charges this month's services: one receivable due today for each service of each person
    ''' not switched off that has no receivable due in this month yet. Services without a value are
    ''' not charged. Returns how many receivables were made.
    ''' </summary>
    Public Function GerarContas() As Integer
        Dim geradas As Integer

        Using dt As DataTable = ServicosSemConta(0)
            For Each dr As DataRow In dt.Rows
                geradas += Inclui(minhaSESSAO, "contas_receber", "pessoa_id", dr("pessoa_id"), "servico_id", dr("servico_id"), "quantidade", 1D,
                                  "valor_unitario", dr("valor"), "valor", dr("valor"), "vencimento", Today, "quitado", False,
                                  "criacao_usu_id", IDOuNulo(minhaSESSAO.DadosUsuario.ID), "criacao_data", Now)
            Next
        End Using

        Return geradas
    End Function

    ''' <summary>True while some service of this month is still to be charged (GerarContas).</summary>
    Public Function ChecaDataGeracaoContasReceber() As Boolean
        Using dt As DataTable = ServicosSemConta(1)
            Return dt.Rows.Count > 0
        End Using
    End Function

    ''' <summary>False when the person is in debt.</summary>
    Public Function ConsultarAcesso(ByVal PessoaID As Integer) As Boolean
        Using dt As DataTable = PessoasEmDebito(PessoaID)
            Return dt.Rows.Count = 0
        End Using
    End Function

    ''' <summary>
    ''' Removes from Tabela the people in debt (SomenteLiberados) or the others; Coluna holds the
    ''' person's id.
    ''' </summary>
    Public Sub RemoverPessoasDataTableSituacaoFinanceira(ByVal Tabela As DataTable, ByVal SomenteLiberados As Boolean, ByVal Coluna As String)
        Dim emDebito As New HashSet(Of Integer)
        Using dt As DataTable = PessoasEmDebito(0)
            For Each dr As DataRow In dt.Rows
                emDebito.Add(CInt(dr("id")))
            Next
        End Using

        For i As Integer = Tabela.Rows.Count - 1 To 0 Step -1
            If emDebito.Contains(CInt(Tabela.Rows(i)(Coluna))) = SomenteLiberados Then Tabela.Rows.RemoveAt(i)
        Next
    End Sub

    ''' <summary>The ids (column id) of the people in debt; only PessoaID's when above 0.</summary>
    Private Function PessoasEmDebito(ByVal PessoaID As Integer) As DataTable
        Const EM_ATRASO As String = "cr.quitado = false and cr.vencimento < @p0"
        Dim sql As String = "select cr.pessoa_id as id from contas_receber cr where " & EM_ATRASO &
                            " union select d.dependente_id from pessoas_dependentes d inner join contas_receber cr on cr.pessoa_id = d.pessoa_id where " & EM_ATRASO
        If PessoaID > 0 Then Return Consulta(minhaSESSAO, "select id from (" & sql & ") t where id = @p1", Today, PessoaID)
        Return Consulta(minhaSESSAO, sql, Today)
    End Function

    ''' <summary>
    ''' The services (pessoa_id, servico_id, valor) of people not switched off that have a value and
    ''' no receivable due in the current month.
    ''' </summary>
    Private Function ServicosSemConta(ByVal MaxRegistros As Integer) As DataTable
        Dim cn As IDBConnection = Cria_Database(minhaSESSAO)
        Dim inicio As New Date(Today.Year, Today.Month, 1)

        cn.PreparaSelectComando("select distinct ps.pessoa_id, ps.servico_id, s.valor from pessoas_servicos ps " &
                                "inner join servicos s on s.id = ps.servico_id " &
                                "inner join pessoas p on p.id = ps.pessoa_id " &
                                "where p.estado <> " & CInt(enumSTATUS.Excluido).ToString & " and s.valor > 0 " &
                                "and not exists (select cr.id from contas_receber cr where cr.pessoa_id = ps.pessoa_id " &
                                "and cr.servico_id = ps.servico_id and cr.vencimento >= @inicio and cr.vencimento < @fim)", MaxRegistros)
        cn.Insere_Parametro("@inicio", inicio, TiposCampos.Data)
        cn.Insere_Parametro("@fim", inicio.AddMonths(1), TiposCampos.Data)
        Return cn.RetornaSelectComando()
    End Function
End Class
