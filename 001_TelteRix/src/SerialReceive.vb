Imports System.IO.Ports
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Makes a port raise DataReceived as soon as one byte is waiting. Where the
''' ReceivedBytesThreshold setter works (.NET) that setting does it. Mono's setter throws
''' NotImplementedException and Mono never raises DataReceived, so there one shared timer polls
''' every registered open port and raises the port's own event for the bytes waiting.
''' </summary>
Public Module SerialReceive
    Private ReadOnly onDataReceived As MethodInfo = GetType(SerialPort).GetMethod("OnDataReceived", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(SerialDataReceivedEventArgs)}, Nothing)
    Private ReadOnly charsArgs As Object() = {Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Object() {SerialData.Chars}, Nothing)}
    Private ReadOnly ports As New List(Of WeakReference)
    Private ReadOnly polling As New Object
    Private pollTimer As Timer

    ''' <summary>
    ''' Used in place of "port.ReceivedBytesThreshold = 1". Handlers may be added before or after.
    ''' </summary>
    Public Sub RaiseOnEveryByte(ByVal port As SerialPort)
        Try
            port.ReceivedBytesThreshold = 1
        Catch ex As NotImplementedException
            SyncLock ports
                ports.Add(New WeakReference(port))
                If pollTimer Is Nothing Then pollTimer = New Timer(AddressOf Poll, Nothing, 20, 20)
            End SyncLock
        End Try
    End Sub

    ''' <summary>
    ''' Skips a tick while the previous one still runs, so no handler is entered twice at once.
    ''' Ports that have been collected are dropped from the list.
    ''' </summary>
    Private Sub Poll(ByVal state As Object)
        If Not Monitor.TryEnter(polling) Then Return
        Try
            Dim waiting As New List(Of SerialPort)
            SyncLock ports
                ports.RemoveAll(Function(w) Not w.IsAlive)
                For Each w As WeakReference In ports
                    Dim port As SerialPort = TryCast(w.Target, SerialPort)
                    If port IsNot Nothing AndAlso port.IsOpen Then waiting.Add(port)
                Next
            End SyncLock
            For Each port As SerialPort In waiting
                Dim count As Integer
                Try
                    count = port.BytesToRead
                Catch ex As Exception
                    ' Closed since the list was taken.
                    count = 0
                End Try
                If count > 0 Then onDataReceived.Invoke(port, charsArgs)
            Next
        Finally
            Monitor.Exit(polling)
        End Try
    End Sub
End Module
