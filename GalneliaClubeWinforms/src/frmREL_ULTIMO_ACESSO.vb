''' <summary>
''' Each person's last access, optionally only those older or newer than some days, hours or
''' minutes (Relatorios.RelatorioUltimoAcesso).
''' </summary>
Public Class frmREL_ULTIMO_ACESSO
    Inherits frmRELATORIO

    ''' <summary>
    ''' Sent as its index: 0 is more than, 1 less than. The unit's index is 0 for days, 1 for hours,
    ''' 2 for minutes.
    ''' </summary>
    Friend cboOPERADOR As secCOMBOBOX = Escolha(100, "Há mais de", "Há menos de")
    Friend txtQUANTIDADE As secTEXT = Texto(50)
    Friend cboUNIDADE As secCOMBOBOX = Escolha(88, "Dias", "Horas", "Minutos")
    Friend chkSEM_ACESSO As CheckBox = Marca("Listar pessoas sem acesso", 224)

    Public Sub New()
        Empresa()
        Classificacao()
        Linha("Último acesso", cboOPERADOR, txtQUANTIDADE, cboUNIDADE)
        Linha("", chkSEM_ACESSO)
        Filtros()
        Monta("Relatório - Último Acesso")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' A blank amount lists every last access.
        Dim quantidade As Integer? = Nothing
        ' Any numeric text is accepted, and CInt rounds a fraction to a whole number.
        If IsNumeric(txtQUANTIDADE.Text) Then quantidade = CInt(txtQUANTIDADE.Text)

        ' The operator and unit indexes are sent even when quantidade is Nothing. The five filters
        ' and the Sem acesso flag go with the company and classification ids.
        Dim rel = New Clube.Relatorios(DLLSessao).RelatorioUltimoAcesso(Valor(cboEMPRESA), Valor(cboCLASSIFICACAO),
                                                                       Valor(cboFILTRO1), Valor(cboFILTRO2), Valor(cboFILTRO3), Valor(cboFILTRO4), Valor(cboFILTRO5),
                                                                       chkSEM_ACESSO.Checked, cboOPERADOR.SelectedIndex, quantidade, cboUNIDADE.SelectedIndex)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

End Class
