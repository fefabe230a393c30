Public NotInheritable Class RadioController


    Private port As New System.IO.Ports.SerialPort
    Private settings As New RigSettings
    Private portName As String = ""
    Private portBaud As String = ""
    Private portDataBits As String = ""
    Private portStopBits As String = ""
    Private portParity As String = ""
    Private DTR As Boolean = True
    Private RTS As Boolean = True
    Private currentFrequency As String = "0000000000"
    Private currentMode As String = "None"

    Private Shared waitingfordata As Boolean = False
    Private Shared locker As New [Object]

    Private serarray(9, 4) As Byte
    Private serialindex, serialreadindex, serialcollection, serialarraycount As Integer

    Public Sub New()

        RaiseOnEveryByte(port)
        AddHandler port.DataReceived, Sub(sender As Object, e As System.IO.Ports.SerialDataReceivedEventArgs)

                                          Dim count As Integer
                                          Dim tdata As Byte
                                          Dim btmp() As Byte
                                          Dim i As Integer

                                          SyncLock (locker)

                                              If Not waitingfordata Then
                                                  count = port.BytesToRead
                                                  ReDim btmp(count - 1)
                                                  port.Read(btmp, 0, count)

                                                  For i = 0 To count - 1
                                                      tdata = btmp(i)
                                                      If serialcollection <> serialindex OrElse serialarraycount <= 0 Then
                                                          serarray(serialindex, serialreadindex) = tdata
                                                          serialreadindex = serialreadindex + 1
                                                          If serialreadindex = 5 Then
                                                              serialreadindex = 0
                                                              serialarraycount = serialarraycount + 1
                                                              If serialindex < 9 Then
                                                                  serialindex = serialindex + 1
                                                              Else
                                                                  serialindex = 0
                                                              End If
                                                          End If
                                                      End If
                                                  Next
                                              Else
                                                  Call ClearSerialArray()
                                                  port.DiscardInBuffer()
                                                  waitingfordata = False
                                              End If

                                          End SyncLock

                                      End Sub
    End Sub

