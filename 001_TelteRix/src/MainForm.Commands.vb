' Handles the main form's commands: choosing a speed, a receive filter and an FFT type, showing
' the PSK Reporter panel, copying text selected in LogBox into the QSO entry fields, queuing typed
' or pasted text for sending, and styling and laying out the panel of channel rows. Typed and
' pasted text goes through ProcessControlCodes into AppendCharacter. AppendCharacter stores each
' character in SharedCharBuffer, counted by ActiveCount, or, when the mode label contains RTTY and
' the other two flags allow it, hands it to PushRttyCharacter, which RetryCount guards. Backspace
' unwinds either queue. The field-fill handlers read LogBox.SelectedText and then call
' FlushPendingText, which writes the characters held in CharBuffer into LogBox once
' MarkSelectionStarted has set IsInitialized. ApplyDisplayStyle applies the stored font and
' colours and then re-runs the layout chosen by LineSpacing, because each layout sizes its rows
' from the font just applied.
Imports System.Text.RegularExpressions

Partial Public NotInheritable Class MainForm
    Inherits Form

    ''' <summary>
    ''' Maps the speed menu text to the value stored in ActiveRadio.dblSpeed(0), then rebuilds the
    ''' status label and applies the port settings. The menu text is a rounded label and the stored
    ''' value can differ from it: "31" stores 31.25 and "4" stores 3.9063. Text that no Case lists
    ''' leaves dblSpeed(0) as it was, but the label and port settings are still refreshed.
    ''' </summary>
    Private Sub OnSpeedComboChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender must be a ToolStripComboBox with a selected item. Otherwise TryCast yields
        ' Nothing, or SelectedItem is Nothing, and the next call throws.
        Dim DropDown As ToolStripComboBox = TryCast(sender, ToolStripComboBox)
        Dim Mode As String = DropDown.SelectedItem.ToString()
        Select Case Mode.ToLower()
            Case "4"
                ActiveRadio.dblSpeed(0) = 3.9063
            Case "8"
                ActiveRadio.dblSpeed(0) = 7.8125
            Case "11"
                ActiveRadio.dblSpeed(0) = 10.767
            Case "16"
                ActiveRadio.dblSpeed(0) = 15.625
            Case "22"
                ActiveRadio.dblSpeed(0) = 21.533
            Case "31"
                ActiveRadio.dblSpeed(0) = 31.25
            Case "32"
                ActiveRadio.dblSpeed(0) = 32
            Case "45"
                ActiveRadio.dblSpeed(0) = 45.45
            ' Both "63" and "64" store 62.5.
            Case "63"
                ActiveRadio.dblSpeed(0) = 62.5
            Case "64"
                ActiveRadio.dblSpeed(0) = 62.5
            Case "75"
                ActiveRadio.dblSpeed(0) = 75
            Case "100"
                ActiveRadio.dblSpeed(0) = 100
            Case "125"
                ActiveRadio.dblSpeed(0) = 125
            Case "250"
                ActiveRadio.dblSpeed(0) = 250
        End Select
        RefreshIfPanelVisible()
        ' The mode is only read here. This handler changes the speed and leaves strMode(0) as it
        ' is.
        Dim strNewMode As String = ActiveRadio.strMode(0)

        ' Only these exact, case-sensitive strings are matched. Anything else, including an empty
        ' string, is shown as PSK.
        Select Case strNewMode
            Case "bpsk"
                StatusFrameLabel.Text = "Mode: PSK"
            Case "qpsk-L"
                StatusFrameLabel.Text = "Mode: I-QPSK"
            Case "qpsk-U"
                StatusFrameLabel.Text = "Mode: QPSK"
            Case "mfsk-L"
                StatusFrameLabel.Text = "Mode: I-MFSK"
            Case "mfsk-U"
                StatusFrameLabel.Text = "Mode: MFSK"
            Case "rtty-L"
                StatusFrameLabel.Text = "Mode: RTTY"
            Case "rtty-U"
                StatusFrameLabel.Text = "Mode: I-RTTY"
            Case Else
                StatusFrameLabel.Text = "Mode: PSK"
        End Select
        ' The speed text is appended with no space, so PSK at "31" reads "Mode: PSK31".
        ' AppendCharacter tests this label for "RTTY", so both RTTY labels send typed text down
        ' the RTTY queue.
        StatusFrameLabel.Text &= Mode
        ' ApplyPortSettings runs last, after dblSpeed(0) has been set.
        ApplyPortSettings()
    End Sub

    ''' <summary>
    ''' Switches the follow-carrier button by hand and uses its Tag as the saved value: the integer
    ''' 0 when off, and the receive centre as a string when on. That centre is captured at this
    ''' click and is not updated here.
    ''' </summary>
    Private Sub ToggleCenterFrequencyTag(ByVal sender As Object, ByVal e As System.EventArgs)
        If FollowCarrierButton.Checked Then
            FollowCarrierButton.Checked = False
            FollowCarrierButton.Tag = 0
        Else
            FollowCarrierButton.Checked = True
            FollowCarrierButton.Tag = ActiveRadio.wRxCenter(0).ToString
        End If
        ' Every command handler in this file that ends this way hands the keyboard back to
        ' OutputBox.
        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' The long and short playback commands differ only in the argument passed to
    ''' ActiveRadio.PlayBack: 60 or 15.
    ''' </summary>
    Private Sub PlayBackLongBuffer(ByVal sender As Object, ByVal e As System.EventArgs)
        ActiveRadio.PlayBack(60)
        OutputBox.Focus()
    End Sub

    Private Sub PlayBackShortBuffer(ByVal sender As Object, ByVal e As System.EventArgs)
        ActiveRadio.PlayBack(15)
        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Sets FFT type 1 and marks PanMenuItem. ClearFftTypeChecks runs first, so only one of the two
    ''' menu items stays checked.
    ''' </summary>
    Private Sub SelectFftType1(ByVal sender As Object, ByVal e As System.EventArgs)
        ActiveRadio.wFFTType = 1
        ClearFftTypeChecks()
        PanMenuItem.Checked = True
        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' FFT type 0 is paired with RotateMenuItem in the same way.
    ''' </summary>
    Private Sub SelectFftType0(ByVal sender As Object, ByVal e As System.EventArgs)
        ActiveRadio.wFFTType = 0
        ClearFftTypeChecks()
        RotateMenuItem.Checked = True
        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Each filter toggle turns its own filter off when its button is already checked. Otherwise it
    ''' builds a pass band centred on the current receive centre and replaces whichever filter was
    ''' chosen before.
    ''' </summary>
    Private Sub ToggleFilter1200Hz(ByVal sender As Object, ByVal e As System.EventArgs)
        If BoldToolButton.Checked = True Then
            ClearFilter()
        Else
            ' LastIndex and DelayMs are reused here as the lower and upper band edges. A centre of
            ' 1500 gives 900 to 2100, a band 1200 wide. The band is fixed at this click and does
            ' not follow later retuning in this code.
            LastIndex = ActiveRadio.wRxCenter(0) - 600
            DelayMs = ActiveRadio.wRxCenter(0) + 600
            ' Between the four filters only the two edges change; the other arguments are the same
            ' in each.
            ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
            ' UncheckFilterOptions clears the previous choice before this filter's menu item and
            ' toolbar button are checked, so at most one filter shows as active.
            UncheckFilterOptions()
            LayoutMenuItem.Checked = True
            BoldToolButton.Checked = True
            StatusFilterLabel.Text = "Filter: 1200 Hz"
        End If
        OutputBox.Focus()
    End Sub

    Private Sub ToggleFilter500Hz(ByVal sender As Object, ByVal e As System.EventArgs)
        If ItalicToolButton.Checked = True Then
            ClearFilter()
        Else
            ' Uses a half-width of 250 either side: a centre of 1000 gives 750 to 1250.
            LastIndex = ActiveRadio.wRxCenter(0) - 250
            DelayMs = ActiveRadio.wRxCenter(0) + 250
            ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
            UncheckFilterOptions()
            WindowMenuItem.Checked = True
            ItalicToolButton.Checked = True
            StatusFilterLabel.Text = "Filter: 500 Hz"
        End If
        OutputBox.Focus()
    End Sub

    Private Sub ToggleFilter250Hz(ByVal sender As Object, ByVal e As System.EventArgs)
        If UnderlineToolButton.Checked = True Then
            ClearFilter()
        Else
            ' Uses a half-width of 125: a centre of 1500 gives 1375 to 1625.
            LastIndex = ActiveRadio.wRxCenter(0) - 125
            DelayMs = ActiveRadio.wRxCenter(0) + 125
            ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
            UncheckFilterOptions()
            AboutMenuItem.Checked = True
            UnderlineToolButton.Checked = True
            StatusFilterLabel.Text = "Filter: 250 Hz"
        End If
        OutputBox.Focus()
    End Sub

    Private Sub ToggleFilter100Hz(ByVal sender As Object, ByVal e As System.EventArgs)
        If AlignLeftToolButton.Checked = True Then
            ClearFilter()
        Else
            ' Uses a half-width of 50: a centre of 1500 gives 1450 to 1550.
            LastIndex = ActiveRadio.wRxCenter(0) - 50
            DelayMs = ActiveRadio.wRxCenter(0) + 50
            ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
            UncheckFilterOptions()
            HelpTopicItem.Checked = True
            AlignLeftToolButton.Checked = True
            StatusFilterLabel.Text = "Filter: 100 Hz"
        End If
        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Clearing IsInitialized as well stops FlushPendingText from writing held characters until
    ''' MarkSelectionStarted sets the flag again.
    ''' </summary>
    Private Sub ClearReceiveText(ByVal sender As Object, ByVal e As System.EventArgs)
        LogBox.Clear()
        IsInitialized = False
        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Empties the transmit box and resets both counter pairs to zero. ActiveCount and PendingCount
    ''' are checked for the ordinary queue, RetryCount and ErrorCount for the RTTY queue. After this
    ''' a backspace has nothing to take back, so it is queued as a character itself.
    ''' </summary>
    Private Sub ClearTransmitText(ByVal sender As Object, ByVal e As System.EventArgs)
        OutputBox.Clear()
        ActiveCount = 0
        PendingCount = 0
        RetryCount = 0
        ErrorCount = 0
        OutputBox.Focus()
    End Sub

    Private Sub HandleReporterPanelClick(ByVal sender As Object, ByVal e As System.EventArgs)

        TogglePskReporterPanel()

    End Sub

    ''' <summary>
    ''' Flips the collapse state first and then lets Show or Hide set it again explicitly, so either
    ''' of those can also be called on its own.
    ''' </summary>
    Private Sub TogglePskReporterPanel()

        ReceiveSplitPanel.Panel2Collapsed = Not ReceiveSplitPanel.Panel2Collapsed
        If ReceiveSplitPanel.Panel2Collapsed Then
            HideReporterPanel()
        Else
            ShowReporterPanel()
        End If

    End Sub

    ''' <summary>
    ''' Opening the panel checks AutoFrequencyButton, which enables CopyToolButton, and disables
    ''' SaveToolButton. Reporting starts only if CopyToolButton is already checked. Hiding the panel
    ''' leaves that check in place, so a reporter that was on is reconnected on the next show.
    ''' </summary>
    Private Sub ShowReporterPanel()

        ReceiveSplitPanel.Panel2Collapsed = False
        AutoFrequencyButton.Checked = True
        CopyToolButton.Enabled = AutoFrequencyButton.Checked
        SaveToolButton.Enabled = False
        ' InitCatBindings runs on every show, before the reporter connection is tried.
        InitCatBindings()
        If CopyToolButton.Checked Then
            ' InitializeReporter is given the reporter host and "4739" as a string. A False result
            ' ends the show with the panel open but reporting off.
            If Not PskReporter.InitializeReporter("report.pskreporter.info", "4739") Then
                MessageBox.Show("Unable to connect to PSK Reporter!", "PSK Reporter Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' On failure the Copy button is unchecked, so every decoder below receives False.
                ' The success path further down passes True.
                CopyToolButton.Checked = False
                RxCallDecoder.SetPaused(CopyToolButton.Checked)
                ChannelDecoder1.SetPaused(CopyToolButton.Checked)
                ChannelDecoder2.SetPaused(CopyToolButton.Checked)
                ChannelDecoder3.SetPaused(CopyToolButton.Checked)
                ChannelDecoder4.SetPaused(CopyToolButton.Checked)
                ChannelDecoder5.SetPaused(CopyToolButton.Checked)
                ChannelDecoder6.SetPaused(CopyToolButton.Checked)
                ChannelDecoder7.SetPaused(CopyToolButton.Checked)
                ChannelDecoder8.SetPaused(CopyToolButton.Checked)
                ChannelDecoder9.SetPaused(CopyToolButton.Checked)
                ChannelDecoder10.SetPaused(CopyToolButton.Checked)
                ChannelDecoder11.SetPaused(CopyToolButton.Checked)
                ChannelDecoder12.SetPaused(CopyToolButton.Checked)
                ChannelDecoder13.SetPaused(CopyToolButton.Checked)
                ChannelDecoder14.SetPaused(CopyToolButton.Checked)
                ChannelDecoder15.SetPaused(CopyToolButton.Checked)
                ChannelDecoder16.SetPaused(CopyToolButton.Checked)
                Return
            End If
            ' This point is reached only after a successful connection, so all 17 decoders,
            ' RxCallDecoder and ChannelDecoder1 to 16, receive True.
            RxCallDecoder.SetPaused(CopyToolButton.Checked)
            ChannelDecoder1.SetPaused(CopyToolButton.Checked)
            ChannelDecoder2.SetPaused(CopyToolButton.Checked)
            ChannelDecoder3.SetPaused(CopyToolButton.Checked)
            ChannelDecoder4.SetPaused(CopyToolButton.Checked)
            ChannelDecoder5.SetPaused(CopyToolButton.Checked)
            ChannelDecoder6.SetPaused(CopyToolButton.Checked)
            ChannelDecoder7.SetPaused(CopyToolButton.Checked)
            ChannelDecoder8.SetPaused(CopyToolButton.Checked)
            ChannelDecoder9.SetPaused(CopyToolButton.Checked)
            ChannelDecoder10.SetPaused(CopyToolButton.Checked)
            ChannelDecoder11.SetPaused(CopyToolButton.Checked)
            ChannelDecoder12.SetPaused(CopyToolButton.Checked)
            ChannelDecoder13.SetPaused(CopyToolButton.Checked)
            ChannelDecoder14.SetPaused(CopyToolButton.Checked)
            ChannelDecoder15.SetPaused(CopyToolButton.Checked)
            ChannelDecoder16.SetPaused(CopyToolButton.Checked)
        End If

    End Sub

    ''' <summary>
    ''' Closing the panel reverses ShowReporterPanel and also resets the radio settings listed
    ''' below.
    ''' </summary>
    Private Sub HideReporterPanel()

        ReceiveSplitPanel.Panel2Collapsed = True
        AutoFrequencyButton.Checked = False
        CopyToolButton.Enabled = AutoFrequencyButton.Checked
        ' Turns off receive channels 1 to 23 in bRxEnabled; entry 0 is left as it is.
        For rx As Short = 1 To 23
            ActiveRadio.bRxEnabled(rx) = 0
        Next
        ' The AFC width and level are set back to 200 and 3 on every hide.
        ActiveRadio.wAFCWidth = 200
        ActiveRadio.wAFCLevel = 3
        SaveToolButton.Enabled = True
        ' The decoders are set to False and the reporter shut down only when Copy is checked. The
        ' Copy button stays checked, although it was disabled above.
        If CopyToolButton.Checked = True Then
            RxCallDecoder.SetPaused(False)
            ChannelDecoder1.SetPaused(False)
            ChannelDecoder2.SetPaused(False)
            ChannelDecoder3.SetPaused(False)
            ChannelDecoder4.SetPaused(False)
            ChannelDecoder5.SetPaused(False)
            ChannelDecoder6.SetPaused(False)
            ChannelDecoder7.SetPaused(False)
            ChannelDecoder8.SetPaused(False)
            ChannelDecoder9.SetPaused(False)
            ChannelDecoder10.SetPaused(False)
            ChannelDecoder11.SetPaused(False)
            ChannelDecoder12.SetPaused(False)
            ChannelDecoder13.SetPaused(False)
            ChannelDecoder14.SetPaused(False)
            ChannelDecoder15.SetPaused(False)
            ChannelDecoder16.SetPaused(False)
            PskReporter.UninitializeReporter()
        End If

    End Sub

    ''' <summary>
    ''' ExitToolButton is toggled by hand and serves as the flag for showing ProjectStoreField. When
    ''' the field is shown, the top pane's minimum size ends 3 pixels below it; when hidden, it ends
    ''' at the field's top edge. The splitter is then moved to that minimum, so the pane grows or
    ''' shrinks to match.
    ''' </summary>
    Private Sub ToggleSplitPanel(ByVal sender As Object, ByVal e As System.EventArgs)

        ExitToolButton.Checked = Not ExitToolButton.Checked
        ProjectStoreField.Visible = ExitToolButton.Checked
        If ExitToolButton.Checked Then
            RightPane.Panel1MinSize = ProjectStoreField.Bottom + 3
        Else
            RightPane.Panel1MinSize = ProjectStoreField.Top
        End If
        RightPane.SplitterDistance = RightPane.Panel1MinSize
    End Sub

    Private Sub ClearFftTypeChecks()
        PanMenuItem.Checked = False
        RotateMenuItem.Checked = False
    End Sub

    Private Sub SaveQsoLogEntry(ByVal sender As Object, ByVal e As System.EventArgs)

        SaveQsoToLog()

        ' The log book window is refilled from the repository only while it is visible, so the
        ' new contact shows. MoveLast then selects the inserted row.
        If LogBookForm.GetInstance().Visible Then
            LogBookForm.GetInstance().Repository.Fill(LogBookForm.GetInstance().LogBookData.GetLogBookTable())
            LogBookForm.GetInstance().LogBookBinding.MoveLast()
        End If
        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Sets the frequency at which both the waterfall and the spectrum display start, taken from
    ''' the band plan entry selected in BandComboBox.
    ''' </summary>
    Private Sub ApplyFrequencySelection()

        ' A tone entry sets both displays to 0 and returns before the LSB flags are cleared, so on
        ' that path those flags keep their previous values.
        If BandPlan.GetToneEnabled(BandComboBox.SelectedIndex) Then
            WaterfallView.dwFreqHz = 0
            SpectrumView.dwFreqHz = 0
            Return
        End If
        If Not BandPlan.GetLsbEnabled(BandComboBox.SelectedIndex) Then
            ' Integer.Parse throws if the band plan text is not a plain whole number or exceeds
            ' Integer.MaxValue. The same entry is parsed twice, once for each display.
            WaterfallView.dwFreqHz = Integer.Parse(BandPlan.GetFrequency(BandComboBox.SelectedIndex))
            SpectrumView.dwFreqHz = Integer.Parse(BandPlan.GetFrequency(BandComboBox.SelectedIndex))
        Else
            ' For an LSB entry each display starts one display width below the radio frequency.
            ' For example, 14070000 with a width of 3000 gives 14067000.
            WaterfallView.dwFreqHz = Integer.Parse(BandPlan.GetFrequency(BandComboBox.SelectedIndex)) - WaterfallView.wWidthFreq
            SpectrumView.dwFreqHz = Integer.Parse(BandPlan.GetFrequency(BandComboBox.SelectedIndex)) - SpectrumView.wWidthFreq
        End If
        ' Both LSB flags are cleared for LSB and non-LSB entries alike; for an LSB entry the shift
        ' is carried in dwFreqHz above.
        WaterfallView.bLSB = False
        SpectrumView.bLSB = False

    End Sub

    ''' <summary>
    ''' The pattern needs a first digit of 1 to 9 followed only by digits, so "599" and "10" match
    ''' while "0", "059", "" and "-5" do not. A new Regex is built on every call.
    ''' </summary>
    Private Function IsPositiveInteger(ByVal str As String) As Boolean
        Dim NumericRex As New Regex("^[1-9]+[0-9]*$")

        Return NumericRex.IsMatch(str)
    End Function

    ''' <summary>
    ''' Does the same as ClearReceiveText.
    ''' </summary>
    Private Sub ClearReceiveBuffer(ByVal sender As Object, ByVal e As System.EventArgs)
        LogBox.Clear()
        IsInitialized = False
        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Unlike the other field fillers, this one always overwrites the callsign with the trimmed
    ''' selection. The selection is read before FlushPendingText changes LogBox. RefreshCallsign
    ''' then runs on the new callsign, and when ReportMenuItem is checked the callsign is also
    ''' submitted to LogSearchDecoder.
    ''' </summary>
    Private Sub CopySelectionToField(ByVal sender As Object, ByVal e As System.EventArgs)
        CallsignTextBox.Text = LogBox.SelectedText.Trim
        FlushPendingText()
        RefreshCallsign()
        If ReportMenuItem.Checked Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If
    End Sub

    ''' <summary>
    ''' Fills OperatorNameBox only when it is empty, so an existing entry is never overwritten, and
    ''' flushes pending text either way. The single-value fillers below follow the same rule, each
    ''' with its own box.
    ''' </summary>
    Private Sub FillCallField(ByVal sender As Object, ByVal e As System.EventArgs)
        If OperatorNameBox.Text = "" Then OperatorNameBox.Text = LogBox.SelectedText.Trim
        FlushPendingText()
    End Sub

    Private Sub FillNameField(ByVal sender As Object, ByVal e As System.EventArgs)
        If DepthInput.Text = "" Then DepthInput.Text = LogBox.SelectedText.Trim
        FlushPendingText()
    End Sub

    Private Sub AppendToNotes(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Appends only while the total stays under 250 characters. With 240 characters present, a
        ' 9-character selection gives 249 and is appended, while a 10-character one reaches 250
        ' and is dropped whole. No separator is added between appended pieces.
        If ReplaceInput.Text.Length + LogBox.SelectedText.Trim.Length < 250 Then ReplaceInput.AppendText(LogBox.SelectedText.Trim)
        FlushPendingText()
    End Sub

    Private Sub SetRstReport(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim str As String
        str = LogBox.SelectedText.Trim
        ' Accepts one to three digits with no leading zero. "599" passes, while "5990" and "059"
        ' show the message and leave HeightInput unchanged.
        If str.Length < 4 AndAlso IsPositiveInteger(str) Then
            HeightInput.Text = str
        Else
            MessageBox.Show("RST report should be a number and no longer than 3 digits.")
        End If
        FlushPendingText()
    End Sub

    Private Sub FillLocatorField(ByVal sender As Object, ByVal e As System.EventArgs)
        If AddressBox.Text = "" Then AddressBox.Text = LogBox.SelectedText.Trim
        FlushPendingText()
    End Sub

    Private Sub FillQthField(ByVal sender As Object, ByVal e As System.EventArgs)
        If StateBox.Text = "" Then StateBox.Text = LogBox.SelectedText.Trim
        FlushPendingText()
    End Sub

    Private Sub FillCommentField(ByVal sender As Object, ByVal e As System.EventArgs)
        If GridSquareBox.Text = "" Then GridSquareBox.Text = LogBox.SelectedText.Trim
        FlushPendingText()
    End Sub

    Private Sub AppendToComment(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Applies the same 250-character rule as AppendToNotes, here to CommentInput.
        If CommentInput.Text.Length + LogBox.SelectedText.Trim.Length < 250 Then CommentInput.AppendText(LogBox.SelectedText.Trim)
        FlushPendingText()
    End Sub

    ''' <summary>
    ''' A mouse event on the receive text arms FlushPendingText by setting IsInitialized.
    ''' </summary>
    Private Sub MarkSelectionStarted(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If IsInitialized = False Then
            IsInitialized = True
        End If
    End Sub

    ''' <summary>
    ''' When armed, writes the first ViewIndex characters of CharBuffer into LogBox in order,
    ''' turning each CR into LF, then disarms and sets ViewIndex to 0. When not armed it does
    ''' nothing and keeps the count. For example, ViewIndex 3 holding "A", CR, "B" appends "A", LF,
    ''' "B".
    ''' </summary>
    Private Sub FlushPendingText()
        If IsInitialized Then
            For dX As Integer = 0 To ViewIndex - 1
                If (CharBuffer(dX) = ControlChars.Cr) Then
                    LogBox.AppendText(ControlChars.Lf.ToString)
                Else
                    LogBox.AppendText(CharBuffer(dX).ToString)
                End If
            Next
            IsInitialized = False
            ViewIndex = 0
        End If
    End Sub

    Private Sub HandleEditorKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Ctrl+V appends the clipboard text to OutputBox and also runs it through
        ' ProcessControlCodes, so pasted text is queued the same way as typed text.
        ' Convert.ToString turns absent clipboard text into an empty string, which queues nothing.
        If e.Control = True AndAlso e.KeyCode = Keys.V Then
            Dim iData As IDataObject = Clipboard.GetDataObject()
            Dim str As String = Convert.ToString(iData.GetData(DataFormats.Text))
            OutputBox.AppendText(str)
            ProcessControlCodes(str)
            e.Handled = True
        Else
            'Block cursor key movement
            If e.KeyValue = 37 OrElse e.KeyValue = 39 OrElse e.KeyValue = 38 OrElse e.KeyValue = 40 OrElse e.KeyValue = 45 OrElse e.KeyValue = 46 OrElse e.KeyValue = 36 OrElse e.KeyValue = 35 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Typed characters are queued as pasted ones are, Enter as a line feed. A backspace takes back
    ''' the last character not yet sent; after that it is queued and sent itself.
    ''' </summary>
    Private Sub HandleEditorKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The ordinary queue is tried before the RTTY one, and only while it still holds
        ' characters beyond PendingCount.
        If e.KeyChar = ControlChars.Back AndAlso ActiveCount > PendingCount Then
            DeleteLastChar()
        ElseIf e.KeyChar = ControlChars.Back AndAlso RetryCount > ErrorCount Then
            PopRttyCharacter()
        ElseIf e.KeyChar = ControlChars.Cr Then
            AppendCharacter(ControlChars.Lf)
        ElseIf e.KeyChar = ControlChars.Back OrElse Not Char.IsControl(e.KeyChar) Then
            ProcessControlCodes(e.KeyChar.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Copies OutputBox's selection to the clipboard; nothing is queued.
    ''' </summary>
    Private Sub CopyReceivedText(ByVal sender As Object, ByVal e As System.EventArgs)
        OutputBox.Copy()

    End Sub

    ''' <summary>
    ''' The menu paste does the same as Ctrl+V in the key handler: it shows the text and then queues
    ''' it.
    ''' </summary>
    Private Sub PasteText(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim iData As IDataObject
        iData = Clipboard.GetDataObject
        Dim str As String = Convert.ToString(iData.GetData(DataFormats.Text))
        OutputBox.AppendText(str)

        ProcessControlCodes(str)
    End Sub

    ''' <summary>
    ''' Lowering ActiveCount drops the newest queued character from the count. In this code it is
    ''' called only while ActiveCount is above PendingCount, so the count never falls below
    ''' PendingCount.
    ''' </summary>
    Private Sub DeleteLastChar()
        SharedCharBuffer(ActiveCount) = ChrW(0)
        ActiveCount = ActiveCount - 1
    End Sub

    ''' <summary>
    ''' Queues one character for sending. When IsDragging is set, the mode label contains "RTTY" and
    ''' IsLoaded is clear, the character code goes to PushRttyCharacter; otherwise the character
    ''' goes into SharedCharBuffer at ActiveCount.
    ''' </summary>
    Private Sub AppendCharacter(ByVal ch As Char)
        If IsDragging And StatusFrameLabel.Text.Contains("RTTY") And Not IsLoaded Then
            ' On the RTTY path a full queue, with RetryCount at 65535, drops the character instead
            ' of falling back to SharedCharBuffer.
            If RetryCount < 65535 Then
                PushRttyCharacter(AscW(ch))
                Return
            End If
        ElseIf ActiveCount < 65535 Then
            SharedCharBuffer(ActiveCount) = ch
            ActiveCount += 1
        End If
    End Sub

    ''' <summary>
    ''' Walks the text one character at a time. It drops CR, turns each marker glyph into the
    ''' control code shown and passes every other character through unchanged. The "»" glyph is not
    ''' queued: it calls StartTransmit at its place in the text, so for "AB»" the A and B are queued
    ''' before transmitting starts and anything after it is queued afterwards.
    ''' </summary>
    Private Sub ProcessControlCodes(ByVal text As String)

        Dim charArray() As Char
        charArray = text.ToCharArray
        For I As Integer = 0 To text.Length - 1
            Dim ch As Char = charArray(I)
            Select Case ch
                ' CR is dropped here; a typed Enter reaches the queue as LF through the KeyPress
                ' handler instead.
                Case ControlChars.Cr
                Case "¥"c
                    AppendCharacter(ControlChars.NullChar)
                Case "»"c
                    StartTransmit()
                Case "≈"c
                    AppendCharacter(ChrW(3))
                Case "≡"c
                    AppendCharacter(ChrW(4))
                Case "─"c
                    AppendCharacter(ChrW(5))
                Case "│"c
                    AppendCharacter(ChrW(2))
                Case "░"c
                    AppendCharacter(ChrW(7))
                Case "║"c
                    AppendCharacter(ChrW(1))
                Case Else
                    AppendCharacter(charArray(I))
            End Select

        Next
    End Sub

    ''' <summary>
    ''' Blanks the text and tooltip of the 16 text boxes and the 16 labels that the layouts place to
    ''' the right of them. The column of FieldLabel7 to 14 and ItemLabel1 to 8 is left as it is.
    ''' </summary>
    Private Sub ClearDisplayFields()
        NotesBox.Text = ""
        PreviewBox.Text = ""
        TemplateBox.Text = ""
        FooterBox.Text = ""
        HeaderBox.Text = ""
        ResultBox.Text = ""
        QueryBox.Text = ""
        ScriptBox.Text = ""
        EditorBox8.Text = ""
        EditorBox7.Text = ""
        EditorBox6.Text = ""
        EditorBox5.Text = ""
        EditorBox4.Text = ""
        EditorBox3.Text = ""
        EditorBox2.Text = ""
        EditorBox1.Text = ""
        FieldLabel1.Text = ""
        FieldLabel6.Text = ""
        CallLabel.Text = ""
        FieldLabel4.Text = ""
        FieldLabel3.Text = ""
        FieldLabel2.Text = ""
        DistanceLabel.Text = ""
        FieldLabel15.Text = ""
        BearingLabel.Text = ""
        ItemLabel12.Text = ""
        ItemLabel14.Text = ""
        ItemLabel15.Text = ""
        ElevationLabel.Text = ""
        ItemLabel9.Text = ""
        ItemLabel11.Text = ""
        AzimuthLabel.Text = ""

        ButtonTip2.SetToolTip(FieldLabel1, "")
        ButtonTip3.SetToolTip(FieldLabel6, "")
        ButtonTip4.SetToolTip(CallLabel, "")
        ButtonTip5.SetToolTip(FieldLabel4, "")
        ButtonTip6.SetToolTip(FieldLabel3, "")
        ButtonTip7.SetToolTip(FieldLabel2, "")
        ButtonTip8.SetToolTip(DistanceLabel, "")
        ButtonTip9.SetToolTip(FieldLabel15, "")
        BearingLabelToolTip.SetToolTip(BearingLabel, "")
        ButtonTip11.SetToolTip(ItemLabel12, "")
        ButtonTip12.SetToolTip(ItemLabel14, "")
        ButtonTip13.SetToolTip(ItemLabel15, "")
        ButtonTip14.SetToolTip(ElevationLabel, "")
        ButtonTip15.SetToolTip(ItemLabel9, "")
        ButtonTip16.SetToolTip(ItemLabel11, "")
        AzimuthLabelToolTip.SetToolTip(AzimuthLabel, "")

    End Sub

    ''' <summary>
    ''' Opens the font dialog preset to the stored font, then stores and saves the dialog's font.
    ''' The panel is restyled only while AutoFrequencyButton is checked, which ShowReporterPanel
    ''' sets.
    ''' </summary>
    Private Sub ChooseFont(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim prefs As New PreferencesStore()
        FontPicker.Font = prefs.GetMcdTextFont()
        FontPicker.ShowDialog()
        prefs.SetMcdTextFont(FontPicker.Font)
        prefs.SavePreferences()
        If AutoFrequencyButton.Checked Then
            ApplyDisplayStyle()
        End If

    End Sub

    Private Sub ChooseColor(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim prefs As New PreferencesStore()
        ColorPicker.Color = prefs.GetMcdEvenBackColor()
        ' Cancel returns before anything is stored. After OK the chosen colour becomes the even
        ' back colour, and the panel is restyled if it is open.
        If ColorPicker.ShowDialog() <> DialogResult.OK Then Return
        prefs.SetMcdEvenBackColor(ColorPicker.Color)
        prefs.SavePreferences()
        If AutoFrequencyButton.Checked Then
            ApplyDisplayStyle()
        End If

    End Sub

    ''' <summary>
    ''' Applies the stored font and colours to every label and box of the panel. Back colours
    ''' alternate between the uneven and the even colour down each column, starting with uneven in
    ''' the top row: FieldLabel14, NotesBox and FieldLabel1.
    ''' </summary>
    Public Sub ApplyDisplayStyle()
        Dim prefs As New PreferencesStore()
        FieldLabel14.Font = prefs.GetMcdTextFont()
        FieldLabel13.Font = prefs.GetMcdTextFont()
        FieldLabel12.Font = prefs.GetMcdTextFont()
        FieldLabel11.Font = prefs.GetMcdTextFont()
        FieldLabel10.Font = prefs.GetMcdTextFont()
        FieldLabel9.Font = prefs.GetMcdTextFont()
        FieldLabel8.Font = prefs.GetMcdTextFont()
        FieldLabel7.Font = prefs.GetMcdTextFont()
        ItemLabel8.Font = prefs.GetMcdTextFont()
        ItemLabel7.Font = prefs.GetMcdTextFont()
        ItemLabel6.Font = prefs.GetMcdTextFont()
        ItemLabel5.Font = prefs.GetMcdTextFont()
        ItemLabel4.Font = prefs.GetMcdTextFont()
        ItemLabel3.Font = prefs.GetMcdTextFont()
        ItemLabel2.Font = prefs.GetMcdTextFont()
        ItemLabel1.Font = prefs.GetMcdTextFont()
        '
        FieldLabel14.ForeColor = prefs.GetMcdTextColor()
        FieldLabel13.ForeColor = prefs.GetMcdTextColor()
        FieldLabel12.ForeColor = prefs.GetMcdTextColor()
        FieldLabel11.ForeColor = prefs.GetMcdTextColor()
        FieldLabel10.ForeColor = prefs.GetMcdTextColor()
        FieldLabel9.ForeColor = prefs.GetMcdTextColor()
        FieldLabel8.ForeColor = prefs.GetMcdTextColor()
        FieldLabel7.ForeColor = prefs.GetMcdTextColor()
        ItemLabel8.ForeColor = prefs.GetMcdTextColor()
        ItemLabel7.ForeColor = prefs.GetMcdTextColor()
        ItemLabel6.ForeColor = prefs.GetMcdTextColor()
        ItemLabel5.ForeColor = prefs.GetMcdTextColor()
        ItemLabel4.ForeColor = prefs.GetMcdTextColor()
        ItemLabel3.ForeColor = prefs.GetMcdTextColor()
        ItemLabel2.ForeColor = prefs.GetMcdTextColor()
        ItemLabel1.ForeColor = prefs.GetMcdTextColor()
        '
        FieldLabel14.BackColor = prefs.GetMcdUnevenBackColor()
        FieldLabel13.BackColor = prefs.GetMcdEvenBackColor()
        FieldLabel12.BackColor = prefs.GetMcdUnevenBackColor()
        FieldLabel11.BackColor = prefs.GetMcdEvenBackColor()
        FieldLabel10.BackColor = prefs.GetMcdUnevenBackColor()
        FieldLabel9.BackColor = prefs.GetMcdEvenBackColor()
        FieldLabel8.BackColor = prefs.GetMcdUnevenBackColor()
        FieldLabel7.BackColor = prefs.GetMcdEvenBackColor()
        ItemLabel8.BackColor = prefs.GetMcdUnevenBackColor()
        ItemLabel7.BackColor = prefs.GetMcdEvenBackColor()
        ItemLabel6.BackColor = prefs.GetMcdUnevenBackColor()
        ItemLabel5.BackColor = prefs.GetMcdEvenBackColor()
        ItemLabel4.BackColor = prefs.GetMcdUnevenBackColor()
        ItemLabel3.BackColor = prefs.GetMcdEvenBackColor()
        ItemLabel2.BackColor = prefs.GetMcdUnevenBackColor()
        ItemLabel1.BackColor = prefs.GetMcdEvenBackColor()
        '
        NotesBox.Font = prefs.GetMcdTextFont()
        PreviewBox.Font = prefs.GetMcdTextFont()
        TemplateBox.Font = prefs.GetMcdTextFont()
        FooterBox.Font = prefs.GetMcdTextFont()
        HeaderBox.Font = prefs.GetMcdTextFont()
        ResultBox.Font = prefs.GetMcdTextFont()
        QueryBox.Font = prefs.GetMcdTextFont()
        ScriptBox.Font = prefs.GetMcdTextFont()
        EditorBox8.Font = prefs.GetMcdTextFont()
        EditorBox7.Font = prefs.GetMcdTextFont()
        EditorBox6.Font = prefs.GetMcdTextFont()
        EditorBox5.Font = prefs.GetMcdTextFont()
        EditorBox4.Font = prefs.GetMcdTextFont()
        EditorBox3.Font = prefs.GetMcdTextFont()
        EditorBox2.Font = prefs.GetMcdTextFont()
        EditorBox1.Font = prefs.GetMcdTextFont()
        '
        NotesBox.ForeColor = prefs.GetMcdTextColor()
        PreviewBox.ForeColor = prefs.GetMcdTextColor()
        TemplateBox.ForeColor = prefs.GetMcdTextColor()
        FooterBox.ForeColor = prefs.GetMcdTextColor()
        HeaderBox.ForeColor = prefs.GetMcdTextColor()
        ResultBox.ForeColor = prefs.GetMcdTextColor()
        QueryBox.ForeColor = prefs.GetMcdTextColor()
        ScriptBox.ForeColor = prefs.GetMcdTextColor()
        EditorBox8.ForeColor = prefs.GetMcdTextColor()
        EditorBox7.ForeColor = prefs.GetMcdTextColor()
        EditorBox6.ForeColor = prefs.GetMcdTextColor()
        EditorBox5.ForeColor = prefs.GetMcdTextColor()
        EditorBox4.ForeColor = prefs.GetMcdTextColor()
        EditorBox3.ForeColor = prefs.GetMcdTextColor()
        EditorBox2.ForeColor = prefs.GetMcdTextColor()
        EditorBox1.ForeColor = prefs.GetMcdTextColor()
        '
        NotesBox.BackColor = prefs.GetMcdUnevenBackColor()
        PreviewBox.BackColor = prefs.GetMcdEvenBackColor()
        TemplateBox.BackColor = prefs.GetMcdUnevenBackColor()
        FooterBox.BackColor = prefs.GetMcdEvenBackColor()
        HeaderBox.BackColor = prefs.GetMcdUnevenBackColor()
        ResultBox.BackColor = prefs.GetMcdEvenBackColor()
        QueryBox.BackColor = prefs.GetMcdUnevenBackColor()
        ScriptBox.BackColor = prefs.GetMcdEvenBackColor()
        EditorBox8.BackColor = prefs.GetMcdUnevenBackColor()
        EditorBox7.BackColor = prefs.GetMcdEvenBackColor()
        EditorBox6.BackColor = prefs.GetMcdUnevenBackColor()
        EditorBox5.BackColor = prefs.GetMcdEvenBackColor()
        EditorBox4.BackColor = prefs.GetMcdUnevenBackColor()
        EditorBox3.BackColor = prefs.GetMcdEvenBackColor()
        EditorBox2.BackColor = prefs.GetMcdUnevenBackColor()
        EditorBox1.BackColor = prefs.GetMcdEvenBackColor()
        '
        FieldLabel1.Font = prefs.GetMcdTextFont()
        FieldLabel6.Font = prefs.GetMcdTextFont()
        CallLabel.Font = prefs.GetMcdTextFont()
        FieldLabel4.Font = prefs.GetMcdTextFont()
        FieldLabel3.Font = prefs.GetMcdTextFont()
        FieldLabel2.Font = prefs.GetMcdTextFont()
        DistanceLabel.Font = prefs.GetMcdTextFont()
        FieldLabel15.Font = prefs.GetMcdTextFont()
        BearingLabel.Font = prefs.GetMcdTextFont()
        ItemLabel12.Font = prefs.GetMcdTextFont()
        ItemLabel14.Font = prefs.GetMcdTextFont()
        ItemLabel15.Font = prefs.GetMcdTextFont()
        ElevationLabel.Font = prefs.GetMcdTextFont()
        ItemLabel9.Font = prefs.GetMcdTextFont()
        ItemLabel11.Font = prefs.GetMcdTextFont()
        AzimuthLabel.Font = prefs.GetMcdTextFont()
        FieldLabel1.ForeColor = prefs.GetMcdTextColor()
        FieldLabel6.ForeColor = prefs.GetMcdTextColor()
        CallLabel.ForeColor = prefs.GetMcdTextColor()
        FieldLabel4.ForeColor = prefs.GetMcdTextColor()
        FieldLabel3.ForeColor = prefs.GetMcdTextColor()
        FieldLabel2.ForeColor = prefs.GetMcdTextColor()
        DistanceLabel.ForeColor = prefs.GetMcdTextColor()
        FieldLabel15.ForeColor = prefs.GetMcdTextColor()
        BearingLabel.ForeColor = prefs.GetMcdTextColor()
        ItemLabel12.ForeColor = prefs.GetMcdTextColor()
        ItemLabel14.ForeColor = prefs.GetMcdTextColor()
        ItemLabel15.ForeColor = prefs.GetMcdTextColor()
        ElevationLabel.ForeColor = prefs.GetMcdTextColor()
        ItemLabel9.ForeColor = prefs.GetMcdTextColor()
        ItemLabel11.ForeColor = prefs.GetMcdTextColor()
        AzimuthLabel.ForeColor = prefs.GetMcdTextColor()
        FieldLabel1.BackColor = prefs.GetMcdUnevenBackColor()
        FieldLabel6.BackColor = prefs.GetMcdEvenBackColor()
        CallLabel.BackColor = prefs.GetMcdUnevenBackColor()
        FieldLabel4.BackColor = prefs.GetMcdEvenBackColor()
        FieldLabel3.BackColor = prefs.GetMcdUnevenBackColor()
        FieldLabel2.BackColor = prefs.GetMcdEvenBackColor()
        DistanceLabel.BackColor = prefs.GetMcdUnevenBackColor()
        FieldLabel15.BackColor = prefs.GetMcdEvenBackColor()
        BearingLabel.BackColor = prefs.GetMcdUnevenBackColor()
        ItemLabel12.BackColor = prefs.GetMcdEvenBackColor()
        ItemLabel14.BackColor = prefs.GetMcdUnevenBackColor()
        ItemLabel15.BackColor = prefs.GetMcdEvenBackColor()
        ElevationLabel.BackColor = prefs.GetMcdUnevenBackColor()
        ItemLabel9.BackColor = prefs.GetMcdEvenBackColor()
        ItemLabel11.BackColor = prefs.GetMcdUnevenBackColor()
        AzimuthLabel.BackColor = prefs.GetMcdEvenBackColor()
        ' The layout is re-run after the fonts are set because each layout measures
        ' FieldLabel14.Font to size its rows and columns. LineSpacing values other than 16, 8, 4
        ' and 2 keep the current layout.
        If LineSpacing = 16 Then
            ArrangeChannelsSingleSpaced()
        ElseIf LineSpacing = 8 Then
            ArrangeChannelsDoubleSpaced()
        ElseIf LineSpacing = 4 Then
            LayoutFourRows()
        ElseIf LineSpacing = 2 Then
            LayoutTwoRows()
        End If
        ' These three colours and the search string, lowered in case, are kept in fields for use
        ' outside this method.
        HighlightColor = prefs.GetMcdEvenBackColor()
        BorderColor = prefs.GetMcdUnevenBackColor()
        GridColor = prefs.GetMcdColor()
        ReplaceText = prefs.GetMcdSearchString().ToLower

    End Sub

    ''' <summary>
    ''' Lays out two rows, each made of a number label, a text box eight lines tall and a label to
    ''' its right, and hides the controls of the other 14 rows.
    ''' </summary>
    Private Sub LayoutTwoRows()
        Dim g As Graphics = Me.CreateGraphics()
        ' Measuring "10" gives the number column width and the line height; the sample callsign
        ' below gives the width of the right-hand label column.
        Dim tSzef As SizeF = g.MeasureString("10", FieldLabel14.Font)
        Dim iTempHeight As Integer = Math.Floor(tSzef.Height)
        Dim iTempFt As Integer = Math.Ceiling(tSzef.Width)
        Dim szCS As SizeF = g.MeasureString("PA/N0CALL/QRP", FieldLabel14.Font)
        Dim iCS As Integer = Math.Ceiling(szCS.Width)
        g.Dispose()
        ' The box width is the panel width left after the left margin, the number column, the
        ' right-hand column and three 2-pixel gaps. For a 600-wide panel with X 2, number width 15
        ' and label width 110: 600 - (2 + 15 + 2 + 110 + 2 + 2) = 467. The X used is
        ' FieldLabel14's position before it is reset to 2 below.
        Dim iRichSpacesForAdd As Integer = ReceiveSplitPanel.Panel2.ClientSize.Width - (FieldLabel14.Location.X + iTempFt + 2 + iCS + 2 + 2)

        FieldLabel14.Location = New Point(2, 1)
        ' Rows are 8 line heights apart and each box is 8 lines tall, so the two rows cover 16
        ' lines, the same height as the four-row layout's four rows of four.
        FieldLabel13.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + (8 * iTempHeight))
        NotesBox.Location = New Point(FieldLabel14.Location.X + iTempFt + 2, FieldLabel14.Location.Y)
        PreviewBox.Location = New Point(FieldLabel14.Location.X + iTempFt + 2, FieldLabel14.Location.Y + (8 * iTempHeight))
        FieldLabel1.Location = New Point(NotesBox.Location.X + iRichSpacesForAdd + 2, FieldLabel14.Location.Y)
        FieldLabel6.Location = New Point(NotesBox.Location.X + iRichSpacesForAdd + 2, FieldLabel14.Location.Y + (8 * iTempHeight))

        FieldLabel14.Size = New Size(iTempFt, iTempHeight)
        FieldLabel13.Size = New Size(iTempFt, iTempHeight)
        NotesBox.Size = New Size(iRichSpacesForAdd, 8 * iTempHeight)
        PreviewBox.Size = New Size(iRichSpacesForAdd, 8 * iTempHeight)
        FieldLabel1.Size = New Size(iCS, iTempHeight)
        FieldLabel6.Size = New Size(iCS, iTempHeight)

        NotesBox.Multiline = True
        PreviewBox.Multiline = True

        NotesBox.ScrollBars = RichTextBoxScrollBars.None
        PreviewBox.ScrollBars = RichTextBoxScrollBars.None

        ' Only the first two rows stay visible; every other row's controls are hidden in case an
        ' earlier layout showed them.
        FieldLabel14.Visible = True
        FieldLabel13.Visible = True
        FieldLabel12.Visible = False
        FieldLabel11.Visible = False
        FieldLabel10.Visible = False
        FieldLabel9.Visible = False
        FieldLabel8.Visible = False
        FieldLabel7.Visible = False
        ItemLabel8.Visible = False
        ItemLabel7.Visible = False
        ItemLabel6.Visible = False
        ItemLabel5.Visible = False
        ItemLabel4.Visible = False
        ItemLabel3.Visible = False
        ItemLabel2.Visible = False
        ItemLabel1.Visible = False
        NotesBox.Visible = True
        PreviewBox.Visible = True
        TemplateBox.Visible = False
        FooterBox.Visible = False
        HeaderBox.Visible = False
        ResultBox.Visible = False
        QueryBox.Visible = False
        ScriptBox.Visible = False
        EditorBox8.Visible = False
        EditorBox7.Visible = False
        EditorBox6.Visible = False
        EditorBox5.Visible = False
        EditorBox4.Visible = False
        EditorBox3.Visible = False
        EditorBox2.Visible = False
        EditorBox1.Visible = False
        FieldLabel1.Visible = True
        FieldLabel6.Visible = True
        CallLabel.Visible = False
        FieldLabel4.Visible = False
        FieldLabel3.Visible = False
        FieldLabel2.Visible = False
        DistanceLabel.Visible = False
        FieldLabel15.Visible = False
        '
        BearingLabel.Visible = False
        ItemLabel12.Visible = False
        ItemLabel14.Visible = False
        ItemLabel15.Visible = False
        ElevationLabel.Visible = False
        ItemLabel9.Visible = False
        ItemLabel11.Visible = False
        AzimuthLabel.Visible = False

    End Sub

    ''' <summary>
    ''' Measures and sizes as LayoutTwoRows does, but with four rows spaced 4 line heights apart and
    ''' boxes 4 lines tall.
    ''' </summary>
    Private Sub LayoutFourRows()
        ' 4 line
        Dim g As Graphics = Me.CreateGraphics()
        Dim tSzef As SizeF = g.MeasureString("10", FieldLabel14.Font)
        Dim iTempHeight As Integer = Math.Floor(tSzef.Height)
        Dim iTempFt As Integer = Math.Ceiling(tSzef.Width)
        Dim szCS As SizeF = g.MeasureString("PA/N0CALL/QRP", FieldLabel14.Font)
        Dim iCS As Integer = Math.Ceiling(szCS.Width)
        g.Dispose()
        Dim iRichSpacesForAdd As Integer = ReceiveSplitPanel.Panel2.ClientSize.Width - (FieldLabel14.Location.X + iTempFt + 2 + iCS + 2 + 2)

        FieldLabel14.Location = New Point(2, 1)
        ' Rows start 0, 4, 8 and 12 line heights below the top; with a line height of 15 that is y
        ' = 1, 61, 121 and 181.
        FieldLabel13.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + (4 * iTempHeight))
        FieldLabel12.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + (8 * iTempHeight))
        FieldLabel11.Location = New Point(FieldLabel14.Location.X, FieldLabel14.Location.Y + (12 * iTempHeight))
        NotesBox.Location = New Point(FieldLabel14.Location.X + iTempFt + 2, FieldLabel14.Location.Y)
        PreviewBox.Location = New Point(FieldLabel14.Location.X + iTempFt + 2, FieldLabel14.Location.Y + (4 * iTempHeight))
        TemplateBox.Location = New Point(FieldLabel14.Location.X + iTempFt + 2, FieldLabel14.Location.Y + (8 * iTempHeight))
        FooterBox.Location = New Point(FieldLabel14.Location.X + iTempFt + 2, FieldLabel14.Location.Y + (12 * iTempHeight))
        FieldLabel1.Location = New Point(NotesBox.Location.X + iRichSpacesForAdd + 2, FieldLabel14.Location.Y)
        FieldLabel6.Location = New Point(NotesBox.Location.X + iRichSpacesForAdd + 2, FieldLabel14.Location.Y + (4 * iTempHeight))
        CallLabel.Location = New Point(NotesBox.Location.X + iRichSpacesForAdd + 2, FieldLabel14.Location.Y + (8 * iTempHeight))
        FieldLabel4.Location = New Point(NotesBox.Location.X + iRichSpacesForAdd + 2, FieldLabel14.Location.Y + (12 * iTempHeight))

        FieldLabel14.Size = New Size(iTempFt, iTempHeight)
        FieldLabel13.Size = New Size(iTempFt, iTempHeight)
        FieldLabel12.Size = New Size(iTempFt, iTempHeight)
        FieldLabel11.Size = New Size(iTempFt, iTempHeight)
        NotesBox.Size = New Size(iRichSpacesForAdd, 4 * iTempHeight)
        PreviewBox.Size = New Size(iRichSpacesForAdd, 4 * iTempHeight)
        TemplateBox.Size = New Size(iRichSpacesForAdd, 4 * iTempHeight)
        FooterBox.Size = New Size(iRichSpacesForAdd, 4 * iTempHeight)
        FieldLabel1.Size = New Size(iCS, iTempHeight)
        FieldLabel6.Size = New Size(iCS, iTempHeight)
        CallLabel.Size = New Size(iCS, iTempHeight)
        FieldLabel4.Size = New Size(iCS, iTempHeight)
        NotesBox.Multiline = True
        PreviewBox.Multiline = True
        TemplateBox.Multiline = True
        FooterBox.Multiline = True
        NotesBox.ScrollBars = RichTextBoxScrollBars.None
        PreviewBox.ScrollBars = RichTextBoxScrollBars.None
        TemplateBox.ScrollBars = RichTextBoxScrollBars.None
        FooterBox.ScrollBars = RichTextBoxScrollBars.None

        ' Visibility follows the row count: the first four rows are shown and the other twelve
        ' rows' controls are hidden.
        FieldLabel14.Visible = True
        FieldLabel13.Visible = True
        FieldLabel12.Visible = True
        FieldLabel11.Visible = True
        FieldLabel10.Visible = False
        FieldLabel9.Visible = False
        FieldLabel8.Visible = False
        FieldLabel7.Visible = False
        ItemLabel8.Visible = False
        ItemLabel7.Visible = False
        ItemLabel6.Visible = False
        ItemLabel5.Visible = False
        ItemLabel4.Visible = False
        ItemLabel3.Visible = False
        ItemLabel2.Visible = False
        ItemLabel1.Visible = False
        NotesBox.Visible = True
        PreviewBox.Visible = True
        TemplateBox.Visible = True
        FooterBox.Visible = True
        HeaderBox.Visible = False
        ResultBox.Visible = False
        QueryBox.Visible = False
        ScriptBox.Visible = False
        EditorBox8.Visible = False
        EditorBox7.Visible = False
        EditorBox6.Visible = False
        EditorBox5.Visible = False
        EditorBox4.Visible = False
        EditorBox3.Visible = False
        EditorBox2.Visible = False
        EditorBox1.Visible = False
        FieldLabel1.Visible = True
        FieldLabel6.Visible = True
        CallLabel.Visible = True
        FieldLabel4.Visible = True
        FieldLabel3.Visible = False
        FieldLabel2.Visible = False
        DistanceLabel.Visible = False
        FieldLabel15.Visible = False
        '
        BearingLabel.Visible = False
        ItemLabel12.Visible = False
        ItemLabel14.Visible = False
        ItemLabel15.Visible = False
        ElevationLabel.Visible = False
        ItemLabel9.Visible = False
        ItemLabel11.Visible = False
        AzimuthLabel.Visible = False

    End Sub

End Class
