Imports System.ServiceModel
Imports Galnelia.Comum

''' <summary>
''' Lets the user release a turnstile once, hold it released, or cancel that hold on devices picked
''' from a list, by calling the online access server over net.tcp. Load fills the list with the
''' devices that are online, have a turnstile and have a brand that supports release, limited to the
''' user's allowed devices when a restriction is set. On release, the continuous options first drop
''' TOPDATA and PROVEU devices, and every remaining checked device is then sent to LiberarAcesso
''' through a delegate's BeginInvoke on the thread pool. The click handler pumps messages until each
''' callback has reported back under _lockResultado, then shows one summary message.
''' </summary>
Public Class frmLIBERA_CATRACA
    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub frmLIBERA_CATRACA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmLIBERA_CATRACA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AjustaTela()
        EncheCombos()
    End Sub

    Private Sub AjustaTela()
        DLLSessao.TraduzTela(Me, Nothing, False, False)
        ' Centres the processing panel once at Load; btnLIBERAR_Click only toggles whether it is
        ' visible.
        CentralizaObjeto(pnlPROCESSANDO, Me)
    End Sub

    Private Sub EncheCombos()
        Dim ListaMarcas As List(Of String)
        Dim objConsultas As New Consultas(DLLSessao)
        Dim ListaEQUIPAMENTOS As New ListaEquipamentosDisponiveis(DLLSessao, False)
        Dim sql As New System.Text.StringBuilder
        Dim Tabela As DataTable
        Dim RestricoesEquipamentos As String
        Dim ok As Boolean
        Dim usuarioAux As New Usuarios(DLLSessao)

        ' Brand names are upper-cased before they are compared with this list, so only upper-case
        ' entries in it can match.
        ListaMarcas = ListaEQUIPAMENTOS.RetornarListaMarcasComLiberacao()

        ' The display text joins the code and the description, e.g. code 01 and description
        ' Portaria give "01 - Portaria".
        sql.Append("select id, codigo + ' - ' + descricao as descricao, tipo, catraca, on_line from equipamentos")
        RestricoesEquipamentos = usuarioAux.RetornaRestricoesEquipamentos(DLLSessao.DadosUsuario.ID)

        ' An empty restriction lists every device. Otherwise the text is appended right after
        ' "in", so it must be a parenthesised list of ids.
        If Not String.IsNullOrEmpty(RestricoesEquipamentos) Then
            sql.Append(" where id in ")
            sql.Append(RestricoesEquipamentos)
        End If

        sql.Append(" order by codigo")

        Tabela = objConsultas.RetornaTabela(sql.ToString, 0, False)

        ' Walks backwards so that RemoveAt does not shift rows that are still to be checked.
        For i As Integer = Tabela.Rows.Count - 1 To 0 Step -1
            ' Offline devices are removed first, so tipo is looked up only for devices that are
            ' online.
            If Not CBool(Tabela.Rows(i)("on_line")) Then
                Tabela.Rows.RemoveAt(i)
            Else
                Dim marcaEquipamento As String = ListaEQUIPAMENTOS.RetornaMarca(CInt(Tabela.Rows(i)("tipo")), False, False).ToUpper

                ' A device stays only if it has a turnstile and its brand is in the list of brands
                ' with release.
                If CBool(Tabela.Rows(i)("catraca")) AndAlso ListaMarcas.Contains(marcaEquipamento) Then
                    ok = True
                Else
                    ok = False
                End If

                If Not ok Then
                    Tabela.Rows.RemoveAt(i)
                End If
            End If
        Next

        ' With no device left, the release button is disabled because nothing can be checked.
        If Tabela.Rows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Não há equipamentos cadastrados com suporte para esta opção.", False, False), MsgBoxStyle.Exclamation)
            btnLIBERAR.Enabled = False
        End If

        lstEQUIPAMENTOS.DataSource = Tabela
        lstEQUIPAMENTOS.DisplayMember = "descricao"
        lstEQUIPAMENTOS.ValueMember = "id"
    End Sub
    ''' <summary>
    ''' Ids of the checked devices skipped in this run because their brand has no continuous
    ''' release; the list is cleared at each click.
    ''' </summary>
    Private _equipNaoPossuemLiberacao As New List(Of Integer)
    ''' <summary>
    ''' Guards the counters and the error text that the worker callbacks update from thread-pool
    ''' threads.
    ''' </summary>
    Private ReadOnly _lockResultado As New Object
    Private Sub btnLIBERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLIBERAR.Click
        Dim LiberouEDesativar As Integer
        Dim ContErro As Integer
        Dim MsgErro As String
        Dim ListaEQUIPAMENTOS As ListaEquipamentosDisponiveis
        Dim ContEquipamentosNaoPermitem As Integer = 0

        If lstEQUIPAMENTOS.CheckedItems.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Nenhum equipamento foi selecionado", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ListaEQUIPAMENTOS = New ListaEquipamentosDisponiveis(DLLSessao, False)

        MsgErro = ""
        ContErro = 0
        ContEquipamentosNaoPermitem = 0

        ' The panel stays shown and the button stays disabled for the whole run; both are restored
        ' at the end.
        pnlPROCESSANDO.Visible = True

        btnLIBERAR.Enabled = False

        _equipNaoPossuemLiberacao.Clear()

        ' Only the two continuous options filter by brand; a single release is sent to every
        ' checked device.
        If rbtLIBERA_CONTINUO.Checked Or rbtCANCELA_LIBERA_CONTINUO.Checked Then
            For Each Item As DataRowView In lstEQUIPAMENTOS.CheckedItems
                ' TOPDATA and PROVEU devices have no continuous release, so they are named in a
                ' warning and then skipped.
                If ListaEQUIPAMENTOS.RetornaMarca(CInt(Item("tipo")), False, False).ToUpper = "TOPDATA" _
                 Or ListaEQUIPAMENTOS.RetornaMarca(CInt(Item("tipo")), False, False).ToUpper = "PROVEU" Then

                    ContEquipamentosNaoPermitem += 1
                    ' At most ten names enter the message, each followed by ", ", and the last ",
                    ' " is cut off below. For example, 12 such devices name 10 and add the note
                    ' that more were omitted.
                    If ContEquipamentosNaoPermitem <= 10 Then
                        MsgErro &= vbCrLf & Item("descricao").ToString & ", "
                    End If
                    _equipNaoPossuemLiberacao.Add(CInt(Item.Item("id")))
                End If
            Next

            If ContEquipamentosNaoPermitem > 0 Then
                If MsgErro <> "" Then MsgErro = MsgErro.Substring(0, MsgErro.Length - 2)
                If ContEquipamentosNaoPermitem > 10 Then MsgErro &= vbCrLf & DLLSessao.TraduzPalavra("Há mais equipamentos porém estes foram omitidos desta lista", False, False)
                MsgBox(DLLSessao.TraduzPalavra("Os seguintes equipamentos não permitem liberação contínua", False, False) & ": " & MsgErro, MsgBoxStyle.Exclamation)
            End If
        End If

        MsgErro = ""
        ContErro = 0
        LiberouEDesativar = 0
        ' Despachados counts the requests sent, and LiberouEDesativar counts the callbacks that
        ' have finished, whatever their result.
        Dim Despachados As Integer = 0

        For Each Item As DataRowView In lstEQUIPAMENTOS.CheckedItems
            If _equipNaoPossuemLiberacao.Contains(CInt(Item.Item("id"))) Then Continue For

            ' Each device gets its own delegate. BeginInvoke runs LiberarAcesso on a pool thread
            ' with the id, and passes descricao as AsyncState so the callback can name a device
            ' that failed.
            Dim worker = New dlgLiberarAcesso(AddressOf Me.LiberarAcesso)

            Despachados += 1
            worker.BeginInvoke(CInt(Item.Item("id")),
                Sub(ar)
                    ' EndInvoke returns LiberarAcesso's result, which is False instead of an
                    ' exception because LiberarAcesso catches its own errors.
                    Dim result As Boolean = worker.EndInvoke(ar)

                    SyncLock _lockResultado
                        If Not result Then
                            ContErro += 1
                            If ContErro <= 10 Then MsgErro &= vbCrLf & ar.AsyncState.ToString & ", "
                        End If

                        ' Counted whether or not the call succeeded, so the wait below ends once
                        ' every dispatched call has answered.
                        LiberouEDesativar += 1
                    End SyncLock
                End Sub, Item.Item("descricao"))
        Next

        ' Keeps the form responsive while the workers run, checking every 100 ms. When nothing was
        ' dispatched, both counts are zero and the loop is skipped.
        Do While LiberouEDesativar <> Despachados
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Loop

        ' Removes the trailing ", " left after the last listed name.
        If MsgErro <> "" Then MsgErro = MsgErro.Substring(0, MsgErro.Length - 2)

        If ContErro > 10 Then MsgErro &= vbCrLf & DLLSessao.TraduzPalavra("Há mais equipamentos porém estes foram omitidos desta lista", False, False)

        ' When every checked device was skipped, no summary is shown.
        If Despachados > 0 Then
            ' The chosen option picks the wording, and any error text means that at least one
            ' device failed.
            If rbtLIBERA_UM_ACESSO.Checked Then
                If MsgErro = "" Then
                    MsgBox(DLLSessao.TraduzPalavra("Acesso liberado com sucesso", False, False), MsgBoxStyle.Information)
                Else
                    MsgBox(DLLSessao.TraduzPalavra("Não foi possível liberar o acesso nos seguintes equipamentos", False, False) _
                           & ": " & MsgErro, MsgBoxStyle.Exclamation)
                End If
            ElseIf rbtLIBERA_CONTINUO.Checked Then
                If MsgErro = "" Then
                    MsgBox(DLLSessao.TraduzPalavra("Acesso contínuo liberado com sucesso", False, False), MsgBoxStyle.Information)
                Else
                    MsgBox(DLLSessao.TraduzPalavra("Não foi possível liberar o acesso contínuo nos seguintes equipamentos", False, False) _
                           & ": " & MsgErro, MsgBoxStyle.Exclamation)
                End If
            Else
                If MsgErro = "" Then
                    MsgBox(DLLSessao.TraduzPalavra("Acesso contínuo cancelado com sucesso", False, False), MsgBoxStyle.Information)
                Else
                    MsgBox(DLLSessao.TraduzPalavra("Não foi possível cancelar o acesso contínuo nos seguintes equipamentos", False, False) _
                           & ": " & MsgErro, MsgBoxStyle.Exclamation)
                End If
            End If
        End If

        pnlPROCESSANDO.Visible = False
        btnLIBERAR.Enabled = True
    End Sub

    Private Delegate Function dlgLiberarAcesso(ByVal EquipamentoId As Integer) As Boolean

    ''' <summary>
    ''' Returns the server's answer for one device, or False on any exception. A manual release row
    ''' and a log entry are written only when the server accepts.
    ''' </summary>
    Private Function LiberarAcesso(ByVal EquipamentoId As Integer) As Boolean
        Dim result As Boolean = False
        Dim factoryOnline As ChannelFactory(Of IWCFServicoOnline) = Nothing

        Try
            Dim LIBERACAO_MANUAL As New LiberacoesManuais.DadosLiberacoesManuais
            Dim objLiberacao As New LiberacoesManuais(DLLSessao)

            ' The date and the time are stored apart: Data holds today's date, and Hora holds the
            ' current time of day converted back to a Date.
            LIBERACAO_MANUAL.Data = CDate(Now.Date.ToShortDateString)
            LIBERACAO_MANUAL.Hora = CDate(Now.ToString("HH:mm:ss"))
            LIBERACAO_MANUAL.UsuarioId = DLLSessao.DadosUsuario.ID
            LIBERACAO_MANUAL.EquipamentoId = EquipamentoId

            Dim ipServer As String = ""
            Dim portaServer As String = ""

            RetornaIPePortaServidorOnline(ipServer, portaServer, DLLSessao)

            Dim _tcpBinding As New NetTcpBinding
            _tcpBinding.Security.Mode = SecurityMode.None
            ' Opening the channel gives up after 3 s when the server cannot be reached, and each
            ' call may wait up to 30 s to send and 30 s to receive.
            _tcpBinding.OpenTimeout = New TimeSpan(0, 0, 3)
            _tcpBinding.SendTimeout = New TimeSpan(0, 0, 30)
            _tcpBinding.ReceiveTimeout = New TimeSpan(0, 0, 30)

            factoryOnline = New ChannelFactory(Of IWCFServicoOnline)(_tcpBinding, "net.tcp://" & ipServer & ":" & portaServer)
            Dim proxyOnline = factoryOnline.CreateChannel()

            ' The radio buttons decide which server call is made and which TipoLiberacao is
            ' recorded.
            If rbtLIBERA_UM_ACESSO.Checked Then
                Dim liberacao As New stuRESPOSTA_ONLINE
                liberacao.Liberacao = TiposRespostaOnline.Liberar
                result = proxyOnline.LiberarAcesso(EquipamentoId, liberacao)

                If result Then
                    LIBERACAO_MANUAL.TipoLiberacao = LiberacoesManuais.TipoLiberacao.UMA_LIBERACAO
                    objLiberacao.IncluirLiberacaoManual(LIBERACAO_MANUAL)
                    GeraLog(DLLSessao, TLogs.LiberarAcesso, "ID " & EquipamentoId)
                End If
            ElseIf rbtLIBERA_CONTINUO.Checked Then
                result = proxyOnline.LiberarAcessoContinuo(EquipamentoId)

                If result Then
                    LIBERACAO_MANUAL.TipoLiberacao = LiberacoesManuais.TipoLiberacao.LIBERACAO_CONTINUA
                    objLiberacao.IncluirLiberacaoManual(LIBERACAO_MANUAL)
                    GeraLog(DLLSessao, TLogs.LiberarAcessoContinuo, "ID " & EquipamentoId)
                End If
            Else
                result = proxyOnline.CancelarAcessoContinuo(EquipamentoId)

                If result Then
                    LIBERACAO_MANUAL.TipoLiberacao = LiberacoesManuais.TipoLiberacao.CANCELAMENTO_CONTINUA
                    objLiberacao.IncluirLiberacaoManual(LIBERACAO_MANUAL)
                    GeraLog(DLLSessao, TLogs.CancelarAcessoContinuo, "ID " & EquipamentoId)
                End If
            End If

            ' Closed only on the normal path; on an error the factory is aborted instead.
            factoryOnline.Close()
        Catch ex As Exception
            GravaErro(ex)
            ' Abort is used rather than Close, because a faulted channel factory cannot close
            ' normally.
            If factoryOnline IsNot Nothing Then factoryOnline.Abort()

            Return False
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Each index is selected before it is checked, which moves the list's selection along;
    ''' SelectedIndex = -1 then clears it.
    ''' </summary>
    Private Sub btnMARCAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMARCAR.Click
        With lstEQUIPAMENTOS
            Dim i As Integer

            For i = 0 To .Items.Count - 1
                .SelectedIndex = i
                .SetItemChecked(.SelectedIndex, True)
            Next

            .SelectedIndex = -1
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' The same walk as btnMARCAR_Click, clearing every check instead.
    ''' </summary>
    Private Sub btnDESMARCAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDESMARCAR.Click
        With lstEQUIPAMENTOS
            Dim i As Integer

            For i = 0 To .Items.Count - 1
                .SelectedIndex = i
                .SetItemChecked(.SelectedIndex, False)
            Next

            .SelectedIndex = -1
            .Focus()
        End With
    End Sub
End Class
