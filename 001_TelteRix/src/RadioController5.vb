''' <summary>
''' Drives a transceiver over a serial port with short ASCII commands ending in ';' (FA; for
''' frequency, MD; for mode, TX; and RX; for keying). LoadSettings must run before Connect, which
''' opens the port with those settings. ComDataHandler, raised on the port's event thread, splits
''' incoming bytes at ';' into a ring of ten 16-byte frame slots, locked on that array. GetFrequency
''' and GetMode send a query, then drain the frames already queued through processCOM5Buffers,
''' ParseFrame and readBuffer5, which cache the last frequency and mode; GetBand maps that frequency
''' to a band name.
''' </summary>
Public Class RadioController5
    ''' <summary>
    ''' Ring indices into bytRecvBuffer: mintHead is the slot being written and mintTail the next
    ''' slot to read; both wrap from 9 back to 0.
    ''' </summary>
    Private mintHead As Integer
    Private mintTail As Integer
    ''' <summary>
    ''' Count of complete ';'-terminated frames waiting; when mintHead equals mintTail it tells a
    ''' full ring (count above 0) from an empty one (count 0).
    ''' </summary>
    Private mintCommandsReceived As Integer
    ''' <summary>
    ''' Write position inside the current head slot; reset to 0 after each ';' and held at 15 once
    ''' reached.
    ''' </summary>
    Private mintLast As Integer
    ' these variables are initialized by LoadSettings()

    Private mspMain As System.IO.Ports.SerialPort = New System.IO.Ports.SerialPort()
    ''' <summary>
    ''' Supplies the port parameters and, on every EnableControlLines and DisableControlLines call,
    ''' the PTT choices.
    ''' </summary>
    Private mobjIniFileData As RigSettings = New RigSettings()
    Private mstrCOMPort As String = ""
    Private mstrBaudRate As String = ""
    Private mstrDataBits As String = ""
    Private mstrStopBits As String = ""
    Private mstrParity As String = ""
    ' COM port control lines
    Private mbolDTR As Boolean = True
    Private mbolRTS As Boolean = True
    ''' <summary>
    ''' Ten zeros parse to 0, so GetBand reports "None" until a real frequency frame has been read.
    ''' </summary>
    Private mstrFrequencyResult As String = "0000000000"
    Private mstrModeMemoryResult As String = "None"
    ''' <summary>
    ''' Ten slots of sixteen bytes, indexed 0 to 9 and 0 to 15; the array is also the lock shared by
    ''' ComDataHandler and readBuffer5.
    ''' </summary>
    Private bytRecvBuffer(9, 15) As Byte

    Public Sub New()
        RaiseOnEveryByte(mspMain)
        ' The handler is attached once; Connect only reopens this same port object, so it stays
        ' attached across reconnects.
        AddHandler mspMain.DataReceived, New System.IO.Ports.SerialDataReceivedEventHandler(AddressOf ComDataHandler)
    End Sub

    ''' <summary>
    ''' Returns False, touching only the cached results, when the configured port is "None";
    ''' otherwise copies every setting and returns True.
    ''' </summary>
    Public Function LoadSettings() As Boolean
        ' this subroutine reads the serial port settings which are used to
        ' communicate with the radio. It should be invoked before Connect().
        Call processCOM5Buffers()
        ' Frames queued before this call were drained just above, so a reply received before
        ' reloading is not read back later as current.
        mstrFrequencyResult = "0000000000"
        mstrModeMemoryResult = "None"
        mobjIniFileData.ReloadSettings()
        If mobjIniFileData.GetComPort() <> "None" Then
            mstrCOMPort = mobjIniFileData.GetComPort()
            mstrBaudRate = mobjIniFileData.GetBaudRate()
            mstrDataBits = mobjIniFileData.GetDataBits()
            mstrStopBits = mobjIniFileData.GetStopBits()
            ' Stop bits "1" and "2" become the enum names "One" and "Two", the spellings Connect
            ' compares; any other value is kept as read.
            Select Case mobjIniFileData.GetStopBits()
                Case "1"
                    mstrStopBits = IO.Ports.StopBits.One.ToString
                Case "2"
                    mstrStopBits = IO.Ports.StopBits.Two.ToString
            End Select

            ' Parity values become enum names; a value not listed leaves mstrParity as it was
            ' before this call.
            Select Case mobjIniFileData.GetParity()
                Case "None"
                    mstrParity = IO.Ports.Parity.None.ToString
                Case "Even"
                    mstrParity = IO.Ports.Parity.Even.ToString
                Case "Mark"
                    mstrParity = IO.Ports.Parity.Mark.ToString
                Case "Odd"
                    mstrParity = IO.Ports.Parity.Odd.ToString
                Case "Space"
                    mstrParity = IO.Ports.Parity.Space.ToString

            End Select
            mbolDTR = mobjIniFileData.GetDtrHigh()
            mbolRTS = mobjIniFileData.GetRtsHigh()

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Any failure, such as an empty or non-numeric baud rate or data bits or a missing or busy
    ''' port, returns False with the port closed.
    ''' </summary>
    Public Function Connect() As Boolean
        ' open port with attributes taken from the settings.
        ' This subroutine should be called after LoadSettings()
        Try
            If mspMain.IsOpen Then
                ' PortName cannot be changed on an open port, so a reconnect closes it before
                ' applying the settings.
                mspMain.Close()
            End If
            mspMain.PortName = mstrCOMPort
            mspMain.BaudRate = Int32.Parse(mstrBaudRate)
            mspMain.DataBits = Int32.Parse(mstrDataBits)
            ' Matching is case-insensitive; a value that matches none leaves the port's current
            ' StopBits, which is One on a new port.
            If mstrStopBits.ToLower = "none" Then
                mspMain.StopBits = IO.Ports.StopBits.None
            ElseIf mstrStopBits.ToLower = "one" Then
                mspMain.StopBits = IO.Ports.StopBits.One
            ElseIf mstrStopBits.ToLower = "onepointfive" Then
                mspMain.StopBits = IO.Ports.StopBits.OnePointFive
            ElseIf mstrStopBits.ToLower = "two" Then
                mspMain.StopBits = IO.Ports.StopBits.Two
            End If

            If mstrParity.ToLower = "none" Then
                mspMain.Parity = IO.Ports.Parity.None
            ElseIf mstrParity.ToLower = "even" Then
                mspMain.Parity = IO.Ports.Parity.Even
            ElseIf mstrParity.ToLower = "odd" Then
                mspMain.Parity = IO.Ports.Parity.Odd
            ElseIf mstrParity.ToLower = "mark" Then
                mspMain.Parity = IO.Ports.Parity.Mark
            ElseIf mstrParity.ToLower = "space" Then
                mspMain.Parity = IO.Ports.Parity.Space
            End If
            ' DTR and RTS start at the levels from the settings; EnableControlLines and
            ' DisableControlLines change them afterwards.
            mspMain.DtrEnable = mbolDTR
            mspMain.RtsEnable = mbolRTS
            mspMain.Open()
            Return True
        Catch
            Return False
        End Try

    End Function

    Public Function Disconnect() As Boolean
        Try
            If mspMain.IsOpen Then
                mspMain.Close()
            End If
            Return True
        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sends FA; and then reads only frames already queued, since nothing waits after the write, so
    ''' a reply arriving later is picked up by a later call. Returns True if any frequency or mode
    ''' frame was consumed, so a queued mode reply alone also gives True; rsResult holds the cached
    ''' frequency in every case.
    ''' </summary>
    Public Function GetFrequency(ByRef rsResult As String) As Boolean
        ' Sends command to radio to read FA and looks for response.
        ' This should be done after the serial port is opened.
        Dim bolResult As Boolean = False
        ' Writing to a closed port throws, and nothing here catches it, so Connect must have
        ' succeeded first.
        Call ReadX()
        rsResult = mstrFrequencyResult

        If processCOM5Buffers() Then
            rsResult = mstrFrequencyResult
            bolResult = True
        Else
            bolResult = False
        End If
        Return bolResult
    End Function

    ''' <summary>
    ''' Same pattern as GetFrequency with MD;; True means some frequency or mode frame was consumed,
    ''' and rsResult is the cached mode.
    ''' </summary>
    Public Function GetMode(ByRef rsResult As String) As Boolean
        Dim bolResult As Boolean = False
        Call ReadD()
        rsResult = mstrModeMemoryResult


        If processCOM5Buffers() Then
            ' the response is not checked to be of the type "MD"
            rsResult = mstrModeMemoryResult
            bolResult = True
        Else
            bolResult = False
        End If
        Return bolResult
    End Function

    ''' <summary>
    ''' Uses only the cached frequency and sends nothing; for example "00014074000" has 11
    ''' characters, parses to 14074000 and falls in 14000000 to 14350000, giving "20m". Returns
    ''' False whenever the result is "None".
    ''' </summary>
    Public Function GetBand(ByRef rsResult As String) As Boolean
        rsResult = "None"
        ' A string of 12 or more characters is skipped, and a non-numeric one parses to 0, so both
        ' give "None".
        If mstrFrequencyResult <> "" And mstrFrequencyResult.Length < 12 Then
            Dim intFrequency As Int32 = 0
            Try
                intFrequency = Int32.Parse(mstrFrequencyResult)
            Catch
                intFrequency = 0
            End Try

            ' Ranges are inclusive and in Hz; a value between them, for example 5000000, gives
            ' "None".
            If intFrequency >= 1799999 AndAlso intFrequency <= 2000000 Then
                rsResult = "160m"
            ElseIf intFrequency >= 3500000 AndAlso intFrequency <= 4000000 Then
                rsResult = "80m"
            ElseIf intFrequency >= 7000000 AndAlso intFrequency <= 7300000 Then
                rsResult = "40m"

            ElseIf intFrequency >= 10100000 AndAlso intFrequency <= 10150000 Then
                rsResult = "30m"
            ElseIf intFrequency >= 14000000 AndAlso intFrequency <= 14350000 Then
                rsResult = "20m"
            ElseIf intFrequency >= 18068000 AndAlso intFrequency <= 18168000 Then
                rsResult = "17m"

            ElseIf intFrequency >= 21000000 AndAlso intFrequency <= 21450000 Then
                rsResult = "15m"
            ElseIf intFrequency >= 24890000 AndAlso intFrequency <= 24990000 Then
                rsResult = "12m"
            ElseIf intFrequency >= 28000000 AndAlso intFrequency <= 29700000 Then
                rsResult = "10m"
            ElseIf intFrequency >= 50000000 AndAlso intFrequency <= 54000000 Then
                rsResult = "6m"

            ElseIf intFrequency >= 144000000 AndAlso intFrequency <= 148000000 Then
                rsResult = "2m"
            ElseIf intFrequency >= 420000000 AndAlso intFrequency <= 450000000 Then
                rsResult = "70cm"
            End If
        End If
        If rsResult = "None" Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Always returns True; settings are read again on each call, so CAT, RTS and DTR keying can be
    ''' combined.
    ''' </summary>
    Public Function EnableControlLines() As Boolean
        ' key the radio by a CAT command and/or by a serial port control line,
        ' as chosen in the settings.
        If mobjIniFileData.GetPttCat() Then
            Call ReadTX()
        End If
        If mobjIniFileData.GetPttOnRts() Then
            mspMain.RtsEnable = True
        End If
        If mobjIniFileData.GetPttOnDtr() Then
            mspMain.DtrEnable = True
        End If
        Return True
    End Function

    ''' <summary>
    ''' Lowers RTS and DTR even if Connect raised them from the settings, so they stay low until the
    ''' next Connect.
    ''' </summary>
    Public Function DisableControlLines() As Boolean
        ' unkey the radio by a CAT command and/or by a serial port control line,
        ' as chosen in the settings.
        If mobjIniFileData.GetPttCat() Then
            Call ReadRX()
        End If
        If mobjIniFileData.GetPttOnRts() Then
            mspMain.RtsEnable = False
        End If
        If mobjIniFileData.GetPttOnDtr() Then
            mspMain.DtrEnable = False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Drains every queued frame: later frames overwrite earlier values and frames with other
    ''' prefixes are discarded; returns True if at least one frequency or mode frame was seen.
    ''' </summary>
    Private Function processCOM5Buffers() As Boolean
        ' process the commands received from the radio
        Dim strReturnPrefix As Char = ChrW(0)
        Dim strData As String = ""
        Dim bolContinue As Boolean = False
        Do While mintCommandsReceived > 0
            ' Reset on each pass because ParseFrame leaves the prefix unchanged for an
            ' unrecognised frame.
            strReturnPrefix = ChrW(0)
            If ParseFrame(strReturnPrefix, strData) Then
                If strReturnPrefix = "f"c Then
                    ' this is a frequency report from the radio
                    mstrFrequencyResult = strData
                    bolContinue = True
                ElseIf strReturnPrefix = "m"c Then
                    mstrModeMemoryResult = strData
                    bolContinue = True
                End If
            End If
        Loop
        Return bolContinue
    End Function

    ''' <summary>
    ''' Like ReadD, ReadTX and ReadRX, writes only the first three bytes of a larger array.
    ''' </summary>
    Private Sub ReadX()
        ' Send a command to the radio to read the contents of the Frequency A display
        ' FA;
        Dim bytTransmitData() As Byte = New Byte(206) {}
        bytTransmitData(0) = &H46S
        bytTransmitData(1) = &H41S
        bytTransmitData(2) = &H3BS
        mspMain.Write(bytTransmitData, 0, 3)
    End Sub

    Private Sub ReadD()
        ' read the mode
        ' MD;
        Dim bytTransmitData() As Byte = New Byte(206) {}
        bytTransmitData(0) = &H4DS
        bytTransmitData(1) = &H44S
        bytTransmitData(2) = &H3BS
        mspMain.Write(bytTransmitData, 0, 3)
    End Sub

    Private Sub ReadTX()
        ' set the radio into transmit mode
        ' TX;
        Dim bytTransmitData() As Byte = New Byte(206) {}
        bytTransmitData(0) = &H54S
        bytTransmitData(1) = &H58S
        bytTransmitData(2) = &H3BS
        mspMain.Write(bytTransmitData, 0, 3)
    End Sub


    Private Sub ReadRX()
        ' set the radio to receive mode.
        ' RX;
        Dim bytTransmitData() As Byte = New Byte(206) {}
        bytTransmitData(0) = &H52S
        bytTransmitData(1) = &H58S
        bytTransmitData(2) = &H3BS
        mspMain.Write(bytTransmitData, 0, 3)
    End Sub

    ''' <summary>
    ''' Example: "14074000" has 8 characters, so 11 - 8 = 3 leading '0's are added and
    ''' FA00014074000; goes out as 2 + 11 + 1 = 14 bytes. The frame is complete only when iString
    ''' has at most 11 characters, since exactly 14 bytes are written; an empty string sends eleven
    ''' zeros.
    ''' </summary>
    Public Sub SetFrequency(ByVal iString As String)
        ' update the frequency display on the radio
        Dim bytTransmitData(206) As Byte
        Dim bytCounter As Integer = 0

        bytTransmitData(bytCounter) = &H46S
        bytCounter += 1
        bytTransmitData(bytCounter) = &H41S
        bytCounter += 1


        For x As Int32 = 1 To 11 - iString.Length
            bytTransmitData(bytCounter) = &H30S
            bytCounter = bytCounter + 1
        Next x
        For x As Int32 = 0 To iString.Length - 1
            bytTransmitData(bytCounter) = AscW(iString.Substring(x, 1))
            bytCounter = bytCounter + 1
        Next x

        bytTransmitData(bytCounter) = &H3BS
        mspMain.Write(bytTransmitData, 0, 14)
    End Sub

    Public Sub SetMode(ByVal sMode As String)
        ' set the Mode display on the radio
        ' MD1-MD9 where 1=LSB, 2=USB, 3=CW,
        ' 4=FM, 5=AM, 6=DATA, 7=CW-R, 9=DATA-R
        '
        Dim bytTransmitData(206) As Byte
        Dim bytCounter As Integer = 0

        bytTransmitData(bytCounter) = &H4DS
        bytCounter += 1
        bytTransmitData(bytCounter) = &H44S
        bytCounter += 1


        ' The match is case-sensitive; any unlisted name, including "usb", sends '2', the USB code
        ' in the list above.
        Select Case sMode
            Case "LSB"
                bytTransmitData(bytCounter) = &H31S
            Case "USB"
                bytTransmitData(bytCounter) = &H32S
            Case "CW"
                bytTransmitData(bytCounter) = &H33S
            Case "FM"
                bytTransmitData(bytCounter) = &H34S
            Case "AM"
                bytTransmitData(bytCounter) = &H35S
            Case "DATA"
                bytTransmitData(bytCounter) = &H36S
            Case "CW-R"
                bytTransmitData(bytCounter) = &H37S
            Case "DATA-R"
                bytTransmitData(bytCounter) = &H39S
            Case Else
                bytTransmitData(bytCounter) = &H32S
        End Select

        bytCounter = bytCounter + 1

        bytTransmitData(bytCounter) = &H3BS
        ' Four bytes: M, D, the mode digit and ';'.
        mspMain.Write(bytTransmitData, 0, 4)
    End Sub

    ''' <summary>
    ''' Copies the tail frame into rbytData up to and including the ';' or the byte at index 15,
    ''' then advances mintTail and lowers the count; returns False when nothing is queued, and
    ''' rbytData must hold at least 16 bytes.
    ''' </summary>
    Private Function readBuffer5(ByRef rbytData() As Byte) As Boolean
        ' pop from buffer, 9 is end of buffer
        Dim intCounter As Integer = 0
        SyncLock bytRecvBuffer
        If mintCommandsReceived Then
            While bytRecvBuffer(mintTail, intCounter) <> &H3BS AndAlso intCounter < 15
                rbytData(intCounter) = bytRecvBuffer(mintTail, intCounter)
                intCounter += 1
            End While
            ' Copies the terminator, or the sixteenth byte when no ';' was found; later entries of
            ' rbytData keep their earlier contents.
            rbytData(intCounter) = bytRecvBuffer(mintTail, intCounter)
            mintCommandsReceived -= 1
            If mintTail < 9 Then
                mintTail += 1
            Else
                mintTail = 0
            End If
            Return True
        End If
        End SyncLock
        Return False
    End Function

    ''' <summary>
    ''' Also used by processCOM5Buffers; returns True whenever a frame was dequeued, even one that
    ''' is neither FA nor MD, leaving rchPrefix unchanged for such a frame.
    ''' </summary>
    Public Function ParseFrame(ByRef rchPrefix As Char, ByRef rsData As String) As Boolean
        Dim bytBuffer(15) As Byte
        Dim intCounter As Integer = 0
        rsData = ""

        If mintCommandsReceived > 0 Then
            readBuffer5(bytBuffer)

            If bytBuffer(0) = &H46S AndAlso bytBuffer(1) = &H41S Then
                ' These indicate that the command is a Frequency response
                intCounter = 2
                ' Example: FA00014074000; yields "00014074000"; reading stops at ';' or index 14,
                ' so at most 12 characters are returned.
                Do While bytBuffer(intCounter) <> &H3BS AndAlso intCounter < 14
                    rsData = rsData & ChrW(bytBuffer(intCounter))
                    intCounter += 1
                Loop
                rchPrefix = "f"c
            ElseIf bytBuffer(0) = &H4DS AndAlso bytBuffer(1) = &H44S Then
                ' command is a mode report
                rsData = "None"
                ' Digits map back to the names SetMode sends; any other digit leaves "None".
                If bytBuffer(2) = &H31S Then ' LSB
                    rsData = "LSB"
                ElseIf bytBuffer(2) = &H32S Then ' USB
                    rsData = "USB"
                ElseIf bytBuffer(2) = &H33S Then ' CW
                    rsData = "CW"
                ElseIf bytBuffer(2) = &H34S Then ' FM
                    rsData = "FM"
                ElseIf bytBuffer(2) = &H35S Then ' AM
                    rsData = "AM"
                ElseIf bytBuffer(2) = &H36S Then ' DATA
                    rsData = "DATA"
                ElseIf bytBuffer(2) = &H37S Then ' CW-R
                    rsData = "CW-R"
                ElseIf bytBuffer(2) = &H39S Then ' DATA-R
                    rsData = "DATA-R"
                End If

                rchPrefix = "m"c
            End If
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Runs on the port's event thread and reads all bytes available now; a frame split across
    ''' events continues in the same slot because mintLast is kept between calls.
    ''' </summary>
    Private Sub ComDataHandler(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        ' handle the Data Received Event
        Dim intNumberOfBytes As Int32 = mspMain.BytesToRead
        Dim bytData As Byte
        Dim bytBuffer(intNumberOfBytes - 1) As Byte
        mspMain.Read(bytBuffer, 0, intNumberOfBytes)

        SyncLock bytRecvBuffer
        For intCounter = 0 To intNumberOfBytes - 1
            bytData = bytBuffer(intCounter)
            ' Head equal to tail with frames waiting means every slot holds an unread frame, for
            ' example after ten frames arrive with no reads; bytes are dropped until readBuffer5
            ' frees a slot.
            If mintTail = mintHead AndAlso mintCommandsReceived > 0 Then
                ' the buffer is full; the byte is discarded
            Else
                bytRecvBuffer(mintHead, mintLast) = bytData
                ' Holding at 15 makes bytes past the sixteenth overwrite index 15, so the ';'
                ' still lands inside the slot.
                If mintLast < 15 Then
                    mintLast += 1
                End If
                If bytData = &H3BS Then ' a ";" is the end condition
                    mintLast = 0
                    ' The count rises only on ';', so readBuffer5 never sees a partial frame.
                    mintCommandsReceived += 1
                    If mintHead < 9 Then ' look for the end of the buffer, this is a circular buffer
                        mintHead += 1
                    Else
                        mintHead = 0
                    End If

                    ' Any bytes after the ';' in this read go on into the next slot.
                End If
            End If
        Next
        End SyncLock
    End Sub

End Class
