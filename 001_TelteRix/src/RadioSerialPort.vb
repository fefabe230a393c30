''' <summary>
''' Drives a transceiver over a serial line with short text commands that end in the byte &amp;H3B,
''' and keeps a table of reference ellipsoids plus an Earth-radius function. LoadSettings copies
''' port and line settings from RigSettings into fields, OpenPort applies them to one SerialPort,
''' and the query, set and PTT methods then write commands to that port. Replies arrive on the
''' port's DataReceived thread, which splits them at &amp;H3B into a ten-slot ring buffer guarded by
''' objRecvLock. bParseStatus, running on the caller's thread, drains that ring through ParseMessage
''' into the cached frequency and mode. GetBand maps the cached frequency to a band name, and the
''' Ellipsoids module builds its lookup table once in its shared constructor.
''' </summary>
Public NotInheritable Class RadioSerialPort

    ''' <summary>
    ''' The one port that every command is written to and every reply is read from; OpenPort reopens
    ''' this same object rather than replacing it.
    ''' </summary>
    Private pobjCOMtrx As New IO.Ports.SerialPort
    ''' <summary>
    ''' Source of the port, line and PTT settings; LoadSettings reloads it, and AssertLines and
    ''' ReleaseLines read its PTT choices directly on each call.
    ''' </summary>
    Private pobjPortList As New RigSettings
    ''' <summary>
    ''' Port settings are held as text between LoadSettings and OpenPort. After LoadSettings, stop
    ''' bits and parity hold enum names such as "One" or "Even" when the stored value was
    ''' recognised, and OpenPort matches them without regard to case.
    ''' </summary>
    Private Psclected_port_name As String = ""
    Private Psclected_port_baud As String = ""
    Private Psclected_port_databits As String = ""
    Private Psclected_port_stopbits As String = ""
    Private Psclected_port_parity As String = ""
    ''' <summary>
    ''' OpenPort applies these line states: bDTR sets DtrEnable, and bRST sets RtsEnable only when
    ''' bRTS (RTS handshaking) is off.
    ''' </summary>
    Private bDTR As Boolean = True
    Private bRST As Boolean = True
    Private bRTS As Boolean
    ''' <summary>
    ''' Cached frequency and mode; they change only when bParseStatus drains a matching reply, or
    ''' when LoadSettings resets them.
    ''' </summary>
    Private sFreq As String = "00000000"
    Private sMode As String = "None"
    ''' <summary>
    ''' Ring of ten received messages of 16 bytes each; the first index picks the slot and the
    ''' second the byte within it.
    ''' </summary>
    Private arrRecv(9, 15) As Byte
    ''' <summary>
    ''' When recIdx equals recCur, the ring is empty if iNrMessages is 0 and full if it is 10.
    ''' </summary>
    Private recIdx As Integer 'holds the first unread message
    Private recCur As Integer 'holds the position to write next received message
    ''' <summary>
    ''' Count of complete messages waiting in the ring; the receive handler raises it and
    ''' bReadMessage lowers it, both under objRecvLock.
    ''' </summary>
    Private iNrMessages As Integer
    Private iMesLength As Integer 'holds the length of the current message read in 
    ''' <summary>
    ''' Guards the ring fields, because the receive handler runs on a serial-port thread while
    ''' parsing runs on the caller's thread.
    ''' </summary>
    Private ReadOnly objRecvLock As New Object

    Public Sub New()

        ' Has DataReceived raised for each waiting byte; where the threshold setter is not
        ' implemented, SerialReceive polls the port from a shared timer instead.
        RaiseOnEveryByte(pobjCOMtrx)
        AddHandler pobjCOMtrx.DataReceived, AddressOf pobjReceivedData

    End Sub

    ''' <summary>
    ''' Reads every waiting byte at once, appends them to the current ring slot, and closes the slot
    ''' at each &amp;H3B.
    ''' </summary>
    Private Sub pobjReceivedData(ByVal sender As Object, ByVal e As IO.Ports.SerialDataReceivedEventArgs)

        ' A message can arrive split over several events, so iMesLength and recCur carry a partial
        ' message over to the next call. Example: "FA00014074;" arriving as "FA000" and then
        ' "14074;" fills positions 0 to 4 and then 5 to 10, and only the &H3B completes it.
        Dim iBCount As Integer = pobjCOMtrx.BytesToRead
        Dim b As Byte
        Dim InByte(iBCount - 1) As Byte
        Dim i As Integer
        pobjCOMtrx.Read(InByte, 0, iBCount)

        SyncLock objRecvLock
        For i = 0 To iBCount - 1
            b = InByte(i)
            ' The ring is full when recIdx equals recCur while messages are waiting; bytes are
            ' then dropped until bReadMessage frees a slot, so unread messages are never
            ' overwritten.
            If recIdx <> recCur OrElse iNrMessages <= 0 Then
                arrRecv(recCur, iMesLength) = b
                ' Length stops at 15, so a message longer than 16 bytes keeps overwriting its last
                ' position instead of spilling into the next slot.
                If iMesLength < 15 Then
                    iMesLength += 1
                End If
                ' The terminator is stored with the message before the slot is closed, and
                ' bReadMessage stops on it.
                If b = &H3B Then 'if end of message then separate it by other messages
                    iMesLength = 0
                    iNrMessages += 1
                    ' The slot index wraps from 9 back to 0.
                    If recCur < 9 Then
                        recCur += 1
                    Else
                        recCur = 0
                    End If
                End If
            End If
        Next
        End SyncLock

    End Sub

    ''' <summary>
    ''' Returns False without touching the port fields when the configured port is "None", so a
    ''' later OpenPort uses whatever was loaded before.
    ''' </summary>
    Public Function LoadSettings() As Boolean

        ' Drains replies already queued, so stale messages are not parsed after the caches are
        ' reset just below.
        bParseStatus()
        sFreq = "0000000000"
        sMode = "None"
        pobjPortList.ReloadSettings()

        If pobjPortList.GetComPort() <> "None" Then
            Psclected_port_name = pobjPortList.GetComPort()
            Psclected_port_baud = pobjPortList.GetBaudRate()
            Psclected_port_databits = pobjPortList.GetDataBits()
            Psclected_port_stopbits = pobjPortList.GetStopBits()

            ' Stop bits stored as "1" or "2" become the StopBits enum names that OpenPort compares
            ' against; any other stored text is kept as read.
            Select Case pobjPortList.GetStopBits()
                Case "1"
                    Psclected_port_stopbits = IO.Ports.StopBits.One.ToString()
                Case "2"
                    Psclected_port_stopbits = IO.Ports.StopBits.Two.ToString()
            End Select

            ' Parity names are passed through the Parity enum so they match OpenPort's
            ' comparisons; an unlisted value leaves the previous parity text in place.
            Select Case pobjPortList.GetParity()
                Case "None"
                    Psclected_port_parity = IO.Ports.Parity.None.ToString()
                Case "Even"
                    Psclected_port_parity = IO.Ports.Parity.Even.ToString()
                Case "Mark"
                    Psclected_port_parity = IO.Ports.Parity.Mark.ToString()
                Case "Odd"
                    Psclected_port_parity = IO.Ports.Parity.Odd.ToString()
                Case "Space"
                    Psclected_port_parity = IO.Ports.Parity.Space.ToString()
            End Select

            ' Only the flags are stored here; they reach the hardware when OpenPort runs.
            bDTR = pobjPortList.GetDtrHigh()
            bRST = pobjPortList.GetRtsHigh()
            bRTS = pobjPortList.GetRtsHandshake()
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Reopens the port with the loaded settings, so LoadSettings must run first: the empty initial
    ''' baud and data-bits text makes Integer.Parse throw and the method return False. Any exception
    ''' yields False with the port closed.
    ''' </summary>
    Public Function OpenPort() As Boolean
        Try
            ' The port is closed first because PortName cannot be changed while the port is open.
            If pobjCOMtrx.IsOpen Then
                pobjCOMtrx.Close()
            End If
            pobjCOMtrx.PortName = Psclected_port_name
            pobjCOMtrx.BaudRate = Integer.Parse(Psclected_port_baud)
            pobjCOMtrx.DataBits = Integer.Parse(Psclected_port_databits)

            ' Text that matches no name leaves the port's previous StopBits setting; the parity
            ' chain below behaves the same way.
            If Psclected_port_stopbits.ToLower() = "none" Then
                pobjCOMtrx.StopBits = IO.Ports.StopBits.None
            ElseIf Psclected_port_stopbits.ToLower() = "one" Then
                pobjCOMtrx.StopBits = IO.Ports.StopBits.One
            ElseIf Psclected_port_stopbits.ToLower() = "onepointfive" Then
                pobjCOMtrx.StopBits = IO.Ports.StopBits.OnePointFive
            ElseIf Psclected_port_stopbits.ToLower() = "two" Then
                pobjCOMtrx.StopBits = IO.Ports.StopBits.Two
            End If

            If Psclected_port_parity.ToLower() = "none" Then
                pobjCOMtrx.Parity = IO.Ports.Parity.None
            ElseIf Psclected_port_parity.ToLower() = "even" Then
                pobjCOMtrx.Parity = IO.Ports.Parity.Even
            ElseIf Psclected_port_parity.ToLower() = "odd" Then
                pobjCOMtrx.Parity = IO.Ports.Parity.Odd
            ElseIf Psclected_port_parity.ToLower() = "mark" Then
                pobjCOMtrx.Parity = IO.Ports.Parity.Mark
            ElseIf Psclected_port_parity.ToLower() = "space" Then
                pobjCOMtrx.Parity = IO.Ports.Parity.Space
            End If

            pobjCOMtrx.DtrEnable = bDTR
            ' With RTS handshaking the port drives RTS itself, so RtsEnable is set only in the
            ' no-handshake branch.
            If bRTS Then
                pobjCOMtrx.Handshake = IO.Ports.Handshake.RequestToSend
            Else
                pobjCOMtrx.Handshake = IO.Ports.Handshake.None
                pobjCOMtrx.RtsEnable = bRST
            End If

            pobjCOMtrx.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Also returns True when the port was already closed.
    ''' </summary>
    Public Function ClosePort() As Boolean
        Try
            If pobjCOMtrx.IsOpen Then
                pobjCOMtrx.Close()
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends the query and then parses only what has already arrived, so the returned value can
    ''' come from an earlier reply; a reply still in transit is picked up on a later call. Always
    ''' returns True. The parameter shadows the field, hence Me.sFreq.
    ''' </summary>
    Public Function GetFrequency(ByRef sFreq As String) As Boolean
        vGetFreq()
        bParseStatus()
        sFreq = Me.sFreq
        Return True
    End Function

    ''' <summary>
    ''' Follows the same query-then-drain pattern for the mode; sMode stays "None" until an MD reply
    ''' has been parsed.
    ''' </summary>
    Public Function GetMode(ByRef sMode As String) As Boolean
        vGetMODE()
        bParseStatus()
        sMode = Me.sMode
        Return True
    End Function

    ''' <summary>
    ''' Sends nothing and works only from the cached frequency, so GetFrequency should run first to
    ''' refresh it. Returns False with "None" when the value parses badly or lies outside every
    ''' range.
    ''' </summary>
    Public Function GetBand(ByRef sBand As String) As Boolean
        sBand = "None"
        ' Text of 12 or more characters is skipped. Shorter text that exceeds Integer.MaxValue or
        ' holds non-digits makes Parse throw and counts as 0, which matches no band.
        If sFreq <> "" And sFreq.Length < 12 Then
            Dim f As Integer = 0
            Try
                f = Integer.Parse(sFreq)
            Catch
                f = 0
            End Try

            ' Ranges include both ends. Example: a cached "00014074000" parses to 14074000, which
            ' lies between 14000000 and 14350000, so the band is "20m".
            If f >= 1799999 AndAlso f <= 2000000 Then
                sBand = "160m"
            ElseIf f >= 3500000 AndAlso f <= 4000000 Then
                sBand = "80m"
            ElseIf f >= 7000000 AndAlso f <= 7300000 Then
                sBand = "40m"
            ElseIf f >= 10100000 AndAlso f <= 10150000 Then
                sBand = "30m"
            ElseIf f >= 14000000 AndAlso f <= 14350000 Then
                sBand = "20m"
            ElseIf f >= 18068000 AndAlso f <= 18168000 Then
                sBand = "17m"
            ElseIf f >= 21000000 AndAlso f <= 21450000 Then
                sBand = "15m"
            ElseIf f >= 24890000 AndAlso f <= 24990000 Then
                sBand = "12m"
            ElseIf f >= 28000000 AndAlso f <= 29700000 Then
                sBand = "10m"
            ElseIf f >= 50000000 AndAlso f <= 54000000 Then
                sBand = "6m"
            ElseIf f >= 144000000 AndAlso f <= 148000000 Then
                sBand = "2m"
            ElseIf f >= 420000000 AndAlso f <= 450000000 Then
                sBand = "70cm"
            End If
        End If

        If sBand = "None" Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Applies each PTT method enabled in settings (CAT command, RTS or DTR), and more than one may
    ''' apply. The port must be open, because Write throws on a closed port. Always returns True.
    ''' </summary>
    Public Function AssertLines() As Boolean
        If pobjPortList.GetPttCat() Then vSet_PTT_ON()
        If pobjPortList.GetPttOnRts() Then pobjCOMtrx.RtsEnable = True
        If pobjPortList.GetPttOnDtr() Then pobjCOMtrx.DtrEnable = True
        Return True
    End Function

    ''' <summary>
    ''' Undoes AssertLines with the same three checks, sending the off command and dropping RTS or
    ''' DTR.
    ''' </summary>
    Public Function ReleaseLines() As Boolean
        If pobjPortList.GetPttCat() Then vset_PTT_OFF()
        If pobjPortList.GetPttOnRts() Then pobjCOMtrx.RtsEnable = False
        If pobjPortList.GetPttOnDtr() Then pobjCOMtrx.DtrEnable = False
        Return True
    End Function

    ''' <summary>
    ''' Empties the whole ring, keeping the last frequency and the last mode seen. Returns True if
    ''' either was updated; unrecognised messages are consumed and discarded.
    ''' </summary>
    Private Function bParseStatus() As Boolean

        Dim sP As Char = ChrW(0)
        Dim sD As String = ""
        Dim bRtn As Boolean = False
        ' The loop ends because each ParseMessage call made while messages are waiting consumes
        ' one through bReadMessage.
        While iNrMessages > 0
            If ParseMessage(sP, sD) Then
                If sP = "f"c Then   ' got the frequency
                    sFreq = sD
                    bRtn = True
                ElseIf sP = "m"c Then ' we got the mode
                    sMode = sD
                    bRtn = True
                End If
            End If
        End While
        Return bRtn

    End Function

    ''' <summary>
    ''' Only the first three bytes of the 207-byte buffer are sent: the two command letters and the
    ''' terminator.
    ''' </summary>
    Private Sub vGetFreq()

        Dim sMsg(206) As Byte
        sMsg(0) = CType(Asc("F"), Byte)
        sMsg(1) = CType(Asc("A"), Byte)
        sMsg(2) = &H3B
        pobjCOMtrx.Write(sMsg, 0, 3)
    End Sub

    Private Sub vGetMODE()

        Dim sMsg(206) As Byte
        sMsg(0) = CType(Asc("M"), Byte)
        sMsg(1) = CType(Asc("D"), Byte)
        sMsg(2) = CType(Asc("0"), Byte)
        sMsg(3) = &H3B
        pobjCOMtrx.Write(sMsg, 0, 4)

    End Sub

    ''' <summary>
    ''' The on and off commands differ only in the digit after "MX".
    ''' </summary>
    Private Sub vSet_PTT_ON()

        Dim sMsg(206) As Byte
        sMsg(0) = CType(Asc("M"), Byte)
        sMsg(1) = CType(Asc("X"), Byte)
        sMsg(2) = CType(Asc("1"), Byte)
        sMsg(3) = &H3B
        pobjCOMtrx.Write(sMsg, 0, 4)

    End Sub

    Private Sub vset_PTT_OFF()
        Dim sMsg(206) As Byte
        sMsg(0) = CType(Asc("M"), Byte)
        sMsg(1) = CType(Asc("X"), Byte)
        sMsg(2) = CType(Asc("0"), Byte)
        sMsg(3) = &H3B
        pobjCOMtrx.Write(sMsg, 0, 4)
    End Sub

    ''' <summary>
    ''' Pads the value with leading "0" characters to eight digits before sending. Example:
    ''' "7074000" (7 characters) gets one zero and goes out as FA07074000 plus &amp;H3B, 11 bytes in
    ''' all. Longer text is sent unpadded, because a loop from 1 to a negative bound does not run.
    ''' </summary>
    Public Sub SetFrequency(ByVal sFreq As String)
        Dim sMsg(206) As Byte
        Dim iIdx As Integer = 0
        sMsg(iIdx) = CType(Asc("F"), Byte) : iIdx += 1
        sMsg(iIdx) = CType(Asc("A"), Byte) : iIdx += 1

        For lZ1 As Integer = 1 To 8 - sFreq.Length
            sMsg(iIdx) = CType(Asc("0"), Byte) : iIdx += 1
        Next lZ1

        For lZ2 As Integer = 0 To sFreq.Length - 1
            sMsg(iIdx) = CType(AscW(sFreq.Substring(lZ2, 1)), Byte)
            iIdx += 1
        Next lZ2

        ' iIdx now points just past the last digit, so the terminator goes there and the count
        ' written is iIdx + 1.
        sMsg(iIdx) = &H3B
        pobjCOMtrx.Write(sMsg, 0, iIdx + 1)
    End Sub

    ''' <summary>
    ''' Writes "MD0" followed by one mode-code character; the codes are the same ones ParseMessage
    ''' decodes from replies.
    ''' </summary>
    Public Sub SetMode(ByVal sMode As String)

        Dim sMsg(206) As Byte
        Dim lCurIdx As Integer = 0
        sMsg(lCurIdx) = CType(Asc("M"), Byte) : lCurIdx += 1
        sMsg(lCurIdx) = CType(Asc("D"), Byte) : lCurIdx += 1

        sMsg(lCurIdx) = CType(Asc("0"), Byte) : lCurIdx += 1

        ' Any unlisted mode name sends the same code as "USB".
        Select Case sMode
            Case "LSB"
                sMsg(lCurIdx) = CType(Asc("1"), Byte)
            Case "USB"
                sMsg(lCurIdx) = CType(Asc("2"), Byte)
            Case "CW"
                sMsg(lCurIdx) = CType(Asc("3"), Byte)
            Case "FM"
                sMsg(lCurIdx) = CType(Asc("4"), Byte)
            Case "AM"
                sMsg(lCurIdx) = CType(Asc("5"), Byte)
            Case "FSK"
                sMsg(lCurIdx) = CType(Asc("6"), Byte)
            Case "CW-R"
                sMsg(lCurIdx) = CType(Asc("7"), Byte)
            Case "PKT-L"
                sMsg(lCurIdx) = CType(Asc("8"), Byte)
            Case "FSK-R"
                sMsg(lCurIdx) = CType(Asc("9"), Byte)
            Case "PKT-FM"
                sMsg(lCurIdx) = CType(Asc("A"), Byte)
            Case "FM-N"
                sMsg(lCurIdx) = CType(Asc("B"), Byte)
            Case "PKT-U"
                sMsg(lCurIdx) = CType(Asc("C"), Byte)
            Case "AM-N"
                sMsg(lCurIdx) = CType(Asc("D"), Byte)
            Case Else
                sMsg(lCurIdx) = CType(Asc("2"), Byte)
        End Select

        lCurIdx += 1
        sMsg(lCurIdx) = &H3B
        pobjCOMtrx.Write(sMsg, 0, 5)

    End Sub

    ''' <summary>
    ''' Copies the oldest message, terminator included, into arrRead and frees its slot; returns
    ''' False when nothing waits. arrRead must hold at least 16 bytes, because up to index 15 is
    ''' written.
    ''' </summary>
    Private Function bReadMessage(ByRef arrRead() As Byte) As Boolean

        Dim i As Integer = 0

        SyncLock objRecvLock
        If iNrMessages <> 0 Then
            ' Stops at the terminator or at index 15, and the byte at the stopping index is copied
            ' afterwards, so a full slot is copied whole.
            While (arrRecv(recIdx, i) <> &H3B) AndAlso (i < 15)
                arrRead(i) = arrRecv(recIdx, i)
                i += 1
            End While
            arrRead(i) = arrRecv(recIdx, i)
            ' The count and the read index change together under the lock, which keeps them
            ' consistent with recCur in the receive handler.
            iNrMessages -= 1
            If recIdx < 9 Then
                recIdx += 1
            Else
                recIdx = 0
            End If
            Return True
        Else
            Return False
        End If
        End SyncLock

    End Function

    ''' <summary>
    ''' Takes one message off the ring and classifies it: "f" with the digits after "FA", "m" with a
    ''' mode name, or "i" with empty text for anything else. Returns True whenever a message was
    ''' consumed, whether or not it was recognised.
    ''' </summary>
    Public Function ParseMessage(ByRef sPay As Char, ByRef sValue As String) As Boolean
        ' returns true if there is a msg

        Dim arrMsg(15) As Byte
        Dim iIdx As Integer = 0

        sValue = ""
        sPay = "i"c
        If iNrMessages > 0 Then
            bReadMessage(arrMsg)
            ' &H46 and &H41 are the ASCII codes of "F" and "A". A reply with nothing between them
            ' and the terminator is not treated as a frequency.
            If arrMsg(0) = &H46 AndAlso arrMsg(1) = &H41 AndAlso arrMsg(2) <> &H3B Then
                iIdx = 2
                ' At most nine characters are taken, from indices 2 to 10. Example: "FA00014074;"
                ' yields "00014074", because the terminator at index 10 ends the loop.
                While arrMsg(iIdx) <> &H3B AndAlso iIdx < 11
                    sValue = sValue & ChrW(arrMsg(iIdx))
                    iIdx += 1
                End While
                sPay = "f"c
            ElseIf arrMsg(0) = &H4D AndAlso arrMsg(1) = &H44 AndAlso arrMsg(3) <> &H3B Then
                sValue = "None"
                If arrMsg(3) = &H31 Then        'Received LSB
                    sValue = "LSB"
                ElseIf arrMsg(3) = &H32 Then    'Received USB
                    sValue = "USB"
                ElseIf arrMsg(3) = &H33 Then    'Received CW
                    sValue = "CW"
                ElseIf arrMsg(3) = &H34 Then    'Received FM
                    sValue = "FM"
                ElseIf arrMsg(3) = &H35 Then    'Received AM
                    sValue = "AM"
                ElseIf arrMsg(3) = &H36 Then    'Received FSK
                    sValue = "FSK"
                ElseIf arrMsg(3) = &H37 Then    'Received CW-R
                    sValue = "CW-R"
                ElseIf arrMsg(3) = &H38 Then    'Received PKT-L
                    sValue = "PKT-L"
                ElseIf arrMsg(3) = &H39 Then    'Received FSK-R
                    sValue = "FSK-R"
                ElseIf arrMsg(3) = &H41 Then    'Received PKT-FM
                    sValue = "PKT-FM"
                ElseIf arrMsg(3) = &H42 Then    'Received FM-N
                    sValue = "FM-N"
                ElseIf arrMsg(3) = &H43 Then    'Received PKT-U
                    sValue = "PKT-U"
                ElseIf arrMsg(3) = &H44 Then    'Received AM-N
                    sValue = "AM-N"
                End If
                sPay = "m"c
            End If
            Return True
        End If
        Return False
    End Function

