Imports Galnelia.Comum

Partial Public Class frmCONFIG_PRIMMEACESSO
    Inherits System.Windows.Forms.Form

    Private primme As New HenryPrimmeAcesso(DLLSessao)
    ''' <summary>
    ''' VB takes 4 as the upper bound, so this holds five flags, indexes 0 to 4.
    ''' </summary>
    Private _ignorarAmbosLados(4) As Boolean
    ''' <summary>
    ''' Display names for the supported models; a model missing here has no text to show, and a
    ''' repeated key would throw when the form is constructed.
    ''' </summary>
    Private dicionarioModelo As New Dictionary(Of HenryPrimmeAcesso.TiposModelo, String) From {{HenryPrimmeAcesso.TiposModelo.PrimmeAcesso, "Primme Acesso"},
                                                                                      {HenryPrimmeAcesso.TiposModelo.Primme, "Primme"},
                                                                                      {HenryPrimmeAcesso.TiposModelo.Primme2, "Primme 2"},
                                                                                      {HenryPrimmeAcesso.TiposModelo.Argos, "Argos"},
                                                                                      {HenryPrimmeAcesso.TiposModelo.Prisma2, "Prisma 2"},
                                                                                      {HenryPrimmeAcesso.TiposModelo.PrimmeSF, "Primme SF"}}

    Public Sub New()
        InitializeComponent()
    End Sub

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Kept in Finally so the base form is still disposed if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

End Class
