''' <summary>The viewer's start: the start-up window (StartupUri) is AccessViewerWindow.</summary>
Class Application

End Class
