''' <summary>
''' The communication log of the online server: one text file a day, log\comunicacao_yyyyMMdd.txt beside the
''' program, a line per packet or record with its time and kind.
''' </summary>
Public Class LogComunicacao
    Private minhaSESSAO As Sessao
    Private Shared ReadOnly Trava As New Object

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Sub SalvarLinha(ByVal Tipo As TipoPacoteRegistro, ByVal Linha As String)
        Dim pasta As String = IO.Path.Combine(minhaSESSAO.CaminhoApp, "log")
        SyncLock Trava
            IO.Directory.CreateDirectory(pasta)
            IO.File.AppendAllText(IO.Path.Combine(pasta, "comunicacao_" & Now.ToString("yyyyMMdd") & ".txt"),
                                  Now.ToString("HH:mm:ss.fff") & " " & Tipo.ToString & " " & Linha & Environment.NewLine)
        End SyncLock
    End Sub

    ''' <summary>A record read online, with what the equipment told of it, as one line of kind Registro.</summary>
    Public Sub SalvarLinha(ByVal Matricula As String, ByVal Data As Date, ByVal Hora As String, ByVal EquipamentoCodigo As String,
                           ByVal Master As Boolean, ByVal Funcao As Integer, ByVal MultiCampos As Boolean, ByVal Saida As Boolean,
                           ByVal SemGiro As Boolean, ByVal EquipamentoID As Integer, ByVal DispositivoID As Integer,
                           ByVal Periferico As TiposPerifericos, ByVal Rele As String)
        SalvarLinha(TipoPacoteRegistro.Registro, String.Join(";", Matricula, Data.ToString("dd/MM/yyyy"), Hora, EquipamentoCodigo, Master,
                                                             Funcao, MultiCampos, Saida, SemGiro, EquipamentoID, DispositivoID, Periferico, Rele))
    End Sub
End Class
