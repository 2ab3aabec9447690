' Stand-in for the wire to the devices and boards (none is attached here): the files through which what happens at one
' comes in while it is on the online link, and what it is sent goes out.

''' <summary>
''' The folder of an equipment (equipamentos\&lt;id&gt;) or of a special equipment (equipamentos_especiais\&lt;id&gt;)
''' beside the program holds entrada.txt, what happens at it, one event a line (fields split at ';'), read and
''' emptied every second by the stand-in it is on the link of; and enviados.txt, what it was sent, one line appended
''' each.
''' </summary>
Public Class ArquivosEquipamento

    Public Shared Function Pasta(ByVal Cadastro As String, ByVal ID As Integer) As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Cadastro, ID.ToString)
    End Function

    ''' <summary>Appends a line to what the folder's equipment was sent.</summary>
    Public Shared Sub Escreve(ByVal Pasta As String, ByVal Linha As String)
        SyncLock GetType(ArquivosEquipamento)
            IO.Directory.CreateDirectory(Pasta)
            IO.File.AppendAllText(IO.Path.Combine(Pasta, "enviados.txt"), Linha & Environment.NewLine)
        End SyncLock
    End Sub

    ''' <summary>Takes the lines of the folder's input, which is removed, and gives each to Evento (a line it can't take is left out).</summary>
    Public Shared Sub Le(ByVal Pasta As String, ByVal Evento As Action(Of String()))
        Dim arquivo As String = IO.Path.Combine(Pasta, "entrada.txt")
        If Not IO.File.Exists(arquivo) Then Exit Sub
        Dim linhas As String() = IO.File.ReadAllLines(arquivo)
        IO.File.Delete(arquivo)
        For Each linha In linhas.Where(Function(l) l.Trim <> "")
            Try
                Evento(linha.Split(";"c).Select(Function(c) c.Trim).ToArray)
            Catch
            End Try
        Next
    End Sub

    ''' <summary>Runs Leitura a second after it last ended (an input it can't read yet is read the next time), until the timer is disposed.</summary>
    Public Shared Function Relogio(ByVal Leitura As Action) As Threading.Timer
        Dim timer As Threading.Timer = Nothing
        timer = New Threading.Timer(Sub()
                                        Try
                                            Leitura()
                                        Catch
                                        End Try
                                        Try
                                            timer.Change(1000, Threading.Timeout.Infinite)
                                        Catch ex As ObjectDisposedException
                                        End Try
                                    End Sub, Nothing, 1000, Threading.Timeout.Infinite)
        Return timer
    End Function

End Class
