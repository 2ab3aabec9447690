Imports Microsoft.VisualBasic.ApplicationServices

Namespace My

    ''' <summary>
    ''' The program's start: Inicia_APP, the login, then the main window, the default instance of
    ''' frmPRINCIPAL, or of frmCONSUMO_PRINCIPAL when Inicia_APP found -con; Finaliza_APP at
    ''' shutdown. A login given up ends the program before any window opens.
    ''' </summary>
    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.ShutdownStyle = ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            If DLLSessao.TipoSistema = Comum.TiposSistema.CONSUMO Then
                Me.MainForm = Global.Galnelia.ClubeWinforms.frmCONSUMO_PRINCIPAL
            Else
                Me.MainForm = Global.Galnelia.ClubeWinforms.frmPRINCIPAL
            End If
        End Sub

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As StartupEventArgs) Handles Me.Startup
            Inicia_APP()

            Using login As New frmLOGIN
                If login.ShowDialog() <> DialogResult.OK Then e.Cancel = True
            End Using
        End Sub

        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shutdown
            Finaliza_APP()
        End Sub
    End Class
End Namespace
