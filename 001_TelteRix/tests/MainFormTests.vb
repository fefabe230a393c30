Imports System.Reflection

''' <summary>
''' The main window's jobs, run through Program and MainForm as the program joins them, on a fresh
''' data folder with every message box answered.
''' </summary>
Public Class MainFormTests

    ''' <summary>
    ''' Static as well as instance, public as well as non-public, so Part and Run reach private and
    ''' shared members alike.
    ''' </summary>
    Private Shared ReadOnly Members As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static

    ''' <summary>
    ''' A designer field or a private member's value (most fields of MainForm are private).
    ''' </summary>
    Friend Shared Function Part(Of T)(ByVal owner As Object, ByVal name As String) As T
        ' Passing a Type reads a shared field; GetValue then gets Nothing as the instance.
        Dim type As Type = If(TypeOf owner Is Type, CType(owner, Type), owner.GetType())
        Return CType(type.GetField(name, Members).GetValue(If(TypeOf owner Is Type, Nothing, owner)), T)
    End Function

    Friend Shared Function Run(ByVal owner As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        ' The overload is chosen by the arguments' runtime types, so no argument may be Nothing,
        ' because a.GetType() would throw.
        Return owner.GetType().GetMethod(name, Members, Nothing, args.Select(Function(a) a.GetType()).ToArray(), Nothing).Invoke(owner, args)
    End Function

    ''' <summary>
    ''' Calls the protected OnMouseDown and then OnMouseUp at (x, 5), which is the effect of a click
    ''' without real mouse input.
    ''' </summary>
    Private Shared Sub Click(ByVal c As Control, ByVal button As MouseButtons, ByVal x As Integer)
        Dim e As New MouseEventArgs(button, 1, x, 5, 0)
        Run(c, "OnMouseDown", e)
        Run(c, "OnMouseUp", e)
    End Sub

    ''' <summary>
    ''' Runs action, closing every other window it opens; returns their type names.
    ''' </summary>
    Private Shared Function CloseOpened(ByVal action As Action) As String
        ' Forms open before the action are recorded so that only windows the action opened are
        ' closed; each closed window's type name is added with a ";", for example
        ' "MacroEditorForm;".
        Dim seen As String = ""
        Dim before As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
        ' The timer ticks inside a modal dialog's loop too, so windows shown with ShowDialog are
        ' closed as well.
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(o) Not before.Contains(o)).ToList()
                                        seen &= f.GetType().Name & ";"
                                        f.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            action()
        Finally
            ' Stopped in Finally, so a failing action does not leave the timer closing other
            ' tests' windows.
            closer.Stop()
        End Try
        Return seen
    End Function

    Friend Shared Function OpenMain() As MainForm
        ' As Program.Main sets them; the prefix lookup reads Program.DataDirectory.
        Program.DataDirectory = UseNewDataFolder()
        AppDomain.CurrentDomain.SetData("DataDirectory", Program.DataDirectory)
        ' The data files must be in place before MainForm is built.
        Call New DataFolderSetup().InstallDataFiles()
        Dim main As New MainForm()
        ' Message boxes raised while the window loads are answered, so showing it does not block.
        AnswerMessageBoxes(Sub() ShowForm(main))
        Return main
    End Function

    Friend Shared Sub CloseMain(ByVal main As MainForm)
        AnswerMessageBoxes(Sub() main.Close())
        ReleaseLogWindow()
    End Sub

    ''' <summary>
    ''' Closing the main window makes the log window; it is released here, since Mono's finalizer
    ''' can't dispose its tool strip once the display is gone.
    ''' </summary>
    Private Shared Sub ReleaseLogWindow()
        ' The log window is shared through GetInstance. Clearing the instance field after Dispose
        ' makes the next test get a new window rather than the disposed one.
        LogBookForm.GetInstance().Dispose()
        GetType(LogBookForm).GetField("instance", Members).SetValue(Nothing, Nothing)
    End Sub

    Friend Shared Sub SaveWithAltS(ByVal main As MainForm)
        ' Calls ProcessCmdKey directly with Alt+S as the key data, the path a keyboard shortcut
        ' takes, without sending real key presses.
        GetType(MainForm).GetMethod("ProcessCmdKey", Members).Invoke(main, New Object() {Message.Create(main.Handle, &H104, IntPtr.Zero, IntPtr.Zero), Keys.Alt Or Keys.S})
    End Sub

    ''' <summary>
    ''' Program.Main until its window is up, then closes it; returns the message boxes' captions.
    ''' </summary>
    Private Shared Function StartProgram() As String
        Dim title As String = ""
        ' Cleared so the timer waits for the window this run creates, not one left by an earlier
        ' start.
        Program.CurrentSession = Nothing
        ' The shared mutex stays open after a start; a new process would not have it.
        Dim mutex As Threading.Mutex = Part(Of Threading.Mutex)(GetType(SingleInstance), "mutex")
        ' Closing and clearing SingleInstance's mutex lets Program.Main pass its single-instance
        ' check again within the same process.
        If mutex IsNot Nothing Then mutex.Close()
        GetType(SingleInstance).GetField("mutex", Members).SetValue(Nothing, Nothing)
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    ' Once the window is visible, its title is recorded and it is
                                    ' closed, so that Program.Main can return.
                                    If Program.CurrentSession IsNot Nothing AndAlso Program.CurrentSession.Visible Then
                                        closer.Stop()
                                        title = Program.CurrentSession.Text
                                        Program.CurrentSession.Close()
                                    End If
                                End Sub
        closer.Start()
        Dim captions As String = AnswerMessageBoxes(Sub() Program.Main(New String() {}))
        ReleaseLogWindow()
        Assert.StartsWith("TelteRix", title)
        Return captions
    End Function

    <Fact>
    Sub StartCreatesTheDataFolderOnceThenOpensTheMainWindow()
        Dim folder As String = UseNewDataFolder()
        ' With the folder gone, the first start must show a "Warning!" box and install the files;
        ' the second start finds them and shows none.
        Directory.Delete(folder, True)
        Assert.Contains("Warning!", StartProgram())
        Assert.True(File.Exists(Path.Combine(folder, "logbook.mdb")))
        Assert.DoesNotContain("Warning!", StartProgram())
    End Sub

    <Fact>
    Sub ModeAndSpeedSelectionSetTheModem()
        Dim main As MainForm = OpenMain()
        ' Index 5 selects RTTY, which sets mode rtty-L; index 1 of FontCombo then sets 75 baud,
        ' and the status bar shows both.
        main.ModeComboBox.SelectedIndex = 5
        Assert.Equal("rtty-L", main.ActiveRadio.strMode(0))
        Part(Of ToolStripComboBox)(main, "FontCombo").SelectedIndex = 1
        Assert.Equal(75.0, main.ActiveRadio.dblSpeed(0))
        Assert.Equal("Mode: RTTY75", main.StatusFrameLabel.Text)
        CloseMain(main)
    End Sub

    <Fact>
    Sub WaterfallClickTunesAndDisplayItemsToggleTheModem()
        Dim main As MainForm = OpenMain()
        Dim x As Integer = main.WaterfallView.Width \ 3
        Click(main.WaterfallView, MouseButtons.Left, x)
        ' The carrier is x * 3000 \ width; for a width of 600, a click at 200 gives 1000.
        Assert.Equal(CShort(x * 3000 \ main.WaterfallView.Width), main.ActiveRadio.wRxCarrier(0))

        ' BoldToolButton switches the filter between 1200 Hz and None, and the first press checks
        ' LayoutMenuItem.
        main.BoldToolButton.PerformClick()
        Assert.Equal("Filter: 1200 Hz", main.StatusFilterLabel.Text)
        Assert.True(main.LayoutMenuItem.Checked)
        main.BoldToolButton.PerformClick()
        Assert.Equal("Filter: None", main.StatusFilterLabel.Text)

        ' AFC counts as on when its width is over 50; SaveToolButton must flip it.
        Dim afc As Boolean = main.ActiveRadio.wAFCWidth > 50
        main.SaveToolButton.PerformClick()
        Assert.Equal(Not afc, main.ActiveRadio.wAFCWidth > 50)
        Dim sn As Boolean = main.RefreshTimer.Enabled
        main.PrintToolButton.PerformClick()
        Assert.Equal(Not sn, main.RefreshTimer.Enabled)
        main.RotateMenuItem.PerformClick()
        ' RotateMenuItem sets the modem's FFT type to 0.
        Assert.Equal(0S, main.ActiveRadio.wFFTType)

        Dim rxLock As ToolStripButton = Part(Of ToolStripButton)(main, "FollowCarrierButton")
        Dim locked As Boolean = rxLock.Checked
        rxLock.PerformClick()
        Assert.Equal(Not locked, rxLock.Checked)
        CloseMain(main)
    End Sub

    <Fact>
    Sub MacroKeyExpandsItsTagsAndRightClickOpensTheEditor()
        Dim main As MainForm = OpenMain()
        Dim macros As New MacroStore
        macros.SetKeyMacro(0, "<CALL> de <MYCALL>")
        macros.SaveMacros()
        Dim op As New OperatorInfo
        op.SetCallsign("N0TST")
        op.Save()
        main.CallsignTextBox.Text = "DL1ABC"
        ' F1 sends macro key 0: <CALL> comes from the callsign box and <MYCALL> from the saved
        ' OperatorInfo.
        Run(main, "ProcessDialogKey", Keys.F1)
        Assert.Equal("DL1ABC de N0TST", main.OutputBox.Text)

        Dim editor As MacroEditorForm = Part(Of MacroEditorForm)(main, "MacroEditor")
        ' A right click on StopButton opens the macro editor, set to macro 1.
        Assert.Contains("MacroEditorForm", CloseOpened(Sub() Click(main.StopButton, MouseButtons.Right, 5)))
        Assert.Equal(1, editor.GetMacroId())
        CloseMain(main)
    End Sub

    <Fact>
    Sub AltSLogsTheQsoAndAppendsTheAdifFileAndTheSerialAdvances()
        Dim main As MainForm = OpenMain()
        ' The log file the program appends to, in the user's local application data folder.
        Dim adi As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "TelteRix", "TelteRix.adi")
        Part(Of ToolStripMenuItem)(main, "FindMenuItem").Checked = True
        Dim serial As TextBox = Part(Of TextBox)(main, "PasswordInput")
        serial.Text = "7"
        main.CallsignTextBox.Text = "DL1ABC"
        SaveWithAltS(main)
        main.CallsignTextBox.Text = "OK2XYZ"
        SaveWithAltS(main)
        Dim text As String = File.ReadAllText(adi)
        ' Exactly one header after two saves: the first save writes it and the second only
        ' appends.
        Assert.Equal(1, text.Split(New String() {"<EOH>"}, StringSplitOptions.None).Length - 1)
        Assert.Contains("<CALL:6>DL1ABC", text)
        Assert.Contains("<CALL:6>OK2XYZ", text)
        ' The serial starts at 7, advances by one on each save, and is shown with three digits: 7
        ' becomes 009.
        Assert.Equal("009", serial.Text)

        Dim book As LogBookForm = LogBookForm.GetInstance()
        ' The log window's table is refilled from the database, so the count shows rows actually
        ' stored.
        book.Repository.Fill(book.LogBookData.GetLogBookTable())
        Assert.Equal(2, book.LogBookData.GetLogBookTable().Rows.Count)
        Assert.False(main.SearchButton.Enabled)
        CloseMain(main)
    End Sub

    <Fact>
    Sub EachSettingsOpenerOpensItsForm()
        Dim main As MainForm = OpenMain()
        ' Another test may leave the import window's shared instance closed.
        GetType(AdifImportForm).GetField("CurrentInstance", Members).SetValue(Nothing, Nothing)
        ' Each pair names a menu item field and the type name of the window it must open.
        For Each opener As String() In {New String() {"EffectMenuItem", "RigControlForm"}, New String() {"TransformMenuItem", "SerialPortSetupForm"},
                                        New String() {"BrushMenuItem", "FskPortSettingsForm"}, New String() {"SizeMenuItem", "SampleFrequencyForm"},
                                        New String() {"ColorMenuItem", "AudioSetupForm"}, New String() {"ImportMenuItem", "AdifImportForm"},
                                        New String() {"SaveAsMenuItem", "PrefixImportForm"}, New String() {"TreeOpenItem", "SearchTextForm"}}
            Dim item As ToolStripMenuItem = Part(Of ToolStripMenuItem)(main, opener(0))
            Assert.Contains(opener(1), CloseOpened(Sub() item.PerformClick()))
        Next
        CloseMain(main)
    End Sub

    <Fact>
    Sub ControlGlyphsQueueTheirControlCodes()
        Dim main As MainForm = OpenMain()
        Part(Of ToolStripMenuItem)(main, "UndoMenuItem").PerformClick()
        ' Each glyph is queued as its own code (≈ 3, ≡ 4, ─ 5, │ 2, ░ 7, ║ 1, ¥ 0), "a" as itself,
        ' and CR LF as one ChrW(10), giving 9 characters in all.
        Run(main, "ProcessControlCodes", "≈≡─│░║¥a" & vbCrLf)
        Dim queued As Char() = Part(Of Char())(GetType(MainForm), "SharedCharBuffer")
        Assert.Equal(9, Part(Of Integer)(GetType(MainForm), "ActiveCount"))
        Assert.Equal(New Char() {ChrW(3), ChrW(4), ChrW(5), ChrW(2), ChrW(7), ChrW(1), ChrW(0), "a"c, ChrW(10)}, queued.Take(9).ToArray())
        CloseMain(main)
    End Sub

    <Fact>
    Sub MacroTagsExpandInChainOrder()
        Dim main As MainForm = OpenMain()
        main.CallsignTextBox.Text = "DL1ABC"
        Part(Of TextBox)(main, "WidthInput").Text = "599"
        ' <CALL> comes from the callsign box and <RST> from WidthInput; <TX>, <RX> and <CWID>
        ' become », ¥ and ≈, the line-end tags become their characters, and the unknown <NOPE>
        ' stays as written.
        Dim expanded As String = CStr(Run(main, "ExpandMacros", "<CALL> <RST> <TX><RX><CWID><CRLF><CR><LF><NOPE>"))
        Assert.Equal("DL1ABC 599 »¥≈" & vbCrLf & vbCr & vbLf & "<NOPE>", expanded)
        ' A file tag whose file does not exist expands to nothing.
        Assert.Equal("", CStr(Run(main, "ExpandMacros", "<FILE:" & Path.GetTempPath() & "missing.txt>")))
        ' A tag left open stays as text: the county tag's start, and a file tag's path.
        Assert.Equal("73 <COUNTY x", CStr(Run(main, "ExpandMacros", "73 <COUNTY <FILE:x")))
        ' The country tag gives the country of the call's prefix, from a prefix file imported first.
        Dim dat As String = Path.Combine(Program.DataDirectory, "cty.dat")
        File.WriteAllText(dat, "Germany:14:28:EU:51.00:-10.00:-1.0:DL:DL;" & vbCrLf)
        Dim import As New PrefixImportForm()
        DataLayerTests.AnswerFileDialog(CType(DataLayerTests.Field(import, "openFileDialog1"), FileDialog), dat)
        ' Showing the form runs the import with the dialog answered by the timer; closing it
        ' afterwards leaves only the imported prefixes.
        import.Show()
        import.Close()
        ' DL1ABC matches the imported DL prefix, so <COUNTRY> gives Germany.
        Assert.Equal("DL1ABC Germany", CStr(Run(main, "ExpandMacros", "<CALL> <COUNTRY>")))
        CloseMain(main)
    End Sub

End Class
