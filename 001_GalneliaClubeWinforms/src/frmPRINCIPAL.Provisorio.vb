''' <summary>
''' Stands in for the main window while its eight files (frmPRINCIPAL.vb, FRMPRINCIPAL.Designer.vb,
''' frmPRINCIPAL.2-5) wait outside the build for the first-commit screens their menus open that the
''' build lacks yet: it is the MDI parent that modPRINCIPAL.Abre_Form names. Delete this file when
''' they join the build.
''' </summary>
Public Class frmPRINCIPAL
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Name = "frmPRINCIPAL"
        Me.IsMdiContainer = True
    End Sub
End Class
