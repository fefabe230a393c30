''' <summary>
''' Drives a radio over a serial port with fixed five-byte binary commands, and collects its replies
''' in a ring of ten 16-byte slots. LoadSettings copies the port settings from RigSettings into
''' string fields, and OpenPort applies them, so LoadSettings must run first. The DataReceived
''' handler fills the ring on the port's event thread, while GetFrequency, GetMode and ReadResponse
''' drain it on the caller's thread; both sides take the shared blockUpdate lock. EnableLines and
''' DisableLines switch PTT and raise modeSelectFlag, so the next batch of received bytes is thrown
''' away and the ring restarts empty.
''' </summary>
Public NotInheritable Class SerialRigController
    ''' <summary>
    ''' Index of the ring slot being filled; it wraps from 9 back to 0.
    ''' </summary>
    Private ft450dReceiveWriteBufferPosition As Integer
    ''' <summary>
    ''' Number of bytes already written into the current slot, 0 to 15; reaching 16 completes the
    ''' slot.
    ''' </summary>
    Private ft450dReceiveWriteBufferCounter As Integer
    ''' <summary>
    ''' Index of the next complete slot to read; it wraps from 9 to 0 like the write position.
    ''' </summary>
    Private ft450dReceiveReadBufferPosition As Integer
    ''' <summary>
    ''' Count of complete slots not yet read; when the two positions are equal, a nonzero count
    ''' means the ring is full and zero means it is empty.
    ''' </summary>
    Private ft450dReceiveReadBufferCounter As Integer
    Private ft450dPort As New System.IO.Ports.SerialPort
    Private rigSettingsObject As New RigSettings
    Private ftdx3000DevicePortName As String = ""
    Private ftdx3000DeviceBaudRate As String = ""
    Private ftdx3000DeviceDataBits As String = ""
    Private ftdx3000StopBits As String = ""
    Private ftdx3000Parity As String = ""
    Private ftdx3000DTR As Boolean = True
    Private ftdx3000RTS As Boolean = True
    ''' <summary>
    ''' Last frequency in hertz as decimal text; the all-zero start value parses to 0, so GetBand
    ''' reports no band until a reply has been read.
    ''' </summary>
    Private ft450dFrequency As String = "0000000000"
    Private ft450dMode As String = "None"
    ''' <summary>
    ''' Ten slots of sixteen bytes; the first index is the slot and the second is the byte within
    ''' it.
    ''' </summary>
    Private ft450dReceiveByteBufferArray(9, 15) As Byte
    Public Sub New()
        ' The port is passed to RaiseOnEveryByte before the handler is attached; the handler reads
        ' whatever BytesToRead reports each time it fires, so it does not depend on how many bytes
        ' arrive per event.
        RaiseOnEveryByte(ft450dPort)
        AddHandler ft450dPort.DataReceived, AddressOf ft450dDataReceivedHandler
    End Sub
    '===FT450D===
    Private Shared modeSelectFlag As Boolean = False
    ''' <summary>
    ''' Shared, so this lock and modeSelectFlag are common to every instance; the receive handler,
    ''' the buffer read and both line switches take it.
    ''' </summary>
    Private Shared blockUpdate As New Object
    Public Function LoadSettings() As Boolean
        ' Consumes records still queued under the old settings before the cached frequency and
        ' mode are reset, so the next GetFrequency or GetMode does not pick them up.
        ft450dGetStatusUpdates()

        ft450dFrequency = "0000000000"
        ft450dMode = "None"
        rigSettingsObject.ReloadSettings()
        'check if correct device is present
        If rigSettingsObject.GetComPort() <> "None" Then
            ' Reached only when the configured port is not "None"; otherwise every field keeps its
            ' earlier value, a later OpenPort would reuse it, and the function returns False.
            ftdx3000DevicePortName = rigSettingsObject.GetComPort()
            ftdx3000DeviceBaudRate = rigSettingsObject.GetBaudRate()
            ftdx3000DeviceDataBits = rigSettingsObject.GetDataBits()
            ' The stop bits are stored as read, and then "1" or "2" is replaced by the enum name
            ' "One" or "Two"; any other text is kept and must match one of the lowercase names
            ' OpenPort checks, or the port keeps its current stop bits.
            ftdx3000StopBits = rigSettingsObject.GetStopBits()
            Select Case rigSettingsObject.GetStopBits()
                Case "1"
                    ftdx3000StopBits = System.IO.Ports.StopBits.One.ToString
                Case "2"
                    ftdx3000StopBits = System.IO.Ports.StopBits.Two.ToString
            End Select

            ' A parity value outside these five names leaves the field unchanged (initially
            ' empty), and OpenPort then leaves the port's parity as it is.
            Select Case rigSettingsObject.GetParity()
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

            ftdx3000DTR = rigSettingsObject.GetDtrHigh()
            ftdx3000RTS = rigSettingsObject.GetRtsHigh()

            Return True
        Else
            'device not present
            Return False
        End If
    End Function
    Public Function OpenPort() As Boolean
        Try
            ' Closing first lets OpenPort be called again after LoadSettings to apply changed
            ' settings to a port that is already open.
            If ft450dPort.IsOpen = True Then
                ft450dPort.Close()
            End If
            ft450dPort.PortName = ftdx3000DevicePortName
            ' A baud rate or data-bits string that is not an integer makes Integer.Parse throw;
            ' the Catch turns that, like a failed Open, into False.
            ft450dPort.BaudRate = Integer.Parse(ftdx3000DeviceBaudRate)
            ft450dPort.DataBits = Integer.Parse(ftdx3000DeviceDataBits)
            If ftdx3000StopBits.ToLower = "none" Then
                ft450dPort.StopBits = System.IO.Ports.StopBits.None
            ElseIf ftdx3000StopBits.ToLower = "one" Then
                ft450dPort.StopBits = System.IO.Ports.StopBits.One
            ElseIf ftdx3000StopBits.ToLower = "onepointfive" Then
                ft450dPort.StopBits = System.IO.Ports.StopBits.OnePointFive
            ElseIf ftdx3000StopBits.ToLower = "two" Then
                ft450dPort.StopBits = System.IO.Ports.StopBits.Two
            End If
            If ftdx3000Parity.ToLower = "none" Then
                ft450dPort.Parity = System.IO.Ports.Parity.None
            ElseIf ftdx3000Parity.ToLower = "even" Then
                ft450dPort.Parity = System.IO.Ports.Parity.Even
            ElseIf ftdx3000Parity.ToLower = "odd" Then
                ft450dPort.Parity = System.IO.Ports.Parity.Odd
            ElseIf ftdx3000Parity.ToLower = "mark" Then
                ft450dPort.Parity = System.IO.Ports.Parity.Mark
            ElseIf ftdx3000Parity.ToLower = "space" Then
                ft450dPort.Parity = System.IO.Ports.Parity.Space
            End If
            ' DTR and RTS start at the configured levels; EnableLines and DisableLines change them
            ' later when PTT is assigned to those lines.
            ft450dPort.DtrEnable = ftdx3000DTR
            ft450dPort.RtsEnable = ftdx3000RTS

            ft450dPort.Open()
            Return True
        Catch
            Return False
        End Try
    End Function
    Public Function ClosePort() As Boolean
        Try
            If ft450dPort.IsOpen = True Then
                ft450dPort.Close()
            End If
            Return True
        Catch
            Return False
        End Try
    End Function
    Public Function GetFrequency(ByRef frequency As String) As Boolean
        ' The request is written without waiting for its reply, so the drain that follows sees
        ' only records already in the ring, and the value returned may come from an earlier reply.
        ft450dGetSingleFrequencyMovement()

        ' The cached value is handed out first, so when no new record is read the caller still
        ' gets the last known frequency, together with False.
        frequency = ft450dFrequency
        If ft450dGetStatusUpdates() = True Then
            frequency = ft450dFrequency
            Return True
        Else
            Return False
        End If
    End Function
    Public Function GetMode(ByRef mode As String) As Boolean
        ft450dGetSingleModeMovement()

        ' As in GetFrequency, on False the mode still holds the last known value, "None" after
        ' LoadSettings.
        mode = ft450dMode
        If ft450dGetStatusUpdates() = True Then
            mode = ft450dMode
            Return True
        Else
            Return False
        End If
    End Function
    Public Function GetBand(ByRef band As String) As Boolean
        band = "None"
        ' Uses the cached frequency without querying the radio, so it reflects the last drain.
        ' Text of eleven or more characters is skipped, and text that is not an integer counts as
        ' 0; both give no band.
        If ft450dFrequency <> "" And ft450dFrequency.Length < 11 Then
            Dim tmpFreq As Integer = 0
            Try
                tmpFreq = Integer.Parse(ft450dFrequency)
            Catch
                tmpFreq = 0
            End Try
            ' Inclusive ranges in hertz; for example "14074000" parses to 14074000, which lies in
            ' 14000000..14350000 and yields "20m". A frequency between bands leaves "None" and
            ' returns False.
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
    ''' <summary>
    ''' Empties the ring by returning both positions and both counters to zero; bytes left in the
    ''' array are overwritten later.
    ''' </summary>
    Private Sub ft450dResetInternalCounters()
        ft450dReceiveWriteBufferPosition = 0
        ft450dReceiveWriteBufferCounter = 0
        ft450dReceiveReadBufferPosition = 0
        ft450dReceiveReadBufferCounter = 0
    End Sub
    Public Function EnableLines() As Boolean
        ' Held across the whole switch so the receive handler cannot store bytes between the
        ' discard and the counter reset below.
        SyncLock blockUpdate
            If rigSettingsObject.GetPttCat() = True Then
                ft450dTxOnCatMovement()
            End If
            If rigSettingsObject.GetPttOnRts() = True Then
                ft450dPort.RtsEnable = True
            End If
            If rigSettingsObject.GetPttOnDtr() = True Then
                ft450dPort.DtrEnable = True
            End If
            ' Bytes received around the switch are dropped from both the driver and the ring, and
            ' modeSelectFlag makes the next DataReceived event drop what arrives after this point
            ' too.
            ft450dPort.DiscardInBuffer()
            ft450dResetInternalCounters()
            modeSelectFlag = True
        End SyncLock

        Return True
    End Function
    ''' <summary>
    ''' Mirror of EnableLines: releases PTT by the same configured means and discards received data
    ''' the same way.
    ''' </summary>
    Public Function DisableLines() As Boolean
        SyncLock blockUpdate
            If rigSettingsObject.GetPttCat() = True Then
                ft450dTxOffCatMovement()
            End If
            If rigSettingsObject.GetPttOnRts() = True Then
                ft450dPort.RtsEnable = False
            End If
            If rigSettingsObject.GetPttOnDtr() = True Then
                ft450dPort.DtrEnable = False
            End If
            ft450dPort.DiscardInBuffer()
            ft450dResetInternalCounters()
            modeSelectFlag = True
        End SyncLock
        Return True
    End Function
    '===FT450D===GET UPDATE
    Private Function ft450dGetStatusUpdates() As Boolean
        ' Reads every complete record, so only the newest frequency and mode stay cached; returns
        ' True if at least one record was read.
        Dim receivedFrequency As String = ""
        Dim receivedMode As String = ""
        Dim returnValue As Boolean = False
        While ft450dReceiveReadBufferCounter > 0
            If ReadResponse(receivedFrequency, receivedMode) = True Then
                ft450dFrequency = receivedFrequency
                ft450dMode = receivedMode
                returnValue = True
            End If
        End While
        Return returnValue
    End Function
    '===FT450D===SINGLE MOVEMENT
    Private Sub ft450dGetSingleFrequencyMovement()
        ' Only the first five bytes are sent: four zero bytes and a final byte. The frequency and
        ' mode requests are identical, and ReadResponse takes both values from one record.
        Dim command(206) As Byte
        command(0) = &H0
        command(1) = &H0
        command(2) = &H0
        command(3) = &H0
        command(4) = &H10

        'transmit the command
        ft450dPort.Write(command, 0, 5)
    End Sub
    Private Sub ft450dGetSingleModeMovement()
        Dim command(206) As Byte
        command(0) = &H0
        command(1) = &H0
        command(2) = &H0
        command(3) = &H0
        command(4) = &H10

        'transmit the command
        ft450dPort.Write(command, 0, 5)
    End Sub
    '===FT450D===TX MOVEMENT
    Private Sub ft450dTxOnCatMovement()
        ' Differs from the TX-off command only in byte 3 (1 here, 0 there).
        Dim command(206) As Byte
        command(0) = &H0
        command(1) = &H0
        command(2) = &H0
        command(3) = &H1
        command(4) = &HF
        'transmit the command
        ft450dPort.Write(command, 0, 5)
    End Sub
    Private Sub ft450dTxOffCatMovement()
        Dim command(206) As Byte
        command(0) = &H0
        command(1) = &H0
        command(2) = &H0
        command(3) = &H0
        command(4) = &HF
        'transmit the command
        ft450dPort.Write(command, 0, 5)
    End Sub
    '===FT450D===SET FREQUENCY
    Public Sub SetFrequency(ByVal frequency As String)
        ' Packs the decimal digits two per byte, high digit in the upper nibble, least significant
        ' pair first, and drops the units digit. For 14074000: byte 0 = &H00, byte 1 = &H74, byte
        ' 2 = &H40, byte 3 = &H01. Text that is not an Integer makes Integer.Parse throw to the
        ' caller.
        Dim command(206) As Byte
        Dim freq As Integer
        freq = Integer.Parse(frequency)
        Dim tmpByte As Byte
        tmpByte = 0
        ' Each step takes one digit by integer division and subtracts it from freq, so the next
        ' division sees only the lower digits.
        tmpByte = freq \ 100000000
        command(3) = tmpByte * 16
        freq = freq - (tmpByte * 100000000)
        tmpByte = freq \ 10000000
        command(3) = command(3) + tmpByte
        freq = freq - (tmpByte * 10000000)
        tmpByte = freq \ 1000000
        command(2) = tmpByte * 16
        freq = freq - (tmpByte * 1000000)
        tmpByte = freq \ 100000
        command(2) = command(2) + tmpByte
        freq = freq - (tmpByte * 100000)
        tmpByte = freq \ 10000
        command(1) = tmpByte * 16
        freq = freq - (tmpByte * 10000)
        tmpByte = freq \ 1000
        command(1) = command(1) + tmpByte
        freq = freq - (tmpByte * 1000)
        tmpByte = freq \ 100
        command(0) = tmpByte * 16
        freq = freq - (tmpByte * 100)
        tmpByte = freq \ 10
        command(0) = command(0) + tmpByte
        freq = freq - (tmpByte * 10)
        command(4) = &HA
        'transmit the command
        ft450dPort.Write(command, 0, 5)
    End Sub
    '===FT450D===SET MODE
    Public Sub SetMode(ByVal mode As String)
        ' Bytes 0 to 2 stay zero and byte 3 carries the mode code; a mode with no Case leaves byte
        ' 3 at its default zero, the same as "LSB".
        Dim command(206) As Byte
        command(0) = &H0
        command(1) = &H0
        command(2) = &H0
        Select Case mode
            Case "LSB"
                command(3) = &H0
            Case "USB"
                command(3) = &H1
            Case "CW"
                command(3) = &H2
            Case "CWR"
                command(3) = &H3
            Case "AM"
                command(3) = &H4
            Case "DIG"
                command(3) = &H5
            Case "FM"
                command(3) = &H6
            Case "WFM"
                command(3) = &H7
        End Select
        command(4) = &HC
        'transmit the command
        ft450dPort.Write(command, 0, 5)
    End Sub
    '===FT450D===DEVICE RECEIVING - READ DISPLAY VALUES FROM DEVICE
    Private Function ft450dGetFromReceiveBuffer(ByRef returnBuffer() As Byte) As Boolean
        ' Taken so the positions and counters change together with respect to the receive handler,
        ' which updates them under the same lock.
        SyncLock blockUpdate
        If ft450dReceiveReadBufferCounter <> 0 Then
            ' The caller's buffer must hold at least 16 bytes; the whole slot is copied because
            ' records have a fixed length.
            For tmpBuff As Integer = 0 To 15
                returnBuffer(tmpBuff) = ft450dReceiveByteBufferArray(ft450dReceiveReadBufferPosition, tmpBuff)
            Next
            ft450dReceiveReadBufferCounter = ft450dReceiveReadBufferCounter - 1
            ' After a slot is consumed, the read position advances modulo 10.
            If ft450dReceiveReadBufferPosition < 9 Then
                ft450dReceiveReadBufferPosition = ft450dReceiveReadBufferPosition + 1
            Else
                ft450dReceiveReadBufferPosition = 0
            End If
            Return True
        End If
        End SyncLock
        Return False
    End Function
    ''' <summary>
    ''' Decodes the oldest record: bytes 1 to 4 form a big-endian count that is multiplied by 1.25
    ''' to give hertz, and the low nibble of byte 5 gives the mode. Returns False without touching
    ''' the outputs when the ring is empty.
    ''' </summary>
    Public Function ReadResponse(ByRef frequency As String, ByRef mode As String) As Boolean
        Dim tmpCatRequest(15) As Byte
        Dim divider As Double = 0

        If ft450dReceiveReadBufferCounter > 0 Then
            ft450dGetFromReceiveBuffer(tmpCatRequest)
            'execute message
            divider = tmpCatRequest(1) * 16777216
            divider = divider + (tmpCatRequest(2) * 65536)
            divider = divider + (tmpCatRequest(3) * 256)
            divider = divider + tmpCatRequest(4)
            divider = divider * 1.25
            frequency = CInt(Fix(divider)).ToString
            ' A low-nibble value with no entry, such as 5 or 7, leaves the mode as "None".
            mode = "None"
            If (tmpCatRequest(5) And &HF) = &H0 Then
                mode = "LSB"
            ElseIf (tmpCatRequest(5) And &HF) = &H1 Then
                mode = "USB"
            ElseIf (tmpCatRequest(5) And &HF) = &H2 Then
                mode = "CW"
            ElseIf (tmpCatRequest(5) And &HF) = &H3 Then
                mode = "CWR"
            ElseIf (tmpCatRequest(5) And &HF) = &H4 Then
                mode = "AM"
            ElseIf (tmpCatRequest(5) And &HF) = &H6 Then
                mode = "DIG"
            ElseIf (tmpCatRequest(5) And &HF) = &H8 Then
                mode = "FM"
            ElseIf (tmpCatRequest(5) And &HF) = &H9 Then
                mode = "WFM"
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Runs on the port's event thread and is the only writer into the ring, apart from the resets.
    ''' </summary>
    Private Sub ft450dDataReceivedHandler(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        SyncLock blockUpdate
            ' When a line switch has raised the flag, this event's data is discarded instead of
            ' stored.
            If modeSelectFlag = False Then
                Dim bytesToRead As Integer = ft450dPort.BytesToRead
                ' BytesToRead is sampled once; bytes arriving after this are picked up by a later
                ' event.
                Dim tmpByteArray(bytesToRead - 1) As Byte
                ft450dPort.Read(tmpByteArray, 0, bytesToRead)
                For bytePosition As Integer = 0 To bytesToRead - 1
                    Dim tmpByte As Byte = tmpByteArray(bytePosition)
                    ' Equal positions with unread slots means all ten slots are full; incoming
                    ' bytes are then dropped one at a time until a reader frees a slot.
                    If ft450dReceiveWriteBufferPosition = ft450dReceiveReadBufferPosition And ft450dReceiveReadBufferCounter > 0 Then
                        'the buffer is full, discard new bytes
                    Else
                        ft450dReceiveByteBufferArray(ft450dReceiveWriteBufferPosition, ft450dReceiveWriteBufferCounter) = tmpByte
                        ft450dReceiveWriteBufferCounter = ft450dReceiveWriteBufferCounter + 1
                        ' A slot is complete after exactly 16 bytes, with no delimiter checked, so
                        ' record boundaries follow byte counts taken from the last reset.
                        If ft450dReceiveWriteBufferCounter = 16 Then
                            ft450dReceiveWriteBufferCounter = 0
                            ft450dReceiveReadBufferCounter = ft450dReceiveReadBufferCounter + 1
                            If ft450dReceiveWriteBufferPosition < 9 Then
                                ft450dReceiveWriteBufferPosition = ft450dReceiveWriteBufferPosition + 1
                            Else
                                ft450dReceiveWriteBufferPosition = 0
                            End If
                        End If
                    End If
                Next
            Else
                'abort processing of the current data after a transmit switch
                ft450dResetInternalCounters()
                ' The flag is cleared here, so only one event is dropped after each switch.
                ft450dPort.DiscardInBuffer()
                modeSelectFlag = False
            End If
        End SyncLock
    End Sub
End Class
