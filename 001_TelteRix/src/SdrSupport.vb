' Stores serial-port and keying preferences in an XML file under the user's local application data
' folder, and drives two rig command sets over a SerialPort. ComportSettings loads one row of
' settings when it is constructed, rebuilds the file with defaults when reading fails, and writes
' the row back only when Save is called. RadioPort2 and KenwoodRadioPort work the same way:
' LoadSettings copies line parameters from RigSettings, OpenPort applies them, and the
' DataReceived handler splits incoming bytes into a ten-slot ring of frames that parseResponse
' drains on the caller's thread. The two classes differ in frame terminator, slot width, command
' bytes, and how replies map to frequency and mode. LoadSettings must succeed before OpenPort, and
' the port must be open before any read, send or keying call writes to it.
Imports System.IO
Imports System.IO.Ports
Imports System.Text
Imports System.Xml

''' <summary>
''' Holds one set of port preferences in private fields. The getters and setters touch only those
''' fields, and Save copies them into the first row of the loaded DataSet before rewriting the file.
''' </summary>
Public NotInheritable Class ComportSettings

    ''' <summary>
    ''' Fixed file location. The Catch branch of the constructor creates the folder when it does not
    ''' exist yet.
    ''' </summary>
    Private path As String = Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) + "\TelteRix\ComportSettings.xml"
    Private settings As New DataSet
    Private row As DataRow
    Private portName As String = ""
    Private portNumber As String = ""
    Private rtsPTT As Boolean
    Private dtrPTT As Boolean
    Private txdPTT As Boolean
    Private fskRTTY As Boolean

    Public Sub New()

        ' Any exception in this block goes to the Catch branch, which rebuilds the file from
        ' defaults. This includes a missing file, unreadable XML, a missing column, or text that
        ' Convert.ToBoolean rejects.
        Try
            settings.ReadXml(path)
            row = settings.Tables(0).Rows(0)

            portName = row.Item("comportName").ToString
            portNumber = row.Item("comportNumber").ToString
            rtsPTT = Convert.ToBoolean(row.Item("RTSasPTT"))
            dtrPTT = Convert.ToBoolean(row.Item("DTRasPTT"))
            txdPTT = Convert.ToBoolean(row.Item("TXDasPTT"))
            fskRTTY = Convert.ToBoolean(row.Item("FSKforRTTY"))

            ' The stored name must exactly match a name the machine reports now. For example, a
            ' saved "COM3" when only COM1 exists becomes "None" and "0". The change is in memory
            ' only and reaches the file only through Save.
            Dim portNameFound As Boolean = False

            For i As Integer = 0 To My.Computer.Ports.SerialPortNames.Count - 1
                If portName = My.Computer.Ports.SerialPortNames(i) Then portNameFound = True
            Next

            If portNameFound = False Then
                portName = "None"
                portNumber = "0"
            End If
        Catch
            ' The unreadable file is deleted so the writer starts from an empty file.
            ' CreateDirectory does nothing when the folder already exists.
            If File.Exists(path) Then File.Delete(path)
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(path))
            ' Default settings: no port, keying on RTS and DTR enabled, keying on TXD and FSK
            ' disabled.
            Dim xmlTextWriter As New XmlTextWriter(path, Encoding.UTF8)
            xmlTextWriter.WriteStartDocument(True)
            xmlTextWriter.WriteStartElement("ComportSettings")

            xmlTextWriter.WriteStartElement("comportName")
            xmlTextWriter.WriteString("None")
            xmlTextWriter.WriteEndElement()

            xmlTextWriter.WriteStartElement("comportNumber")
            xmlTextWriter.WriteString("0")
            xmlTextWriter.WriteEndElement()

            xmlTextWriter.WriteStartElement("RTSasPTT")
            xmlTextWriter.WriteString("True")
            xmlTextWriter.WriteEndElement()

            xmlTextWriter.WriteStartElement("DTRasPTT")
            xmlTextWriter.WriteString("True")
            xmlTextWriter.WriteEndElement()

            xmlTextWriter.WriteStartElement("TXDasPTT")
            xmlTextWriter.WriteString("False")
            xmlTextWriter.WriteEndElement()

            xmlTextWriter.WriteStartElement("FSKforRTTY")
            xmlTextWriter.WriteString("False")
            xmlTextWriter.WriteEndElement()

            xmlTextWriter.WriteEndElement()
            xmlTextWriter.WriteEndDocument()
            xmlTextWriter.Flush()
            xmlTextWriter.Close()

            ' A new DataSet drops whatever the failed read left behind, so row points at the
            ' defaults just written. This second read is not inside a Try, so a failure here
            ' reaches the caller of New.
            settings = New DataSet
            settings.ReadXml(path)
            row = settings.Tables(0).Rows(0)

            portName = row.Item("comportName").ToString
            portNumber = row.Item("comportNumber").ToString
            rtsPTT = Convert.ToBoolean(row.Item("RTSasPTT"))
            dtrPTT = Convert.ToBoolean(row.Item("DTRasPTT"))
            txdPTT = Convert.ToBoolean(row.Item("TXDasPTT"))
            fskRTTY = Convert.ToBoolean(row.Item("FSKforRTTY"))

            ' Same presence check as in the Try block, applied to the default name "None".
            Dim portNameFound As Boolean = False

            For i As Integer = 0 To My.Computer.Ports.SerialPortNames.Count - 1
                If portName = My.Computer.Ports.SerialPortNames(i) Then portNameFound = True
            Next

            If portNameFound = False Then
                portName = "None"
                portNumber = "0"
            End If
        End Try

    End Sub

    Public Function GetComportName() As String

        Return portName

    End Function

    ''' <summary>
    ''' The setters change only memory. Call Save to persist the values.
    ''' </summary>
    Public Sub SetComportName(ByVal value As String)

        portName = value

    End Sub

    Public Function GetComportNumber() As String

        Return portNumber

    End Function

    Public Sub SetComportNumber(ByVal value As String)

        portNumber = value

    End Sub

    Public Function GetRtsAsPtt() As Boolean

        Return rtsPTT

    End Function

    Public Sub SetRtsAsPtt(ByVal value As Boolean)

        rtsPTT = value

    End Sub

    Public Function GetDtrAsPtt() As Boolean

        Return dtrPTT

    End Function

    Public Sub SetDtrAsPtt(ByVal value As Boolean)

        dtrPTT = value

    End Sub

    Public Function GetTxdAsPtt() As Boolean

        Return txdPTT

    End Function

    Public Sub SetTxdAsPtt(ByVal value As Boolean)

        txdPTT = value

    End Sub

    Public Function GetFskForRtty() As Boolean

        Return fskRTTY

    End Function

    Public Sub SetFskForRtty(ByVal value As Boolean)

        fskRTTY = value

    End Sub

    ''' <summary>
    ''' Booleans are stored as "True" or "False" text, which the constructor's Convert.ToBoolean
    ''' reads back. WriteSchema embeds the schema in the file alongside the data.
    ''' </summary>
    Public Sub Save()

        settings.Tables(0).Rows(0).Item("comportName") = portName
        settings.Tables(0).Rows(0).Item("comportNumber") = portNumber
        settings.Tables(0).Rows(0).Item("RTSasPTT") = rtsPTT.ToString
        settings.Tables(0).Rows(0).Item("DTRasPTT") = dtrPTT.ToString
        settings.Tables(0).Rows(0).Item("TXDasPTT") = txdPTT.ToString
        settings.Tables(0).Rows(0).Item("FSKforRTTY") = fskRTTY.ToString

        settings.WriteXml(path, XmlWriteMode.WriteSchema)

    End Sub

End Class

''' <summary>
''' Talks to a rig whose frames end in byte 13, buffering up to ten reply frames of at most twelve
''' bytes each.
''' </summary>
Public NotInheritable Class RadioPort2

    Private portKing As New SerialPort
    Private portSettings As New RigSettings
    Private portName As String = ""
    Private baudRate As String = ""
    Private dataBits As String = ""
    Private portStopBits As String = ""
    Private portParity As String = ""
    Private dtrEnable As Boolean = True
    Private rtsEnable As Boolean = True
    ''' <summary>
    ''' Ring of ten frame slots (first index 0 to 9), each with byte positions 0 to 11. head is the
    ''' slot being filled, tail is the next slot to read, tailx is the write position inside the
    ''' head slot, and packets counts complete frames not yet read.
    ''' </summary>
    Private buf(9, 11) As Byte
    Private head As Integer
    Private tail As Integer
    Private tailx As Integer
    Private packets As Integer
    ''' <summary>
    ''' Last parsed values. The default of ten zero characters passes GetBand's length check, parses
    ''' to 0 and maps to no band.
    ''' </summary>
    Private freq As String = "0000000000"
    Private mode As String = "None"

    Public Sub New()
        RaiseOnEveryByte(portKing)
        AddHandler portKing.DataReceived, AddressOf portKing_DataReceived
    End Sub

    ''' <summary>
    ''' Drains frames still queued from an earlier session before resetting freq and mode, so old
    ''' replies cannot repopulate them. Returns False when no port is configured, leaving the
    ''' previous line parameters in place.
    ''' </summary>
    Public Function LoadSettings() As Boolean

        parseResponse()
        freq = "0000000000"
        mode = "None"

        portSettings.ReloadSettings()
        If portSettings.GetComPort <> "None" Then
            portName = portSettings.GetComPort
            baudRate = portSettings.GetBaudRate
            dataBits = portSettings.GetDataBits
            portStopBits = portSettings.GetStopBits
            ' "1" and "2" become the enum names "One" and "Two", which OpenPort matches. Any other
            ' text stays as read, so OpenPort applies it only if it already is an enum name such
            ' as "OnePointFive".
            Select Case portSettings.GetStopBits
                Case "1"
                    portStopBits = StopBits.One.ToString
                Case "2"
                    portStopBits = StopBits.Two.ToString
            End Select
            ' Parity is assigned only for the five listed names. Any other text leaves portParity
            ' at its previous value, which is "" on the first load.
            Select Case portSettings.GetParity
                Case "None"
                    portParity = Parity.None.ToString
                Case "Even"
                    portParity = Parity.Even.ToString
                Case "Mark"
                    portParity = Parity.Mark.ToString
                Case "Odd"
                    portParity = Parity.Odd.ToString
                Case "Space"
                    portParity = Parity.Space.ToString
            End Select
            dtrEnable = portSettings.GetDtrHigh
            rtsEnable = portSettings.GetRtsHigh
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Closes an open port first so the new parameters take effect when it reopens. Integer.Parse
    ''' throws on empty or non-numeric text (for example before LoadSettings has run), and that
    ''' exception, like a busy port, produces False. Stop-bit or parity text that matches no branch
    ''' leaves the SerialPort's current value unchanged.
    ''' </summary>
    Public Function OpenPort() As Boolean
        Try
            If portKing.IsOpen = True Then portKing.Close()
            portKing.PortName = portName
            portKing.BaudRate = Integer.Parse(baudRate)
            portKing.DataBits = Integer.Parse(dataBits)
            If portStopBits.ToLower = "none" Then
                portKing.StopBits = StopBits.None
            ElseIf portStopBits.ToLower = "one" Then
                portKing.StopBits = StopBits.One
            ElseIf portStopBits.ToLower = "onepointfive" Then
                portKing.StopBits = StopBits.OnePointFive
            ElseIf portStopBits.ToLower = "two" Then
                portKing.StopBits = StopBits.Two
            End If
            If portParity.ToLower = "none" Then
                portKing.Parity = Parity.None
            ElseIf portParity.ToLower = "even" Then
                portKing.Parity = Parity.Even
            ElseIf portParity.ToLower = "odd" Then
                portKing.Parity = Parity.Odd
            ElseIf portParity.ToLower = "mark" Then
                portKing.Parity = Parity.Mark
            ElseIf portParity.ToLower = "space" Then
                portKing.Parity = Parity.Space
            End If
            ' Setting DTR and RTS before Open brings the lines up at the configured levels as soon
            ' as the port opens.
            portKing.DtrEnable = dtrEnable
            portKing.RtsEnable = rtsEnable
            portKing.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ClosePort() As Boolean
        Try
            If portKing.IsOpen = True Then portKing.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends the query and drains the queue straight away. A reply that has not arrived yet stays
    ''' queued and is consumed by a later parseResponse. retFreq receives the cached value first, so
    ''' the caller still gets the last known frequency when the result is False. True means any
    ''' frequency or mode frame was parsed, not necessarily a frequency frame.
    ''' </summary>
    Public Function ReadFrequency(ByRef retFreq As String) As Boolean

        Dim flag As Boolean = False

        fetchFreq()
        retFreq = freq
        If parseResponse() Then
            retFreq = freq
            flag = True
        Else
            flag = False
        End If

        Return flag

    End Function

    ''' <summary>
    ''' Same pattern as ReadFrequency: the cached mode is returned even when no new frame was
    ''' parsed.
    ''' </summary>
    Public Function ReadMode(ByRef retMode As String) As Boolean

        Dim flag As Boolean = False

        fetchMode()
        retMode = mode
        If parseResponse() Then
            retMode = mode
            flag = True
        Else
            flag = False
        End If

        Return flag

    End Function

    ''' <summary>
    ''' Uses only the cached freq and does no port I/O, so call ReadFrequency first to refresh it.
    ''' Text that does not parse becomes 0, which matches no band. Example: "0014074000" parses to
    ''' 14074000, which falls in the inclusive range 14000000 to 14350000 and gives "20m".
    ''' "0014500000" matches no range, so the result is "None" with a return of False.
    ''' </summary>
    Public Function GetBand(ByRef retBand As String) As Boolean

        retBand = "None"
        If freq <> "" And freq.Length < 11 Then
            Dim download As Integer = 0
            Try
                download = Integer.Parse(freq)
            Catch
                download = 0
            End Try
            If download >= 1799999 AndAlso download <= 2000000 Then
                retBand = "160m"
            ElseIf download >= 3500000 AndAlso download <= 4000000 Then
                retBand = "80m"
            ElseIf download >= 7000000 AndAlso download <= 7300000 Then
                retBand = "40m"
            ElseIf download >= 10100000 AndAlso download <= 10150000 Then
                retBand = "30m"
            ElseIf download >= 14000000 AndAlso download <= 14350000 Then
                retBand = "20m"
            ElseIf download >= 18068000 AndAlso download <= 18168000 Then
                retBand = "17m"
            ElseIf download >= 21000000 AndAlso download <= 21450000 Then
                retBand = "15m"
            ElseIf download >= 24890000 AndAlso download <= 24990000 Then
                retBand = "12m"
            ElseIf download >= 28000000 AndAlso download <= 29700000 Then
                retBand = "10m"
            ElseIf download >= 50000000 AndAlso download <= 54000000 Then
                retBand = "6m"
            ElseIf download >= 144000000 AndAlso download <= 148000000 Then
                retBand = "2m"
            ElseIf download >= 420000000 AndAlso download <= 450000000 Then
                retBand = "70cm"
            End If
        End If

        If retBand = "None" Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Each keying method runs independently according to its RigSettings flag, so a CAT command
    ''' and line keying can be combined. Returns True whenever it completes.
    ''' </summary>
    Public Function SetPttOn() As Boolean

        If portSettings.GetPttCat Then micKeyMode()

        If portSettings.GetPttOnRts Then portKing.RtsEnable = True
        If portSettings.GetPttOnDtr Then portKing.DtrEnable = True

        Return True

    End Function

    ''' <summary>
    ''' Reverses SetPttOn using the same flags. A line whose flag is off keeps the level OpenPort
    ''' gave it.
    ''' </summary>
    Public Function SetPttOff() As Boolean

        If portSettings.GetPttCat Then micUnkeyMode()

        If portSettings.GetPttOnRts Then portKing.RtsEnable = False
        If portSettings.GetPttOnDtr Then portKing.DtrEnable = False

        Return True

    End Function

    ''' <summary>
    ''' Dequeues every complete frame. A later frame overwrites values from an earlier one, so the
    ''' newest frequency and mode win. The loop also picks up frames that the handler completes
    ''' during the drain.
    ''' </summary>
    Private Function parseResponse() As Boolean

        Dim incomingCh As Char = ChrW(0)
        Dim incomingStr As String = ""
        Dim retFlag As Boolean = False

        Do While packets > 0
            ' TryParseFrame leaves type untouched for an unrecognised frame. Without this reset, a
            ' previous 'f' or 'm' would store that frame's empty string.
            incomingCh = ChrW(0)
            If TryParseFrame(incomingCh, incomingStr) Then
                If incomingCh = "f"c Then
                    freq = incomingStr
                    retFlag = True
                ElseIf incomingCh = "m"c Then
                    mode = incomingStr
                    retFlag = True
                End If
            End If
        Loop

        Return retFlag

    End Function

    ''' <summary>
    ''' Four-byte query ending in byte 13, the same byte the receive handler treats as the end of a
    ''' frame. Only the written count of bytes leaves the array.
    ''' </summary>
    Private Sub fetchFreq()
        Dim freqCmd(206) As Byte
        freqCmd(0) = 63
        freqCmd(1) = 65
        freqCmd(2) = 70
        freqCmd(3) = 13
        portKing.Write(freqCmd, 0, 4)
    End Sub

    ''' <summary>
    ''' Five-byte query with the same terminator. Its reply is recognised in TryParseFrame by the
    ''' matching four-byte prefix.
    ''' </summary>
    Private Sub fetchMode()
        Dim modeCmd(206) As Byte
        modeCmd(0) = 63
        modeCmd(1) = 82
        modeCmd(2) = 77
        modeCmd(3) = 77
        modeCmd(4) = 13
        portKing.Write(modeCmd, 0, 5)
    End Sub

    ''' <summary>
    ''' micKeyMode and micUnkeyMode differ only in the third byte.
    ''' </summary>
    Private Sub micKeyMode()
        Dim storeCmd(206) As Byte
        storeCmd(0) = 42
        storeCmd(1) = 84
        storeCmd(2) = 75
        storeCmd(3) = 13
        portKing.Write(storeCmd, 0, 4)
    End Sub

    Private Sub micUnkeyMode()
        Dim storeCmd(206) As Byte
        storeCmd(0) = 42
        storeCmd(1) = 84
        storeCmd(2) = 85
        storeCmd(3) = 13
        portKing.Write(storeCmd, 0, 4)
    End Sub

    ''' <summary>
    ''' Builds a three-byte prefix, left-pads freq with byte 48 to eight characters, then adds
    ''' terminator 13. Example: "7074000" (7 characters) gets one pad byte, its digits fill indexes
    ''' 4 to 10, and 13 lands at index 11. Write always sends 12 bytes, so the terminator goes out
    ''' only when freq has at most eight characters. A character above code 255 makes CByte throw.
    ''' </summary>
    Public Sub SendFrequency(ByVal freq As String)

        Dim setCmd(206) As Byte
        Dim index As Integer = 0

        setCmd(index) = 42
        index += 1
        setCmd(index) = 65
        index += 1
        setCmd(index) = 70
        index += 1
        For i As Integer = 1 To 8 - freq.Length
            setCmd(index) = 48
            index += 1
        Next
        For j As Integer = 0 To freq.Length - 1
            setCmd(index) = CByte(AscW(freq.Substring(j, 1)))
            index += 1
        Next
        setCmd(index) = 13

        portKing.Write(setCmd, 0, 12)

    End Sub

    ''' <summary>
    ''' Mode names map to one byte. Unknown text sends the same byte as "USB". Write sends exactly
    ''' prefix, mode byte and terminator.
    ''' </summary>
    Public Sub SendMode(ByVal mode As String)

        Dim setCmd(206) As Byte
        Dim index As Integer = 0

        setCmd(index) = 42
        index += 1
        setCmd(index) = 82
        index += 1
        setCmd(index) = 77
        index += 1
        setCmd(index) = 77
        index += 1
        Select Case mode
            Case "USB"
                setCmd(index) = 48
            Case "LSB"
                setCmd(index) = 49
            Case "UCW"
                setCmd(index) = 50
            Case "LCW"
                setCmd(index) = 51
            Case "AM"
                setCmd(index) = 52
            Case "FM"
                setCmd(index) = 53
            Case Else
                setCmd(index) = 48
        End Select
        index += 1
        setCmd(index) = 13

        portKing.Write(setCmd, 0, 6)

    End Sub

    ''' <summary>
    ''' Copies the tail slot up to byte 13 or position 11, then copies the byte where it stopped, so
    ''' ret needs at least twelve elements. packets is changed with Interlocked because the
    ''' DataReceived handler increments it on another thread. With no frames queued it returns False
    ''' and leaves ret unchanged.
    ''' </summary>
    Private Function peekPacket(ByRef ret() As Byte) As Boolean

        Dim cnt As Integer = 0

        If packets <> 0 Then
            Do While buf(tail, cnt) <> 13 AndAlso cnt < 11
                ret(cnt) = buf(tail, cnt)
                cnt += 1
            Loop
            ret(cnt) = buf(tail, cnt)
            System.Threading.Interlocked.Decrement(packets)
            If tail < 9 Then tail += 1 Else tail = 0
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns True whenever a frame was dequeued, even when it matches neither prefix. In that
    ''' case type keeps its incoming value and freqMode stays "". For a frequency frame, the
    ''' characters between the three-byte prefix and the terminator become freqMode. For a mode
    ''' frame, the byte at index 4 is decoded with the inverse of SendMode's table, and unknown
    ''' values give "None".
    ''' </summary>
    Public Function TryParseFrame(ByRef type As Char, ByRef freqMode As String) As Boolean

        Dim ret(11) As Byte
        Dim cnt As Integer = 0

        freqMode = ""

        If packets > 0 Then
            peekPacket(ret)
            If ret(0) = 64 AndAlso ret(1) = 65 AndAlso ret(2) = 70 Then
                cnt = 3
                Do While ret(cnt) <> 13 AndAlso cnt < 12
                    freqMode &= ChrW(ret(cnt))
                    cnt += 1
                Loop
                type = "f"c
            ElseIf ret(0) = 64 AndAlso ret(1) = 82 AndAlso ret(2) = 77 AndAlso ret(3) = 77 Then
                freqMode = "None"
                If ret(4) = 48 Then
                    freqMode = "USB"
                ElseIf ret(4) = 49 Then
                    freqMode = "LSB"
                ElseIf ret(4) = 50 Then
                    freqMode = "UCW"
                ElseIf ret(4) = 51 Then
                    freqMode = "LCW"
                ElseIf ret(4) = 52 Then
                    freqMode = "AM"
                ElseIf ret(4) = 53 Then
                    freqMode = "FM"
                End If
                type = "m"c
            End If
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' SerialPort raises DataReceived on a worker thread, so this runs concurrently with
    ''' parseResponse. Each byte 13 closes the current slot, counts a frame and advances head around
    ''' the ring. tailx stops at 11, so extra bytes in an over-long frame overwrite the last
    ''' position. When ten frames are unread, head has wrapped onto tail with packets at 10, and
    ''' incoming bytes are dropped until peekPacket advances tail.
    ''' </summary>
    Private Sub portKing_DataReceived(sender As Object, e As System.IO.Ports.SerialDataReceivedEventArgs)
        Dim bytesAvail As Integer = portKing.BytesToRead
        Dim readByte As Byte
        Dim readBytes(bytesAvail - 1) As Byte

        portKing.Read(readBytes, 0, bytesAvail)

        For i As Integer = 0 To bytesAvail - 1
            readByte = readBytes(i)

            'this logic prevents buffer overwrite
            If tail <> head OrElse packets <= 0 Then
                buf(head, tailx) = readByte
                If tailx < 11 Then tailx += 1
                If readByte = 13 Then
                    tailx = 0
                    System.Threading.Interlocked.Increment(packets)
                    If head < 9 Then head += 1 Else head = 0
                End If
            End If
        Next
    End Sub

End Class

''' <summary>
''' Same structure as RadioPort2, but frames end in byte 59 and each slot holds 42 bytes. Frequency
''' and mode both come from one status reply.
''' </summary>
Public NotInheritable Class KenwoodRadioPort

    Private portKing As New SerialPort
    Private portSettings As New RigSettings
    Private portName As String = ""
    Private baudRate As String = ""
    Private dataBits As String = ""
    Private portStopBits As String = ""
    Private portParity As String = ""
    Private dtrEnable As Boolean = True
    Private rtsEnable As Boolean = True
    ''' <summary>
    ''' Ten slots of positions 0 to 41, wide enough for the mode digits that TryParseFrame reads at
    ''' positions 31 and 32.
    ''' </summary>
    Private buf(9, 41) As Byte
    Private head As Integer
    Private tail As Integer
    Private tailx As Integer
    Private packets As Integer
    Private freq As String = "0000000000"
    Private mode As String = "None"

    Public Sub New()
        RaiseOnEveryByte(portKing)
        AddHandler portKing.DataReceived, AddressOf portKing_DataReceived
    End Sub

    Public Function LoadSettings() As Boolean

        parseResponse()
        freq = "0000000000"
        mode = "None"

        portSettings.ReloadSettings()
        If portSettings.GetComPort <> "None" Then
            portName = portSettings.GetComPort
            baudRate = portSettings.GetBaudRate
            dataBits = portSettings.GetDataBits
            portStopBits = portSettings.GetStopBits
            Select Case portSettings.GetStopBits
                Case "1"
                    portStopBits = StopBits.One.ToString
                Case "2"
                    portStopBits = StopBits.Two.ToString
            End Select
            Select Case portSettings.GetParity
                Case "None"
                    portParity = Parity.None.ToString
                Case "Even"
                    portParity = Parity.Even.ToString
                Case "Mark"
                    portParity = Parity.Mark.ToString
                Case "Odd"
                    portParity = Parity.Odd.ToString
                Case "Space"
                    portParity = Parity.Space.ToString
            End Select
            dtrEnable = portSettings.GetDtrHigh
            rtsEnable = portSettings.GetRtsHigh
            Return True
        Else
            Return False
        End If

    End Function

    Public Function OpenPort() As Boolean
        Try
            If portKing.IsOpen = True Then portKing.Close()
            portKing.PortName = portName
            portKing.BaudRate = Integer.Parse(baudRate)
            portKing.DataBits = Integer.Parse(dataBits)
            If portStopBits.ToLower = "none" Then
                portKing.StopBits = StopBits.None
            ElseIf portStopBits.ToLower = "one" Then
                portKing.StopBits = StopBits.One
            ElseIf portStopBits.ToLower = "onepointfive" Then
                portKing.StopBits = StopBits.OnePointFive
            ElseIf portStopBits.ToLower = "two" Then
                portKing.StopBits = StopBits.Two
            End If
            If portParity.ToLower = "none" Then
                portKing.Parity = Parity.None
            ElseIf portParity.ToLower = "even" Then
                portKing.Parity = Parity.Even
            ElseIf portParity.ToLower = "odd" Then
                portKing.Parity = Parity.Odd
            ElseIf portParity.ToLower = "mark" Then
                portKing.Parity = Parity.Mark
            ElseIf portParity.ToLower = "space" Then
                portKing.Parity = Parity.Space
            End If
            portKing.DtrEnable = dtrEnable
            portKing.RtsEnable = rtsEnable
            portKing.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ClosePort() As Boolean
        Try
            If portKing.IsOpen = True Then portKing.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ReadFrequency(ByRef retFreq As String) As Boolean

        Dim flag As Boolean = False

        fetchFreq()
        retFreq = freq
        If parseResponse() Then
            retFreq = freq
            flag = True
        Else
            flag = False
        End If

        Return flag

    End Function

    Public Function ReadMode(ByRef retMode As String) As Boolean

        Dim flag As Boolean = False

        fetchMode()
        retMode = mode
        If parseResponse() Then
            retMode = mode
            flag = True
        Else
            flag = False
        End If

        Return flag

    End Function

    Public Function GetBand(ByRef retBand As String) As Boolean

        retBand = "None"
        ' Allows up to eleven characters, matching the eleven digits TryParseFrame can extract. A
        ' value above Integer.MaxValue fails to parse, becomes 0 and maps to no band. Example:
        ' "00014074000" parses to 14074000, which gives "20m".
        If freq <> "" And freq.Length < 12 Then
            Dim download As Integer = 0
            Try
                download = Integer.Parse(freq)
            Catch
                download = 0
            End Try
            If download >= 1799999 AndAlso download <= 2000000 Then
                retBand = "160m"
            ElseIf download >= 3500000 AndAlso download <= 4000000 Then
                retBand = "80m"
            ElseIf download >= 7000000 AndAlso download <= 7300000 Then
                retBand = "40m"
            ElseIf download >= 10100000 AndAlso download <= 10150000 Then
                retBand = "30m"
            ElseIf download >= 14000000 AndAlso download <= 14350000 Then
                retBand = "20m"
            ElseIf download >= 18068000 AndAlso download <= 18168000 Then
                retBand = "17m"
            ElseIf download >= 21000000 AndAlso download <= 21450000 Then
                retBand = "15m"
            ElseIf download >= 24890000 AndAlso download <= 24990000 Then
                retBand = "12m"
            ElseIf download >= 28000000 AndAlso download <= 29700000 Then
                retBand = "10m"
            ElseIf download >= 50000000 AndAlso download <= 54000000 Then
                retBand = "6m"
            ElseIf download >= 144000000 AndAlso download <= 148000000 Then
                retBand = "2m"
            ElseIf download >= 420000000 AndAlso download <= 450000000 Then
                retBand = "70cm"
            End If
        End If

        If retBand = "None" Then Return False

        Return True

    End Function

    Public Function SetPttOn() As Boolean

        If portSettings.GetPttCat Then micKeyMode()

        If portSettings.GetPttOnRts Then portKing.RtsEnable = True
        If portSettings.GetPttOnDtr Then portKing.DtrEnable = True

        Return True

    End Function

    Public Function SetPttOff() As Boolean

        If portSettings.GetPttCat Then micUnkeyMode()

        If portSettings.GetPttOnRts Then portKing.RtsEnable = False
        If portSettings.GetPttOnDtr Then portKing.DtrEnable = False

        Return True

    End Function

    ''' <summary>
    ''' A frame is accepted only when TryParseFrame returns True. Such a frame always sets mode to
    ''' at least "None", so freq and mode are stored together. Frames of any other shape are
    ''' consumed and ignored.
    ''' </summary>
    Private Function parseResponse() As Boolean

        Dim incomingStrFrq As String = ""
        Dim incomingStrMd As String = ""
        Dim retFlag As Boolean = False

        Do While packets > 0
            If TryParseFrame(incomingStrFrq, incomingStrMd) AndAlso incomingStrMd <> "" Then
                freq = incomingStrFrq
                mode = incomingStrMd
                retFlag = True
            End If
        Loop

        Return retFlag

    End Function

    ''' <summary>
    ''' fetchFreq and fetchMode send identical bytes. The single status reply updates both frequency
    ''' and mode, whichever read triggered it.
    ''' </summary>
    Private Sub fetchFreq()
        Dim freqCmd(206) As Byte
        freqCmd(0) = 90 '"Z"
        freqCmd(1) = 90 '"Z"
        freqCmd(2) = 73 '"I"
        freqCmd(3) = 70 '"F"
        freqCmd(4) = 59 '";"
        portKing.Write(freqCmd, 0, 5)
    End Sub

    Private Sub fetchMode()
        Dim modeCmd(206) As Byte
        modeCmd(0) = 90 '"Z"
        modeCmd(1) = 90 '"Z"
        modeCmd(2) = 73 '"I"
        modeCmd(3) = 70 '"F"
        modeCmd(4) = 59 '";"
        portKing.Write(modeCmd, 0, 5)
    End Sub

    ''' <summary>
    ''' The key and unkey commands differ only in the fifth byte.
    ''' </summary>
    Private Sub micKeyMode()
        Dim storeCmd(206) As Byte
        storeCmd(0) = 90 '"Z"
        storeCmd(1) = 90 '"Z"
        storeCmd(2) = 84 '"T"
        storeCmd(3) = 88 '"X"
        storeCmd(4) = 49 '"1"
        storeCmd(5) = 59 '";"
        portKing.Write(storeCmd, 0, 6)
    End Sub

    Private Sub micUnkeyMode()
        Dim storeCmd(206) As Byte
        storeCmd(0) = 90 '"Z"
        storeCmd(1) = 90 '"Z"
        storeCmd(2) = 84 '"T"
        storeCmd(3) = 88 '"X"
        storeCmd(4) = 48 '"0"
        storeCmd(5) = 59 '";"
        portKing.Write(storeCmd, 0, 6)
    End Sub

    ''' <summary>
    ''' Four-byte prefix, left-padded to eleven digit bytes, then terminator 59 at index 15, for 16
    ''' bytes in total. Example: "14074000" gets three pad bytes at indexes 4 to 6, its digits fill
    ''' 7 to 14, and 59 lands at 15. Text longer than eleven characters pushes the terminator past
    ''' the 16 bytes written.
    ''' </summary>
    Public Sub SendFrequency(ByVal freq As String)

        Dim setCmd(206) As Byte
        Dim index As Integer = 0

        setCmd(index) = 90
        index += 1
        setCmd(index) = 90
        index += 1
        setCmd(index) = 70
        index += 1
        setCmd(index) = 65
        index += 1
        For i As Integer = 1 To 11 - freq.Length
            setCmd(index) = 48
            index += 1
        Next
        For j As Integer = 0 To freq.Length - 1
            setCmd(index) = CByte(AscW(freq.Substring(j, 1)))
            index += 1
        Next
        setCmd(index) = 59

        portKing.Write(setCmd, 0, 16)

    End Sub

    ''' <summary>
    ''' Each mode is encoded as two bytes, mirroring the pairs TryParseFrame decodes at positions 31
    ''' and 32. Unknown text sends the same pair as "DSB". The command is always 7 bytes: prefix,
    ''' two mode bytes and terminator.
    ''' </summary>
    Public Sub SendMode(ByVal mode As String)

        Dim setCmd(206) As Byte
        Dim index As Integer = 0

        setCmd(index) = 90
        index += 1
        setCmd(index) = 90
        index += 1
        setCmd(index) = 77
        index += 1
        setCmd(index) = 68
        index += 1
        Select Case mode
            Case "LSB"
                setCmd(index) = 48
                index += 1
                setCmd(index) = 48
            Case "USB"
                setCmd(index) = 48
                index += 1
                setCmd(index) = 49
            Case "DSB"
                setCmd(index) = 48
                index += 1
                setCmd(index) = 50
            Case "CWL"
                setCmd(index) = 48
                index += 1
                setCmd(index) = 51
            Case "CWU"
                setCmd(index) = 48
                index += 1
                setCmd(index) = 52
            Case "FMN"
                setCmd(index) = 48
                index += 1
                setCmd(index) = 53
            Case "AM"
                setCmd(index) = 48
                index += 1
                setCmd(index) = 54
            Case "DIGU"
                setCmd(index) = 48
                index += 1
                setCmd(index) = 55
            Case "SPEC"
                setCmd(index) = 48
                index += 1
                setCmd(index) = 56
            Case "DIGL"
                setCmd(index) = 48
                index += 1
                setCmd(index) = 57
            Case "SAM"
                setCmd(index) = 49
                index += 1
                setCmd(index) = 48
            Case "DRM"
                setCmd(index) = 49
                index += 1
                setCmd(index) = 49
            Case Else
                setCmd(index) = 48
                index += 1
                setCmd(index) = 50
        End Select
        index += 1
        setCmd(index) = 59

        portKing.Write(setCmd, 0, 7)

    End Sub

    ''' <summary>
    ''' Same logic as RadioPort2.peekPacket, but it stops at byte 59 or position 41, so ret needs at
    ''' least 42 elements.
    ''' </summary>
    Private Function peekPacket(ByRef ret() As Byte) As Boolean

        Dim cnt As Integer = 0

        If packets <> 0 Then
            Do While buf(tail, cnt) <> 59 AndAlso cnt < 41
                ret(cnt) = buf(tail, cnt)
                cnt += 1
            Loop
            ret(cnt) = buf(tail, cnt)
            System.Threading.Interlocked.Decrement(packets)
            If tail < 9 Then tail += 1 Else tail = 0
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Accepts only frames that begin with the four query bytes and whose fifth byte is not 59.
    ''' This rejects a bare copy of the query. The frequency is read from index 4 up to the
    ''' terminator or index 14, so it has at most eleven characters. The mode comes from fixed
    ''' positions 31 and 32, and unmatched pairs give "None". Frames rejected here have still been
    ''' removed from the queue.
    ''' </summary>
    Public Function TryParseFrame(ByRef freq As String, ByRef mode As String) As Boolean

        Dim ret(41) As Byte
        Dim cnt As Integer = 0

        freq = ""
        mode = ""

        If packets > 0 Then
            peekPacket(ret)
            If ret(0) = 90 AndAlso ret(1) = 90 AndAlso ret(2) = 73 AndAlso ret(3) = 70 AndAlso ret(4) <> 59 Then
                cnt = 4
                Do While ret(cnt) <> 59 AndAlso cnt < 15
                    freq &= ChrW(ret(cnt))
                    cnt += 1
                Loop
                mode = "None"
                If ret(31) = 48 AndAlso ret(32) = 48 Then
                    mode = "LSB"
                ElseIf ret(31) = 48 AndAlso ret(32) = 49 Then
                    mode = "USB"
                ElseIf ret(31) = 48 AndAlso ret(32) = 50 Then
                    mode = "DSB"
                ElseIf ret(31) = 48 AndAlso ret(32) = 51 Then
                    mode = "CWL"
                ElseIf ret(31) = 48 AndAlso ret(32) = 52 Then
                    mode = "CWU"
                ElseIf ret(31) = 48 AndAlso ret(32) = 53 Then
                    mode = "FMN"
                ElseIf ret(31) = 48 AndAlso ret(32) = 54 Then
                    mode = "AM"
                ElseIf ret(31) = 48 AndAlso ret(32) = 55 Then
                    mode = "DIGU"
                ElseIf ret(31) = 48 AndAlso ret(32) = 56 Then
                    mode = "SPEC"
                ElseIf ret(31) = 48 AndAlso ret(32) = 57 Then
                    mode = "DIGL"
                ElseIf ret(31) = 49 AndAlso ret(32) = 48 Then
                    mode = "SAM"
                ElseIf ret(31) = 49 AndAlso ret(32) = 49 Then
                    mode = "DRM"
                End If
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same ring logic as RadioPort2's handler, with terminator 59 and the write position capped at
    ''' 41.
    ''' </summary>
    Private Sub portKing_DataReceived(sender As Object, e As System.IO.Ports.SerialDataReceivedEventArgs)
        Dim bytesAvail As Integer = portKing.BytesToRead
        Dim readByte As Byte
        Dim readBytes(bytesAvail - 1) As Byte

        portKing.Read(readBytes, 0, bytesAvail)

        For i As Integer = 0 To bytesAvail - 1
            readByte = readBytes(i)

            'this logic prevents buffer overwrite
            If tail <> head OrElse packets <= 0 Then
                buf(head, tailx) = readByte
                If tailx < 41 Then tailx += 1
                If readByte = 59 Then
                    tailx = 0
                    System.Threading.Interlocked.Increment(packets)
                    If head < 9 Then head += 1 Else head = 0
                End If
            End If
        Next
    End Sub

End Class
