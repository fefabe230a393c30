Imports System.IO.Ports

''' <summary>
''' Drives a transceiver over one serial port with short commands ending in CR. Replies are
''' collected by the DataReceived handler into a ring of frames and decoded on demand.
''' </summary>
Public NotInheritable Class RadioController4

    Private mySerialPort As SerialPort = New SerialPort()
    Private iCom As RigSettings = New RigSettings()

    ''' <summary>
    ''' The port settings LoadConfig reads and OpenPort applies.
    ''' </summary>
    Private portName As String = ""
    Private portBaudRate As String = ""
    Private portDataBits As String = ""
    Private portStopBits As String = ""
    Private portParity As String = ""
    Private portDtr As Boolean = True
    Private portRts As Boolean = True

    ''' <summary>
    ''' ReadOffset is the next slot to decode and WriteOffset the slot being filled. ReadFullCount
    ''' counts complete frames waiting, and ReadEmptyCount is the byte position inside the slot
    ''' being filled.
    ''' </summary>
    Private ReadOffset As Integer
    Private WriteOffset As Integer
    Private ReadFullCount As Integer
    Private ReadEmptyCount As Integer
    ''' <summary>
    ''' Ten slots of 16 bytes each. A frame ends at the first CR or at the sixteenth byte.
    ''' </summary>
    Private iComRecBuffer(9, 15) As Byte




    Public Sub New()

        With mySerialPort
            ' With a threshold of 1 the handler runs as soon as any byte arrives.
            RaiseOnEveryByte(mySerialPort)
        End With

        'Setup the interrupt procedure
        AddHandler mySerialPort.DataReceived, New System.IO.Ports.SerialDataReceivedEventHandler(AddressOf mySerialPort_DataReceived)


    End Sub

    Public Function LoadConfig() As Boolean

        ' Gets the stored rig settings
        ReadiCom()
        ' The ReadiCom call above consumes frames already waiting, so they cannot overwrite these
        ' reset values later.
        iComPrevFreq = "0000000000"
        iComPrevMode = "None"

        iCom.ReloadSettings()


        ' With no COM port configured this returns False and leaves the earlier port fields
        ' unchanged.
        If iCom.GetComPort() <> "None" Then
            'There is a valid COM port, now get the rest of the values
            portName = iCom.GetComPort()
            portBaudRate = iCom.GetBaudRate()
            portDataBits = iCom.GetDataBits()
            portStopBits = iCom.GetStopBits()
            ' Only "1" and "2" are mapped to enum names. Any other value keeps the raw text, which
            ' OpenPort matches case-insensitively.
            Select Case iCom.GetStopBits()
                Case "1"
                    portStopBits = StopBits.One.ToString
                Case "2"
                    portStopBits = StopBits.Two.ToString
            End Select
            ' An unlisted parity keeps the value from the previous load, which is empty before the
            ' first. OpenPort then leaves the port's parity as it was.
            Select Case iCom.GetParity()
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
            portDtr = iCom.GetDtrHigh()
            portRts = iCom.GetRtsHigh()
            Return True
        Else
            Return False
        End If
    End Function

    Public Function OpenPort() As Boolean
        'Open the COM port
        Try
            ' The port is closed first because SerialPort does not allow changing PortName while
            ' open.
            If mySerialPort.IsOpen Then
                mySerialPort.Close()
            End If
            mySerialPort.PortName = portName
            ' Integer.Parse throws on non-numeric settings. The Catch turns that, and any failure
            ' to open, into False.
            mySerialPort.BaudRate = Integer.Parse(portBaudRate)
            mySerialPort.DataBits = Integer.Parse(portDataBits)
            If portStopBits.ToLower = "none" Then
                mySerialPort.StopBits = StopBits.None
            ElseIf portStopBits.ToLower = "one" Then
                mySerialPort.StopBits = StopBits.One
            ElseIf portStopBits.ToLower = "onepointfive" Then
                mySerialPort.StopBits = StopBits.OnePointFive
            ElseIf portStopBits.ToLower = "two" Then
                mySerialPort.StopBits = StopBits.Two
            End If

            If portParity.ToLower = "none" Then
                mySerialPort.Parity = Parity.None
            ElseIf portParity.ToLower = "even" Then
                mySerialPort.Parity = Parity.Even
            ElseIf portParity.ToLower = "odd" Then
                mySerialPort.Parity = Parity.Odd
            ElseIf portParity.ToLower = "mark" Then
                mySerialPort.Parity = Parity.Mark
            ElseIf portParity.ToLower = "space" Then
                mySerialPort.Parity = Parity.Space
            End If

            mySerialPort.DtrEnable = portDtr
            mySerialPort.RtsEnable = portRts

            mySerialPort.Open()

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function ClosePort() As Boolean
        Try
            If mySerialPort.IsOpen Then
                mySerialPort.Close()
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The reply is not waited for, so only frames already complete are seen, and iFreq falls back
    ''' to the last frequency decoded. True means any frequency or mode frame was consumed.
    ''' </summary>
    Public Function ReadFrequency(ByRef iFreq As String) As Boolean

        Dim flag As Boolean

        flag = False

        ReadFreqCmd()
        iFreq = iComPrevFreq         'to cover up the buffer being empty

        If ReadiCom() Then           'returns true if data was read from the rec buffer
            iFreq = iComPrevFreq
            flag = True
        Else
            flag = False
        End If
        Return flag

    End Function

    Private iComPrevFreq As String = "0000000000"
    Private iComPrevMode As String = "None"

    ''' <summary>
    ''' Same pattern as ReadFrequency: iMode falls back to the last mode decoded.
    ''' </summary>
    Public Function ReadMode(ByRef iMode As String) As Boolean

        Dim flag As Boolean

        flag = False
        ReadModeCmd()
        iMode = iComPrevMode             'to cover up the buffer being empty

        If ReadiCom() Then               'returns true if data was read from the rec buffer
            iMode = iComPrevMode
            flag = True
        Else
            flag = False
        End If
        Return flag

    End Function

    ''' <summary>
    ''' Works from the cached frequency in Hz, so call ReadFrequency first. Example: "0014074000"
    ''' parses to 14074000 and gives "20m". Values outside every range give "None" and False.
    ''' </summary>
    Public Function BandFromFrequency(ByRef iBand As String) As Boolean

        Dim pBand As Integer = 0

        iBand = "None"

        ' A ten-digit value above Integer.MaxValue still fails to parse and is treated as 0.
        If iComPrevFreq <> "" And iComPrevFreq.Length < 11 Then

            Try
                pBand = Integer.Parse(iComPrevFreq)
            Catch
                pBand = 0
            End Try

            ' Both range ends are inclusive.
            If pBand >= 1799999 And pBand <= 2000000 Then
                iBand = "160m"
            ElseIf pBand >= 3500000 And pBand <= 4000000 Then
                iBand = "80m"
            ElseIf pBand >= 7000000 And pBand <= 7300000 Then
                iBand = "40m"
            ElseIf pBand >= 10100000 And pBand <= 10150000 Then
                iBand = "30m"
            ElseIf pBand >= 14000000 And pBand <= 14350000 Then
                iBand = "20m"
            ElseIf pBand >= 18068000 And pBand <= 18168000 Then
                iBand = "17m"
            ElseIf pBand >= 21000000 And pBand <= 21450000 Then
                iBand = "15m"
            ElseIf pBand >= 24890000 And pBand <= 24990000 Then
                iBand = "12m"
            ElseIf pBand >= 28000000 And pBand <= 29700000 Then
                iBand = "10m"
            ElseIf pBand >= 50000000 And pBand <= 54000000 Then
                iBand = "6m"
            ElseIf pBand >= 144000000 And pBand <= 148000000 Then
                iBand = "2m"
            ElseIf pBand >= 420000000 And pBand <= 450000000 Then
                iBand = "70cm"
            End If
        End If

        If iBand <> "None" Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Keys transmit by every method enabled in the settings, and always returns True.
    ''' </summary>
    Public Function RaiseControlLines() As Boolean
        If iCom.GetPttCat() Then
            TogglePTTOnCmd()
        End If
        If iCom.GetPttOnRts() Then
            mySerialPort.RtsEnable = True
        End If
        If iCom.GetPttOnDtr() Then
            mySerialPort.DtrEnable = True
        End If

        Return (True)

    End Function

    ''' <summary>
    ''' Drops each enabled line to False, whatever level OpenPort set from the DTR/RTS settings.
    ''' </summary>
    Public Function ClearControlLines() As Boolean

        If iCom.GetPttCat() Then
            TogglePTTOffCmd()
        End If

        If iCom.GetPttOnRts() Then
            mySerialPort.RtsEnable = False
        End If

        If iCom.GetPttOnDtr() Then
            mySerialPort.DtrEnable = False
        End If
        Return (True)

    End Function

