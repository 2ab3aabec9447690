' Stand-in for a relay/sensor controller board of the same maker, a "special equipment" (protocol not available here).

''' <summary>
''' A board with three relays and three sensors. The relays fired are kept in Acionamentos, one line each; a
''' sensor's change comes in through EntradaSensor and is raised as MudouEstadoSensor.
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

    ''' <summary>Fires the three relays for these seconds each (0 leaves a relay as it is).</summary>
    Public Sub AcionaReles(ByVal Tempo1 As Byte, ByVal Tempo2 As Byte, ByVal Tempo3 As Byte)
        SyncLock Acionamentos
            Acionamentos.Add(Tempo1 & ";" & Tempo2 & ";" & Tempo3)
        End SyncLock
    End Sub

    Public Sub EntradaSensor(ByVal NumSensor As Integer, ByVal NovoEstado As Boolean)
        RaiseEvent MudouEstadoSensor(Me, NumSensor, NovoEstado)
    End Sub

    ''' <summary>The stand-in keeps no link to the board, so there is nothing to close.</summary>
    Public Sub Desconectar()
    End Sub

End Class
