''' <summary>
''' The turnstile releases the users made by hand on some devices in a period
''' (Relatorios.DtRelLiberacoesManuais).
''' </summary>
Public Class frmREL_LIBERACOES_MANUAIS
    Inherits frmRELATORIO

    Friend cboTIPO_LIBERACAO As secCOMBOBOX = Escolha(130, "Todas", "Única", "Contínua", "Cancelamento")
    Friend cboUSUARIO As secCOMBOBOX = Tabela("usuarios", "nome", "Todos")

    Public Sub New()
        Periodo()
        Horario()
        Equipamentos(94)
        Linha("Tipo de liberação", cboTIPO_LIBERACAO)
        Linha("Usuário", cboUSUARIO)
        Monta("Relatório - Liberações Manuais de Catracas")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo() Then Exit Sub

        ' The report lists the devices it is given, so at least one is needed.
        If clbEQUIPAMENTOS.CheckedItems.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione ao menos um equipamento", False, False), MsgBoxStyle.Exclamation)
            clbEQUIPAMENTOS.Focus()
            Exit Sub
        End If

        ' -1 is no filter for the type and the user; the hours count only as a pair
        ' (Date.MaxValue: none).
        Dim dados As New Clube.Relatorios.DadosRelLiberacoesManuais With {
            .DataInicial = CDate(mskDATA_INI.Text), .DataFinal = CDate(mskDATA_FIM.Text),
            .HoraInicial = Date.MaxValue, .HoraFinal = Date.MaxValue,
            .ListaEquipamentosId = EquipamentosMarcados(clbEQUIPAMENTOS),
            .TipoLiberacao = cboTIPO_LIBERACAO.SelectedIndex - 1,
            .UsuarioId = If(Valor(cboUSUARIO) = 0, -1, Valor(cboUSUARIO))}
        If IsDate(mskHORA_INI.Text) AndAlso IsDate(mskHORA_FIM.Text) Then
            dados.HoraInicial = CDate(mskHORA_INI.Text)
            dados.HoraFinal = CDate(mskHORA_FIM.Text)
        End If

        Dim rel = New Clube.Relatorios(DLLSessao).DtRelLiberacoesManuais(dados)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

End Class