#Region "Public Methods for Port class"

    Public Function LoadSettings() As Boolean

        SerialArrayCheck()
        currentFrequency = "0000000000"
        currentMode = "None"

        settings.ReloadSettings()
        If settings.GetComPort() <> "None" Then

            portName = settings.GetComPort()
            portBaud = settings.GetBaudRate()
            portDataBits = settings.GetDataBits()
            portStopBits = settings.GetStopBits()

            Select Case settings.GetStopBits()
                Case "1"
                    portStopBits = IO.Ports.StopBits.One.ToString
                Case "2"
                    portStopBits = IO.Ports.StopBits.Two.ToString
            End Select

            Select Case settings.GetParity()
                Case "None"
                    portParity = IO.Ports.Parity.None.ToString
                Case "Even"
                    portParity = IO.Ports.Parity.Even.ToString
                Case "Mark"
                    portParity = IO.Ports.Parity.Mark.ToString
                Case "Odd"
                    portParity = IO.Ports.Parity.Odd.ToString
                Case "Space"
                    portParity = IO.Ports.Parity.Space.ToString
            End Select

            DTR = settings.GetDtrHigh()
            RTS = settings.GetRtsHigh()

            Return True
        Else
            Return False
        End If


    End Function

    Public Function Open(ByVal radioname As String) As Boolean

        Try
            If port.IsOpen = True Then
                port.Close()
            End If

            port.PortName = portName
            port.BaudRate = Integer.Parse(portBaud)
            port.DataBits = Integer.Parse(portDataBits)

            If portStopBits.ToLower = "none" Then
                port.StopBits = IO.Ports.StopBits.None
            ElseIf portStopBits.ToLower = "one" Then
                port.StopBits = IO.Ports.StopBits.One
            ElseIf portStopBits.ToLower = "onepointfive" Then
                port.StopBits = IO.Ports.StopBits.OnePointFive
            ElseIf portStopBits.ToLower = "two" Then
                port.StopBits = IO.Ports.StopBits.Two
            End If

            If portParity.ToLower = "none" Then
                port.Parity = IO.Ports.Parity.None
            ElseIf portParity.ToLower = "even" Then
                port.Parity = IO.Ports.Parity.Even
            ElseIf portParity.ToLower = "odd" Then
                port.Parity = IO.Ports.Parity.Odd
            ElseIf portParity.ToLower = "mark" Then
                port.Parity = IO.Ports.Parity.Mark
            ElseIf portParity.ToLower = "space" Then
                port.Parity = IO.Ports.Parity.Space
            End If

            port.DtrEnable = DTR
            port.RtsEnable = RTS

            port.Open()

            If radioname = "FT-847" Then
                SyncLock (locker)

                    SendSerialDataNull()

                    port.DiscardInBuffer()

                    ClearSerialArray()
                    waitingfordata = True

                End SyncLock
            End If

            Return True

        Catch
            Return False
        End Try

    End Function

    Public Function Close() As Boolean
        Try

            If port.IsOpen = True Then
                port.Close()
            End If

            Return True

        Catch
            Return False
        End Try

    End Function

    Private Sub SendSerialDataNull()

        Dim buffer(206) As Byte
        buffer(0) = 0
        buffer(1) = 0
        buffer(2) = 0
        buffer(3) = 0
        buffer(4) = 0
        port.Write(buffer, 0, 5)
    End Sub


    Public Function ReadFrequency(ByRef freq As String) As Boolean

        SyncLock (locker)
            SendGetReadFrequency()
        End SyncLock

        freq = currentFrequency
        If SerialArrayCheck() Then
            freq = currentFrequency
            Return True
        Else
            Return False
        End If
    End Function

    Public Function ReadMode(ByRef mode As String) As Boolean

        SyncLock (locker)
            SendGetReadMode()
        End SyncLock

        mode = currentMode
        If SerialArrayCheck() Then
            mode = currentMode
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetBand(ByRef band As String) As Boolean

        band = "None"
        If currentFrequency <> "" And currentFrequency.Length < 11 Then
            Dim ifreq As Integer = 0

            Try
                ifreq = Integer.Parse(currentFrequency)
            Catch
                ifreq = 0
            End Try

            If ifreq >= 1799999 AndAlso ifreq <= 2000000 Then
                band = "160m"
            ElseIf ifreq >= 3500000 AndAlso ifreq <= 4000000 Then
                band = "80m"
            ElseIf ifreq >= 7000000 AndAlso ifreq <= 7300000 Then
                band = "40m"
            ElseIf ifreq >= 10100000 AndAlso ifreq <= 10150000 Then
                band = "30m"
            ElseIf ifreq >= 14000000 AndAlso ifreq <= 14350000 Then
                band = "20m"
            ElseIf ifreq >= 18068000 AndAlso ifreq <= 18168000 Then
                band = "17m"
            ElseIf ifreq >= 21000000 AndAlso ifreq <= 21450000 Then
                band = "15m"
            ElseIf ifreq >= 24890000 AndAlso ifreq <= 24990000 Then
                band = "12m"
            ElseIf ifreq >= 28000000 AndAlso ifreq <= 29700000 Then
                band = "10m"
            ElseIf ifreq >= 50000000 AndAlso ifreq <= 54000000 Then
                band = "6m"
            ElseIf ifreq >= 144000000 AndAlso ifreq <= 148000000 Then
                band = "2m"
            ElseIf ifreq >= 420000000 AndAlso ifreq <= 450000000 Then
                band = "70cm"
            End If

        End If
        If band = "None" Then
            Return False
        End If
        Return True
    End Function

    Private Sub ClearSerialArray()

        serialindex = 0
        serialreadindex = 0
        serialcollection = 0
        serialarraycount = 0
    End Sub

    Public Function EnableControlLines() As Boolean

        SyncLock (locker)
            If settings.GetPttCat() Then
                RTSOn()
            End If
            If settings.GetPttOnRts() Then
                port.RtsEnable = True
            End If
            If settings.GetPttOnDtr() Then
                port.DtrEnable = True
            End If
            port.DiscardInBuffer()
            ClearSerialArray()
            waitingfordata = True
        End SyncLock
        Return True
    End Function

    Public Function DisableControlLines() As Boolean

        SyncLock (locker)
            If settings.GetPttCat() Then
                RTSOff()
            End If
            If settings.GetPttOnRts() Then
                port.RtsEnable = False
            End If
            If settings.GetPttOnDtr() Then
                port.DtrEnable = False
            End If
            port.DiscardInBuffer()
            ClearSerialArray()
            waitingfordata = True
        End SyncLock
        Return True

    End Function
