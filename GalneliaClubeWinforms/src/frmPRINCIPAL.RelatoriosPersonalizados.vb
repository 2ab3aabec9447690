' Builds the custom-reports submenu at runtime from the rel_personalizados table, adding one item
' per report the current user is not restricted from, and each item opens a print form for that
' report's id. AjustarMenusRelatoriosPersonalizados first clears previously generated items, so
' calling it again refreshes the list without duplicates. It also handles two fixed menu clicks.
Imports Galnelia.Comum
Imports Galnelia.Clube
Imports System.Windows.Forms

Partial Public Class frmPRINCIPAL
    Inherits System.Windows.Forms.Form

    Public Sub AjustarMenusRelatoriosPersonalizados()
        Try
            Dim consulta As New Galnelia.Comum.Consultas(DLLSessao)
            RemoverMenusRelatoriosPersonalizados()

            Using tabela As DataTable = consulta.RetornaTabela("SELECT id, nome FROM rel_personalizados ORDER BY nome", 0, False)
                If tabela.Rows.Count > 0 Then
                    Dim adicionouSeparador As Boolean = False

                    Dim MenuRelatorioPersonalizado As ToolStripMenuItem
                    For Each row As DataRow In tabela.Rows
                        MenuRelatorioPersonalizado = New ToolStripMenuItem
                        MenuRelatorioPersonalizado.Tag = row.Item("id")
                        MenuRelatorioPersonalizado.Text = row.Item("nome").ToString
                        MenuRelatorioPersonalizado.Image = My.Resources.Resources.imgREL_PERSONALIZADO
                        MenuRelatorioPersonalizado.ImageScaling = ToolStripItemImageScaling.None
                        ' The name is the prefix plus the id, so id 7 gives mnu3REL_PERSO_7, and
                        ' this is the name VerificaMenuRestrito checks against the user's
                        ' restrictions.
                        MenuRelatorioPersonalizado.Name = ("mnu3REL_PERSO_" & row.Item("id").ToString)

                        Dim oUsuario As New Usuarios(DLLSessao)
                        If Not oUsuario.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, MenuRelatorioPersonalizado.Name) Then
                            ' The separator is added once, just before the first permitted report,
                            ' so no separator appears when the query returns no rows or every
                            ' report is restricted.
                            If Not adicionouSeparador Then
                                Dim separator As New System.Windows.Forms.ToolStripSeparator
                                separator.Name = "tssSEPARADOR_RELATORIOS_PERSO"
                                separator.Size = New System.Drawing.Size(232, 6)
                                mnu2REL_PERSONALIZADOS.DropDownItems.Add(separator)
                                adicionouSeparador = True
                            End If

                            AddHandler MenuRelatorioPersonalizado.Click, AddressOf ImprimirRelatorioPersonalizado
                            mnu2REL_PERSONALIZADOS.DropDownItems.Add(MenuRelatorioPersonalizado)
                        End If
                    Next
                End If
            End Using
        Catch ex As Exception
            ' Any failure, including in the query, hides the whole submenu instead of reporting an
            ' error.
            mnu2REL_PERSONALIZADOS.Visible = False
        End Try
    End Sub

    Private Sub RemoverMenusRelatoriosPersonalizados()
        ' Index 0 is kept as the fixed entry. Removing from the end backwards means each RemoveAt
        ' leaves the lower indexes still to visit unchanged.
        If mnu2REL_PERSONALIZADOS.DropDownItems.Count = 1 Then Exit Sub

        For i As Integer = (mnu2REL_PERSONALIZADOS.DropDownItems.Count - 1) To 1 Step -1
            mnu2REL_PERSONALIZADOS.DropDownItems.RemoveAt(i)
        Next
    End Sub

    Private Sub ImprimirRelatorioPersonalizado(sender As Object, e As EventArgs)
        ' Only one print form may be open, so further clicks do nothing until it closes.
        If VerificaFormAberto(frmREL_PERSONALIZADOS_IMPRIMIR.Name) Then Exit Sub

        Dim formRel As New frmREL_PERSONALIZADOS_IMPRIMIR
        ' The Tag holds the report id stored when the item was built.
        formRel.InformarDados(CType(CType(sender, ToolStripMenuItem).Tag, Integer))
        Abre_Form(formRel)
    End Sub

    Private Sub mnu2OBTER_SUPORTE_Click(sender As System.Object, e As System.EventArgs) Handles mnu2OBTER_SUPORTE.Click
        Dim sup = New SuporteUsuario(DLLSessao)
        sup.ObterSuporte()
    End Sub

    Private Sub mnu3LIBERACOES_Click(sender As Object, e As EventArgs) Handles mnu3LIBERACOES.Click
        Abre_Form(frmREL_LIBERACOES_MANUAIS)
    End Sub

End Class
