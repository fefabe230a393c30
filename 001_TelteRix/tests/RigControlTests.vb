Imports System.Diagnostics
Imports System.Text
Imports System.Threading

''' <summary>
''' Plays the rig on a socat pty pair. The program's end is linked as /dev/ttyUSB97, a name Mono
''' lists among the serial ports; the rig's end is read by a thread into Heard. Run with the pty
''' shim preloaded (test.sh does). New(type) saves rig settings for that radio type on this port
''' and opens it through RigController2.
''' </summary>
Public NotInheritable Class RigLine
    Implements IDisposable
    Public Const Port As String = "/dev/ttyUSB97"
    Private Const RigEnd As String = "/tmp/telterix-rig"
    Private ReadOnly socat As Process
    Private ReadOnly rig As IO.FileStream
    Private ReadOnly received As New List(Of Byte)
    Public ReadOnly Control As RigController2
    Public ReadOnly Opened As Boolean

    Shared Sub New()
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TelteRix")
    End Sub

    Public Sub New(Optional radioType As String = Nothing, Optional pttCat As Boolean = True, Optional pttRts As Boolean = False)
        ' A killed socat leaves its links behind.
        File.Delete(Port) : File.Delete(RigEnd)
        socat = Process.Start("socat", "pty,raw,echo=0,link=" & Port & " pty,raw,echo=0,link=" & RigEnd)
        Dim until As Date = Now.AddSeconds(5)
        While Not (File.Exists(Port) AndAlso File.Exists(RigEnd)) AndAlso Now < until
            Thread.Sleep(20)
        End While
        rig = New IO.FileStream(RigEnd, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
        Dim reader As New Thread(Sub()
                                     Dim b(255) As Byte, n As Integer
                                     Try
                                         Do
                                             n = rig.Read(b, 0, b.Length)
                                             SyncLock received : received.AddRange(b.Take(n)) : End SyncLock
                                         Loop While n > 0
                                     Catch ex As IOException
                                     End Try
                                 End Sub)
        reader.IsBackground = True
        reader.Start()
        If radioType Is Nothing Then Return
        Dim s As New RigSettings
        s.SetComPort(Port) : s.SetRadioType(radioType) : s.SetBaudRate("9600") : s.SetRtsHandshake(False)
        s.SetPttCat(pttCat) : s.SetPttOnRts(pttRts) : s.SetPttOnDtr(False)
        s.SaveSettings()
        Control = New RigController2
        Opened = Control.OpenRig() AndAlso Control.QueryRigStatus()
    End Sub

    ''' <summary>
    ''' The bytes the program wrote within the last 300 ms, as hex ("FE FE …") or as text.
    ''' </summary>
    Public Function Heard(Optional asText As Boolean = False) As String
        Thread.Sleep(300)
        Dim bytes As Byte()
        SyncLock received : bytes = received.ToArray() : received.Clear() : End SyncLock
        Return If(asText, Encoding.ASCII.GetString(bytes), BitConverter.ToString(bytes).Replace("-", " "))
    End Function

    ''' <summary>
    ''' The rig answers: text as it is, or hex bytes written "FE FE 00".
    ''' </summary>
    Public Sub Say(reply As String, Optional hex As Boolean = False)
        Dim bytes As Byte() = If(hex, reply.Split(" "c).Select(Function(h) Convert.ToByte(h, 16)).ToArray(), Encoding.ASCII.GetBytes(reply))
        rig.Write(bytes, 0, bytes.Length)
        rig.Flush()
        Thread.Sleep(150)
    End Sub

    ''' <summary>
    ''' One poll as the main form does it: frequency and band, then mode.
    ''' </summary>
    Public Function Poll() As String
        Dim f As String = "", m As String = "", b As String = ""
        Control.ReadResponse(f) : Control.ReadLevel(b) : Control.ReadSetting(m)
        Return f & " " & m & " " & b
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Control IsNot Nothing Then Control.ResetRig()
        socat.Kill()
        socat.WaitForExit()
        rig.Dispose()
    End Sub
End Class

Public Class RigProbe
    <Theory>
    <InlineData("TS-2000", "IF00014074000     +00000000002" & "0000000;", False)>
    <InlineData("Kenwood", "IF00014074000     +000000000020000000;", False)>
    <InlineData("TS-590", "IF00014074000     +000000000020000000;", False)>
    <InlineData("FLEX-6300", "ZZIF00014074000     +0000000000010000000;", False)>
    <InlineData("Elecraft K3", "FA00014074000;MD2;", False)>
    <InlineData("FT-2000", "FA14074000;MD02;", False)>
    <InlineData("FT-891", "FA014074000;MD02;", False)>
    <InlineData("FT-817", "01 40 74 00 01", True)>
    <InlineData("FT-747", "00 00 14 07 40 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 08 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00", True)>
    <InlineData("FT-840", "00 00 15 79 A8 00 00 01 00 00 00 00 00 00 00 00 00 00 00", True)>
    <InlineData("FT-890", "00 00 15 79 A8 00 00 01 00 00 00 00 00 00 00 00 00 00 00", True)>
    <InlineData("FT-920", "00 00 D6 C0 90 00 00 40 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00", True)>
    <InlineData("FT-1000D", "00 01 57 A0 80 00 00 01 00 00 00 00 00 00 00 00", True)>
    <InlineData("FT-100", "00 00 AB CD 40 01 00 00 00 00 00 00 00 00 00 00", True)>
    <InlineData("IC-7300", "FE FE E0 3A 03 00 40 07 14 00 FD FE FE E0 3A 04 01 01 FD", True)>
    <InlineData("TenTec Orion", "40 41 00 D6 C0 90 0D 40 52 4D 4D 30 0D", True)>
    <InlineData("TenTec Omni VII", "41 00 D6 C0 90 0D 4D 31 31 0D", True)>
    <InlineData("TenTec Eagle", "@AF14074000" & vbCr & "@RMM0" & vbCr & "", False)>
    Public Sub Probe(t As String, reply As String, hex As Boolean)
        Using rig As New RigLine(t)
            Assert.True(rig.Opened)
            Dim p0 = rig.Poll()
            Dim req = rig.Heard(Not hex)
            rig.Say(reply, hex)
            Dim p1 = rig.Poll()
            Dim p2 = rig.Poll()
            rig.Heard()
            rig.Control.SendCommand("14070000")
            Dim sf = rig.Heard(Not hex)
            rig.Control.SendControl("RTTY")
            Dim sm = rig.Heard(Not hex)
            rig.Control.BeginPolling()
            Dim pon = rig.Heard(Not hex)
            rig.Control.EndPolling()
            Dim poff = rig.Heard(Not hex)
            File.AppendAllText("/tmp/probe/out.txt", String.Join(" | ", {t, p0, req, p1, p2, sf, sm, pon, poff}) & vbLf)
        End Using
    End Sub
End Class
