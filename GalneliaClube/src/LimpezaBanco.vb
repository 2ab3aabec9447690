' Marks people as dismissed (estado Desligado) in two passes: people with no access event in a set
' number of days, and people whose receivables are overdue by more than another set number of
' days. ExecutaLimpeza first calls InstanciarObjetosExecutarLimpeza to build the helpers and
' reload settings, then runs each pass only when its day count is above zero. For each person, a
' pass reports progress through Processo, clears the badge and card numbers unless the settings
' keep them, and updates that pessoas row. Cancelar sets a flag that both loops check before each
' person.
Option Strict Off
Imports System
Imports System.Text
Imports Galnelia.DBA
Imports Galnelia.Comum

Public Class LimpezaBanco
    Private minhaSESSAO As Comum.Sessao
    ''' <summary>
    ''' Set by Cancelar and reset at the start of each ExecutaLimpeza; read inside both loops and
    ''' again after they finish.
    ''' </summary>
    Private cancelado As Boolean
    ''' <summary>
    ''' cadastroPessoas, dataBase and configs are filled only by InstanciarObjetosExecutarLimpeza,
    ''' so both passes depend on it running first.
    ''' </summary>
    Private cadastroPessoas As Pessoas
    Private dataBase As IDBConnection
    Private configs As stCONFIG

    Const MSG_LIMPEZA_DESLIGAR_PESSOAS_DIAS = "Desligando pessoas sem acessos..."
    Const CFG_LIMPEZA_DESLIGAR_PESSOAS_DIAS = "CfgLimpezaDesligarPessoasDias"

    Const MSG_LIMPEZA_DESLIGAR_PESSOAS_DEBITOS = "Desligando pessoas em débito..."
    Const CFG_LIMPEZA_DESLIGAR_PESSOAS_DIAS_DEBITO = "DesligarPessoasEmDebitoDias"

    ''' <summary>
    ''' A day count of zero turns off its pass.
    ''' </summary>
    Structure stCONFIG
        Dim DesligarPessoasDias As Integer
        Dim DesligarPessoasDiasDebito As Integer

        Dim ManterNumerosDePessoasDesligadas As Boolean
    End Structure

    ''' <summary>
    ''' Each pass first raises Passo 0 to announce Total, then raises 1 through Total, one per
    ''' person.
    ''' </summary>
    Public Event Processo(ByVal Mensagem As String, ByVal Passo As Integer, ByVal Total As Integer)

    Sub New(ByVal DLLSessao As Comum.Sessao)
        minhaSESSAO = DLLSessao
    End Sub
    ''' <summary>
    ''' Stores the two day counts as text under their config keys.
    ''' </summary>
    Public Sub AlterarConfiguracoes(ByVal configs As stCONFIG)
        minhaSESSAO.SalvarConfig(CFG_LIMPEZA_DESLIGAR_PESSOAS_DIAS, configs.DesligarPessoasDias.ToString())
        minhaSESSAO.SalvarConfig(CFG_LIMPEZA_DESLIGAR_PESSOAS_DIAS_DEBITO, configs.DesligarPessoasDiasDebito.ToString())
    End Sub
    Public Function ReceberConfiguracoes() As stCONFIG
        Dim config As stCONFIG

        ' TryParse leaves the value at 0 when the key is missing or not numeric, which turns the
        ' pass off. The Boolean below falls back to False in the same way, so numbers are cleared
        ' by default.
        Integer.TryParse(minhaSESSAO.LerConfig(CFG_LIMPEZA_DESLIGAR_PESSOAS_DIAS), config.DesligarPessoasDias)
        Integer.TryParse(minhaSESSAO.LerConfig(CFG_LIMPEZA_DESLIGAR_PESSOAS_DIAS_DEBITO), config.DesligarPessoasDiasDebito)

        Boolean.TryParse(minhaSESSAO.LerConfig("ManterNumerosPessoasDeligadas"), config.ManterNumerosDePessoasDesligadas)

        Return config
    End Function

    ''' <summary>
    ''' Returns an empty string on success, a translated error text if an exception escaped, or the
    ''' cancel text. The cancel check comes last, so it replaces an error message.
    ''' </summary>
    Public Function ExecutaLimpeza() As String
        Dim msg As String = ""

        ' Reset so a Cancelar from an earlier run does not stop this one.
        cancelado = False

        Try
            If cancelado = False Then
                InstanciarObjetosExecutarLimpeza()

                If configs.DesligarPessoasDias > 0 Then
                    ExecutarLimpezaPessoasSemAcesso()
                End If

                ' If the first pass throws, the debt pass is skipped, because the Catch ends the
                ' whole run.
                If configs.DesligarPessoasDiasDebito > 0 Then
                    ExecutarLimpezaPessoasDebito()
                End If
            End If
        Catch ex As Exception
            msg = minhaSESSAO.TraduzPalavra("Houve um erro ao executar a limpeza, consulte o log de erros para maiores detalhes")
            Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
        End Try

        If cancelado = True Then msg = minhaSESSAO.TraduzPalavra("Limpeza cancelada")

        Return msg
    End Function
    Public Sub Cancelar()
        cancelado = True
    End Sub

    ''' <summary>
    ''' Descrição: obtém uma lista com os Ids das pessoas com débitos desejados
    ''' </summary>
    ''' <returns>Retorna uma List(Of String)</returns>
    Private Function MontarStringIdsDebito() As List(Of String)
        Dim lstIdsDebitos As New List(Of String)

        Dim rpts As New Relatorios(minhaSESSAO)
        Dim filtro As Relatorios.stuFILTRO_CONTA_RECEBER_ATRASO

        filtro = New Relatorios.stuFILTRO_CONTA_RECEBER_ATRASO
        ' Asks the report for receivables overdue compared with the configured days using operator
        ' Maior, leaving out people who are already dismissed.
        filtro.DiasAtraso = configs.DesligarPessoasDiasDebito
        filtro.PessoasDesligadas = False
        filtro.TipoOperador = Relatorios.TOperadorContasReceber.Maior

        Dim dt As DataTable = rpts.DtContasReceberEmAtraso(filtro)

        For Each row As DataRow In dt.Rows
            ' Ids are kept as text and turned back into integers with CInt when each person is
            ' updated.
            lstIdsDebitos.Add(row("id").ToString())
        Next

        Return lstIdsDebitos
    End Function

    ''' <summary>
    ''' Descrição: executa a limpeza das pessoas sem acesso.
    ''' </summary>
    Private Sub ExecutarLimpezaPessoasSemAcesso()
        Dim consulta As Consultas

        Dim strSQL As StringBuilder
        Dim dtPessoas As DataTable

        Dim count As Integer

        consulta = New Consultas(minhaSESSAO)
        strSQL = New StringBuilder

        strSQL.Clear()
        ' Selects people who are not dismissed and have no access event on or after today's
        ' midnight minus N days. For example, with N = 30, one access in the last 30 days keeps
        ' the person out of the list.
        strSQL.Append("select id from pessoas where estado <> ")
        strSQL.Append(CInt(TipoEstadoPessoa.Desligado))
        strSQL.Append(" and not id in (")
        strSQL.Append("select p.id from pessoas p, eventos_acessos a where p.id = a.pessoa_id and a.data >= ")
        strSQL.Append(consulta.DataSQL(DateTime.Now.Date.AddDays(configs.DesligarPessoasDias * -1)))
        strSQL.Append(")")

        dtPessoas = consulta.RetornaTabela(strSQL.ToString())

        Try
            RaiseEvent Processo(MSG_LIMPEZA_DESLIGAR_PESSOAS_DIAS, 0, dtPessoas.Rows.Count)

            For count = 0 To dtPessoas.Rows.Count - 1
                ' Cancellation is checked only before each person starts, so the current person is
                ' finished and earlier updates stay.
                If cancelado = True Then Exit For

                RaiseEvent Processo(MSG_LIMPEZA_DESLIGAR_PESSOAS_DIAS, count + 1, dtPessoas.Rows.Count)

                ' Clears both the badge (Cracha) and card (Cartao) numbers by setting them to an
                ' empty string.
                If configs.ManterNumerosDePessoasDesligadas = False Then
                    cadastroPessoas.AlterarNumero(CInt(dtPessoas.Rows(count)("id")), Comum.TiposNumero.Cracha, "")
                    cadastroPessoas.AlterarNumero(CInt(dtPessoas.Rows(count)("id")), Comum.TiposNumero.Cartao, "")
                End If

                ' Builds and runs one update per person that sets estado to Desligado where id
                ' matches.
                dataBase.Inicia_Update("pessoas")
                dataBase.Insere_Campo("estado", CInt(TipoEstadoPessoa.Desligado), TiposCampos.Inteiro)
                dataBase.Insere_Where("id", CInt(dtPessoas.Rows(count)("id")), TiposCampos.Inteiro, "=")
                dataBase.Atualiza()
            Next
        Finally
            If dtPessoas IsNot Nothing Then dtPessoas.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Descrição: executa a limpeza de pessoas com débitos.
    ''' </summary>
    Private Sub ExecutarLimpezaPessoasDebito()
        Dim count As Integer
        Dim lstIdsDebitos As List(Of String) = MontarStringIdsDebito()

        ' An empty list ends the pass before any Processo event, while the access pass still
        ' raises a 0-of-0 event.
        If lstIdsDebitos.Count = 0 Then Exit Sub

        RaiseEvent Processo(MSG_LIMPEZA_DESLIGAR_PESSOAS_DEBITOS, 0, lstIdsDebitos.Count)

        For count = 0 To lstIdsDebitos.Count - 1
            If cancelado = True Then Exit For

            RaiseEvent Processo(MSG_LIMPEZA_DESLIGAR_PESSOAS_DEBITOS, count + 1, lstIdsDebitos.Count)

            If configs.ManterNumerosDePessoasDesligadas = False Then
                cadastroPessoas.AlterarNumero(CInt(lstIdsDebitos.Item(count)), Comum.TiposNumero.Cracha, "")
                cadastroPessoas.AlterarNumero(CInt(lstIdsDebitos.Item(count)), Comum.TiposNumero.Cartao, "")
            End If

            dataBase.Inicia_Update("pessoas")
            dataBase.Insere_Campo("estado", CInt(TipoEstadoPessoa.Desligado), TiposCampos.Inteiro)
            dataBase.Insere_Where("id", CInt(lstIdsDebitos.Item(count)), TiposCampos.Inteiro, "=")
            dataBase.Atualiza()
        Next
    End Sub

    ''' <summary>
    ''' Creates a new Pessoas and connection on every run and reloads settings, so values saved with
    ''' AlterarConfiguracoes take effect on the next run.
    ''' </summary>
    Private Sub InstanciarObjetosExecutarLimpeza()
        cadastroPessoas = New Pessoas(minhaSESSAO)
        dataBase = Cria_Database(minhaSESSAO)

        ' Ler configurações
        configs = ReceberConfiguracoes()
    End Sub
End Class
