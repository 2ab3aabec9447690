' Handles part of a person-record form: it filters the identifier text box, sends the date picked
' on one shared calendar to whichever date field set its Tag, and manages the photo slots. The
' photo handlers index arrFOTOS and mudouFoto by cboFOTOS.SelectedIndex, so the combo needs a
' valid selection.
#Region "Imports"
Imports System.Data.SqlClient
Imports Galnelia.Comum
Imports Galnelia.Clube

#End Region

Partial Public Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

#Region "Variaveis"

    'Usada para indicar nas rotinas das fotos se foi anexada ou substituida

#End Region

#Region "Código de identificação"
    Private Sub txtMATRICULA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMATRICULA.KeyPress
        ' When PermiteLetrasNIdentificador is False, only digits and characters accepted by
        ' CharsPermitidos get through; setting Handled drops any other key.
        If Not PermiteLetrasNIdentificador Then
            If Char.IsDigit(e.KeyChar) = False And modPRINCIPAL.CharsPermitidos(e.KeyChar) = False Then
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub txtMATRICULA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMATRICULA.LostFocus
        txtMATRICULA.Text = Galnelia.Comum.modPUBLICO.TiraZerosEsquerda(txtMATRICULA.Text)
    End Sub

    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As DateRangeEventArgs) Handles mc.DateSelected
        ' Whoever opens the calendar must set mc.Tag first; an unrecognized tag writes no field,
        ' and the calendar is still hidden below.
        Select Case mc.Tag.ToString
            Case "ini"
                mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim"
                mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "nasc"
                mskNASCIMENTO.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "exp"
                mskEXPEDICAO.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "prov_ini"
                mskPROVISORIO_INICIO.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "prov_fim"
                mskPROVISORIO_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select

        mc.Visible = False
    End Sub
#End Region

#Region "Fotos"
    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        pnlOPT_FOTO.Location = New Point(462, 104)
        pnlOPT_FOTO.Visible = True
    End Sub
    Private Sub btnLIMPAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLIMPAR.Click
        imgFOTO.Image = Nothing

        ' Clearing the slot and flagging it in mudouFoto keeps a removed photo distinguishable
        ' from an untouched one.
        arrFOTOS(cboFOTOS.SelectedIndex) = Nothing

        'Mudou foto
        mudouFoto(cboFOTOS.SelectedIndex) = True

        System.GC.Collect()
    End Sub
#End Region

#Region "Botão cancelar"
    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub
#End Region

End Class
