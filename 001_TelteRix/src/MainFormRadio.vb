' Runs the main window's startup, shutdown, keyboard handling and menu actions for a sound-card
' digital-mode radio program. Startup restores the saved layout and options, then brings up audio,
' DSP, PTT/FSK ports, rig control, the QRZ.com login and PSK Reporter in a fixed order behind a
' splash screen. Shutdown drops transmit, writes radio state to AppSettings and window state to
' PreferencesStore, then closes the ports. Key overrides turn arrows into receive tuning, function
' keys into macro pages, Alt combinations into log-entry shortcuts and Escape into a return to
' receive. ActiveRadio holds the modem state that every handler reads and writes, always on
' channel 0.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Xml
Imports System.Globalization
Imports System.Net.Sockets
Imports System.IO.Ports
Imports System.Text.RegularExpressions
Imports System.Text.Encoding
Imports System.Media
Imports CoreAudioApi
Imports WaveLib.AudioMixer

Partial Public NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here. Transmit hardware is released first. The worker and timers are then
    ''' stopped so they stop touching the radio and the controls while state is read. Two settings
    ''' stores are written next. The CAT, FSK and parallel ports are closed last, so the PttOff and
    ''' unkey calls above still reach open ports.
    ''' </summary>
    Private Sub SaveStateOnClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        UpdateCheck.StopUpdateCheck()
        If RxCallDecoder.IsPaused() Then
            PskReporter.UninitializeReporter()
        End If

        ' If the FSK line is still keyed when the window closes, it is dropped and CAT PTT is
        ' released so the rig is not left transmitting.
        If FskPort.IsKeyed() Then
            FskPort.SetKeyed(False)
            CatControl.PttOff()
        End If

        LoadWorker.CancelAsync()

        Dim sett As New PreferencesStore
        RefreshTimer.Enabled = False
        AnimationTimer.Enabled = False
        FrequencyTimer.Enabled = False

        Dim scratchpad As New AppSettings
        ' Carrier, mode and speed are read from channel 0. Speed is written with the invariant
        ' culture, so a value like 45.45 is stored with a dot whatever the user's locale is.
        scratchpad.SetFrequency(ActiveRadio.get_wRxCarrier(0))
        scratchpad.SetMode(ActiveRadio.get_strMode(0))
        scratchpad.SetSpeed(ActiveRadio.get_dblSpeed(0).ToString(CultureInfo.InvariantCulture))


        ' AFC is saved as a flag derived from the width. The AFC handlers below use 200 for on and
        ' 0 for off, and 50 is the same threshold ToggleAfc tests.
        If ActiveRadio.wAFCWidth > 50 Then 'AFC is enabled
            scratchpad.SetAfcEnabled(True)
        Else
            scratchpad.SetAfcEnabled(False)
        End If

        scratchpad.SetSignalNoiseMeter(PrintToolButton.Checked)

        If PreviewToolButton.Checked Then
            scratchpad.SetSpectrumEnabled(True)
        Else
            scratchpad.SetSpectrumEnabled(False)
        End If

        scratchpad.SetPowerLevel(NoteInput.Text)

        ' Choosing a filter unchecks the others, so at most one of these items is checked and the
        ' first match names the filter; "none" is stored when none is checked. The names match the
        ' four filter toggles below: wide 1200 Hz, medium 500, narrow 250, ultranarrow 100.
        If LayoutMenuItem.Checked Then
            scratchpad.SetFilterName("wide")
        ElseIf WindowMenuItem.Checked Then
            scratchpad.SetFilterName("medium")
        ElseIf AboutMenuItem.Checked Then
            scratchpad.SetFilterName("narrow")
        ElseIf HelpTopicItem.Checked Then
            scratchpad.SetFilterName("ultranarrow")
        Else
            scratchpad.SetFilterName("none")
        End If

        scratchpad.SetWaterfallGain(BrightnessTrack.Value)

        ' When neither colour item is checked, no FFT colour is written.
        If PanMenuItem.Checked Then
            scratchpad.SetFftColor("blue")
        ElseIf RotateMenuItem.Checked Then
            scratchpad.SetFftColor("yellow")
        End If

        scratchpad.SetSquelchLevel(ActiveRadio.get_wSQLevel(0))

        ' Radio-side settings go through their own AppSettings object and are saved here,
        ' separately from the PreferencesStore that holds layout and option flags.
        scratchpad.SaveSettings()

        'form size/pos
        If Me.WindowState = FormWindowState.Normal Then
            sett.SetWindowLocation(Me.Location)
            sett.SetMainWindowMaximized(False)
        End If

        ' Size is stored only in the normal state, because a maximized form reports its maximized
        ' bounds. A maximized window records only location and the flag, so the last normal size
        ' is kept. A minimized window writes no size or location at all.
        If Me.WindowState = FormWindowState.Normal Then
            sett.SetWindowSize(Me.Size)
        End If

        If Me.WindowState = WindowState.Maximized Then
            sett.SetWindowLocation(Me.Location)
            sett.SetMainWindowMaximized(True)
        End If

        sett.SetGrabCallsigns(FileFilterItem.Checked)
        sett.SetCallbookLookup(AutoLookupMenuItem.Checked)
        sett.SetDisplayToneFrequency(LockOffsetMenuItem.Checked)
        sett.SetShowLogWindowOnSearch(ReportMenuItem.Checked)
        sett.SetOpenLogOnStartup(LogBookForm.GetInstance().Visible)

        Dim colstring As String
        ' Logbook geometry and columns are written only while that window is visible. Columns go
        ' out in grid order as three comma-terminated fields each, display index, width and
        ' visibility; two columns give for example "0,80,True,1,120,False,". The logbook is closed
        ' only after its state has been read.
        If LogBookForm.GetInstance().Visible Then
            sett.SetLogWindowLocation(LogBookForm.GetInstance().Location)
            sett.SetLogWindowSize(LogBookForm.GetInstance().Size)

            colstring = ""
            For Each col As Windows.Forms.DataGridViewColumn In LogBookForm.GetInstance().LogBookGrid.Columns
                colstring &= col.DisplayIndex.ToString & "," & col.Width.ToString & "," & col.Visible.ToString & ","
            Next
            sett.SetLogBookColumns(colstring)

            LogBookForm.GetInstance().Close()
        End If

        sett.SetSlidersRigControlIndex(MainTabs.SelectedIndex)
        ' Splitters are stored as whole percentages of the container, not pixels, so they still
        ' fit after a size change. For example, a splitter at 150 px in a 400 px high panel gives
        ' Floor(37.5) = 37. RestoreSplitterLayout converts the value back.
        sett.SetTxRxSplitterDistance(CInt(Math.Floor(CDec(DetailsView.SplitterDistance) / DetailsView.Size.Height * 100)))
        sett.SetWfSvSplitterDistance(CInt(Math.Floor(CDec(ThumbnailView.SplitterDistance) / ThumbnailView.Size.Height * 100)))
        ' The Tag holds the current display mode letter ("B", "W" or "S") that CycleLayoutMode
        ' returned.
        sett.SetShowWaterfallSpectrum(PreviewToolButton.Tag.ToString)
        sett.SetMcdSplitterDistance(CInt(Math.Floor(CDec(ReceiveSplitPanel.SplitterDistance) / ReceiveSplitPanel.Size.Width * 100)))
        sett.SetMultiChannelDisplay(Not ReceiveSplitPanel.Panel2Collapsed)
        sett.SetPskReporter(CopyToolButton.Checked)
        sett.SetCheckForUpdates(HideToolbarItem.Checked)
        sett.SetOptionalLogFields(ExitToolButton.Checked)
        sett.SetAutoIncrementSerial(FindMenuItem.Checked)
        sett.SetTxSerialNumber(PasswordInput.Text)
        sett.SetRxLock(FollowCarrierButton.Checked)

        sett.SavePreferences()

        ' FSK and LPT outputs are switched off before their ports are closed, so neither is left
        ' asserted.
        CatControl.ClosePort()

        If FskPort.IsOpen() = True Then
            FskPort.SetKeyed(False)
            FskPort.Disconnect()
        End If

        If LptPort.IsPortOpen() = True Then
            LptPort.SetOutputState(False)
            LptPort.ClosePort()
        End If

    End Sub

    ''' <summary>
    ''' Builds the helper objects and dialogs first, then restores settings and starts each
    ''' subsystem, updating the splash label between phases. The form stays hidden with layout
    ''' suspended until all of this is done. The decoder callsign handlers and the status timer are
    ''' attached only after the form is made visible.
    ''' </summary>
    Private Sub InitializeRadioSession(ByVal sender As Object, ByVal e As System.EventArgs)
        PrefixFinder = New PrefixLookup
        BandPlanDialog = New BandConfigForm
        FskPortDialog = New FskPortSettingsForm
        LptPortDialog = New PortSettingsForm
        SampleFrequencyDialog = New SampleFrequencyForm
        TxOffsetDialog = New TxOffsetForm
        BandPlan = New BandConfigStore
        RxCallDecoder = New CwCallsignDecoder
        PskReporter = New PskReporterNative
        MacroEditor = New MacroEditorForm
        OperatorInfoDialog = New OperatorInfoForm
        RigControlDialog = New RigControlForm
        SerialPttDialog = New SerialPortSetupForm

        Me.FollowCarrierButton.Tag = "0"

        ' pref supplies the QRZ.com credentials used further down.
        Dim pref As New OperatorInfo

        Me.Visible = False

        Me.SuspendLayout()

        ' The title shows the deployment version when the app was network deployed, and the
        ' assembly version otherwise.
        If New Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase().IsNetworkDeployed Then
            Me.Text = "TelteRix " & System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString
        Else
            Me.Text = "TelteRix " + System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString
        End If

        'settings
        Dim sett As New PreferencesStore

        HideToolbarItem.Checked = sett.GetCheckForUpdates
        ' The update check starts at load and sets IsBusy; SaveStateOnClose stops it.
        If sett.GetCheckForUpdates Then
            IsBusy = True
            UpdateCheck.StartUpdateCheck()
        End If

        'form size/pos
        Dim s As Size = sett.GetWindowSize

        ' A stored width of 0 means no size has been saved yet, so a 793 x 600 default is used
        ' instead.
        If s.Width <> 0 Then
            Me.Size = sett.GetWindowSize
        Else
            'set the size to minimum
            Dim fsize As New Size(793, 600)
            Me.Size = fsize
        End If

        ' Location is applied while the window is still Normal; maximizing from the saved flag
        ' happens afterwards.
        If Me.WindowState = FormWindowState.Normal Then
            Me.Location = sett.GetWindowLocation
        End If

        If sett.GetMainWindowMaximized Then
            Me.WindowState = WindowState.Maximized
        End If

        'waterfall display
        Select Case sett.GetShowWaterfallSpectrum
            ' CycleLayoutMode returns the mode that follows its argument, so each case passes the
            ' mode before the saved one to land on the saved one. Saved "B" passes "S" and gets
            ' "B"; "W" passes "B"; "S" passes "W". With nothing saved, "S" is passed and both
            ' panes are shown.
            Case "B"
                PreviewToolButton.Tag = CycleLayoutMode("S")
            Case "W"
                PreviewToolButton.Tag = CycleLayoutMode("B")
            Case "S"
                PreviewToolButton.Tag = CycleLayoutMode("W")
            Case Else 'no setting yet
                PreviewToolButton.Tag = CycleLayoutMode("S")
        End Select

        'terminal font & color
        LogBox.BackColor = sett.GetRxWindowBackColor
        LogBox.ForeColor = sett.GetRxWindowTextColor
        LogBox.Font = sett.GetRxWindowTextFont

        OutputBox.BackColor = sett.GetTxWindowBackColor
        OutputBox.ForeColor = sett.GetTxWindowTextColor
        OutputBox.Font = sett.GetTxWindowTextFont

        BackdropColor = sett.GetTransmittedTextColor

        FileFilterItem.Checked = sett.GetGrabCallsigns
        AutoLookupMenuItem.Checked = sett.GetCallbookLookup
        LockOffsetMenuItem.Checked = sett.GetDisplayToneFrequency
        ReportMenuItem.Checked = sett.GetShowLogWindowOnSearch
        ExitToolButton.Checked = sett.GetOptionalLogFields

        ' When the optional log fields are shown, the pane minimum is 3 px below the field's
        ' bottom; when hidden, it is the field's top. The splitter is then placed at that minimum.
        ProjectStoreField.Visible = sett.GetOptionalLogFields
        If ExitToolButton.Checked Then
            RightPane.Panel1MinSize = ProjectStoreField.Bottom + 3
        Else
            RightPane.Panel1MinSize = ProjectStoreField.Top
        End If
        RightPane.SplitterDistance = RightPane.Panel1MinSize

        DetailView.Height = ExportButton.Height + ExportButton.Top

        FindMenuItem.Checked = sett.GetAutoIncrementSerial
        PasswordInput.Text = sett.GetTxSerialNumber
        FollowCarrierButton.Checked = sett.GetRxLock

        ' Pane minimums come from the positions of the controls inside them, so the splitters
        ' cannot be dragged over those controls.
        PreviewView.Panel1MinSize = OptionsGroup.Right + (OptionsGroup.Left * 2)
        ContentView.Panel2MinSize = MainTabs.Bottom + MainTabs.Top
        TimelineView.Panel2MinSize = LevelControl.Width

        'height adjustments for font size
        Dim oGraphics As Graphics
        oGraphics = CreateGraphics()
        Dim Horizontal As Double
        Dim Vertical As Double
        Horizontal = oGraphics.DpiX
        Vertical = oGraphics.DpiY
        oGraphics.Dispose()
        Dim fontScale As Double
        ' The status-bar labels scale by horizontal DPI over 96 and round up. At 144 DPI the
        ' factor is 1.5, so a 100 px label becomes 150 px.
        fontScale = (Horizontal / 96)

        StatusLabel.Width = Math.Ceiling(StatusLabel.Width * fontScale)
        StatusFrequencyLabel.Width = Math.Ceiling(StatusFrequencyLabel.Width * fontScale)
        StatusFrameLabel.Width = Math.Ceiling(StatusFrameLabel.Width * fontScale)
        StatusFilterLabel.Width = Math.Ceiling(StatusFilterLabel.Width * fontScale)
        StatusVolumeLabel.Width = Math.Ceiling(StatusVolumeLabel.Width * fontScale)
        StatusPathLabel.Width = Math.Ceiling(StatusPathLabel.Width * fontScale)
        StatusLabelTwo.Width = Math.Ceiling(StatusLabelTwo.Width * fontScale)
        StatusMessageLabel.Width = Math.Ceiling(StatusMessageLabel.Width * fontScale)
        StatusEncodingLabel.Width = Math.Ceiling(StatusEncodingLabel.Width * fontScale)
        MainTabs.SelectedIndex = sett.GetSlidersRigControlIndex

        ' Each phase sets and repaints the splash label before it runs, so the text stays visible
        ' while the phase blocks. The phases run in this order: audio, DSP state, PTT/FSK, ports,
        ' preferences, macros, rig control.
        Splash.StatusLabel.Text = "Initializing audio..."
        Splash.Refresh()
        LoadSoundSettings()


        Splash.StatusLabel.Text = "Initializing DSP..."
        Splash.Refresh()
        ApplyRadioState()


        Splash.StatusLabel.Text = "Initializing PTT and FSK..."
        Splash.Refresh()
        ApplyPttSettings()

        ApplyPortSettings()
        LoadPreferences()

        Splash.StatusLabel.Text = "Loading macros..."
        Splash.Refresh()

        ' AutoSaveCheck being checked at startup acts like a held Shift key: macro bank 12 (the
        ' second set of twelve) is shown and the Tag is set to "shift"; otherwise bank 0 is shown.
        ' The shift handling in ProcessCmdKey and ProcessKeyPreview switches between the same two
        ' banks.
        If AutoSaveCheck.Checked Then 'shift key is down
            AutoSaveCheck.Tag = "shift"
            ShowPageBank(12)
        Else
            AutoSaveCheck.Tag = ""
            ShowPageBank(0)
        End If

        Splash.StatusLabel.Text = "Initializing Radio Control..."
        Splash.Refresh()
        InitRadioControl()

        BandComboBox.SelectedIndex = 5

        SearchButton.Enabled = False

        LogBox.AutoWordSelection = True
        LogBox.AutoWordSelection = True

        CanvasGraphics = WaterfallView.CreateGraphics

        LogoBox.Visible = False

        ' The QRZ.com login is tried only when lookup is enabled and both username and password
        ' are non-empty. The result only sets the status text, so a failed login does not stop
        ' startup.
        If sett.GetCallbookLookup Then
            'login to qrz.com
            If pref.GetQrzUsername() <> "" And pref.GetQrzPassword() <> "" Then
                Splash.StatusLabel.Text = "Logging into QRZ.com XML service..."
                Splash.Refresh()
                Qrz.SetUsername(pref.GetQrzUsername())
                Qrz.SetPassword(pref.GetQrzPassword())

                If Qrz.Login() Then
                    StatusLabel.Text = "QRZ XML login success!"
                Else
                    StatusLabel.Text = "QRZ XML login failed!"

                End If


            End If
        End If

        ' With the logbook-on-startup option set, the logbook opens with no callsign filter and
        ' the full table, and the cursor is moved to the last row.
        If sett.GetOpenLogOnStartup Then
            'open logbook
            Splash.StatusLabel.Text = "Loading logbook..."
            Splash.Refresh()
            LogBookForm.GetInstance().SetCurrentCallsign("")
            LogBookForm.GetInstance().Show()
            LogBookForm.GetInstance().Repository.Fill(LogBookForm.GetInstance().LogBookData.GetLogBookTable())
            LogBookForm.GetInstance().LogBookBinding.MoveLast()
            LogBookForm.GetInstance().Focus()

        End If

        ' AutoFrequencyButton mirrors the saved multi-channel display flag. InitCatBindings runs
        ' only when that display is on.
        ReceiveSplitPanel.Panel2Collapsed = Not sett.GetMultiChannelDisplay
        AutoFrequencyButton.Checked = sett.GetMultiChannelDisplay
        If AutoFrequencyButton.Checked Then
            InitCatBindings()
        End If

        ' PSK Reporter can be enabled only while the multi-channel display is on. It connects to
        ' report.pskreporter.info port 4739 only when it is also checked. On failure the button is
        ' unchecked and an error box is shown.
        CopyToolButton.Enabled = AutoFrequencyButton.Checked
        CopyToolButton.Checked = sett.GetPskReporter
        If AutoFrequencyButton.Checked Then
            If CopyToolButton.Checked Then
                If PskReporter.InitializeReporter("report.pskreporter.info", "4739") = False Then
                    MessageBox.Show("Unable to connect to PSK Reporter!", "PSK Reporter Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    CopyToolButton.Checked = False
                    ' SetPaused carries the reporter state to the primary model and all sixteen
                    ' slot models. Here it is False because the connection failed.
                    ' SaveStateOnClose calls UninitializeReporter only when
                    ' RxCallDecoder.IsPaused() is true, so the flag must match whether the reporter
                    ' was initialized.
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
                Else
                    ' On success every decoder, the primary one plus all sixteen channel ones,
                    ' gets True.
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
            End If
        End If


        Splash.StatusLabel.Text = "...Done!"
        Splash.Refresh()
        ' The splash screen closes and the form becomes visible only after every phase above has
        ' finished.
        Splash.CloseAndEnableOwner()

        Me.ResumeLayout()
        Me.Visible = True

        ' Callsigns from RxCallDecoder go to AddCallsign; callsigns from LogSearchDecoder are
        ' checked against the log by the handler below.
        RxCallDecoder.AddCallsignHandler(AddressOf AddCallsign)

        ' When a decoded callsign already has a log entry, TrySelectCallsign returns true. The
        ' logbook is then shown if hidden, filtered to that callsign with the last row selected,
        ' and LogoBox is shown as the marker. Focus goes back to the transmit box so typing is not
        ' interrupted. Callsigns with no log entry are ignored.
        LogSearchDecoder.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(Sub(eti As String)
                                                                                  If LogBookForm.GetInstance().TrySelectCallsign(eti) Then
                                                                                      LogoBox.Visible = True
                                                                                      If LogBookForm.GetInstance().Visible = False Then
                                                                                          LogBookForm.GetInstance().Show()
                                                                                      End If
                                                                                      LogBookForm.GetInstance().Repository.FillByCallsign(LogBookForm.GetInstance().LogBookData.GetLogBookTable(), eti)
                                                                                      LogBookForm.GetInstance().LogBookBinding.MoveLast()
                                                                                      OutputBox.Focus()
                                                                                  End If
                                                                              End Sub))

        ' The status timer starts only after every subsystem and handler is in place.
        StatusTimer.Enabled = True

    End Sub

    ''' <summary>
    ''' Turns the stored percentages back into pixels, rounding up; for example, 37 percent of a 400
    ''' px panel gives 148 px. It uses the container sizes at the moment it runs, so the result is
    ''' right only once the form has its final size.
    ''' </summary>
    Private Sub RestoreSplitterLayout(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sett As New PreferencesStore
        ThumbnailView.SplitterDistance = Math.Ceiling(CDec(sett.GetWfSvSplitterDistance) * ThumbnailView.Size.Height / 100)
        ReceiveSplitPanel.SplitterDistance = Math.Ceiling(CDec(sett.GetMcdSplitterDistance) * ReceiveSplitPanel.Size.Width / 100)
        DetailsView.SplitterDistance = Math.Ceiling(CDec(sett.GetTxRxSplitterDistance) * DetailsView.Size.Height / 100)

        If AutoFrequencyButton.Checked Then
            'force the map to update location
            ApplyDisplayStyle()
        End If

        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Acts only on key-down and system key-down (Alt) messages. A handled key returns True, so the
    ''' focused text box never sees it. Keys that reach Exit Select fall through to normal
    ''' processing, including menu mnemonics.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If msg.Msg = &H100 OrElse msg.Msg = &H104 Then
            Dim selection As String
            Dim leftCenter As Short
            Dim rightCenter As Short

            Select Case CInt(keyData)

                ' Left and Right move the channel 0 carrier 1 Hz from the current center, but only
                ' while receiving (IsRunning). The label shows the center read back from the
                ' radio. The keys are consumed even while transmitting, so arrows never move the
                ' caret.
                Case Keys.Left 'tuning KeyCode is left arrow
                    If IsRunning Then
                        leftCenter = ActiveRadio.get_wRxCenter(0)
                        ActiveRadio.set_wRxCarrier(0, leftCenter - 1)
                        StatusFrequencyLabel.Text = "Freq: " & ActiveRadio.get_wRxCenter(0) & " Hz"
                    End If
                    Return True

                Case Keys.Up
                    Exit Select

                Case Keys.Right 'tuning KeyCode is right arrow
                    If IsRunning Then
                        rightCenter = ActiveRadio.get_wRxCenter(0)
                        ActiveRadio.set_wRxCarrier(0, rightCenter + 1)
                        StatusFrequencyLabel.Text = "Freq: " & ActiveRadio.get_wRxCenter(0) & " Hz"
                    End If
                    Return True

                ' Pressing Shift shows bank 12 unless AutoSaveCheck has already latched it. The
                ' release is handled in ProcessKeyPreview.
                Case Keys.Shift Or Keys.ShiftKey 'shift key is down
                    If Not (AutoSaveCheck.Checked) Then
                        AutoSaveCheck.Tag = "shift"
                        ShowPageBank(12)
                    End If
                    Return True

                Case Keys.Control Or Keys.Up
                    Exit Select

                ' These Alt letters, together with Up and Ctrl+Up above, are left to base
                ' processing.
                Case Keys.Alt Or Keys.D, Keys.Alt Or Keys.E, Keys.Alt Or Keys.F, Keys.Alt Or Keys.H, Keys.Alt Or Keys.I, Keys.Alt Or Keys.J, Keys.Alt Or Keys.K, Keys.Alt Or Keys.M, Keys.Alt Or Keys.U, Keys.Alt Or Keys.V
                    Exit Select

                ' Alt+A copies the trimmed receive-window selection into UrlInput only if it is
                ' numeric; for example, " 0123 " becomes "0123". Non-numeric text shows a message
                ' and leaves UrlInput unchanged. An empty selection just moves focus.
                Case Keys.Alt Or Keys.A 'ALT+A (Copy from text area)
                    selection = LogBox.SelectedText.Trim
                    If selection.Length > 0 Then
                        If IsNumeric(selection) Then
                            UrlInput.Text = selection
                        Else
                            MessageBox.Show("Not a valid serial number.")
                        End If
                    End If
                    UrlInput.Focus()
                    Return True

                Case Keys.Alt Or Keys.C 'shift focus to callsign box
                    CallsignTextBox.Focus()
                    Return True

                Case Keys.Alt Or Keys.N 'shift focus to name box
                    OperatorNameBox.Focus()
                    Return True

                Case Keys.Alt Or Keys.Q 'shift focus to city box
                    DepthInput.Focus()
                    Return True

                Case Keys.Alt Or Keys.R 'shift focus to state box
                    HeightInput.Focus()
                    Return True

                Case Keys.Alt Or Keys.T 'shift focus to grid box
                    WidthInput.Focus()
                    Return True

                Case Keys.Alt Or Keys.B 'shift focus to band box
                    BandComboBox.Focus()
                    Return True

                Case Keys.Alt Or Keys.P 'shift focus to macro box
                    NoteInput.Focus()
                    Return True

                Case Keys.Alt Or Keys.O 'shift focus to strength box
                    ReplaceInput.Focus()
                    Return True

                ' Alt+G takes the selected list entry, or the first entry if none is selected. An
                ' empty list leaves the callsign box unchanged.
                Case Keys.Alt Or Keys.G 'take callsign from list

                    If CallsignListBox.Items.Count > 0 Then
                        If CallsignListBox.SelectedIndex > -1 Then
                            CallsignTextBox.Text = CallsignListBox.SelectedItem.ToString
                        Else
                            CallsignTextBox.Text = CallsignListBox.Items(0).ToString
                        End If
                    End If
                    Return True

                ' Alt+S saves only when a callsign has been entered. The logbook is refreshed to
                ' its last row only if it is visible.
                Case Keys.Alt Or Keys.S
                    If CallsignTextBox.Text.Length > 0 Then
                        SaveQsoToLog()
                        If LogBookForm.GetInstance().Visible = True Then
                            LogBookForm.GetInstance().Repository.Fill(LogBookForm.GetInstance().LogBookData.GetLogBookTable())
                            LogBookForm.GetInstance().LogBookBinding.MoveLast()
                        End If
                        LogoBox.Visible = False
                    End If
                    Return True

                ' Alt+W clears the entry form whether or not it holds anything, then refreshes a
                ' visible logbook.
                Case Keys.Alt Or Keys.W
                    ClearLogForm()
                    If LogBookForm.GetInstance().Visible = True Then
                        LogBookForm.GetInstance().Repository.Fill(LogBookForm.GetInstance().LogBookData.GetLogBookTable())
                        LogBookForm.GetInstance().LogBookBinding.MoveLast()
                    End If
                    LogoBox.Visible = False
                    Return True

                ' Alt+L closes the logbook and shows it again, so it always reopens filtered to
                ' the callsign currently in the box.
                Case Keys.Alt Or Keys.L 'show the log book
                    If LogBookForm.GetInstance().Visible Then
                        LogBookForm.GetInstance().Close()
                    End If
                    LogBookForm.GetInstance().SetCurrentCallsign(CallsignTextBox.Text)
                    LogBookForm.GetInstance().Show()
                    Return True

                ' As in ExitApplication, the modem's active flag is cleared before Close; the No
                ' answer leaves the program running.
                Case Keys.Alt Or Keys.X 'exit the program
                    If MessageBox.Show("Do you really want to exit?", "Exit TelteRix", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        ActiveRadio.bActive = False
                        Me.Close()
                    End If
                    Return True

                ' Ctrl+Left snaps the carrier down to a 10 Hz boundary: 1234 becomes 1230. From a
                ' boundary it steps a full 10, so 1230 becomes 1220.
                Case Keys.Control Or Keys.Left
                    If IsRunning Then
                        Dim center As Short
                        center = ActiveRadio.get_wRxCenter(0)
                        If center Mod 10 = 0 Then
                            ActiveRadio.set_wRxCarrier(0, center - 10)
                        Else
                            ActiveRadio.set_wRxCarrier(0, center - (center Mod 10))
                        End If
                        StatusFrequencyLabel.Text = "Freq: " & ActiveRadio.get_wRxCenter(0) & " Hz"
                    End If
                    Return True

                ' Ctrl+Right snaps up: 1234 becomes 1234 + (10 - 4) = 1240. From a boundary it
                ' steps a full 10, so 1240 becomes 1250.
                Case Keys.Control Or Keys.Right
                    If IsRunning Then
                        Dim center As Short
                        center = ActiveRadio.get_wRxCenter(0)
                        If center Mod 10 = 0 Then
                            ActiveRadio.set_wRxCarrier(0, center + 10)
                        Else
                            ActiveRadio.set_wRxCarrier(0, center + (10 - (center Mod 10)))
                        End If
                        StatusFrequencyLabel.Text = "Freq: " & ActiveRadio.get_wRxCenter(0) & " Hz"
                    End If
                    Return True

                Case Else
                    Exit Select
            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Handles key-up and system key-up messages. When Shift (WParam 16) is released, bank 0
    ''' returns unless AutoSaveCheck latches bank 12, and the message is consumed. This is the other
    ''' half of the Shift case in ProcessCmdKey.
    ''' </summary>
    Protected Overrides Function ProcessKeyPreview(ByRef m As System.Windows.Forms.Message) As Boolean

        If m.Msg = &H101 OrElse m.Msg = &H105 Then
            If m.WParam = 16 Then 'shift key released
                If AutoSaveCheck.Checked = False Then
                    AutoSaveCheck.Tag = ""
                    ShowPageBank(0)
                End If
                Return True
            End If
        End If

        Return MyBase.ProcessKeyPreview(m)

    End Function

    ''' <summary>
    ''' Every key that reaches here first clears the flood-prevention state if AnimationTimer.Tag is
    ''' set: the timer stops, the transmit box is emptied and the four counters go to zero. After
    ''' that, function keys map to macro pages and Escape returns to receive.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Handle function keys.
        Dim key As Integer = CType(keyData, Integer)

        'reset message flood prevention
        If AnimationTimer.Tag IsNot Nothing Then
            AnimationTimer.Enabled = False
            AnimationTimer.Tag = Nothing
            OutputBox.Clear()
            'reset counters
            ActiveCount = 0
            PendingCount = 0
            RetryCount = 0
            ErrorCount = 0
        End If

        ' Shift+F1 to Shift+F12 send pages 12 to 23; Shift+F3 gives 2 and then SendPage(14). Both
        ' ranges compare the whole key value, modifiers included, so Ctrl or Alt with an F-key
        ' matches neither range.
        If key >= Keys.Shift + Keys.F1 AndAlso key <= Keys.Shift + Keys.F12 Then 'shifted function keys
            key -= CInt(Keys.Shift + Keys.F1) ' Zero-base the index.
            SendPage(key + 12)
            Return True ' We processed the key; don't pass it on.

        ElseIf key >= Keys.F1 AndAlso key <= Keys.F12 Then        ' Function keys F1 - F12
            Dim ind As Integer = 0
            If AutoSaveCheck.Checked Then
                ind = 12
            End If
            key -= CInt(Keys.F1) ' Zero-base the index.
            SendPage(key + ind)
            Return True ' We processed the key; don't pass it on.
        ElseIf key = Keys.Escape Then ' escape key
            If IsDragging And StatusFrameLabel.Text.Contains("RTTY") And IsLoaded = False Then
                If FskPort.IsKeyed() Then
                    If FskPort.HasPendingByte() Then
                        FskPort.ReleaseKey()
                    Else
                        FskPort.SetKeyed(False)
                        IsRunning = True
                    End If
                    CatControl.PttOff()
                    StatusLabelTwo.BackColor = Color.LimeGreen
                    StatusLabelTwo.Text = "RX"
                    NewToolButton.Text = "Tune"
                    OpenToolButton.Text = "TX"
                End If
            End If

            If ActiveRadio.bTX Then
                ForceReceive()
            End If
            Return True ' We processed the key; don't pass it on.
        End If

        ' Pass other keys to the base class.
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Sub ExitApplication(ByVal sender As Object, ByVal e As System.EventArgs)
        ActiveRadio.bActive = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' After the operator dialog closes, a fresh QRZ.com login is tried if lookup is enabled. A
    ''' missing username or password shows a warning and skips the login.
    ''' </summary>
    Private Sub ShowQrzLogin(ByVal sender As Object, ByVal e As System.EventArgs)
        OperatorInfoDialog.ShowDialog()
        If AutoLookupMenuItem.Checked Then
            Dim pref As New OperatorInfo
            If pref.GetQrzUsername() = "" Or pref.GetQrzPassword() = "" Then
                MessageBox.Show("Please enter the QRZ.com credentials on the Operator Information screen.", "Invalid Login Credentials", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Qrz.SetUsername(pref.GetQrzUsername())
            Qrz.SetPassword(pref.GetQrzPassword())

            If Qrz.Login() Then
                StatusLabel.Text = "QRZ XML login success!"
            Else
                StatusLabel.Text = "QRZ XML login failed!"

            End If
        End If
    End Sub

    ''' <summary>
    ''' These two dialog handlers return focus to the transmit box after their dialog closes.
    ''' </summary>
    Private Sub ShowSettingsDialog(ByVal sender As Object, ByVal e As System.EventArgs)
        AdifExportForm.GetInstance().ShowDialog()
        Me.OutputBox.Focus()
    End Sub

    Private Sub ShowConfigDialog(ByVal sender As Object, ByVal e As System.EventArgs)
        AboutForm.GetInstance().ShowDialog()
        Me.OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Without the multi-channel display, AFC toggles using the same above-50 width test as
    ''' SaveStateOnClose. With that display on, AFC is always forced on. The menu item, toolbar
    ''' button and status label are kept in step with the width.
    ''' </summary>
    Private Sub ToggleAfc(ByVal sender As Object, ByVal e As System.EventArgs) 'AFC
        If Not AutoFrequencyButton.Checked Then
            If ActiveRadio.wAFCWidth <= 50 Then
                ActiveRadio.wAFCWidth = 200
                ActiveRadio.wAFCLevel = 3
                StatusVolumeLabel.Text = "AFC: On"
                LanguageMenuItem.Checked = True
                SaveToolButton.Checked = True
            Else
                ActiveRadio.wAFCWidth = 0
                StatusVolumeLabel.Text = "AFC: Off"
                LanguageMenuItem.Checked = False
                SaveToolButton.Checked = False
            End If

        Else
            ActiveRadio.wAFCWidth = 200
            ActiveRadio.wAFCLevel = 3
            StatusVolumeLabel.Text = "AFC: On"
            LanguageMenuItem.Checked = True
            SaveToolButton.Checked = True
        End If


        Me.OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Returns the channel 0 signal-to-noise value as plain text.
    ''' </summary>
    Private Function GetSignalNoiseText() As String
        Return ActiveRadio.get_wSN(0).ToString
    End Function

    ''' <summary>
    ''' The enabled state of RefreshTimer serves as the on/off flag for the S/N readout. Turning it
    ''' on shows the current value at once. ToggleSnReadout below runs the same steps.
    ''' </summary>
    Private Sub ToggleSnIndicator(ByVal sender As Object, ByVal e As System.EventArgs)

        If Not RefreshTimer.Enabled Then
            RefreshTimer.Enabled = True
            StatusPathLabel.Text = "S/N: " & ActiveRadio.get_wSN(0).ToString & " dB"
            FontMenuItem.Checked = True
            PrintToolButton.Checked = True
        Else
            RefreshTimer.Enabled = False
            StatusPathLabel.Text = "S/N: Off"
            FontMenuItem.Checked = False
            PrintToolButton.Checked = False
        End If


        Me.OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' The wide filter is built from the channel 0 center ±600 Hz; for example, a 1500 Hz center
    ''' gives 900 to 2100 Hz, which is 1200 Hz wide. The edges are kept in LastIndex and DelayMs.
    ''' Clicking a filter that is already checked clears it instead.
    ''' </summary>
    Private Sub ToggleWideFilter(ByVal sender As Object, ByVal e As System.EventArgs) 'wide filter
        If Not LayoutMenuItem.Checked Then
            LastIndex = ActiveRadio.get_wRxCenter(0) - 600
            DelayMs = ActiveRadio.get_wRxCenter(0) + 600
            ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
            UncheckFilterOptions()
            LayoutMenuItem.Checked = True
            BoldToolButton.Checked = True
            StatusFilterLabel.Text = "Filter: 1200 Hz"
        Else
            ClearFilter()
        End If


        Me.OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' The medium filter spans the center ±250 Hz; for example, a 1000 Hz center gives 750 to 1250
    ''' Hz, 500 Hz wide.
    ''' </summary>
    Private Sub ToggleMediumFilter(ByVal sender As Object, ByVal e As System.EventArgs) 'medium filter
        If Not WindowMenuItem.Checked Then

            LastIndex = ActiveRadio.get_wRxCenter(0) - 250
            DelayMs = ActiveRadio.get_wRxCenter(0) + 250
            ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
            UncheckFilterOptions()
            WindowMenuItem.Checked = True
            ItalicToolButton.Checked = True
            StatusFilterLabel.Text = "Filter: 500 Hz"
        Else
            ClearFilter()
        End If

        Me.OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' The narrow filter spans the center ±125 Hz, 250 Hz wide.
    ''' </summary>
    Private Sub ToggleNarrowFilter(ByVal sender As Object, ByVal e As System.EventArgs) 'narrow filter
        If Not AboutMenuItem.Checked Then

            LastIndex = ActiveRadio.get_wRxCenter(0) - 125
            DelayMs = ActiveRadio.get_wRxCenter(0) + 125
            ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
            UncheckFilterOptions()
            AboutMenuItem.Checked = True
            UnderlineToolButton.Checked = True
            StatusFilterLabel.Text = "Filter: 250 Hz"
        Else
            ClearFilter()
        End If
        Me.OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' The ultra-narrow filter spans the center ±50 Hz; for example, 1000 Hz gives 950 to 1050 Hz.
    ''' </summary>
    Private Sub ToggleUltraNarrowFilter(ByVal sender As Object, ByVal e As System.EventArgs) 'ultra narrow filter
        If Not HelpTopicItem.Checked Then

            LastIndex = ActiveRadio.get_wRxCenter(0) - 50
            DelayMs = ActiveRadio.get_wRxCenter(0) + 50
            ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
            UncheckFilterOptions()
            HelpTopicItem.Checked = True
            AlignLeftToolButton.Checked = True
            StatusFilterLabel.Text = "Filter: 100 Hz"
        Else
            ClearFilter()

        End If
        Me.OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Cancel leaves the colour unchanged. OK applies it to the receive window and saves it right
    ''' away, instead of waiting for SaveStateOnClose.
    ''' </summary>
    Private Sub ChooseTextColor(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim setting As New PreferencesStore

        If ColorPicker.ShowDialog() <> DialogResult.OK Then Exit Sub

        LogBox.ForeColor = ColorPicker.Color

        setting.SetRxWindowTextColor(ColorPicker.Color)

        setting.SavePreferences()

    End Sub

    ''' <summary>
    ''' Only flips the check state; SaveStateOnClose writes it out as the show-log-on-search option.
    ''' </summary>
    Private Sub ToggleVuMeterVisible(ByVal sender As Object, ByVal e As System.EventArgs)
        ReportMenuItem.Checked = Not ReportMenuItem.Checked
    End Sub

    ''' <summary>
    ''' After the band dialog closes, the band plan is reloaded. When no rig COM port is set
    ''' ("None"), the frequency selection is reapplied locally.
    ''' </summary>
    Private Sub ShowMacroSettings(ByVal sender As Object, ByVal e As System.EventArgs)
        BandPlanDialog.ShowDialog()
        BandPlan.Reload()

        Dim ritmodel As New RigSettings
        If ritmodel.GetComPort = "None" Then
            ApplyFrequencySelection()
        End If
    End Sub

    ''' <summary>
    ''' The offset is read back from AppSettings after the dialog closes, whatever button closed it.
    ''' </summary>
    Private Sub ShowTxOffsetDialog(ByVal sender As Object, ByVal e As System.EventArgs)
        TxOffsetDialog.ShowDialog()

        Dim offsetset As New AppSettings
        ActiveRadio.dblTxOffset = offsetset.GetTxOffset
    End Sub

    ''' <summary>
    ''' This and the port, PTT and audio handlers below reapply their subsystem after the dialog
    ''' closes, whether or not anything changed.
    ''' </summary>
    Private Sub ShowRigControl(ByVal sender As Object, ByVal e As System.EventArgs)
        RigControlDialog.ShowDialog()
        InitRadioControl()
    End Sub

    Private Sub ShowSerialPortSetup(ByVal sender As Object, ByVal e As System.EventArgs)
        SerialPttDialog.ShowDialog()
        ApplyPttSettings()
    End Sub

    Private Sub ShowFskPortSettings(ByVal sender As Object, ByVal e As System.EventArgs)
        FskPortDialog.ShowDialog()
        ApplyPortSettings()
    End Sub

    Private Sub ShowSampleFrequency(ByVal sender As Object, ByVal e As System.EventArgs)
        SampleFrequencyDialog.ShowDialog()
    End Sub

    Private Sub ShowAudioSetup(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim audioSetup As New AudioSetupForm(AudioDevices)
        audioSetup.ShowDialog()
        LoadSoundSettings()
    End Sub

    Private Sub ShowAdifImport(ByVal sender As Object, ByVal e As System.EventArgs)
        AdifImportForm.GetInstance().ShowDialog()
    End Sub

    Private Sub ShowPrefixImport(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A new import form is created on each open.
        PrefixImportDialog = New PrefixImportForm
        PrefixImportDialog.ShowDialog()
    End Sub

    Private Sub ShowSearchText(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim searchText As New SearchTextForm
        searchText.ShowDialog()
    End Sub

    ''' <summary>
    ''' Tests each character separately against the hex pattern. "1aF9" gives True and "12G4" gives
    ''' False. An empty string gives True because the loop never runs, and the length is not
    ''' checked.
    ''' </summary>
    Private Function IsHexString(ByVal text As String) As Boolean
        Dim result As Boolean = True
        Dim hexPattern As New System.Text.RegularExpressions.Regex( _
                   "[abcdefABCDEF\d]+", _
                   System.Text.RegularExpressions.RegexOptions.Compiled)
        For Each c As Char In text
            If Not hexPattern.IsMatch(c.ToString) Then
                result = False
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' These four helpers read consecutive two-character hex pairs at offsets 0, 2, 4 and 6;
    ''' "0A1B2C3D" gives 10, 27, 44 and 61. Text shorter than the pair being read throws
    ''' ArgumentOutOfRangeException, and non-hex characters throw FormatException.
    ''' </summary>
    Private Function ParseFirstHexByte(ByVal text As String) As Integer
        Return Integer.Parse(text.Substring(0, 2), NumberStyles.HexNumber)
    End Function

    Private Function ParseSecondHexByte(ByVal text As String) As Integer
        Return Integer.Parse(text.Substring(2, 2), NumberStyles.HexNumber)
    End Function

    Private Function ParseThirdHexByte(ByVal text As String) As Integer
        Return Integer.Parse(text.Substring(4, 2), NumberStyles.HexNumber)
    End Function

    Private Function ParseFourthHexByte(ByVal text As String) As Integer
        Return Integer.Parse(text.Substring(6, 2), NumberStyles.HexNumber)
    End Function

    ''' <summary>
    ''' The RTTY path is chosen by searching the mode status label for "RTTY", so
    ''' ModeSelectionChanged's label wording controls it. On that path, FSK transmit runs on
    ''' LoadWorker. If the worker is already busy, nothing starts and the controls just show the
    ''' current IsRunning state. Every other mode sends a tuning tone, and the LPT output follows it
    ''' only when IsDirty is set.
    ''' </summary>
    Private Sub ToggleTransmit(ByVal sender As Object, ByVal e As System.EventArgs)
        'if in RTTY mode, toggle, else, engage carrier
        If IsDragging And StatusFrameLabel.Text.Contains("RTTY") And IsLoaded = False Then
            If FskPort.IsKeyed() Then 'currently transmitting
                FskPort.SetKeyed(False)
                IsRunning = True
                CatControl.PttOff()
            Else
                If LoadWorker.IsBusy = False Then
                    IsCancelled = False
                    LoadWorker.RunWorkerAsync()
                    IsRunning = False
                    CatControl.PttOn()
                End If
            End If
            If IsRunning Then 'currently receiving
                StatusLabelTwo.BackColor = Color.LimeGreen
                StatusLabelTwo.Text = "RX"
                NewToolButton.Text = "Tune"
                OpenToolButton.Text = "TX"
            Else
                StatusLabelTwo.BackColor = Color.Red
                StatusLabelTwo.Text = "TX"
                NewToolButton.Text = "Stop"
                OpenToolButton.Text = "RX"
            End If
        Else 'not in RTTY mode
            If Not ActiveRadio.bTX Then
                If IsDirty Then
                    LptPort.SetOutputState(True)
                End If
                ActiveRadio.SendTone()
                'turn light red
                StatusLabelTwo.BackColor = Color.Red
                StatusLabelTwo.Text = "TX"
                NewToolButton.Text = "Stop"
                NewToolButton.ForeColor = Color.Red
            Else 'was transmitting
                If IsDirty Then
                    LptPort.SetOutputState(False)
                End If
                ActiveRadio.SetTX(0)
                'turn light green

                StatusLabelTwo.BackColor = Color.LimeGreen
                StatusLabelTwo.Text = "RX"
                NewToolButton.Text = "Tune"
                NewToolButton.ForeColor = Color.Black
                OpenToolButton.Text = "TX"
                OpenToolButton.ForeColor = Color.Red
            End If
        End If
        ' Whichever path ran, this character is appended to the transmit box and focus returns
        ' there.
        OutputBox.AppendText("¥")
        OutputBox.Focus()
    End Sub

    Private Sub ToggleSnReadout(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not RefreshTimer.Enabled Then 'turn it on
            RefreshTimer.Enabled = True
            StatusPathLabel.Text = "S/N: " & ActiveRadio.get_wSN(0).ToString & " dB"
            FontMenuItem.Checked = True
            PrintToolButton.Checked = True
        Else 'turn it off
            RefreshTimer.Enabled = False
            StatusPathLabel.Text = "S/N: Off"
            FontMenuItem.Checked = False
            PrintToolButton.Checked = False
        End If
        Me.OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Forces AFC on with the same width and level as ToggleAfc, and updates the menu item, button
    ''' and label to match.
    ''' </summary>
    Private Sub ResetAfcOn()


        ActiveRadio.wAFCWidth = 200
        ActiveRadio.wAFCLevel = 3
        StatusVolumeLabel.Text = "AFC: On"
        LanguageMenuItem.Checked = True
        SaveToolButton.Checked = True


    End Sub

    ''' <summary>
    ''' Makes AFC follow the multi-channel display button: off with width 0 when it is unchecked,
    ''' and on with 200 and level 3 when it is checked.
    ''' </summary>
    Private Sub ApplyAfcState()
        If Not AutoFrequencyButton.Checked Then
            ActiveRadio.wAFCWidth = 0
            StatusVolumeLabel.Text = "AFC: Off"
            LanguageMenuItem.Checked = False
            SaveToolButton.Checked = False
        Else
            ActiveRadio.wAFCWidth = 200
            ActiveRadio.wAFCLevel = 3
            StatusVolumeLabel.Text = "AFC: On"
            LanguageMenuItem.Checked = True
            SaveToolButton.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the mode after the given one and returns its letter: "B" (both) goes to "W" (waterfall
    ''' only), "W" to "S" (spectrum only), and "S" back to "B". The pane left alone is stretched to
    ''' the container height. Any other input shows both panes and returns "B".
    ''' </summary>
    Private Function CycleLayoutMode(ByVal mode As String) As String

        Select Case mode
            Case "B"
                'stop spectrum
                ThumbnailView.Panel1Collapsed = False
                WaterfallView.Height = ThumbnailView.Height
                WaterfallView.Visible = True
                ThumbnailView.Panel2Collapsed = True
                SpectrumView.Visible = False
                Return "W"

            Case "W"
                'stop waterfall
                ThumbnailView.Panel1Collapsed = True
                WaterfallView.Visible = False
                ThumbnailView.Panel2Collapsed = False
                SpectrumView.Height = ThumbnailView.Height
                SpectrumView.Visible = True
                Return "S"


            Case "S"
                'show both
                ThumbnailView.Panel1Collapsed = False
                WaterfallView.Visible = True
                ThumbnailView.Panel2Collapsed = False
                SpectrumView.Visible = True
                Return "B"

        End Select

        'SPLIT CONTAINER
        'PANEL1 = waterfall
        'panel2 = spectrum

        ThumbnailView.Panel1Collapsed = False
        WaterfallView.Visible = True

        ThumbnailView.Panel2Collapsed = False
        SpectrumView.Visible = True

        Return "B"
    End Function

    Private Sub OnLayoutCycleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The Tag moves to the next mode on each click. Checked is reset so the button acts as a
        ' push button, not a toggle.
        PreviewToolButton.Tag = CycleLayoutMode(PreviewToolButton.Tag.ToString)
        PreviewToolButton.Checked = False

        Me.OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Acts only when the sender is a ToolStripComboBox. Any transmission is stopped first, then
    ''' the item text is matched case-insensitively. RTTY normal maps to "rtty-L" and inverted to
    ''' "rtty-U", which is the reverse of the -U/-L pairing used for QPSK and MFSK. Unmatched text
    ''' falls back to bpsk.
    ''' </summary>
    Private Sub ModeSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf (sender) Is System.Windows.Forms.ToolStripComboBox Then
            If Not IsRunning Then
                StopTransmit()
            End If
            Dim sendr As ToolStripComboBox = _
                TryCast(sender, ToolStripComboBox)
            Dim sod As String = sendr.SelectedItem.ToString


            Dim stm As String = sod.ToLower
            Dim ctm As String
            Select Case stm
                Case "psk"
                    ActiveRadio.set_strMode(0, "bpsk")
                    ModeComboBox.SelectedIndex = 0
                    StatusFrameLabel.Text = "Mode: PSK"
                Case "qpsk normal"
                    ActiveRadio.set_strMode(0, "qpsk-U")
                    ModeComboBox.SelectedIndex = 1
                    StatusFrameLabel.Text = "Mode: QPSK"
                Case "qpsk inverted"
                    ActiveRadio.set_strMode(0, "qpsk-L")
                    ModeComboBox.SelectedIndex = 2
                    StatusFrameLabel.Text = "Mode: I-QPSK"
                Case "mfsk normal"
                    ActiveRadio.set_strMode(0, "mfsk-U")
                    ModeComboBox.SelectedIndex = 3
                    StatusFrameLabel.Text = "Mode: MFSK"
                Case "mfsk inverted"
                    ActiveRadio.set_strMode(0, "mfsk-L")
                    ModeComboBox.SelectedIndex = 4
                    StatusFrameLabel.Text = "Mode: I-MFSK"
                Case "rtty normal"
                    ActiveRadio.set_strMode(0, "rtty-L")
                    ModeComboBox.SelectedIndex = 5
                    StatusFrameLabel.Text = "Mode: RTTY"
                Case "rtty inverted"
                    ActiveRadio.set_strMode(0, "rtty-U")
                    ModeComboBox.SelectedIndex = 6
                    StatusFrameLabel.Text = "Mode: I-RTTY"

                Case Else
                    ActiveRadio.set_strMode(0, "bpsk")
                    ModeComboBox.SelectedIndex = 0
            End Select
            ' The speed list is chosen from the mode read back from ActiveRadio, not from the item
            ' text.
            ctm = ActiveRadio.get_strMode(0)

            'set speeds based on mode
            Select Case ctm
                ' Each mode family gets its speed choices and a default, and the rounded speed is
                ' appended to the label; for example, "Mode: RTTY" becomes "Mode: RTTY45" with the
                ' speed set to 45.45. PSK defaults to 31.25 (shown as 31), and MFSK to 15.625
                ' (shown as 16, list index 3).
                Case "bpsk", "qpsk-L", "qpsk-U"
                    FontCombo.Items.Clear()
                    FontCombo.Items.Add(31)
                    FontCombo.Items.Add(63)
                    FontCombo.Items.Add(125)
                    FontCombo.Items.Add(250)
                    StatusFrameLabel.Text &= "31"
                    ActiveRadio.set_dblSpeed(0, 31.25)
                    FontCombo.SelectedIndex = 0
                Case "mfsk-L", "mfsk-U"
                    FontCombo.Items.Clear()
                    FontCombo.Items.Add(4)
                    FontCombo.Items.Add(8)
                    FontCombo.Items.Add(11)
                    FontCombo.Items.Add(16)
                    FontCombo.Items.Add(22)
                    FontCombo.Items.Add(31)
                    FontCombo.Items.Add(32)
                    FontCombo.Items.Add(64)
                    StatusFrameLabel.Text &= "16"
                    ActiveRadio.set_dblSpeed(0, 15.625)
                    FontCombo.SelectedIndex = 3
                Case "rtty-L", "rtty-U"
                    FontCombo.Items.Clear()
                    FontCombo.Items.Add(45)
                    FontCombo.Items.Add(75)
                    FontCombo.Items.Add(100)
                    StatusFrameLabel.Text &= "45"
                    ActiveRadio.set_dblSpeed(0, 45.45)
                    FontCombo.SelectedIndex = 0
                Case Else
                    FontCombo.Items.Clear()
                    FontCombo.Items.Add(31)
                    StatusFrameLabel.Text &= "31"
                    ActiveRadio.set_dblSpeed(0, 31.25)
                    FontCombo.SelectedIndex = 0
            End Select

            ' PTT and port settings are reapplied after every mode change, along with the panel
            ' refresh.
            ApplyPttSettings()
            ApplyPortSettings()
            RefreshIfPanelVisible()

            Me.OutputBox.Focus()
        End If

    End Sub

End Class
