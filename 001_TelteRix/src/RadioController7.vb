''' <summary>
''' Drives the radio over one serial port. Bytes arrive on the port's event thread and are stored as
''' fixed 19-byte rows in a ring of 10 rows. The caller's thread then parses those rows into
''' frequency and mode.
''' </summary>
Public NotInheritable Class RadioController7
    Private mySerialPort As New System.IO.Ports.SerialPort
    Private myRCS As New RigSettings
    Private strPortName As String = ""
    Private strBaudrate As String = ""
    Private strDatabits As String = ""
    Private strStopbits As String = ""
    Private strParity As String = ""
    Private blnDTR As Boolean = True
    Private blnRTS As Boolean = True
    Private strFrequencyHz As String = "0000000000"
    Private strMode As String = "None"
    ''' <summary>
    ''' Ten rows of 19 bytes each, used as a ring. Each completed row counts as one frame.
    ''' dataSetCount is the number of completed rows not yet read.
    ''' </summary>
    Private bytReceivedData(9, 18) As Byte
    Private bytCurrentWriteRow As Integer
    Private bytCurrentWriteCol As Integer
    Private bytCurrentReadRow As Integer
    Private dataSetCount As Integer
    Public Sub New()

        ' A threshold of 1 raises DataReceived on every byte, so one frame may span several
        ' events. A partly filled row carries over through bytCurrentWriteCol.
        RaiseOnEveryByte(mySerialPort)
        ' Add handler so we can check for incoming data!
        AddHandler mySerialPort.DataReceived, AddressOf ComSerialPort_DataReceived

    End Sub
    ''' <summary>
    ''' Shared by every instance. Start/StopTransmit set this flag so that the next DataReceived
    ''' event throws away what is waiting instead of storing it.
    ''' </summary>
    Private Shared ResetCatPort As Boolean = False
    Private Shared ReadOnly ComSynchronizer As New Object
    ''' <summary>
    ''' Returns True only when the settings name a present port. With "None", the port fields keep
    ''' their previous values. The ring is drained first so leftover frames are consumed, and the
    ''' reset below then discards their values.
    ''' </summary>
    Public Function LoadSettings() As Boolean
        ' Open Settings File and read Com Port config info
        ' Format is: Comport, baudrate, databits, stopbits, parity
        Dim Reconfigured As Boolean = False
        'flush any pending readings
        TakeMeasurement()
        'reset frequency and mode
        strFrequencyHz = "0000000000"
        strMode = "None"
        'Reload the settings from the settings file
        myRCS.ReloadSettings()
        'If a comport is selected in settings then read com port values from the settings
        If myRCS.GetComPort <> "None" Then
            strPortName = myRCS.GetComPort
            strBaudrate = myRCS.GetBaudRate
            strDatabits = myRCS.GetDataBits
            ' The raw text is kept unless it is "1" or "2", which become the enum names "One" and
            ' "Two" that OpenPort matches. Other text passes through unchanged.
            strStopbits = myRCS.GetStopBits
            Select Case myRCS.GetStopBits
                Case Is = "1"
                    strStopbits = System.IO.Ports.StopBits.One.ToString
                Case Is = "2"
                    strStopbits = System.IO.Ports.StopBits.Two.ToString
            End Select
            ' Unmatched parity text leaves strParity at its previous value, which is empty before
            ' the first load.
            Select Case myRCS.GetParity
                Case Is = "None"
                    strParity = System.IO.Ports.Parity.None.ToString
                Case Is = "Even"
                    strParity = System.IO.Ports.Parity.Even.ToString
                Case Is = "Mark"
                    strParity = System.IO.Ports.Parity.Mark.ToString
                Case Is = "Odd"
                    strParity = System.IO.Ports.Parity.Odd.ToString
                Case Is = "Space"
                    strParity = System.IO.Ports.Parity.Space.ToString
            End Select
            blnDTR = myRCS.GetDtrHigh
            blnRTS = myRCS.GetRtsHigh
            Reconfigured = True
        End If
        Return Reconfigured
    End Function
    ''' <summary>
    ''' Any exception returns False: an unknown port name, non-numeric baud or data bits, or a port
    ''' in use. Stop-bit or parity text that matches no branch leaves the port's current setting in
    ''' place.
    ''' </summary>
    Public Function OpenPort() As Boolean
        Try
            ' The port is closed first so every setting below is applied before the reopen.
            If mySerialPort.IsOpen Then mySerialPort.Close()
            mySerialPort.PortName = strPortName
            mySerialPort.BaudRate = Integer.Parse(strBaudrate)
            mySerialPort.DataBits = Integer.Parse(strDatabits)
            If strStopbits.ToLower = "none" Then
                mySerialPort.StopBits = System.IO.Ports.StopBits.None
            ElseIf strStopbits.ToLower = "one" Then
                mySerialPort.StopBits = System.IO.Ports.StopBits.One
            ElseIf strStopbits.ToLower = "onepointfive" Then
                mySerialPort.StopBits = System.IO.Ports.StopBits.OnePointFive
            ElseIf strStopbits.ToLower = "two" Then
                mySerialPort.StopBits = System.IO.Ports.StopBits.Two
            End If
            If strParity.ToLower = "none" Then
                mySerialPort.Parity = System.IO.Ports.Parity.None
            ElseIf strParity.ToLower = "even" Then
                mySerialPort.Parity = System.IO.Ports.Parity.Even
            ElseIf strParity.ToLower = "odd" Then
                mySerialPort.Parity = System.IO.Ports.Parity.Odd
            ElseIf strParity.ToLower = "mark" Then
                mySerialPort.Parity = System.IO.Ports.Parity.Mark
            ElseIf strParity.ToLower = "space" Then
                mySerialPort.Parity = System.IO.Ports.Parity.Space
            End If
            mySerialPort.DtrEnable = blnDTR
            mySerialPort.RtsEnable = blnRTS
            mySerialPort.Open()
            Return True
        Catch ex As Exception
            Return False

        End Try
    End Function
    Public Function ClosePort() As Boolean
        Try
            If mySerialPort.IsOpen Then mySerialPort.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' TakeMeasurement does not wait for the reply. Only frames already stored are seen; with none,
    ''' the previous frequency is returned. The result is always True.
    ''' </summary>
    Public Function GetFrequency(ByRef myFrequencyHz As String) As Boolean
        'Ask for current frequency 
        GetCurrentFrequency()
        'Take a reading
        TakeMeasurement()
        'load variables from Measurement routine
        myFrequencyHz = strFrequencyHz
        Return True
    End Function
    ''' <summary>
    ''' Frequency and mode come from the same parsed frame, so this returns whatever the latest
    ''' stored frame held. The result is always True.
    ''' </summary>
    Public Function GetMode(ByRef myMode As String) As Boolean
        'Ask for current mode setting
        GetCurrentMode()
        'Take a reading
        TakeMeasurement()
        'load variables from Measurement routine
        myMode = strMode
        Return True
    End Function
    ''' <summary>
    ''' Uses the last stored frequency and does not query the radio. A 10-digit string above the
    ''' Integer range fails to parse and gives "None". Bounds are inclusive, in Hz; for example
    ''' "14074000" gives "20m". Returns False when no band matches.
    ''' </summary>
    Public Function GetBand(ByRef myBand As String) As Boolean
        myBand = "None"
        If (strFrequencyHz <> "") And (strFrequencyHz.Length < 11) Then
            Dim myIntFrequency As Integer = 0
            Try
                myIntFrequency = Integer.Parse(strFrequencyHz)
            Catch
                myIntFrequency = 0
            End Try
            If (myIntFrequency >= 1799999) And (myIntFrequency <= 2000000) Then
                myBand = "160m"
            ElseIf (myIntFrequency >= 3500000) And (myIntFrequency <= 4000000) Then
                myBand = "80m"
            ElseIf (myIntFrequency >= 7000000) And (myIntFrequency <= 7300000) Then
                myBand = "40m"
            ElseIf (myIntFrequency >= 10100000) And (myIntFrequency <= 10150000) Then
                myBand = "30m"
            ElseIf (myIntFrequency >= 14000000) And (myIntFrequency <= 14350000) Then
                myBand = "20m"
            ElseIf (myIntFrequency >= 18068000) And (myIntFrequency <= 18168000) Then
                myBand = "17m"
            ElseIf (myIntFrequency >= 21000000) And (myIntFrequency <= 21450000) Then
                myBand = "15m"
            ElseIf (myIntFrequency >= 24890000) And (myIntFrequency <= 24990000) Then
                myBand = "12m"
            ElseIf (myIntFrequency >= 28000000) And (myIntFrequency <= 29700000) Then
                myBand = "10m"
            ElseIf (myIntFrequency >= 50000000) And (myIntFrequency <= 54000000) Then
                myBand = "6m"
            ElseIf (myIntFrequency >= 144000000) And (myIntFrequency <= 148000000) Then
                myBand = "2m"
            ElseIf (myIntFrequency >= 420000000) And (myIntFrequency <= 450000000) Then
                myBand = "70cm"
            End If

        End If
        If myBand = "None" Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Drains every queued row. Only the last parsed frame survives in strFrequencyHz and strMode.
    ''' With an empty ring, it returns False and both fields are unchanged.
    ''' </summary>
    Private Function TakeMeasurement() As Boolean
        ' Take a measurement and store it locally - Do this by putting all the measurement data
        ' From the buffer into the local structure.
        Dim strBand As String = "" ' Get the Band, if any, of the forthcoming measurement reading
        Dim strReadMode As String = ""
        Dim blnFoundMeasurement As Boolean = False
        While dataSetCount > 0
            ' Keep going while there are measurements to read
            If TryParseFrame(strBand, strReadMode) Then
                ' If measurement was read
                strFrequencyHz = strBand
                strMode = strReadMode
                blnFoundMeasurement = True ' True if measurement found/parsed and loaded
            End If
        End While
        Return blnFoundMeasurement

    End Function
    ''' <summary>
    ''' Every command here is five bytes with the command byte last. The array is larger, but only
    ''' bytes 0 to 4 are sent.
    ''' </summary>
    Private Sub GetCurrentFrequency()
        Dim bytSendData(206) As Byte
        bytSendData(0) = 0
        bytSendData(1) = 0
        bytSendData(2) = 0
        bytSendData(3) = &H2
        bytSendData(4) = &H10
        mySerialPort.Write(bytSendData, 0, 5)
    End Sub
    Private Sub GetCurrentMode()
        Dim bytSendData(206) As Byte
        bytSendData(0) = 0
        bytSendData(1) = 0
        bytSendData(2) = 0
        bytSendData(3) = &H2
        bytSendData(4) = &H10
        mySerialPort.Write(bytSendData, 0, 5)
    End Sub
    ''' <summary>
    ''' Packs the frequency as BCD, one decimal digit per nibble, with the lowest digit pair in byte
    ''' 0. The 1 Hz digit is dropped. Example: 14,074,000 gives bytes 00 74 40 01, then 0A. Only 0
    ''' to 999,999,999 Hz fit the eight digits.
    ''' </summary>
    Public Sub SetFrequency(ByVal strNewFrequency As String)
        Dim bytSendData(206) As Byte
        Dim intFrequencyHz As Integer = Integer.Parse(strNewFrequency)
        Dim bytDigitPair As Byte = 0

        ' Each step takes one decimal digit and subtracts its value. The first digit of each pair
        ' goes in the high nibble (times 16), and the second is added as the low nibble.
        bytDigitPair = CType((intFrequencyHz \ 100000000), Byte)
        bytSendData(3) = CType(bytDigitPair * 16, Byte)
        intFrequencyHz = intFrequencyHz - (bytDigitPair * 100000000)
        bytDigitPair = CType((intFrequencyHz \ 10000000), Byte)
        bytSendData(3) = CType(bytSendData(3) + bytDigitPair, Byte)
        intFrequencyHz = intFrequencyHz - (bytDigitPair * 10000000)
        bytDigitPair = CType((intFrequencyHz \ 1000000), Byte)
        bytSendData(2) = CType(bytDigitPair * 16, Byte)
        intFrequencyHz = intFrequencyHz - (bytDigitPair * 1000000)
        bytDigitPair = CType((intFrequencyHz \ 100000), Byte)
        bytSendData(2) = CType(bytSendData(2) + bytDigitPair, Byte)
        intFrequencyHz = intFrequencyHz - (bytDigitPair * 100000)
        bytDigitPair = CType((intFrequencyHz \ 10000), Byte)
        bytSendData(1) = CType(bytDigitPair * 16, Byte)
        intFrequencyHz = intFrequencyHz - (bytDigitPair * 10000)
        bytDigitPair = CType((intFrequencyHz \ 1000), Byte)
        bytSendData(1) = CType(bytSendData(1) + bytDigitPair, Byte)
        intFrequencyHz = intFrequencyHz - (bytDigitPair * 1000)
        bytDigitPair = CType((intFrequencyHz \ 100), Byte)
        bytSendData(0) = CType(bytDigitPair * 16, Byte)
        intFrequencyHz = intFrequencyHz - (bytDigitPair * 100)
        bytDigitPair = CType((intFrequencyHz \ 10), Byte)
        bytSendData(0) = CType(bytSendData(0) + bytDigitPair, Byte)
        ' What remains here is the 1 Hz digit, which is not sent.
        intFrequencyHz = intFrequencyHz - (bytDigitPair * 10)

        bytSendData(4) = &HA ' set frequency
        mySerialPort.Write(bytSendData, 0, 5)
    End Sub
    ''' <summary>
    ''' The mode code goes in byte 0. A name not listed leaves byte 0 at 0, the same code as "LSB".
    ''' The codes sent here and those decoded in TryParseFrame are separate tables.
    ''' </summary>
    Public Sub SetMode(ByVal strNewMode As String)
        Dim bytSendData(206) As Byte
        bytSendData(1) = &H0
        bytSendData(2) = &H0
        bytSendData(3) = &H0
        Select Case strNewMode
            Case Is = "LSB"
                bytSendData(0) = &H0
            Case Is = "USB"
                bytSendData(0) = &H1

            Case Is = "CW-W"
                bytSendData(0) = &H2
            Case Is = "CW-N"
                bytSendData(0) = &H3
            Case Is = "AM-W"
                bytSendData(0) = &H4
            Case Is = "AM-N"
                bytSendData(0) = &H5
            Case Is = "FM"
                bytSendData(0) = &H6

        End Select
        bytSendData(4) = &HC ' set mode
        mySerialPort.Write(bytSendData, 0, 5)
    End Sub
    ''' <summary>
    ''' Only the indices are reset. The old bytes stay in the array but cannot be reached while
    ''' dataSetCount is 0. Callers hold ComSynchronizer.
    ''' </summary>
    Private Sub ClearReadBuffers()
        bytCurrentWriteRow = 0
        bytCurrentWriteCol = 0
        bytCurrentReadRow = 0
        dataSetCount = 0

    End Sub
    ''' <summary>
    ''' Keys through every method that is enabled; CAT, RTS and DTR may all be active at once. It
    ''' then drops input held by the driver and the ring, and flags the next DataReceived event to
    ''' drop its bytes too. Always returns True.
    ''' </summary>
    Public Function StartTransmit() As Boolean
        SyncLock (ComSynchronizer)
            If myRCS.GetPttCat Then
                SetPTTCat()
            End If
            If myRCS.GetPttOnRts Then
                mySerialPort.RtsEnable = True
            End If
            If myRCS.GetPttOnDtr Then
                mySerialPort.DtrEnable = True
            End If
            mySerialPort.DiscardInBuffer()
            ClearReadBuffers()
            ResetCatPort = True
        End SyncLock
        Return True
    End Function
    ''' <summary>
    ''' Mirror of StartTransmit. Lines that were lowered stay low rather than returning to the
    ''' GetRtsHigh/GetDtrHigh level applied in OpenPort.
    ''' </summary>
    Public Function StopTransmit() As Boolean
        SyncLock (ComSynchronizer)
            If myRCS.GetPttCat Then
                SetPTTuncat()
            End If
            If myRCS.GetPttOnRts Then
                mySerialPort.RtsEnable = False
            End If
            If myRCS.GetPttOnDtr Then
                mySerialPort.DtrEnable = False
            End If
            mySerialPort.DiscardInBuffer()
            ClearReadBuffers()
            ResetCatPort = True
        End SyncLock
        Return True
    End Function
    ''' <summary>
    ''' Byte 3 is 1 for on here and 0 for off in SetPTTuncat. The command byte is the same for both.
    ''' </summary>
    Private Sub SetPTTCat()
        ' Turn the PTT on through cat control.
        Dim bytSendData(206) As Byte
        bytSendData(0) = 0
        bytSendData(1) = 0
        bytSendData(2) = 0
        bytSendData(3) = &H1
        bytSendData(4) = &HF 'PTT
        mySerialPort.Write(bytSendData, 0, 5)
    End Sub
    Private Sub SetPTTuncat()
        ' Turn the PTT off through cat control.
        Dim bytSendData(206) As Byte
        bytSendData(0) = 0
        bytSendData(1) = 0
        bytSendData(2) = 0
        bytSendData(3) = &H0
        bytSendData(4) = &HF 'PTT
        mySerialPort.Write(bytSendData, 0, 5)
    End Sub


    ''' <summary>
    ''' The caller must pass an array of at least 19 bytes. The read index wraps from 9 back to 0.
    ''' </summary>
    Private Function ReadDataRow(ByRef bytDataRow() As Byte) As Boolean
        ' Non threaded datarow reader - psuedo private, module level function only!!!!
        ' Take data from the current read row and issue it to the caller
        ' Increment the current row rotating forward (end rolls to start)
        ' decrement the row count
        SyncLock (ComSynchronizer)
            If dataSetCount = 0 Then
                Return False ' Make sure there is at least one data row to use before continueing
            End If
            For loopCols As Integer = 0 To 18
                bytDataRow(loopCols) = bytReceivedData(bytCurrentReadRow, loopCols)
            Next
            dataSetCount -= 1
            If bytCurrentReadRow < 9 Then
                bytCurrentReadRow += 1
            Else
                bytCurrentReadRow = 0
            End If
        End SyncLock
        Return True
    End Function
    ''' <summary>
    ''' Consumes one row. Row bytes 2, 3 and 4 are read as a binary number, most significant first,
    ''' and multiplied by 10. This is binary, not the BCD used by SetFrequency. Example: 15 79 A8
    ''' hex is 1,407,400, which gives "14074000".
    ''' </summary>
    Public Function TryParseFrame(ByRef strband As String, ByRef strMode As String) As Boolean
        Dim bytDataRow(18) As Byte
        Dim blnFoundData As Boolean = False
        Dim longFrequencyX10 As Long = 0


        If dataSetCount > 0 Then
            ReadDataRow(bytDataRow)


            ' Convert the data from the data row into the Measurement Structure.

            Dim bytCalc(7) As Byte
            Dim bytloop As Integer
            For bytloop = 3 To 7
                bytCalc(bytloop) = 0
            Next
            bytCalc(2) = bytDataRow(2)
            bytCalc(1) = bytDataRow(3)
            bytCalc(0) = bytDataRow(4)
            longFrequencyX10 = (BitConverter.ToInt64(bytCalc, 0)) * 10

            strband = longFrequencyX10.ToString

            'Mode is stored in cell 7.
            strMode = "None"
            ' A mode code outside 0 to 4 leaves "None". The result is True whenever a row was
            ' taken.
            Dim test As Integer = bytDataRow(7)
            Select Case test
                Case Is = &H0
                    strMode = "LSB"
                Case Is = &H1
                    strMode = "USB"
                Case Is = &H2
                    strMode = "CW"
                Case Is = &H3
                    strMode = "AM"
                Case Is = &H4
                    strMode = "FM"

            End Select
            blnFoundData = True

        End If
        Return blnFoundData
    End Function
#Region "Comm Port Management"
    ''' <summary>
    ''' Runs on the serial port's event thread, under the same lock as Start/StopTransmit. When the
    ''' reset flag is set, this one event discards everything pending and clears the flag.
    ''' </summary>
    Private Sub ComSerialPort_DataReceived(ByVal sender As Object, ByVal DataReceivedEventArgs As System.IO.Ports.SerialDataReceivedEventArgs)
        ' Received data from current comport.
        ' This is a thread called from the comport.
        ' To eliminate threading issues, we use a table to store 
        ' incomming data and allow the main measurement loop to pick it up
        ' on its own thread.  This keeps multiple threads from trashing the same data.
        ' We code the locks using Sync-lock statements to stop 
        ' interactions with our current-write-row, etc.
        Dim CurrentQty As Integer ' number of bytes waiting at the port
        Dim CurrentPortByte As Byte ' current byte as it comes in from the port
        Dim CurrentItem As Integer ' loop index to index thru incomming bytes.

        SyncLock (ComSynchronizer)
            If ResetCatPort = True Then
                'ignore incoming data after a reset
                ClearReadBuffers()
                mySerialPort.DiscardInBuffer()
                ResetCatPort = False
            Else
                CurrentQty = mySerialPort.BytesToRead
                ' With zero bytes waiting, the array is empty and the loop does not run.
                Dim comBuffer As Byte() = New Byte(CurrentQty - 1) {}
                mySerialPort.Read(comBuffer, 0, CurrentQty)

                For CurrentItem = 0 To CurrentQty - 1
                    CurrentPortByte = comBuffer(CurrentItem)
                    ' Load the byte into the current receive row - increment the data set count!
                    'But if we are writing to the same row as we are reading, then don't write
                    'as  it is a protected row being read currently from main thread.
                    If (bytCurrentWriteRow <> bytCurrentReadRow) OrElse (dataSetCount <= 0) Then

                        bytReceivedData(bytCurrentWriteRow, bytCurrentWriteCol) = CurrentPortByte
                        bytCurrentWriteCol += 1
                        If bytCurrentWriteCol = 19 Then
                            ' Completed a row, reset col and advance row!
                            bytCurrentWriteCol = 0
                            dataSetCount += 1
                            If bytCurrentWriteRow < 9 Then
                                bytCurrentWriteRow += 1
                            Else
                                bytCurrentWriteRow = 0
                            End If
                            ' Any bytes after the completed row in this read go into the next
                            ' row.
                        End If
                    End If
                Next
            End If
        End SyncLock
        ' This ends the thread
    End Sub
#End Region
End Class
