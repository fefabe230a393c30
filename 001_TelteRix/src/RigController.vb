''' <summary>
''' Drives the rig with semicolon-terminated ASCII commands over one serial port. The DataReceived
''' handler collects replies into a ring of ten 40-byte frame slots, and IsRigReturn drains them on
''' demand. GetFrequency and GetMode therefore see only replies that have already arrived.
''' </summary>
Public NotInheritable Class RigController
    Private rotPort As New System.IO.Ports.SerialPort
    Private rigConfig As New RigSettings

    Public Sub New()
        ' A threshold of 1 raises DataReceived on every arrival, so a frame is usually assembled
        ' over several events.
        RaiseOnEveryByte(rotPort)
        AddHandler rotPort.DataReceived, AddressOf rotPort_DataReceived
    End Sub

    Private rotWriteIndex As Integer
    Private rotByteIndex As Integer
    Private rotReadIndex As Integer
    Private rotCount As Integer
    ''' <summary>
    ''' Ten slots of 40 bytes each, indexed 0 to 9 and 0 to 39. rotWriteIndex and rotByteIndex mark
    ''' where the next byte goes. rotReadIndex is the oldest unread slot, and rotCount is the number
    ''' of complete frames waiting.
    ''' </summary>
    Private rotBuffer(9, 39) As Byte

    Private rotControlPort As String = ""
    Private rotBaudRate As String = ""
    Private rotDataBits As String = ""
    Private rotStopBits As String = ""
    Private rotParity As String = ""
    Private rotDTR As Boolean = True
    Private rotRTS As Boolean = True

    Private rotFrequency As String = "0000000000"
    Private rotMode As String = "None"

    'Initialize rig variables and settings.
    'This method must be called before attempting to interface with the rig.
    Public Function LoadSettings() As Boolean
        'Empty the receive buffer and reset the stored frequency and mode
        IsRigReturn()
        ' These are reset after the buffer is drained, so values parsed from frames left over from
        ' an earlier session are discarded.
        rotFrequency = "0000000000"
        rotMode = "None"
        'Reload the rig configuration
        rigConfig.ReloadSettings()
        If rigConfig.GetComPort() <> "None" Then
            'Load each setting with data stored in the rig configuration
            rotControlPort = rigConfig.GetComPort()
            rotBaudRate = rigConfig.GetBaudRate()
            rotDataBits = rigConfig.GetDataBits()
            rotStopBits = rigConfig.GetStopBits()
            ' Only "1" and "2" are turned into enum names, and any other stored value is kept as
            ' is. OpenPort applies it only if it equals an enum name, ignoring case; otherwise
            ' StopBits keeps its current value.
            Select Case rigConfig.GetStopBits()
                Case "1"
                    rotStopBits = CType(System.IO.Ports.StopBits.One, System.IO.Ports.StopBits).ToString
                Case "2"
                    rotStopBits = CType(System.IO.Ports.StopBits.Two, System.IO.Ports.StopBits).ToString
            End Select
            ' An unrecognised parity leaves rotParity unchanged (empty on first load), and
            ' OpenPort then leaves Parity as it is.
            Select Case rigConfig.GetParity()
                Case "None"
                    rotParity = CType(System.IO.Ports.Parity.None, System.IO.Ports.Parity).ToString
                Case "Even"
                    rotParity = CType(System.IO.Ports.Parity.Even, System.IO.Ports.Parity).ToString
                Case "Mark"
                    rotParity = CType(System.IO.Ports.Parity.Mark, System.IO.Ports.Parity).ToString
                Case "Odd"
                    rotParity = CType(System.IO.Ports.Parity.Odd, System.IO.Ports.Parity).ToString
                Case "Space"
                    rotParity = CType(System.IO.Ports.Parity.Space, System.IO.Ports.Parity).ToString
            End Select
            rotDTR = rigConfig.GetDtrHigh()
            rotRTS = rigConfig.GetRtsHigh()

            'Return the function as successful
            Return True
        Else
            'Return the function as failed
            Return False
        End If
    End Function

    ''' <summary>
    ''' Needs a successful LoadSettings first. With an empty baud rate or data bits, Integer.Parse
    ''' throws and the method returns False, as it does for any failure of Open.
    ''' </summary>
    Public Function OpenPort() As Boolean
        Try
            'If we currently have a connection, then we need to close it first
            If rotPort.IsOpen = True Then
                ' PortName cannot be changed on an open SerialPort, so the old connection is
                ' closed before the settings are applied.
                rotPort.Close()
            End If

            'Assign settings for our serial COM port
            rotPort.PortName = rotControlPort
            rotPort.BaudRate = Integer.Parse(rotBaudRate)
            rotPort.DataBits = Integer.Parse(rotDataBits)
            If rotStopBits.ToLower = "none" Then
                rotPort.StopBits = System.IO.Ports.StopBits.None
            ElseIf rotStopBits.ToLower = "one" Then
                rotPort.StopBits = System.IO.Ports.StopBits.One
            ElseIf rotStopBits.ToLower = "onepointfive" Then
                rotPort.StopBits = System.IO.Ports.StopBits.OnePointFive
            ElseIf rotStopBits.ToLower = "two" Then
                rotPort.StopBits = System.IO.Ports.StopBits.Two
            End If
            If rotParity.ToLower = "none" Then
                rotPort.Parity = System.IO.Ports.Parity.None
            ElseIf rotParity.ToLower = "even" Then
                rotPort.Parity = System.IO.Ports.Parity.Even
            ElseIf rotParity.ToLower = "odd" Then
                rotPort.Parity = System.IO.Ports.Parity.Odd
            ElseIf rotParity.ToLower = "mark" Then
                rotPort.Parity = System.IO.Ports.Parity.Mark
            ElseIf rotParity.ToLower = "space" Then
                rotPort.Parity = System.IO.Ports.Parity.Space
            End If
            ' Set before Open so the configured line levels are in place as soon as the port
            ' opens.
            rotPort.DtrEnable = rotDTR
            rotPort.RtsEnable = rotRTS

            'Open the port
            rotPort.Open()

            'Function successful if we get this far, return true to indicate success
            Return True
        Catch ex As Exception
            'Function failed return false
            Return False
        End Try
    End Function

    Public Function ClosePort() As Boolean
        Try
            'We are finished, close our serial port if it is open
            If rotPort.IsOpen = True Then
                rotPort.Close()
            End If
            'Function successful, return true
            Return True
        Catch ex As Exception
            'Function failed, return false
            Return False
        End Try
    End Function

    Public Function GetFrequency(ByRef Frequency As String) As Boolean
        Dim FrequencyReturned As Boolean = False

        'Request frequency from the rig
        RequestRigStatus()

        'See if a frequency has already been assigned, if so, return it.  If not return function as failed
        Frequency = rotFrequency
        ' Frequency already holds the last known value, so a False result still hands back the
        ' previous reading. The reply to the request just sent is only seen here if it has already
        ' arrived.
        If IsRigReturn() = True Then
            Frequency = rotFrequency
            'Function has returned frequency, return true
            FrequencyReturned = True
        Else
            'Function failed return false
            FrequencyReturned = False
        End If
        Return FrequencyReturned
    End Function

    ''' <summary>
    ''' Sends the same IF; request as GetFrequency, because the mode is read from the same reply
    ''' frame.
    ''' </summary>
    Public Function GetMode(ByRef Mode As String) As Boolean
        Dim ModeReturned As Boolean = False

        'Request mode from the rig
        RequestModeStatus()

        'See if a mode has already been assigned, if so, return it.  If not return function as failed
        Mode = rotMode
        If IsRigReturn() = True Then
            Mode = rotMode
            'Function has returned mode, return true
            ModeReturned = True
        Else
            'Function failed return false
            ModeReturned = False
        End If
        Return ModeReturned
    End Function

    ''' <summary>
    ''' Works only from the last stored frequency and sends nothing to the rig, so GetFrequency
    ''' should run first. Example: "00014074000" parses to 14074000 Hz and gives "20m".
    ''' </summary>
    Public Function GetBand(ByRef Band As String) As Boolean
        Band = "None"

        'Check if rotFrequency was set correctly, if not return function as failed
        If rotFrequency <> "" And rotFrequency.Length < 12 Then
            'Assign to variable to prevent functions from being called multiple times
            Dim Frequency As Integer = 0
            'Test if variable can be converted to an integer without error.  If it cannot, assign 0 to the variable.
            Try
                ' Text that is not numeric, or above 2147483647 (possible with 10 or 11 digits),
                ' throws and is treated as 0, which matches no band.
                Frequency = Integer.Parse(rotFrequency)
            Catch
                Frequency = 0
            End Try
            'Determine the band and return it
            If Frequency >= 1799999 And Frequency <= 2000000 Then
                Band = "160m"
            ElseIf Frequency >= 3500000 And Frequency <= 4000000 Then
                Band = "80m"
            ElseIf Frequency >= 7000000 And Frequency <= 7300000 Then
                Band = "40m"
            ElseIf Frequency >= 10100000 And Frequency <= 10150000 Then
                Band = "30m"
            ElseIf Frequency >= 14000000 And Frequency <= 14350000 Then
                Band = "20m"
            ElseIf Frequency >= 18068000 And Frequency <= 18168000 Then
                Band = "17m"
            ElseIf Frequency >= 21000000 And Frequency <= 21450000 Then
                Band = "15m"
            ElseIf Frequency >= 24890000 And Frequency <= 24990000 Then
                Band = "12m"
            ElseIf Frequency >= 28000000 And Frequency <= 29700000 Then
                Band = "10m"
            ElseIf Frequency >= 50000000 And Frequency <= 54000000 Then
                Band = "6m"
            ElseIf Frequency >= 144000000 And Frequency <= 148000000 Then
                Band = "2m"
            ElseIf Frequency >= 420000000 And Frequency <= 450000000 Then
                Band = "70cm"
            End If
        End If

        'Return band
        If Band = "None" Then
            'Return false
            Return False
        Else
            'Band successfully returned, return true
            Return True
        End If
    End Function

    ''' <summary>
    ''' Each keying method is applied when enabled in the settings, so CAT, RTS and DTR can be
    ''' combined. Always returns True. With CAT keying the port must be open, because
    ''' SerialPort.Write throws on a closed port.
    ''' </summary>
    Public Function EnableLines() As Boolean
        'Enable transmit
        If rigConfig.GetPttCat() Then
            'Send the transmit command
            SendPTTOn()
        End If
        If rigConfig.GetPttOnRts() Then
            rotPort.RtsEnable = True
        End If
        If rigConfig.GetPttOnDtr() Then
            rotPort.DtrEnable = True
        End If
        Return True
    End Function

    Public Function DisableLines() As Boolean
        'Disable transmit
        If rigConfig.GetPttCat() Then
            'Send the receive command
            SendPTTOff()
        End If
        If rigConfig.GetPttOnRts() Then
            rotPort.RtsEnable = False
        End If
        If rigConfig.GetPttOnDtr() Then
            rotPort.DtrEnable = False
        End If
        Return True
    End Function

    'Read rig buffer and return any frequency data or mode information
    Private Function IsRigReturn() As Boolean
        ' Consumes every waiting frame, and the last IF reply wins. ParseFrame returns True for any
        ' frame, not only IF replies, so frames that yield an empty mode are skipped and leave the
        ' stored values as they are.
        Dim Frequency As String = ""
        Dim Mode As String = ""
        Dim ReturnedFrequency As Boolean = False

        ' The loop ends because each ParseFrame call takes one frame through GetReadData, which
        ' lowers rotCount.
        While rotCount > 0
            If ParseFrame(Frequency, Mode) = True AndAlso Mode <> "" Then
                rotFrequency = Frequency
                rotMode = Mode
                ReturnedFrequency = True
            End If
        End While

        Return ReturnedFrequency
    End Function

    'Request rig status
    Private Sub RequestRigStatus()
        Dim RequestData(206) As Byte

        'Request status from the rig
        'I=0x49; F=0x46; ;=0x3B;
        RequestData(0) = &H49
        RequestData(1) = &H46
        RequestData(2) = &H3B

        rotPort.Write(RequestData, 0, 3)
    End Sub

    'Request rig mode
    Private Sub RequestModeStatus()
        Dim RequestData(206) As Byte

        'Request mode from the rig
        'I=0x49; F=0x46; ;=0x3B;
        RequestData(0) = &H49
        RequestData(1) = &H46
        RequestData(2) = &H3B

        rotPort.Write(RequestData, 0, 3)
    End Sub

    'Send transmit command
    Private Sub SendPTTOn()
        Dim PTTData(206) As Byte

        'Key down the rig
        'T=0x54; X=0x58; 0=0x30; ;=0x3B;
        PTTData(0) = &H54
        PTTData(1) = &H58
        PTTData(2) = &H30
        PTTData(3) = &H3B

        rotPort.Write(PTTData, 0, 4)
    End Sub

    'Send receive command
    Private Sub SendPTTOff()
        Dim PTTData(206) As Byte

        'Return the rig to receive
        'R=0x52; X=0x58; ;=0x3B
        PTTData(0) = &H52
        PTTData(1) = &H58
        PTTData(2) = &H3B

        rotPort.Write(PTTData, 0, 3)
    End Sub

    'Send set rig frequency command
    Public Sub SetFrequency(Frequency As String)
        ' Builds "FA" + 11 digits + ";" for 14 bytes. Example: "14074000" (8 characters) gets 3
        ' leading zeros and becomes "FA00014074000;". Frequency must be at most 11 decimal digits
        ' in Hz for the frame to stay 14 bytes with ';' last.
        Dim FrequencyData(206) As Byte

        'Frequency for the rig to use
        Dim idx As Integer = 0
        'F=0x46; A=0x41;
        FrequencyData(idx) = &H46
        idx += 1
        FrequencyData(idx) = &H41
        idx += 1
        'Leading zeros=0x30
        For i As Integer = 1 To 11 - Frequency.Length
            FrequencyData(idx) = &H30
            idx += 1
        Next

        'Frequency in Hz
        For i As Integer = 0 To Frequency.Length - 1
            FrequencyData(idx) = CByte(AscW(Frequency.Substring(i, 1)))
            idx += 1
        Next
        ';=0x3B
        FrequencyData(idx) = &H3B

        rotPort.Write(FrequencyData, 0, 14)
    End Sub

    'Send set rig mode command
    Public Sub SetMode(Mode As String)
        ' Builds "MD", one mode digit and ";", 4 bytes in all. The digits are the same ones
        ' ParseFrame reads back from byte 29 of the IF reply.
        Dim ModeData(206) As Byte

        'Mode for rig to use
        Dim idx As Integer = 0
        'M=0x4D; D=0x44;
        ModeData(idx) = &H4D
        idx += 1
        ModeData(idx) = &H44
        idx += 1
        Select Case Mode
            Case "LSB"
                'M=0x31
                ModeData(idx) = &H31
            Case "USB"
                'M=0x32
                ModeData(idx) = &H32
            Case "CW"
                'M=0x33
                ModeData(idx) = &H33
            Case "FM"
                'M=0x34
                ModeData(idx) = &H34
            Case "AM"
                'M=0x35
                ModeData(idx) = &H35
            Case "FSK"
                'M=0x36
                ModeData(idx) = &H36
            Case "CW-R"
                'M=0x37
                ModeData(idx) = &H37
            Case "FSK-R"
                'M=0x39
                ModeData(idx) = &H39
            ' Any other mode name, including "None", is sent as USB.
            Case Else
                'M=0x32
                ModeData(idx) = &H32
        End Select
        idx += 1
        ';=0x3B
        ModeData(idx) = &H3B

        rotPort.Write(ModeData, 0, 4)
    End Sub

    ''' <summary>
    ''' Copies the oldest frame, up to and including ';', into Data and frees its slot, so Data
    ''' needs at least 40 bytes. A slot with no ';' in its first 39 bytes is copied in full, byte 39
    ''' included. Returns False when no frame is waiting.
    ''' </summary>
    Private Function GetReadData(ByRef Data() As Byte) As Boolean
        Dim ByteCount As Integer = 0

        If rotCount <> 0 Then

            'Find the ending rig byte
            While (rotBuffer(rotReadIndex, ByteCount) <> &H3B) AndAlso (ByteCount < 39)
                Data(ByteCount) = rotBuffer(rotReadIndex, ByteCount)
                ByteCount += 1
            End While

            'Add the ending rig byte
            Data(ByteCount) = rotBuffer(rotReadIndex, ByteCount)
            System.Threading.Interlocked.Decrement(rotCount)
            ' The read slot wraps from 9 back to 0, mirroring the write index.
            If rotReadIndex < 9 Then
                rotReadIndex += 1
            Else
                rotReadIndex = 0
            End If
            Return True
        Else
            Return False
        End If
    End Function

    'Read rig buffer.  If a frequency is returned pass it back with the mode.  Make sure to test whether the rig buffer has data and read it until there is no more data regardless.
    Public Function ParseFrame(ByRef Frequency As String, ByRef Mode As String) As Boolean
        ' 40 bytes, the largest frame GetReadData can copy.
        Dim ReadBuffer(39) As Byte
        Dim ByteCount As Integer = 0

        Frequency = ""
        Mode = ""

        If rotCount > 0 Then

            GetReadData(ReadBuffer)

            ' Only IF replies are decoded. Any other frame is still consumed and yields empty
            ' Frequency and Mode with a True result.
            If ReadBuffer(0) = &H49 And ReadBuffer(1) = &H46 Then
                ByteCount = 2
                'Find the ending rig byte
                While (ReadBuffer(ByteCount) <> &H3B) AndAlso (ByteCount < 13)
                    Frequency &= ChrW(ReadBuffer(ByteCount))
                    ByteCount += 1
                End While
                Mode = "None"
                ' Byte 29 is read at a fixed offset in the IF reply. An unknown digit leaves
                ' "None".
                If ReadBuffer(29) = &H31 Then
                    Mode = "LSB"
                ElseIf ReadBuffer(29) = &H32 Then
                    Mode = "USB"
                ElseIf ReadBuffer(29) = &H33 Then
                    Mode = "CW"
                ElseIf ReadBuffer(29) = &H34 Then
                    Mode = "FM"
                ElseIf ReadBuffer(29) = &H35 Then
                    Mode = "AM"
                ElseIf ReadBuffer(29) = &H36 Then
                    Mode = "FSK"
                ElseIf ReadBuffer(29) = &H37 Then
                    Mode = "CW-R"
                ElseIf ReadBuffer(29) = &H39 Then
                    Mode = "FSK-R"
                End If
            End If
            Return True
        Else
            Return False
        End If
    End Function

    'Assign data returned from rig to the rig buffer
    Private Sub rotPort_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        ' Runs on a serial-port worker thread, not the UI thread. rotByteIndex keeps its place
        ' between events, so a frame can span several reads.
        Dim bytes As Integer = rotPort.BytesToRead
        Dim comBuffer As Byte
        ' With zero bytes waiting, the array is empty and nothing is stored.
        Dim rotData(bytes - 1) As Byte

        rotPort.Read(rotData, 0, bytes)

        For i As Integer = 0 To bytes - 1
            comBuffer = rotData(i)
            ' Equal indices with frames waiting mean all ten slots are full, so the byte is
            ' dropped. With rotCount 0, equal indices mean the ring is empty.
            If rotReadIndex = rotWriteIndex Then
                If rotCount > 0 Then
                    'Buffer is full, ignore excess data
                    'This shouldn't really happen, it indicates
                    'we have received a lot of serial data and are
                    'not processing it fast enough.
                    Continue For
                End If
            End If

            'Place the data in the buffer
            rotBuffer(rotWriteIndex, rotByteIndex) = comBuffer
            ' Stops at the last byte of the slot, so an overlong frame keeps overwriting byte 39.
            If rotByteIndex < 39 Then
                rotByteIndex += 1
            End If

            'Is this the terminating byte?
            'Terminating byte is &H3B
            'If so then advance the write buffer
            If comBuffer = &H3B Then
                ' Any bytes after this ';' in the same read go on into the next slot.
                rotByteIndex = 0
                System.Threading.Interlocked.Increment(rotCount)
                If rotWriteIndex < 9 Then
                    rotWriteIndex += 1
                Else
                    rotWriteIndex = 0
                End If
            End If
        Next
    End Sub
End Class
