Imports System.Diagnostics
Imports System.Text
Imports System.Threading

''' <summary>
''' Plays the rig on a socat pty pair. The program's end is linked as port (/dev/ttyUSB9x, a name
''' Mono lists among the serial ports); the rig's end is read by a thread into Heard. Run with the pty
''' shim preloaded (test.sh does). New(type) saves rig settings for that radio type on this port
''' and opens it through RigController2.
''' </summary>
Public NotInheritable Class RigLine
    Implements IDisposable
    Public ReadOnly Port As String
    Private ReadOnly RigEnd As String
    Private ReadOnly socat As Process
    Private ReadOnly rig As IO.FileStream
    Private ReadOnly received As New List(Of Byte)
    Public ReadOnly Control As RigController2
    Public ReadOnly Opened As Boolean

    Shared Sub New()
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TelteRix")
    End Sub

    Public Sub New(Optional radioType As String = Nothing, Optional pttCat As Boolean = True, Optional pttRts As Boolean = False, Optional link As String = "/dev/ttyUSB97")
        Port = link
        RigEnd = "/tmp/telterix-rig-" & Path.GetFileName(link)
        ' A killed socat leaves its links behind.
        File.Delete(Port) : File.Delete(RigEnd)
        ' socat reports its links ready (and the ptys set raw) with "starting data transfer loop".
        Dim start As New ProcessStartInfo("socat", "-d -d pty,raw,echo=0,link=" & Port & " pty,raw,echo=0,link=" & RigEnd)
        start.UseShellExecute = False
        start.RedirectStandardError = True
        start.RedirectStandardOutput = True
        socat = Process.Start(start)
        Do
        Loop Until socat.StandardError.ReadLine().Contains("starting data transfer loop")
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
        s.SetRtsHigh(False) : s.SetDtrHigh(False) : s.SetIcomAddress("3a")
        s.SetPttCat(pttCat) : s.SetPttOnRts(pttRts) : s.SetPttOnDtr(False)
        s.SaveSettings()
        Control = New RigController2
        Opened = Control.LoadSettings() AndAlso Control.OpenPort()
    End Sub

    ''' <summary>
    ''' What the program wrote since the last call, after a 300 ms wait, as hex ("FE FE …") or text.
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
        Control.GetFrequency(f) : Control.GetBand(b) : Control.GetMode(m)
        Return f & " " & m & " " & b
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Control IsNot Nothing Then Control.ClosePort()
        socat.Kill()
        socat.WaitForExit()
        rig.Dispose()
        File.Delete(Port) : File.Delete(RigEnd)
    End Sub
End Class

