' Drives a radio over a serial port using five-byte commands, and reads replies as fixed 16-byte
' frames to track the last reported frequency and mode. ComPort_DataReceived stores incoming bytes
' in a ring of ten 16-byte slots. ReadFrequency, ReadMode and LoadSettings drain that ring through
' ProcessFrames, TryParseFrame and ReadFrame. Every touch of the ring, and every command write,
' happens under the shared portLock. SetFrequency, SetMode, EnableLines and DisableLines flush the
' input, empty the ring and set discardNext so the next receive event is thrown away. LoadSettings
' must run before OpenPort, which applies the port values it copied.
Imports System.IO.Ports

Public NotInheritable Class RadioPort
    Dim comPort As SerialPort = New SerialPort()
    Dim settings As RigSettings = New RigSettings()

    Dim portName As String = ""
    Dim portBaudRate As String = ""
    Dim portDataBits As String = ""
    Dim portStopBits As String = ""
    Dim portParity As String = ""
    Dim dtrHigh As Boolean = True
    Dim rtsHigh As Boolean = True

    ''' <summary>
    ''' Decimal digits in Hz as produced by TryParseFrame. The ten zeros make GetBand report "None"
    ''' until a frame arrives.
    ''' </summary>
    Dim currentFrequency As String = "0000000000"
    Dim currentMode As String = "None"
    ''' <summary>
    ''' Ten slots of 16 bytes. writeSlot and writeOffset give where the next received byte goes,
    ''' readSlot gives the next frame to read, and frameCount counts complete unread frames.
    ''' </summary>
    Dim frameBuffer(9, 15) As Byte
    Dim writeSlot As Integer
    Dim writeOffset As Integer
    Dim readSlot As Integer
    Dim frameCount As Integer

    Public Sub New()
        RaiseOnEveryByte(comPort)
        AddHandler comPort.DataReceived, AddressOf ComPort_DataReceived
    End Sub
    ''' <summary>
    ''' Shared, so every RadioPort instance uses one lock and one discard flag.
    ''' </summary>
    Private Shared discardNext As Boolean = False
    Private Shared portLock As New Object
    ' Reloads the rig settings and sets the ports values
    Public Function LoadSettings() As Boolean
        SyncLock portLock
            ' Pending frames are drained before currentFrequency and currentMode are reset, so
            ' they cannot repopulate those fields afterwards.
            ProcessFrames()
        End SyncLock
        currentFrequency = "0000000000"
        currentMode = "None"

        settings.ReloadSettings()
        ' With "None" the method returns False and leaves the previous port fields as they were.
        If settings.GetComPort() <> "None" Then
            portName = settings.GetComPort()
            portBaudRate = settings.GetBaudRate()
            portDataBits = settings.GetDataBits()
            ' The raw value is kept unless it is "1" or "2". Those are replaced by the enum names
            ' "One" and "Two", which are what OpenPort matches.
            portStopBits = (settings.GetStopBits())
            Select Case (settings.GetStopBits())
                Case "1" : portStopBits = StopBits.One.ToString
                Case "2" : portStopBits = StopBits.Two.ToString
            End Select
            Select Case (settings.GetParity())
                Case "None" : portParity = Parity.None.ToString
                Case "Even" : portParity = Parity.Even.ToString
                Case "Mark" : portParity = Parity.Mark.ToString
                Case "Odd" : portParity = Parity.Odd.ToString
                Case "Space" : portParity = Parity.Space.ToString
            End Select
            dtrHigh = settings.GetDtrHigh()
            rtsHigh = settings.GetRtsHigh()
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns False on any exception, for example an empty or non-numeric baud rate in
    ''' Integer.Parse or a port that cannot be opened.
    ''' </summary>
    Public Function OpenPort() As Boolean
        ' Sets the ports settings before opening
        Try
            ' The port is closed first so the new settings apply; SerialPort keeps its current
            ' values for any stop-bits or parity text that matches none of the branches.
            If comPort.IsOpen Then
                comPort.Close()
            End If
            comPort.PortName = portName
            comPort.BaudRate = Integer.Parse(portBaudRate)
            comPort.DataBits = Integer.Parse(portDataBits)
            If portStopBits.ToLower = "none" Then
                comPort.StopBits = System.IO.Ports.StopBits.None
            ElseIf portStopBits.ToLower = "one" Then
                comPort.StopBits = System.IO.Ports.StopBits.One
            ElseIf portStopBits.ToLower = "onepointfive" Then
                comPort.StopBits = System.IO.Ports.StopBits.OnePointFive
            ElseIf portStopBits.ToLower = "two" Then
                comPort.StopBits = System.IO.Ports.StopBits.Two
            End If
            If portParity.ToLower = "none" Then
                comPort.Parity = System.IO.Ports.Parity.None
            ElseIf portParity.ToLower = "even" Then
                comPort.Parity = System.IO.Ports.Parity.Even
            ElseIf portParity.ToLower = "odd" Then
                comPort.Parity = System.IO.Ports.Parity.Odd
            ElseIf portParity.ToLower = "mark" Then
                comPort.Parity = System.IO.Ports.Parity.Mark
            ElseIf portParity.ToLower = "space" Then
                comPort.Parity = System.IO.Ports.Parity.Space
            End If

            comPort.DtrEnable = dtrHigh
            comPort.RtsEnable = rtsHigh
            comPort.Open()

            Return True


        Catch
            Return False

        End Try

    End Function
    Public Function ClosePort() As Boolean
        ' Closes the port
        Try
            If (comPort.IsOpen) Then
                comPort.Close()
            End If
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The request is written and the ring drained while the lock is held, so the receive handler
    ''' cannot add the reply in between. The value returned therefore comes from frames received
    ''' before this call, and the reply is picked up by a later call. The method always returns
    ''' True.
    ''' </summary>
    Public Function ReadFrequency(ByRef frequency As String) As Boolean
        SyncLock portLock
            RequestFrequency()
            ProcessFrames()
        End SyncLock
        frequency = currentFrequency
        Return True
    End Function
    ''' <summary>
    ''' Works like ReadFrequency and returns currentMode under the same timing.
    ''' </summary>
    Public Function ReadMode(ByRef mode As String) As Boolean
        SyncLock portLock
            RequestMode()
            ProcessFrames()
        End SyncLock
        mode = currentMode
        Return True
    End Function
    ''' <summary>
    ''' Maps currentFrequency in Hz to a band name and returns True only when a range matched.
    ''' Example: "14074000" parses to 14,074,000, which lies in 14,000,000–14,350,000, so the band
    ''' is "20m". A ten-digit value above Integer.MaxValue fails to parse, becomes 0, and yields
    ''' "None".
    ''' </summary>
    Public Function GetBand(ByRef band As String) As Boolean

        band = "None"

        If (currentFrequency <> "") And (currentFrequency.Length < 11) Then
            Dim freq As Integer = 0
            Try
                freq = Integer.Parse(currentFrequency)
            Catch
                freq = 0
            End Try
            If ((freq >= 1799999) AndAlso (freq <= 2000000)) Then
                band = "160m"
            ElseIf ((freq >= 3500000) AndAlso (freq <= 4000000)) Then
                band = "80m"
            ElseIf ((freq >= 7000000) AndAlso (freq <= 7300000)) Then
                band = "40m"
            ElseIf ((freq >= 10100000) AndAlso (freq <= 10150000)) Then
                band = "30m"
            ElseIf ((freq >= 14000000) AndAlso (freq <= 14350000)) Then
                band = "20m"
            ElseIf ((freq >= 18068000) AndAlso (freq <= 18168000)) Then
                band = "17m"
            ElseIf ((freq >= 21000000) AndAlso (freq <= 21450000)) Then
                band = "15m"
            ElseIf ((freq >= 24890000) AndAlso (freq <= 24990000)) Then
                band = "12m"
            ElseIf ((freq >= 28000000) AndAlso (freq <= 29700000)) Then
                band = "10m"
            ElseIf ((freq >= 50000000) AndAlso (freq <= 54000000)) Then
                band = "6m"
            ElseIf ((freq >= 144000000) AndAlso (freq <= 148000000)) Then
                band = "2m"
            ElseIf ((freq >= 420000000) AndAlso (freq <= 450000000)) Then
                band = "70cm"
            End If
        End If
        If band = "None" Then
            Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' Consumes every complete frame. Each one overwrites currentFrequency and currentMode, so only
    ''' the newest frame's values remain. Returns True if at least one frame was parsed.
    ''' </summary>
    Private Function ProcessFrames() As Boolean
        Dim strData As String = ""
        Dim strMode As String = ""
        Dim boolData As Boolean = False
        Do While frameCount > 0
            If TryParseFrame(strData, strMode) Then
                currentFrequency = strData
                currentMode = strMode
                boolData = True
            End If
        Loop

        Return boolData
    End Function
    Private Sub RequestFrequency()
        Dim _sendDat(206) As Byte
        _sendDat(0) = &H0
        _sendDat(1) = &H0
        _sendDat(2) = &H0
        _sendDat(3) = &H2
        _sendDat(4) = &H10
        Dim _length As Integer = 5
        comPort.Write(_sendDat, 0, _length)
    End Sub
    ''' <summary>
    ''' Sends the same five bytes as RequestFrequency. TryParseFrame fills both frequency and mode
    ''' from every reply frame.
    ''' </summary>
    Private Sub RequestMode()
        Dim _sendDat(206) As Byte
        _sendDat(0) = &H0
        _sendDat(1) = &H0
        _sendDat(2) = &H0
        _sendDat(3) = &H2
        _sendDat(4) = &H10
        Dim _length As Integer = 5
        comPort.Write(_sendDat, 0, _length)
    End Sub
    ''' <summary>
    ''' Packs the decimal digits as two-digit pairs into bytes 3 down to 0 (tens of MHz and hundreds
    ''' of MHz in byte 3), and drops the units digit. Example: 14250000 gives byte 3 = &amp;H01,
    ''' byte 2 = &amp;H42, byte 1 = &amp;H50, byte 0 = &amp;H00. A string that is not an Integer
    ''' throws out of this method.
    ''' </summary>
    Public Sub SetFrequency(ByVal frequency As String)
        Dim _sendData(206) As Byte
        Dim i As Integer = Integer.Parse(frequency)
        Dim a As Byte = 0
        a = CType(i \ 100000000, Byte)
        _sendData(3) = CType(a * 16, Byte)
        i = i - (a * 100000000)
        a = CType(i \ 10000000, Byte)
        _sendData(3) = CType(_sendData(3) + a, Byte)
        i = i - (a * 10000000)
        a = CType(i \ 1000000, Byte)
        _sendData(2) = CType(a * 16, Byte)
        i = i - (a * 1000000)
        a = CType(i \ 100000, Byte)
        _sendData(2) = CType(_sendData(2) + a, Byte)
        i = i - (a * 100000)
        a = CType(i \ 10000, Byte)
        _sendData(1) = CType(a * 16, Byte)
        i = i - (a * 10000)
        a = CType(i \ 1000, Byte)
        _sendData(1) = CType(_sendData(1) + a, Byte)
        i = i - (a * 1000)
        a = CType(i \ 100, Byte)
        _sendData(0) = CType(a * 16, Byte)
        i = i - (a * 100)
        a = CType(i \ 10, Byte)
        _sendData(0) = CType(_sendData(0) + a, Byte)
        i = i - (a * 10)
        _sendData(4) = CType(&HA, Byte)
        Dim _length As Integer = 5
        ' Input is flushed and discardNext set under the lock so the next receive event is dropped
        ' rather than framed.
        SyncLock portLock
            comPort.DiscardInBuffer()
            ResetBuffer()
            discardNext = True
            comPort.Write(_sendData, 0, _length)
        End SyncLock
    End Sub
    ''' <summary>
    ''' An unlisted mode name leaves byte 0 at zero, the same as "LSB". These codes are not the
    ''' table TryParseFrame uses to read modes back; for example, 3 is "CWR" here but "AM" there.
    ''' </summary>
    Public Sub SetMode(ByVal mode As String)
        Dim _sendData(206) As Byte
        _sendData(1) = &H0
        _sendData(2) = &H0
        _sendData(3) = &H0
        Select Case (mode)
            Case "LSB" : _sendData(0) = &H0
            Case "USB" : _sendData(0) = &H1
            Case "CW" : _sendData(0) = &H2
            Case "CWR" : _sendData(0) = &H3
            Case "AM" : _sendData(0) = &H4
            Case "AM-S" : _sendData(0) = &H5
            Case "FM" : _sendData(0) = &H6
            Case "FMW" : _sendData(0) = &H7
            Case "RTTY" : _sendData(0) = &H8
            Case "RTTY-U" : _sendData(0) = &H9
            Case "PKT-L" : _sendData(0) = &HA
            Case "PKT-F" : _sendData(0) = &HB
        End Select
        _sendData(4) = &HC
        Dim _length As Integer = 5
        SyncLock portLock
            comPort.DiscardInBuffer()
            ResetBuffer()
            discardNext = True
            comPort.Write(_sendData, 0, _length)
        End SyncLock

    End Sub
    ''' <summary>
    ''' Empties the ring by resetting positions only; old bytes stay in frameBuffer until
    ''' overwritten.
    ''' </summary>
    Private Sub ResetBuffer()
        writeSlot = 0
        writeOffset = 0
        readSlot = 0
        frameCount = 0

    End Sub
    ''' <summary>
    ''' Keys through every method enabled in settings: the CAT command, RTS and DTR can all be
    ''' active together. The method always returns True.
    ''' </summary>
    Public Function EnableLines() As Boolean
        SyncLock portLock
            If settings.GetPttCat() Then
                PttOn()
            End If
            If settings.GetPttOnRts() Then
                comPort.RtsEnable = True
            End If
            If settings.GetPttOnDtr() Then
                comPort.DtrEnable = True
            End If
            comPort.DiscardInBuffer()
            ResetBuffer()
            discardNext = True
        End SyncLock
        Return True
    End Function
    ''' <summary>
    ''' Mirror of EnableLines that unkeys the same lines and also always returns True.
    ''' </summary>
    Public Function DisableLines() As Boolean
        SyncLock portLock
            If settings.GetPttCat() Then
                PttOff()
            End If
            If settings.GetPttOnRts() Then
                comPort.RtsEnable = False
            End If
            If settings.GetPttOnDtr() Then
                comPort.DtrEnable = False
            End If
            comPort.DiscardInBuffer()
            ResetBuffer()
            discardNext = True
        End SyncLock

        Return True
    End Function
    ''' <summary>
    ''' PttOn and PttOff differ only in byte 3 (1 versus 0).
    ''' </summary>
    Private Sub PttOn()
        Dim _sendDat(206) As Byte
        _sendDat(0) = &H0
        _sendDat(1) = &H0
        _sendDat(2) = &H0
        _sendDat(3) = &H1
        _sendDat(4) = &HF
        Dim _length As Integer = 5
        comPort.Write(_sendDat, 0, _length)
    End Sub
    Private Sub PttOff()
        Dim _sendDat(206) As Byte
        _sendDat(0) = &H0
        _sendDat(1) = &H0
        _sendDat(2) = &H0
        _sendDat(3) = &H0
        _sendDat(4) = &HF
        Dim _length As Integer = 5
        comPort.Write(_sendDat, 0, _length)
    End Sub
    ''' <summary>
    ''' The caller must supply at least 16 bytes. When the ring is empty it returns False and leaves
    ''' frame untouched; otherwise it copies one slot and advances readSlot, wrapping from 9 to 0.
    ''' </summary>
    Private Function ReadFrame(ByRef frame() As Byte) As Boolean
        If frameCount <> 0 Then
            For i As Integer = 0 To 15
                frame(i) = frameBuffer(readSlot, i)
            Next
            System.Threading.Interlocked.Decrement(frameCount)
            If readSlot < 9 Then
                readSlot += 1
            Else
                readSlot = 0
            End If
            Return True
        End If

        Return False
    End Function
    ''' <summary>
    ''' Reads bytes 1–4 as a big-endian number, drops the low 4 bits and multiplies by 10. Example:
    ''' 01 57 9A 80 = 22,518,400; divided by 16 that is 1,407,400, times 10 gives "14074000". The
    ''' mode comes from the low 5 bits of byte 7; values above 6 leave "None". The frequency string
    ''' is not zero-padded.
    ''' </summary>
    Public Function TryParseFrame(ByRef frequency As String, ByRef mode As String) As Boolean
        Dim tmpFreq(15) As Byte
        Dim freq As Long = 0
        If frameCount > 0 Then
            ReadFrame(tmpFreq)
            freq = ((tmpFreq(1) * &H1000000 + tmpFreq(2) * &H10000 + tmpFreq(3) * &H100 + tmpFreq(4)) \ &H10) * 10
            frequency = freq.ToString
            mode = "None"
            Dim opMode As Integer = tmpFreq(7) And &H1F
            Select Case opMode
                Case 0 : mode = "LSB"
                Case 1 : mode = "USB"
                Case 2 : mode = "CW"
                Case 3 : mode = "AM"
                Case 4 : mode = "FM"
                Case 5 : mode = "RTTY"
                Case 6 : mode = "PKT"
            End Select

            Return True
        Else

            Return False
        End If
    End Function
    ''' <summary>
    ''' When discardNext is set, all bytes of this event are dropped, the ring is reset and the flag
    ''' cleared, so only the first event after a command is lost. Otherwise bytes are packed 16 per
    ''' slot and a partial frame carries over to the next event through writeOffset. For example, 20
    ''' bytes complete one frame and leave 4 waiting.
    ''' </summary>
    Private Sub ComPort_DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)

        Dim length As Integer
        Dim IncomingByte As Byte
        Dim Buffer() As Byte
        Dim x As Integer
        SyncLock portLock
            If Not (discardNext) Then
                length = comPort.BytesToRead
                Buffer = New Byte(length - 1) {}

                comPort.Read(Buffer, 0, length)
                For x = 0 To length - 1

                    IncomingByte = Buffer(x)
                    ' this will prevent overwrite
                    If Not ((readSlot = writeSlot) AndAlso (frameCount > 0)) Then

                        frameBuffer(writeSlot, writeOffset) = IncomingByte
                        writeOffset += 1
                        If writeOffset = 16 Then
                            writeOffset = 0
                            System.Threading.Interlocked.Increment(frameCount)
                            If writeSlot < 9 Then writeSlot += 1 Else writeSlot = 0
                        End If
                    End If
                Next
            Else
                ResetBuffer()
                comPort.DiscardInBuffer()
                discardNext = False
            End If
        End SyncLock
    End Sub
End Class
