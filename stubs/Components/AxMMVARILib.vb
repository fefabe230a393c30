' Stands in for AxMMVARILib, the Windows Forms wrappers of the MMVARI sound-card modem ActiveX control
' (AxMMVARI) and of its waterfall/spectrum view (AxXMMVView) and level meter (AxXMMVLvl).
' There is no sound card here: the modem's "air" is UDP on this machine. While transmitting, every
' character given to SendChar goes out as a one-byte datagram to 127.0.0.1 on the send port; every byte
' of every datagram arriving on 127.0.0.1 at the receive port is raised as OnRxChar on channel 0. The
' ports come from AXMMVARI_SEND_PORT and AXMMVARI_RECEIVE_PORT, both 7373 by default, so one instance
' hears itself and two instances with the ports set crosswise talk to each other. Values set are kept
' and read back; the views paint a plain background and report the audio frequency under the mouse.
' While transmitting, the serial port in strPTTPort (unless "None") is open with the lines that
' bPTTLines chooses held up (RTS, DTR, TXD as a break), as the control keys a transmitter.
Imports System.Net
Imports System.Net.Sockets

Namespace Global.AxMMVARILib

    ''' <summary>
    ''' An indexed member of the control (channels 0-24), used both as X(i) = v and through the
    ''' control's get_X(i) / set_X(i, v) methods.
    ''' </summary>
    Public Class IndexedValues(Of T)
        Private ReadOnly values(24) As T
        Friend Changed As Action(Of Short)

        Default Public Property Item(ByVal index As Short) As T
            Get
                Return values(index)
            End Get
            Set(ByVal value As T)
                values(index) = value
                If Changed IsNot Nothing Then Changed(index)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A read-only indexed member that shows another member's values.
    ''' </summary>
    Public Class IndexedView(Of T)
        Private ReadOnly source As IndexedValues(Of T)

        Friend Sub New(ByVal values As IndexedValues(Of T))
            source = values
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Short) As T
            Get
                Return source(index)
            End Get
        End Property
    End Class

    Public Class _DMMVARIEvents_OnDrawFFTEvent
    End Class

    Public Class _DMMVARIEvents_OnPTTEvent
        Public wTX As Short
        Public Sub New(ByVal wTX As Short)
            Me.wTX = wTX
        End Sub
    End Class

    Public Class _DMMVARIEvents_OnRxCarrierEvent
        Public nIndex As Short
        Public wFreq As Short
        Public Sub New(ByVal nIndex As Short, ByVal wFreq As Short)
            Me.nIndex = nIndex
            Me.wFreq = wFreq
        End Sub
    End Class

    Public Class _DMMVARIEvents_OnRxCharEvent
        Public nIndex As Short
        Public strChar As String
        Public wChar As Short
        Public Sub New(ByVal nIndex As Short, ByVal strChar As String, ByVal wChar As Short)
            Me.nIndex = nIndex
            Me.strChar = strChar
            Me.wChar = wChar
        End Sub
    End Class

    Public Class _DMMVARIEvents_OnTxStateEvent
        Public wState As Short
        Public Sub New(ByVal wState As Short)
            Me.wState = wState
        End Sub
    End Class

    Public Delegate Sub _DMMVARIEvents_OnDrawFFTEventHandler(ByVal sender As Object, ByVal e As _DMMVARIEvents_OnDrawFFTEvent)
    Public Delegate Sub _DMMVARIEvents_OnPTTEventHandler(ByVal sender As Object, ByVal e As _DMMVARIEvents_OnPTTEvent)
    Public Delegate Sub _DMMVARIEvents_OnRxCarrierEventHandler(ByVal sender As Object, ByVal e As _DMMVARIEvents_OnRxCarrierEvent)
    Public Delegate Sub _DMMVARIEvents_OnRxCharEventHandler(ByVal sender As Object, ByVal e As _DMMVARIEvents_OnRxCharEvent)
    Public Delegate Sub _DMMVARIEvents_OnTxStateEventHandler(ByVal sender As Object, ByVal e As _DMMVARIEvents_OnTxStateEvent)

    Public Class AxMMVARI
        Inherits Control

        ''' <summary>
        ''' The control version this stand-in answers for.
        ''' </summary>
        Public Const ControlVersion As String = "1.08A"
        Private Const DefaultPort As Integer = 7373

        Private Shared instanceCount As Integer
        Private ReadOnly instanceId As Integer
        Private WithEvents fftTimer As New Timer With {.Interval = 250}
        Private receiver As UdpClient
        Private ReadOnly history As New List(Of KeyValuePair(Of DateTime, Byte))
        Private transmitting As Boolean
        Private pttPort As IO.Ports.SerialPort

        Public ReadOnly dblSpeed As New IndexedValues(Of Double)
        Public ReadOnly strMode As New IndexedValues(Of String)
        Public ReadOnly wRxCarrier As New IndexedValues(Of Short)
        Public ReadOnly wRxCenter As IndexedView(Of Short)
        Public ReadOnly bRxEnabled As New IndexedValues(Of Short)
        Public ReadOnly wSQLevel As New IndexedValues(Of Short)
        Public ReadOnly wSN As IndexedView(Of Short)
        Public ReadOnly bUOS As New IndexedValues(Of Short)
        Public ReadOnly bPTTLines As New IndexedValues(Of Short)
        Private ReadOnly signalToNoise As New IndexedValues(Of Short)
        Private ReadOnly sync As New IndexedValues(Of Short)

        Public Property wAFCWidth As Short
        Public Property wAFCLevel As Short
        Public Property wFFTType As Short
        Public Property wTxCarrier As Short
        Public Property wDiddleRTTY As Short
        Public Property wModGain As Short
        Public Property wSoundCH As Short
        Public Property dblSampleFreq As Double
        Public Property dblTxOffset As Double
        Public Property strSoundID As String
        Public Property strPTTPort As String
        Public Property bNET As Boolean
        Public Property bATC As Boolean
        Public Property bActive As Boolean
        Public Property bPlayBack As Boolean
        Public Property bPTTLock As Boolean
        Public Property bAddStartCR As Boolean
        Public Property bAddStopCR As Boolean
        Public Property bSendSingleTone As Boolean

        ' The custom filter last made by CreateCustomFilterByKW (type 0 means none).
        Private filterType, filterTaps As Short
        Private filterLow, filterHigh As Integer
        Private filterAttenuation As Double

        Public Event OnDrawFFT As _DMMVARIEvents_OnDrawFFTEventHandler
        Public Event OnPTT As _DMMVARIEvents_OnPTTEventHandler
        Public Event OnRxCarrier As _DMMVARIEvents_OnRxCarrierEventHandler
        Public Event OnRxChar As _DMMVARIEvents_OnRxCharEventHandler
        Public Event OnTxState As _DMMVARIEvents_OnTxStateEventHandler

        Public Sub New()
            instanceCount += 1
            instanceId = instanceCount
            wRxCenter = New IndexedView(Of Short)(wRxCarrier)
            wSN = New IndexedView(Of Short)(signalToNoise)
            wRxCarrier.Changed = Sub(i) RaiseEvent OnRxCarrier(Me, New _DMMVARIEvents_OnRxCarrierEvent(i, wRxCarrier(i)))
            For i As Short = 0 To 24
                strMode(i) = "bpsk"
                dblSpeed(i) = 31.25
            Next
            fftTimer.Start()
        End Sub

        Public ReadOnly Property strVersion() As String
            Get
                Return ControlVersion
            End Get
        End Property

        ''' <summary>
        ''' Identifies this modem to the views' Draw.
        ''' </summary>
        Public ReadOnly Property dwHandle() As Integer
            Get
                Return instanceId
            End Get
        End Property

        Public Function get_dblSpeed(ByVal index As Short) As Double
            Return dblSpeed(index)
        End Function
        Public Sub set_dblSpeed(ByVal index As Short, ByVal value As Double)
            dblSpeed(index) = value
        End Sub
        Public Function get_strMode(ByVal index As Short) As String
            Return strMode(index)
        End Function
        Public Sub set_strMode(ByVal index As Short, ByVal value As String)
            strMode(index) = value
        End Sub
        Public Function get_wRxCarrier(ByVal index As Short) As Short
            Return wRxCarrier(index)
        End Function
        Public Sub set_wRxCarrier(ByVal index As Short, ByVal value As Short)
            wRxCarrier(index) = value
        End Sub
        Public Function get_wRxCenter(ByVal index As Short) As Short
            Return wRxCenter(index)
        End Function
        Public Sub set_bRxEnabled(ByVal index As Short, ByVal value As Short)
            bRxEnabled(index) = value
        End Sub
        Public Function get_wSQLevel(ByVal index As Short) As Short
            Return wSQLevel(index)
        End Function
        Public Sub set_wSQLevel(ByVal index As Short, ByVal value As Short)
            wSQLevel(index) = value
        End Sub
        Public Function get_wSN(ByVal index As Short) As Short
            Return wSN(index)
        End Function
        Public Function get_bSync(ByVal index As Short) As Short
            Return sync(index)
        End Function

        ''' <summary>
        ''' The occupied bandwidth of the channel's mode: the symbol rate for PSK, 16 tones for MFSK,
        ''' the 170 Hz shift plus the symbol rate for RTTY.
        ''' </summary>
        Public Function get_dblBandWidth(ByVal index As Short) As Double
            Dim mode As String = If(strMode(index), "").ToLower()
            If mode.StartsWith("mfsk") Then Return 16 * dblSpeed(index)
            If mode.StartsWith("rtty") Then Return 170 + dblSpeed(index)
            Return dblSpeed(index)
        End Function

        Public Property bTX() As Boolean
            Get
                Return transmitting
            End Get
            Set(ByVal value As Boolean)
                If value Then StartTransmit() Else EndTransmit()
            End Set
        End Property

        ''' <summary>
        ''' True asks the modem to go back to receive.
        ''' </summary>
        Public Property bReqRX() As Boolean
            Get
                Return Not transmitting
            End Get
            Set(ByVal value As Boolean)
                If value Then EndTransmit()
            End Set
        End Property

        Public Sub SetTX(ByVal tx As Short)
            If tx <> 0 Then StartTransmit() Else EndTransmit()
        End Sub

        Public Sub SendTone()
            StartTransmit()
        End Sub

        Private Sub StartTransmit()
            If transmitting Then Return
            transmitting = True
            KeyPttPort(True)
            RaiseEvent OnPTT(Me, New _DMMVARIEvents_OnPTTEvent(1))
            RaiseEvent OnTxState(Me, New _DMMVARIEvents_OnTxStateEvent(1))
        End Sub

        Private Sub EndTransmit()
            If Not transmitting Then Return
            transmitting = False
            RaiseEvent OnTxState(Me, New _DMMVARIEvents_OnTxStateEvent(0))
            RaiseEvent OnPTT(Me, New _DMMVARIEvents_OnPTTEvent(0))
            KeyPttPort(False)
        End Sub

        ''' <summary>
        ''' Keying opens strPTTPort (unless it is "None") and holds up the lines bPTTLines chooses: 0 RTS,
        ''' 1 DTR, 2 TXD (a break). Unkeying drops them and closes the port. A port that can't be opened
        ''' keys nothing.
        ''' </summary>
        Private Sub KeyPttPort(ByVal keyed As Boolean)
            If keyed Then
                If String.IsNullOrEmpty(strPTTPort) OrElse strPTTPort = "None" Then Return
                pttPort = New IO.Ports.SerialPort(strPTTPort) With {.RtsEnable = bPTTLines(0) = 1, .DtrEnable = bPTTLines(1) = 1}
                Try
                    pttPort.Open()
                Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is UnauthorizedAccessException
                    pttPort = Nothing
                    Return
                End Try
                pttPort.BreakState = bPTTLines(2) = 1
            ElseIf pttPort IsNot Nothing Then
                pttPort.BreakState = False
                pttPort.RtsEnable = False
                pttPort.DtrEnable = False
                pttPort.Close()
                pttPort = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Sends the character's low byte over the air while transmitting.
        ''' </summary>
        Public Sub SendChar(ByVal wChar As Short)
            If Not transmitting Then Return
            Using sender As New UdpClient()
                sender.Send(New Byte() {CByte(wChar And &HFF)}, 1, New IPEndPoint(IPAddress.Loopback, PortFrom("AXMMVARI_SEND_PORT")))
            End Using
        End Sub

        Public Sub CreateCustomFilterByKW(ByVal type As Short, ByVal taps As Short, ByVal fLow As Integer, ByVal fHigh As Integer, ByVal attenuation As Double)
            filterType = type
            filterTaps = taps
            filterLow = fLow
            filterHigh = fHigh
            filterAttenuation = attenuation
        End Sub

        Public Sub DeleteCustomFilter()
            filterType = 0
        End Sub

        ''' <summary>
        ''' Decodes the last seconds of what was received once more: the characters heard in that
        ''' time are raised again on channel 0.
        ''' </summary>
        Public Sub PlayBack(ByVal seconds As Short)
            Dim since As DateTime = DateTime.Now.AddSeconds(-seconds)
            bPlayBack = True
            For Each heard As KeyValuePair(Of DateTime, Byte) In history.Where(Function(h) h.Key >= since).ToList()
                RaiseEvent OnRxChar(Me, New _DMMVARIEvents_OnRxCharEvent(0, ChrW(heard.Value), heard.Value))
            Next
            bPlayBack = False
        End Sub

        Private Shared Function PortFrom(ByVal variable As String) As Integer
            Dim text As String = Environment.GetEnvironmentVariable(variable)
            If String.IsNullOrEmpty(text) Then Return DefaultPort
            Return Integer.Parse(text)
        End Function

        Private Sub fftTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles fftTimer.Tick
            RaiseEvent OnDrawFFT(Me, New _DMMVARIEvents_OnDrawFFTEvent())
        End Sub

        ''' <summary>
        ''' Listens while the control has a window, so received characters can be raised on its thread.
        ''' A port another modem already holds leaves this one deaf.
        ''' </summary>
        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            Try
                receiver = New UdpClient(New IPEndPoint(IPAddress.Loopback, PortFrom("AXMMVARI_RECEIVE_PORT")))
            Catch ex As SocketException
                Return
            End Try
            Dim listener As New Threading.Thread(AddressOf Listen) With {.IsBackground = True}
            listener.Start(receiver)
        End Sub

        Private Sub Listen(ByVal state As Object)
            Dim client As UdpClient = CType(state, UdpClient)
            Dim from As New IPEndPoint(IPAddress.Loopback, 0)
            Try
                Do
                    Dim datagram As Byte() = client.Receive(from)
                    BeginInvoke(New Action(Of Byte())(AddressOf Heard), datagram)
                Loop
            Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is InvalidOperationException
                ' The socket was closed with the window.
            End Try
        End Sub

        Private Sub Heard(ByVal datagram As Byte())
            history.RemoveAll(Function(h) h.Key < DateTime.Now.AddSeconds(-60))
            For Each b As Byte In datagram
                history.Add(New KeyValuePair(Of DateTime, Byte)(DateTime.Now, b))
                RaiseEvent OnRxChar(Me, New _DMMVARIEvents_OnRxCharEvent(0, ChrW(b), b))
            Next
        End Sub

        Protected Overrides Sub OnHandleDestroyed(ByVal e As EventArgs)
            If receiver IsNot Nothing Then receiver.Close()
            receiver = Nothing
            MyBase.OnHandleDestroyed(e)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then fftTimer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class _DXMMVViewEvents_OnLMouseDownEvent
        Public wFreq As Short
        Public Sub New(ByVal wFreq As Short)
            Me.wFreq = wFreq
        End Sub
    End Class

    Public Class _DXMMVViewEvents_OnLMouseMoveEvent
        Public wFreq As Short
        Public Sub New(ByVal wFreq As Short)
            Me.wFreq = wFreq
        End Sub
    End Class

    Public Class _DXMMVViewEvents_OnLMouseUpEvent
        Public wFreq As Short
        Public Sub New(ByVal wFreq As Short)
            Me.wFreq = wFreq
        End Sub
    End Class

    Public Class _DXMMVViewEvents_OnRMouseUpEvent
        Public wFreq As Short
        Public Sub New(ByVal wFreq As Short)
            Me.wFreq = wFreq
        End Sub
    End Class

    Public Delegate Sub _DXMMVViewEvents_OnLMouseDownEventHandler(ByVal sender As Object, ByVal e As _DXMMVViewEvents_OnLMouseDownEvent)
    Public Delegate Sub _DXMMVViewEvents_OnLMouseMoveEventHandler(ByVal sender As Object, ByVal e As _DXMMVViewEvents_OnLMouseMoveEvent)
    Public Delegate Sub _DXMMVViewEvents_OnLMouseUpEventHandler(ByVal sender As Object, ByVal e As _DXMMVViewEvents_OnLMouseUpEvent)
    Public Delegate Sub _DXMMVViewEvents_OnRMouseUpEventHandler(ByVal sender As Object, ByVal e As _DXMMVViewEvents_OnRMouseUpEvent)

    ''' <summary>
    ''' The waterfall or spectrum view of a modem.
    ''' </summary>
    Public Class AxXMMVView
        Inherits Control

        Public ReadOnly ColorWater As New IndexedValues(Of UInteger)
        Public ReadOnly ColorFFT As New IndexedValues(Of UInteger)
        Public ReadOnly wWaterLevel As New IndexedValues(Of Short)
        Public Property dwFreqHz As Integer
        Public Property wWidthFreq As Short = 3000
        Public Property bLSB As Boolean
        Public Property bShowSync As Boolean
        Public Property bWaterAGC As Boolean
        Public Property wCursorFreq As Short
        Public Property wMouseChannel As Short
        Public Property wType As Short
        Public Property wWaterNoiseL As Short
        Public Property wWaterNoiseH As Short

        Public Event OnLMouseDown As _DXMMVViewEvents_OnLMouseDownEventHandler
        Public Event OnLMouseMove As _DXMMVViewEvents_OnLMouseMoveEventHandler
        Public Event OnLMouseUp As _DXMMVViewEvents_OnLMouseUpEventHandler
        Public Event OnRMouseUp As _DXMMVViewEvents_OnRMouseUpEventHandler

        Public Sub New()
            BackColor = Drawing.Color.Black
        End Sub

        Public Sub set_ColorWater(ByVal index As Short, ByVal value As UInteger)
            ColorWater(index) = value
        End Sub

        Public Sub set_ColorFFT(ByVal index As Short, ByVal value As UInteger)
            ColorFFT(index) = value
        End Sub

        ''' <summary>
        ''' Repaints the view from the modem dwHandle names.
        ''' </summary>
        Public Sub Draw(ByVal handle As Integer)
            Invalidate()
        End Sub

        Public Sub ClearWater()
            Invalidate()
        End Sub

        ''' <summary>
        ''' The audio frequency under the pointer: the view spans wWidthFreq Hz over its width.
        ''' </summary>
        Private Function FrequencyAt(ByVal x As Integer) As Short
            Return CShort(x * CInt(wWidthFreq) \ Math.Max(1, Width))
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Left Then RaiseEvent OnLMouseDown(Me, New _DXMMVViewEvents_OnLMouseDownEvent(FrequencyAt(e.X)))
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If e.Button = MouseButtons.Left Then RaiseEvent OnLMouseMove(Me, New _DXMMVViewEvents_OnLMouseMoveEvent(FrequencyAt(e.X)))
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button = MouseButtons.Left Then RaiseEvent OnLMouseUp(Me, New _DXMMVViewEvents_OnLMouseUpEvent(FrequencyAt(e.X)))
            If e.Button = MouseButtons.Right Then RaiseEvent OnRMouseUp(Me, New _DXMMVViewEvents_OnRMouseUpEvent(FrequencyAt(e.X)))
        End Sub
    End Class

    Public Class _DXMMVLvlEvents_OnLMouseUpEvent
    End Class

    Public Delegate Sub _DXMMVLvlEvents_OnLMouseUpEventHandler(ByVal sender As Object, ByVal e As _DXMMVLvlEvents_OnLMouseUpEvent)

    ''' <summary>
    ''' The signal level meter of a modem.
    ''' </summary>
    Public Class AxXMMVLvl
        Inherits Control

        Public Event OnLMouseUp As _DXMMVLvlEvents_OnLMouseUpEventHandler

        Public Sub New()
            BackColor = Drawing.Color.Black
        End Sub

        ''' <summary>
        ''' Repaints the meter of the modem dwHandle names, for the given channel.
        ''' </summary>
        Public Sub Draw(ByVal handle As Integer, ByVal channel As Short)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button = MouseButtons.Left Then RaiseEvent OnLMouseUp(Me, New _DXMMVLvlEvents_OnLMouseUpEvent())
        End Sub
    End Class

End Namespace
