' Keys and unkeys a transmitter by raising or lowering the RTS and DTR lines of a serial port.
' SetKeyed changes only the lines whose flag is set. SetPortName must run before OpenPort, which
' copies the name into the port.
Imports System.IO.Ports

Friend NotInheritable Class PttSerialPort
    Private keyed As Boolean
    Private portOpen As Boolean
    Private pttOnRts As Boolean
    Private pttOnDtr As Boolean
    Private cwControl As Boolean
    Private portName As String = ""
    Private serialPort As SerialPort = New SerialPort
    Public Function GetPortName() As String
        Return portName
    End Function

    Public Sub SetPortName(ByVal value As String)
        portName = value
    End Sub

    Public Function IsOpen() As Boolean
        Return portOpen
    End Function

    Public Function IsKeyed() As Boolean
        Return keyed
    End Function

    Public Sub SetKeyed(ByVal value As Boolean)
        keyed = value
        If value = True Then
            If pttOnRts = True Then
                serialPort.RtsEnable = True
            End If
            If pttOnDtr = True Then
                serialPort.DtrEnable = True
            End If
            If cwControl = True Then
                ' CW control
                Exit Sub
            End If
        Else
            ' Unkeying clears only the lines enabled by their flags, mirroring the keyed branch.
            If pttOnRts = True Then
                serialPort.RtsEnable = False
            End If
            If pttOnDtr = True Then
                serialPort.DtrEnable = False
            End If
        End If
    End Sub

    Public Sub OpenPort()
        ' CW
        serialPort.RtsEnable = False
        serialPort.PortName = portName
        serialPort.BaudRate = 9600
        serialPort.DataBits = 8
        serialPort.Parity = Parity.None
        serialPort.StopBits = StopBits.One
        serialPort.Open()
        ' This is reached only when Open did not throw, so a failed open leaves IsOpen False.
        portOpen = True
    End Sub

    Public Sub ClosePort()
        ' change back to 115200 BAUD
        serialPort.BaudRate = 115200
        ' close COM port
        serialPort.Close()
        portOpen = False
    End Sub
End Class
