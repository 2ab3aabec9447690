''' <summary>
''' The extra blocks of one person (bloqueios_extras): in a period (tipo 0) the access server denies
''' the person between the hours given; from a date on (tipo 1) it denies him from that day's hour
''' on, with no end. The device shows the message; the monitors show the note.
''' </summary>
Public Class frmBLOQUEIOEXTRA_ESPECIFICA

    Protected Overrides ReadOnly Property Tabela As String
        Get
            Return "bloqueios_extras"
        End Get
    End Property

    Protected Overrides Sub InsereCampos(ByVal bd As DBA.IDBConnection)
        bd.Insere_Campo("tipo", cboTIPO.SelectedIndex, DBA.TiposCampos.Inteiro)
        bd.Insere_Campo("msg_display", txtMSG_DISPLAY.Text, DBA.TiposCampos.Texto)
        bd.Insere_Campo("obs", txtOBS.Text, DBA.TiposCampos.Texto)
    End Sub

    Private Sub frmBLOQUEIOEXTRA_ESPECIFICA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboTIPO.Items.AddRange(New Object() {DLLSessao.TraduzPalavra("No período"), DLLSessao.TraduzPalavra("A partir da data inicial")})
        cboTIPO.SelectedIndex = 0
    End Sub

    Private Sub cboTIPO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTIPO.SelectedIndexChanged
        mskDATA_FIM.Enabled = cboTIPO.SelectedIndex = 0
        mskHORA_FIM.Enabled = cboTIPO.SelectedIndex = 0
    End Sub
End Class
