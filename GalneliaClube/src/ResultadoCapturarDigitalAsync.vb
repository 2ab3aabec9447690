Imports Galnelia.Comum.ScannersDigitais

Namespace Global.Galnelia.Comum

    ''' <summary>
    ''' The IAsyncResult of the online server's BeginCapturarUmaDigital: it carries the caller's state and, once the
    ''' capture thread calls Concluir, the captured finger in ResultadoCaptura.
    ''' </summary>
    Public Class ResultadoCapturarDigitalAsync
        Implements IAsyncResult

        ''' <summary>
        ''' Holds the caller's state object exactly as it was given to the constructor, and
        ''' AsyncState hands it back unchanged.
        ''' </summary>
        Private ReadOnly mEstado As Object
        ''' <summary>
        ''' Starts unsignalled. Because a ManualResetEvent stays set once set, Concluir releases
        ''' every waiter, including any that start waiting after completion.
        ''' </summary>
        Private ReadOnly mEspera As New Threading.ManualResetEvent(False)

        Public Sub New(ByVal Estado As Object)
            mEstado = Estado
        End Sub

        ''' <summary>
        ''' Stays Nothing until Concluir runs, so read it only after AsyncWaitHandle is signalled or
        ''' IsCompleted is True.
        ''' </summary>
        Public Property ResultadoCaptura As TemplateScanner

        Public Sub Concluir(ByVal Captura As TemplateScanner)
            ' The capture is stored before the event is set, so a thread woken by the wait already
            ' sees ResultadoCaptura filled in.
            ResultadoCaptura = Captura
            mEspera.Set()
        End Sub

        Public ReadOnly Property AsyncState As Object Implements IAsyncResult.AsyncState
            Get
                Return mEstado
            End Get
        End Property

        Public ReadOnly Property AsyncWaitHandle As Threading.WaitHandle Implements IAsyncResult.AsyncWaitHandle
            Get
                Return mEspera
            End Get
        End Property

        Public ReadOnly Property CompletedSynchronously As Boolean Implements IAsyncResult.CompletedSynchronously
            Get
                ' This is always False, because completion is signalled only when Concluir is
                ' called.
                Return False
            End Get
        End Property

        Public ReadOnly Property IsCompleted As Boolean Implements IAsyncResult.IsCompleted
            Get
                ' WaitOne(0) checks the event without blocking, so this becomes True once Concluir
                ' has run and then stays True.
                Return mEspera.WaitOne(0)
            End Get
        End Property

    End Class

End Namespace
