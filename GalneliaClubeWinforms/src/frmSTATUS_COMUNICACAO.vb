Imports System.ServiceModel
Imports Galnelia.Comum

''' <summary>
''' The devices' state: whether the online server runs, and for each device the
''' user may see whether it is online in the register, connected to the server (as the server
''' reports it), reached through the server (ComunicacaoOffline.ComunicarPeloServidor) and held by
''' an offline job (the mark ComunicacaoOffline keeps, with its time).
''' </summary>
Public Class frmSTATUS_COMUNICACAO

    ''' <summary>
    ''' The state is read once on opening. Atualizar reads it again.
    ''' </summary>
    Private Sub frmSTATUS_COMUNICACAO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        Atualiza()
    End Sub

    Private Sub btnATUALIZAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnATUALIZAR.Click
        Atualiza()
    End Sub

    ''' <summary>
    ''' Builds the whole table again on each call. The channel to the online server exists only
    ''' while this method runs and is closed before the grid is bound.
    ''' </summary>
    Private Sub Atualiza()
        Dim ip As String = "", porta As String = ""
        Dim fabrica As ChannelFactory(Of IWCFServicoOnline) = Nothing
        Dim servidor As IWCFServicoOnline = Nothing

        ' The address read here appears in the label whether or not the service runs.
        RetornaIPePortaServidorOnline(ip, porta, DLLSessao)
        If ServicoRodando(DLLSessao) Then
            ' No security mode. Open times out in 3 seconds and each call in 10, so an unreachable
            ' server holds the screen only that long.
            Dim canal As New NetTcpBinding(SecurityMode.None) With {.OpenTimeout = TimeSpan.FromSeconds(3), .SendTimeout = TimeSpan.FromSeconds(10), .ReceiveTimeout = TimeSpan.FromSeconds(10)}
            fabrica = New ChannelFactory(Of IWCFServicoOnline)(canal, "net.tcp://" & ip & ":" & porta)
            servidor = fabrica.CreateChannel()
        End If
        ' The label says the server is running when a channel was created, which happens only when
        ' ServicoRodando returned True. No call to the server is made to check it.
        lblSERVIDOR.Text = DLLSessao.TraduzPalavra("Servidor online", False, False) & " (" & ip & ":" & porta & "): " &
                           DLLSessao.TraduzPalavra(If(servidor Is Nothing, "não está em execução", "em execução"), False, False)

        Dim comunicacao As New Clube.ComunicacaoOffline(DLLSessao)
        Dim cadastro As New Comum.Equipamentos(DLLSessao)
        Dim sql As String = "select id, comunicando, comunicando_data from equipamentos"
        Dim restricao As String = New Usuarios(DLLSessao).RetornaRestricoesEquipamentos(DLLSessao.DadosUsuario.ID)
        ' A non-empty restriction is appended as an IN list, so the user sees only those devices.
        ' An empty one lists all devices.
        If Not String.IsNullOrEmpty(restricao) Then sql &= " where id in " & restricao

        Dim tabela As New DataTable
        For Each coluna In {"Código", "Descrição", "Online", "Conectado", "Pelo servidor", "Comunicando", "Desde"}
            ' Each column is named by its translated word. Código and Descrição are text, Desde is
            ' a Date, and the rest are Boolean, shown as check boxes.
            tabela.Columns.Add(DLLSessao.TraduzPalavra(coluna, False, False), If(coluna = "Código" OrElse coluna = "Descrição", GetType(String), If(coluna = "Desde", GetType(Date), GetType(Boolean))))
        Next

        For Each linha As DataRow In New Consultas(DLLSessao).RetornaTabela(sql & " order by codigo", 0, False).Rows
            Dim equipamento As New Comum.Equipamentos.stuEQUIPAMENTO
            cadastro.LocalizarEquipamento(CInt(linha("id")), equipamento)
            ' The server is asked about Conectado only for devices online in the register and only
            ' while a channel exists; AndAlso skips the call otherwise. Desde is filled only while
            ' the device is marked as communicating.
            tabela.Rows.Add(equipamento.Codigo, equipamento.Descricao, equipamento.Online,
                            equipamento.Online AndAlso servidor IsNot Nothing AndAlso servidor.VerificaStatusEquipamentoServidor(equipamento.ID),
                            comunicacao.ComunicarPeloServidor(equipamento), CBool(linha("comunicando")),
                            If(CBool(linha("comunicando")), linha("comunicando_data"), DBNull.Value))
        Next

        ' Closed only when a channel was opened.
        If fabrica IsNot Nothing Then fabrica.Close()
        dgvEQUIPAMENTOS.DataSource = tabela
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
