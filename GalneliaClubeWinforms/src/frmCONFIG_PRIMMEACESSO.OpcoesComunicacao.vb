' Handles the communication and turnstile options of the equipment configuration form. Most change
' handlers only set alterou_dados, so unsaved edits are tracked. The TCP mode combo enables or
' disables the controls that depend on it. SalvarOpcoesDeComunicacao reads the stored config
' through primme, overwrites the TCP mode, port and ICMP flag, writes the result back into
' dadosEquipamento.Config and then calls SalvaDados.
Imports Galnelia.Clube
Imports Galnelia.Comum

Partial Public Class frmCONFIG_PRIMMEACESSO
    Inherits System.Windows.Forms.Form


    Private Sub txtULTIMOINDICE_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' Setting Handled discards the keystroke, so only digits and characters accepted by
        ' modPRINCIPAL.CharsPermitidos reach the text box.
        If Not Char.IsDigit(e.KeyChar) And Not modPRINCIPAL.CharsPermitidos(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtULTIMOINDICE_TextChanged(sender As Object, e As System.EventArgs)
        alterou_dados = True
    End Sub

    Private Sub chkCatracaInvertida_CheckedChanged(sender As Object, e As System.EventArgs)
        alterou_dados = True
    End Sub

    Private Sub nudTempoAcionamentoCatraca_ValueChanged(sender As Object, e As System.EventArgs)
        alterou_dados = True
    End Sub

    Private Sub cboLiberacaoCatraca_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        alterou_dados = True
    End Sub

    Private Sub chkBIOMETRIA_ONLINE_CheckedChanged(sender As Object, e As System.EventArgs)
        alterou_dados = True
    End Sub

    Private Sub cboTipoPlacaCatraca_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        alterou_dados = True
    End Sub

    ''' <summary>
    ''' Relabels the second row of the combo's DataTable as "Pergunta E/S", "Ambos os Lados" or
    ''' "Ambos". The empty Catch swallows failures, such as a source with fewer than two rows, and
    ''' leaves the label unchanged.
    ''' </summary>
    Private Sub TrocaPerguntaES_Ambos(combo As ControlsNet.secCOMBOBOX, EhArgos As Boolean)
        Try
            Dim cbo_dados As DataTable = combo.DataSource
            Dim descricao As String

            If Not EhArgos Then
                descricao = DLLSessao.TraduzPalavra("Pergunta E/S", False, False)
            ElseIf dadosEquipamento.Catraca Then
                descricao = DLLSessao.TraduzPalavra("Ambos os Lados", False, False)
            Else
                descricao = DLLSessao.TraduzPalavra("Ambos", False, False)
            End If

            cbo_dados.Rows(1)("descricao") = descricao
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SalvarOpcoesDeComunicacao()
        ' Starting from the stored config keeps every field this method does not set unchanged.
        Dim configs As HenryPrimmeAcesso.sDadosConfigs = primme.RetornaConfig(dadosEquipamento.Config)

        If cboMODOTCP.SelectedIndex = 1 Then
            configs.ModoTcp = HenryPrimmeAcesso.ModoTCP.Cliente
        Else
            configs.ModoTcp = HenryPrimmeAcesso.ModoTCP.Servidor
        End If

        ' CUShort throws on empty, non-numeric or out-of-range text (above 65535), so SalvaDados
        ' is never reached for such input.
        configs.PortaTCP = CUShort(txtPORTA.Text)
        configs.DesativarICMP = chkDESATIVAR_ICMP.Checked

        dadosEquipamento.Config = primme.RetornaStringConfig(configs)
        SalvaDados()
    End Sub

    Private Sub HabilitarIgnorarAmbosLadosVisitantes(indiceCombo As Integer, indiceArray As Integer)
        ' Index 1 marks this slot True. The checkbox stays enabled while any slot is True, so with
        ' two combos both on option 1 it stays enabled until both leave it.
        _ignorarAmbosLados(indiceArray) = indiceCombo = 1
        chkIGNORAR_AMBOS_LADOS_VISITANTES.Enabled = _ignorarAmbosLados.Contains(True)
    End Sub

    Private Sub lnkOBTERIPLOCAL_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        txtIPSERVIDOR.Text = modPUBLICO.RetornaIPLocal()
    End Sub

    Private Sub cboMODOTCP_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Index 1 is client mode, matching SalvarOpcoesDeComunicacao. It forces ICMP disabled and
        ' locks that checkbox. Server mode clears and disables the server IP.
        If cboMODOTCP.SelectedIndex = 1 Then
            chkDESATIVAR_ICMP.Checked = True
            chkDESATIVAR_ICMP.Enabled = False
            txtIPSERVIDOR.Enabled = True
            lnkOBTERIPLOCAL.Enabled = True
            lblPORTA_TCP.Text = DLLSessao.TraduzPalavra("Porta TCP-IP", False, False) & " " & DLLSessao.TraduzPalavra("Servidor", False, False)
        Else
            chkDESATIVAR_ICMP.Enabled = True
            txtIPSERVIDOR.Text = String.Empty
            txtIPSERVIDOR.Enabled = False
            lnkOBTERIPLOCAL.Enabled = False
            lblPORTA_TCP.Text = DLLSessao.TraduzPalavra("Porta TCP-IP", False, False)
        End If
    End Sub

End Class
