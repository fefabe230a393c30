Imports System.Net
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
    Private Shared Function Listen(ByVal air As UdpClient, ByVal done As Func(Of String, Boolean)) As String
        Dim heard As String = ""
        Dim from As New IPEndPoint(IPAddress.Loopback, 0)
        Dim until As DateTime = DateTime.Now.AddSeconds(5)
        Do Until done(heard) OrElse DateTime.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
            While air.Available > 0
                heard &= Encoding.Default.GetString(air.Receive(from))
            End While
        Loop
        Return heard
    End Function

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

    <Fact>
    Sub DatagramsHeardByTheModemAppearInTheRxPane()
        Dim main As MainForm = OpenMain()
        Using sender As New UdpClient()
            sender.Send(Encoding.ASCII.GetBytes("de DL1ABC"), 9, New IPEndPoint(IPAddress.Loopback, 7373))
        End Using
        Listen(New UdpClient(), Function(h) main.LogBox.Text.Contains("de DL1ABC"))
        Assert.Contains("de DL1ABC", main.LogBox.Text)
        CloseMain(main)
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
        ' The prefix lookup reads the data folder Program.Main sets.
        Program.DataDirectory = CStr(AppDomain.CurrentDomain.GetData("DataDirectory"))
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
