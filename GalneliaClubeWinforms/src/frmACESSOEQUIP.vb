''' <summary>
''' The confirmed accesses of a period, by device (Relatorios.DtAcessosEquipamentos).
''' </summary>
Public Class frmACESSOEQUIP
    Inherits frmRELATORIO

    Friend chkSOMENTE_LIBERADOS As CheckBox = Marca("Somente liberados", 160)
    Friend chkAGRUPAR As CheckBox = Marca("Agrupar por classificação", 224)

    ''' <summary>
    ''' Periodo supplies mskDATA_INI and mskDATA_FIM, and Equipamento supplies cboEQUIPAMENTO, all
    ''' read on OK. Monta comes after every row has been added.
    ''' </summary>
    Public Sub New()
        Periodo()
        Equipamento()
        Empresa()
        Classificacao()
        Linha("", chkSOMENTE_LIBERADOS)
        Linha("", chkAGRUPAR)
        Filtros()
        Monta("Relatório - Acesso por Equipamento")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' The period must pass ConsistePeriodo before the CDate conversions below. If it fails,
        ' the click ends without running a query.
        If Not ConsistePeriodo() Then Exit Sub

        Dim rel = New Clube.Relatorios(DLLSessao).DtAcessosEquipamentos(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), Valor(cboEQUIPAMENTO),
                                                                       Valor(cboEMPRESA), Valor(cboCLASSIFICACAO), chkSOMENTE_LIBERADOS.Checked, chkAGRUPAR.Checked,
                                                                       Valor(cboFILTRO1), Valor(cboFILTRO2), Valor(cboFILTRO3), Valor(cboFILTRO4), Valor(cboFILTRO5))
        ' TextoPeriodo supplies the report subtitle for the chosen period, and the logo returned
        ' with the data is passed along.
        MostraRelatorio(Me.Text, rel.DT, TextoPeriodo(), rel.Logo)
    End Sub

End Class
