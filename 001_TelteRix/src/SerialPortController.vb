' Drives a teletype through a serial port in one of three modes, chosen by UsesNativeHandle and
' then UsesSerialPort. In the native-handle mode SendByte only queues five-bit codes in
' PendingByte and ExtraByte. OnTimerTick, registered as the BitTimer callback, then shifts those
' codes out bit by bit by setting and clearing a control line through EscapeCommFunction, and
' raises or drops the keying line as KeyingState asks. In the serial-port mode characters and
' bracket commands are written to m_sp at 9600 baud for a device on the port to send. In the
' remaining mode m_sp itself is opened as a five-bit port at BaudRate. Connect opens the port
' before the other calls act on it, and _transmitDone signals that a character has been handed
' off.
Option Explicit On
Option Strict On
Imports System.Collections.Specialized
Imports System.Threading
Imports System.Threading.Thread
Imports System.Runtime.InteropServices

''' <summary>
''' Represents a class for RS-232 teletype communications.
''' </summary>
Partial Public NotInheritable Class SerialPortController

#Region "Class Variables"
    ''' <summary>
    ''' Win32 handle from CreateFile in the native-handle mode; SetLine passes it to
    ''' EscapeCommFunction and Disconnect closes it.
    ''' </summary>
    Private FileHandle As IntPtr
    ''' <summary>
    ''' Last value given to SetKeyed and cleared by ReleaseKey; in the native-handle mode the key
    ''' line itself follows KeyingState instead.
    ''' </summary>
    Private Keyed As Boolean
    ''' <summary>
    ''' True only after Connect succeeds; while False, OnTimerTick writes no lines and the
    ''' native-handle branch of SendByte queues nothing.
    ''' </summary>
    Private RS232_Serial_Port_open As Boolean
    ''' <summary>
    ''' Selects the mode that talks to a device over m_sp at 9600 baud; it is only consulted when
    ''' UsesNativeHandle is False.
    ''' </summary>
    Private UsesSerialPort As Boolean
    ''' <summary>
    ''' Control line that carries the data bits, cast to LineKind in SetLine; stays 0 until
    ''' SetDtrLine is called.
    ''' </summary>
    Private DataLine As Integer
    ''' <summary>
    ''' Step of the OnTimerTick sequence: 0 waits for a byte and sends its start bit, 1 sends data
    ''' bits, 2 sends the stop bit.
    ''' </summary>
    Private Phase As Integer
    ''' <summary>
    ''' Ticks left in the current segment; a tick that finds 0 starts a new segment, any other tick
    ''' only counts down.
    ''' </summary>
    Private Countdown As Integer
    ''' <summary>
    ''' 1 while keying is requested and 0 otherwise; OnTimerTick copies it to KeyLine.
    ''' </summary>
    Private KeyingState As Integer
    Private BitsRemaining As Integer
    ''' <summary>
    ''' Character being sent, shifted right once per data segment so that bit 0 goes out first.
    ''' </summary>
    Private ShiftRegister As Integer
    ''' <summary>
    ''' 1 while the bit machine has nothing to send and 0 from a start bit on; a drop of keying is
    ''' only written while it is 1.
    ''' </summary>
    Private IdleOutput As Integer
    ''' <summary>
    ''' When True the data line is set for a 1 bit instead of a 0 bit.
    ''' </summary>
    Private InvertDtr As Boolean
    ''' <summary>
    ''' When True the key line is cleared while keyed and set while not keyed.
    ''' </summary>
    Private InvertRts As Boolean
#End Region

#Region "Native functions"
    ''' <summary>
    ''' Win32 entry points that open the port and set or clear RTS, DTR and break directly on the
    ''' handle.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="GetCommState")> _
    Private Shared Function GetCommState( _
        ByVal hFile As IntPtr, _
        ByRef lpDCB As DeviceControlBlock) As Boolean
    End Function

    <DllImport("kernel32.dll", EntryPoint:="SetCommState")> _
    Private Shared Function SetCommState( _
        ByVal hFile As IntPtr, _
        <[In]()> ByRef lpDCB As DeviceControlBlock) As Boolean
    End Function

    <DllImport("kernel32.dll", EntryPoint:="CloseHandle", SetLastError:=True)> _
    Public Shared Function CloseHandle( _
        ByVal hObject As IntPtr) As Boolean
    End Function

    ' RS232 function
    <DllImport("kernel32.dll", EntryPoint:="EscapeCommFunction", SetLastError:=True)> _
    Private Shared Function EscapeCommFunction( _
        ByVal hFile As IntPtr, _
        ByVal dwFunc As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Connect opens "\\.\" followed by PortName with this call and checks the result against -1.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="CreateFile", SetLastError:=True)> _
    Public Shared Function CreateFile( _
        ByVal fileName As String, _
        ByVal desiredAccess As CommAccessMode, _
        ByVal shareMode As CommShareMode, _
        ByVal securityAttributes As IntPtr, _
        ByVal creationMode As CommCreationMode, _
        ByVal flags As CommFileFlags, _
        ByVal templateFile As IntPtr) As IntPtr
    End Function
#End Region

#Region "RS232 parameters"
    ''' <summary>
    ''' Set once a character has been handed off or could not be encoded, so a sender can wait on it
    ''' before passing the next byte to SendByte.
    ''' </summary>
    Public _transmitDone As New Threading.AutoResetEvent(False)
    Private PortName As String = "" ' Com1, Com2, etc...
    ''' <summary>
    ''' In Connect only 45, 75 and 100 change the bit timer period; ApplyPttLevel and
    ''' WaitForTransmit also recognise 50.
    ''' </summary>
    Private BaudRate As Integer = 45
    ''' <summary>
    ''' Default mode, in which bits are timed by BitTimer rather than by a UART.
    ''' </summary>
    Private UsesNativeHandle As Boolean = True
    ''' <summary>
    ''' Compared without regard to case in ApplyPttLevel; only "high" and "low" send a command.
    ''' </summary>
    Private PttLevel As String = "Low"
    Private m_sp As New IO.Ports.SerialPort
#End Region

#Region "Timer Stuff"
    ''' <summary>
    ''' Next five-bit code for OnTimerTick to load, or -1 when nothing is queued.
    ''' </summary>
    Private PendingByte As Integer = -1
    ''' <summary>
    ''' Code to send right after PendingByte, used when a table shift code has to go first; -1 when
    ''' there is none.
    ''' </summary>
    Private ExtraByte As Integer = -1
    ''' <summary>
    ''' Control line that keys the transmitter; SetLine acts on Break, Rts and Dtr only.
    ''' </summary>
    Private KeyLine As Integer = LineKind.Rts
    ''' <summary>
    ''' Level of the current segment: 0 for a start bit, 1 for a stop bit or idle, and the bit value
    ''' during data segments.
    ''' </summary>
    Private OutputBit As Integer = 1
    ''' <summary>
    ''' -1 never equals a real level, so storing it forces the next tick to write the line again;
    ''' ResetState and SetInvertDtr rely on this.
    ''' </summary>
    Private LastOutputBit As Integer = -1
    Private LastKeyingState As Integer = -1
    Private BitsPerChar As Integer = 5
    Private BitTimer As New MountCommandEngine
    Private Codec As New BaudotCodec
    ''' <summary>
    ''' Table the receiver is taken to be in: 256 for EncodeChar results below 512 and 512 for the
    ''' others. A shift code is sent whenever a character needs the other table.
    ''' </summary>
    Private tableFlipFlop As Integer = 256
#End Region

#Region "Public Sub's & Functions"
    ''' <summary>
    ''' Sets BitTimer to period 11 and registers OnTimerTick as its callback; the clock is started
    ''' by Connect.
    ''' </summary>
    Public Sub New()
        BitTimer.SetMode(ProtocolMode.Divisor)   ' divisor of the clock
        BitTimer.SetPeriod(11)
        BitTimer.SetSegments(1)           ' number of segments
        BitTimer.SetStreams(Nothing)     ' stream list
        BitTimer.SetHandler(New System.EventHandler(AddressOf OnTimerTick)) ' call back address
    End Sub

    Public Function GetPortName() As String
        Return PortName
    End Function

    Public Sub SetPortName(ByVal Port As String)
        PortName = Port
    End Sub

    Public Function GetBaudRate() As Integer
        Return BaudRate
    End Function

    Public Sub SetBaudRate(ByVal rate As Integer)
        BaudRate = rate
    End Sub

    Public Function IsOpen() As Boolean
        Return RS232_Serial_Port_open
    End Function

    Public Function GetDtrLine() As Integer
        Return DataLine
    End Function

    Public Sub SetDtrLine(ByVal line As Integer)
        DataLine = line
    End Sub

    Public Function GetRtsLine() As Integer
        Return KeyLine
    End Function

    Public Sub SetRtsLine(ByVal line As Integer)
        KeyLine = line
    End Sub

    Public Function GetInvertDtr() As Boolean
        Return InvertDtr
    End Function

    Public Sub SetInvertDtr(ByVal value As Boolean)
        InvertDtr = value
        ' Makes OnTimerTick drive the data line again with the new polarity even if OutputBit does
        ' not change.
        LastOutputBit = -1
    End Sub

    Public Function GetInvertRts() As Boolean
        Return InvertRts
    End Function

    Public Sub SetInvertRts(ByVal value As Boolean)
        InvertRts = value
        ' Makes OnTimerTick drive the key line again with the new polarity on the next tick where
        ' keying may be written.
        LastKeyingState = -1
    End Sub

    Public Function GetUsesNativeHandle() As Boolean
        Return UsesNativeHandle
    End Function

    Public Sub SetUsesNativeHandle(ByVal value As Boolean)
        UsesNativeHandle = value
    End Sub

    ''' <summary>
    ''' Only PendingByte is checked; a code waiting in ExtraByte alone does not count.
    ''' </summary>
    Public Function HasPendingByte() As Boolean
        If PendingByte = -1 Then
            Return False
        End If
        Return True
    End Function

    Public Function GetUsesSerialPort() As Boolean
        Return UsesSerialPort
    End Function

    Public Sub SetUsesSerialPort(ByVal value As Boolean)
        UsesSerialPort = value
    End Sub

    Public Function GetPttLevel() As String
        Return PttLevel
    End Function

    Public Sub SetPttLevel(ByVal level As String)
        PttLevel = level
    End Sub

    Public Function IsKeyed() As Boolean
        Return Keyed
    End Function

    Public Sub SetKeyed(ByVal value As Boolean)
        ' In the native-handle mode only KeyingState changes here and OnTimerTick applies it; the
        ' serial-port mode writes "[" to key and "]" to unkey, and the direct mode switches RTS
        ' and DTR.
        If UsesNativeHandle Then
            Keyed = value
            If Keyed Then
                SetKeyingState(True)
            Else
                SetKeyingState(False)
            End If
        ElseIf UsesSerialPort Then
            Keyed = value
            If value Then
                If RS232_Serial_Port_open Then
                    m_sp.Write("[")
                End If
            Else
                ' Sixteen 10 ms sleeps, about 160 ms, pass before the unkey command is written.
                For i As Integer = 0 To 15
                    Sleep(10)
                Next
                If RS232_Serial_Port_open Then
                    m_sp.Write("]")
                    m_sp.DiscardInBuffer()
                End If
            End If
        Else
            Keyed = value
            If value Then
                m_sp.RtsEnable = True
                m_sp.DtrEnable = True
            Else
                ' The same wait of about 160 ms comes before RTS and DTR are dropped.
                For i As Integer = 0 To 15
                    Sleep(10)
                Next
                m_sp.RtsEnable = False
                m_sp.DtrEnable = False
            End If
        End If
    End Sub

    Public Function Connect() As Boolean
        ' Returns whether the port ended up open; any exception during setup leaves
        ' RS232_Serial_Port_open False.
        Try
            If UsesNativeHandle Then
                FileHandle = CreateFile( _
                    "\\.\" & PortName, _
                    CommAccessMode.GenericReadWrite, _
                    CommShareMode.None, _
                    IntPtr.Zero, _
                    CommCreationMode.OpenExisting, _
                    CommFileFlags.Overlapped, _
                    IntPtr.Zero)
                ' CreateFile returns -1 when the port cannot be opened.
                If FileHandle = New IntPtr(-1) Then
                    RS232_Serial_Port_open = False
                    Return False
                End If
                ' Empties the queue and marks both lines unknown so the first tick writes them.
                ResetState()
                ' Choose Output Baud Rate
                If BaudRate = 45 Then
                    BitTimer.SetPeriod(11)
                ElseIf BaudRate = 75 Then
                    BitTimer.SetPeriod(7)
                ElseIf BaudRate = 100 Then
                    BitTimer.SetPeriod(5)
                End If
                ' Rates other than 45, 75 and 100 keep the period BitTimer already has, which is
                ' 11 from the constructor unless an earlier Connect changed it.
                BitTimer.StartClock()  'intialize next event process
                ' Set after the clock starts, so any ticks before this point advance the bit
                ' machine without touching the lines.
                RS232_Serial_Port_open = True
            ElseIf UsesSerialPort Then
                ' The device is driven at 9600 baud 8N1 whatever BaudRate is; here BaudRate only
                ' chooses the command ApplyPttLevel sends.
                m_sp.PortName = PortName
                m_sp.BaudRate = 9600
                m_sp.DataBits = 8
                m_sp.Parity = IO.Ports.Parity.None
                m_sp.StopBits = IO.Ports.StopBits.One
                m_sp.Open()
                RS232_Serial_Port_open = True
                ' ApplyPttLevel writes to m_sp, so it can only run after Open has succeeded.
                ApplyPttLevel()
            Else
                ' Direct mode: the UART itself frames five-bit characters at BaudRate with 1.5
                ' stop bits, and SendByte writes codes straight to it.
                m_sp.RtsEnable = False
                m_sp.PortName = PortName
                m_sp.BaudRate = BaudRate
                m_sp.DataBits = 5
                m_sp.Parity = IO.Ports.Parity.None
                m_sp.StopBits = IO.Ports.StopBits.OnePointFive
                m_sp.Open()
                RS232_Serial_Port_open = True
            End If
        Catch
            RS232_Serial_Port_open = False
        End Try
        Return RS232_Serial_Port_open
    End Function

    Public Sub ApplyPttLevel()

        ' Sends "~0" or "~1" for the PTT level and then a "~" rate command, discarding input after
        ' each write.
        Select Case PttLevel.ToLower()
            Case "high"
                m_sp.Write("~0")
            Case "low"
                m_sp.Write("~1")
        End Select

        m_sp.DiscardInBuffer()

        ' A rate not listed sends no rate command.
        Select Case BaudRate
            Case 45
                m_sp.Write("~4")
            Case 50
                m_sp.Write("~5")
            Case 75
                m_sp.Write("~7")
            Case 100
                m_sp.Write("~4")
        End Select

        m_sp.DiscardInBuffer()
    End Sub

    Public Sub WaitForTransmit()
        ' Sleeps total − 1 times for 10 ms each; at 45 baud that is 15 sleeps, about 150 ms. A
        ' rate not listed leaves total at 0, so the loop never runs.
        Dim total As Integer = 0
        Select Case BaudRate
            Case 45
                total = 16
            Case 50
                total = 14
            Case 75
                total = 9
            Case 100
                total = 6
        End Select

        For byte_count As Integer = 1 To total - 1
            Sleep(10)
        Next

    End Sub

    Public Sub ReleaseKey()
        ' Only the serial-port mode sends a command; in the other modes the flag is cleared and no
        ' line changes.
        If UsesSerialPort AndAlso RS232_Serial_Port_open Then
            m_sp.Write("\")
            m_sp.DiscardInBuffer()
        End If
        Keyed = False
    End Sub

    Public Sub SetPendingByte(ByVal Character As Byte)
        ' Queues a raw code with no encoding and no table shift.
        PendingByte = Character
    End Sub

    Public Sub SendByte(ByVal Output_Character As Byte)

        Dim tableNumber As Integer
        Dim code As Integer
        ' Native mode encodes and queues the byte for OnTimerTick. Serial-port mode writes the
        ' character as it is and waits. Direct mode encodes it and writes the codes to the UART.
        If UsesNativeHandle Then
            If RS232_Serial_Port_open Then
                ' Code 31 is queued unchanged and puts tableFlipFlop back to 256, the same table
                ' the code 31 shift selects elsewhere in this method.
                If Output_Character = 31 Then
                    PendingByte = Output_Character
                    ExtraByte = -1
                    tableFlipFlop = 256
                Else
                    ' Character 64 is sent as character 46.
                    If Output_Character = 64 Then
                        Output_Character = 46
                    End If
                    ' An EncodeChar result of 0 means no code. Below 512 the code is result − 256
                    ' from the first table, and 772 is handled apart. Otherwise the code is result
                    ' − 512 from the second table. Example: 515 while in the 256 table queues 27
                    ' and then 3 and switches to 512.
                    tableNumber = Codec.EncodeChar(ChrW(Output_Character).ToString())
                    If tableNumber <> 0 Then
                        If tableNumber < 512 Then
                            If tableFlipFlop = 512 Then
                                PendingByte = 31
                                ExtraByte = tableNumber - 256
                                tableFlipFlop = 256
                            Else
                                PendingByte = tableNumber - 256
                                ExtraByte = -1
                            End If
                        ElseIf tableNumber = 772 Then
                            ' 772 is caught before the second-table branch and queued as code 4
                            ' with no shift and no change to tableFlipFlop.
                            PendingByte = 4
                            ExtraByte = -1
                        Else
                            If tableFlipFlop = 256 Then
                                PendingByte = 27
                                ExtraByte = tableNumber - 512
                                tableFlipFlop = 512
                            Else
                                PendingByte = tableNumber - 512
                                ExtraByte = -1
                            End If
                        End If
                    Else
                        ' Nothing is queued for a character without a code, so completion is
                        ' signalled at once.
                        _transmitDone.Set()
                    End If
                End If
            End If
        ElseIf UsesSerialPort Then
            ' 31 is not written in this mode, but the wait and the signal still happen.
            If Output_Character <> 31 Then
                m_sp.Write(ChrW(Output_Character).ToString())
            End If
            WaitForTransmit()
            _transmitDone.Set()
        Else
            ' Unlike the native mode, shift codes are written right before the character rather
            ' than held in ExtraByte.
            If Output_Character = 31 Then
                m_sp.Write(ChrW(Output_Character).ToString())
                tableFlipFlop = 256
            Else
                If Output_Character = 64 Then
                    Output_Character = 46
                End If
                code = Codec.EncodeChar(ChrW(Output_Character).ToString())
                If code <> 0 Then
                    If code < 512 Then
                        If tableFlipFlop = 512 Then
                            m_sp.Write(ChrW(31).ToString())
                            tableFlipFlop = 256
                        End If
                        m_sp.Write(ChrW(code - 256).ToString())
                    ElseIf code = 772 Then
                        m_sp.Write(ChrW(4).ToString())
                    Else
                        If tableFlipFlop = 256 Then
                            m_sp.Write(ChrW(27).ToString())
                            tableFlipFlop = 512
                        End If
                        m_sp.Write(ChrW(code - 512).ToString())
                    End If
                End If
            End If
            ' Signalled after every byte in this mode, including those that EncodeChar gave no
            ' code for.
            _transmitDone.Set()
        End If

    End Sub

    Public Sub Disconnect()
        ' The serial-port mode discards input and sets 9600 before closing, and the direct mode
        ' sets 115200; RS232_Serial_Port_open is cleared in every mode.
        If UsesNativeHandle Then
            ' OnTimerTick passes FileHandle to EscapeCommFunction while RS232_Serial_Port_open is
            ' True, and that flag is only cleared at the end of this method.
            BitTimer.StopClock()  'Stop timer
            CloseHandle(FileHandle)  'release port
        ElseIf UsesSerialPort Then
            m_sp.DiscardInBuffer()
            m_sp.BaudRate = 9600
            m_sp.Close()
        Else
            m_sp.BaudRate = 115200
            m_sp.Close()
        End If
        RS232_Serial_Port_open = False
    End Sub
#End Region

#Region "Private Sub's & Functions"
    Private Sub ResetState()
        ' Returns the bit machine to phase 0 with nothing queued and both lines marked unknown
        ' (-1), so the first tick writes them.
        PendingByte = -1
        Phase = 0
        Countdown = 0
        OutputBit = 1
        LastOutputBit = -1
        KeyingState = 0
        LastKeyingState = -1
    End Sub

    ' set keying state to control RS232.
    ' the real value takes effect when it's time for the
    ' next segment.
    Private Sub SetKeyingState(ByVal bState As Boolean)
        ' Only a change acts. Keying on sets Countdown to 8, which holds the bit machine for 8
        ' ticks while the key line is written on the next tick. Keying off only clears
        ' KeyingState, and OnTimerTick drops the line later.
        If Convert.ToBoolean(KeyingState) <> bState Then
            KeyingState = Convert.ToInt32(bState)
            If bState Then
                StartKeying(8)
            End If
        End If
    End Sub

    ' start the keying process
    Private Sub StartKeying(ByVal segments As Integer)
        ' Countdown is shared with OnTimerTick, so this delays the next segment rather than
        ' sending anything.
        Countdown = segments
    End Sub

    ' set or clear a control line
    Private Sub SetLine(ByVal line As Integer, ByVal bState As Boolean)
        ' EscapeCommFunction codes: 8 and 9 set and clear break, 3 and 4 set and clear RTS, 5 and
        ' 6 set and clear DTR; any other line value does nothing.
        Select Case CType(line, LineKind)
            Case LineKind.Break
                EscapeCommFunction(FileHandle, If(bState, 8, 9))
            Case LineKind.Rts
                EscapeCommFunction(FileHandle, If(bState, 3, 4))
            Case LineKind.Dtr
                EscapeCommFunction(FileHandle, If(bState, 5, 6))
        End Select
    End Sub

    ' the timer routine
    Private Sub OnTimerTick(ByVal sender As Object, ByVal e As System.EventArgs)

        ' get the current segment
        If Countdown = 0 Then

            ' A tick that finds Countdown 0 sets OutputBit and Countdown 1, and the next tick only
            ' counts down. The start bit and each data bit therefore last 2 ticks and the stop bit
            ' (Countdown 2) lasts 3, so a five-bit character takes 2 + 5 × 2 + 3 = 15 ticks.
            Select Case Phase
                ' Data bits go out lowest first: code 5 (00101) sends 1, 0, 1, 0, 0.
                Case 1
                    ' a data bit
                    Me.OutputBit = If(Convert.ToBoolean(ShiftRegister And 1), 1, 0)
                    ShiftRegister >>= 1
                    BitsRemaining -= 1
                    ' After the last data bit the phase moves to 2, so the next segment is the
                    ' stop bit.
                    If BitsRemaining = 0 Then
                        Phase += 1
                    End If
                    Countdown = 1
                Case 2
                    ' the stop bit
                    OutputBit = 1
                    Countdown = 2
                    ' Phase 0 after the stop bit lets the next tick that finds Countdown 0 load
                    ' the following byte.
                    Phase = 0
                Case Else
                    ' segment is a character
                    If PendingByte <> -1 Then
                        ShiftRegister = PendingByte
                        ' ExtraByte moves up into PendingByte so a shift code and its character go
                        ' out back to back; _transmitDone is set only when the last of the pair is
                        ' loaded.
                        If ExtraByte <> -1 Then
                            PendingByte = ExtraByte
                            ExtraByte = -1
                        Else
                            PendingByte = -1
                            _transmitDone.Set()
                        End If
                        BitsRemaining = BitsPerChar
                        ' start bit
                        OutputBit = 0
                        Phase = 1
                        Countdown = 1
                        ' While IdleOutput is 0, a pending drop of the key line waits until this
                        ' character has finished.
                        IdleOutput = 0
                    Else
                        ' idle output
                        OutputBit = 1
                        IdleOutput = 1
                    End If
            End Select
        Else
            Countdown -= 1
        End If

        ' only react to real time events
        If Not RS232_Serial_Port_open Then
            ' The bit machine above runs even while the port is closed; only the line writes are
            ' skipped.
            Exit Sub
        End If

        ' if output data different from last data, output new setting
        If OutputBit <> LastOutputBit Then
            LastOutputBit = OutputBit
            ' Without InvertDtr the data line is set for a 0 bit and cleared for a 1 bit.
            SetLine(DataLine, If(InvertDtr, Convert.ToBoolean(OutputBit), Not Convert.ToBoolean(OutputBit)))
        End If

        ' get the current keying status
        If KeyingState <> LastKeyingState Then
            ' Keying on is written at once. Keying off waits until IdleOutput is 1, and
            ' LastKeyingState keeps the old value meanwhile so the check repeats on every tick.
            If Convert.ToBoolean(KeyingState) OrElse Convert.ToBoolean(IdleOutput) Then
                LastKeyingState = KeyingState
                ' Without InvertRts the key line is set while keyed.
                SetLine(KeyLine, If(InvertRts, Not Convert.ToBoolean(KeyingState), Convert.ToBoolean(KeyingState)))
            End If
        End If
    End Sub
#End Region

#Region "RS232 Serial Port definitions"

    ''' <summary>
    ''' Managed form of the Win32 DCB with its flag bits packed into one BitVector32; the accessors
    ''' read and write those bits through the masks and sections built in the shared constructor.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure DeviceControlBlock
        Friend DcbLength As UInteger
        Friend BaudRate As UInteger

        'Union of bit fields
        Private Bits As BitVector32

        ' Reserved field of the structure.
        Private wReserved As UInteger

        Friend XonLimit As UInteger
        ' Specifies the minimum number of bytes allowed in the input buffer before the XON character is sent. 
        Friend XoffLimit As UInteger
        ' Specifies the minimum number of free bytes allowed in the input buffer before the XOFF character is sent. 
        Friend ByteSize As Byte
        ' Specifies the number of bits in the bytes transmitted and received. This value must be in the range from 5 through 8. 
        Friend Parity As IO.Ports.Parity
        ' Specifies the parity scheme to be used. 
        Friend StopBits As IO.Ports.StopBits
        Friend XonChar As Char
        ' Specifies the value of the XON character for both transmission and reception. 
        Friend XoffChar As Char
        ' Specifies the value of the XOFF character for both transmission and reception. 
        Friend ErrorChar As Char
        ' Specifies the value of the character used to replace bytes received with a parity error. 
        Friend EofChar As Char
        ' Specifies the value of the character used to signal the end of data. 
        Friend EvtChar As Char
        ' Specifies the value of the character used to signal an event. 
        Private wReserved1 As UInteger
        ' Reserved; Do Not Use

        '
        ' bitvector32 ordinals
        '
        Private Shared ReadOnly fBinary As Integer
        Private Shared ReadOnly fParity As Integer
        Private Shared ReadOnly fOutxCtsFlow As Integer
        Private Shared ReadOnly fOutxDsrFlow As Integer
        Private Shared ReadOnly fDtrControl As BitVector32.Section
        Private Shared ReadOnly fDsrSensitivity As Integer
        Private Shared ReadOnly fTXContinueOnXoff As Integer
        Private Shared ReadOnly fOutX As Integer
        Private Shared ReadOnly fInX As Integer
        Private Shared ReadOnly fErrorChar As Integer
        Private Shared ReadOnly fNull As Integer
        Private Shared ReadOnly fRtsControl As BitVector32.Section
        Private Shared ReadOnly fAbortOnError As Integer

        ''' <summary>
        ''' Masks are created in bit order from bit 0: fBinary 0, fParity 1, fOutxCtsFlow 2,
        ''' fOutxDsrFlow 3, fDsrSensitivity 6, fTXContinueOnXoff 7, fOutX 8, fInX 9, fErrorChar 10,
        ''' fNull 11, fAbortOnError 14.
        ''' </summary>
        Shared Sub New()
            fBinary = BitVector32.CreateMask()
            fParity = BitVector32.CreateMask(fBinary)
            fOutxCtsFlow = BitVector32.CreateMask(fParity)
            fOutxDsrFlow = BitVector32.CreateMask(fOutxCtsFlow)
            ' Two extra masks step over bits 4 and 5, which belong to fDtrControl.
            Dim mask As Integer = BitVector32.CreateMask(fOutxDsrFlow)
            mask = BitVector32.CreateMask(mask)
            fDsrSensitivity = BitVector32.CreateMask(mask)
            fTXContinueOnXoff = BitVector32.CreateMask(fDsrSensitivity)
            fOutX = BitVector32.CreateMask(fTXContinueOnXoff)
            fInX = BitVector32.CreateMask(fOutX)
            fErrorChar = BitVector32.CreateMask(fInX)
            fNull = BitVector32.CreateMask(fErrorChar)
            ' Two more extra masks step over bits 12 and 13, which belong to fRtsControl.
            mask = BitVector32.CreateMask(fNull)
            mask = BitVector32.CreateMask(mask)
            fAbortOnError = BitVector32.CreateMask(mask)
            ' The sections follow the same layout. Four 1-bit sections cover bits 0–3, then a
            ' section with maximum 2 takes bits 4–5 for fDtrControl. Six 1-bit sections cover bits
            ' 6–11, and a section with maximum 3 takes bits 12–13 for fRtsControl.
            Dim section As BitVector32.Section = BitVector32.CreateSection(1S)
            section = BitVector32.CreateSection(1S, section)
            section = BitVector32.CreateSection(1S, section)
            section = BitVector32.CreateSection(1S, section)
            fDtrControl = BitVector32.CreateSection(2S, section)
            section = BitVector32.CreateSection(1S, fDtrControl)
            section = BitVector32.CreateSection(1S, section)
            section = BitVector32.CreateSection(1S, section)
            section = BitVector32.CreateSection(1S, section)
            section = BitVector32.CreateSection(1S, section)
            section = BitVector32.CreateSection(1S, section)
            fRtsControl = BitVector32.CreateSection(3S, section)
        End Sub

        ''' <summary>
        ''' Each Get and Set pair reads or writes one flag bit of Bits through its mask.
        ''' </summary>
        Public Function GetBinary() As Boolean
            Return Bits(fBinary)
        End Function

        Public Sub SetBinary(ByVal value As Boolean)
            Bits(fBinary) = value
        End Sub

        Public Function GetParityCheck() As Boolean
            Return Bits(fParity)
        End Function

        Public Sub SetParityCheck(ByVal value As Boolean)
            Bits(fParity) = value
        End Sub

        Public Function GetOutxCtsFlow() As Boolean
            Return Bits(fOutxCtsFlow)
        End Function

        Public Sub SetOutxCtsFlow(ByVal value As Boolean)
            Bits(fOutxCtsFlow) = value
        End Sub

        Public Function GetOutxDsrFlow() As Boolean
            Return Bits(fOutxDsrFlow)
        End Function

        Public Sub SetOutxDsrFlow(ByVal value As Boolean)
            Bits(fOutxDsrFlow) = value
        End Sub

        ''' <summary>
        ''' Returns the two-bit section value, 0 to 3, as a DtrMode.
        ''' </summary>
        Public Function GetDtrControl() As DtrMode
            Return CType(Bits(fDtrControl), DtrMode)
        End Function

        Public Sub SetDtrControl(ByVal value As DtrMode)
            Bits(fDtrControl) = CInt(value)
        End Sub

        Public Function GetDsrSensitivity() As Boolean
            Return Bits(fDsrSensitivity)
        End Function

        Public Sub SetDsrSensitivity(ByVal value As Boolean)
            Bits(fDsrSensitivity) = value
        End Sub

        Public Function GetTxContinueOnXoff() As Boolean
            Return Bits(fTXContinueOnXoff)
        End Function

        Public Sub SetTxContinueOnXoff(ByVal value As Boolean)
            Bits(fTXContinueOnXoff) = value
        End Sub

        Public Function GetOutX() As Boolean
            Return Bits(fOutX)
        End Function

        Public Sub SetOutX(ByVal value As Boolean)
            Bits(fOutX) = value
        End Sub

        Public Function GetInX() As Boolean
            Return Bits(fInX)
        End Function

        Public Sub SetInX(ByVal value As Boolean)
            Bits(fInX) = value
        End Sub

        Public Function GetErrorCharEnabled() As Boolean
            Return Bits(fErrorChar)
        End Function

        Public Sub SetErrorCharEnabled(ByVal value As Boolean)
            Bits(fErrorChar) = value
        End Sub

        Public Function GetNullStripping() As Boolean
            Return Bits(fNull)
        End Function

        Public Sub SetNullStripping(ByVal value As Boolean)
            Bits(fNull) = value
        End Sub

        ''' <summary>
        ''' Returns the two-bit section value, 0 to 3, as an RtsMode.
        ''' </summary>
        Public Function GetRtsControl() As RtsMode
            Return CType(Bits(fRtsControl), RtsMode)
        End Function

        Public Sub SetRtsControl(ByVal value As RtsMode)
            Bits(fRtsControl) = CInt(value)
        End Sub

        Public Function GetAbortOnError() As Boolean
            Return Bits(fAbortOnError)
        End Function

        Public Sub SetAbortOnError(ByVal value As Boolean)
            Bits(fAbortOnError) = value
        End Sub

    End Structure

#End Region

End Class
