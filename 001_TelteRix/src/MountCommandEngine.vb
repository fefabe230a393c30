Imports System.Threading

''' <summary>
''' How the period set by SetPeriod is used. Divisor: the period is divided into the number of
''' segments set by SetSegments, and the handler runs once per segment.
''' </summary>
Public Enum ProtocolMode
    Divisor
End Enum

''' <summary>
''' The bit clock for software FSK. Between StartClock and StopClock it calls the handler set by
''' SetHandler on a thread of its own, once per segment of the period set by SetPeriod (in
''' milliseconds). Ticks are kept on a running schedule, so a late tick does not slow the average
''' rate.
''' </summary>
Public NotInheritable Class MountCommandEngine
    Private tickHandler As EventHandler
    Private periodMs As Integer = 1
    Private segments As Integer = 1
    Private streams As Object
    Private tickThread As Thread
    Private running As Boolean

    ''' <summary>
    ''' Sets the handler called on each tick.
    ''' </summary>
    Public Sub SetHandler(ByVal handler As EventHandler)
        tickHandler = handler
    End Sub

    ''' <summary>
    ''' Sets the period in milliseconds. A running clock uses the new value from its next tick.
    ''' </summary>
    Public Sub SetPeriod(ByVal milliseconds As Integer)
        periodMs = milliseconds
    End Sub

    ''' <summary>
    ''' Sets the number of segments, and so of handler calls, per period.
    ''' </summary>
    Public Sub SetSegments(ByVal count As Integer)
        segments = count
    End Sub

    ''' <summary>
    ''' Sets the stream list, passed to the handler as its sender.
    ''' </summary>
    Public Sub SetStreams(ByVal list As Object)
        streams = list
    End Sub

    ''' <summary>
    ''' Sets how the period is used. Divisor, the only mode, is what the clock does.
    ''' </summary>
    Public Sub SetMode(ByVal value As ProtocolMode)
    End Sub

    ''' <summary>
    ''' Starts the clock. A clock already running is left as it is.
    ''' </summary>
    Public Sub StartClock()
        If running Then Return
        running = True
        tickThread = New Thread(AddressOf RunClock)
        tickThread.IsBackground = True
        tickThread.Priority = ThreadPriority.Highest
        tickThread.Start()
    End Sub

    ''' <summary>
    ''' Stops the clock and waits for a tick in progress to finish.
    ''' </summary>
    Public Sub StopClock()
        running = False
        If tickThread IsNot Nothing Then
            tickThread.Join()
            tickThread = Nothing
        End If
    End Sub

    Private Sub RunClock()
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Dim due As Double = 0
        While running
            due += CDbl(periodMs) / segments
            Dim wait As Integer = CInt(due - clock.Elapsed.TotalMilliseconds)
            If wait > 0 Then Thread.Sleep(wait)
            If tickHandler IsNot Nothing Then tickHandler(streams, EventArgs.Empty)
        End While
    End Sub
End Class
