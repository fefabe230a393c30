Imports System.IO.Ports

''' <summary>
''' Talks to the rig through one serial port and queues complete replies in a ring of ten 16-byte
''' slots; the receive handler fills slots and ReadReplies drains them.
''' </summary>
Public NotInheritable Class RigController4

#Region "Variables"

    Private writeIndex As Integer
    Private writePosition As Integer
    Private readIndex As Integer
    Private bufferCount As Integer
    Private serialPort As SerialPort = New SerialPort
    Private settings As RigSettings = New RigSettings
    Private portName As String = ""
    Private portBaudRate As String = ""
    Private portDataBits As String = ""
    Private portStopBits As String = ""
    Private portParity As String = ""
    Private portDtrEnable As Boolean = True
    Private portRtsEnable As Boolean = True
    Private currentFrequency As String = "0000000000"
    Private currentMode As String = "None"
    ''' <summary>
    ''' First index is the slot (0 to 9), second the byte within a reply (0 to 15); writeIndex and
    ''' writePosition track filling, readIndex the next slot to parse, bufferCount the complete
    ''' unread slots.
    ''' </summary>
    Private buffer(9, 15) As Byte

#End Region

#Region "Constructor"

    Public Sub New()
        ' A threshold of 1 raises DataReceived as soon as any byte arrives, so one reply may be
        ' gathered across several events.
        RaiseOnEveryByte(serialPort)
        AddHandler serialPort.DataReceived, AddressOf SerialPort_DataReceived
    End Sub

#End Region

#Region "Public Methods"

    ' Purpose: Read settings from Preferences
    ' Parameters: none
    ' Returns: boolean
    Public Function LoadSettings() As Boolean

        ' Purge buffer
        ReadReplies()

        ' Initialise data
        currentFrequency = "0000000000"
        currentMode = "None"

        ' Reloaded here so changes made in preferences take effect before the next OpenPort.
        settings.ReloadSettings()
        ' "None" means no rig port is configured; the port fields then keep their previous values.
        If settings.GetComPort() <> "None" Then
            portName = settings.GetComPort()
            portBaudRate = settings.GetBaudRate()
            portDataBits = settings.GetDataBits()
            portStopBits = settings.GetStopBits()
            ' Only "1" and "2" are mapped to enum names; other text is kept as read, and OpenPort
            ' accepts it only if it matches an enum name in any case.
            Select Case settings.GetStopBits()

                Case "1"
                    portStopBits = StopBits.One.ToString

                Case "2"
                    portStopBits = StopBits.Two.ToString

            End Select
            ' Parity keeps its previous value when the setting matches none of these names.
            Select Case settings.GetParity()
                Case "None"
                    portParity = Parity.None.ToString
                Case "Even"
                    portParity = Parity.Even.ToString
                Case "Mark"
                    portParity = Parity.Mark.ToString
                Case "Odd"
                    portParity = Parity.Odd.ToString
                Case "Space"
                    portParity = Parity.Space.ToString
            End Select
            portDtrEnable = settings.GetDtrHigh()
            portRtsEnable = settings.GetRtsHigh()
            ' Port active
            Return True

        Else

            ' Port disabled
            Return False

        End If

    End Function

    ' Purpose: Open serial port
    ' Parameters: none
    ' Returns: boolean
    Public Function OpenPort() As Boolean

        ' Any failure, including a missing or busy port, is reported as False and the exception is
        ' discarded.
        Try
            ' PortName cannot be changed on an open SerialPort, so an open port is closed before
            ' reconfiguring.
            If serialPort.IsOpen = True Then
                serialPort.Close()
            End If

            serialPort.PortName = portName
            ' Empty or non-numeric baud rate or data bits throw here and make OpenPort return
            ' False; this is the case before LoadSettings has filled them.
            serialPort.BaudRate = Integer.Parse(portBaudRate)
            serialPort.DataBits = Integer.Parse(portDataBits)
            Select Case portStopBits.ToLower
                Case "none"
                    serialPort.StopBits = StopBits.None
                Case "one"
                    serialPort.StopBits = StopBits.One
                Case "onepointfive"
                    serialPort.StopBits = StopBits.OnePointFive
                Case "two"
                    serialPort.StopBits = StopBits.Two
            End Select
            Select Case portParity.ToLower
                Case "none"
                    serialPort.Parity = Parity.None
                Case "even"
                    serialPort.Parity = Parity.Even
                Case "odd"
                    serialPort.Parity = Parity.Odd
                Case "mark"
                    serialPort.Parity = Parity.Mark
                Case "space"
                    serialPort.Parity = Parity.Space
            End Select
            ' These set the idle levels of the control lines; KeyTransmitter and UnkeyTransmitter
            ' later drive them for PTT.
            serialPort.DtrEnable = portDtrEnable
            serialPort.RtsEnable = portRtsEnable

            ' Open COM port
            serialPort.Open()

            ' Port opened
            Return True

        Catch

            ' Port not opened
            Return False

        End Try

    End Function

    ' Purpose: Close serial port
    ' Parameters: none
    ' Returns: boolean
    Public Function ClosePort() As Boolean

        Try
            If serialPort.IsOpen = True Then
                serialPort.Close()
            End If

            ' COM port closed
            Return True

        Catch

            ' Not closed
            Return False

        End Try

    End Function

    ' Purpose:  Get frequency
    ' Parameter: string reference to contain frequency value
    ' Returns: boolean
    Public Function ReadFrequency(ByRef frequency As String) As Boolean

        Dim result As Boolean = False

        ' Send command to retreive data
        SendFrequencyRequest()

        ' Preloaded with the last known value so the caller still gets a frequency when no reply
        ' is queued.
        frequency = currentFrequency
        ' ReadReplies does not wait for the request just written, so only replies already buffered
        ' are seen; a late reply is taken up by a later read.
        If ReadReplies() = True Then              ' if reply ok continue
            frequency = currentFrequency
            result = True
        Else
            ' No reply.  
            result = False
        End If

        Return result

    End Function

    ' Purpose:  Get mode
    ' Parameter: string reference to contain mode value
    ' Returns: boolean
    Public Function ReadMode(ByRef mode As String) As Boolean

        Dim result As Boolean = False

        ' Send command to retreive data
        SendModeRequest()

        ' Same as for frequency: the last known mode is returned when no reply is queued.
        mode = currentMode
        If ReadReplies() = True Then              ' if reply ok continue
            mode = currentMode
            result = True
        Else
            ' No reply.  
            result = False
        End If

        Return result

    End Function

    ' Purpose: Get band
    ' Parameters: StringReference
    ' Returns: Boolean
    Public Function GetBand(ByRef band As String) As Boolean
        ' Works from the cached frequency only and sends nothing to the rig.
        band = "None"

        ' At most ten characters; a value that still exceeds Integer.MaxValue fails to parse and
        ' is treated as 0, which gives no band.
        If currentFrequency <> "" And currentFrequency.Length < 11 Then
            Dim frequencyValue As Integer = 0

            Try
                frequencyValue = Integer.Parse(currentFrequency)
            Catch
                frequencyValue = 0
            End Try

            ' Bounds are in hertz and inclusive at both ends; 14074000 falls in 14000000 to
            ' 14350000 and gives "20m", and the default "0000000000" gives no band.
            If frequencyValue >= 1799999 AndAlso frequencyValue <= 2000000 Then

                ' 160m
                band = "160m"

            ElseIf frequencyValue >= 3500000 AndAlso frequencyValue <= 4000000 Then

                ' 80m
                band = "80m"

            ElseIf frequencyValue >= 7000000 AndAlso frequencyValue <= 7300000 Then

                ' 40m
                band = "40m"

            ElseIf frequencyValue >= 10100000 AndAlso frequencyValue <= 10150000 Then

                ' 30m
                band = "30m"

            ElseIf frequencyValue >= 14000000 AndAlso frequencyValue <= 14350000 Then

                ' 20m
                band = "20m"

            ElseIf frequencyValue >= 18068000 AndAlso frequencyValue <= 18168000 Then

                ' 17m
                band = "17m"

            ElseIf frequencyValue >= 21000000 AndAlso frequencyValue <= 21450000 Then

                ' 15m
                band = "15m"

            ElseIf frequencyValue >= 24890000 AndAlso frequencyValue <= 24990000 Then

                ' 12m
                band = "12m"

            ElseIf frequencyValue >= 28000000 AndAlso frequencyValue <= 29700000 Then

                ' 10m
                band = "10m"

            ElseIf frequencyValue >= 50000000 AndAlso frequencyValue <= 54000000 Then

                ' 6m
                band = "6m"

            ElseIf frequencyValue >= 144000000 AndAlso frequencyValue <= 148000000 Then

                ' 2m
                band = "2m"

            ElseIf frequencyValue >= 420000000 AndAlso frequencyValue <= 450000000 Then

                ' 70cm
                band = "70cm"

            End If
        End If
        If band = "None" Then
            Return False
        Else
            Return True
        End If
    End Function

    ' Purpose: Enable PTT
    ' Parameters: None
    ' Returns: Boolean
    Public Function KeyTransmitter() As Boolean
        ' PTT
        If settings.GetPttCat() = True Then
            ' CAT, RTS and DTR keying are independent; every method enabled in settings is applied
            ' and the result is always True.
            SendPttOn()
        End If
        If settings.GetPttOnRts() = True Then
            serialPort.RtsEnable = True
        End If
        If settings.GetPttOnDtr() = True Then
            serialPort.DtrEnable = True
        End If
        Return True
    End Function

    ' Purpose: Disable PTT
    ' Parameters: None
    ' Returns: Boolean
    Public Function UnkeyTransmitter() As Boolean
        ' PTT
        If settings.GetPttCat() = True Then
            SendPttOff()
        End If
        If settings.GetPttOnRts() = True Then
            ' Unkeying drives the line low, not back to the RTS or DTR level chosen in settings.
            serialPort.RtsEnable = False
        End If
        If settings.GetPttOnDtr() = True Then
            serialPort.DtrEnable = False
        End If
        Return True
    End Function


    ' Purpose: Process the replies in the buffer
    ' Parameters: None
    ' Returns: Boolean
    Private Function ReadReplies() As Boolean
        Dim replyType As Char = ChrW(0)
        Dim replyValue As String = ""
        Dim result As Boolean = False

        ' Drains every queued reply; when several of one kind are queued the last wins. True means
        ' at least one frequency or mode reply was seen.
        While bufferCount > 0
            replyType = ChrW(0)
            If ParseFrame(replyType, replyValue) Then
                If replyType = "f"c Then
                    currentFrequency = replyValue
                    result = True
                ElseIf replyType = "m"c Then
                    currentMode = replyValue
                    result = True
                End If
            End If
        End While
        Return result
    End Function

#End Region

#Region "Private Routines"

    ' Purpose: Send the frequency command
    ' Parameter: none
    ' Returns: none
    Private Sub SendFrequencyRequest()
        Dim command(206) As Byte
        command(0) = 63
        command(1) = 65
        command(2) = 13
        ' Only the first three bytes of the array are sent, the last being the terminator 13 that
        ' replies also end with.
        serialPort.Write(command, 0, 3)
    End Sub

    Private Sub SendModeRequest()
        Dim command(206) As Byte
        command(0) = 63
        command(1) = 77
        command(2) = 13
        serialPort.Write(command, 0, 3)
    End Sub

    ' Purpose: Activate PTT
    ' Parameter: none
    ' Returns: none
    Private Sub SendPttOn()
        Dim command(206) As Byte
        ' The PTT on and off frames differ only in the second byte, 4 against 0.
        command(0) = 42
        command(1) = 4
        command(2) = 0
        command(3) = 13
        serialPort.Write(command, 0, 4)
    End Sub

    ' Purpose: De-activate PTT
    ' Parameter: none
    ' Returns: none
    Private Sub SendPttOff()
        Dim command(206) As Byte
        command(0) = 42
        command(1) = 0
        command(2) = 0
        command(3) = 13
        serialPort.Write(command, 0, 4)
    End Sub

    ' Purpose: Set frequency on rig
    ' Parameter: frequency
    ' Returns: none
    Public Sub SetFrequency(ByVal frequency As String)
        Dim command(206) As Byte
        Dim position As Integer = 0
        Dim frequencyValue As Integer

        command(position) = 42
        position += 1
        command(position) = 65
        position += 1
        frequencyValue = Integer.Parse(frequency)
        ' "X4" gives at least four hex digits, each sent as its character code; 4660 gives "1234",
        ' so two header bytes, four digits and the terminator make seven bytes; each further digit
        ' adds one byte to what is written.
        Dim hexText As String = frequencyValue.ToString("X4")
        For index As Integer = 0 To hexText.Length - 1
            command(position) = CByte(AscW(hexText.Substring(index, 1)))
            position += 1
        Next
        command(position) = 13
        serialPort.Write(command, 0, position + 1)
    End Sub

    ' Purpose: Set mode on rig
    ' Parameter: mode
    ' Returns: none
    Public Sub SetMode(ByVal mode As String)
        Dim command(206) As Byte
        Dim position As Integer = 0
        Dim selectedMode As String

        command(position) = 42
        position += 1
        command(position) = 77
        position += 1

        selectedMode = mode
        ' Same mode codes that ParseFrame decodes; an unrecognised mode falls back to the USB code
        ' 49.
        Select Case selectedMode
            Case "AM"
                command(position) = 48
            Case "USB"
                command(position) = 49
            Case "LSB"
                command(position) = 50
            Case "CWU"
                command(position) = 51
            Case "FM"
                command(position) = 52
            Case "CWL"
                command(position) = 53
            Case "FSK"
                command(position) = 54
            Case Else
                command(position) = 49
        End Select
        position += 1
        ' Fixed byte after the mode code; with the terminator the frame is five bytes.
        command(position) = 49
        position += 1
        command(position) = 13
        serialPort.Write(command, 0, 5)
    End Sub

    ' Purpose: Remove a string from the buffer
    ' Parameters: stringreference
    ' Returns: boolean
    Private Function GetFrameFromBuffer(ByRef frame() As Byte) As Boolean
        Dim position As Integer = 0

        If bufferCount = 0 Then
            ' Buffer empty
            Return False

        Else
            ' Something in the buffer

            ' Get top string from buffer
            While buffer(readIndex, position) <> 13 AndAlso position < 15
                frame(position) = buffer(readIndex, position)
                position += 1
            End While
            ' The loop stops at the terminator or at position 15, and that byte is copied too, so
            ' frame needs at least 16 entries.
            frame(position) = buffer(readIndex, position)

            SyncLock buffer
            ' Decrease counter
            bufferCount -= 1

            ' Increase pointer
            If readIndex < 9 Then
                ' Slots are consumed in the order the receive handler filled them, wrapping from 9
                ' to 0.
                readIndex += 1
            Else
                readIndex = 0
            End If
            End SyncLock

            Return True

        End If

    End Function

    ' Purpose: Get token from buffer
    ' Parameters:
    '   Char = type of the reply
    '   String = value of the reply
    ' Returns: Boolean
    Public Function ParseFrame(ByRef replyType As Char, ByRef replyValue As String) As Boolean
        ' Sixteen entries, matching one buffer slot.
        Dim frame(15) As Byte
        Dim position As Integer = 0
        Dim hexText As String = ""

        ' Purge reply
        replyValue = ""

        If bufferCount > 0 Then

            ' Retreive string
            GetFrameFromBuffer(frame)

            ' Ready Reply
            If frame(0) = 65 Then
                ' Read current frequency
                position = 1
                ' The frequency payload is at most five bytes, positions 1 to 5; bytes 0x12 and
                ' 0x34 give "1234", parsed as hex to 4660.
                While frame(position) <> 13 AndAlso position < 6
                    hexText &= frame(position).ToString("X2")
                    position += 1
                End While
                ' A terminator right after the type byte leaves hexText empty and Integer.Parse
                ' throws out of ParseFrame.
                replyValue = Integer.Parse(hexText, Global.System.Globalization.NumberStyles.HexNumber).ToString
                replyType = "f"c
            ElseIf frame(0) = 77 Then
                ' Read current mode
                replyValue = "None"
                ' "None" stays for a code outside 48 to 54.
                If frame(1) = 48 Then
                    replyValue = "AM"
                ElseIf frame(1) = 49 Then
                    replyValue = "USB"
                ElseIf frame(1) = 50 Then
                    replyValue = "LSB"
                ElseIf frame(1) = 51 Then
                    replyValue = "CWU"
                ElseIf frame(1) = 52 Then
                    replyValue = "FM"
                ElseIf frame(1) = 53 Then
                    replyValue = "CWL"
                ElseIf frame(1) = 54 Then
                    replyValue = "FSK"
                End If
                replyType = "m"c
            End If

            ' A frame with any other leading byte is still consumed and reported as True, with an
            ' empty replyValue and replyType unchanged.
            Return True

        Else
            ' Buffer empty
            Return False

        End If
    End Function

#End Region

#Region "Event Handlers"

    ' Purpose: Handles the dataReceived Event
    ' Parameters: Sender object, dataReceivedArgs
    ' Returns: none
    Private Sub SerialPort_DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)
        ' SerialPort raises this on a worker thread, not the UI thread.
        Dim bytesToRead As Integer = serialPort.BytesToRead
        Dim receivedByte As Byte
        Dim received(bytesToRead - 1) As Byte

        serialPort.Read(received, 0, bytesToRead)

        For i As Integer = 0 To bytesToRead - 1

            receivedByte = received(i)

            SyncLock buffer
            ' Prevents overwrite buffer in case of fault
            If readIndex <> writeIndex OrElse bufferCount <= 0 Then

                ' Reached only when the ring is not full; equal indices with unread slots mean ten
                ' queued replies, and bytes are then dropped until ReadReplies frees a slot.
                buffer(writeIndex, writePosition) = receivedByte
                ' Bytes past the sixteenth overwrite the last cell of the slot.
                If writePosition < 15 Then
                    writePosition += 1
                End If

                ' Only the terminator completes a slot and makes it visible to ParseFrame.
                If receivedByte = 13 Then
                    writePosition = 0
                    bufferCount += 1
                    If writeIndex < 9 Then
                        writeIndex += 1
                    Else
                        writeIndex = 0
                    End If

                    ' Bytes after the terminator in this read start filling the next slot.

                End If

            End If
            End SyncLock
        Next
    End Sub

#End Region

End Class
