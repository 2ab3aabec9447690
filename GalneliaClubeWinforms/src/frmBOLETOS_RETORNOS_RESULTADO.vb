Imports Galnelia.Comum

Public Class frmBOLETOS_RETORNOS_RESULTADO

    ''' <summary>
    ''' The table must contain all seven columns named here, or the column lookup returns Nothing
    ''' and this throws.
    ''' </summary>
    Public Sub CarregaDados(ByVal dados As DataTable)
        ' Mono builds a bound grid's columns again when the grid's window is first made, losing what is set
        ' below: the grid gets its window before it is bound.
        Dim janela As IntPtr = dgvGRADE.Handle
        dgvGRADE.DataSource = dados

        dgvGRADE.Columns("numero_conta").HeaderText = "Número"
        dgvGRADE.Columns("numero_conta").Width = 80

        dgvGRADE.Columns("data_pagamento").HeaderText = "Data do Pagamento"
        dgvGRADE.Columns("data_pagamento").Width = 150

        dgvGRADE.Columns("valor_pagamento").HeaderText = "Valor do Pagamento"
        dgvGRADE.Columns("valor_pagamento").Width = 150

        dgvGRADE.Columns("nome_pessoa").HeaderText = "Pessoa"
        dgvGRADE.Columns("nome_pessoa").Width = 140

        dgvGRADE.Columns("data_vencimento").HeaderText = "Vencimento"
        dgvGRADE.Columns("data_vencimento").Width = 80

        dgvGRADE.Columns("valor").HeaderText = "Valor"
        dgvGRADE.Columns("valor").Width = 80

        dgvGRADE.Columns("linha_valida").Visible = False

        modPRINCIPAL.DLLSessao.TraduzGrid(dgvGRADE, False)
    End Sub

    Private Sub btnCONTINUAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONTINUAR.Click
        ' Setting DialogResult closes the modal form and returns OK to the caller of ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmBOLETOS_RETORNOS_RESULTADO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    ''' <summary>
    ''' Runs on Shown so the bound rows already exist and keep the colours set here. CarregaDados
    ''' must be called before the form is shown.
    ''' </summary>
    Private Sub frmBOLETOS_RETORNOS_RESULTADO_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim temInconsistencia = False

        For Each row As DataGridViewRow In dgvGRADE.Rows
            ' Every row needs a Boolean in linha_valida, because CBool throws on DBNull.
            If Not CBool(row.Cells("linha_valida").Value) Then
                ' A style of the row's own: under Mono the rows share their template's, and all would turn red.
                row.DefaultCellStyle = New DataGridViewCellStyle(row.DefaultCellStyle) With {.BackColor = Color.MistyRose}
                temInconsistencia = True
            End If
        Next

        pnlAVISO_INCONSISTENCIA.Visible = temInconsistencia
    End Sub
End Class
