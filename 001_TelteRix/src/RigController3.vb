' Drives a radio over a serial port using frames that begin with two &HFE bytes and end with &HFD,
' with the radio's address taken from settings as a hex string. ApplySettings loads the port
' parameters from RigSettings and must succeed before Open configures and opens the port; every
' command then writes a frame while holding the shared Locker. Incoming bytes arrive through
' DataReceived, which assembles them into a ten-slot circular queue of frames. ReadFrequency and
' ReadMode send a query and then drain that queue through ProcessResponses and TryParseFrame,
' which update the cached frequency and mode. The PTT commands set bLock so that the next receive
' event throws its input away and empties the queue.
Imports System.IO.Ports

''' <summary>
''' Owns one serial port. Its queue fields are filled by DataReceived, which SerialPort raises on a
''' secondary thread, and emptied by the read methods on the caller's thread.
''' </summary>
Public NotInheritable Class RigController3
    Private SerialPort As New System.IO.Ports.SerialPort

    ''' <summary>
    ''' _headerCount counts consecutive &amp;HFE bytes seen while waiting for a frame start.
    ''' _iterator is the next byte position in slot _tail, the slot being filled. _head is the next
    ''' slot to read and _count the number of complete frames waiting.
    ''' </summary>
    Private _headerCount As Integer
    Private _iterator As Integer
    Private _count As Integer
    Private _tail As Integer
    Private _head As Integer
    ''' <summary>
    ''' Decimal digit string as decoded by TryParseFrame; GetBand parses it as a count of hertz.
    ''' </summary>
    Private strFrequency As String = "0000000000"      '//Holder for our current frequency
    Private _iMode As String = "None"            '//Holder for our current mode

    Private obj_comConfig As New RigSettings

    Private strPort As String = ""
    Private sBaud As String = ""
    Private sDBits As String = ""
    Private sSBits As String = ""
    Private sParity As String = ""
    Private bDTR As Boolean = True
    Private bRTS As Boolean = True
    Private strCIVAddressHex As String = ""

    '//Circular queues
    Private VFOBuff(9, 19) As Byte

    '//Create locker objects to sync threads
    Private Shared Locker As New Object
    ''' <summary>
    ''' Set by the two PTT command senders. While it is True, the next DataReceived call reads
    ''' nothing into the queue; it resets the queue, discards the port's input and clears the flag.
    ''' Being Shared, like Locker, it is common to all instances.
    ''' </summary>
    Private Shared bLock As Boolean = False

    Public Sub New()
        '//Set our weighted threshhold so we constantly grab data.
        RaiseOnEveryByte(SerialPort)
        _headerCount = 0
        '//Add a data-received event handler
        AddHandler SerialPort.DataReceived, AddressOf DataReceived
    End Sub

    Public Function ApplySettings() As Boolean
        ' Frames already queued are processed first, and the cached frequency and mode are then
        ' reset, so values from the previous port setup are not reported afterwards.
        ProcessResponses()
        strFrequency = "0000000000"
        _iMode = "None"
        obj_comConfig.ReloadSettings()

        ' A port named "None" returns False and leaves the previous connection fields in place, so
        ' a later Open would reuse them.
        If obj_comConfig.GetComPort() <> "None" Then
            strPort = obj_comConfig.GetComPort()
            sBaud = obj_comConfig.GetBaudRate()
            sDBits = obj_comConfig.GetDataBits()
            sSBits = obj_comConfig.GetStopBits()

            ' Stop bits "1" and "2" become the enum names "One" and "Two", which Open compares
            ' case-insensitively. Any other stored value is kept as read above and must already be
            ' one of the names Open recognises; otherwise the port keeps its current stop bits.
            Select Case obj_comConfig.GetStopBits()
                Case "1"
                    sSBits = StopBits.One.ToString()
                Case "2"
                    sSBits = StopBits.Two.ToString()
            End Select

            ' Only the five listed parity names update sParity; any other value leaves its
            ' previous content.
            Select Case obj_comConfig.GetParity()
                Case "None"
                    sParity = Parity.None.ToString()
                Case "Even"
                    sParity = Parity.Even.ToString()
                Case "Mark"
                    sParity = Parity.Mark.ToString()
                Case "Odd"
                    sParity = Parity.Odd.ToString()
                Case "Space"
                    sParity = Parity.Space.ToString()
            End Select

            bDTR = obj_comConfig.GetDtrHigh()
            bRTS = obj_comConfig.GetRtsHigh()
            ' The address is kept as a hex string and parsed into byte 2 of every outgoing frame.
            strCIVAddressHex = obj_comConfig.GetIcomAddress()
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Must follow a successful ApplySettings. With an empty port name or baud string, the setters
    ''' or Integer.Parse throw and the method returns False.
    ''' </summary>
    Public Function Open() As Boolean

        Try

            ' Closing first lets Open be called again after ApplySettings to switch the port or
            ' its parameters.
            If SerialPort.IsOpen Then SerialPort.Close()

            SerialPort.PortName = strPort

            SerialPort.BaudRate = Integer.Parse(sBaud)
            SerialPort.BaudRate = Integer.Parse(sBaud)

            If sSBits.ToLower = "none" Then
                SerialPort.StopBits = StopBits.None
            ElseIf sSBits.ToLower = "one" Then
                SerialPort.StopBits = StopBits.One
            ElseIf sSBits.ToLower = "onepointfive" Then
                SerialPort.StopBits = StopBits.OnePointFive
            ElseIf sSBits.ToLower = "two" Then
                SerialPort.StopBits = StopBits.Two
            End If

            If sParity.ToLower = "none" Then
                SerialPort.Parity = Parity.None
            ElseIf sParity.ToLower = "even" Then
                SerialPort.Parity = Parity.Even
            ElseIf sParity.ToLower = "odd" Then
                SerialPort.Parity = Parity.Odd
            ElseIf sParity.ToLower = "mark" Then
                SerialPort.Parity = Parity.Mark
            ElseIf sParity.ToLower = "space" Then
                SerialPort.Parity = Parity.Space
            End If

            SerialPort.DtrEnable = bDTR
            SerialPort.RtsEnable = bRTS

            SerialPort.Open()

            Return True

        Catch ex As Exception

            ' Any exception from the setters or from SerialPort.Open is reported only as False.
            Return False

        End Try

    End Function

    Public Function Close() As Boolean

        Try
            If SerialPort.IsOpen Then SerialPort.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sends the query and then immediately processes the frames already queued. If the radio's
    ''' reply has not arrived by then, the method returns False with the cached frequency, and the
    ''' reply is handled on a later call.
    ''' </summary>
    Public Function ReadFrequency(ByRef returnvalue As String) As Boolean

        Dim haveData As Boolean = False
        SendRigGetFrequencyCommand()
        returnvalue = strFrequency
        If ProcessResponses() Then
            returnvalue = strFrequency
            haveData = True
        Else
            haveData = False
        End If

        Return haveData
    End Function

    ''' <summary>
    ''' Follows the same pattern as ReadFrequency for the mode. A queued frequency frame processed
    ''' here also updates strFrequency, since ProcessResponses handles both kinds.
    ''' </summary>
    Public Function ReadMode(ByRef returnvalue As String) As Boolean
        'Read the transceiver mode

        Dim haveData As Boolean = False
        SendRigGetModeCommand()
        returnvalue = _iMode
        If ProcessResponses() Then
            returnvalue = _iMode
            haveData = True
        Else
            haveData = False
        End If

        Return haveData
    End Function

    ''' <summary>
    ''' Maps the cached frequency, not a fresh reading, to a band name using inclusive ranges in
    ''' hertz. Example: "0014074000" parses to 14074000, which lies in 14000000..14350000 and gives
    ''' "20m". A ten-digit value above Integer.MaxValue fails to parse and becomes 0, and any value
    ''' outside the table returns False with "None".
    ''' </summary>
    Public Function GetBand(ByRef returnvalue As String) As Boolean
        returnvalue = "None"

        If strFrequency <> "" And strFrequency.Length < 11 Then
            Dim frequencyHz As Integer = 0

            Try
                frequencyHz = Integer.Parse(strFrequency)
            Catch
                frequencyHz = 0
            End Try

            If frequencyHz >= 1799999 AndAlso frequencyHz <= 2000000 Then
                returnvalue = "160m"
            ElseIf frequencyHz >= 3500000 AndAlso frequencyHz <= 4000000 Then
                returnvalue = "80m"
            ElseIf frequencyHz >= 7000000 AndAlso frequencyHz <= 7300000 Then
                returnvalue = "40m"
            ElseIf frequencyHz >= 10100000 AndAlso frequencyHz <= 10150000 Then
                returnvalue = "30m"
            ElseIf frequencyHz >= 14000000 AndAlso frequencyHz <= 14350000 Then
                returnvalue = "20m"
            ElseIf frequencyHz >= 18068000 AndAlso frequencyHz <= 18168000 Then
                returnvalue = "17m"
            ElseIf frequencyHz >= 21000000 AndAlso frequencyHz <= 21450000 Then
                returnvalue = "15m"
            ElseIf frequencyHz >= 24890000 AndAlso frequencyHz <= 24990000 Then
                returnvalue = "12m"
            ElseIf frequencyHz >= 28000000 AndAlso frequencyHz <= 29700000 Then
                returnvalue = "10m"
            ElseIf frequencyHz >= 50000000 AndAlso frequencyHz <= 54000000 Then
                returnvalue = "6m"
            ElseIf frequencyHz >= 144000000 AndAlso frequencyHz <= 148000000 Then
                returnvalue = "2m"
            ElseIf frequencyHz >= 420000000 AndAlso frequencyHz <= 450000000 Then
                returnvalue = "70cm"
            End If
        End If

        If returnvalue = "None" Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Empties the queue by resetting all four indices. The stored bytes stay in VFOBuff until
    ''' later frames overwrite them. Each caller holds Locker when calling it.
    ''' </summary>
    Private Sub setalertbits()
        _tail = 0
        _iterator = 0
        _head = 0
        _count = 0
    End Sub

    ''' <summary>
    ''' Raises every PTT method the settings enable, and more than one may apply. The CAT option
    ''' sends the frame built by SendRigCtrlChangeChangeCommand, which also resets the receive
    ''' queue.
    ''' </summary>
    Public Function EnableLines() As Boolean
        If obj_comConfig.GetPttCat() Then
            SendRigCtrlChangeChangeCommand()
        End If

        If obj_comConfig.GetPttOnRts() Then
            SerialPort.RtsEnable = True
        End If

        If obj_comConfig.GetPttOnDtr() Then
            SerialPort.DtrEnable = True
        End If

        Return True
    End Function

    ''' <summary>
    ''' Undoes EnableLines. The CAT option sends UnLockPrg's frame, which differs only in its last
    ''' data byte, and the enabled RTS or DTR lines are dropped.
    ''' </summary>
    Public Function DisableLines() As Boolean
        If obj_comConfig.GetPttCat() Then
            UnLockPrg()
        End If

        If obj_comConfig.GetPttOnRts() Then
            SerialPort.RtsEnable = False
        End If

        If obj_comConfig.GetPttOnDtr() Then
            SerialPort.DtrEnable = False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Each TryParseFrame call removes one frame, so the loop ends once the queue is empty, and
    ''' frames that fail to parse are dropped. Returns True if at least one frequency or mode frame
    ''' was applied; later frames overwrite values from earlier ones.
    ''' </summary>
    Private Function ProcessResponses() As Boolean
        Dim messagetype As Char = ChrW(0)
        Dim response As String = ""
        Dim haveData As Boolean = False

        While _count > 0
            If TryParseFrame(messagetype, response) Then
                If messagetype = "f"c Then
                    strFrequency = response
                    haveData = True
                ElseIf messagetype = "m"c Then
                    _iMode = response
                    haveData = True
                End If
            End If
        End While

        Return haveData
    End Function

    Private Sub SendRigGetFrequencyCommand()
        ' Only the first six bytes are sent: two &HFE, the radio address, &HE0, command 3 and
        ' &HFD. TryParseFrame reads a reply carrying 3 in byte 4 as a frequency.
        Dim bytCIVBytes(206) As Byte

        bytCIVBytes(0) = &HFE
        bytCIVBytes(1) = &HFE
        ' Byte.Parse with HexNumber throws on an empty or non-hex address, so ApplySettings must
        ' already have loaded one; the exception is not caught here.
        bytCIVBytes(2) = Byte.Parse(strCIVAddressHex, Globalization.NumberStyles.HexNumber)
        bytCIVBytes(3) = &HE0
        bytCIVBytes(4) = 3
        bytCIVBytes(5) = &HFD

        SyncLock Locker
            SerialPort.Write(bytCIVBytes, 0, 6)
        End SyncLock

    End Sub

    ''' <summary>
    ''' Builds the same frame with command 4; TryParseFrame reads replies carrying 4 as mode frames.
    ''' </summary>
    Private Sub SendRigGetModeCommand()
        Dim bytCIVBytes(206) As Byte

        bytCIVBytes(0) = &HFE
        bytCIVBytes(1) = &HFE
        bytCIVBytes(2) = Byte.Parse(strCIVAddressHex, Globalization.NumberStyles.HexNumber)
        bytCIVBytes(3) = &HE0
        bytCIVBytes(4) = 4
        bytCIVBytes(5) = &HFD

        SyncLock Locker
            SerialPort.Write(bytCIVBytes, 0, 6)
        End SyncLock

    End Sub

    ''' <summary>
    ''' Command 28 with data bytes 0 and 1; UnLockPrg sends the same command with 0 and 0.
    ''' </summary>
    Private Sub SendRigCtrlChangeChangeCommand()
        Dim bytCIVBytes(206) As Byte

        bytCIVBytes(0) = &HFE
        bytCIVBytes(1) = &HFE
        bytCIVBytes(2) = Byte.Parse(strCIVAddressHex, Globalization.NumberStyles.HexNumber)
        bytCIVBytes(3) = &HE0
        bytCIVBytes(4) = 28
        bytCIVBytes(5) = 0
        bytCIVBytes(6) = 1
        bytCIVBytes(7) = &HFD

        ' While the lock is held, the port's input and the queue are cleared and bLock is set
        ' before the write. Bytes already buffered, and those handled by the first receive event
        ' after this, are therefore discarded rather than parsed.
        SyncLock Locker
            SerialPort.DiscardInBuffer()
            setalertbits()
            bLock = True
            SerialPort.Write(bytCIVBytes, 0, 8)
        End SyncLock

    End Sub

    Private Sub UnLockPrg()
        Dim bytCIVBytes(206) As Byte

        bytCIVBytes(0) = &HFE
        bytCIVBytes(1) = &HFE
        bytCIVBytes(2) = Byte.Parse(strCIVAddressHex, Globalization.NumberStyles.HexNumber)
        bytCIVBytes(3) = &HE0
        bytCIVBytes(4) = 28
        bytCIVBytes(5) = 0
        bytCIVBytes(6) = 0
        bytCIVBytes(7) = &HFD

        SyncLock Locker
            SerialPort.DiscardInBuffer()
            setalertbits()
            bLock = True
            SerialPort.Write(bytCIVBytes, 0, 8)
        End SyncLock

    End Sub

    ''' <summary>
    ''' Packs a decimal frequency string into BCD: two digits per byte, the lower-order digit in the
    ''' low nibble, least significant byte first. Example: "0014074000" reversed gives digits
    ''' 0,0,0,4,7,0,4,1,0,0, packed as &amp;H00 &amp;H40 &amp;H07 &amp;H14 &amp;H00 in bytes 5 to 9.
    ''' A shorter string leaves the higher digits at 0, a string over ten digits overruns bytDigits,
    ''' and a non-digit makes Byte.Parse throw.
    ''' </summary>
    Public Sub SetFrequency(ByVal frequency As String)
        Dim bytCIVBytes(206) As Byte
        Dim bytDigits(9) As Byte

        Dim iByte As Integer = 0
        Dim bytLow As Byte = 0 '//Temporary low byte buffer
        Dim bytHigh As Byte = 0 '//Temporary high byte buffer

        bytCIVBytes(0) = &HFE
        bytCIVBytes(1) = &HFE
        bytCIVBytes(2) = Byte.Parse(strCIVAddressHex, Globalization.NumberStyles.HexNumber)
        bytCIVBytes(3) = &HE0
        bytCIVBytes(4) = 0

        '//Since this is little endian, we want to extract our freq and reverse the byte order
        Dim iArrPosition As Integer
        For iArrPosition = (frequency.Length - 1) To 0 Step -1
            bytDigits(iByte) = Byte.Parse(frequency.Substring(iArrPosition, 1))
            iByte += 1
        Next

        iByte = 0
        Dim iArrPosition2 As Integer

        ' Address "04" gets four data bytes (eight digits) with &HFD at index 9; every other
        ' address gets five data bytes (ten digits) with &HFD at index 10.
        If strCIVAddressHex <> "04" Then
            '//Now, set the rest of our array equal to the byte values
            For iArrPosition2 = 5 To 9
                bytLow = bytDigits(iByte)
                iByte += 1
                ' Each digit is 0..9, so at most 9 shifted left by 4 (144) plus 9 gives 153, which
                ' fits in a Byte.
                bytHigh = CByte(bytDigits(iByte) << 4)
                iByte += 1
                '//Now, set our array = to the addition of our low and high bytes
                bytCIVBytes(iArrPosition2) = CByte(bytLow + bytHigh)
            Next

            bytCIVBytes(10) = &HFD
        Else
            For iArrPosition2 = 5 To 8
                bytLow = bytDigits(iByte)
                iByte += 1
                bytHigh = CByte(bytDigits(iByte) << 4)
                iByte += 1
                '//Now, set our array = to the addition of our low and high bytes
                bytCIVBytes(iArrPosition2) = CByte(bytLow + bytHigh)
            Next

            bytCIVBytes(9) = &HFD

        End If

        SyncLock Locker
            SerialPort.Write(bytCIVBytes, 0, 11)
        End SyncLock

    End Sub

    ''' <summary>
    ''' Sends command 1 followed by a mode byte, with byte 6 always 2. A name not listed leaves byte
    ''' 5 at 0, the same value sent for "LSB". The mode codes are the ones TryParseFrame decodes.
    ''' </summary>
    Public Sub SetMode(ByVal strMode As String)
        ' OK. Now, here is the command to switch modes on
        'an ICOM
        Dim bytCIVBytes(206) As Byte

        bytCIVBytes(0) = &HFE
        bytCIVBytes(1) = &HFE
        bytCIVBytes(2) = Byte.Parse(strCIVAddressHex, Globalization.NumberStyles.HexNumber)
        bytCIVBytes(3) = &HE0
        bytCIVBytes(4) = 1

        Select Case strMode
            Case "LSB"
                bytCIVBytes(5) = &H0
            Case "USB"
                bytCIVBytes(5) = &H1
            Case "AM"
                bytCIVBytes(5) = &H2
            Case "CW"
                bytCIVBytes(5) = &H3
            Case "RTTY"
                bytCIVBytes(5) = &H4
            Case "FM"
                bytCIVBytes(5) = &H5
            Case "W-FM"
                bytCIVBytes(5) = &H6
            Case "CW-R" '//CW reverse
                bytCIVBytes(5) = &H7
            Case "RTTY-R" '//RTTY reverse
                bytCIVBytes(5) = &H8
            Case "S-AM" '//Synchronous AM
                bytCIVBytes(5) = &H11
            Case "PSK"
                bytCIVBytes(5) = &H12
            Case "PSK-R" '//PSK reverse
                bytCIVBytes(5) = &H13
            Case "SSB"
                bytCIVBytes(5) = &H50
        End Select

        bytCIVBytes(6) = 2
        bytCIVBytes(7) = &HFD

        SyncLock Locker
            SerialPort.Write(bytCIVBytes, 0, 8)
        End SyncLock

    End Sub

    ''' <summary>
    ''' Copies the frame at _head into buffer, which needs at least 20 elements: bytes up to the
    ''' first 253 (&amp;HFD) or position 19, then the byte at the stop position. The slot is
    ''' released by advancing _head, wrapping from 9 to 0, and decrementing _count. Returns False
    ''' without touching buffer when the queue is empty; the Return inside SyncLock still releases
    ''' the lock.
    ''' </summary>
    Private Function PopByteFromBuff(ByRef buffer() As Byte) As Boolean
        Dim positioncounter As Integer = 0

        SyncLock Locker
        If _count <> 0 Then
            While VFOBuff(_head, positioncounter) <> 253 AndAlso positioncounter < 19
                buffer(positioncounter) = VFOBuff(_head, positioncounter)
                positioncounter += 1
            End While

            'Don't forget the end character
            buffer(positioncounter) = VFOBuff(_head, positioncounter)

            _count -= 1
            If _head < 9 Then
                _head += 1
            Else
                _head = 0
            End If
            Return True
        End If
        End SyncLock

        Return False
    End Function

    ''' <summary>
    ''' Removes one frame and classifies it by byte 4. Frequency frames carry 3 or 0 there and must
    ''' have &amp;HFD at index 9 or 10; mode frames carry 4. Any other frame, and any frame that
    ''' fails those checks, is consumed and returns False.
    ''' </summary>
    Public Function TryParseFrame(ByRef messagetype As Char, ByRef icomresponse As String) As Boolean

        Dim entirebytebuffer(19) As Byte
        If _count > 0 Then

            '//Drain our array of what we've received
            PopByteFromBuff(entirebytebuffer)

            '//OK. What does our 5th byte tell us is going on?
            If (entirebytebuffer(4) = &H3 OrElse entirebytebuffer(4) = &H0) AndAlso entirebytebuffer(5) <> &HFD Then

                '//Make sure we didn't read any garbage.
                If entirebytebuffer(10) = &HFD OrElse entirebytebuffer(9) = &HFD Then

                    '//Remember ICOM is little endian
                    Dim strTmpResponse As String = ""
                    Dim i As Integer = 5
                    ' Digits are prepended low nibble first, then high nibble, so the last data
                    ' byte becomes the leading digits. Example: &H00 &H40 &H07 &H14 &H00 followed
                    ' by &HFD give "0014074000", with i ending at 10. The loop stops at the first
                    ' &HFD, and the check above guarantees one exists at index 9 or 10.
                    While entirebytebuffer(i) <> &HFD
                        Dim intLo As Integer = Convert.ToInt32(entirebytebuffer(i) And &HF)
                        strTmpResponse = intLo.ToString() & strTmpResponse
                        strTmpResponse = Convert.ToInt32((entirebytebuffer(i) And &HF0) >> 4).ToString() & strTmpResponse

                        i += 1

                    End While

                    '//Reported an invalid frequency format, so return false
                    If (strCIVAddressHex <> "04" And i > 10) Or (strCIVAddressHex = "04" And i > 9) Then
                        messagetype = "f"c
                        icomresponse = strFrequency
                        Return False
                    End If

                    messagetype = "f"c
                    icomresponse = strTmpResponse
                    Return True
                End If
            End If

            If entirebytebuffer(4) = 4 AndAlso entirebytebuffer(5) <> &HFD Then

                Dim strModeRequest As String
                strModeRequest = ""

                ' A mode byte not in this list yields an empty mode name, which ProcessResponses
                ' still stores in _iMode.
                Select Case entirebytebuffer(5)
                    Case &H0
                        strModeRequest = "LSB"
                    Case &H1
                        strModeRequest = "USB"
                    Case &H2
                        strModeRequest = "AM"
                    Case &H3
                        strModeRequest = "CW"
                    Case &H4
                        strModeRequest = "RTTY"
                    Case &H5
                        strModeRequest = "FM"
                    Case &H6
                        strModeRequest = "W-FM"
                    Case &H7
                        strModeRequest = "CW-R"
                    Case &H8
                        strModeRequest = "RTTY-R"
                    Case &H11
                        strModeRequest = "S-AM"
                    Case &H12
                        strModeRequest = "PSK"
                    Case &H13
                        strModeRequest = "PSK-R"
                    Case &H50
                        strModeRequest = "SSB"
                End Select
                messagetype = "m"c
                icomresponse = strModeRequest
                Return True

            End If

            Return False
        End If

        Return False

    End Function

    ''' <summary>
    ''' Holding Locker, it reads every available byte and feeds each one through a small state
    ''' machine. Two consecutive &amp;HFE (254) bytes start a frame, and the bytes after them are
    ''' stored in slot _tail until &amp;HFD (253) completes it. Completion increments _count and
    ''' advances _tail, wrapping from 9 to 0.
    ''' </summary>
    Private Sub DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)

        Dim bytes As Integer
        Dim receivedbyte As Byte
        Dim receivebuffer() As Byte
        Dim index As Integer

        SyncLock Locker

            If bLock = False Then

                bytes = SerialPort.BytesToRead
                receivebuffer = New Byte(bytes - 1) {}
                SerialPort.Read(receivebuffer, 0, bytes)

                For index = 0 To bytes - 1
                    receivedbyte = receivebuffer(index)

                    ' When _head equals _tail while frames are queued, all ten slots are full and
                    ' incoming bytes are dropped until PopByteFromBuff frees one. Example: after
                    ' ten unread frames, _tail has wrapped back to _head and _count is 10.
                    If _head <> _tail OrElse _count <= 0 Then

                        ' While fewer than two &HFE bytes have been seen, each &HFE is stored and
                        ' counted, and any other byte resets the count without being stored.
                        If _headerCount < 2 Then
                            If receivedbyte = 254 Then
                                If _iterator < 19 Then
                                    VFOBuff(_tail, _iterator) = receivedbyte
                                    _iterator += 1
                                End If
                                _headerCount += 1
                            Else
                                _headerCount = 0
                            End If
                        ElseIf receivedbyte <> 254 Then
                            If _iterator < 19 Then
                                VFOBuff(_tail, _iterator) = receivedbyte
                                _iterator += 1
                            End If

                            If receivedbyte = 253 Then
                                _iterator = 0
                                _count += 1
                                If _tail < 9 Then
                                    _tail += 1
                                Else
                                    _tail = 0
                                End If
                                _headerCount = 0
                            End If
                        End If

                    End If

                Next

            Else

                ' With bLock set by a PTT command, this event's bytes are not read into the queue.
                ' Instead the queue is reset, the input buffer discarded and the flag cleared, so
                ' the following events are handled normally.
                setalertbits()
                SerialPort.DiscardInBuffer()

                bLock = False

            End If

        End SyncLock

    End Sub

End Class
