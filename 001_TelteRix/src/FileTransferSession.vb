Public NotInheritable Class FileTransferSession
    Private _timeoutCallback As TimeoutHandler
    Private _errorCallback As ErrorHandler
    Private _statusCallback As StatusHandler
    Private _chunkCallback As ChunkWrittenHandler
    Private _failureCallback As FailureHandler
    Private _stateCallback As StateHandler
    Private _blockCallback As BlockReadyHandler
    Private _direction As Integer
    Private _outputStream As System.IO.FileStream
    Private _inputStream As System.IO.FileStream
    Private _endOfFile As Boolean
    Private _chunkLength As Integer
    Private _attempts As Integer
    Private _attemptGrace As Boolean
    Private _sendNames As Boolean
    Private _receiveCount As Integer
    Private _expectedLength As Integer
    Public _packetComplete As Boolean
    Private _receivingPacket As Boolean
    Private _receiveSeq As Byte
    Private _payloadLength As Integer
    Public _fileSize As Integer
    Public _transferFinished As Boolean
    Private _lastPacket() As Byte
    Private _transmitIndex As Integer
    Private _transmitLength As Integer
    Private _sendSeq As Byte
    Public _resumeRequested As Boolean
    Private _sizeField() As Byte
    Public _blockCount As Integer
    Private _receiveState As Integer = -1
    Private _sendState As Integer = -1
    Private _chunkBuffer(99) As Byte
    Private _attemptTimer As New System.Windows.Forms.Timer
    Private _protocolTimer As New System.Windows.Forms.Timer
    Private _initTimer As New System.Windows.Forms.Timer
    Private _packetTimer As New System.Windows.Forms.Timer
    Private _receiveBuffer(108) As Byte
    Public _outputDirectory As String = ""
    Public _fileName As String = ""
    Private _transmitBuffer(108) As Byte
    Public _transmitIdle As Boolean = True
    Public _filePath As String = ""
    Private _localName(7) As Byte
    Private _remoteName(7) As Byte

    Public Sub New()
        AddHandler _attemptTimer.Tick, AddressOf AttemptTimer_Tick
        _attemptTimer.Interval = 20000
        AddHandler _protocolTimer.Tick, AddressOf ProtocolTimer_Tick
        _protocolTimer.Interval = 1000
        AddHandler _initTimer.Tick, Sub(sender As Object, e As EventArgs)
                                        _initTimer.Enabled = False
                                        SendPacket(BuildInit())
                                    End Sub
        _initTimer.Interval = 5000
        AddHandler _packetTimer.Tick, AddressOf PacketTimer_Tick
        _packetTimer.Interval = 600000
        _receiveSeq = 0
        _sendSeq = 0
    End Sub

    Public Sub AddTimeoutCallback(ByVal handler As TimeoutHandler)
        Dim current As TimeoutHandler = _timeoutCallback
        Dim previous As TimeoutHandler
        Do
            previous = current
            Dim combined As TimeoutHandler = CType([Delegate].Combine(previous, handler), TimeoutHandler)
            current = System.Threading.Interlocked.CompareExchange(Of TimeoutHandler)(_timeoutCallback, combined, previous)
        Loop While current IsNot previous
    End Sub

    Public Sub RemoveTimeoutCallback(ByVal handler As TimeoutHandler)
        Dim current As TimeoutHandler = _timeoutCallback
        Dim previous As TimeoutHandler
        Do
            previous = current
            Dim remaining As TimeoutHandler = CType([Delegate].Remove(previous, handler), TimeoutHandler)
            current = System.Threading.Interlocked.CompareExchange(Of TimeoutHandler)(_timeoutCallback, remaining, previous)
        Loop While current IsNot previous
    End Sub

    Public Sub AddErrorCallback(ByVal handler As ErrorHandler)
        Dim current As ErrorHandler = _errorCallback
        Dim previous As ErrorHandler
        Do
            previous = current
            Dim combined As ErrorHandler = CType([Delegate].Combine(previous, handler), ErrorHandler)
            current = System.Threading.Interlocked.CompareExchange(Of ErrorHandler)(_errorCallback, combined, previous)
        Loop While current IsNot previous
    End Sub

    Public Sub RemoveErrorCallback(ByVal handler As ErrorHandler)
        Dim current As ErrorHandler = _errorCallback
        Dim previous As ErrorHandler
        Do
            previous = current
            Dim remaining As ErrorHandler = CType([Delegate].Remove(previous, handler), ErrorHandler)
            current = System.Threading.Interlocked.CompareExchange(Of ErrorHandler)(_errorCallback, remaining, previous)
        Loop While current IsNot previous
    End Sub

    Public Sub AddStatusCallback(ByVal handler As StatusHandler)
        Dim current As StatusHandler = _statusCallback
        Dim previous As StatusHandler
        Do
            previous = current
            Dim combined As StatusHandler = CType([Delegate].Combine(previous, handler), StatusHandler)
            current = System.Threading.Interlocked.CompareExchange(Of StatusHandler)(_statusCallback, combined, previous)
        Loop While current IsNot previous
    End Sub

    Public Sub RemoveStatusCallback(ByVal handler As StatusHandler)
        Dim current As StatusHandler = _statusCallback
        Dim previous As StatusHandler
        Do
            previous = current
            Dim remaining As StatusHandler = CType([Delegate].Remove(previous, handler), StatusHandler)
            current = System.Threading.Interlocked.CompareExchange(Of StatusHandler)(_statusCallback, remaining, previous)
        Loop While current IsNot previous
    End Sub

    Public Sub AddChunkCallback(ByVal handler As ChunkWrittenHandler)
        Dim current As ChunkWrittenHandler = _chunkCallback
        Dim previous As ChunkWrittenHandler
        Do
            previous = current
            Dim combined As ChunkWrittenHandler = CType([Delegate].Combine(previous, handler), ChunkWrittenHandler)
            current = System.Threading.Interlocked.CompareExchange(Of ChunkWrittenHandler)(_chunkCallback, combined, previous)
        Loop While current IsNot previous
    End Sub

    Public Sub RemoveChunkCallback(ByVal handler As ChunkWrittenHandler)
        Dim current As ChunkWrittenHandler = _chunkCallback
        Dim previous As ChunkWrittenHandler
        Do
            previous = current
            Dim remaining As ChunkWrittenHandler = CType([Delegate].Remove(previous, handler), ChunkWrittenHandler)
            current = System.Threading.Interlocked.CompareExchange(Of ChunkWrittenHandler)(_chunkCallback, remaining, previous)
        Loop While current IsNot previous
    End Sub

    Public Sub AddFailureCallback(ByVal handler As FailureHandler)
        Dim current As FailureHandler = _failureCallback
        Dim previous As FailureHandler
        Do
            previous = current
            Dim combined As FailureHandler = CType([Delegate].Combine(previous, handler), FailureHandler)
            current = System.Threading.Interlocked.CompareExchange(Of FailureHandler)(_failureCallback, combined, previous)
        Loop While current IsNot previous
    End Sub

    Public Sub RemoveFailureCallback(ByVal handler As FailureHandler)
        Dim current As FailureHandler = _failureCallback
        Dim previous As FailureHandler
        Do
            previous = current
            Dim remaining As FailureHandler = CType([Delegate].Remove(previous, handler), FailureHandler)
            current = System.Threading.Interlocked.CompareExchange(Of FailureHandler)(_failureCallback, remaining, previous)
        Loop While current IsNot previous
    End Sub

    Public Sub AddStateCallback(ByVal handler As StateHandler)
        Dim current As StateHandler = _stateCallback
        Dim previous As StateHandler
        Do
            previous = current
            Dim combined As StateHandler = CType([Delegate].Combine(previous, handler), StateHandler)
            current = System.Threading.Interlocked.CompareExchange(Of StateHandler)(_stateCallback, combined, previous)
        Loop While current IsNot previous
    End Sub

    Public Sub RemoveStateCallback(ByVal handler As StateHandler)
        Dim current As StateHandler = _stateCallback
        Dim previous As StateHandler
        Do
            previous = current
            Dim remaining As StateHandler = CType([Delegate].Remove(previous, handler), StateHandler)
            current = System.Threading.Interlocked.CompareExchange(Of StateHandler)(_stateCallback, remaining, previous)
        Loop While current IsNot previous
    End Sub

    Public Sub AddBlockCallback(ByVal handler As BlockReadyHandler)
        Dim current As BlockReadyHandler = _blockCallback
        Dim previous As BlockReadyHandler
        Do
            previous = current
            Dim combined As BlockReadyHandler = CType([Delegate].Combine(previous, handler), BlockReadyHandler)
            current = System.Threading.Interlocked.CompareExchange(Of BlockReadyHandler)(_blockCallback, combined, previous)
        Loop While current IsNot previous
    End Sub

    Public Sub RemoveBlockCallback(ByVal handler As BlockReadyHandler)
        Dim current As BlockReadyHandler = _blockCallback
        Dim previous As BlockReadyHandler
        Do
            previous = current
            Dim remaining As BlockReadyHandler = CType([Delegate].Remove(previous, handler), BlockReadyHandler)
            current = System.Threading.Interlocked.CompareExchange(Of BlockReadyHandler)(_blockCallback, remaining, previous)
        Loop While current IsNot previous
    End Sub

    'get the local station name
    Public Function GetLocalName() As String
        Dim encoding As New System.Text.ASCIIEncoding
        Return encoding.GetString(_localName)
    End Function

    'set the local station name, padded with spaces to 8 bytes
    Public Sub SetLocalName(ByVal name As String)
        Dim encoding As New System.Text.ASCIIEncoding
        Dim count As Integer = encoding.GetBytes(name).Length
        System.Array.Copy(encoding.GetBytes(name), _localName, count)
        For i As Integer = count To 7
            _localName(i) = 32
        Next
    End Sub

    'get the remote station name
    Public Function GetRemoteName() As String
        Dim encoding As New System.Text.ASCIIEncoding
        Return encoding.GetString(_remoteName)
    End Function

    'set the remote station name, padded with spaces to 8 bytes
    Public Sub SetRemoteName(ByVal name As String)
        Dim encoding As New System.Text.ASCIIEncoding
        Dim count As Integer = encoding.GetBytes(name).Length
        System.Array.Copy(encoding.GetBytes(name), _remoteName, count)
        For i As Integer = count To 7
            _remoteName(i) = 32
        Next
    End Sub

    'public function
    Public Sub Shutdown()

        'used to halt the protocol
        _attemptTimer.Enabled = False
        _protocolTimer.Enabled = False
        _initTimer.Enabled = False
        _packetTimer.Enabled = False

        'close streams if needed
        If _outputStream IsNot Nothing Then _outputStream.Close()
        If _inputStream IsNot Nothing Then _inputStream.Close()
    End Sub

    'public function
    Public Function ReadTransmitByte() As Byte

        'get a byte of the packet
        Dim value As Byte = 0
        If _transmitIndex < _transmitLength Then
            value = _transmitBuffer(_transmitIndex)
            _transmitIndex += 1
        Else

            'end of the packet!
            _transmitIdle = True

            'timeout protection
            If _direction = 1 Then _attemptTimer.Enabled = True
        End If
        'return the result
        Return value
    End Function

    'public function
    Public Sub ProcessIncomingByte(ByVal value As Byte)

        'may we process any packet?
        If _transmitIdle = True Then

            'negotiation or command?
            If value = 1 Then

                'a new command, discard any previous command pending
                ClearReceiveBuffer()
                _packetComplete = False
                _payloadLength = 0
                _expectedLength = 0
                _receivingPacket = True

                'store the byte
                _receiveBuffer(_receiveCount) = value
                _receiveCount += 1
            Else

                If _receivingPacket And Not _packetComplete Then

                    _receiveBuffer(_receiveCount) = value
                    _receiveCount += 1

                    If _receiveCount = 2 Then
                        _payloadLength = value - 32 - 5
                        If _payloadLength >= 0 And _payloadLength <= 80 Then
                            _expectedLength = _payloadLength + 7
                        Else
                            _receivingPacket = False
                            _packetComplete = False
                            _payloadLength = 0
                            _expectedLength = 0
                            ClearReceiveBuffer()
                        End If
                    End If

                    'verify the expected length of the packet
                    If _receivingPacket And _receiveCount = _expectedLength Then

                        'command received
                        _packetComplete = True

                        'processable packet?
                        If ValidatePacket() Then RoutePacket()

                        'prepare for the next command
                        _receivingPacket = False
                        _packetComplete = False
                        _payloadLength = 0
                        _expectedLength = 0
                        ClearReceiveBuffer()
                    End If
                End If

            End If
        End If
    End Sub

    'command processing router
    Private Sub RoutePacket()

        'which direction?
        If _direction = 0 Then

            'receiving
            HandleReceivePacket()
        Else

            'sending
            HandleSendPacket()

        End If
    End Sub

    Private Sub HandleReceivePacket()

        'receiving side
        Select Case _receiveState

            Case 0
                'start receiving: waiting for the sender's S command
                'with sequence number zero
                If IsCommand(83) And IsSpaceSeq() Then

                    'own caps detected. note down the other side's capabilities
                    NoteCapabilities()

                    'send our caps
                    SendPacket(BuildCapsReply())

                    'increment our sequence number
                    _receiveSeq = CByte((_receiveSeq + 1) Mod 64)
                    _statusCallback.Invoke(1)
                    _receiveState = 1
                Else

                    'caps not detected
                    SendPacket(BuildError("Protocol error!"))
                    FailTransfer("protocol error while waiting for init packet.")
                End If

            Case 1
                'waiting for a FILE command with correct sequence number
                If IsCommand(70) And IsCurrentSeq() Then

                    'got a file. But get the size
                    ExtractFileSize()
                    ExtractFileName()

                    'create the output file inside the output directory
                    Dim path As String = _outputDirectory & "\" & _fileName
                    Dim baseDirectory As String = System.IO.Path.GetFullPath(_outputDirectory & "\")
                    Dim fullPath As String = System.IO.Path.GetFullPath(path)
                    If fullPath.Length > baseDirectory.Length AndAlso fullPath.StartsWith(baseDirectory, StringComparison.OrdinalIgnoreCase) Then
                        _outputStream = System.IO.File.Create(fullPath)

                        'send an ack command.
                        SendPacket(BuildAck(_receiveSeq))

                        'increment our sequence number
                        _receiveSeq = CByte((_receiveSeq + 1) Mod 64)
                        _statusCallback.Invoke(2)
                        _receiveState = 2
                    Else

                        'the file name leads outside the output directory
                        SendPacket(BuildError("Protocol error!"))
                        FailTransfer("invalid file name in file header.")
                    End If
                ElseIf IsCommand(66) And IsCurrentSeq() Then

                    'end of session: send the final ack command.
                    SendPacket(BuildFinalAck(_receiveSeq))

                    _statusCallback.Invoke(8)
                    _receiveState = -1
                    _sendState = -1
                ElseIf IsCommand(83) And IsPreviousSeq() Then

                    'send the same caps again.
                    SendPacket(BuildCapsReply())
                ElseIf IsCommand(90) And IsPreviousSeq() Then

                    'resend the ack for the prev command
                    SendPacket(BuildAck(CByte((_receiveSeq + 63) Mod 64)))
                Else

                    'issue the error
                    SendPacket(BuildError("Protocol error!"))
                    FailTransfer("protocol error while waiting for file header.")
                End If

            Case 2
                'waiting for file data
                If IsCommand(68) And IsCurrentSeq() Then

                    'file data packet. Write down and confirm
                    Dim data() As Byte = ExtractFileData()
                    Dim i As Integer = 0

                    'write to filesystem
                    While i < data.Length
                        _outputStream.WriteByte(data(i))
                        i += 1
                    End While

                    'send an ack command.
                    SendPacket(BuildAck(_receiveSeq))

                    'increment our sequence number
                    _receiveSeq = CByte((_receiveSeq + 1) Mod 64)

                    'notify the written chunk
                    _chunkCallback.Invoke()
                ElseIf IsCommand(68) And IsPreviousSeq() Then

                    'the last data packet was received already: resend the ack
                    SendPacket(BuildAck(CByte((_receiveSeq + 63) Mod 64)))
                ElseIf IsCommand(90) And IsCurrentSeq() Then

                    'end of file: close the output file
                    _outputStream.Close()

                    'back to waiting for a file header
                    _statusCallback.Invoke(3)
                    _receiveState = 1

                    'send an ack command.
                    SendPacket(BuildAck(_receiveSeq))

                    'increment our sequence number
                    _receiveSeq = CByte((_receiveSeq + 1) Mod 64)
                ElseIf IsCommand(70) And IsPreviousSeq() Then

                    'the file header was received already: resend the ack
                    SendPacket(BuildAck(CByte((_receiveSeq + 63) Mod 64)))
                Else
                    'issue the error
                    SendPacket(BuildError("Protocol error!"))
                    FailTransfer("protocol error while waiting for file data.")
                End If
        End Select

    End Sub

    'public function
    Public Sub BeginReceive()

        'start a receive
        _direction = 0

        'clear any counts
        _attempts = 0

        'init the seqs
        _receiveSeq = 0
        _sendSeq = 0

        'init the flags
        _transferFinished = False

        'not in any step
        _receiveState = -1
        _sendState = -1

        'clear all buffers
        ClearReceiveBuffer()
        ClearTransmitBuffer()

        'no command is currently received
        _packetComplete = False
        _payloadLength = 0
        _transmitLength = 0
        _receivingPacket = False

        'init the packet timer
        _packetTimer.Enabled = True

        'flag the starting
        _statusCallback.Invoke(0)
        _receiveState = 0
    End Sub

    'sending side
    Private Sub HandleSendPacket()

        'disable the attempt timer (a packet is always received or timeouts with
        'the protocol timer before this timer - ack expiration)
        _attemptTimer.Enabled = False
        _attemptGrace = False

        'a protocol error requires the transfer to be stopped
        If IsCommand(69) Then
            FailTransfer(ExtractError())
            Exit Sub
        End If


        'what step?
        Select Case _sendState

            Case 20
                'starting to send: waiting for the acknowledgement
                'of the init packet
                If IsCommand(65) And IsCurrentSeq() Then

                    'own caps detected: note the other's caps
                    NoteCapabilities()

                    'reset the attempt counter
                    _attempts = 0

                    'increment our sequence number
                    _sendSeq = CByte((_sendSeq + 1) Mod 64)

                    _blockCount = CountBlocks(_filePath)
                    _inputStream = System.IO.File.OpenRead(_filePath)
                    _sizeField = PadNumber(Math.Min(_blockCount, 999).ToString(), 999.ToString().Length)
                    _endOfFile = False

                    'now ready to send the FILE header: set up the state machine handler
                    _stateCallback.Invoke(21)
                    _sendState = 21

                    'send FILE command
                    SendPacket(BuildFileHeader())

                    'increment the attempt counter
                    _attempts += 1
                Else
                    'requires retransmission
                    Retransmit()
                End If

            Case 21
                'waiting for the file header acknowledgement
                If IsCommand(65) And IsCurrentSeq() Or IsCommand(78) And IsNextSeq() Then
                    'ack received
                    _attempts = 0

                    'increment our sequence number
                    _sendSeq = CByte((_sendSeq + 1) Mod 64)

                    'send the first data packet.
                    SendNextChunk()
                ElseIf IsCommand(78) Then

                    'file header NACK'ed: retransmit
                    Retransmit()
                Else
                    'don't know what to do
                    FailTransfer("Protocol error on sending file header.")
                End If

            Case 22
                'file is being sent...
                If IsCommand(65) And IsCurrentSeq() Or IsCommand(78) And IsNextSeq() Then
                    'ack received
                    _attempts = 0

                    'increment our sequence number
                    _sendSeq = CByte((_sendSeq + 1) Mod 64)

                    If _endOfFile = False Then
                        'send the next data packet.
                        SendNextChunk()
                    Else
                        'now ready to send the end of file
                        _stateCallback.Invoke(24)
                        _sendState = 24

                        'send END OF FILE
                        SendPacket(BuildEndOfFile())

                        'increment the attempt counter
                        _attempts += 1
                    End If

                ElseIf IsCommand(78) Then
                    'file data packet NACK'ed: retransmit
                    Retransmit()
                Else
                    'don't know what to do
                    FailTransfer("Protocol error on sending file data.")
                End If

            Case 24

                If IsCommand(65) And IsCurrentSeq() Or IsCommand(78) And IsNextSeq() Then

                    'positive confirmation
                    _inputStream.Close()
                    'no attempts are pending
                    _attempts = 0

                    'increment our sequence number
                    _sendSeq = CByte((_sendSeq + 1) Mod 64)

                    'now ready to send an end of session.
                    _stateCallback.Invoke(25)
                    _sendState = 25

                    'send a BREAK command
                    SendPacket(BuildBreak())

                    'increment the attempt counter
                    _attempts += 1
                ElseIf IsCommand(78) Then

                    'end of file is being retransmitted
                    Retransmit()
                Else

                    'don't know what to do
                    FailTransfer("Protocol error on sending end of file.")
                End If

            Case 25

                'end of session: waiting for confirmation
                If IsCommand(65) And IsCurrentSeq() Or IsCommand(78) And IsSpaceSeq() Then

                    'positive confirmation
                    'no attempts are pending
                    _attempts = 0

                    'session closed.
                    _statusCallback.Invoke(27)
                    _sendState = 27

                ElseIf IsCommand(78) And IsCurrentSeq() Then

                    'end of session is being retransmitted
                    Retransmit()
                Else

                    'don't know what to do
                    FailTransfer("Protocol error on sending break.")
                End If
        End Select

    End Sub

    'retransmission agent
    Private Sub Retransmit()

        'retransmit
        SendPacket(_lastPacket)

        'increment the attempt counter
        _attempts += 1

    End Sub

    'init function
    Public Sub BeginSend()

        'clear all seqs
        _receiveSeq = 0
        _sendSeq = 0

        'clear buffers
        ClearReceiveBuffer()
        ClearTransmitBuffer()
        _receivingPacket = False
        _packetComplete = False
        _payloadLength = 0
        _expectedLength = 0

        'start a send
        _direction = 1

        'clear counters
        _attempts = 0

        'not in any step now
        _receiveState = -1
        _sendState = -1

        'now waiting for the initial negotiation
        _stateCallback.Invoke(20)
        _sendState = 20

        'start the packet timer
        _packetTimer.Enabled = True

        'start the init timer
        _initTimer.Enabled = True
    End Sub

    'count the packets needed to send the file
    Private Function CountBlocks(ByVal path As String) As Integer

        'get the file length
        _inputStream = System.IO.File.OpenRead(path)
        Dim length As Long = _inputStream.Length
        Dim blocks As Integer = 0
        Dim done As Boolean = False
        Dim position As Long = 0
        While done = False
            Dim count As Integer = 0
            Dim full As Boolean = False
            While position < length And count < 80 And full = False
                Dim value As Byte = CByte(_inputStream.ReadByte())
                If value < 32 Or value = 127 Or value = 38 Or value = 35 Then
                    If count < 79 Then
                        count += 1
                        If value = 35 Or value = 38 Then
                            count += 1
                            position += 1
                        Else
                            count += 1
                            position += 1
                        End If
                    Else
                        full = True
                        _inputStream.Position = _inputStream.Position - 1

                    End If
                ElseIf value > 127 Then
                    'byte with the high bit set

                    value = CByte(value - 128)
                    'potentially unprintable. Use two-byte marker for printable safe transmission
                    'no free space for 3 characters: single character
                    If value < 32 Or value = 127 Or value = 38 Or value = 35 Then

                        'enough space
                        If count < 78 Then
                            count += 1
                            count += 1
                            If value < 32 Or value = 127 Then
                                count += 1
                                position += 1
                            ElseIf value = 35 Then
                                count += 1
                                position += 1
                            ElseIf value = 38 Then
                                count += 1
                                position += 1
                            Else
                                count += 1
                                position += 1
                            End If
                        Else
                            full = True
                            _inputStream.Position = _inputStream.Position - 1
                        End If
                    Else
                        If count < 79 Then
                            count += 1
                            count += 1
                            position += 1
                        Else
                            full = True
                            _inputStream.Position = _inputStream.Position - 1
                        End If

                    End If

                Else

                    count += 1
                    position += 1
                End If

            End While
            blocks = blocks + 1
            If position = length Then
                done = True
            End If

        End While

        _inputStream.Close()
        Return blocks
    End Function

    'send the next chunck of the file
    Private Sub SendNextChunk()
        _stateCallback.Invoke(22)
        _sendState = 22

        Dim count As Integer = 0
        Dim full As Boolean = False
        Dim length As Long = _inputStream.Length
        Dim sent As Long = 0
        While (_inputStream.Position < length And count < 80 And full = False)
            Dim value As Byte = CByte(_inputStream.ReadByte())
            If value < 32 Or value = 127 Or value = 38 Or value = 35 Then
                'potentially unprintable. Use two-byte marker for printable safe transmission
                'no free space: single character
                If count < 79 Then
                    _chunkBuffer(count) = 35
                    count += 1
                    If value = 35 Or value = 38 Then
                        _chunkBuffer(count) = value
                        count += 1
                        sent += 1
                    Else

                        _chunkBuffer(count) = CByte(value Xor 64)
                        count += 1
                        sent += 1
                    End If
                Else

                    full = True
                    _inputStream.Position = _inputStream.Position - 1

                End If
            ElseIf value > 127 Then
                'byte with the high bit set

                value = CByte(value - 128)
                'potentially unprintable. Use two-byte marker for printable safe transmission
                'no free space for 3 characters: single character
                If value < 32 Or value = 127 Or value = 38 Or value = 35 Then

                    'enough space
                    If count < 78 Then
                        'first is the & character
                        _chunkBuffer(count) = 38
                        count += 1

                        'then the # character
                        _chunkBuffer(count) = 35
                        count += 1

                        If value < 32 Or value = 127 Then
                            _chunkBuffer(count) = CByte(value Xor 64)
                            count += 1
                            sent += 1
                        ElseIf value = 35 Then
                            _chunkBuffer(count) = value
                            count += 1
                            sent += 1
                        ElseIf value = 38 Then
                            _chunkBuffer(count) = value
                            count += 1
                            sent += 1
                        Else
                            _chunkBuffer(count) = value
                            count += 1
                            sent += 1
                        End If
                    Else
                        full = True
                        _inputStream.Position = _inputStream.Position - 1
                    End If
                Else
                    If count < 79 Then

                        'first is the & character
                        _chunkBuffer(count) = 38
                        count += 1
                        'then the byte
                        _chunkBuffer(count) = value
                        count += 1
                        sent += 1
                    Else
                        full = True
                        _inputStream.Position = _inputStream.Position - 1
                    End If

                End If

            Else

                'printable
                _chunkBuffer(count) = value
                count += 1
                sent += 1
            End If


        End While

        _chunkLength = count
        If _inputStream.Position = length Then
            _endOfFile = True
        End If

        'send the chunck
        SendPacket(BuildDataPacket(_chunkBuffer, count))
        _attempts += 1
        _blockCallback.Invoke()
    End Sub

    'protocol timer event
    Private Sub ProtocolTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)

        'stop the protocol timer
        _protocolTimer.Enabled = False

        'notify the timeout
        _timeoutCallback.Invoke()
    End Sub

    'packet timer: 10 minutes between two packets..
    Private Sub PacketTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)

        'send the names again with the next packet
        _sendNames = True
    End Sub

    'attempt timer handler
    Private Sub AttemptTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)

        'attempt expired!
        If _receivingPacket And Not _packetComplete And Not _attemptGrace Then
            _attemptGrace = True
            _attemptTimer.Enabled = True
        Else
            _attemptTimer.Enabled = False
            _attemptGrace = False
            If _attempts < 4 Then

                'allow a retransmission
                Retransmit()
            Else

                'too many retries, giving up
                FailTransfer("maximum number of attempts exceeded!")
            End If
        End If
    End Sub

    'fatal error
    Private Sub FailTransfer(ByVal message As String)

        'stops the packet timer
        _packetTimer.Enabled = False
        _receiveState = -1
        _sendState = -1
        _attempts = 0
        If _direction = 0 Then
            _statusCallback.Invoke(101)
            _errorCallback.Invoke(message)
            If _outputStream IsNot Nothing Then _outputStream.Close()
        Else
            _stateCallback.Invoke(201)
            _failureCallback.Invoke(message)
            If _inputStream IsNot Nothing Then _inputStream.Close()
        End If
    End Sub

    'flush the packet "to be received" buffer
    Private Sub ClearReceiveBuffer()

        Dim i As Integer = 0
        While i < _receiveBuffer.Length
            _receiveBuffer(i) = 0
            i += 1
        End While

        _receiveCount = 0
    End Sub

    Private Sub ClearTransmitBuffer()

        Dim i As Integer = 0
        While i < _transmitBuffer.Length
            _transmitBuffer(i) = 0
            i += 1
        End While

        _transmitIndex = 0
    End Sub


    'text sending engine
    Private Sub SendPacket(ByVal packet() As Byte)

        'clear the packet buffers
        ClearTransmitBuffer()

        _transmitIdle = False
        _transmitIndex = 0

        'prepend the names if requested
        Dim header() As Byte
        If _sendNames Then
            ReDim header(GetNameHeader().Length - 1)
            header = GetNameHeader()
            System.Array.Copy(header, 0, _transmitBuffer, 0, header.Length)
            _sendNames = False
        Else

            ReDim header(-1)

        End If

        System.Array.Copy(packet, 0, _transmitBuffer, header.Length, packet.Length)

        'store the packet length
        _transmitLength = packet.Length + header.Length

        'store the packet to resend
        ReDim _lastPacket(_transmitLength - 1)

        'store the new packet
        System.Array.Copy(_transmitBuffer, _lastPacket, _transmitLength)
        _protocolTimer.Enabled = True
    End Sub

    'check the packet
    Private Function ValidatePacket() As Boolean

        'extract the packet checksum
        Dim received(2) As Byte
        System.Array.Copy(_receiveBuffer, _expectedLength - 3, received, 0, 3)

        Dim calculated() As Byte = ComputeCrc(_receiveBuffer)

        'compare the checksums
        If BytesEqual(calculated, received) Then
            'good CRC

            'process command
            Dim known As Boolean = False

            Select Case _receiveBuffer(3)
                Case 0, 65, 66, 68, 69, 70, 78, 83, 84, 90
                    known = True
            End Select
            If known Then
                If IsLengthValid() Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function


    'packet length verification
    Private Function IsLengthValid() As Boolean

        'verify the packet length (MAY BE NO BODY)
        If _payloadLength <= 80 Then
            Return True
        Else
            Return False
        End If
    End Function

    'verify the local name
    Private Function IsLocalNameValid() As Boolean
        Dim name(7) As Byte
        System.Array.Copy(_receiveBuffer, 9, name, 0, 8)
        If BytesEqual(name, _localName) Then
            Return True
        Else
            Return False
        End If

    End Function

    'verify the remote name
    Private Function IsRemoteNameValid() As Boolean
        Dim name(7) As Byte
        System.Array.Copy(_receiveBuffer, 1, name, 0, 8)
        If BytesEqual(name, _remoteName) Then
            Return True
        Else
            Return False
        End If

    End Function

    Private Function IsCommand(ByVal command As Byte) As Boolean

        'which command?
        If _receiveBuffer(3) = command Then
            Return True
        End If
        Return False
    End Function

    'verify the sequence number for the main state
    Private Function IsCurrentSeq() As Boolean

        'which direction?
        If _direction = 0 Then
            If _receiveBuffer(2) = EncodeSeq(_receiveSeq) Then Return True
        Else
            If _receiveBuffer(2) = EncodeSeq(_sendSeq) Then Return True
        End If

        Return False
    End Function

    'verify the next sequence number for the main state
    Private Function IsNextSeq() As Boolean

        'which direction?
        If _direction = 0 Then
            If _receiveBuffer(2) = EncodeSeq(CByte((_receiveSeq + 1) Mod 64)) Then Return True
        Else
            If _receiveBuffer(2) = EncodeSeq(CByte((_sendSeq + 1) Mod 64)) Then Return True

        End If
        Return False
    End Function

    'verify a space as sequence number
    Private Function IsSpaceSeq() As Boolean
        If _receiveBuffer(2) = 32 Then Return True

        Return False
    End Function

    'verify the previous sequence number for the main state
    Private Function IsPreviousSeq() As Boolean

        'which direction?
        If _direction = 0 Then
            If _receiveBuffer(2) = EncodeSeq(CByte((_receiveSeq + 63) Mod 64)) Then Return True
        Else
            If _receiveBuffer(2) = EncodeSeq(CByte((_sendSeq + 63) Mod 64)) Then Return True
        End If
        Return False
    End Function

    'extract the remote file name from the message
    Private Sub ExtractFileName()

        Dim nameBytes((_payloadLength - 999.ToString().Length) - 1) As Byte
        System.Array.Copy(_receiveBuffer, 4 + 999.ToString().Length, nameBytes, 0, _payloadLength - 999.ToString().Length)
        Dim encoding As New System.Text.ASCIIEncoding
        _fileName = encoding.GetString(nameBytes)
    End Sub

    'remote file size calculation
    Private Sub ExtractFileSize()

        Dim sizeBytes() As Byte
        Dim encoding As System.Text.ASCIIEncoding
        Dim text As String
        Dim digits As Integer = 999
        sizeBytes = New Byte((digits.ToString().Length) - 1) {}
        System.Array.Copy(_receiveBuffer, 4, sizeBytes, 0, 999.ToString().Length)
        encoding = New System.Text.ASCIIEncoding
        text = encoding.GetString(sizeBytes)
        _fileSize = Integer.Parse(text)
    End Sub

    'extract the new file data from the message
    Private Function ExtractFileData() As Byte()

        Dim encoded(_payloadLength - 1) As Byte
        Dim decoded(_payloadLength - 1) As Byte
        System.Array.Copy(_receiveBuffer, 4, encoded, 0, _payloadLength)
        Dim count As Integer = 0
        Dim i As Integer = 0
        While i < _payloadLength
            If encoded(i) = 35 Then
                'first level decoding
                i += 1
                If encoded(i) = 35 Or encoded(i) = 38 Then
                    decoded(count) = encoded(i)
                    count += 1
                    i += 1
                Else
                    decoded(count) = CByte(encoded(i) Xor 64)
                    count += 1
                    i += 1
                End If
            ElseIf encoded(i) = 38 Then
                'two level decoding
                i += 1
                If encoded(i) = 35 Then
                    i += 1
                    If encoded(i) = 35 Or encoded(i) = 38 Then
                        decoded(count) = CByte(encoded(i) + 128)
                        count += 1
                        i += 1
                    Else
                        decoded(count) = CByte((encoded(i) Xor 64) + 128)
                        count += 1
                        i += 1
                    End If
                Else
                    decoded(count) = CByte(encoded(i) + 128)
                    count += 1
                    i += 1
                End If

            Else
                'no decoding needed
                decoded(count) = encoded(i)
                count += 1
                i += 1
            End If
        End While

        'resize data array
        Dim result(count - 1) As Byte
        System.Array.Copy(decoded, 0, result, 0, count)
        Return result
    End Function

    'extract the exception from the message
    Private Function ExtractError() As String

        Dim text((_payloadLength) - 1) As Byte
        System.Array.Copy(_receiveBuffer, 4, text, 0, _payloadLength)
        Dim encoding As New System.Text.ASCIIEncoding
        'get the error as string
        Return encoding.GetString(text)
    End Function

    'valid check
    Private Function BytesEqual(ByVal first() As Byte, ByVal second() As Byte) As Boolean

        'check the two arrays
        If Not first.Length = second.Length Then
            Return False
        End If

        Dim i As Integer = 0
        While i < first.Length
            If Not first(i) = second(i) Then
                Return False
            End If
            i += 1

        End While

        Return True
    End Function

    Private Sub NoteCapabilities()

    End Sub

    Private Function BuildDataPacket(ByVal data() As Byte, ByVal length As Integer) As Byte()

        'create the buffer to send
        Dim packet(6 + length) As Byte

        'fill the buffer with the prefix
        System.Array.Copy(GetPrefix(), packet, GetPrefix().Length)

        'set the length, the sequence number, the typ, the padding
        packet(1) = CByte(37 + length)
        If _direction = 0 Then
            packet(2) = EncodeSeq(_receiveSeq)
        Else
            packet(2) = EncodeSeq(_sendSeq)

        End If
        packet(3) = CByte(Asc("D"))

        'fill the buffer with the message text
        System.Array.Copy(data, 0, packet, 4, length)

        'fill the buffer with the CRC
        System.Array.Copy(ComputeCrc(packet), 0, packet, 4 + length, 3)

        Return packet
    End Function

    Private Function BuildAck(ByVal seq As Byte) As Byte()

        'create the buffer to send
        Dim packet(6) As Byte

        'fill the buffer with the prefix
        System.Array.Copy(GetPrefix(), packet, GetPrefix().Length)

        'set the length, the sequence number, the typ, the padding
        packet(1) = 37
        packet(2) = EncodeSeq(seq)
        packet(3) = CByte(Asc("A"))

        'fill the buffer with the CRC
        System.Array.Copy(ComputeCrc(packet), 0, packet, 4, 3)

        Return packet
    End Function

    Private Function BuildFinalAck(ByVal seq As Byte) As Byte()

        'stop the packet timer and send the names again
        _packetTimer.Enabled = False
        _sendNames = True

        'create the buffer to send
        Dim packet(6) As Byte

        'fill the buffer with the prefix
        System.Array.Copy(GetPrefix(), packet, GetPrefix().Length)

        'set the length, the sequence number, the typ, the padding
        packet(1) = 37
        packet(2) = EncodeSeq(seq)
        packet(3) = CByte(Asc("A"))

        'fill the buffer with the CRC
        System.Array.Copy(ComputeCrc(packet), 0, packet, 4, 3)

        Return packet
    End Function

    Private Function BuildCapsReply() As Byte()

        'create the buffer to send
        Dim packet(12) As Byte

        'send the names again
        _sendNames = True

        'fill the buffer with the prefix
        System.Array.Copy(GetPrefix(), packet, GetPrefix().Length)

        'set the length, the sequence number, the typ, the padding
        packet(1) = 43
        packet(2) = 32
        packet(3) = CByte(Asc("A"))
        packet(4) = CByte(Asc("P"))
        packet(5) = EncodeSeq(0)
        packet(6) = EncodeSeq(0)
        packet(7) = EncodeSeq(0)
        packet(8) = 32
        packet(9) = 35

        'fill the buffer with the CRC
        System.Array.Copy(ComputeCrc(packet), 0, packet, 10, 3)

        Return packet
    End Function

    Private Function BuildNak() As Byte()

        'create the buffer to send
        Dim packet(6) As Byte

        'fill the buffer with the prefix
        System.Array.Copy(GetPrefix(), packet, GetPrefix().Length)


        'set the length, the sequence number, the typ, the padding
        packet(1) = 37
        'which direction?
        If _direction = 0 Then
            packet(2) = EncodeSeq(_receiveSeq)
        Else
            packet(2) = EncodeSeq(_sendSeq)

        End If
        packet(3) = CByte(Asc("N"))

        'fill the buffer with the CRC
        System.Array.Copy(ComputeCrc(packet), 0, packet, 4, 3)

        Return packet
    End Function

    Private Function BuildInit() As Byte()

        'create the buffer to send
        Dim packet(12) As Byte

        'send the names again
        _sendNames = True
        _sendSeq = 0

        'fill the buffer with the prefix
        System.Array.Copy(GetPrefix(), packet, GetPrefix().Length)


        'set the length, the sequence number, the typ, the padding
        packet(1) = 43

        packet(2) = EncodeSeq(_sendSeq)


        packet(3) = CByte(Asc("S"))
        packet(4) = CByte(Asc("P"))
        packet(5) = EncodeSeq(0)
        packet(6) = EncodeSeq(0)
        packet(7) = EncodeSeq(0)
        packet(8) = 32
        packet(9) = 35

        System.Array.Copy(ComputeCrc(packet), 0, packet, 10, 3)
        Return packet
    End Function

    Private Function BuildBreak() As Byte()


        'stop the packet timer and send the names again
        _packetTimer.Enabled = False
        _sendNames = True

        'create the buffer to send
        Dim packet(6) As Byte

        'fill the buffer with the prefix
        System.Array.Copy(GetPrefix(), packet, GetPrefix().Length)

        'set the length, the sequence number, the typ, the padding
        packet(1) = 37

        'which direction?
        If _direction = 0 Then
            packet(2) = EncodeSeq(_receiveSeq)

        Else
            packet(2) = EncodeSeq(_sendSeq)

        End If
        packet(3) = CByte(Asc("B"))

        'fill the buffer with the CRC
        System.Array.Copy(ComputeCrc(packet), 0, packet, 4, 3)
        Return packet
    End Function

    Private Function BuildFileHeader() As Byte()


        'find the short name of the file: Vecchio\Nuovo\pippo.txt or Vecchio/Nuovo/pippo.txt becomes pippo.txt.
        Dim pattern As String = "^.*[\\/]"
        Dim shortName As String = System.Text.RegularExpressions.Regex.Replace(_filePath, pattern, "")

        'convert the file name into a byte array
        Dim encoding As New System.Text.ASCIIEncoding
        Dim nameBytes As Byte() = encoding.GetBytes(shortName)
        If nameBytes.Length > 80 - _sizeField.Length Then ReDim Preserve nameBytes(80 - _sizeField.Length - 1)
        'create the buffer to send
        Dim packet(6 + nameBytes.Length + _sizeField.Length) As Byte

        'fill the buffer with the prefix
        System.Array.Copy(GetPrefix(), packet, GetPrefix().Length)


        'set the length, the sequence number, the typ, the padding
        packet(1) = CByte(37 + nameBytes.Length + _sizeField.Length)

        If _direction = 0 Then
            packet(2) = EncodeSeq(_receiveSeq)
        Else
            packet(2) = EncodeSeq(_sendSeq)

        End If
        packet(3) = CByte(Asc("F"))

        System.Array.Copy(_sizeField, 0, packet, 4, _sizeField.Length)

        System.Array.Copy(nameBytes, 0, packet, 4 + _sizeField.Length, nameBytes.Length)

        'fill the buffer with the CRC
        System.Array.Copy(ComputeCrc(packet), 0, packet, 4 + nameBytes.Length + _sizeField.Length, 3)

        Return packet
    End Function

    Private Function BuildEndOfFile() As Byte()

        'create the buffer to send
        Dim packet(6) As Byte

        'fill the buffer with the prefix
        System.Array.Copy(GetPrefix(), packet, GetPrefix().Length)

        'set the length, the sequence number, the typ, the padding
        packet(1) = 37

        'which direction?
        If _direction = 0 Then
            packet(2) = EncodeSeq(_receiveSeq)

        Else
            packet(2) = EncodeSeq(_sendSeq)

        End If
        packet(3) = CByte(Asc("Z"))

        'fill the buffer with the CRC
        System.Array.Copy(ComputeCrc(packet), 0, packet, 4, 3)

        Return packet
    End Function

    'send an error
    Private Function BuildError(ByVal message As String) As Byte()


        'stop the packet timer and send the names again
        _packetTimer.Enabled = False
        _sendNames = True

        'convert the message into a byte array
        Dim encoding As New System.Text.ASCIIEncoding
        Dim text As Byte() = encoding.GetBytes(message)

        'create the buffer to send
        Dim packet(6 + text.Length) As Byte

        'fill the buffer with the prefix
        System.Array.Copy(GetPrefix(), packet, GetPrefix().Length)

        'set the length, the sequence number, the typ, the padding
        packet(1) = CByte(37 + (text.Length))

        If _direction = 0 Then
            packet(2) = EncodeSeq(_receiveSeq)
        Else
            packet(2) = EncodeSeq(_sendSeq)

        End If
        packet(3) = CByte(Asc("E"))

        'fill the buffer with the message text
        System.Array.Copy(text, 0, packet, 4, text.Length)

        'fill the buffer with the CRC
        System.Array.Copy(ComputeCrc(packet), 0, packet, 4 + (text.Length), 3)

        Return packet
    End Function

    Private Function BuildEmpty() As Byte()

        'create the buffer to send
        Dim packet(6) As Byte

        'fill the buffer with the prefix
        System.Array.Copy(GetPrefix(), packet, GetPrefix().Length)

        'set the length, the sequence number, the typ, the padding
        packet(1) = 37
        If _direction = 0 Then
            packet(2) = EncodeSeq(_receiveSeq)
        Else
            packet(2) = EncodeSeq(_sendSeq)

        End If
        packet(3) = 0

        'fill the buffer with the CRC
        System.Array.Copy(ComputeCrc(packet), 0, packet, 4, 3)

        Return packet
    End Function

    Private Function BuildTransaction() As Byte()

        'create the buffer to send
        Dim packet(6) As Byte

        'fill the buffer with the prefix
        System.Array.Copy(GetPrefix(), packet, GetPrefix().Length)


        'set the length, the sequence number, the typ, the padding
        packet(1) = 37

        'which direction?
        If _direction = 0 Then
            packet(2) = EncodeSeq(_receiveSeq)

        Else
            packet(2) = EncodeSeq(_sendSeq)

        End If
        packet(3) = CByte(Asc("T"))

        'fill the buffer with the CRC
        System.Array.Copy(ComputeCrc(packet), 0, packet, 4, 3)

        Return packet
    End Function

    Private Function GetPrefix() As Byte()

        'one byte
        Dim prefix(0) As Byte
        prefix(0) = 1
        Return prefix
    End Function

    'name header: 22 bytes
    Private Function GetNameHeader() As Byte()

        'local name between spaces
        Dim header(21) As Byte
        header(0) = 32
        System.Array.Copy(_localName, 0, header, 1, 8)
        header(9) = 32

        'the two descriptors plus the space
        header(10) = 68
        header(11) = 69
        header(12) = 32

        System.Array.Copy(_remoteName, 0, header, 13, 8)
        header(21) = 32

        Return header
    End Function

    Private Function ComputeChecksum(ByVal packet As Byte()) As Byte

        'get the length and the seq of the packet
        Dim lengthByte As Byte = packet(1)
        Dim seqByte As Byte = packet(2)
        Dim typeByte As Byte = packet(3)

        Dim length As Byte = CByte(lengthByte - 32)
        'calculate the checksum
        Dim sum As Byte = 0
        Dim i As Integer = 20
        While i < length + 20
            sum += packet(i)
            i += 1
        End While

        'calcualte the first 8
        Dim total As Byte = CByte(lengthByte + seqByte + typeByte + sum)

        'clear the second byte
        Dim high As Byte = CByte(total And &HC0)

        'append
        Dim folded As Byte = CByte(high \ &H40 + total)

        'clear
        Dim masked As Byte = CByte(folded And &H3F)

        'continue
        Dim result As Byte = CByte(masked + 32)

        Return result

    End Function

    Private Function ComputeCrc(ByVal packet() As Byte) As Byte()
        'get the data to be processed

        Dim result(2) As Byte

        Dim crc As Integer = 0
        Dim index As Integer = 1
        Dim value As Byte = 0
        Dim nibble As Integer = 0
        Dim remaining As Byte = CByte(packet(1) - 32 - 2)

        Do
            value = packet(index)

            If value > 127 Then value = CByte(value And 127)
            nibble = (crc Xor value) And 15
            crc = (crc \ 16) Xor (nibble * &H1081)
            nibble = (crc Xor CInt(value \ 16)) And 15
            crc = (crc \ 16) Xor (nibble * &H10CF)
            index += 1
            remaining = CByte(remaining - 1)
        Loop Until remaining <= 0

        result(0) = CByte(((crc And 61440) >> 12) + 32)
        result(1) = CByte(((crc And 4032) >> 6) + 32)
        result(2) = CByte((crc And 63) + 32)

        Return result

    End Function

    Private Function PadNumber(ByVal text As String, ByVal width As Integer) As Byte()

        'pad the value to the given width
        Dim padded(width - 1) As Byte
        Dim i As Integer
        'fill it with 0s
        For i = 0 To width - 1
            padded(i) = &H30
        Next
        Dim encoding As New System.Text.ASCIIEncoding
        Dim digits As Byte() = encoding.GetBytes(text)
        If text.Length <= width Then
            'pad the last positions at right
            System.Array.Copy(digits, 0, padded, (width - digits.Length), digits.Length)

        Else
            System.Array.Copy(digits, digits.Length - (width), padded, 0, width)
        End If

        Return padded
    End Function

    'translate the byte array into an integer
    Private Function ParseNumber(ByVal digits() As Byte) As Integer


        'translate the structure
        Dim encoding As New System.Text.ASCIIEncoding

        Dim text As String = encoding.GetString(digits)

        Dim number As Integer = Integer.Parse(text)


        Return number
    End Function

    'encode a number to comply to the sequence numbering standard
    Private Function EncodeSeq(ByVal seq As Byte) As Byte

        Return CByte(seq + 32)
    End Function

    Public Delegate Sub StatusHandler(ByVal status As Integer)
    Public Delegate Sub StateHandler(ByVal state As Integer)
    Public Delegate Sub FailureHandler(ByVal message As String)
    Public Delegate Sub BlockReadyHandler()
    Public Delegate Sub ErrorHandler(ByVal message As String)
    Public Delegate Sub ChunkWrittenHandler()
    Public Delegate Sub TimeoutHandler()

End Class
