''' <summary>
''' A local SMTP receiver (Debian's python3-aiosmtpd, Mailbox handler) on a free port, stopped on Dispose.
''' Mensagens: the texts it received; Destinatarios: their recipients.
''' </summary>
Public Class ReceptorSmtp
    Implements IDisposable

    ''' <summary>
    ''' Chosen in the constructor and fixed for the receiver's life.
    ''' </summary>
    Public ReadOnly Porta As Integer
    ''' <summary>
    ''' A fresh temporary folder per receiver; the Mailbox handler keeps a maildir there.
    ''' </summary>
    Private ReadOnly caixa As String = IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString("N"))
    Private ReadOnly processo As Diagnostics.Process

    Public Sub New()
        ' Port 0 makes the system pick a free port; the listener is stopped so the Python server
        ' can bind that port.
        Dim livre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        livre.Start()
        Porta = CType(livre.LocalEndpoint, Net.IPEndPoint).Port
        livre.Stop()
        ' -n tells aiosmtpd not to drop privileges to another user.
        processo = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("/usr/bin/python3", "-m aiosmtpd -n -l 127.0.0.1:" & Porta & " -c aiosmtpd.handlers.Mailbox " & caixa) With {.UseShellExecute = False})
        ' Tries to connect up to 50 times, 100 ms apart (about 5 seconds); if the port never
        ' opens, the constructor returns anyway.
        For i As Integer = 1 To 50
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", Porta)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Function Mensagens() As String()
        ' Only the new subfolder of the maildir is read, where delivered messages land.
        Return IO.Directory.GetFiles(IO.Path.Combine(caixa, "new")).Select(Function(f) IO.File.ReadAllText(f)).ToArray
    End Function

    Public Function Destinatarios() As String()
        ' Example: the line "X-RcptTo: a, b" gives "a" and "b"; Substring(10) drops the
        ' 10-character "X-RcptTo: " prefix.
        Return Mensagens.SelectMany(Function(m) m.Split({vbLf}, StringSplitOptions.None).Where(Function(l) l.StartsWith("X-RcptTo: ")) _
            .SelectMany(Function(l) l.Substring(10).Split(","c))).Select(Function(e) e.Trim).ToArray
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Killed and waited for before the mailbox folder is removed.
        processo.Kill()
        processo.WaitForExit()
        If IO.Directory.Exists(caixa) Then IO.Directory.Delete(caixa, True)
    End Sub
End Class
