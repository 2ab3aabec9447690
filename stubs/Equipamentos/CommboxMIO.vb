' Stand-in for a relay/sensor I/O board (network protocol not available here).

''' <summary>
''' A board with 24 relays and 24 sensors, from its creation until Desconectar. The relay times it is told to fire are
''' kept in Acionamentos and written to the board's enviados.txt, one line each ("reles;t1;...;t24"); its sensors
''' change state when EntradaSensor says so (a test, or a line "sensor;number;1" (opened) or "sensor;number;0"
''' (closed) of the board's input file in equipamentos_especiais\DadosEquipamento.ID, see ArquivosEquipamento).
''' </summary>
Public Class CommboxMIO

    Public Enum EstadoInput
        Fechado = 0
        Aberto = 1
    End Enum

    ''' <summary>The board's equipment and the special-equipment id its relays are fired by.</summary>
    Public Structure stuDadosEquipamento
        Public ID As Integer
        Public IDEquipEspecial As Integer
    End Structure

    ''' <summary>Relay times, in seconds; 0 leaves a relay off.</summary>
    Public Structure stuRelesAcionar
        Public Tempo1, Tempo2, Tempo3, Tempo4, Tempo5, Tempo6, Tempo7, Tempo8, Tempo9, Tempo10, Tempo11, Tempo12 As Integer
        Public Tempo13, Tempo14, Tempo15, Tempo16, Tempo17, Tempo18, Tempo19, Tempo20, Tempo21, Tempo22, Tempo23, Tempo24 As Integer
    End Structure

    ''' <summary>The process (processos.id, 0 none) each sensor runs when it opens or closes.</summary>
    Public Structure stuConfiguracoes
        Public Sensor1ProcessoAtivar, Sensor1ProcessoDesativar, Sensor2ProcessoAtivar, Sensor2ProcessoDesativar As Integer
        Public Sensor3ProcessoAtivar, Sensor3ProcessoDesativar, Sensor4ProcessoAtivar, Sensor4ProcessoDesativar As Integer
        Public Sensor5ProcessoAtivar, Sensor5ProcessoDesativar, Sensor6ProcessoAtivar, Sensor6ProcessoDesativar As Integer
        Public Sensor7ProcessoAtivar, Sensor7ProcessoDesativar, Sensor8ProcessoAtivar, Sensor8ProcessoDesativar As Integer
        Public Sensor9ProcessoAtivar, Sensor9ProcessoDesativar, Sensor10ProcessoAtivar, Sensor10ProcessoDesativar As Integer
        Public Sensor11ProcessoAtivar, Sensor11ProcessoDesativar, Sensor12ProcessoAtivar, Sensor12ProcessoDesativar As Integer
        Public Sensor13ProcessoAtivar, Sensor13ProcessoDesativar, Sensor14ProcessoAtivar, Sensor14ProcessoDesativar As Integer
        Public Sensor15ProcessoAtivar, Sensor15ProcessoDesativar, Sensor16ProcessoAtivar, Sensor16ProcessoDesativar As Integer
        Public Sensor17ProcessoAtivar, Sensor17ProcessoDesativar, Sensor18ProcessoAtivar, Sensor18ProcessoDesativar As Integer
        Public Sensor19ProcessoAtivar, Sensor19ProcessoDesativar, Sensor20ProcessoAtivar, Sensor20ProcessoDesativar As Integer
        Public Sensor21ProcessoAtivar, Sensor21ProcessoDesativar, Sensor22ProcessoAtivar, Sensor22ProcessoDesativar As Integer
        Public Sensor23ProcessoAtivar, Sensor23ProcessoDesativar, Sensor24ProcessoAtivar, Sensor24ProcessoDesativar As Integer
    End Structure

    Public Event MudouEstadoSensor(ByVal Estado As EstadoInput, ByVal Id_Equip As Integer, ByVal NumSensor As Integer)

    Public DadosEquipamento As stuDadosEquipamento
    Public ConfigPlaca As stuConfiguracoes
    Public ReadOnly Acionamentos As New List(Of String)
    Private ReadOnly leituraEntrada As Threading.Timer

    Public Sub New(ByVal SessaoAtual As Sessao)
        leituraEntrada = Kernel7x.ArquivosEquipamento.Relogio(Sub() Kernel7x.ArquivosEquipamento.Le(Kernel7x.ArquivosEquipamento.Pasta("equipamentos_especiais", DadosEquipamento.ID),
            Sub(campos) If campos(0) = "sensor" Then EntradaSensor(CInt(campos(1)), If(campos(2) = "1", EstadoInput.Aberto, EstadoInput.Fechado))))
    End Sub

    Public Sub AcionaRele(ByVal Tempos As stuRelesAcionar)
        With Tempos
            Envia("reles;" & String.Join(";", .Tempo1, .Tempo2, .Tempo3, .Tempo4, .Tempo5, .Tempo6, .Tempo7, .Tempo8,
                .Tempo9, .Tempo10, .Tempo11, .Tempo12, .Tempo13, .Tempo14, .Tempo15, .Tempo16, .Tempo17, .Tempo18, .Tempo19, .Tempo20, .Tempo21, .Tempo22, .Tempo23, .Tempo24))
        End With
    End Sub

    Public Sub Desconectar()
        leituraEntrada.Dispose()
        Envia("desconectar")
    End Sub

    Private Sub Envia(ByVal Linha As String)
        SyncLock Acionamentos
            Acionamentos.Add(Linha)
        End SyncLock
        Kernel7x.ArquivosEquipamento.Escreve(Kernel7x.ArquivosEquipamento.Pasta("equipamentos_especiais", DadosEquipamento.ID), Linha)
    End Sub

    ''' <summary>A sensor of the board opened or closed.</summary>
    Public Sub EntradaSensor(ByVal NumSensor As Integer, ByVal Estado As EstadoInput)
        RaiseEvent MudouEstadoSensor(Estado, DadosEquipamento.ID, NumSensor)
    End Sub

End Class
