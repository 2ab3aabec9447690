''' <summary>
''' Per person, the accesses of a period and the time spent inside, and who did not come
''' (Relatorios.DtRelResumoDeAcessos).
''' </summary>
Public Class frmREL_RESUMO_ACESSOS
    Inherits frmRELATORIO

    Friend cboSITUACAO As secCOMBOBOX = Escolha(250, "Todas", "Ativo", "Bloqueado", "Livre", "Desligado")
    Friend cboSITUACAO_FINANCEIRA As secCOMBOBOX = Escolha(250, "Todos", "Somente liberados", "Somente bloqueados")
    ''' <summary>
    ''' Sent as its index: 0 is everyone, 1 only those who accessed, 2 only those who did not.
    ''' </summary>
    Friend cboMOSTRAR As secCOMBOBOX = Escolha(250, "Todas as pessoas", "Somente quem acessou", "Somente quem não acessou")
    ''' <summary>
    ''' Read with Val, which takes the leading number of the text: blank gives 0 and "12a" gives 12.
    ''' The same holds for the minutes field.
    ''' </summary>
    Friend txtLIMITE_ACESSOS As secTEXT = Texto(50)
    Friend txtLIMITE_TEMPO As secTEXT = Texto(50)
    Friend chkBATIDAS_IMPARES As CheckBox = Marca("Calcular batidas ímpares", 216)

    Public Sub New()
        Periodo()
        Classificacao()
        Empresa()
        Linha("Situação", cboSITUACAO)
        Linha("Situação financeira", cboSITUACAO_FINANCEIRA)
        Linha("Mostrar", cboMOSTRAR)
        Linha("Até quantos acessos", txtLIMITE_ACESSOS)
        Linha("Até quantos minutos", txtLIMITE_TEMPO)
        Linha("", chkBATIDAS_IMPARES)
        Monta("Relatório - Resumo de Acessos")
    End Sub

    ''' <summary>
    ''' The period may be left blank. Then inicio keeps the Date default, which decides the subtitle
    ''' below.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim inicio, fim As Date
        If Not LePeriodoOpcional(inicio, fim) Then Exit Sub

        ' The report adds every person's time to this total.
        Dim tempoGeral As Long = 0
        ' The situation goes as its index minus 1 (Todas is -1). The financial situation and
        ' Mostrar go as their indexes. tempoGeral starts at 0 before the call.
        Dim rel = New Clube.Relatorios(DLLSessao).DtRelResumoDeAcessos(inicio, fim, Valor(cboCLASSIFICACAO), Valor(cboEMPRESA),
                                                                      CInt(Val(txtLIMITE_ACESSOS.Text)), CInt(Val(txtLIMITE_TEMPO.Text)), tempoGeral,
                                                                      cboMOSTRAR.SelectedIndex, chkBATIDAS_IMPARES.Checked,
                                                                      cboSITUACAO.SelectedIndex - 1, cboSITUACAO_FINANCEIRA.SelectedIndex)
        ' The period is shown only when one was given. The total the report leaves in tempoGeral
        ' goes to the report as TempoGeral, formatted by HoraSegundos.
        MostraRelatorio(Me.Text, rel.DT, If(inicio = Nothing, "", TextoPeriodo()), rel.Logo,
                        "TempoGeral", Comum.modPUBLICO.HoraSegundos(tempoGeral))
    End Sub

End Class
