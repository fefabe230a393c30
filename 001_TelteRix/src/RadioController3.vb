Imports System.IO.Ports

Public NotInheritable Class RadioController3
    ''' <summary>
    ''' Per-instance port; its DataReceived event feeds the ring buffer, and every command write
    ''' goes out through it.
    ''' </summary>
    Private m_rit As SerialPort = New SerialPort
    ''' <summary>
    ''' Holds the settings that LoadSettings copies into the string wrappers below, and that
    ''' EnableLines and DisableLines read for the PTT options.
    ''' </summary>
    Private m_ritOptions As RigSettings = New RigSettings
    Private m_portName As String = ""
    Private m_baudRate As String = ""
    Private m_dataBits As String = ""
    Private m_stopBits As String = ""
    Private m_parityBits As String = ""
    Private m_DTRon As Boolean = True
    Private m_RTSon As Boolean = True
    ''' <summary>
    ''' Last decoded frequency and mode. GetFrequency, GetMode and GetBand read these cached values,
    ''' and RadioRespond overwrites them. "0000000000" parses to 0, so GetBand reports "None" until
    ''' a real frame has been decoded.
    ''' </summary>
    Private msgRitFrequencyArray As String = "0000000000"
    Private msgRitModeArray As String = "None"

    ''' <summary>
    ''' Ring-buffer cursors. The write index is the row being filled and the line index is the byte
    ''' position within that row. The read index is the next complete row to decode, and arriCount
    ''' is the number of complete rows waiting. Both row indices wrap from 9 back to 0.
    ''' </summary>
    Private ritFreqWriteIndex As Integer
    Private ritLineIndex As Integer
    Private ritFreqReadIndex As Integer
    Private arriCount As Integer
    ''' <summary>
    ''' Ten rows of 28 bytes each. A row counts as a frame once all 28 bytes have arrived.
    ''' </summary>
    Private arriBuffer(9, 27) As Byte

    ''' <summary>
    ''' Shared by every instance, unlike the buffers. When True, the next DataReceived event
    ''' discards its input instead of storing it, and then clears the flag.
    ''' </summary>
    Private Shared hasInitialized As Boolean = False
    ''' <summary>
    ''' One lock shared by all instances. It guards the ring-buffer state between the serial event
    ''' thread and the callers of RadioRespond, EnableLines and DisableLines.
    ''' </summary>
    Private Shared theSerialLockObject As Object = New Object

    Public Sub New()
        ' Set Threshold and Create EventHandler 
        RaiseOnEveryByte(m_rit)
        AddHandler m_rit.DataReceived, AddressOf RitDataHandler
    End Sub
    ''' <summary>
    ''' RadioRespond runs first so any queued frames are consumed. The cached frequency and mode are
    ''' then reset, so frames that arrived before reloading cannot show up later. Returns False, and
    ''' leaves the previous wrapper values, when the configured port is "None".
    ''' </summary>
    Public Function LoadSettings() As Boolean
        RadioRespond()
        msgRitFrequencyArray = "0000000000"
        msgRitModeArray = "None"
        ' Read Rit Options File 
        m_ritOptions.ReloadSettings()
        If Not m_ritOptions.GetComPort() = "None" Then
            ' Copy to Wrappers 
            m_portName = m_ritOptions.GetComPort()
            m_baudRate = m_ritOptions.GetBaudRate()
            m_dataBits = m_ritOptions.GetDataBits()
            m_stopBits = m_ritOptions.GetStopBits()
            ' Stop bits are stored as enum names because OpenPort matches on names. For example,
            ' "1" becomes "One", which OpenPort lowercases to "one". Any other setting text is
            ' kept as read, so a value such as "OnePointFive" still matches.
            Select Case m_ritOptions.GetStopBits()
                Case "1"
                    m_stopBits = StopBits.One.ToString
                Case "2"
                    m_stopBits = StopBits.Two.ToString
            End Select
            ' Parity values outside these five names leave m_parityBits unchanged, so OpenPort
            ' then keeps whatever Parity the port already has.
            Select Case m_ritOptions.GetParity()
                Case "None"
                    m_parityBits = Parity.None.ToString
                Case "Even"
                    m_parityBits = Parity.Even.ToString
                Case "Mark"
                    m_parityBits = Parity.Mark.ToString
                Case "Odd"
                    m_parityBits = Parity.Odd.ToString
                Case "Space"
                    m_parityBits = Parity.Space.ToString
            End Select
            m_DTRon = m_ritOptions.GetDtrHigh()
            m_RTSon = m_ritOptions.GetRtsHigh()
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Any exception, including Integer.Parse on an empty baud rate or data-bits string (for
    ''' example before LoadSettings has succeeded), is caught and turned into False.
    ''' </summary>
    Public Function OpenPort() As Boolean
        Try
            ' Init and Open Port 
            If m_rit.IsOpen Then : m_rit.Close() : End If
            m_rit.PortName = m_portName
            m_rit.BaudRate = Integer.Parse(m_baudRate)
            m_rit.DataBits = Integer.Parse(m_dataBits)
            ' StopBits  
            If m_stopBits.ToLower() = "none" Then : m_rit.StopBits = StopBits.None
            ElseIf m_stopBits.ToLower() = "one" Then : m_rit.StopBits = StopBits.One
            ElseIf m_stopBits.ToLower() = "onepointfive" Then : m_rit.StopBits = StopBits.OnePointFive
            ElseIf m_stopBits.ToLower() = "two" Then : m_rit.StopBits = StopBits.Two
            End If
            ' Parity  
            If m_parityBits.ToLower() = "none" Then : m_rit.Parity = Parity.None
            ElseIf m_parityBits.ToLower() = "even" Then : m_rit.Parity = Parity.Even
            ElseIf m_parityBits.ToLower() = "odd" Then : m_rit.Parity = Parity.Odd
            ElseIf m_parityBits.ToLower() = "mark" Then : m_rit.Parity = Parity.Mark
            ElseIf m_parityBits.ToLower() = "space" Then : m_rit.Parity = Parity.Space
            End If
            ' Unmatched stop-bit or parity strings above fall through without assignment, keeping
            ' the port's existing values.
            m_rit.DtrEnable = m_DTRon
            m_rit.RtsEnable = m_RTSon
            m_rit.Open()
            Return True
        Catch
            Return False
        End Try
    End Function
    Public Function ClosePort() As Boolean
        Try
            ' Close Port 
            If m_rit.IsOpen Then : m_rit.Close() : End If
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sends a request and then immediately drains whatever frames are already buffered, without
    ''' waiting for a reply. The value returned is therefore the most recent frame received so far,
    ''' which may predate this request. Always returns True.
    ''' </summary>
    Public Function GetFrequency(ByRef freqStr As String) As Boolean
        SendCmdReadFreq()
        RadioRespond()
        freqStr = msgRitFrequencyArray
        Return True
    End Function
    Public Function GetMode(ByRef modeStr As String) As Boolean
        SendCmdReadMode()
        RadioRespond()
        modeStr = msgRitModeArray
        Return True
    End Function
    ''' <summary>
    ''' Works only from the cached frequency and does no serial I/O. For example, "14250064" parses
    ''' to 14,250,064, which falls in 14,000,000–14,350,000 and gives "20m" and True. A value
    ''' outside every range, or one that fails to parse (and so becomes 0), gives "None" and False.
    ''' </summary>
    Public Function GetBand(ByRef bandString As String) As Boolean
        bandString = "None"
        ' The length limit of at most 10 characters keeps the text within what the Integer parse
        ' below can hold.
        If msgRitFrequencyArray <> "" And msgRitFrequencyArray.Length < 11 Then
            Dim ritFrequency As Integer
            Integer.TryParse(msgRitFrequencyArray, ritFrequency)

            ' The ranges are inclusive, in Hz.
            Select Case ritFrequency
                Case 1799999 To 2000000 '160 meters 
                    bandString = "160m"
                Case 3500000 To 4000000 '80 meters 
                    bandString = "80m"
                Case 7000000 To 7300000 '40 meters 
                    bandString = "40m"
                Case 10100000 To 10150000 '30 meters 
                    bandString = "30m"
                Case 14000000 To 14350000 '20 meters 
                    bandString = "20m"
                Case 18068000 To 18168000 '17 meters 
                    bandString = "17m"
                Case 21000000 To 21450000 '15 meters 
                    bandString = "15m"
                Case 24890000 To 24990000 '12 meters 
                    bandString = "12m"
                Case 28000000 To 29700000 '10 meters 
                    bandString = "10m"
                Case 50000000 To 54000000 '6 meters 
                    bandString = "6m"
                Case 144000000 To 148000000 '2 meters 
                    bandString = "2m"
                Case 420000000 To 450000000 '70 cm 
                    bandString = "70cm"
            End Select
        End If
        If bandString = "None" Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Decodes every complete frame while holding the lock, so the event handler cannot add rows
    ''' mid-drain. Each DecodeFrame call lowers arriCount through GetFifoWast, so the loop ends.
    ''' When several frames are queued, the last one decoded wins.
    ''' </summary>
    Private Function RadioRespond() As Boolean
        Dim tmpfreq As String = ""
        Dim tmpmode As String = ""
        Dim ProcessedResponse As Boolean = False
        SyncLock theSerialLockObject
            Do While arriCount > 0
                If DecodeFrame(tmpfreq, tmpmode) = True Then
                    msgRitFrequencyArray = tmpfreq
                    msgRitModeArray = tmpmode
                    ProcessedResponse = True
                End If
            Loop
        End SyncLock
        Return ProcessedResponse
    End Function
    ''' <summary>
    ''' Writes only the first five bytes of the array: four zero bytes followed by 16.
    ''' </summary>
    Private Sub SendCmdReadFreq()
        Dim startReadMessage(206) As Byte
        startReadMessage(0) = 0
        startReadMessage(1) = 0
        startReadMessage(2) = 0
        startReadMessage(3) = 2
        startReadMessage(4) = 16
        m_rit.Write(startReadMessage, 0, 5)
    End Sub
    ''' <summary>
    ''' Sends the same five bytes as SendCmdReadFreq; the mode comes back in the same frame the
    ''' decoder reads.
    ''' </summary>
    Private Sub SendCmdReadMode()
        Dim startReadMessage(206) As Byte
        startReadMessage(0) = 0
        startReadMessage(1) = 0
        startReadMessage(2) = 0
        startReadMessage(3) = 2
        startReadMessage(4) = 16
        m_rit.Write(startReadMessage, 0, 5)
    End Sub
    ''' <summary>
    ''' Packs the decimal frequency into two digits per byte, lowest pair in byte 0, with the units
    ''' digit dropped. For example, "14250000" gives bytes 00 50 42 01, followed by 10.
    ''' Integer.Parse throws on non-numeric text. A frequency of 1,000,000,000 or more makes the top
    ''' digit exceed 9, so num1 * 16 exceeds 255 and the Byte conversion throws.
    ''' </summary>
    Public Sub SetFrequency(ByVal writeFreq As String)
        Dim startFreqMessage(206) As Byte
        Dim tmpFreq1 As Integer = Integer.Parse(writeFreq)
        Dim num1 As Byte = 0
        num1 = tmpFreq1 \ 100000000
        startFreqMessage(3) = CType((num1 * 16), Byte)
        tmpFreq1 = tmpFreq1 - (num1 * 100000000)
        num1 = tmpFreq1 \ 10000000
        startFreqMessage(3) = startFreqMessage(3) + num1
        tmpFreq1 = tmpFreq1 - (num1 * 10000000)
        num1 = tmpFreq1 \ 1000000
        startFreqMessage(2) = CType((num1 * 16), Byte)
        tmpFreq1 = tmpFreq1 - (num1 * 1000000)
        num1 = tmpFreq1 \ 100000
        startFreqMessage(2) = startFreqMessage(2) + num1
        tmpFreq1 = tmpFreq1 - (num1 * 100000)
        num1 = tmpFreq1 \ 10000
        startFreqMessage(1) = CType((num1 * 16), Byte)
        tmpFreq1 = tmpFreq1 - (num1 * 10000)
        num1 = tmpFreq1 \ 1000
        startFreqMessage(1) = startFreqMessage(1) + num1
        tmpFreq1 = tmpFreq1 - (num1 * 1000)
        num1 = tmpFreq1 \ 100
        startFreqMessage(0) = CType((num1 * 16), Byte)
        tmpFreq1 = tmpFreq1 - (num1 * 100)
        num1 = tmpFreq1 \ 10
        startFreqMessage(0) = startFreqMessage(0) + num1
        tmpFreq1 = tmpFreq1 - (num1 * 10)
        ' The fifth byte differs between the send routines: 16 for the reads, 10 here and 8 for
        ' SetMode.
        startFreqMessage(4) = 10
        m_rit.Write(startFreqMessage, 0, 5)
    End Sub
    Public Sub SetMode(ByVal writeMode As String)
        Dim startModeMessage(206) As Byte
        startModeMessage(1) = 0
        startModeMessage(2) = 0
        startModeMessage(3) = 0
        ' A mode name not listed leaves byte 0 at 0, which sends the same frame as "LSB".
        Select Case writeMode
            Case "LSB" : startModeMessage(0) = 0 ' 00 LSB 
            Case "USB" : startModeMessage(0) = 1 ' 01 USB 
            Case "CW-U" : startModeMessage(0) = 2 ' 02 CWU USB 
            Case "CW-L" : startModeMessage(0) = 3 ' 03 CWL LSB 
            Case "AM" : startModeMessage(0) = 4 ' 04 AM 
            Case "FM" : startModeMessage(0) = 6 ' 06 WFM 
            Case "FM-N" : startModeMessage(0) = 7 ' 07 FMN 
            Case "D-LSB" : startModeMessage(0) = 8 ' 08 PKTLSB USB-D  
            Case "D-USB" : startModeMessage(0) = 10 ' 0A PKTUSB  
            Case "D-FM" : startModeMessage(0) = 11 ' 0B PKTFM  
        End Select
        startModeMessage(4) = 8
        m_rit.Write(startModeMessage, 0, 5)
    End Sub
    ''' <summary>
    ''' Empties the ring logically by resetting all cursors; the buffer bytes themselves are not
    ''' cleared.
    ''' </summary>
    Private Sub ResetRitStringArrays()
        ritFreqWriteIndex = 0
        ritLineIndex = 0
        ritFreqReadIndex = 0
        arriCount = 0
    End Sub
    ''' <summary>
    ''' Runs under the same lock as the event handler. Raises RTS and/or DTR only when the matching
    ''' PTT option is set. It then discards pending input and the ring contents, so frames received
    ''' before keying cannot be decoded afterwards.
    ''' </summary>
    Public Function EnableLines() As Boolean
        SyncLock theSerialLockObject
            If m_ritOptions.GetPttCat() = True Then
                ' turn off RIT 
                SetRit0()
            End If
            ' Set DtrEnable and RtsEnable 
            If m_ritOptions.GetPttOnRts() = True Then : m_rit.RtsEnable = True : End If
            If m_ritOptions.GetPttOnDtr() = True Then : m_rit.DtrEnable = True : End If
            m_rit.DiscardInBuffer()
            ResetRitStringArrays()
            EnableLines = True
            ' Setting the shared flag makes the next DataReceived event discard its bytes rather
            ' than buffer them.
            hasInitialized = True
        End SyncLock
        Return EnableLines
    End Function
    ''' <summary>
    ''' Mirror of EnableLines. It lowers the configured lines, clears pending input and the ring,
    ''' and arms the same discard of the next received batch.
    ''' </summary>
    Public Function DisableLines() As Boolean
        SyncLock theSerialLockObject
            If m_ritOptions.GetPttCat() = True Then
                SetRit1()
            End If
            If m_ritOptions.GetPttOnRts() = True Then
                m_rit.RtsEnable = False
            End If
            If m_ritOptions.GetPttOnDtr() = True Then
                m_rit.DtrEnable = False
            End If
            m_rit.DiscardInBuffer()
            ResetRitStringArrays()
            DisableLines = True
            hasInitialized = True
        End SyncLock
        Return DisableLines
    End Function
    Private Sub SetRit0()
    End Sub
    Private Sub SetRit1()
    End Sub
    ''' <summary>
    ''' Copies the first 14 bytes of the oldest complete row into outline, then advances the read
    ''' index with wrap-around. The caller's array must hold at least 14 bytes. Returns False
    ''' without touching outline when the ring is empty.
    ''' </summary>
    Private Function GetFifoWast(ByRef outline() As Byte) As Boolean
        If Not arriCount = 0 Then
            For i As Integer = 0 To 13
                outline(i) = arriBuffer(ritFreqReadIndex, i)
            Next
            arriCount = arriCount - 1
            If ritFreqReadIndex < 9 Then
                ritFreqReadIndex += 1
            Else
                ritFreqReadIndex = 0
            End If
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns False and leaves both ByRef arguments untouched when no frame is queued. Because
    ''' arriCount is checked first, the GetFifoWast call below always finds a row.
    ''' </summary>
    Public Function DecodeFrame(ByRef ritFrequency As String, ByRef ritOpMode As String) As Boolean
        Dim outline(13) As Byte
        Dim tmpFreq As Integer = 0
        If arriCount > 0 Then
            GetFifoWast(outline)
            ' Bytes 1–4 form a big-endian integer. For example, 00 D9 70 50 gives 217*65536 +
            ' 112*256 + 80 = 14,250,064. A byte 1 of 128 or more makes the Integer arithmetic
            ' overflow and throw.
            tmpFreq = (outline(1) * 16777216) + (outline(2) * 65536) + (outline(3) * 256) + (outline(4))
            ritFrequency = tmpFreq.ToString
            ritOpMode = "None"
            ' The low three bits of byte 7 select the mode, and bit 64 distinguishes USB from LSB
            ' when they are 0. For example, 0x40 gives "USB", 0x41 gives "CW", and a low-bit value
            ' of 7 leaves "None".
            Dim tmpMode As Integer = outline(7) And 7
            Select Case tmpMode
                Case 0
                    Dim tmpMode0 As Integer = outline(7) And 64
                    If tmpMode0 = 64 Then
                        ritOpMode = "USB"
                    Else
                        ritOpMode = "LSB"
                    End If
                Case 1 : ritOpMode = "CW"
                Case 2 : ritOpMode = "AM"
                Case 3 : ritOpMode = "FM"
                Case 4 : ritOpMode = "D-LSB" ' PKTLSB 
                Case 5 : ritOpMode = "D-USB" ' PKTUSB 
                Case 6 : ritOpMode = "D-FM" ' PKTFM 
            End Select
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Runs on the serial port's event thread, not the caller's thread.
    ''' </summary>
    Private Sub RitDataHandler(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        Dim numBytesRecvd As Integer
        Dim b As Byte
        Dim recvbuf As Byte()
        Dim i As Integer
        Dim haveMutex As Boolean = False
        Try
            ' Block inside here until we can get a mutex 
            System.Threading.Monitor.Enter(theSerialLockObject, haveMutex)
            ' Reads every byte available now; a frame may span several events, and ritLineIndex
            ' carries the partial row between them.
            If hasInitialized = False Then
                ' Get a buffer with all available bytes
                numBytesRecvd = m_rit.BytesToRead
                recvbuf = New Byte((numBytesRecvd) - 1) {}
                m_rit.Read(recvbuf, 0, numBytesRecvd)
                For i = 0 To numBytesRecvd - 1
                    b = recvbuf(i)
                    ' A byte is stored unless the ring is full, that is, unless the read and write
                    ' indices are equal while rows are waiting. Bytes arriving while all 10 rows
                    ' are unread are dropped.
                    If ritFreqReadIndex <> ritFreqWriteIndex OrElse arriCount <= 0 Then
                        arriBuffer(ritFreqWriteIndex, ritLineIndex) = b
                        ritLineIndex += 1
                        ' After the 28th byte the row is complete. It becomes visible to
                        ' RadioRespond through arriCount, and writing moves to the next row,
                        ' wrapping after row 9.
                        If ritLineIndex = 28 Then
                            ritLineIndex = 0
                            arriCount = arriCount + 1
                            If ritFreqWriteIndex < 9 Then
                                ritFreqWriteIndex += 1
                            Else
                                ritFreqWriteIndex = 0
                            End If
                        End If
                    End If
                Next i
            Else
                ' The flag set by EnableLines or DisableLines makes this batch get thrown away.
                ' The flag is then cleared, so later events buffer normally again.
                ResetRitStringArrays()
                m_rit.DiscardInBuffer()
                hasInitialized = False
            End If
        Finally
            ' Ensure that the lock is released.
            If haveMutex Then
                System.Threading.Monitor.Exit(theSerialLockObject)
            End If
        End Try
    End Sub
End Class