#Region "Receive Buffer Functions"


    ''' <summary>
    ''' Decodes every waiting frame. If several of one kind are present, the last one wins.
    ''' </summary>
    Private Function ReadiCom() As Boolean
        ' read the ICom receive buffer for a character is 0 - 255 found in rr, otherwise cc = chr(0)
        Dim cc As Char
        Dim rr As String

        cc = ChrW(0)
        rr = ""

        Dim flag As Boolean = False   'return value

        'read the next frame from the iCom recieve buffer and divide it into 
        'word and string components
        While ReadFullCount > 0
            ' Each TryParseFrame call consumes one frame, which lowers ReadFullCount and ends the
            ' loop.
            cc = ChrW(0)
            If TryParseFrame(cc, rr) = True Then
                If cc = "f"c Then
                    iComPrevFreq = rr
                    flag = True
                ElseIf cc = "m"c Then
                    iComPrevMode = rr
                    flag = True
                End If
            End If
        End While

        Return flag

    End Function

#End Region

    ' Requests the current frequency (?A)
    Private Sub ReadFreqCmd()
        Dim jData(206) As Byte

        jData(0) = Asc("?")
        jData(1) = Asc("A")
        jData(2) = 13
        mySerialPort.Write(jData, 0, 3)

    End Sub

    ' Requests the current mode (?RMM)
    Private Sub ReadModeCmd()
        Dim jData(206) As Byte

        jData(0) = Asc("?")
        jData(1) = Asc("R")
        jData(2) = Asc("M")
        jData(3) = Asc("M")
        jData(4) = 13
        mySerialPort.Write(jData, 0, 5)

    End Sub

    'PTT Toggle On for Icoms (this switches on RTS and DTR in a consistent way) 
    Private Sub TogglePTTOnCmd()
        Dim jData(206) As Byte

        jData(0) = Asc("*")
        jData(1) = Asc("T")
        jData(2) = Asc("K") ' key the PTT line
        jData(3) = 13
        mySerialPort.Write(jData, 0, 4)

    End Sub
    '
    ' PTT Toggle off for Icoms (this switches off RTS and DTR in a consistent way) 
    Private Sub TogglePTTOffCmd()
        Dim jData(206) As Byte

        jData(0) = Asc("*")
        jData(1) = Asc("T")
        jData(2) = Asc("U") ' unkey the PTT line
        jData(3) = 13
        mySerialPort.Write(jData, 0, 4)
    End Sub

    ' set selected freq

    Public Sub SendFrequency(ByVal iFreq As String)
        Dim jData(206) As Byte
        Dim I As Integer = 0


        jData(I) = Asc("*")
        I = I + 1
        jData(I) = Asc("A")
        I = I + 1

        Dim iValue As Integer = Integer.Parse(iFreq)
        'Hz
        Dim instr As String = iValue.ToString("X4")

        For jj As Integer = 0 To instr.Length - 1
            jData(I) = AscW(instr.Substring(jj, 1))
            I = I + 1
        Next

        jData(I) = 13
        ' "*A", the hex digits and CR are written. X4 pads to at least four digits, e.g. 7000 gives
        ' "1B58".
        mySerialPort.Write(jData, 0, I + 1)

    End Sub

    ' set selected mode

    Public Sub SendMode(ByVal iMode As String)
        Dim jData(206) As Byte
        Dim I As Integer = 0

        jData(I) = Asc("*")
        I = I + 1
        jData(I) = Asc("R")
        I = I + 1
        jData(I) = Asc("M")
        I = I + 1
        jData(I) = Asc("M")
        I = I + 1

        'Select Mode Function
        Dim radioMode As String = iMode
        ' Codes must match the table in TryParseFrame. An unknown mode sends "0", the same as USB.
        Select Case radioMode
            Case "USB"
                jData(I) = Asc("0")
            Case "LSB"
                jData(I) = Asc("1")
            Case "UCW"
                jData(I) = Asc("2")
            Case "LCW"
                jData(I) = Asc("3")
            Case "AM"
                jData(I) = Asc("4")
            Case "FM"
                jData(I) = Asc("5")
            Case "FSK"
                jData(I) = Asc("6")
            Case Else
                jData(I) = Asc("0")
        End Select

        I = I + 1
        jData(I) = 13
        mySerialPort.Write(jData, 0, 6)

    End Sub

#Region "Receiver Buffer functions"

    ' Gets the next frame from the recieve buffer
    Private Function GetiComRecbuffer(ByRef frameBuffer() As Byte) As Boolean

        ' Copies one slot up to and including its CR, or 16 bytes when no CR was stored, so
        ' frameBuffer must hold at least 16 bytes.
        Dim iframe As Integer = 0

        If ReadFullCount <> 0 Then

            ' Get next frame from ReadBuffer
            While (iComRecBuffer(ReadOffset, iframe) <> 13 AndAlso iframe < 15)
                frameBuffer(iframe) = iComRecBuffer(ReadOffset, iframe)

                iframe = iframe + 1
            End While

            frameBuffer(iframe) = iComRecBuffer(ReadOffset, iframe)  ' Add <CR> to the frame

            System.Threading.Interlocked.Decrement(ReadFullCount)     ' Adjust ReadFullCount    
            ' Slots wrap after index 9, matching the ten rows of iComRecBuffer.
            If ReadOffset < 9 Then
                ReadOffset = ReadOffset + 1
            Else
                ReadOffset = 0
            End If  ' increment the ReadOffset

            Return True
        Else
            Return False       ' no information in the ReadBuffer, return false

        End If

    End Function

    ''' <summary>
    ''' SerialPort raises this on a secondary thread, so it runs alongside the methods that decode
    ''' from the same counters.
    ''' </summary>
    Private Sub mySerialPort_DataReceived(ByVal sender As Object, _
                                  ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)


        Dim BytesToRead As Integer = mySerialPort.BytesToRead

        Dim inData As Byte
        Dim inValue(BytesToRead - 1) As Byte

        mySerialPort.Read(inValue, 0, BytesToRead)      'read the serialport into an array
        For index As Integer = 0 To BytesToRead - 1                     'step through the byte array
            inData = inValue(index)

            ' WriteOffset equals ReadOffset both when the ring is empty and when all ten slots are
            ' full. With frames waiting it is full, and incoming bytes are dropped until a frame
            ' is decoded.
            If (WriteOffset <> ReadOffset Or ReadFullCount <= 0) Then   'Not currently trying to read iCom receive buffer
                iComRecBuffer(WriteOffset, ReadEmptyCount) = inData     'Read next byte from ComPort into iComRecBuffer
                ' The position stops at 15, so an over-long line keeps overwriting the last byte
                ' of its slot.
                If ReadEmptyCount < 15 Then
                    ReadEmptyCount = ReadEmptyCount + 1
                End If

                ' A CR makes the frame readable and moves writing to the next slot.
                If (inData = 13) Then                               ' If we just read a <CR>
                    ReadEmptyCount = 0
                    System.Threading.Interlocked.Increment(ReadFullCount)
                    If WriteOffset < 9 Then
                        WriteOffset = WriteOffset + 1
                    Else
                        WriteOffset = 0
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns True whenever a frame was taken, even one matching neither pattern. In that case
    ''' iComSymbol is unchanged and iComValue is empty.
    ''' </summary>
    Public Function TryParseFrame(ByRef iComSymbol As Char, ByRef iComValue As String) As Boolean
        'decodes the receive buffer array into individual freq, mode components
        Dim iComFrame(15) As Byte
        Dim I As Integer = 0
        Dim hexString As String = ""

        iComValue = ""

        If ReadFullCount > 0 Then

            GetiComRecbuffer(iComFrame)

            ' extract the frequency
            If iComFrame(0) = Asc("@") And iComFrame(1) = Asc("A") Then
                ' Up to five bytes after "@A" are each written as hex, joined and parsed as one
                ' hex number. For example, bytes D6 C0 90 give "D6C090", which is 14074000.
                I = 2

                'read each character until <cr>
                While iComFrame(I) <> 13 And I < 7

                    hexString = hexString + iComFrame(I).ToString("X2")

                    I = I + 1
                End While

                ' A frame with no data bytes, or a value beyond Integer, is taken as matching
                ' neither pattern.
                Dim iFreq As Integer
                If Integer.TryParse(hexString, Globalization.NumberStyles.HexNumber, Nothing, iFreq) Then
                    iComValue = iFreq.ToString

                    iComSymbol = "f"c  'Put in flag as f to indicate the result is a frequency
                End If
            ElseIf iComFrame(0) = Asc("@") And iComFrame(1) = Asc("R") And iComFrame(2) = Asc("M") And iComFrame(3) = Asc("M") Then

                'Selects the Mode Answer
                iComValue = "None"
                ' Digit codes mirror SendMode. Any other byte leaves "None".
                If iComFrame(4) = Asc("0") Then
                    iComValue = "USB"
                ElseIf iComFrame(4) = Asc("1") Then
                    iComValue = "LSB"
                ElseIf iComFrame(4) = Asc("2") Then
                    iComValue = "UCW"
                ElseIf iComFrame(4) = Asc("3") Then
                    iComValue = "LCW"
                ElseIf iComFrame(4) = Asc("4") Then
                    iComValue = "AM"
                ElseIf iComFrame(4) = Asc("5") Then
                    iComValue = "FM"
                ElseIf iComFrame(4) = Asc("6") Then
                    iComValue = "FSK"
                End If

                iComSymbol = "m"c  'Put in flag as m to indicate the result is a mode
            End If
            Return True
        Else

            Return False  'no response detected yet
        End If

    End Function


#End Region

End Class
