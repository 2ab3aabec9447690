''' <summary>
''' The results of scheduled runs the user has not read yet: every task or communication whose
''' last result is not "OK" and that was not dismissed (lido).
''' </summary>
Public Class AvisoTarefa
    Private minhaSESSAO As Sessao

    ''' <summary>tipoTarefa of the rows: 1 agenda_tarefas, 2 agenda_comunicacao.</summary>
    Private Const TIPO_TAREFA As Byte = 1
    ''' <summary>
    ''' Ids of the two schedule tables are counted separately, so tipoTarefa tells the caller which
    ''' table a row's id belongs to.
    ''' </summary>
    Private Const TIPO_COMUNICACAO As Byte = 2

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>Columns id, tarefa, momento, ultimaExecucao, resultado, tipoTarefa (frmAVISO_TAREFAS).</summary>
    Public Function RetornarAvisosPendentes() As DataTable
        Dim avisos As New DataTable
        avisos.Columns.Add("id", GetType(Integer))
        avisos.Columns.Add("tarefa", GetType(String))
        avisos.Columns.Add("momento", GetType(String))
        avisos.Columns.Add("ultimaExecucao", GetType(Date))
        avisos.Columns.Add("resultado", GetType(String))
        avisos.Columns.Add("tipoTarefa", GetType(Byte))

        ' These names are indexed by tipo_tarefa 0 to 6, in that order.
        Dim nomes As String() = {"Importar pessoas", "Cópia de segurança", "Limpeza do banco de dados", "Gerar contas a receber",
                                 "Verificar atualização", "Avisos por e-mail", "Importar registros de acesso"}
        Dim consulta As New Consultas(minhaSESSAO)
        ' Rows count as pending when they are not dismissed, have a result, and that result is not
        ' 'OK'. A row that never ran (null result) is left out.
        Const PENDENTES As String = " where lido = false and resultado_execucao is not null and resultado_execucao <> 'OK' order by id"

        Using dt As DataTable = consulta.RetornaTabela("select id, tipo_tarefa, tipo_momento, data, hora, ultima_atualizacao, resultado_execucao from agenda_tarefas" & PENDENTES)
            For Each linha As DataRow In dt.Rows
                Dim tipo As Integer = If(IsDBNull(linha("tipo_tarefa")), -1, CInt(linha("tipo_tarefa")))
                ' A null or out-of-range tipo_tarefa gets an empty name instead of an index error;
                ' for example, tipo 7 with seven names gives "".
                Dim nome As String = If(tipo >= 0 AndAlso tipo < nomes.Length, minhaSESSAO.TraduzPalavra(nomes(tipo)), "")
                ' ultima_atualizacao is shown as the last execution, so rows marked "Tarefa não
                ' executada" show the time they were marked.
                avisos.Rows.Add(linha("id"), nome, Momento(linha, "tipo_momento"), linha("ultima_atualizacao"), linha("resultado_execucao"), TIPO_TAREFA)
            Next
        End Using

        Using dt As DataTable = consulta.RetornaTabela("select id, tarefa, data, hora, ultima_atualizacao, resultado_execucao from agenda_comunicacao" & PENDENTES)
            For Each linha As DataRow In dt.Rows
                ' Every communication row gets the same name; this table keeps its momento in the
                ' tarefa column.
                avisos.Rows.Add(linha("id"), minhaSESSAO.TraduzPalavra("Comunicação com os equipamentos"), Momento(linha, "tarefa"), linha("ultima_atualizacao"), linha("resultado_execucao"), TIPO_COMUNICACAO)
            Next
        End Using

        Return avisos
    End Function

    Private Function Momento(ByVal Linha As DataRow, ByVal ColunaMomento As String) As String
        ' A null momento is described as 0, that is, daily.
        Return DescreveMomento(minhaSESSAO, If(IsDBNull(Linha(ColunaMomento)), 0, CInt(Linha(ColunaMomento))), Linha("data"), Linha("hora").ToString)
    End Function
End Class
