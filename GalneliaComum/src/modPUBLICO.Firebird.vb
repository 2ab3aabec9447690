Partial Module modPUBLICO

    ''' <summary>
    ''' The folder of the installed Firebird server's tools (nbackup.exe), from the default
    ''' instance its installer registers; "" when none is registered.
    ''' </summary>
    Public Function RetornaCaminhoFB() As String
        Dim raiz As Object = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Firebird Project\Firebird Server\Instances", "DefaultInstance", Nothing)
        If raiz Is Nothing OrElse raiz.ToString = "" Then Return ""
        Return raiz.ToString.TrimEnd("\"c) & "\bin"
    End Function

End Module