Public Class RigControlTests
    Private Shared ReadOnly Ft747Status As String = "00 00 14 07 40" & String.Concat(Enumerable.Repeat(" 00", 19)) & " 08" & String.Concat(Enumerable.Repeat(" 00", 320))

    ''' <summary>
    ''' One row per driver class: the read request, the rig's reply (and its mode reply where the
    ''' mode is asked apart), what RigController2 then reads (frequency, mode, band), and what it
    ''' writes to set 14.070 MHz, USB, and to key and unkey by CAT.
    ''' </summary>
    <Theory>
    <InlineData("TS-2000", False, "IF;", "IF00014074000     +00000000002" & "0000000;", "", "00014074000 USB 20m", "FA00014070000;MD2;TX0;RX;")>
    <InlineData("Kenwood", False, "IF;", "IF00014074000     +00000000002" & "0000000;", "", "00014074000 USB 20m", "FA00014070000;MD2;TX;RX;")>
    <InlineData("TS-590", False, "IF;", "IF00014074000     +00000000002" & "0000000;", "", "00014074000 USB 20m", "FA00014070000;MD2;TX1;RX;")>
    <InlineData("FLEX-6300", False, "ZZIF;", "ZZIF00014074000     +000000000001" & "0000000;", "", "00014074000 USB 20m", "ZZFA00014070000;ZZMD01;ZZTX1;ZZTX0;")>
    <InlineData("Elecraft K3", False, "FA;", "FA00014074000;", "MD2;", "00014074000 USB 20m", "FA00014070000;MD2;TX;RX;")>
    <InlineData("FT-2000", False, "FA;", "FA14074000;", "MD02;", "14074000 USB 20m", "FA14070000;MD02;MX1;MX0;")>
    <InlineData("FT-891", False, "FA;", "FA014074000;", "MD02;", "014074000 USB 20m", "FA014070000;MD02;MX1;MX0;")>
    <InlineData("TenTec Eagle", False, "?AF" & vbCr, "@AF14074000" & vbCr, "@RMM0" & vbCr, "14074000 USB 20m", "*AF14070000" & vbCr & "*RMM0" & vbCr & "*TK" & vbCr & "*TU" & vbCr)>
    <InlineData("TenTec Orion", True, "3F 41 0D", "40 41 00 D6 C0 90 0D", "40 52 4D 4D 30 0D", "14074000 USB 20m", "2A 41 44 36 42 30 46 30 0D 2A 52 4D 4D 30 0D 2A 54 4B 0D 2A 54 55 0D")>
    <InlineData("TenTec Omni VII", True, "3F 41 0D", "41 00 D6 C0 90 0D", "4D 31 31 0D", "14074000 USB 20m", "2A 41 44 36 42 30 46 30 0D 2A 4D 31 31 0D 2A 04 00 0D 2A 00 00 0D")>
    <InlineData("IC-7300", True, "FE FE 3A E0 03 FD", "FE FE E0 3A 03 00 40 07 14 00 FD", "FE FE E0 3A 04 01 01 FD", "0014074000 USB 20m", "FE FE 3A E0 00 00 00 07 14 00 FD FE FE 3A E0 01 01 02 FD FE FE 3A E0 1C 00 01 FD FE FE 3A E0 1C 00 00 FD")>
    <InlineData("FT-817", True, "00 00 00 00 03", "01 40 74 00 01", "", "014074000 USB 20m", "01 40 70 00 01 01 00 00 00 07 00 00 00 00 08 00 00 00 00 88")>
    <InlineData("FT-747", True, "00 00 00 00 10", "747", "", "14074000 USB 20m", "00 70 40 01 0A 00 00 00 01 0C 00 00 00 01 0F 00 00 00 00 0F")>
    <InlineData("FT-840", True, "00 00 00 02 10", "00 00 15 79 A8 00 00 01 00 00 00 00 00 00 00 00 00 00 00", "", "14074000 USB 20m", "00 70 40 01 0A 01 00 00 00 0C 00 00 00 01 0F 00 00 00 00 0F")>
    <InlineData("FT-890", True, "00 00 00 02 10", "00 00 15 79 A8 00 00 01 00 00 00 00 00 00 00 00 00 00 00", "", "14074000 USB 20m", "00 70 40 01 0A 01 00 00 00 0C 00 00 00 01 0F 00 00 00 00 0F")>
    <InlineData("FT-920", True, "00 00 00 02 10", "00 00 D6 C0 90 00 00 40 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00", "", "14074000 USB 20m", "00 70 40 01 0A 01 00 00 00 08")>
    <InlineData("FT-1000D", True, "00 00 00 02 10", "00 01 57 9A 80 00 00 01 00 00 00 00 00 00 00 00", "", "14074000 USB 20m", "00 70 40 01 0A 01 00 00 00 0C 00 00 00 01 0F 00 00 00 00 0F")>
    <InlineData("FT-100", True, "00 00 00 00 10", "00 00 AB CD 40 01 00 00 00 00 00 00 00 00 00 00", "", "14074000 USB 20m", "00 70 40 01 0A 00 00 00 01 0C 00 00 00 01 0F 00 00 00 00 0F")>
    Public Sub EachDriverReadsAndSetsTheRig(type As String, hex As Boolean, request As String, reply As String, modeReply As String, shown As String, sets As String)
        Using rig As New RigLine(type)
            Assert.True(rig.Opened)
            Dim value As String = ""
            rig.Control.GetFrequency(value)
            Assert.EndsWith(request, rig.Heard(Not hex))
            rig.Say(If(reply = "747", Ft747Status, reply), hex)
            If modeReply <> "" Then
                rig.Control.GetMode(value)
                rig.Say(modeReply, hex)
            End If
            Assert.Equal(shown, rig.Poll())
            rig.Heard()
            rig.Control.SetFrequency("14070000")
            rig.Control.SetMode("USB")
            Assert.True(rig.Control.PttOn())
            Assert.True(rig.Control.PttOff())
            Assert.Equal(sets, rig.Heard(Not hex))
        End Using
    End Sub

    ''' <summary>
    ''' PTT by RTS alone: no CAT bytes, and the pty shim's log shows the line go up and down.
    ''' </summary>
    <Fact>
    Public Sub PttByRtsRaisesAndDropsTheLine()
        Dim log As String = Path.GetTempFileName()
        Environment.SetEnvironmentVariable("PTYSHIM_LOG", log)
        Using rig As New RigLine("TS-590", pttCat:=False, pttRts:=True)
            File.WriteAllText(log, "")
            Assert.True(rig.Control.PttOn())
            Assert.True(rig.Control.PttOff())
            Assert.Equal("", rig.Heard(True))
            Assert.Equal({"RTS 1", "RTS 0"}, File.ReadAllLines(log).Select(Function(l) l.Substring(l.IndexOf(" "c) + 1)))
        End Using
    End Sub

    ''' <summary>
    ''' The main window polls an Icom rig: its first poll, before any reply, finds no band; the
    ''' rig's frequency reply then shows on the Rig Control tab, and the window stays open.
    ''' </summary>
    <Fact>
    Public Sub TheMainWindowShowsTheIcomRigsFrequencyAndKeepsRunning()
        Using line As New RigLine(link:="/dev/ttyUSB95")
            Dim main As MainForm = MainFormTests.OpenMain()
            Dim s As New RigSettings
            s.SetComPort(line.Port) : s.SetRadioType("IC-7300") : s.SetBaudRate("9600") : s.SetIcomAddress("94")
            s.SaveSettings()
            MainFormTests.Run(main, "InitRadioControl")
            Dim until As DateTime = DateTime.Now.AddSeconds(10)
            Do Until main.FrequencyLabel.Text = "14.074.000" OrElse DateTime.Now > until
                Application.DoEvents()
                ' The rig answers the frequency (03) and mode (04) queries: 14.074 MHz, USB.
                Dim heard As String = line.Heard()
                If heard.Contains("FE FE 94 E0 03 FD") Then line.Say("FE FE E0 94 03 00 40 07 14 00 FD", True)
                If heard.Contains("FE FE 94 E0 04 FD") Then line.Say("FE FE E0 94 04 01 01 FD", True)
            Loop
            Assert.Equal("14.074.000", main.FrequencyLabel.Text)
            Assert.True(main.Visible)
            MainFormTests.CloseMain(main)
        End Using
    End Sub

    <Fact>
    Public Sub RigDialogSavesAndTheNextLoadShowsIt()
        Using line As New RigLine()
            Using form As New RigControlForm
                form.Show()
                Ctl(form, "cmbRadioType").SelectedItem = "TS-590(S)(SG)"
                Ctl(form, "cmbSerialPort").SelectedItem = line.Port
                Ctl(form, "cmbBaudRate").SelectedItem = "4800"
                Ctl(form, "cbPTTonRTS").Checked = True
                ' A passband too long for a number is refused with a message.
                Ctl(form, "txtUltraNarrow").Text = "99999999999"
                Assert.Equal("Error;", AnswerMessageBoxes(Sub() Ctl(form, "btnSave").PerformClick()))
                Ctl(form, "txtUltraNarrow").Text = "500"
                Ctl(form, "btnSave").PerformClick()
            End Using
            Dim saved As New RigSettings
            Assert.Equal({line.Port, "TS-590(S)(SG)", "4800", "True"}, {saved.GetComPort(), saved.GetRadioType(), saved.GetBaudRate(), saved.GetPttOnRts().ToString()})
            Using again As New RigControlForm
                again.Show()
                Assert.Equal({line.Port, "TS-590(S)(SG)", "4800", "True"}, {Ctl(again, "cmbSerialPort").SelectedItem, Ctl(again, "cmbRadioType").SelectedItem, Ctl(again, "cmbBaudRate").SelectedItem, Ctl(again, "cbPTTonRTS").Checked.ToString()})
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The FSK dialog's choices, applied as the main form applies them, key a TinyFSK interface:
    ''' PTT level and rate commands on connect, then key, one character, unkey.
    ''' </summary>
    <Fact>
    Public Sub FskDialogSavesAndTinyFskKeysThePort()
        Using line As New RigLine(link:="/dev/ttyUSB98")
            Using form As New FskPortSettingsForm
                form.Show()
                form.FskPortComboBox.SelectedItem = line.Port
                form.PttLineComboBox.SelectedIndex = 2
                form.SoftFskCheckBox.Checked = False
                form.TinyFskCheckBox.Checked = True
                form.TinyFskPolarityComboBox.SelectedItem = "High"
                form.btnSave.PerformClick()
            End Using
            Dim saved As New FskPortSettings
            Assert.Equal({line.Port, "2", "False", "True"}, {saved.GetPortName(), saved.GetPttSignal().ToString(), saved.GetSoftFsk().ToString(), saved.GetTinyFsk().ToString()})
            Dim fsk As New SerialPortController
            fsk.SetPortName(saved.GetPortName())
            fsk.SetBaudRate(45)
            fsk.SetUsesNativeHandle(saved.GetSoftFsk())
            fsk.SetUsesSerialPort(saved.GetTinyFsk())
            fsk.SetPttLevel(saved.GetTinyFskPolarity())
            Assert.True(fsk.Connect())
            fsk.SetKeyed(True)
            fsk.SendByte(AscW("R"c))
            fsk.SetKeyed(False)
            fsk.Disconnect()
            Assert.Equal("~0~4[R]", line.Heard(True))
        End Using
    End Sub

    ''' <summary>
    ''' The serial PTT dialog, opened from the main window, saves the port and lines; Tune and TX
    ''' then raise the chosen lines on that port (the pty shim's log) and RX drops them. With the
    ''' port "None", no line moves.
    ''' </summary>
    <Fact>
    Public Sub SerialPttDialogSavesThePortAndLinesThatTxKeys()
        Dim log As String = Path.GetTempFileName()
        Environment.SetEnvironmentVariable("PTYSHIM_LOG", log)
        Using line As New RigLine(link:="/dev/ttyUSB99")
            Dim main As MainForm = MainFormTests.OpenMain()
            For Each port As String In {line.Port, "None"}
                Dim dialog As New Windows.Forms.Timer With {.Interval = 50}
                AddHandler dialog.Tick, Sub()
                                            Dim form As SerialPortSetupForm = Application.OpenForms.OfType(Of SerialPortSetupForm)().FirstOrDefault()
                                            If form Is Nothing Then Return
                                            dialog.Stop()
                                            form.SerialPortComboBox.SelectedItem = port
                                            form.RtsAsPttCheckBox.Checked = True
                                            form.DtrAsPttCheckBox.Checked = True
                                            form.SaveButton.PerformClick()
                                        End Sub
                dialog.Start()
                MainFormTests.Part(Of ToolStripMenuItem)(main, "TransformMenuItem").PerformClick()
                Dim saved As New ComportSettings
                Assert.Equal({port, "True", "True"}, {saved.GetComportName(), saved.GetRtsAsPtt().ToString(), saved.GetDtrAsPtt().ToString()})
                For Each key As ToolStripButton In {main.NewToolButton, main.OpenToolButton}
                    File.WriteAllText(log, "")
                    key.PerformClick()
                    Dim keyed As String() = Lines(log)
                    key.PerformClick()
                    Assert.Equal(If(port = "None", New String() {}, {"DTR 1", "RTS 1"}), keyed)
                    Assert.Equal(If(port = "None", New String() {}, {"DTR 0", "DTR 1", "RTS 0", "RTS 1"}), Lines(log))
                Next
            Next
            MainFormTests.CloseMain(main)
        End Using
    End Sub

    <Fact>
    Public Sub TxOffsetDialogSavesTheOffset()
        Using form As New TxOffsetForm
            form.Show()
            Ctl(form, "txtTXOffset").Text = "123"
            Ctl(form, "btnSave").PerformClick()
        End Using
        Assert.Equal(123, New AppSettings().GetTxOffset())
    End Sub

    <Fact>
    Public Sub NoPortMeansNoRigControl()
        Dim s As New RigSettings
        s.SetComPort("None")
        s.SaveSettings()
        Dim control As New RigController2
        Dim frequency As String = "unread"
        Assert.False(control.LoadSettings())
        Assert.False(control.OpenPort())
        Assert.False(control.GetFrequency(frequency))
        Assert.False(control.PttOn())
        Assert.Equal("unread", frequency)
    End Sub

    <Fact>
    Public Sub APortThatIsGoneFailsToOpen()
        Dim control As RigController2
        Using rig As New RigLine("IC-7300")
            control = rig.Control
        End Using
        Assert.False(control.OpenPort())
    End Sub

    ''' <summary>
    ''' A CI-V frame cut short is dropped, and the last good reading stays. The rig first acks
    ''' an earlier PTT command, as a real one does; the driver drops that ack.
    ''' </summary>
    <Fact>
    Public Sub AGarbledReplyLeavesTheLastReading()
        Using rig As New RigLine("IC-7300")
            rig.Poll()
            rig.Say("FE FE E0 3A FB FD", True)
            rig.Say("FE FE E0 3A 03 00 40 07 14 00 FD", True)
            Assert.StartsWith("0014074000 ", rig.Poll())
            rig.Say("FE FE E0 3A 03 00 50 FD", True)
            Assert.StartsWith("0014074000 ", rig.Poll())
        End Using
    End Sub

    ''' <summary>
    ''' Text drivers: two replies in one read are both queued, the later one wins, and the rig's
    ''' error reply ("?;", or the Orion's frequency reply without its bytes) leaves the reading as it is.
    ''' </summary>
    <Theory>
    <InlineData("TS-2000", "IF00014074000     +00000000002" & "0000000;IF00007074000     +00000000001" & "0000000;?;", "00007074000 LSB 40m")>
    <InlineData("Kenwood", "IF00014074000     +00000000002" & "0000000;IF00007074000     +00000000001" & "0000000;?;", "00007074000 LSB 40m")>
    <InlineData("TS-590", "IF00014074000     +00000000002" & "0000000;IF00007074000     +00000000001" & "0000000;?;", "00007074000 LSB 40m")>
    <InlineData("Elecraft K3", "FA00007074000;MD1;?;", "00007074000 LSB 40m")>
    <InlineData("TenTec Orion", "@RMM1" & vbCr & "@A" & vbCr, "0000000000 LSB None")>
    Public Sub RepliesInOneReadAreAllTakenAndAnErrorReplyLeavesThem(type As String, replies As String, shown As String)
        Using rig As New RigLine(type)
            rig.Poll()
            rig.Say(replies)
            Assert.Equal(shown, rig.Poll())
        End Using
    End Sub

    <Fact>
    Public Sub LptDialogSavesTheAddressThatParallelPortOpens()
        Using form As New PortSettingsForm
            form.Show()
            Ctl(form, "cmbLPTPortAddress").SelectedItem = "378"
            Ctl(form, "btnSave").PerformClick()
        End Using
        Dim lpt As New ParallelPort
        lpt.SetAddressText(New PortAddressSettings().GetAddress())
        lpt.OpenPort()
        Assert.Equal("378", lpt.GetAddressText())
        Assert.True(lpt.IsPortOpen())
    End Sub

    ''' <summary>
    ''' The line changes in the pty shim's log, without the device name, in order of name.
    ''' </summary>
    Private Shared Function Lines(log As String) As String()
        Return File.ReadAllLines(log).Select(Function(l) l.Substring(l.IndexOf(" "c) + 1)).OrderBy(Function(l) l).ToArray()
    End Function

    Private Shared Function Ctl(form As Form, name As String) As Object
        Return form.Controls.Find(name, True)(0)
    End Function
End Class
