' Stand-in for the punch-file writer of the device SDK (not available here).

''' <summary>
''' Keeps the punches it is given and, on SalvarArquivo, appends them to batidas\yyyyMMdd.txt beside
''' the program, one per line: matricula;dd/MM/yyyy;HH:mm:ss;entrada|saida;equipamento;funcao;negado;online;confirmado
''' (the first four fields as a device's input file has them).
''' </summary>
Public Class ArquivoDeBatidas

    Private minhaSESSAO As Sessao
    Private ReadOnly mLinhas As New List(Of String)

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Sub InsereRegistro(ByVal Matricula As String, ByVal Data As Date, ByVal Hora As String, ByVal Saida As Boolean, ByVal Equipamento As Integer,
                              ByVal Funcao As Integer, ByVal Negado As Boolean, ByVal Online As Boolean, ByVal Confirmado As Boolean)
        mLinhas.Add(String.Join(";", Matricula, Data.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture), Hora, If(Saida, "saida", "entrada"), Equipamento, Funcao,
                                If(Negado, 1, 0), If(Online, 1, 0), If(Confirmado, 1, 0)))
    End Sub

    Public Sub SalvarArquivo()
        If mLinhas.Count = 0 Then Return
        Dim pasta As String = IO.Path.Combine(minhaSESSAO.CaminhoApp, "batidas")
        IO.Directory.CreateDirectory(pasta)
        IO.File.AppendAllLines(IO.Path.Combine(pasta, Today.ToString("yyyyMMdd") & ".txt"), mLinhas)
        mLinhas.Clear()
    End Sub

End Class
