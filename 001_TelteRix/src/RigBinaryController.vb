' Drives a radio over a serial port with fixed five-byte binary commands, and collects replies as
' 19-byte frames in a ring of ten slots. SerialEventHandler fills the slot at _listIn on the
' receive thread, and getList, holding the shared synchObject, drains every waiting frame through
' TryDequeueFrequency into _frequency and _mode. EnableTransmit and DisableTransmit clear the
' ring, discard pending input and set _pttChanged, which makes the next receive event throw its
' data away instead of queuing it. LoadSettings must succeed before OpenPort, which parses the
' stored strings.
Imports System.IO.Ports

Public NotInheritable Class RigBinaryController

    'used for frequency request buffering
    Private _listIn As Integer
    ''' <summary>
    ''' _listIn is the slot being filled, _bytePos the next byte in it, _listPos the next slot to
    ''' read and _listCnt the count of full frames waiting. Equal _listIn and _listPos with a count
    ''' above zero means all ten slots are full.
    ''' </summary>
    Private _bytePos As Integer
    Private _listPos As Integer
    Private _listCnt As Integer

    Private comPort As New SerialPort
    Private xml As New RigSettings

    Private _portName As String = ""
    Private _baudRate As String = ""
    Private _dataBits As String = ""
    Private _stopBits As String = ""
    Private _parity As String = ""
    Private _DTREnable As Boolean = True
    Private _RTSEnable As Boolean = True

    Private _frequency As String = "0000000000"
    Private _mode As String = "None"

    ''' <summary>
    ''' Ten slots of exactly 19 bytes each.
    ''' </summary>
    Private IcomCICommandBuffer(9, 18) As Byte

    Public Sub New()

        RaiseOnEveryByte(comPort)

        'data received event
        AddHandler comPort.DataReceived, AddressOf SerialEventHandler

    End Sub

    ''' <summary>
    ''' Both are Shared. A transmit change on one controller therefore also makes the next receive
    ''' event of any other instance drop its data, and all instances serialize on one lock.
    ''' </summary>
    Private Shared _pttChanged As Boolean = False
    Private Shared synchObject As New Object

    ''' <summary>
    ''' Works like RigAsciiController.LoadSettings but reads no handshake setting. It drains the
    ''' ring first, and it returns False with the port fields unchanged when the COM port setting is
    ''' "None".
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
            Return True
        Else
            'no port info
            Return False
        End If
    End Function

    ''' <summary>
    ''' Parses settings as RigAsciiController.OpenPort does, but always sets RTS directly, with no
    ''' handshake option. Returns False on any exception, e.g. an empty or non-numeric baud rate.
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
            comPort.RtsEnable = _RTSEnable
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
    ''' Always returns True. The request is sent and the ring drained at once, so the value returned
    ''' is whatever the last drained frame held, from this call or an earlier one, or the
    ''' "0000000000" default.
    ''' </summary>
    Public Function ReadFrequency(ByRef frequencyNumber As String) As Boolean
        requestFrequency()
        getList()
        frequencyNumber = _frequency
        Return True
    End Function

    ''' <summary>
    ''' Sends the same request bytes as ReadFrequency, so one frame updates both stored values.
    ''' </summary>
    Public Function ReadMode(ByRef modeNumber As String) As Boolean
        requestMode()
        getList()
        modeNumber = _mode
        Return True
    End Function

    ''' <summary>
    ''' Uses the same ranges as RigAsciiController.GetBand, but with a length limit of under 11
    ''' characters. Example: a frame decoded as 14058000 gives "20m".
    ''' </summary>
    Public Function GetBand(ByRef freq As String) As Boolean
        Dim tmp As Integer

        freq = "None"
        'check frequency first
        If (_frequency <> "") And (_frequency.Length < 11) Then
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

    'populates a command list
    Private Function getList() As Boolean

        'loop thought list and get all commands
        Dim tmp As String = ""
        Dim tmp1 As String = ""
        Dim result As Boolean = False

        ' Holds synchObject so the receive handler cannot add or clear slots during the drain.
        ' Every frame, whatever it holds, overwrites _frequency and _mode, so the last one wins.
        SyncLock synchObject
            While _listCnt > 0
                If TryDequeueFrequency(tmp, tmp1) = True Then
                    _frequency = tmp
                    _mode = tmp1
                    result = True
                End If
            End While
        End SyncLock

        Return result

    End Function

    ''' <summary>
    ''' Every command here is five bytes: parameters go in bytes 0–3 and the last byte differs per
    ''' command. This request has no parameter data apart from byte 3.
    ''' </summary>
    Private Sub requestFrequency()
        Dim commandBuf(0 To 206) As Byte
        commandBuf(0) = 0
        commandBuf(1) = 0
        commandBuf(2) = 0
        commandBuf(3) = 2
        commandBuf(4) = 16
        comPort.Write(commandBuf, 0, 5)
    End Sub

    Private Sub requestMode()
        Dim commandBuf(0 To 206) As Byte
        commandBuf(0) = 0
        commandBuf(1) = 0
        commandBuf(2) = 0
        commandBuf(3) = 2
        commandBuf(4) = 16
        comPort.Write(commandBuf, 0, 5)
    End Sub

    ''' <summary>
    ''' Packs the frequency two decimal digits per byte, lowest pair first, from the tens digit up;
    ''' the units digit is dropped. Example: "14058000" gives byte 3 = 0x01, byte 2 = 0x40, byte 1 =
    ''' 0x58 and byte 0 = 0x00, then 10 in byte 4. Integer.Parse throws on non-numeric text, and
    ''' nothing here catches it.
    ''' </summary>
    Public Sub SetFrequency(ByVal freq As String)
        'write frequency, two digits per byte
        Dim commandBuf(0 To 206) As Byte
        Dim freqNum As Integer = Integer.Parse(freq)
        Dim digit As Byte = 0

        ' Within each byte the higher digit goes in the upper four bits (times 16) and the lower
        ' digit in the lower four; subtracting each digit's weight leaves the remainder for the
        ' next digit.
        digit = CByte(freqNum \ 100000000)
        commandBuf(3) = CByte(digit * 16)
        freqNum -= digit * 100000000
        digit = CByte(freqNum \ 10000000)
        commandBuf(3) = CByte(commandBuf(3) + digit)
        freqNum -= digit * 10000000

        digit = CByte(freqNum \ 1000000)
        commandBuf(2) = CByte(digit * 16)
        freqNum -= digit * 1000000
        digit = CByte(freqNum \ 100000)
        commandBuf(2) = CByte(commandBuf(2) + digit)
        freqNum -= digit * 100000

        digit = CByte(freqNum \ 10000)
        commandBuf(1) = CByte(digit * 16)
        freqNum -= digit * 10000
        digit = CByte(freqNum \ 1000)
        commandBuf(1) = CByte(commandBuf(1) + digit)
        freqNum -= digit * 1000

        digit = CByte(freqNum \ 100)
        commandBuf(0) = CByte(digit * 16)
        freqNum -= digit * 100
        digit = CByte(freqNum \ 10)
        commandBuf(0) = CByte(commandBuf(0) + digit)
        freqNum -= digit * 10

        commandBuf(4) = 10
        comPort.Write(commandBuf, 0, 5)
    End Sub

    ''' <summary>
    ''' Only byte 0 carries the mode; an unknown name leaves it at 0, which is the same as "LSB".
    ''' </summary>
    Public Sub SetMode(ByVal modeNumber As String)
        Dim commandBuf(0 To 206) As Byte
        commandBuf(0) = 0
        commandBuf(1) = 0
        commandBuf(2) = 0
        commandBuf(3) = 0
        Select Case modeNumber
            Case "LSB"
                commandBuf(0) = 0
            Case "USB"
                commandBuf(0) = 1
            Case "CW-Wide"
                commandBuf(0) = 2
            Case "CW-Nar"
                commandBuf(0) = 3
            Case "AM-Wide"
                commandBuf(0) = 4
            Case "AM-Nar"
                commandBuf(0) = 5
            Case "FM"
                commandBuf(0) = 6
        End Select
        commandBuf(4) = 12
        comPort.Write(commandBuf, 0, 5)
    End Sub

    ''' <summary>
    ''' Empties the ring by resetting the indexes only. Old slot bytes stay, but a slot is written
    ''' in full before it can be read again.
    ''' </summary>
    Private Sub list_Clear()
        _listIn = 0
        _bytePos = 0
        _listPos = 0
        _listCnt = 0
    End Sub

    ''' <summary>
    ''' Runs under the lock. It keys PTT on the chosen lines, then discards the driver's pending
    ''' input and the ring. It sets _pttChanged so the next receive event discards its bytes too,
    ''' keeping data that arrived around the switch out of the frames.
    ''' </summary>
    Public Function EnableTransmit() As Boolean
        SyncLock synchObject
            If xml.GetPttCat() Then
                turnPTT_On()
            End If
            If xml.GetPttOnRts() Then
                comPort.RtsEnable = True
            End If
            If xml.GetPttOnDtr() Then
                comPort.DtrEnable = True
            End If
            comPort.DiscardInBuffer()
            list_Clear()
            _pttChanged = True
        End SyncLock
        Return True
    End Function

    ''' <summary>
    ''' Mirrors EnableTransmit: it releases the same chosen lines, then clears input in the same
    ''' way.
    ''' </summary>
    Public Function DisableTransmit() As Boolean
        SyncLock synchObject
            If xml.GetPttCat() Then
                turnPTT_Off()
            End If
            If xml.GetPttOnRts() Then
                comPort.RtsEnable = False
            End If
            If xml.GetPttOnDtr() Then
                comPort.DtrEnable = False
            End If
            comPort.DiscardInBuffer()
            list_Clear()
            _pttChanged = True
        End SyncLock
        Return True
    End Function

    ''' <summary>
    ''' PTT on and off differ only in byte 3: 1 for on, 0 for off.
    ''' </summary>
    Private Sub turnPTT_On()
        Dim commandBuf(0 To 206) As Byte
        commandBuf(0) = 0
        commandBuf(1) = 0
        commandBuf(2) = 0
        commandBuf(3) = 1
        commandBuf(4) = 15
        comPort.Write(commandBuf, 0, 5)
    End Sub

    Private Sub turnPTT_Off()
        Dim commandBuf(0 To 206) As Byte
        commandBuf(0) = 0
        commandBuf(1) = 0
        commandBuf(2) = 0
        commandBuf(3) = 0
        commandBuf(4) = 15
        comPort.Write(commandBuf, 0, 5)
    End Sub

    ''' <summary>
    ''' Copies all 19 bytes of the oldest slot and moves _listPos on, wrapping from 9 to 0. It takes
    ''' no lock itself; getList holds synchObject around it.
    ''' </summary>
    Private Function readList(ByRef listArray() As Byte) As Boolean
        Dim intCount As Integer

        If _listCnt = 0 Then
            Return False
        Else

            For intCount = 0 To 18
                listArray(intCount) = IcomCICommandBuffer(_listPos, intCount)
            Next
            _listCnt = _listCnt - 1
            If _listPos < 9 Then
                _listPos = _listPos + 1
            Else
                _listPos = 0
            End If

            Return True

        End If

    End Function

    'takes a single command off the list
    Public Function TryDequeueFrequency(ByRef frequency As String, ByRef modeNumber As String) As Boolean
        ' Returns False when nothing is queued, and in that case both outputs keep whatever the
        ' caller passed in; otherwise it takes one frame and returns True.
        Dim byteArray(18) As Byte
        Dim tmp As Long = 0

        If _listCnt > 0 Then
            readList(byteArray)

            Dim ar1(7) As Byte
            Dim arCount As Integer
            For arCount = 0 To 7
                ar1(arCount) = 0
            Next
            'shift all bytes into higher positions
            ar1(2) = byteArray(2)
            ar1(1) = byteArray(3)
            ar1(0) = byteArray(4)

            ' Bytes 2, 3 and 4 are read as one value, with byte 4 lowest and byte 2 highest
            ' (BitConverter uses machine byte order, little-endian on common PCs), then multiplied
            ' by 10. Example: bytes 0, 1 and 16 give 272, so the frequency is "2720".
            tmp = BitConverter.ToInt64(ar1, 0) * 10

            frequency = tmp.ToString

            modeNumber = "None"
            ' The mode is byte 7; any value outside 0–4 gives "None".
            Select Case byteArray(7)
                Case 0
                    modeNumber = "LSB"
                Case 1
                    modeNumber = "USB"
                Case 2
                    modeNumber = "CW"
                Case 3
                    modeNumber = "AM"
                Case 4
                    modeNumber = "FM"
            End Select

            Return True
        End If

        Return False

    End Function

    Private Sub SerialEventHandler(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)
        Dim RXbytes As Integer
        Dim firstByte As Byte
        Dim bytes() As Byte
        Dim intCount As Integer

        SyncLock synchObject
            ' When _pttChanged is set, this event's bytes are neither read nor queued. The ring
            ' and the driver buffer are cleared and the flag reset, so only the first event after
            ' a transmit change is skipped.
            If Not _pttChanged Then
                'read all the bytes that are in the buffer
                RXbytes = comPort.BytesToRead
                ReDim bytes(RXbytes - 1)
                comPort.Read(bytes, 0, RXbytes)

                'one byte at time
                For intCount = 0 To RXbytes - 1
                    firstByte = bytes(intCount)

                    'if the list is full then don't add data to input buffer
                    If _listPos <> _listIn OrElse _listCnt <= 0 Then
                        'add data to input buffer
                        IcomCICommandBuffer(_listIn, _bytePos) = firstByte
                        ' _bytePos never passes 18 in use, because reaching 19 resets it to 0 at
                        ' once. One lost or extra byte shifts every later frame until list_Clear
                        ' resets it.
                        _bytePos = _bytePos + 1

                        'wait until we have 19 bytes
                        If _bytePos = 19 Then
                            ' Frames are delimited only by count: every 19 bytes close a slot,
                            ' whatever they contain. Any further bytes in this chunk go on into
                            ' the next slot.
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
            Else
                'transmit state changed, drop what came in
                list_Clear()
                comPort.DiscardInBuffer()
                _pttChanged = False
            End If
        End SyncLock

    End Sub

End Class
