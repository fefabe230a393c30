' Talks to a radio over a serial port using short byte commands that end in byte 59, and caches
' the last frequency and mode reported back. LoadSettings copies port and PTT options from
' RigSettings and must run before OpenPort, which applies them to the port. The DataReceived
' handler splits incoming bytes on byte 59 into a ten-slot ring of 40-byte frames. DrainBuffer
' pulls frames out through TryParseFrame and ReadFrame and updates the cached frequency and mode,
' which ReadFrequency, ReadMode and GetBand report. PTT is keyed by a command, RTS, DTR or any
' mix, as the settings choose.
Imports System.IO.Ports

Public NotInheritable Class RadioController6
    Private _serialPort As New SerialPort
    Private _settings As New RigSettings
    Private _portName As String = ""
    Private _baudRate As String = ""
    Private _dataBits As String = ""
    Private _stopBits As String = ""
    Private _parity As String = ""
    Private _dtrEnable As Boolean = True
    Private _rtsEnable As Boolean = True
    Private _frequency As String = "0000000000"
    Private _mode As String = "None"
    ''' <summary>
    ''' Ring of 10 frames (first index) by 40 bytes (second index); the DataReceived handler fills
    ''' it and ReadFrame empties it, both under _bufferLock.
    ''' </summary>
    Private _buffer(9, 39) As Byte
    ''' <summary>
    ''' _writeIndex is the slot being filled, _writePos the next byte in it, _readIndex the next
    ''' slot to read, and _frameCount the number of complete frames waiting.
    ''' </summary>
    Private _writeIndex As Integer
    Private _writePos As Integer
    Private _readIndex As Integer
    Private _frameCount As Integer
    Private ReadOnly _bufferLock As New Object
    Public Sub New()
        RaiseOnEveryByte(_serialPort)
        AddHandler _serialPort.DataReceived, AddressOf SerialPort_DataReceived
    End Sub

    Public Function LoadSettings() As Boolean
        ' Discards frames still queued from earlier traffic so stale replies cannot overwrite the
        ' reset values below.
        DrainBuffer()
        _frequency = "0000000000"
        _mode = "None"
        _settings.ReloadSettings()
        ' With no port chosen the method stops here and leaves the previous port fields unchanged.
        If _settings.GetComPort() = "None" Then
            Return False
        Else
            _portName = _settings.GetComPort()
            _baudRate = _settings.GetBaudRate()
            _dataBits = _settings.GetDataBits()
            _stopBits = _settings.GetStopBits()
            ' Settings "1" and "2" become the enum names One and Two; any other value keeps the
            ' raw text from above, which OpenPort matches case-insensitively, e.g. "OnePointFive".
            Select Case _settings.GetStopBits()
                Case "1"
                    _stopBits = IO.Ports.StopBits.One.ToString
                Case "2"
                    _stopBits = IO.Ports.StopBits.Two.ToString
            End Select
            ' Parity text that matches none of these cases leaves _parity at its earlier value.
            Select Case _settings.GetParity()
                Case "None"
                    _parity = IO.Ports.Parity.None.ToString
                Case "Even"
                    _parity = IO.Ports.Parity.Even.ToString
                Case "Mark"
                    _parity = IO.Ports.Parity.Mark.ToString
                Case "Odd"
                    _parity = IO.Ports.Parity.Odd.ToString
                Case "Space"
                    _parity = IO.Ports.Parity.Space.ToString
            End Select
            _dtrEnable = _settings.GetDtrHigh()
            _rtsEnable = _settings.GetRtsHigh()
            Return True
        End If
    End Function

    Public Function OpenPort() As Boolean
        Try
            ' Closing first lets the settings below be applied, since SerialPort refuses a
            ' PortName change while open.
            If _serialPort.IsOpen() Then _serialPort.Close()
            _serialPort.PortName = _portName
            ' Parse failures and open failures land in the Catch and yield False, e.g. an empty
            ' _baudRate when LoadSettings has never succeeded.
            _serialPort.BaudRate = Integer.Parse(_baudRate)
            _serialPort.DataBits = Integer.Parse(_dataBits)
            ' Stop-bits or parity text matching none of these branches leaves the port's current
            ' value in place.
            If _stopBits.ToLower = "none" Then
                _serialPort.StopBits = StopBits.None
            ElseIf _stopBits.ToLower = "one" Then
                _serialPort.StopBits = StopBits.One
            ElseIf _stopBits.ToLower = "onepointfive" Then
                _serialPort.StopBits = StopBits.OnePointFive
            ElseIf _stopBits.ToLower = "two" Then
                _serialPort.StopBits = StopBits.Two
            End If
            If _parity.ToLower = "none" Then
                _serialPort.Parity = Parity.None
            ElseIf _parity.ToLower = "even" Then
                _serialPort.Parity = Parity.Even
            ElseIf _parity.ToLower = "odd" Then
                _serialPort.Parity = Parity.Odd
            ElseIf _parity.ToLower = "mark" Then
                _serialPort.Parity = Parity.Mark
            ElseIf _parity.ToLower = "space" Then
                _serialPort.Parity = Parity.Space
            End If
            _serialPort.DtrEnable = _dtrEnable
            _serialPort.RtsEnable = _rtsEnable
            _serialPort.Open()
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function ClosePort() As Boolean
        Try
            If _serialPort.IsOpen() Then _serialPort.Close()
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The request is written, but DrainBuffer only consumes frames already received, so this
    ''' request's reply may be picked up by a later call; frequency first gets the cached value so
    ''' it is set even when nothing new is found.
    ''' </summary>
    Public Function ReadFrequency(ByRef frequency As String) As Boolean
        Dim result As Boolean = False
        RequestFrequency()
        frequency = _frequency
        If DrainBuffer() Then
            frequency = _frequency
            result = True
        Else
            result = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' Works the same way as ReadFrequency, returning the cached mode when no new frame yields one.
    ''' </summary>
    Public Function ReadMode(ByRef mode As String) As Boolean
        Dim result As Boolean = False
        RequestMode()
        mode = _mode
        If DrainBuffer() Then
            mode = _mode
            result = True
        Else
            result = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' Works from the cached _frequency, not a fresh read. For example, "00014074000" parses to
    ''' 14074000, inside 14000000 to 14350000, giving "20m". Text that fails to parse, including
    ''' digits beyond Integer range, becomes 0, matches no range and returns False.
    ''' </summary>
    Public Function GetBand(ByRef band As String) As Boolean
        band = "None"
        If _frequency <> "" And _frequency.Length < 12 Then
            Dim freq As Integer
            Try
                freq = Integer.Parse(_frequency)
            Catch
                freq = 0
            End Try
            If freq >= 1799999 And freq <= 2000000 Then
                band = "160m"
            ElseIf freq >= 3500000 And freq <= 4000000 Then
                band = "80m"
            ElseIf freq >= 7000000 And freq <= 7300000 Then
                band = "40m"
            ElseIf freq >= 10100000 And freq <= 10150000 Then
                band = "30m"
            ElseIf freq >= 14000000 And freq <= 14350000 Then
                band = "20m"
            ElseIf freq >= 18068000 And freq <= 18168000 Then
                band = "17m"
            ElseIf freq >= 21000000 And freq <= 21450000 Then
                band = "15m"
            ElseIf freq >= 24890000 And freq <= 24990000 Then
                band = "12m"
            ElseIf freq >= 28000000 And freq <= 29700000 Then
                band = "10m"
            ElseIf freq >= 50000000 And freq <= 54000000 Then
                band = "6m"
            ElseIf freq >= 144000000 And freq <= 148000000 Then
                band = "2m"
            ElseIf freq >= 420000000 And freq <= 450000000 Then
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
    ''' Each PTT method enabled in the settings is applied, so several can key together; the result
    ''' is True whatever is done.
    ''' </summary>
    Public Function EnablePtt() As Boolean
        If _settings.GetPttCat() Then SendTransmit()
        If _settings.GetPttOnRts() Then _serialPort.RtsEnable = True
        If _settings.GetPttOnDtr() Then _serialPort.DtrEnable = True
        Return True
    End Function

    Public Function DisablePtt() As Boolean
        If _settings.GetPttCat() Then SendReceive()
        If _settings.GetPttOnRts() Then _serialPort.RtsEnable = False
        If _settings.GetPttOnDtr() Then _serialPort.DtrEnable = False
        Return True
    End Function


    ''' <summary>
    ''' Loops until the frame count reaches zero, each pass consuming one frame; only frames that
    ''' yield a mode update the cache, so the last such frame wins.
    ''' </summary>
    Private Function DrainBuffer() As Boolean
        Dim frequencyHold As String = ""
        Dim modeHold As String = ""
        Dim found As Boolean = False
        While _frameCount > 0
            If TryParseFrame(frequencyHold, modeHold) AndAlso modeHold <> "" Then
                _frequency = frequencyHold
                _mode = modeHold
                found = True
            End If
        End While
        Return found
    End Function

    Private Sub RequestFrequency()
        Dim command() As Byte
        ReDim command(206)
        command(0) = 73
        command(1) = 70
        command(2) = 59
        _serialPort.Write(command, 0, 3)
    End Sub

    ''' <summary>
    ''' Sends the same three bytes as RequestFrequency; TryParseFrame reads both frequency and mode
    ''' from one reply frame.
    ''' </summary>
    Private Sub RequestMode()
        Dim command() As Byte
        ReDim command(206)
        command(0) = 73
        command(1) = 70
        command(2) = 59
        _serialPort.Write(command, 0, 3)
    End Sub

    Private Sub SendTransmit()
        Dim command() As Byte
        ReDim command(206)
        command(0) = 84
        command(1) = 88
        command(2) = 59
        _serialPort.Write(command, 0, 3)
    End Sub

    Private Sub SendReceive()
        Dim command() As Byte
        ReDim command(206)
        command(0) = 82
        command(1) = 88
        command(2) = 59
        _serialPort.Write(command, 0, 3)
    End Sub

    Public Sub SetFrequency(ByVal frequency As String)
        Dim command() As Byte
        ReDim command(206)
        Dim i As Integer = 0
        command(i) = 70 : i += 1
        command(i) = 65 : i += 1
        ' Pads with byte 48 so the number field is 11 bytes long. For example, "7074000" (7
        ' characters) gets 4 pad bytes, and 2 + 4 + 7 + 1 = 14 bytes, the length written below.
        For pad As Integer = 1 To 11 - frequency.Length
            command(i) = 48
            i += 1
        Next
        For j As Integer = 0 To frequency.Length - 1
            command(i) = AscW(frequency.Substring(j, 1))
            i += 1
        Next
        command(i) = 59
        _serialPort.Write(command, 0, 14)
    End Sub

    Public Sub SetMode(ByVal mode As String)
        Dim command() As Byte
        ReDim command(206)
        Dim i As Integer = 0
        command(i) = 77 : i += 1
        command(i) = 68 : i += 1
        ' Unlisted modes fall back to the same byte as "USB"; these codes mirror the ones decoded
        ' in TryParseFrame.
        Select Case mode
            Case "LSB"
                command(i) = 49
            Case "USB"
                command(i) = 50
            Case "CW"
                command(i) = 51
            Case "FM"
                command(i) = 52
            Case "AM"
                command(i) = 53
            Case "FSK"
                command(i) = 54
            Case "CW-R"
                command(i) = 55
            Case "FSK-R"
                command(i) = 57
            Case Else
                command(i) = 50
        End Select
        i += 1
        command(i) = 59
        _serialPort.Write(command, 0, 4)
    End Sub

    'buffer routines
    Private Function ReadFrame(ByRef frame() As Byte) As Boolean
        ' Copies one frame into frame, up to and including its terminator or up to index 39, then
        ' frees the slot and advances _readIndex, wrapping from 9 to 0. When the buffer is empty
        ' it copies nothing and returns False.
        Dim i As Integer = 0
        SyncLock _bufferLock
        ' _frameCount is tested as a Boolean, so any nonzero count reads a frame.
        If _frameCount Then
            While _buffer(_readIndex, i) <> 59 AndAlso i < 39
                frame(i) = _buffer(_readIndex, i)
                i += 1
            End While
            frame(i) = _buffer(_readIndex, i)
            _frameCount -= 1
            If _readIndex < 9 Then
                _readIndex += 1
            Else
                _readIndex = 0
            End If
            Return True
        Else
            Return False
        End If
        End SyncLock
    End Function

    ''' <summary>
    ''' Returns True whenever a frame was consumed, even one without the expected two leading bytes;
    ''' such frames leave frequency and mode empty, and DrainBuffer skips them.
    ''' </summary>
    Public Function TryParseFrame(ByRef frequency As String, _
        ByRef mode As String) As Boolean

        Dim frame() As Byte
        ReDim frame(39)
        Dim i As Integer = 0
        frequency = ""
        mode = ""
        If _frameCount > 0 Then
            ReadFrame(frame)
            If frame(0) = 73 AndAlso frame(1) = 70 Then
                i = 2
                ' Frequency characters start at index 2 and stop at the terminator or index 13, so
                ' at most 11 characters are taken.
                While frame(i) <> 59 AndAlso i < 13
                    frequency &= ChrW(frame(i))
                    i += 1
                End While
                ' Mode comes from the byte at index 29; a frame too short to reach it reads 0
                ' there, because ReDim zeroes frame, and gives "None", which DrainBuffer still
                ' stores.
                mode = "None"
                If frame(29) = 49 Then
                    mode = "LSB"
                ElseIf frame(29) = 50 Then
                    mode = "USB"
                ElseIf frame(29) = 51 Then
                    mode = "CW"
                ElseIf frame(29) = 52 Then
                    mode = "FM"
                ElseIf frame(29) = 53 Then
                    mode = "AM"
                ElseIf frame(29) = 54 Then
                    mode = "FSK"
                ElseIf frame(29) = 55 Then
                    mode = "CW-R"
                ElseIf frame(29) = 57 Then
                    mode = "FSK-R"
                End If
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Runs on the serial port's event thread, not the UI thread, so it shares a lock with
    ''' ReadFrame.
    ''' </summary>
    Private Sub SerialPort_DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)
        Dim count As Integer = _serialPort.BytesToRead
        Dim value As Byte
        Dim received(count - 1) As Byte
        _serialPort.Read(received, 0, count)
        SyncLock _bufferLock
        For i As Integer = 0 To count - 1
            value = received(i)
            ' When the write slot has caught up with the read slot while frames are waiting, all
            ' ten slots are full and incoming bytes are dropped.
            If _readIndex <> _writeIndex OrElse _frameCount <= 0 Then
                _buffer(_writeIndex, _writePos) = value
                ' A frame longer than 40 bytes keeps overwriting its last byte instead of spilling
                ' into the next slot.
                If _writePos < 39 Then _writePos += 1
                ' Byte 59 closes a frame: the frame is counted and writing moves to the next slot,
                ' wrapping from 9 to 0.
                If value = 59 Then
                    _writePos = 0
                    _frameCount += 1
                    If _writeIndex < 9 Then
                        _writeIndex += 1
                    Else
                        _writeIndex = 0
                    End If
                End If
            End If
        Next
        End SyncLock
    End Sub
End Class
