' Stands in for a transceiver (the rig) on a serial line, for RigController2 and its drivers.
' It serves the rig end of a pseudo-terminal pair made with socat and keeps a frequency, a mode
' and a transmit state that the CAT commands set and read back:
'   kenwood: the semicolon-terminated Kenwood commands IF; FA; FAnnnnnnnnnnn; MD; MDn; TX; TX0;
'            TX1; RX; (an unknown command is answered "?;").
'   icom:    CI-V frames FE FE <address> <controller> <command> [data] FD, commands 00/05 (set
'            frequency), 03 (read frequency), 01/06 (set mode), 04 (read mode) and 1C 00 (PTT),
'            answered FB for 05, 06 and 1C, FA for anything else it does not know.
' Usage: mono RigStandIn.exe <rig-side pty> kenwood|icom [CI-V address in hex, default 3a]
' Each command and each change of state is written to the console.
Imports System.IO
Imports System.Text

Module RigStandIn
    Private frequency As Long = 14074000
    Private mode As Integer
    Private transmit As Boolean
    Private port As FileStream

    Sub Main(ByVal args As String())
        If args.Length < 2 Then
            Console.WriteLine("usage: RigStandIn <rig-side pty> kenwood|icom [CI-V address hex]")
            Environment.Exit(2)
        End If
        port = New FileStream(args(0), FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
        Dim address As Byte = Convert.ToByte(If(args.Length > 2, args(2), "3a"), 16)
        Dim icom As Boolean = args(1).ToLower() = "icom"
        ' USB: Kenwood mode 2, Icom mode 01.
        mode = If(icom, 1, 2)
        Console.WriteLine("rig on {0} ({1}), {2} Hz", args(0), args(1), frequency)
        Dim text As New StringBuilder
        Dim frame As New List(Of Byte)
        Dim buffer(255) As Byte
        Do
            Dim count As Integer = port.Read(buffer, 0, buffer.Length)
            If count = 0 Then Exit Do
            For i As Integer = 0 To count - 1
                If icom Then
                    ' A frame starts at FE FE; anything before it is line noise.
                    If frame.Count < 2 AndAlso buffer(i) <> &HFE Then
                        frame.Clear()
                    ElseIf frame.Count < 2 OrElse buffer(i) <> &HFE OrElse frame.Count > 2 Then
                        frame.Add(buffer(i))
                    End If
                    If buffer(i) = &HFD Then
                        If frame.Count >= 6 Then AnswerIcom(frame.ToArray(), address)
                        frame.Clear()
                    End If
                ElseIf buffer(i) = AscW(";"c) Then
                    AnswerKenwood(text.ToString())
                    text.Clear()
                ElseIf buffer(i) > 32 Then
                    text.Append(ChrW(buffer(i)))
                End If
            Next
        Loop
    End Sub

    Private Sub Send(ByVal bytes As Byte())
        port.Write(bytes, 0, bytes.Length)
        port.Flush()
    End Sub

    Private Sub SetTransmit(ByVal value As Boolean)
        transmit = value
        Console.WriteLine("TX {0}", If(value, "on", "off"))
    End Sub

    Private Sub AnswerKenwood(ByVal command As String)
        Console.WriteLine("< {0};", command)
        Dim reply As String = ""
        If command = "IF" Then
            ' Frequency at 2-12, RIT/XIT and memory fields, TX state at 28, mode at 29.
            reply = "IF" & frequency.ToString("D11") & "     +000000000" & If(transmit, "1", "0") & mode.ToString() & "0000000;"
        ElseIf command = "FA" Then
            reply = "FA" & frequency.ToString("D11") & ";"
        ElseIf command.StartsWith("FA") AndAlso Long.TryParse(command.Substring(2), frequency) Then
            Console.WriteLine("frequency {0} Hz", frequency)
        ElseIf command = "MD" Then
            reply = "MD" & mode.ToString() & ";"
        ElseIf command.Length = 3 AndAlso command.StartsWith("MD") AndAlso Char.IsDigit(command(2)) Then
            mode = AscW(command(2)) - AscW("0"c)
            Console.WriteLine("mode {0}", mode)
        ElseIf command = "TX" OrElse command = "TX0" OrElse command = "TX1" Then
            SetTransmit(True)
        ElseIf command = "RX" Then
            SetTransmit(False)
        Else
            reply = "?;"
        End If
        If reply <> "" Then Send(Encoding.ASCII.GetBytes(reply))
    End Sub

    ''' <summary>
    ''' frame is FE FE to from command data... FD. Frames for another address are ignored.
    ''' </summary>
    Private Sub AnswerIcom(ByVal frame As Byte(), ByVal address As Byte)
        Console.WriteLine("< {0}", BitConverter.ToString(frame).Replace("-", " "))
        If frame(2) <> address AndAlso frame(2) <> 0 Then Return
        Dim data As Byte() = frame.Skip(5).Take(frame.Length - 6).ToArray()
        Dim reply As New List(Of Byte) From {&HFE, &HFE, frame(3), address}
        Select Case frame(4)
            Case &H3
                reply.Add(&H3)
                ' Five BCD bytes, least significant pair first.
                Dim digits As String = frequency.ToString("D10")
                For i As Integer = 4 To 0 Step -1
                    reply.Add(Convert.ToByte(digits.Substring(i * 2, 2), 16))
                Next
            Case &H4
                reply.AddRange(New Byte() {&H4, CByte(mode), 1})
            Case &H0, &H5
                Dim digits As String = ""
                For Each b As Byte In data
                    digits = b.ToString("X2") & digits
                Next
                frequency = Long.Parse(digits)
                Console.WriteLine("frequency {0} Hz", frequency)
                reply.Add(&HFB)
            Case &H1, &H6
                mode = data(0)
                Console.WriteLine("mode {0:X2}", mode)
                reply.Add(&HFB)
            Case &H1C
                If data.Length = 2 AndAlso data(0) = 0 Then
                    SetTransmit(data(1) = 1)
                    reply.Add(&HFB)
                Else
                    reply.AddRange(New Byte() {&H1C, 0, If(transmit, CByte(1), CByte(0))})
                End If
            Case Else
                reply.Add(&HFA)
        End Select
        ' 00 and 01 are transceive commands: the rig takes them without an answer.
        If frame(4) = &H0 OrElse frame(4) = &H1 Then Return
        reply.Add(&HFD)
        Send(reply.ToArray())
    End Sub
End Module