#End Region
#Region "Private Methods"

    Private Sub SendGetReadFrequency()

        Dim buffer(206) As Byte
        buffer(0) = 0
        buffer(1) = 0
        buffer(2) = 0
        buffer(3) = 0
        buffer(4) = 3
        port.Write(buffer, 0, 5)

    End Sub

    Private Sub SendGetReadMode()

        Dim buffer(206) As Byte
        buffer(0) = 0
        buffer(1) = 0
        buffer(2) = 0
        buffer(3) = 0
        buffer(4) = 3
        port.Write(buffer, 0, 5)

    End Sub

    Private Sub RTSOn()

        Dim buffer(206) As Byte
        buffer(0) = 0
        buffer(1) = 0
        buffer(2) = 0
        buffer(3) = 0
        buffer(4) = 8
        port.Write(buffer, 0, 5)

    End Sub

    Private Sub RTSOff()

        Dim buffer(206) As Byte
        buffer(0) = 0
        buffer(1) = 0
        buffer(2) = 0
        buffer(3) = 0
        buffer(4) = &H88
        port.Write(buffer, 0, 5)

    End Sub

    Public Sub SetFrequency(ByVal frequency As String)

        Dim buffer(206) As Byte
        Dim fieldArray(7) As Byte
        Dim index As Integer = 0
        Dim tfield As Byte = 0
        Dim tlow As Byte = 0

        frequency = frequency.Substring(0, frequency.Length - 1)
        Dim j As Integer = frequency.Length - 1

        Dim k As Integer = 7
        Do While k > 7 - frequency.Length And k > -1
            fieldArray(k) = Byte.Parse(frequency.Substring(j, 1))
            j = j - 1
            k = k - 1
        Loop

        index = 0

        For i As Integer = 0 To 3
            tlow = fieldArray(index) << 4
            index = index + 1
            tfield = fieldArray(index)
            index = index + 1
            buffer(i) = tfield + tlow
        Next i

        buffer(4) = &H1

        SyncLock (locker)
            port.DiscardInBuffer()
            ClearSerialArray()
            waitingfordata = True

            port.Write(buffer, 0, 5)
        End SyncLock
    End Sub

    Public Sub SetMode(ByVal mode As String)

        Dim buffer(206) As Byte
        Select Case mode
            Case "LSB"
                buffer(0) = &H0
            Case "USB"
                buffer(0) = &H1
            Case "CW"
                buffer(0) = &H2
            Case "CWR"
                buffer(0) = &H3
            Case "AM"
                buffer(0) = &H4
            Case "FM"
                buffer(0) = &H8
            Case "DIG"
                buffer(0) = &HA
            Case "PKT"
                buffer(0) = &HC
            Case "FMN"
                buffer(0) = &H88
        End Select
        buffer(1) = &H0
        buffer(2) = &H0
        buffer(3) = &H0
        buffer(4) = &H7

        SyncLock (locker)
            port.DiscardInBuffer()

            ClearSerialArray()
            waitingfordata = True

            port.Write(buffer, 0, 5)
        End SyncLock
    End Sub

    Private Function PopFrame(ByRef tfield() As Byte) As Boolean
        If serialarraycount <> 0 Then
            Dim i As Integer
            For i = 0 To 4
                tfield(i) = serarray(serialcollection, i)
            Next

            serialarraycount = serialarraycount - 1
            If serialcollection < 9 Then
                serialcollection = serialcollection + 1
            Else
                serialcollection = 0
            End If
            Return True
        End If
        Return False
    End Function

    Public Function TryDecodeFrame(ByRef frequency As String, ByRef modebyte As String) As Boolean
        Dim tfield(4) As Byte
        If serialarraycount > 0 Then
            PopFrame(tfield)
            frequency = ""
            frequency = System.Convert.ToInt32((tfield(0) And &HF0) >> 4).ToString
            frequency &= System.Convert.ToInt32((tfield(0) And &HF)).ToString
            frequency &= System.Convert.ToInt32((tfield(1) And &HF0) >> 4).ToString
            frequency &= System.Convert.ToInt32((tfield(1) And &HF)).ToString
            frequency &= System.Convert.ToInt32((tfield(2) And &HF0) >> 4).ToString
            frequency &= System.Convert.ToInt32((tfield(2) And &HF)).ToString
            frequency &= System.Convert.ToInt32((tfield(3) And &HF0) >> 4).ToString
            frequency &= System.Convert.ToInt32((tfield(3) And &HF)).ToString
            frequency &= "0"

            modebyte = "None"
            If tfield(4) = &H0 Then
                modebyte = "LSB"
            ElseIf tfield(4) = &H1 Then
                modebyte = "USB"
            ElseIf tfield(4) = &H2 Then
                modebyte = "CW"
            ElseIf tfield(4) = &H3 Then
                modebyte = "CWR"
            ElseIf tfield(4) = &H4 Then
                modebyte = "AM"
            ElseIf tfield(4) = &H6 Then
                modebyte = "WFM"
            ElseIf tfield(4) = &H8 Then
                modebyte = "FM"
            ElseIf tfield(4) = &HA Then
                modebyte = "DIG"
            ElseIf tfield(4) = &HC Then
                modebyte = "PKT"
            End If
            Return True
        End If
        Return False
    End Function

#End Region

#Region "Private HelperFunctions"

    Private Function SerialArrayCheck() As Boolean
        Dim rfreq As String = ""
        Dim mode As String = ""
        Dim gotfrequency As Boolean = False

        While serialarraycount > 0
            If TryDecodeFrame(rfreq, mode) Then
                currentFrequency = rfreq
                currentMode = mode
                gotfrequency = True
            End If
        End While
        Return gotfrequency
    End Function

#End Region

End Class
