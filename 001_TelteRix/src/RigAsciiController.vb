' Drives a radio over a serial port with text commands that end in a semicolon, and collects the
' replies in a ring of ten 40-byte slots. SerialEventHandler runs on the port's receive thread and
' writes bytes into the slot at _listIn until a semicolon closes it; readList takes slots from
' _listPos under the same _listLock. getList drains every waiting slot through TryDequeueFrequency
' into _frequency and _mode. LoadSettings must succeed before OpenPort, because OpenPort parses
' the strings it stores. ReadFrequency and ReadMode send the same request and then drain whatever
' has arrived, so both values come from the last complete reply.
Imports System.IO.Ports

Public NotInheritable Class RigAsciiController

    ''' <summary>
    ''' When set, OpenPort uses RequestToSend handshaking instead of setting the RTS line directly.
    ''' </summary>
    Private _CTSEnable As Boolean

    'used for frequency request buffering
    Private _listIn As Integer
    ''' <summary>
    ''' _listIn is the slot being filled, _bytePos the next byte in that slot, _listPos the next
    ''' slot to read and _listCnt the number of closed slots waiting. _listIn equal to _listPos with
    ''' a count above zero means all ten slots are full.
    ''' </summary>
    Private _bytePos As Integer
    Private _listPos As Integer
    Private _listCnt As Integer
    ''' <summary>
    ''' Held by the receive handler and by readList, so slot contents and the indexes change
    ''' together.
    ''' </summary>
    Private ReadOnly _listLock As New Object

    Private comPort As New SerialPort
    Private xml As New RigSettings

    Private _portName As String = ""
    Private _baudRate As String = ""
    Private _dataBits As String = ""
    Private _stopBits As String = ""
    Private _parity As String = ""
    Private _DTREnable As Boolean = True
    Private _RTSEnable As Boolean = True

    ''' <summary>
    ''' These hold the last parsed reply; LoadSettings resets them to these defaults.
    ''' </summary>
    Private _frequency As String = "0000000000"
    Private _mode As String = "None"

    ''' <summary>
    ''' Ten slots of 40 bytes, indexed by slot and then by byte.
    ''' </summary>
    Private FA1CommandBuffer(9, 39) As Byte

    Public Sub New()

        RaiseOnEveryByte(comPort)

        'data received event
        AddHandler comPort.DataReceived, AddressOf SerialEventHandler

    End Sub

    ''' <summary>
    ''' This handler updates the ring under _listLock and ignores PTT changes.
    ''' </summary>
    Private Sub SerialEventHandler(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)
        ' BytesToRead can be zero, which gives an empty array and an empty loop.
        Dim RXbytes As Int32 = comPort.BytesToRead
        Dim firstByte As Byte
        Dim bytes(RXbytes - 1) As Byte

        'read all the bytes that are in the buffer
        comPort.Read(bytes, 0, RXbytes)

        SyncLock _listLock
        'one byte at time
        For intCount = 0 To RXbytes - 1
            firstByte = bytes(intCount)

            'if the list is full then don't add data to input buffer
            If _listPos <> _listIn OrElse _listCnt <= 0 Then
                'add data to input buffer
                FA1CommandBuffer(_listIn, _bytePos) = firstByte
                ' Once a slot reaches index 39, later bytes keep overwriting that last byte until
                ' the semicolon arrives, so an overlong reply loses its tail but still ends in the
                ' terminator.
                If _bytePos < 39 Then
                    _bytePos = _bytePos + 1
                End If

                'wait for semicolon - 59 is end of string 
                If firstByte = 59 Then
                    ' The terminator is stored in the slot and closes it. Any bytes after it in
                    ' this chunk go on into the next slot.
                    _bytePos = 0

                    'increment the count
                    _listCnt = _listCnt + 1
                    ' Slots wrap from 9 back to 0.
                    If _listIn < 9 Then
                        _listIn = _listIn + 1
                    Else
                        _listIn = 0
                    End If
                End If
            End If

        Next
        End SyncLock

    End Sub

    ''' <summary>
    ''' Drains the ring first so a queued reply cannot overwrite the defaults afterwards. Returns
    ''' False without touching the port fields when the COM port setting is "None". Stop bits "1"
    ''' and "2" become the enum names OpenPort compares against; any other stored text passes
    ''' through unchanged. A parity outside the five names keeps the previous value.
    ''' </summary>
    Public Function LoadSettings() As Boolean

        'empty the list and reset the values
        getList()
        _frequency = "0000000000"
        _mode = "None"

        xml.ReloadSettings()

        'check
        If xml.GetComPort() <> "None" Then
            _portName = xml.GetComPort()
            _baudRate = xml.GetBaudRate()
            _dataBits = xml.GetDataBits()
            _stopBits = xml.GetStopBits()
            Select Case xml.GetStopBits()
                Case "1"
                    _stopBits = StopBits.One.ToString
                Case "2"
                    _stopBits = StopBits.Two.ToString
            End Select
            Select Case xml.GetParity()
                Case "None"
                    _parity = Parity.None.ToString
                Case "Even"
                    _parity = Parity.Even.ToString
                Case "Mark"
                    _parity = Parity.Mark.ToString
                Case "Odd"
                    _parity = Parity.Odd.ToString
                Case "Space"
                    _parity = Parity.Space.ToString
            End Select
            _DTREnable = xml.GetDtrHigh()
            _RTSEnable = xml.GetRtsHigh()
            _CTSEnable = xml.GetRtsHandshake()
            Return True
        Else
            'no port info
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns False on any exception. That includes Integer.Parse failing on the empty baud rate
    ''' or data bits left when LoadSettings has not succeeded, and SerialPort rejecting a setting or
    ''' failing to open. Stop-bit or parity text that matches none of the names leaves the port's
    ''' current value in place.
    ''' </summary>
    Public Function OpenPort() As Boolean

        Try
            'open port
            If comPort.IsOpen = True Then comPort.Close()
            comPort.PortName = _portName
            comPort.BaudRate = Integer.Parse(_baudRate)
            comPort.DataBits = Integer.Parse(_dataBits)

            If _stopBits.ToLower = "none" Then
                comPort.StopBits = StopBits.None
            ElseIf _stopBits.ToLower = "one" Then
                comPort.StopBits = StopBits.One
            ElseIf _stopBits.ToLower = "onepointfive" Then
                comPort.StopBits = StopBits.OnePointFive
            ElseIf _stopBits.ToLower = "two" Then
                comPort.StopBits = StopBits.Two
            End If

            If _parity.ToLower = "none" Then
                comPort.Parity = Parity.None
            ElseIf _parity.ToLower = "even" Then
                comPort.Parity = Parity.Even
            ElseIf _parity.ToLower = "odd" Then
                comPort.Parity = Parity.Odd
            ElseIf _parity.ToLower = "mark" Then
                comPort.Parity = Parity.Mark
            ElseIf _parity.ToLower = "space" Then
                comPort.Parity = Parity.Space
            End If

            comPort.DtrEnable = _DTREnable
            ' SerialPort does not allow RtsEnable to be set while Handshake is RequestToSend, so
            ' the configured RTS level applies only without handshaking.
            If _CTSEnable = True Then
                comPort.Handshake = Handshake.RequestToSend
            Else
                comPort.Handshake = Handshake.None
                comPort.RtsEnable = _RTSEnable
            End If
            comPort.Open()

            Return True
        Catch
            Return False
        End Try

    End Function

    Public Function ClosePort() As Boolean

        Try
            If comPort.IsOpen = True Then comPort.Close()
            Return True
        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sends the request and then drains the ring at once. The reply arrives on the receive thread,
    ''' so it may not be queued yet and would then be taken up by a later call. freq is set before
    ''' draining, so even on False the caller gets the last known value. True means at least one
    ''' reply with the prefix was parsed during this call.
    ''' </summary>
    Public Function ReadFrequency(ByRef freq As String) As Boolean

        Dim result As Boolean = False

        'request frequency
        requestFrequency()

        freq = _frequency

        If getList() = True Then
            freq = _frequency
            result = True
        Else
            'frequency is incomplete
            result = False
        End If

        Return result

    End Function

    ''' <summary>
    ''' Sends the same request as ReadFrequency, so one reply refreshes both _frequency and _mode
    ''' whichever method asked for it.
    ''' </summary>
    Public Function ReadMode(ByRef modeNumber As String) As Boolean

        Dim result As Boolean = False

        'request mode
        requestMode()

        modeNumber = _mode

        If getList() = True Then
            modeNumber = _mode
            result = True
        Else
            'mode is incomplete
            result = False
        End If

        Return result

    End Function

    ''' <summary>
    ''' Maps _frequency in Hz to a band name using fixed ranges. Example: "00014058000" parses to
    ''' 14058000, which lies in 14000000–14350000, giving "20m" and True. Text that does not parse,
    ''' or that overflows Integer such as "99999999999", becomes 0; that result, and any value
    ''' between the ranges, leaves "None" and returns False.
    ''' </summary>
    Public Function GetBand(ByRef freq As String) As Boolean
        Dim tmp As Integer

        freq = "None"
        'check frequency first
        If (_frequency <> "") And (_frequency.Length < 12) Then
            tmp = 0
            Try
                tmp = Integer.Parse(_frequency)
            Catch
                tmp = 0
            End Try
            'select case ranges
            If (tmp >= 1799999) And (tmp <= 2000000) Then
                freq = "160m"
            ElseIf (tmp >= 3500000) And (tmp <= 4000000) Then
                freq = "80m"
            ElseIf (tmp >= 7000000) And (tmp <= 7300000) Then
                freq = "40m"
            ElseIf (tmp >= 10100000) And (tmp <= 10150000) Then
                freq = "30m"
            ElseIf (tmp >= 14000000) And (tmp <= 14350000) Then
                freq = "20m"
            ElseIf (tmp >= 18068000) And (tmp <= 18168000) Then
                freq = "17m"
            ElseIf (tmp >= 21000000) And (tmp <= 21450000) Then
                freq = "15m"
            ElseIf (tmp >= 24890000) And (tmp <= 24990000) Then
                freq = "12m"
            ElseIf (tmp >= 28000000) And (tmp <= 29700000) Then
                freq = "10m"
            ElseIf (tmp >= 50000000) And (tmp <= 54000000) Then
                freq = "6m"
            ElseIf (tmp >= 144000000) And (tmp <= 148000000) Then
                freq = "2m"
            ElseIf (tmp >= 420000000) And (tmp <= 450000000) Then
                freq = "70cm"
            End If

        End If

        If freq = "None" Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Each PTT method chosen in the settings (CAT command, RTS, DTR) is applied, and any mix of
    ''' them can be active at once. Always returns True.
    ''' </summary>
    Public Function EnableTransmit() As Boolean
        If xml.GetPttCat() Then
            turnPTT_On()
        End If
        If xml.GetPttOnRts() Then
            comPort.RtsEnable = True
        End If
        If xml.GetPttOnDtr() Then
            comPort.DtrEnable = True
        End If
        Return True
    End Function

    ''' <summary>
    ''' Releases the same lines EnableTransmit keyed, chosen by the same settings.
    ''' </summary>
    Public Function DisableTransmit() As Boolean
        If xml.GetPttCat() Then
            turnPTT_Off()
        End If
        If xml.GetPttOnRts() Then
            comPort.RtsEnable = False
        End If
        If xml.GetPttOnDtr() Then
            comPort.DtrEnable = False
        End If
        Return True
    End Function

    'populates a command list
    Private Function getList() As Boolean

        'loop thought list and get all commands
        Dim tmp As String = ""
        Dim tmp1 As String = ""
        Dim result As Boolean = False

        ' Frames without the IF prefix give an empty mode and leave the stored values as they are.
        While _listCnt > 0
            ' Loops until the ring is empty, so when several replies are queued the last one with
            ' the prefix wins; result is True if any reply did.
            If TryDequeueFrequency(tmp, tmp1) = True AndAlso tmp1 <> "" Then
                _frequency = tmp
                _mode = tmp1
                result = True
            End If
        End While

        Return result

    End Function

    'get frequency and mode
    Private Sub requestFrequency()
        ' Only the first three bytes of the buffer are sent: the request and its terminator.
        Dim commandBuf(0 To 206) As Byte
        commandBuf(0) = 73
        commandBuf(1) = 70
        commandBuf(2) = 59
        comPort.Write(commandBuf, 0, 3)
    End Sub

    ''' <summary>
    ''' Identical bytes to requestFrequency; a single reply carries both frequency and mode.
    ''' </summary>
    Private Sub requestMode()
        Dim commandBuf(0 To 206) As Byte
        commandBuf(0) = 73
        commandBuf(1) = 70
        commandBuf(2) = 59
        comPort.Write(commandBuf, 0, 3)
    End Sub

    'turn ptt setting on
    Private Sub turnPTT_On()
        ' The PTT-on command is four bytes including the terminator.
        Dim commandBuf(0 To 206) As Byte
        commandBuf(0) = 84
        commandBuf(1) = 88
        commandBuf(2) = 49
        commandBuf(3) = 59 'this is the end of command marker
        comPort.Write(commandBuf, 0, 4)
    End Sub

    'turn ptt setting off
    Private Sub turnPTT_Off()
        ' The PTT-off command is three bytes including the terminator.
        Dim commandBuf(0 To 206) As Byte
        commandBuf(0) = 82
        commandBuf(1) = 88
        commandBuf(2) = 59 'this is the end of command marker
        comPort.Write(commandBuf, 0, 3)
    End Sub

    ''' <summary>
    ''' Sends two command bytes, zero digits that pad the number to 11 places, the digits themselves
    ''' and the terminator. Example: "14058000" has 8 digits, so 3 zeros are added and the
    ''' terminator lands at index 13, the last of the 14 bytes written. The fixed count of 14 fits
    ''' only inputs of at most 11 characters.
    ''' </summary>
    Public Sub SetFrequency(ByVal freq As String)
        'write frequency
        '"00014058000"
        Dim commandBuf(0 To 206) As Byte
        Dim counter As Integer = 0
        commandBuf(counter) = 70
        counter += 1
        commandBuf(counter) = 65
        counter += 1

        'add zeros so frequency is 11 digits long
        For numDigit = 1 To 11 - freq.Length
            commandBuf(counter) = 48
            counter += 1
        Next
        'now add frequency characters
        For strCounter = 0 To freq.Length - 1
            commandBuf(counter) = AscW(freq.Substring(strCounter, 1))
            counter += 1
        Next
        commandBuf(counter) = 59 'this is the end of command marker

        comPort.Write(commandBuf, 0, 14)
    End Sub

    ''' <summary>
    ''' Each mode name maps to one digit byte; an unknown name sends the same byte as "USB".
    ''' </summary>
    Public Sub SetMode(ByVal modeNumber As String)
        Dim commandBuf(0 To 206) As Byte
        Dim counter As Integer = 0
        commandBuf(counter) = 77 'this sets the mode, first char M
        counter += 1
        commandBuf(counter) = 68 'this sets the mode, second char D
        counter += 1
        Select Case modeNumber
            Case "LSB"
                commandBuf(counter) = 49
            Case "USB"
                commandBuf(counter) = 50
            Case "CW"
                commandBuf(counter) = 51
            Case "FM"
                commandBuf(counter) = 52
            Case "AM"
                commandBuf(counter) = 53
            Case "FSK"
                commandBuf(counter) = 54
            Case "CW-R"
                commandBuf(counter) = 55
            Case "FSK-R"
                commandBuf(counter) = 57
            Case Else
                commandBuf(counter) = 50
        End Select
        counter += 1
        commandBuf(counter) = 59 'end of command marker
        comPort.Write(commandBuf, 0, 4)
    End Sub

    'return a single command
    Private Function readList(ByRef listArray() As Byte) As Boolean
        ' Copies one slot up to its terminator or index 39, whichever comes first, then copies the
        ' byte at the stopping index as well, so the terminator is included. listArray must hold
        ' at least 40 bytes.
        Dim byteArrayCount As Integer = 0

        SyncLock _listLock
        'get current line
        If _listCnt = 0 Then
            ' Returning inside SyncLock still releases the lock.
            Return False
        Else

            'move input array back to byte array, up to the end of line marker
            Do While FA1CommandBuffer(_listPos, byteArrayCount) <> 59 AndAlso byteArrayCount < 39
                listArray(byteArrayCount) = FA1CommandBuffer(_listPos, byteArrayCount)
                byteArrayCount = byteArrayCount + 1
            Loop
            listArray(byteArrayCount) = FA1CommandBuffer(_listPos, byteArrayCount)

            'decrement stack count
            _listCnt = _listCnt - 1

            'keep moving through command buffer array
            If _listPos < 9 Then
                _listPos = _listPos + 1
            Else
                'start back at the beginning
                _listPos = 0
            End If

            Return True
        End If
        End SyncLock

    End Function

    'takes a single command off the list
    Public Function TryDequeueFrequency(ByRef frequency As String, ByRef modeNumber As String) As Boolean
        ' Takes one slot and, when it starts with the prefix, reads the frequency from index 2
        ' until the terminator or index 13, so at most 11 characters. Returns True whenever a slot
        ' was taken, even one without the prefix, in which case both outputs stay empty.
        Dim byteArray(39) As Byte
        Dim counter As Integer = 0

        frequency = ""
        modeNumber = ""

        If _listCnt > 0 Then
            readList(byteArray)

            'if first two bytes are 73 and 70 the parse result
            If (byteArray(0) = 73) And (byteArray(1) = 70) Then
                'frequency starts at byte 2
                counter = 2
                Do While byteArray(counter) <> 59 AndAlso counter < 13
                    frequency = frequency & ChrW(byteArray(counter))
                    counter = counter + 1
                Loop

                modeNumber = "None"
                ' The mode comes from the single byte at index 29. The array starts zeroed and
                ' readList stops at the terminator, so a reply too short to reach index 29 reads
                ' zero there and gives "None".
                If byteArray(29) = 49 Then
                    modeNumber = "LSB"
                ElseIf byteArray(29) = 50 Then
                    modeNumber = "USB"
                ElseIf byteArray(29) = 51 Then
                    modeNumber = "CW"
                ElseIf byteArray(29) = 52 Then
                    modeNumber = "FM"
                ElseIf byteArray(29) = 53 Then
                    modeNumber = "AM"
                ElseIf byteArray(29) = 54 Then
                    modeNumber = "FSK"
                ElseIf byteArray(29) = 55 Then
                    modeNumber = "CW-R"
                ElseIf byteArray(29) = 57 Then
                    modeNumber = "FSK-R"
                End If
            End If

            Return True
        End If

        Return False

    End Function

End Class
