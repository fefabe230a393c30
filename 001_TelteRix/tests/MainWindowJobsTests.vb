Imports System.Net
Imports System.Reflection
Imports System.Net.Sockets
Imports System.Text
Imports TelteRix.Tests.MainFormTests

''' <summary>
''' The main window's sending and receiving jobs, with the modem stand-in's UDP air read and written
''' here: the window sends to port 7375, and hears what arrives at 7373.
''' </summary>
Public Class MainWindowJobsTests

    ''' <summary>
    ''' Types into a box as a user does: the key press, then the box's own edit.
    ''' </summary>
    Private Shared Sub TypeInto(ByVal box As RichTextBox, ByVal text As String)
        For Each c As Char In text
            Run(box, "OnKeyPress", New KeyPressEventArgs(c))
            If c = ControlChars.Back Then
                box.Select(box.TextLength - 1, 1)
                box.SelectedText = ""
            Else
                box.AppendText(c)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs the window's messages until done holds (at most 5 s); returns what came over the air.
    ''' </summary>
    Private Shared Function Listen(ByVal air As UdpClient, ByVal done As Func(Of String, Boolean), Optional ByVal seconds As Integer = 5) As String
        Dim heard As String = ""
        Dim from As New IPEndPoint(IPAddress.Loopback, 0)
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until done(heard) OrElse DateTime.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
            While air.Available > 0
                heard &= Latin1.GetString(air.Receive(from))
            End While
        Loop
        Return heard
    End Function

    ''' <summary>
    ''' Plays what was heard to the modem hearing on port, and forgets it.
    ''' </summary>
    Private Shared Sub Play(ByRef heard As String, ByVal port As Integer)
        Using sender As New UdpClient()
            Dim bytes As Byte() = Latin1.GetBytes(heard)
            sender.Send(bytes, bytes.Length, New IPEndPoint(IPAddress.Loopback, port))
        End Using
        heard = ""
    End Sub

    Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

    Private Shared Function OpenAir() As UdpClient
        Environment.SetEnvironmentVariable("AXMMVARI_SEND_PORT", "7375")
        Return New UdpClient(New IPEndPoint(IPAddress.Loopback, 7375))
    End Function

    <Fact>
    Sub TypedTextLeavesThroughTheModemUnderlinedThenTheWindowReturnsToRx()
        Using air As UdpClient = OpenAir()
            Dim main As MainForm = OpenMain()
            Part(Of ToolStripMenuItem)(main, "UndoMenuItem").PerformClick()
            TypeInto(main.OutputBox, "CQX" & ControlChars.Back & "¥")
            main.OpenToolButton.PerformClick()
            Assert.Equal("CQ", Listen(air, Function(h) Not main.ActiveRadio.bTX))
            Assert.Equal("RX", main.StatusLabelTwo.Text)
            main.OutputBox.Select(0, 2)
            Assert.True(main.OutputBox.SelectionFont.Underline)
            CloseMain(main)
        End Using
    End Sub

    ''' <summary>
    ''' CR LF, a lone CR and a lone LF each break the line; a backspace after a break removes the
    ''' new line's last character.
    ''' </summary>
    <Fact>
    Sub DatagramsHeardByTheModemAppearInTheRxPane()
        Dim main As MainForm = OpenMain()
        Dim heard As String = "CQ de W1AW" & vbCrLf & "de W1AX" & ControlChars.Back & "W" & vbCr & "QRZ" & vbLf & "de DL1ABC"
        Using sender As New UdpClient()
            sender.Send(Encoding.ASCII.GetBytes(heard), heard.Length, New IPEndPoint(IPAddress.Loopback, 7373))
        End Using
        Listen(New UdpClient(), Function(h) main.LogBox.Text.Contains("de DL1ABC"))
        Assert.Equal({"CQ de W1AW", "de W1AW", "QRZ", "de DL1ABC"}, main.LogBox.Lines)
        CloseMain(main)
    End Sub

    ''' <summary>
    ''' Two windows, hearing on 7373 and 7374, both send to the test's air; what one sends reaches
    ''' the other once it is back to receive (the windows share the program's TX state). The file
    ''' dialogs' choices are set as SendFileDialog and ReceiveFileDialog set them, the file's path
    ''' as the open dialog returns it here (with /), which the file header's name is cut from.
    ''' </summary>
    <Fact>
    Sub AFileSentByOneWindowIsReceivedByAnotherWithTheSameBytes()
        Dim source As String = Path.GetTempFileName()
        File.WriteAllBytes(source, Encoding.ASCII.GetBytes("73 de N0TST" & vbCrLf))
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Using air As UdpClient = OpenAir()
            Environment.SetEnvironmentVariable("AXMMVARI_RECEIVE_PORT", "7374")
            Dim receiver As MainForm = OpenMain()
            Environment.SetEnvironmentVariable("AXMMVARI_RECEIVE_PORT", Nothing)
            Dim sender As MainForm = OpenMain()
            For Each main As MainForm In {sender, receiver}
                main.CallsignTextBox.Text = If(main Is sender, "RX0ONE", "TX0ONE")
                main.SendTimer.Interval = 10
            Next
            Dim rx As New ReceiveFileForm(receiver) With {.OutputPath = folder, .PortName = "TX0ONE"}
            GetType(MainForm).GetField("ReceiveForm", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(receiver, rx)
            rx.StartReception()
            Dim tx As New TransmitFileForm(sender) With {.FileName = source, .FileTitle = "RX0ONE"}
            GetType(MainForm).GetField("TransmitFileDialog", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(sender, tx)
            tx.BeginTransfer()
            Dim received As String = Path.Combine(folder, Path.GetFileName(source))
            Dim toReceiver As String = "", toSender As String = "", seen As Integer = 0
            Listen(air, Function(h)
                            If sender.ActiveRadio.bTX Then toReceiver &= h.Substring(seen) Else toSender &= h.Substring(seen)
                            seen = h.Length
                            If Not sender.ActiveRadio.bTX AndAlso toReceiver <> "" Then Play(toReceiver, 7374)
                            If Not receiver.ActiveRadio.bTX AndAlso toSender <> "" Then Play(toSender, 7373)
                            Return File.Exists(received) AndAlso New FileInfo(received).Length > 0
                        End Function, 60)
            Assert.Equal(File.ReadAllBytes(source), File.ReadAllBytes(received))
            ' The sessions' reply timers would key the closed windows.
            Part(Of FileTransferSession)(tx, "txFile").Shutdown()
            Part(Of FileTransferSession)(rx, "myTransferFile").Shutdown()
            tx.Close() : rx.Close()
            CloseMain(sender) : CloseMain(receiver)
        End Using
    End Sub

    <Fact>
    Sub TimedMacroIsSentAgainAfterItsTransmissionUntilAKeyIsPressed()
        Using air As UdpClient = OpenAir()
            Dim main As MainForm = OpenMain()
            Dim macros As New MacroStore
            macros.SetKeyMacro(0, "<TX>CQ<RX>")
            macros.SetTimer(0, "1")
            macros.SaveMacros()
            Run(main, "ProcessDialogKey", Keys.F1)
            Assert.Equal("CQCQ", Listen(air, Function(h) h.Length >= 4 AndAlso Not main.ActiveRadio.bTX))
            Run(main, "ProcessDialogKey", Keys.Escape)
            Assert.Equal("", Listen(air, Function(h) False))
            CloseMain(main)
        End Using
    End Sub

    <Fact>
    Sub TinyFskSendsAQueuedRttyCharacterOverTheSerialLine()
        Using line As New RigLine(link:="/dev/ttyUSB96")
            Dim main As MainForm = OpenMain()
            Dim fsk As New FskPortSettings
            fsk.SetPortName(line.Port) : fsk.SetSoftFsk(False) : fsk.SetTinyFsk(True) : fsk.SetTinyFskPolarity("High")
            fsk.Save()
            Try
                main.ModeComboBox.SelectedIndex = 5
                line.Heard()
                Part(Of ToolStripMenuItem)(main, "UndoMenuItem").PerformClick()
                TypeInto(main.OutputBox, "E")
                main.OpenToolButton.PerformClick()
                Assert.Equal("[E", line.Heard(True))
                main.OpenToolButton.PerformClick()
                Assert.Equal("]", line.Heard(True))
            Finally
                fsk.SetPortName("None")
                fsk.Save()
                main.ModeComboBox.SelectedIndex = 0
                CloseMain(main)
            End Try
        End Using
    End Sub

    <Fact>
    Sub ACallsignEnablesSavingAndSavingDisablesIt()
        Dim main As MainForm = OpenMain()
        main.CallsignTextBox.Text = "DL1ABC"
        Assert.True(main.SearchButton.Enabled)
        main.SearchButton.PerformClick()
        Dim book As LogBookForm = LogBookForm.GetInstance()
        book.Repository.Fill(book.LogBookData.GetLogBookTable())
        Assert.Equal(1, book.LogBookData.GetLogBookTable().Rows.Count)
        Assert.False(main.SearchButton.Enabled)
        CloseMain(main)
    End Sub

    <Fact>
    Sub ChangingTheBandMovesTheWaterfallDial()
        Dim main As MainForm = OpenMain()
        main.BandComboBox.SelectedIndex = 3
        Dim plan As New BandConfigStore
        Assert.Equal(Integer.Parse(plan.GetFrequency(3)) - If(plan.GetLsbEnabled(3), main.WaterfallView.wWidthFreq, 0), main.WaterfallView.dwFreqHz)
        CloseMain(main)
    End Sub

End Class
