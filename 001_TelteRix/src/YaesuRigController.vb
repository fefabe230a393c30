' Drives a radio over a serial port with semicolon-terminated text commands, and keeps its replies
' in a ring of ten slots of up to sixteen bytes each. LoadSettings copies port, line and handshake
' settings from RigSettings, and OpenPort applies them, so it must follow LoadSettings. The
' DataReceived lambda in the constructor cuts incoming bytes into slots at each semicolon.
' GetFrequency and GetMode send a query and then drain every finished slot through ReadResponse,
' caching the last frequency and mode seen. No lock guards the ring; only the count of finished
' slots is changed through Interlocked.
#Region "FTDX 3000"
Public NotInheritable Class YaesuRigController
#Region "FTDX3000 variables"
    ''' <summary>
    ''' When True, OpenPort gives RTS to the driver's RequestToSend handshake instead of setting the
    ''' line level directly.
    ''' </summary>
    Private ftdx3000RtsHandshake As Boolean
    'cat transfer buffers===============
    Private ftdx3000ReceiveWriteBufferPosition As Integer
    ''' <summary>
    ''' Byte index within the slot being filled; it stops at 15, so a reply longer than sixteen
    ''' bytes keeps overwriting the last cell until its semicolon arrives.
    ''' </summary>
    Private ftdx3000ReceiveWriteBufferCounter As Integer
    ''' <summary>
    ''' Next finished slot to read, wrapping from 9 to 0.
    ''' </summary>
    Private ftdx3000ReceiveReadBufferPosition As Integer
    ''' <summary>
    ''' Finished slots not yet read; both the receive lambda and ftdx3000GetFromReceiveBuffer change
    ''' it through Interlocked.
    ''' </summary>
    Private ftdx3000ReceiveReadBufferCounter As Integer
    Private mySerialPort As New System.IO.Ports.SerialPort
    Private mySettingsObject As New RigSettings

    'available device information
    Private ftdx3000DevicePortName As String = ""
    Private ftdx3000DeviceBaudRate As String = ""
    Private ftdx3000DeviceDataBits As String = ""
    'communication settings
    Private ftdx3000StopBits As String = ""
    Private ftdx3000Parity As String = ""

    Private ftdx3000DTR As Boolean = True
    Private ftdx3000RTS As Boolean = True

    'device values
    Private ftdx3000DeviceFrequency As String = "000000000"
    Private ftdx3000DeviceMode As String = "None"

    ''' <summary>
    ''' Ten slots of sixteen bytes; each finished slot holds a semicolon at or before index 15,
    ''' because the write index stops at 15 and the terminator is stored before the slot closes.
    ''' </summary>
    Private ftdx3000ReceiveByteBufferArray(9, 15) As Byte
#End Region
    Sub New()
        ' The port goes through RaiseOnEveryByte before the handler is attached; at each event the
        ' lambda reads all the bytes reported at that moment.
        RaiseOnEveryByte(mySerialPort)
        AddHandler mySerialPort.DataReceived,
            Sub(sender As Object, e As System.IO.Ports.SerialDataReceivedEventArgs)
                Dim bytesToRead As Integer = mySerialPort.BytesToRead
                Dim tmpByte As Byte
                Dim tmpByteArray(bytesToRead - 1) As Byte
                mySerialPort.Read(tmpByteArray, 0, bytesToRead)
                For bytePosition As Integer = 0 To bytesToRead - 1
                    tmpByte = tmpByteArray(bytePosition)
                    ' A byte is stored unless the ring is full, that is, when the write position
                    ' has caught up with the read position while unread slots remain; bytes
                    ' arriving then are dropped.
                    If ftdx3000ReceiveReadBufferPosition <> ftdx3000ReceiveWriteBufferPosition Or ftdx3000ReceiveReadBufferCounter <= 0 Then
                        ftdx3000ReceiveByteBufferArray(ftdx3000ReceiveWriteBufferPosition, ftdx3000ReceiveWriteBufferCounter) = tmpByte
                        If ftdx3000ReceiveWriteBufferCounter < 15 Then
                            ftdx3000ReceiveWriteBufferCounter = ftdx3000ReceiveWriteBufferCounter + 1
                        End If
                        'a semicolon ends the answer
                        If tmpByte = 59 Then
                            ' The semicolon stays in the slot, the byte index resets, and the slot
                            ' is counted as finished before the write position moves on modulo 10.
                            ftdx3000ReceiveWriteBufferCounter = 0
                            System.Threading.Interlocked.Increment(ftdx3000ReceiveReadBufferCounter)
                            If ftdx3000ReceiveWriteBufferPosition < 9 Then
                                ftdx3000ReceiveWriteBufferPosition = ftdx3000ReceiveWriteBufferPosition + 1
                            Else
                                ftdx3000ReceiveWriteBufferPosition = 0
                            End If
                        End If
                    End If
                Next
            End Sub
    End Sub
#Region "FTDX3000 functions"
    Public Function LoadSettings() As Boolean
        ' Consumes replies still queued before the cached frequency and mode are reset, so they do
        ' not reappear in the next query.
        ftdx3000GetStatusUpdates()
        ftdx3000DeviceFrequency = "000000000"
        ftdx3000DeviceMode = "None"
        mySettingsObject.ReloadSettings()
        ' A port of "None" leaves every port field as it was and returns False.
        If mySettingsObject.GetComPort() <> "None" Then
            ftdx3000DevicePortName = mySettingsObject.GetComPort()
            ftdx3000DeviceBaudRate = mySettingsObject.GetBaudRate()
            ftdx3000DeviceDataBits = mySettingsObject.GetDataBits()
            ftdx3000StopBits = mySettingsObject.GetStopBits()
            ' "1" and "2" become the enum names "One" and "Two"; any other text is kept and must
            ' match a lowercase name in OpenPort, or the stop bits stay unchanged.
            Select Case mySettingsObject.GetStopBits()
                Case "1"
                    ftdx3000StopBits = System.IO.Ports.StopBits.One.ToString
                Case "2"
                    ftdx3000StopBits = System.IO.Ports.StopBits.Two.ToString
            End Select

            Select Case mySettingsObject.GetParity()
                Case "None"
                    ftdx3000Parity = System.IO.Ports.Parity.None.ToString
                Case "Even"
                    ftdx3000Parity = System.IO.Ports.Parity.Even.ToString
                Case "Mark"
                    ftdx3000Parity = System.IO.Ports.Parity.Mark.ToString
                Case "Odd"
                    ftdx3000Parity = System.IO.Ports.Parity.Odd.ToString
                Case "Space"
                    ftdx3000Parity = System.IO.Ports.Parity.Space.ToString
            End Select

            ftdx3000DTR = mySettingsObject.GetDtrHigh()
            ftdx3000RTS = mySettingsObject.GetRtsHigh()
            ' Read alongside DTR and RTS; OpenPort uses it to choose between the handshake and a
            ' fixed RTS level.
            ftdx3000RtsHandshake = mySettingsObject.GetRtsHandshake()

            Return True
        Else
            'device not present
            Return False
        End If
    End Function
    Public Function OpenPort() As Boolean
        Try
            ' An open port is closed first, so calling OpenPort again applies new settings.
            If mySerialPort.IsOpen = True Then
                mySerialPort.Close()
            End If


            mySerialPort.PortName = ftdx3000DevicePortName
            ' A non-integer baud rate or data-bits string, like a failed Open, ends in the Catch
            ' and returns False.
            mySerialPort.BaudRate = Integer.Parse(ftdx3000DeviceBaudRate)
            mySerialPort.DataBits = Integer.Parse(ftdx3000DeviceDataBits)
            If ftdx3000StopBits.ToLower = "none" Then
                mySerialPort.StopBits = System.IO.Ports.StopBits.None
            ElseIf ftdx3000StopBits.ToLower = "one" Then
                mySerialPort.StopBits = System.IO.Ports.StopBits.One
            ElseIf ftdx3000StopBits.ToLower = "onepointfive" Then
                mySerialPort.StopBits = System.IO.Ports.StopBits.OnePointFive
            ElseIf ftdx3000StopBits.ToLower = "two" Then
                mySerialPort.StopBits = System.IO.Ports.StopBits.Two
            End If
            If ftdx3000Parity.ToLower = "none" Then
                mySerialPort.Parity = System.IO.Ports.Parity.None
            ElseIf ftdx3000Parity.ToLower = "even" Then
                mySerialPort.Parity = System.IO.Ports.Parity.Even
            ElseIf ftdx3000Parity.ToLower = "odd" Then
                mySerialPort.Parity = System.IO.Ports.Parity.Odd
            ElseIf ftdx3000Parity.ToLower = "mark" Then
                mySerialPort.Parity = System.IO.Ports.Parity.Mark
            ElseIf ftdx3000Parity.ToLower = "space" Then
                mySerialPort.Parity = System.IO.Ports.Parity.Space
            End If
            mySerialPort.DtrEnable = ftdx3000DTR
            ' With RequestToSend handshake the driver controls RTS, so the configured RTS level is
            ' applied only when the handshake is off.
            If ftdx3000RtsHandshake = True Then
                mySerialPort.Handshake = IO.Ports.Handshake.RequestToSend
            Else
                mySerialPort.Handshake = IO.Ports.Handshake.None
                mySerialPort.RtsEnable = ftdx3000RTS
            End If

            mySerialPort.Open()
            Return True
        Catch
            Return False
        End Try
    End Function
    Public Function ClosePort() As Boolean
        Try
            If mySerialPort.IsOpen = True Then
                mySerialPort.Close()
            End If
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sends the query and drains the finished replies already in the ring, without waiting for
    ''' this query's answer; always returns True with the cached frequency, which is nine zeros
    ''' until an FA reply is read.
    ''' </summary>
    Public Function GetFrequency(ByRef frequency As String) As Boolean
        ftdx3000GetSingleFrequencyMovement()
        ftdx3000GetStatusUpdates()

        frequency = ftdx3000DeviceFrequency

        Return True
    End Function
    ''' <summary>
    ''' Same pattern for the mode, whose cached value starts as "None"; always returns True.
    ''' </summary>
    Public Function GetMode(ByRef mode As String) As Boolean
        ftdx3000GetSingleModeMovement()
        ftdx3000GetStatusUpdates()

        mode = ftdx3000DeviceMode

        Return True
    End Function
    Public Function GetBand(ByRef band As String) As Boolean
        band = "None"
        ' The text is the payload of the last FA reply, for example "014074000", which parses to
        ' 14074000 and lies in the 20m range; text that fails to parse counts as 0 and gives
        ' "None" and False.
        If ftdx3000DeviceFrequency <> "" And ftdx3000DeviceFrequency.Length < 12 Then
            Dim tmpFreq As Integer = 0
            Try
                tmpFreq = Integer.Parse(ftdx3000DeviceFrequency)
            Catch
                tmpFreq = 0
            End Try
            If tmpFreq >= 1799999 And tmpFreq <= 2000000 Then
                band = "160m"
            ElseIf tmpFreq >= 3500000 And tmpFreq <= 4000000 Then
                band = "80m"
            ElseIf tmpFreq >= 7000000 And tmpFreq <= 7300000 Then
                band = "40m"
            ElseIf tmpFreq >= 10100000 And tmpFreq <= 10150000 Then
                band = "30m"
            ElseIf tmpFreq >= 14000000 And tmpFreq <= 14350000 Then
                band = "20m"
            ElseIf tmpFreq >= 18068000 And tmpFreq <= 18168000 Then
                band = "17m"
            ElseIf tmpFreq >= 21000000 And tmpFreq <= 21450000 Then
                band = "15m"
            ElseIf tmpFreq >= 24890000 And tmpFreq <= 24990000 Then
                band = "12m"
            ElseIf tmpFreq >= 28000000 And tmpFreq <= 29700000 Then
                band = "10m"
            ElseIf tmpFreq >= 50000000 And tmpFreq <= 54000000 Then
                band = "6m"
            ElseIf tmpFreq >= 144000000 And tmpFreq <= 148000000 Then
                band = "2m"
            ElseIf tmpFreq >= 420000000 And tmpFreq <= 450000000 Then
                band = "70cm"
            End If
        End If

        If band = "None" Then
            Return False
        Else
            Return True
        End If
    End Function
    Public Function EnableLines() As Boolean
        ' Each PTT setting is checked on its own, so CAT, RTS and DTR keying can all be active
        ' together.
        If mySettingsObject.GetPttCat() = True Then
            ftdx3000TxOnCatMovement()
        End If
        If mySettingsObject.GetPttOnRts() = True Then
            ' SerialPort rejects setting RtsEnable while the handshake is RequestToSend, so RTS
            ' PTT needs OpenPort to have run with the handshake off.
            mySerialPort.RtsEnable = True
        End If
        If mySettingsObject.GetPttOnDtr() = True Then
            mySerialPort.DtrEnable = True
        End If
        Return True
    End Function
    Public Function DisableLines() As Boolean
        ' Reverses EnableLines with the same three checks; unlike the fixed-length variant,
        ' received data is left in the ring.
        If mySettingsObject.GetPttCat() = True Then
            ftdx3000TxOffCatMovement()
        End If
        If mySettingsObject.GetPttOnRts() = True Then
            mySerialPort.RtsEnable = False
        End If
        If mySettingsObject.GetPttOnDtr() = True Then
            mySerialPort.DtrEnable = False
        End If
        Return True
    End Function
    '===FTDX3000 GET UPDATES
    Private Function ftdx3000GetStatusUpdates() As Boolean
        ' ReadResponse returns type "i" for a reply that is neither a frequency nor a mode; such a
        ' reply is consumed and changes nothing.
        Dim receivedUpdateType As Char = ChrW(0)
        Dim receivedUpdate As String = ""
        Dim returnValue As Boolean = False
        ' Every queued reply is read, so the last frequency and the last mode in the ring win;
        ' returns True if either was updated.
        While ftdx3000ReceiveReadBufferCounter > 0
            If ReadResponse(receivedUpdateType, receivedUpdate) = True Then
                If receivedUpdateType = "f"c Then
                    ftdx3000DeviceFrequency = receivedUpdate
                    returnValue = True
                ElseIf receivedUpdateType = "m"c Then
                    ftdx3000DeviceMode = receivedUpdate
                    returnValue = True
                End If
            End If
        End While
        Return returnValue
    End Function
    '===FTDX3000 SINGLE MOVEMENT
    Private Sub ftdx3000GetSingleFrequencyMovement()
        ' Three-byte frequency query: "F", "A" and the terminating semicolon.
        Dim command(206) As Byte
        command(0) = 70
        command(1) = 65
        command(2) = 59

        'transmit the command
        mySerialPort.Write(command, 0, 3)
    End Sub
    Private Sub ftdx3000GetSingleModeMovement()
        ' Four-byte mode query; its first two bytes match the prefix that ReadResponse recognises
        ' for mode replies.
        Dim command(206) As Byte
        command(0) = 77
        command(1) = 68
        command(2) = 48
        command(3) = 59

        'transmit the command
        mySerialPort.Write(command, 0, 4)
    End Sub
    '===FTDX3000 TX MOVEMENT
    Private Sub ftdx3000TxOnCatMovement()
        ' The TX-on and TX-off commands differ only in byte 2 (49 here, 48 there).
        Dim command(206) As Byte
        command(0) = 77
        command(1) = 88
        command(2) = 49
        command(3) = 59
        'transmit the command
        mySerialPort.Write(command, 0, 4)
    End Sub
    Private Sub ftdx3000TxOffCatMovement()
        Dim command(206) As Byte
        command(0) = 77
        command(1) = 88
        command(2) = 48
        command(3) = 59
        'transmit the command
        mySerialPort.Write(command, 0, 4)
    End Sub
    '===FTDX3000 SET VALUE
    'sets the frequency in HZ
    Public Sub SetFrequency(ByVal frequency As String)
        ' Builds "FA", zero padding up to nine digits, the digits, then ";". For "14074000" one
        ' zero is added, giving "FA014074000;", exactly the twelve bytes written.
        Dim command(206) As Byte
        Dim position As Integer = 0
        command(position) = 70 : position = position + 1 'F
        command(position) = 65 : position = position + 1 'A
        For tmpCount As Integer = 1 To 9 - frequency.Length
            command(position) = 48 : position = position + 1 '0
        Next
        For tmpPos As Integer = 0 To frequency.Length - 1
            ' Characters are copied as their character codes, without checking that they are
            ' digits.
            command(position) = AscW(frequency.Substring(tmpPos, 1))
            position = position + 1
        Next
        command(position) = 59
        'transmit the command
        mySerialPort.Write(command, 0, 12)
    End Sub
    'Sets the mode
    Public Sub SetMode(ByVal mode As String)
        Dim command(206) As Byte
        Dim position As Integer = 0

        ' The three-byte prefix is followed by one mode code byte and the semicolon, five bytes in
        ' all.
        command(position) = 77 : position = position + 1
        command(position) = 68 : position = position + 1
        command(position) = 48 : position = position + 1

        Select Case mode
            Case "LSB"
                command(position) = 49
            Case "USB"
                command(position) = 50
            Case "CW-U"
                command(position) = 51
            Case "FM"
                command(position) = 52
            Case "AM"
                command(position) = 53
            Case "RTTY-L"
                command(position) = 54
            Case "CW-L"
                command(position) = 55
            Case "DATA-L"
                command(position) = 56
            Case "RTTY-U"
                command(position) = 57
            Case "DATA-FM"
                command(position) = 65
            Case "FM-N"
                command(position) = 66
            Case "DATA-U"
                command(position) = 67
            Case "AM-N"
                command(position) = 68
            Case "C4FM"
                command(position) = 69
            ' A mode with no Case sends 50, the same code as "USB".
            Case Else
                command(position) = 50
        End Select
        position = position + 1
        command(position) = 59
        'transmit the command
        mySerialPort.Write(command, 0, 5)
    End Sub
    '===FTDX3000 DEVICE RECEIVING - READ DISPLAY VALUES FROM DEVICE
    Private Function ftdx3000GetFromReceiveBuffer(ByRef returnBuffer() As Byte) As Boolean
        ' Copies the oldest slot up to and including its semicolon, stopping at index 15 at most;
        ' the copy after the loop writes that last byte. The buffer needs at least 16 bytes, and
        ' cells past the terminator keep what they held before.
        Dim tmpBuff As Integer = 0
        If ftdx3000ReceiveReadBufferCounter <> 0 Then
            While ftdx3000ReceiveByteBufferArray(ftdx3000ReceiveReadBufferPosition, tmpBuff) <> 59 And tmpBuff < 15
                returnBuffer(tmpBuff) = ftdx3000ReceiveByteBufferArray(ftdx3000ReceiveReadBufferPosition, tmpBuff)
                tmpBuff = tmpBuff + 1
            End While
            returnBuffer(tmpBuff) = ftdx3000ReceiveByteBufferArray(ftdx3000ReceiveReadBufferPosition, tmpBuff)

            ' The slot is released before the read position advances modulo 10.
            System.Threading.Interlocked.Decrement(ftdx3000ReceiveReadBufferCounter)
            If ftdx3000ReceiveReadBufferPosition < 9 Then
                ftdx3000ReceiveReadBufferPosition = ftdx3000ReceiveReadBufferPosition + 1
            Else
                ftdx3000ReceiveReadBufferPosition = 0
            End If
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Consumes one reply and classifies it: an FA reply with a payload gives type "f" and the
    ''' payload text, a mode reply with a code byte gives type "m" and a mode name, and anything
    ''' else gives type "i" and an empty string. Returns True whenever a reply was consumed, False
    ''' only for an empty ring.
    ''' </summary>
    Public Function ReadResponse(ByRef receivedUpdateType As Char, ByRef frequencyOrMode As String) As Boolean
        Dim tmpCatRequest(15) As Byte
        Dim tmpPos As Integer = 0

        frequencyOrMode = ""
        receivedUpdateType = "i"c
        If ftdx3000ReceiveReadBufferCounter > 0 Then
            ftdx3000GetFromReceiveBuffer(tmpCatRequest)

            ' For "FA014074000;" the loop collects characters from index 2 until the semicolon or
            ' index 12, giving "014074000".
            If tmpCatRequest(0) = 70 And tmpCatRequest(1) = 65 And tmpCatRequest(2) <> 59 Then
                tmpPos = 2
                While tmpCatRequest(tmpPos) <> 59 And tmpPos < 12
                    frequencyOrMode = frequencyOrMode & ChrW(tmpCatRequest(tmpPos))
                    tmpPos = tmpPos + 1
                End While

                receivedUpdateType = "f"c
            ElseIf tmpCatRequest(0) = 77 And tmpCatRequest(1) = 68 And tmpCatRequest(3) <> 59 Then
                ' Byte 2 is not checked; only byte 3 selects the mode, and a code with no entry
                ' leaves "None".
                frequencyOrMode = "None"
                If tmpCatRequest(3) = 49 Then
                    frequencyOrMode = "LSB"
                ElseIf tmpCatRequest(3) = 50 Then
                    frequencyOrMode = "USB"
                ElseIf tmpCatRequest(3) = 51 Then
                    frequencyOrMode = "CW-U"
                ElseIf tmpCatRequest(3) = 52 Then
                    frequencyOrMode = "FM"
                ElseIf tmpCatRequest(3) = 53 Then
                    frequencyOrMode = "AM"
                ElseIf tmpCatRequest(3) = 54 Then
                    frequencyOrMode = "RTTY-L"
                ElseIf tmpCatRequest(3) = 55 Then
                    frequencyOrMode = "CW-L"
                ElseIf tmpCatRequest(3) = 56 Then
                    frequencyOrMode = "DATA-L"
                ElseIf tmpCatRequest(3) = 57 Then
                    frequencyOrMode = "RTTY-U"
                ElseIf tmpCatRequest(3) = 65 Then
                    frequencyOrMode = "DATA-FM"
                ElseIf tmpCatRequest(3) = 66 Then
                    frequencyOrMode = "FM-N"
                ElseIf tmpCatRequest(3) = 67 Then
                    frequencyOrMode = "DATA-U"
                ElseIf tmpCatRequest(3) = 68 Then
                    frequencyOrMode = "AM-N"
                ElseIf tmpCatRequest(3) = 69 Then
                    frequencyOrMode = "C4FM"
                End If

                receivedUpdateType = "m"c
            End If

            Return True
        End If
        Return False
    End Function
#End Region
End Class
#End Region
