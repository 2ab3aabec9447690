' Stand-in for a relay/sensor controller board of the same maker, a "special equipment" (protocol not available here).

''' <summary>
''' A board with three relays and three sensors, from its creation until Desconectar. The relays fired are kept in
''' Acionamentos and written to the board's enviados.txt, one line each ("reles;t1;t2;t3"); a sensor's change comes
''' in through EntradaSensor (a test, or a line "sensor;number;1" (on) or "sensor;number;0" (off) of the board's
''' input file in equipamentos_especiais\IDEquipEspecial, see ArquivosEquipamento) and is raised as MudouEstadoSensor.
''' </summary>
Public Class HenryPControladora

    ''' <summary>The process to run when each sensor turns on (Ativar) or off (Desativar); 0 runs none.</summary>
    Public Structure stuConfigPlaca
        Public Sensor1ProcessoAtivar, Sensor1ProcessoDesativar As Integer
        Public Sensor2ProcessoAtivar, Sensor2ProcessoDesativar As Integer
        Public Sensor3ProcessoAtivar, Sensor3ProcessoDesativar As Integer
    End Structure

    Public Event MudouEstadoSensor(ByVal Placa As HenryPControladora, ByVal NumSensor As Integer, ByVal NovoEstado As Boolean)

    Public Property IDEquipEspecial As Integer
    Public Property ConfigPlaca As stuConfigPlaca
    Public ReadOnly Property Acionamentos As New List(Of String)
    Private ReadOnly leituraEntrada As Threading.Timer

    Public Sub New()
        leituraEntrada = Kernel7x.ArquivosEquipamento.Relogio(Sub() Kernel7x.ArquivosEquipamento.Le(Kernel7x.ArquivosEquipamento.Pasta("equipamentos_especiais", IDEquipEspecial),
                                                                                Sub(campos) If campos(0) = "sensor" Then EntradaSensor(CInt(campos(1)), campos(2) = "1")))
    End Sub

    ''' <summary>Fires the three relays for these seconds each (0 leaves a relay as it is).</summary>
    Public Sub AcionaReles(ByVal Tempo1 As Byte, ByVal Tempo2 As Byte, ByVal Tempo3 As Byte)
        Dim linha As String = "reles;" & Tempo1 & ";" & Tempo2 & ";" & Tempo3
        SyncLock Acionamentos
            Acionamentos.Add(linha)
        End SyncLock
        Kernel7x.ArquivosEquipamento.Escreve(Kernel7x.ArquivosEquipamento.Pasta("equipamentos_especiais", IDEquipEspecial), linha)
    End Sub

    Public Sub EntradaSensor(ByVal NumSensor As Integer, ByVal NovoEstado As Boolean)
        RaiseEvent MudouEstadoSensor(Me, NumSensor, NovoEstado)
    End Sub

    ''' <summary>Stops reading the board's input.</summary>
    Public Sub Desconectar()
        leituraEntrada.Dispose()
    End Sub

End Class
