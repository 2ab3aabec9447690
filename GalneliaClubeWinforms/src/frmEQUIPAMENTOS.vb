''' <summary>
''' The equipment register (table equipamentos), without the settings text and the
''' communication mark, which only the devices' jobs write. Configurações opens the settings screen
''' of the chosen equipment's model: frmCONFIG_DIGICON_MCANET for the Digicon mcaNet models,
''' frmCONFIG_PRIMMEACESSO for the Primme.
''' </summary>
Public Class frmEQUIPAMENTOS
    Inherits frmTABELA

    ''' <summary>
    ''' Anchored to the bottom and right so the button keeps its distance from those edges when its
    ''' container is resized.
    ''' </summary>
    Friend WithEvents btnCONFIGURACOES As New Galnelia.ControlsNet.secBOTAO With {
        .Name = "btnCONFIGURACOES", .Text = "Configurações", .Size = New Size(100, 20), .Location = New Point(354, 8),
        .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}

    Public Sub New()
        ' The select names the columns this register reads, and the rows come ordered by codigo.
        MyBase.New("equipamentos", "Controladores de Acessos",
                   "select id, codigo, descricao, tipo, catraca, on_line, ip, versao_epron, ambiente_id, comunicar_servidor, controlar_giro, " &
                   "controlar_urna, controlar_refeitorio, ignorar_cobranca_ref, desativar_visitantes, lado_automatico, ignorar_registro, " &
                   "revista_acessos, tempo_msg, controlador_id, processo_liberado_id, processo_negado_id, processo_conectado_id, " &
                   "processo_desconectado_id from equipamentos order by codigo")
        ' The button is added in the constructor, so it is in place before the form is first
        ' shown.
        pnlBOTOES.Controls.Add(btnCONFIGURACOES)
    End Sub

    Private Sub btnCONFIGURACOES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONFIGURACOES.Click
        ' The ?. and the TryCast turn an empty grid, or a bound item that is not a DataRowView,
        ' into Nothing instead of an exception.
        Dim linha = TryCast(dgvGRADE.CurrentRow?.DataBoundItem, DataRowView)

        ' A row that was typed in but not yet saved has a null id, and both settings screens load
        ' by id.
        If linha Is Nothing OrElse IsDBNull(linha("id")) Then
            MsgBox(DLLSessao.TraduzPalavra("Salve o equipamento antes de configurá-lo", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' tipo picks the settings screen. For example, an mcaNet or mcaNetIDF row opens the
        ' Digicon screen, which is loaded with the row's id before ShowDialog so it opens already
        ' filled.
        Select Case CInt(linha("tipo"))
            Case Comum.TipoEquipamento.mcaNet, Comum.TipoEquipamento.mcaNetIDF
                Using tela As New frmCONFIG_DIGICON_MCANET
                    tela.AbrirConfiguracoes(CInt(linha("id")))
                    tela.ShowDialog(Me)
                End Using
            Case Comum.TipoHenry.HenryPrimme
                Using tela As New frmCONFIG_PRIMMEACESSO
                    tela.AbrirConfiguracoes(CInt(linha("id")))
                    tela.ShowDialog(Me)
                End Using
            Case Else
                MsgBox(DLLSessao.TraduzPalavra("Este equipamento não tem configurações nesta tela", False, False), MsgBoxStyle.Exclamation)
        End Select
    End Sub
End Class