End Class

''' <summary>
''' Reference ellipsoids keyed by short lowercase names, plus a geocentric radius function that uses
''' its own fixed axes rather than the table.
''' </summary>
Public Module Ellipsoids

    ''' <summary>
    ''' Fixed description of one ellipsoid; the semi-minor axis is derived once from the other two
    ''' values.
    ''' </summary>
    Public NotInheritable Class Ellipsoid
        Private cFullName As String
        Private cSemiMajor As Double
        Private cFlattening As Double
        Private cSemiMinor As Double

        Public Sub New(ByVal pName As String, ByVal pSemiMajor As Double, ByVal pFlattening As Double)
            cFullName = pName
            cSemiMajor = pSemiMajor
            cFlattening = pFlattening
            ' b = a(1 − f). Example: WGS 84 with a = 6378137 and f ≈ 0.0033528107 gives b ≈
            ' 6356752.3, and entries with f = 0, such as "sphere", get b = a.
            cSemiMinor = pSemiMajor * (1 - pFlattening)
        End Sub

        Public Function GetName() As String
            Return cFullName
        End Function

        Public Function GetSemiMajorAxis() As Double
            Return cSemiMajor
        End Function

        Public Function GetSemiMinorAxis() As Double
            Return cSemiMinor
        End Function

        Public Function GetFlattening() As Double
            Return cFlattening
        End Function

        Public Overrides Function ToString() As String
            Return cFullName
        End Function

    End Class

    ''' <summary>
    ''' 55 entries are added, matching the initial capacity. Keys are compared case-sensitively by
    ''' the default comparer, so lookups need the exact lowercase key, and values come back as
    ''' Object and must be cast to Ellipsoid. ReadOnly fixes only the reference, so callers can
    ''' still change the table.
    ''' </summary>
    Public ReadOnly _ellipsoidTable As New Hashtable(55)


    ''' <summary>
    ''' A module's Sub New is its shared constructor, so the table is filled once, before the module
    ''' is first used. Add throws on a duplicate key, and every key here is distinct.
    ''' </summary>
    Sub New()

        _ellipsoidTable.Add("grs67", New Ellipsoid("GRS 67 (IUGG 1967)", 6378160.0#, 0.003352923712996414))
        _ellipsoidTable.Add("grs75", New Ellipsoid("GRS 75 (IUGG 1975)", 6378140.0#, 0.0033528131778969143))
        _ellipsoidTable.Add("grs80", New Ellipsoid("GRS 80 (IUGG 1980)", 6378137.0#, 0.003352810681182319))
        _ellipsoidTable.Add("merit", New Ellipsoid("MERIT 1983", 6378137.0#, 0.0033528131778969143))
        _ellipsoidTable.Add("intl", New Ellipsoid("Int’l 1924", 6378388.0#, 1.0# / 297.0#))
        _ellipsoidTable.Add("newintl", New Ellipsoid("New International (1967)", 6378157.5#, 0.003352896192983755))
        _ellipsoidTable.Add("iau76", New Ellipsoid("IAU 1976", 6378140.0#, 0.0033528131778969143))
        _ellipsoidTable.Add("apl4.9", New Ellipsoid("Appl. Physics. 1965", 6378137.0#, 0.003352891869237217))
        _ellipsoidTable.Add("nwl9d", New Ellipsoid("Naval Weapons Lab., 1965", 6378145.0#, 0.003352891869237217))
        _ellipsoidTable.Add("clarke66", New Ellipsoid("Clarke 1866", 6378206.4#, 0.0033900753040885176))
        _ellipsoidTable.Add("clarke80", New Ellipsoid("Clarke 1880", 6378249.145#, 0.003407561378699334))
        _ellipsoidTable.Add("clarke80mod", New Ellipsoid("Clarke 1880 mod.", 6378249.145#, 0.003407546283849287))
        _ellipsoidTable.Add("nad27", New Ellipsoid("NAD 27", 6378206.4#, 0.0033900753039965764))
        _ellipsoidTable.Add("nad83", New Ellipsoid("NAD 83", 6378137.0#, 0.0033528128979984097))
        _ellipsoidTable.Add("timbalai", New Ellipsoid("Timbalai", 6377298.56#, 0.0033244499689981458))
        _ellipsoidTable.Add("maupertuis", New Ellipsoid("Maupertuis 1738", 6397300.0#, 0.0#))
        _ellipsoidTable.Add("plessis", New Ellipsoid("Plessis 1817 (France)", 6376523.0#, 0.003240010268875586))
        _ellipsoidTable.Add("helmert", New Ellipsoid("Helmert 1906", 6378200.0#, 0.003352329869259135))
        _ellipsoidTable.Add("hayford", New Ellipsoid("International 1909 (Hayford)", 6378388.0#, 1.0# / 297.0#))
        _ellipsoidTable.Add("lerch", New Ellipsoid("Lerch 1979", 6378139.0#, 0.0033528131778969143))
        _ellipsoidTable.Add("krassovsky", New Ellipsoid("Krassovsky 1940", 6378245.0#, 0.003352329869259135))
        _ellipsoidTable.Add("kaula", New Ellipsoid("Kaula 1961", 6378163.0#, 0.0033530042918454937))
        _ellipsoidTable.Add("australian", New Ellipsoid("Australian National (1969)", 6378160.0#, 0.003352891869237217))
        _ellipsoidTable.Add("southamerican", New Ellipsoid("South American (1969)", 6378160.0#, 0.003352891869237217))
        _ellipsoidTable.Add("cpm", New Ellipsoid("Comm. des Poids et Mesures 1799", 6375738.7#, 0.002991414639983248))
        _ellipsoidTable.Add("delambre", New Ellipsoid("Delambre 1810 (Belgium)", 6376428.0#, 0.0032102728731942215))
        _ellipsoidTable.Add("engelis", New Ellipsoid("Engelis 1985", 6378136.05#, 0.003352817674445427))
        _ellipsoidTable.Add("iers89", New Ellipsoid("IERS (1989)", 6378136.0#, 0.0033528131778969143))
        _ellipsoidTable.Add("iers03", New Ellipsoid("IERS (2003)", 6378136.6#, 0.003352819697896193))
        _ellipsoidTable.Add("andrae", New Ellipsoid("Andrae 1876 (Den., Iclnd.)", 6377104.43#, 0.0033333333333333335))
        _ellipsoidTable.Add("wgs60", New Ellipsoid("WGS 60", 6378165.0#, 0.003352329869259135))
        _ellipsoidTable.Add("wgs66", New Ellipsoid("WGS 66", 6378145.0#, 0.003352891869237217))
        _ellipsoidTable.Add("wgs72", New Ellipsoid("WGS 72", 6378135.0#, 0.003352779454167505))
        _ellipsoidTable.Add("wgs84", New Ellipsoid("WGS 84", 6378137.0#, 0.0033528106647474805))
        _ellipsoidTable.Add("airy", New Ellipsoid("Airy (1830)", 6377563.396#, 0.0033408506414970775))
        _ellipsoidTable.Add("modairy", New Ellipsoid("Modified Airy", 6377340.189#, 0.0033408506314519227))
        _ellipsoidTable.Add("hough", New Ellipsoid("Hough  (1956)", 6378270.0#, 0.0#))
        _ellipsoidTable.Add("seasia", New Ellipsoid("Southeast Asia", 6378155.0#, 0.003352329869259135))
        _ellipsoidTable.Add("walbeck", New Ellipsoid("Walbeck", 6376896.0#, 0.003302728053372086))
        _ellipsoidTable.Add("fischer60", New Ellipsoid("Fisher (Mercury Datum) 1960", 6378166.0#, 0.003352329869259135))
        _ellipsoidTable.Add("fischer60m", New Ellipsoid("Modified Fisher 1960", 6378155.0#, 0.003352329869259135))
        _ellipsoidTable.Add("fischer68", New Ellipsoid("Fisher 1968", 6378150.0#, 0.003352329869259135))
        _ellipsoidTable.Add("sphere", New Ellipsoid("Normal Sphere (r=6370997)", 6370997.0#, 0.0#))
        _ellipsoidTable.Add("indonesian", New Ellipsoid("Indonesian (1974)", 6378160.0#, 0.003352925595228116))
        _ellipsoidTable.Add("bessel", New Ellipsoid("Bessel 1841", 6377397.155#, 0.003342773182174806))
        _ellipsoidTable.Add("besselnamibia", New Ellipsoid("Bessel 1841 (Namibia)", 6377483.865#, 0.003342773182174806))
        _ellipsoidTable.Add("everest30", New Ellipsoid("Everest 1830", 6377276.3452#, 0.0033244493189989025))
        _ellipsoidTable.Add("everest48", New Ellipsoid("Everest 1948", 6377304.063#, 0.003324449297005495))
        _ellipsoidTable.Add("everest56", New Ellipsoid("Everest 1956", 6377301.243#, 0.003324449297005495))
        _ellipsoidTable.Add("everest69", New Ellipsoid("Everest 1969", 6377295.664#, 0.003324449297005495))
        _ellipsoidTable.Add("everestpk", New Ellipsoid("Everest (Pakistan)", 6377309.613#, 0.003324449297005495))
        _ellipsoidTable.Add("everestss", New Ellipsoid("Everest (Sabah & Sarawak)", 6377298.556#, 0.003324449297005495))
        _ellipsoidTable.Add("everestmod", New Ellipsoid("Modified Everest (Malaya) Revised Kertau", 6377304.063#, 0.003324449297005495))
        _ellipsoidTable.Add("sgs85", New Ellipsoid("Soviet Geodetic System 85", 6378136.0#, 0.0033528131778969143))
        _ellipsoidTable.Add("ats77", New Ellipsoid("ATS77", 6378135.0#, 0.0033528131778969143))
    End Sub

    ''' <summary>
    ''' Radius at angle d, which passes through AngleHelper.ToRadians before Cos and Sin. The axes
    ''' are fixed at 6378.135 and 6356.75, so the result is in the same units as those axes.
    ''' </summary>
    Public Function GetGeocentricRadius(ByVal d As Double) As Double
        Dim a2 As Double = 6378.135 ^ 2
        Dim c2 As Double = 6356.75 ^ 2
        Dim cd As Double = Math.Cos(AngleHelper.ToRadians(d))
        Dim sd As Double = Math.Sin(AngleHelper.ToRadians(d))
        ' The formula is sqrt(((a²cos)² + (b²sin)²) / ((a cos)² + (b sin)²)). With cos = 1 and sin
        ' = 0 it gives sqrt(a⁴/a²) = a = 6378.135; with cos = 0 and sin = 1 it gives b = 6356.75,
        ' and every result lies between the two.
        Return Math.Sqrt(((a2 * cd) ^ 2 + (c2 * sd) ^ 2) / ((6378.135 * cd) ^ 2 + (6356.75 * sd) ^ 2))
    End Function

End Module
