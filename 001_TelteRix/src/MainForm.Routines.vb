' Routines that copy saved settings into the radio engine (ActiveRadio), the waterfall and
' spectrum views and the form's controls, and that open the CAT, FSK and parallel ports. They also
' write a finished contact to the log repository and to an .adi file. Several methods share state
' through the form. IsDragging, together with "RTTY" in StatusFrameLabel's text, decides whether
' the FSK port keys the transmitter and whether the PTT port is set to "None". ApplyPortSettings
' takes its baud rate from the FontCombo items that ApplyRadioState fills, so ApplyRadioState must
' run first or the baud falls back to 45.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Deployment.Application

Partial Public NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Routines"
    ''' <summary>
    ''' Copies the saved receive settings into ActiveRadio, the status labels, the mode and speed
    ''' combos, the AFC and S/N toggles, the waterfall and spectrum views, the filter and the FFT
    ''' type.
    ''' </summary>
    Private Sub ApplyRadioState()
        Dim objRXDialog As New AppSettings
        ActiveRadio.wRxCarrier(0) = objRXDialog.GetFrequency()
        Me.StatusFrequencyLabel.Text = "Freq: " + objRXDialog.GetFrequency().ToString + " Hz"
        ' The combo's change handler is detached while SelectedIndex is set from code, so
        ' ModeSelectionChanged does not fire, and it is reattached afterwards. The "-L"/"-U"
        ' variants map to separate combo entries, and any unknown mode falls back to entry 0.
        RemoveHandler ModeComboBox.SelectedIndexChanged, AddressOf Me.ModeSelectionChanged
        ActiveRadio.strMode(0) = objRXDialog.GetMode()
        Select Case objRXDialog.GetMode()
            Case "bpsk"
                ModeComboBox.SelectedIndex = 0
                StatusFrameLabel.Text = "Mode: PSK"
            Case "qpsk-L"
                ModeComboBox.SelectedIndex = 2
                StatusFrameLabel.Text = "Mode: I-QPSK"
            Case "qpsk-U"
                ModeComboBox.SelectedIndex = 1
                StatusFrameLabel.Text = "Mode: QPSK"
            Case "mfsk-L"
                ModeComboBox.SelectedIndex = 4
                StatusFrameLabel.Text = "Mode: I-MFSK"
            Case "mfsk-U"
                ModeComboBox.SelectedIndex = 3
                StatusFrameLabel.Text = "Mode: MFSK"
            Case "rtty-L"
                ModeComboBox.SelectedIndex = 5
                StatusFrameLabel.Text = "Mode: RTTY"
            Case "rtty-U"
                ModeComboBox.SelectedIndex = 6
                StatusFrameLabel.Text = "Mode: I-RTTY"
            Case Else
                ModeComboBox.SelectedIndex = 0
                StatusFrameLabel.Text = "Mode: PSK"
        End Select
        AddHandler ModeComboBox.SelectedIndexChanged, AddressOf Me.ModeSelectionChanged

        ' The same detach/reattach pattern keeps OnSpeedComboChanged from firing while the speed
        ' list is rebuilt. The speed is parsed with the invariant culture, so "31.25" reads the
        ' same in every locale. A value that is not a number throws FormatException.
        RemoveHandler FontCombo.SelectedIndexChanged, AddressOf Me.OnSpeedComboChanged
        Dim dblTemp As Double = Double.Parse(objRXDialog.GetSpeed(), CultureInfo.InvariantCulture)
        ActiveRadio.dblSpeed(0) = dblTemp
        FontCombo.Items.Clear()
        Select Case objRXDialog.GetMode()
            ' Each range test picks the first bucket whose bound exceeds the speed, and appends
            ' the bucket's label to "Mode: ...". For example, 62.5 fails "< 32", passes "< 64",
            ' selects index 1 and gives "Mode: PSK63". A speed at or above the last bound selects
            ' nothing and appends no suffix.
            Case "bpsk", "qpsk-L", "qpsk-U"
                FontCombo.Items.Add(CInt(31))
                FontCombo.Items.Add(CInt(63))
                FontCombo.Items.Add(CInt(125))
                FontCombo.Items.Add(CInt(250))
                If (dblTemp < 32) Then
                    StatusFrameLabel.Text += "31"
                    FontCombo.SelectedIndex = 0
                ElseIf (dblTemp < 64) Then
                    StatusFrameLabel.Text += "63"
                    FontCombo.SelectedIndex = 1
                ElseIf (dblTemp < 126) Then
                    StatusFrameLabel.Text += "125"
                    FontCombo.SelectedIndex = 2
                ElseIf (dblTemp < 251) Then
                    StatusFrameLabel.Text += "250"
                    FontCombo.SelectedIndex = 3
                End If
            ' Same bucketing for MFSK. For example, 31.25 is below 31.3 and so becomes 31 (index
            ' 5), while 32 falls into the "< 33" bucket (index 6).
            Case "mfsk-L", "mfsk-U"
                FontCombo.Items.Add(CInt(4))
                FontCombo.Items.Add(CInt(8))
                FontCombo.Items.Add(CInt(11))
                FontCombo.Items.Add(CInt(16))
                FontCombo.Items.Add(CInt(22))
                FontCombo.Items.Add(CInt(31))
                FontCombo.Items.Add(CInt(32))
                FontCombo.Items.Add(CInt(64))
                If (dblTemp < 4) Then
                    StatusFrameLabel.Text += "4"
                    FontCombo.SelectedIndex = 0
                ElseIf (dblTemp < 8) Then
                    StatusFrameLabel.Text += "8"
                    FontCombo.SelectedIndex = 1
                ElseIf (dblTemp < 11) Then
                    StatusFrameLabel.Text += "11"
                    FontCombo.SelectedIndex = 2
                ElseIf (dblTemp < 16) Then
                    StatusFrameLabel.Text += "16"
                    FontCombo.SelectedIndex = 3
                ElseIf (dblTemp < 22) Then
                    StatusFrameLabel.Text += "22"
                    FontCombo.SelectedIndex = 4
                ElseIf (dblTemp < 31.3) Then
                    StatusFrameLabel.Text += "31"
                    FontCombo.SelectedIndex = 5
                ElseIf (dblTemp < 33) Then
                    StatusFrameLabel.Text += "32"
                    FontCombo.SelectedIndex = 6
                ElseIf (dblTemp < 63) Then
                    StatusFrameLabel.Text += "64"
                    FontCombo.SelectedIndex = 7
                End If
            Case "rtty-L", "rtty-U"
                ' The items are added as boxed Integers through CInt, which is what lets
                ' ApplyPortSettings use DirectCast(..., Integer) on SelectedItem.
                FontCombo.Items.Add(CInt(45))
                FontCombo.Items.Add(CInt(75))
                FontCombo.Items.Add(CInt(100))
                If (dblTemp < 46) Then
                    StatusFrameLabel.Text += "45"
                    FontCombo.SelectedIndex = 0
                ElseIf (dblTemp < 76) Then
                    StatusFrameLabel.Text += "75"
                    FontCombo.SelectedIndex = 1
                ElseIf (dblTemp < 101) Then
                    StatusFrameLabel.Text += "100"
                    FontCombo.SelectedIndex = 2
                End If
            Case Else
                FontCombo.Items.Add(CInt(31))
                StatusFrameLabel.Text += "31"
                FontCombo.SelectedIndex = 0
        End Select
        AddHandler FontCombo.SelectedIndexChanged, AddressOf Me.OnSpeedComboChanged
        ActiveRadio.wDiddleRTTY = 0
        ' Convert.ToInt16(True) yields 1, not the -1 that CInt(True) would give.
        ActiveRadio.bUOS(0) = Convert.ToInt16(True)
        ActiveRadio.bPTTLock = False

        ' Set AFC
        If objRXDialog.GetAfcEnabled() = True Then
            ActiveRadio.wAFCWidth = 200
            ActiveRadio.wAFCLevel = 3
            StatusVolumeLabel.Text = "AFC: On"
            SaveToolButton.Checked = True
            LanguageMenuItem.Checked = True
        Else
            ActiveRadio.wAFCWidth = 0
            StatusVolumeLabel.Text = "AFC: Off"
            SaveToolButton.Checked = False
            LanguageMenuItem.Checked = False
        End If

        'Set S/N
        If objRXDialog.GetSignalNoiseMeter() = True Then
            ' The S/N readout is refreshed by RefreshTimer, so turning the meter off also stops
            ' the timer.
            Me.RefreshTimer.Enabled = True
            StatusPathLabel.Text = "S/N: " + ActiveRadio.wSN(0).ToString + " dB"
            PrintToolButton.Checked = True
            FontMenuItem.Checked = True
        Else
            Me.RefreshTimer.Enabled = False
            StatusPathLabel.Text = "S/N: Off"
            PrintToolButton.Checked = False
            FontMenuItem.Checked = False
        End If
        ActiveRadio.dblSampleFreq = objRXDialog.GetSampleFrequency()
        ActiveRadio.dblTxOffset = objRXDialog.GetTxOffset()

        ' Defaults
        ActiveRadio.bATC = True
        ActiveRadio.bAddStartCR = False
        ActiveRadio.bAddStopCR = False

        ' Reset scope params
        WaterfallView.bShowSync = False
        WaterfallView.wCursorFreq = 0
        WaterfallView.bWaterAGC = True
        ' In VB, * binds tighter than \, so this computes 40 \ (gain * 10). A gain of 2 gives 40 \
        ' 20 = 2 and a noise band of 2 to 27, a gain of 4 gives 1, and any gain above 4 gives 0. A
        ' gain of zero raises DivideByZeroException.
        Dim intTemp As Integer = 40 \ objRXDialog.GetWaterfallGain() * 10
        WaterfallView.wWaterNoiseL = intTemp
        WaterfallView.wWaterNoiseH = intTemp + 25
        BrightnessTrack.Value = objRXDialog.GetWaterfallGain()
        ' The level thresholds rise from 1 to 240. Color slots 1 and 6 to 11 come from the
        ' settings, while slots 0 and 2 to 5 are fixed just below as black, white, yellow, green
        ' and red.
        WaterfallView.wWaterLevel(0) = 1
        WaterfallView.wWaterLevel(1) = 60
        WaterfallView.wWaterLevel(2) = 120
        WaterfallView.wWaterLevel(3) = 180
        WaterfallView.wWaterLevel(4) = 200
        WaterfallView.wWaterLevel(5) = 220
        WaterfallView.wWaterLevel(6) = 240
        WaterfallView.ColorWater(1) = objRXDialog.GetWfLevel1Color()
        WaterfallView.ColorWater(6) = objRXDialog.GetWfLevel2Color()
        WaterfallView.ColorWater(7) = objRXDialog.GetWfLevel3Color()
        WaterfallView.ColorWater(8) = objRXDialog.GetWfLevel4Color()
        WaterfallView.ColorWater(9) = objRXDialog.GetWfLevel5Color()
        WaterfallView.ColorWater(10) = objRXDialog.GetWfLevel6Color()
        WaterfallView.ColorWater(11) = objRXDialog.GetWfLevel7Color()
        SpectrumView.ColorFFT(1) = objRXDialog.GetSpectrumColor()
        WaterfallView.ColorWater(0) = RGB(0, 0, 0)
        WaterfallView.ColorWater(2) = RGB(255, 255, 255)
        WaterfallView.ColorWater(3) = RGB(255, 255, 0)
        WaterfallView.ColorWater(4) = RGB(0, 255, 0)
        WaterfallView.ColorWater(5) = RGB(255, 0, 0)

        ' Set power level
        NoteInput.Text = objRXDialog.GetPowerLevel()

        ' Setup filter
        Select Case objRXDialog.GetFilterName()
            Case "none" ' None
                ClearFilter()
            Case "wide" ' 1200Hz
                LastIndex = ActiveRadio.wRxCenter(0) - 600
                DelayMs = ActiveRadio.wRxCenter(0) + 600
                ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
                UncheckFilterOptions()
                LayoutMenuItem.Checked = True
                BoldToolButton.Checked = True
                StatusFilterLabel.Text = "Filter: 1200 Hz"
            Case "medium" ' 500Hz
                If ItalicToolButton.Checked Then
                    ClearFilter()
                Else
                    LastIndex = ActiveRadio.wRxCenter(0) - 250
                    DelayMs = ActiveRadio.wRxCenter(0) + 250
                    ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
                    UncheckFilterOptions()
                    WindowMenuItem.Checked = True
                    ItalicToolButton.Checked = True
                    StatusFilterLabel.Text = "Filter: 500 Hz"
                End If
            Case "narrow" ' 250Hz
                If UnderlineToolButton.Checked Then
                    ClearFilter()
                Else
                    LastIndex = ActiveRadio.wRxCenter(0) - 125
                    DelayMs = ActiveRadio.wRxCenter(0) + 125
                    ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
                    UncheckFilterOptions()
                    AboutMenuItem.Checked = True
                    UnderlineToolButton.Checked = True
                    StatusFilterLabel.Text = "Filter: 250 Hz"
                End If
            Case "ultranarrow" ' 100Hz
                If AlignLeftToolButton.Checked Then
                    ClearFilter()
                Else
                    LastIndex = ActiveRadio.wRxCenter(0) - 50
                    DelayMs = ActiveRadio.wRxCenter(0) + 50
                    ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
                    UncheckFilterOptions()
                    HelpTopicItem.Checked = True
                    AlignLeftToolButton.Checked = True
                    StatusFilterLabel.Text = "Filter: 100 Hz"
                End If
        End Select

        ActiveRadio.wFFTType = 1
        WaterfallView.bWaterAGC = True
        ActiveRadio.bATC = True
        ActiveRadio.bPlayBack = True
        ActiveRadio.bNET = True

        LockTxButton.Checked = False
        WaterfallView.wType = 1
        SpectrumView.wType = 0
        SpectrumView.wCursorFreq = 0
        SpectrumView.bShowSync = False
        SpectrumView.bWaterAGC = True
        ClearFftTypeChecks()
        ' The compare is lowercased, so "Blue" and "BLUE" match. "yellow" selects FFT type 0, and
        ' every other value, including "blue", selects type 1.
        Select Case objRXDialog.GetFftColor().ToLower
            Case "blue"
                PanMenuItem.Checked = True
                ActiveRadio.wFFTType = 1
            Case "yellow"
                RotateMenuItem.Checked = True
                ActiveRadio.wFFTType = 0
            Case Else
                PanMenuItem.Checked = True
                ActiveRadio.wFFTType = 1
        End Select
        ActiveRadio.wSQLevel(0) = objRXDialog.GetSquelchLevel()
        ActiveRadio.wModGain = 32767
    End Sub
    ''' <summary>
    ''' Reads the saved audio input and output devices and lines, builds a VolumeControl over them
    ''' and the new ConfigHost, and writes the four values back before saving. It then sets each
    ''' volume slider and the engine's sound device ID and channel, and marks the engine active.
    ''' </summary>
    Private Sub LoadSoundSettings()
        Dim ASO As New AudioSettings
        Me.AudioDevices = New ConfigHost
        Dim ASOresult As String
        Dim curASIO As String = ASO.GetInputDevice()
        Dim curCh As String = ASO.GetOutputDevice()
        Dim curBuf As String = ASO.GetInputLine()
        Dim curSID As String = ASO.GetOutputLine()

        Dim ASOdlg As New VolumeControl(curASIO, curCh, curBuf, curSID, Me.AudioDevices)
        ASO.SetInputDevice(curASIO)
        ASO.SetOutputDevice(curCh)
        ASO.SetInputLine(curBuf)
        ASO.SetOutputLine(curSID)

        ASO.Save()
        ' A line named "None" has no volume control, so its slider is zeroed and disabled.
        ' Otherwise the slider takes the value that SetRecordingVolume or SetPlaybackVolume
        ' returns for the saved volume.
        If ASO.GetInputLine() <> "None" Then
            TuningTrackBar.Enabled = True
            TuningTrackBar.Value = ASOdlg.SetRecordingVolume(ASO.GetInputVolume())
        Else
            TuningTrackBar.Value = 0
            TuningTrackBar.Enabled = False
        End If
        If ASO.GetOutputLine() <> "None" Then
            CarrierTrackBar.Enabled = True
            CarrierTrackBar.Value = ASOdlg.SetPlaybackVolume(ASO.GetOutputVolume())
        Else
            CarrierTrackBar.Value = 0
            CarrierTrackBar.Enabled = False
        End If
        ' The engine receives the recording and playback device indexes as one comma-joined
        ' string, recording first.
        ASOresult = ASOdlg.GetRecordingDeviceIndex + "," + ASOdlg.GetPlaybackDeviceIndex
        ActiveRadio.strSoundID = ASOresult
        ActiveRadio.wSoundCH = ASO.GetInputChannel()
        ActiveRadio.bActive = True
    End Sub
    ''' <summary>
    ''' Applies the serial PTT settings. When FSK keying is configured (IsDragging) and the mode is
    ''' RTTY, the PTT port is forced to "None", matching ApplyPortSettings, which keys through the
    ''' FSK port instead.
    ''' </summary>
    Private Sub ApplyPttSettings()
        If ((IsDragging) AndAlso (StatusFrameLabel.Text.Contains("RTTY"))) Then
            ActiveRadio.strPTTPort = "None"
        Else
            ' An open FSK port is unkeyed before it is disconnected, and CAT PTT is dropped as
            ' well, so the transmitter is not left keyed while the PTT route changes.
            If (FskPort.IsOpen()) Then
                FskPort.SetKeyed(False)
                FskPort.Disconnect()
                CatControl.PttOff()
            End If
            Dim objRXDialog As New ComportSettings
            ActiveRadio.bPTTLock = False
            ' Only names containing "com" or "none", or the /dev/tty names Mono lists as serial
            ' ports, are accepted. Any other saved name leaves the previous PTT port in place.
            If objRXDialog.GetComportName().ToLower.Contains("com") Or objRXDialog.GetComportName().ToLower.Contains("none") Or objRXDialog.GetComportName().StartsWith("/dev/tty") Then
                ActiveRadio.strPTTPort = objRXDialog.GetComportName()
            End If
            ' bPTTLines holds one flag per line, 1 to use it for PTT and 0 not to: index 0 is RTS,
            ' 1 is DTR and 2 is TXD.
            If objRXDialog.GetRtsAsPtt() = True Then
                ActiveRadio.bPTTLines(0) = 1
            Else
                ActiveRadio.bPTTLines(0) = 0
            End If
            If objRXDialog.GetDtrAsPtt() = True Then
                ActiveRadio.bPTTLines(1) = 1
            Else
                ActiveRadio.bPTTLines(1) = 0
            End If
            If objRXDialog.GetTxdAsPtt() = True Then
                ActiveRadio.bPTTLines(2) = 1
            Else
                ActiveRadio.bPTTLines(2) = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets the radio-control display, then tries to load CAT settings and open the CAT port. On
    ''' success it starts frequency polling and enables the control buttons.
    ''' </summary>
    Private Sub InitRadioControl()
        BandComboBox.Enabled = True
        FrequencyTimer.Enabled = False
        FrequencyLabel.Text = "0.000.000.000"
        AdvancedLabelTwo.Text = "None"
        AdvancedLabelThree.Text = "None"
        GroupButtonOne.Enabled = False
        GroupButtonFour.Enabled = False
        GroupButtonThree.Enabled = False
        GroupButtonTwo.Enabled = False
        Dim CfgRadio As New RigSettings
        ' A link at 1200 baud or slower is held to a polling interval of at least 600 ms. For
        ' example, 1200 baud with 300 ms is raised to 600. Both settings must parse as integers,
        ' or Integer.Parse throws.
        If Integer.Parse(CfgRadio.GetBaudRate()) <= 1200 And Integer.Parse(CfgRadio.GetPollingInterval()) < 600 Then
            CfgRadio.SetPollingInterval("600")
        End If

        ' Failing to load the CAT settings only warns when a port other than "None" is configured,
        ' so a setup without CAT stays silent.
        If CatControl.LoadSettings() = False Then
            If CfgRadio.GetComPort() <> "None" Then
                MessageBox.Show("The CAT com port is unavailable for radio control at this time.", _
             "Initializing Radio Control", _
             MessageBoxButtons.OK, _
             MessageBoxIcon.Exclamation)
                FrequencyTimer.Enabled = False
            End If
        Else
            ' The port is closed after a failed open, and the method returns early with polling
            ' off and the buttons still disabled.
            If CatControl.OpenPort() = False Then
                MessageBox.Show("Unable to start CAT! Perhaps the com port is used by a different application.", _
             "Initializing Radio Control", _
             MessageBoxButtons.OK, _
             MessageBoxIcon.Exclamation)
                FrequencyTimer.Enabled = False
                CatControl.ClosePort()
                Exit Sub
            Else
                FrequencyTimer.Interval = Integer.Parse(CfgRadio.GetPollingInterval())

                FrequencyTimer.Enabled = True
                GroupButtonOne.Enabled = True
                GroupButtonFour.Enabled = True
                GroupButtonThree.Enabled = True

                ' The second group button is enabled only for the five radio types listed here.
                If CfgRadio.GetRadioType() = "IC-756ProII" OrElse CfgRadio.GetRadioType() = "IC-756ProIII" OrElse CfgRadio.GetRadioType() = "IC-7800" _
                    OrElse CfgRadio.GetRadioType() = "IC-7700" OrElse CfgRadio.GetRadioType() = "IC-7600" Then
                    GroupButtonTwo.Enabled = True
                End If

                ' While polling runs, the band combo is locked. SaveQsoToLog then takes the
                ' frequency from FrequencyLabel rather than from the band plan.
                BandComboBox.Enabled = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Sets AFC from TabWidth with level 3 and disables the AFC save button. It then creates
    ''' sixteen callsign decoders, each bound to its own label.
    ''' </summary>
    Private Sub InitCatBindings()
        RefreshIfPanelVisible()
        ActiveRadio.wAFCWidth = TabWidth
        ActiveRadio.wAFCLevel = 3
        SaveToolButton.Enabled = False
        ClearDisplayFields()
        ChannelDecoder1 = New CwCallsignDecoder
        ChannelDecoder2 = New CwCallsignDecoder
        ChannelDecoder3 = New CwCallsignDecoder
        ChannelDecoder4 = New CwCallsignDecoder
        ChannelDecoder5 = New CwCallsignDecoder
        ChannelDecoder6 = New CwCallsignDecoder
        ChannelDecoder7 = New CwCallsignDecoder
        ChannelDecoder8 = New CwCallsignDecoder
        ChannelDecoder9 = New CwCallsignDecoder
        ChannelDecoder10 = New CwCallsignDecoder
        ChannelDecoder11 = New CwCallsignDecoder
        ChannelDecoder12 = New CwCallsignDecoder
        ChannelDecoder13 = New CwCallsignDecoder
        ChannelDecoder14 = New CwCallsignDecoder
        ChannelDecoder15 = New CwCallsignDecoder
        ChannelDecoder16 = New CwCallsignDecoder
        ChannelDecoder1.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(AddressOf SetLabelText1))
        ChannelDecoder2.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(AddressOf SetLabelText2))
        ' Decoders 3, 4, 10, 11, 13 and 14 use inline handlers. Each one passes the callsign to
        ' SendCallMessage and then shows it uppercased in its label.
        ChannelDecoder3.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(Sub(callsign As String)
                                                                                SendCallMessage(callsign)
                                                                                CallLabel.Text = callsign.ToUpper()
                                                                            End Sub))
        ChannelDecoder4.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(Sub(callsign As String)
                                                                                SendCallMessage(callsign)
                                                                                FieldLabel4.Text = callsign.ToUpper()
                                                                            End Sub))
        ChannelDecoder5.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(AddressOf SetLabelText3))
        ChannelDecoder6.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(AddressOf SetLabelText4))
        ChannelDecoder7.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(AddressOf SetLabelText5))
        ChannelDecoder8.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(AddressOf SetLabelText6))
        ChannelDecoder9.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(AddressOf SetLabelText7))
        ChannelDecoder10.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(Sub(callsign As String)
                                                                                 SendCallMessage(callsign)
                                                                                 ItemLabel12.Text = callsign.ToUpper()
                                                                             End Sub))
        ChannelDecoder11.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(Sub(callsign As String)
                                                                                 SendCallMessage(callsign)
                                                                                 ItemLabel14.Text = callsign.ToUpper()
                                                                             End Sub))
        ChannelDecoder12.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(AddressOf SetLabelText8))
        ChannelDecoder13.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(Sub(callsign As String)
                                                                                 SendCallMessage(callsign)
                                                                                 ElevationLabel.Text = callsign.ToUpper()
                                                                             End Sub))
        ChannelDecoder14.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(Sub(callsign As String)
                                                                                 SendCallMessage(callsign)
                                                                                 ItemLabel9.Text = callsign.ToUpper()
                                                                             End Sub))
        ChannelDecoder15.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(AddressOf SetLabelText9))
        ChannelDecoder16.AddCallsignHandler(New CwCallsignDecoder.CallsignHandler(AddressOf SetLabelText10))
    End Sub
    ''' <summary>
    ''' Reconfigures the FSK port from the saved FSK settings. Any open port is unkeyed and
    ''' disconnected first, so the new name, baud rate and line settings apply to a fresh
    ''' connection.
    ''' </summary>
    Private Sub ApplyPortSettings()
        If (FskPort.IsOpen()) Then
            FskPort.SetKeyed(False)
            FskPort.Disconnect()
            CatControl.PttOff()
        End If
        Dim objPortDialog As New FskPortSettings
        ' Any port name other than "none", in any case, turns FSK keying on. This flag also gates
        ' ApplyPttSettings and the RTTY character buffer below.
        IsDragging = objPortDialog.GetPortName().ToLower() <> "none"
        FskPort.SetPortName(objPortDialog.GetPortName())
        ' The baud rate follows the selected RTTY speed only when it is 45, 75 or 100. A missing
        ' selection or a non-RTTY speed such as 31 falls back to 45.
        If FontCombo.SelectedItem IsNot Nothing Then
            If DirectCast(FontCombo.SelectedItem, Integer) = 45 Or DirectCast(FontCombo.SelectedItem, Integer) = 75 Or DirectCast(FontCombo.SelectedItem, Integer) = 100 Then
                FskPort.SetBaudRate(DirectCast(FontCombo.SelectedItem, Integer))
            Else
                FskPort.SetBaudRate(45)
            End If
        Else
            FskPort.SetBaudRate(45)
        End If
        FskPort.SetDtrLine(objPortDialog.GetFskSignal())
        FskPort.SetRtsLine(objPortDialog.GetPttSignal())
        FskPort.SetInvertDtr(objPortDialog.GetInvertFsk())
        FskPort.SetInvertRts(objPortDialog.GetInvertPtt())
        FskPort.SetUsesNativeHandle(objPortDialog.GetSoftFsk())
        FskPort.SetUsesSerialPort(objPortDialog.GetTinyFsk())
        FskPort.SetPttLevel(objPortDialog.GetTinyFskPolarity())
        IsLoaded = objPortDialog.GetFskAvFeedback()
        ' The port connects only in RTTY mode with FSK configured, and the PTT port is set to
        ' "None" at the same time so that only the FSK port keys the transmitter.
        If IsDragging AndAlso StatusFrameLabel.Text.Contains("RTTY") Then
            ActiveRadio.strPTTPort = "None"
            FskPort.Connect()
        End If
    End Sub
    ''' <summary>
    ''' Hides the "saved" indicator and re-enables the save button. SaveQsoToLog does the reverse,
    ''' so a new save needs a callsign edit first.
    ''' </summary>
    Private Sub HideLogPanel()
        SearchLabel.Visible = False
        SearchButton.Enabled = True
    End Sub
    Private Sub OnCallsignChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If CallsignTextBox.Text <> "" Then
            HideLogPanel()
        End If
    End Sub
    ''' <summary>
    ''' Maps an engine mode and speed to a log mode name, using the same speed buckets as
    ''' ApplyRadioState. The match ignores case. For example, ("mfsk-U", 15.6) gives "MFSK16", every
    ''' RTTY speed gives "RTTY", and an unknown mode or an out-of-range speed returns the input mode
    ''' unchanged.
    ''' </summary>
    Private Function ResolveModeName(ByVal mode As String, ByVal speed As Double) As String
        Select Case mode.ToLower()
            Case "bpsk"
                If speed < 32 Then
                    mode = "PSK31"
                ElseIf speed < 64 Then
                    mode = "PSK63"
                ElseIf speed < 126 Then
                    mode = "PSK125"
                ElseIf speed < 251 Then
                    mode = "PSK250"
                End If
            Case "qpsk-l", "qpsk-u"
                If speed < 32 Then
                    mode = "QPSK31"
                ElseIf speed < 64 Then
                    mode = "QPSK63"
                ElseIf speed < 126 Then
                    mode = "QPSK125"
                ElseIf speed < 251 Then
                    mode = "QPSK250"
                End If
            Case "mfsk-l", "mfsk-u"
                If speed < 4 Then
                    mode = "MFSK4"
                ElseIf speed < 8 Then
                    mode = "MFSK8"
                ElseIf speed < 11 Then
                    mode = "MFSK11"
                ElseIf speed < 16 Then
                    mode = "MFSK16"
                ElseIf speed < 22 Then
                    mode = "MFSK22"
                ElseIf speed < 31.3 Then
                    mode = "MFSK31"
                ElseIf speed < 33 Then
                    mode = "MFSK32"
                ElseIf speed < 63 Then
                    mode = "MFSK64"
                End If
            Case "rtty-l", "rtty-u"
                If speed < 46 Then
                    mode = "RTTY"
                ElseIf speed < 76 Then
                    mode = "RTTY"
                ElseIf speed < 111 Then
                    mode = "RTTY"
                End If
        End Select
        Return mode
    End Function
    ''' <summary>
    ''' Returns the country for a callsign from its first two or three characters, or "" when the
    ''' prefix is malformed or PrefixFinder gives no third element.
    ''' </summary>
    Private Function LookupCountry(ByVal callsign As String) As String
        Dim twoCharPrefix As New Regex("[a-zA-Z0-9][a-zA-Z0-9/]")
        Dim threeCharPrefix As New Regex("[a-zA-Z0-9][a-zA-Z0-9][a-zA-Z0-9/]")
        Dim prefix As String = callsign.ToUpper()
        ' Only the first three uppercased characters are used. Callsigns of one character, or with
        ' a "/" in the first position, fail the regex tests and return "".
        If prefix.Length > 3 Then
            prefix = prefix.Substring(0, 3)
        End If
        Dim result As String() = Nothing
        ' VB's And binds tighter than Or, so this reads (length 2 and a 2-character match) or
        ' (length 3 and a 3-character match).
        If prefix.Length = 2 And twoCharPrefix.IsMatch(prefix) Or prefix.Length = 3 And threeCharPrefix.IsMatch(prefix) Then
            ' A portable marker inside the prefix is cut off. For example, "DL/X" becomes "DL/"
            ' and then "DL".
            If prefix.IndexOf("/") > 0 Then
                Dim parts As String()
                parts = prefix.Split("/"c)
                prefix = parts(0)
            End If
            result = PrefixFinder.FindPrefix(prefix)
        End If
        If result IsNot Nothing AndAlso (result(2) <> "" And Not (result(2) Is Nothing)) Then
            Return result(2)
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Records the contact in the log repository and appends the same contact to the .adi file
    ''' under local application data. It then advances the serial number if that option is on and
    ''' marks the form as saved.
    ''' </summary>
    Private Sub SaveQsoToLog()
        Dim utcNow As DateTime = DateTime.UtcNow
        Dim qsoDate As String = utcNow.ToString("yyyyMMdd")
        Dim qsoTime As String = utcNow.ToString("HHmmss")
        Dim mode As String = ActiveRadio.strMode(0)
        Dim speed As Double = ActiveRadio.dblSpeed(0)
        mode = ResolveModeName(mode, speed)
        Dim frequency As String = "0.000"
        Dim digits As String, bandFrequency As String
        If FrequencyTimer.Enabled AndAlso FrequencyLabel.Text <> "0.000.000.000" Then
            digits = FrequencyLabel.Text.Replace(".", "")
            frequency = digits.Substring(0, digits.Length - 6) & "." & digits.Substring(digits.Length - 6, 6)
        Else
            bandFrequency = BandPlan.GetFrequency(BandComboBox.SelectedIndex)
            frequency = bandFrequency.Substring(0, bandFrequency.Length - 6) & "." & bandFrequency.Substring(bandFrequency.Length - 6, 6)
        End If
        ' The country is cut to at most 50 characters before it is stored and written.
        Dim country As String = Strings.Left(LookupCountry(CallsignTextBox.Text), 50)
        LogBookForm.GetInstance().Repository.InsertQso(OperatorNameBox.Text, DepthInput.Text, mode, ReplaceInput.Text, BandComboBox.SelectedItem.ToString(), qsoDate, qsoTime, CallsignTextBox.Text, HeightInput.Text, WidthInput.Text, NoteInput.Text, frequency, StateBox.Text, TimeInput.Text, UrlInput.Text, PasswordInput.Text, LookupNameBox.Text, AddressBox.Text, CommentInput.Text, GridSquareBox.Text, DateInput.Text, KeywordInput.Text, country)
        Dim logPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TelteRix\TelteRix.adi"
        Dim writer As StreamWriter
        Dim fileLength As Long
        Dim version As String, adifMode As String, subMode As String
        Dim append As Boolean = True
        ' Opening the writer in append mode creates a missing file before FileInfo reads its
        ' length, which would otherwise throw for a file that does not exist. A length of 0 means
        ' a new file, so the header and <EOH> are written only once.
        writer = New StreamWriter(logPath, append)
        fileLength = New FileInfo(logPath).Length
        If fileLength = 0 Then
            version = ""
            ' Network-deployed installs report the deployment version, and other installs report
            ' the assembly version.
            If New Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase().IsNetworkDeployed Then
                version = "Version " & ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString()
            Else
                version = "Version " & Assembly.GetExecutingAssembly().GetName().Version.ToString()
            End If
            writer.Write("Log export from TelteRix " & version & " by N0CALL" & vbCrLf & "<EOH>" & vbCrLf)
        End If
        ' Each field is written as <NAME:length>value, where length is the value's character
        ' count. For example, a call of "K1ABC" becomes "<CALL:5>K1ABC".
        writer.Write(String.Concat("<BAND:", BandComboBox.SelectedItem.ToString().Length, ">", BandComboBox.SelectedItem.ToString(), " "))
        writer.Write(String.Concat("<CALL:", CallsignTextBox.Text.Length, ">", CallsignTextBox.Text, " "))
        writer.Write(String.Concat("<COUNTRY:", country.Length, ">", country, " "))
        writer.Write(String.Concat("<FREQ:", frequency.Length, ">", frequency, " "))
        adifMode = ""
        subMode = ""
        ' "PSK…" and "QPSK…" names are logged as mode PSK with the full name as submode, and
        ' "MFSK…" as MFSK. Anything else becomes RTTY with an empty submode.
        If mode.StartsWith("PSK") Then
            adifMode = "PSK"
            subMode = mode
        ElseIf mode.StartsWith("QPS") Then
            adifMode = "PSK"
            subMode = mode
        ElseIf mode.StartsWith("MFS") Then
            adifMode = "MFSK"
            subMode = mode
        Else
            adifMode = "RTTY"
            subMode = ""
        End If
        writer.Write(String.Concat("<MODE:", adifMode.Length, ">", adifMode, " "))
        writer.Write(String.Concat("<SUBMODE:", subMode.Length, ">", subMode, " "))
        writer.Write(String.Concat("<QSO_DATE:", qsoDate.Length, ">", qsoDate, " "))
        writer.Write(String.Concat("<RST_RCVD:", HeightInput.Text.Length, ">", HeightInput.Text, " "))
        writer.Write(String.Concat("<RST_SENT:", WidthInput.Text.Length, ">", WidthInput.Text, " "))
        writer.Write(String.Concat("<TIME_ON:", qsoTime.Length, ">", qsoTime, " "))
        writer.Write(String.Concat("<TX_PWR:", NoteInput.Text.Length, ">", NoteInput.Text, " "))
        writer.Write("<EOR>" & vbCrLf)
        writer.Close()
        LogBookForm.GetInstance().ResetToCompleteLog()
        If FindMenuItem.Checked Then
            ' The serial is incremented only when it is all digits and then left-padded to three
            ' characters. For example, "007" becomes "8" and then "008", while "099" becomes
            ' "100". A one- or two-character value that is not a number is still padded, so "A"
            ' becomes "00A".
            PasswordInput.Text = IncrementSerial(PasswordInput.Text)
            If PasswordInput.Text.Length = 1 Then
                PasswordInput.Text = "00" & PasswordInput.Text
            ElseIf PasswordInput.Text.Length = 2 Then
                PasswordInput.Text = "0" & PasswordInput.Text
            End If
        End If
        SearchLabel.Visible = True
        SearchButton.Enabled = False
    End Sub
    ''' <summary>
    ''' Empties the contact fields, hides the saved indicator, disables saving and returns focus to
    ''' the output box. The power, signal reports and serial fields keep their values for the next
    ''' contact.
    ''' </summary>
    Private Sub ClearLogForm()
        SearchLabel.Visible = False
        CallsignTextBox.Text = ""
        OperatorNameBox.Text = ""
        DepthInput.Text = ""
        ReplaceInput.Text = ""
        LookupNameBox.Text = ""
        AddressBox.Text = ""
        StateBox.Text = ""
        TimeInput.Text = ""
        UrlInput.Text = ""
        GridSquareBox.Text = ""
        DateInput.Text = ""
        KeywordInput.Text = ""
        CommentInput.Text = ""
        SearchButton.Enabled = False
        OutputBox.Focus()
    End Sub
    ''' <summary>
    ''' Removes the engine's custom filter, resets the stored passband edges to 0 and 3500, and
    ''' clears every filter check mark.
    ''' </summary>
    Private Sub ClearFilter()
        LastIndex = 0
        DelayMs = 3500
        ActiveRadio.DeleteCustomFilter()
        UncheckFilterOptions()
        StatusFilterLabel.Text = "Filter: None"
    End Sub
    ''' <summary>
    ''' The four menu items and four tool buttons are the paired check marks for the four filter
    ''' widths, and ApplyRadioState checks one pair after calling this.
    ''' </summary>
    Private Sub UncheckFilterOptions()
        LayoutMenuItem.Checked = False
        WindowMenuItem.Checked = False
        AboutMenuItem.Checked = False
        HelpTopicItem.Checked = False
        BoldToolButton.Checked = False
        ItalicToolButton.Checked = False
        UnderlineToolButton.Checked = False
        AlignLeftToolButton.Checked = False
    End Sub
    ''' <summary>
    ''' Clears the output text and resets the four counters. RetryCount is also the write position
    ''' of the RTTY character buffer below.
    ''' </summary>
    Private Sub ResetDecodeBuffers()
        OutputBox.Clear()
        ActiveCount = 0
        PendingCount = 0
        RetryCount = 0
        ErrorCount = 0
    End Sub
    Private Sub ProcessIncomingByte(ByVal value As Byte)
    End Sub
    ''' <summary>
    ''' Appends a character code to SharedIndexBuffer, but only while FSK keying is in RTTY mode.
    ''' The index and the count change together under SyncRoot, so other code that locks SyncRoot
    ''' never sees them out of step.
    ''' </summary>
    Friend Sub PushRttyCharacter(ByVal character As Integer)
        If IsDragging AndAlso StatusFrameLabel.Text.Contains("RTTY") Then
            SyncLock SyncRoot
                SharedIndexBuffer(RetryCount) = character
                RetryCount += 1
            End SyncLock
        End If
    End Sub
    ''' <summary>
    ''' Under the same lock, removes the last character by zeroing its slot and decrementing the
    ''' count. An empty buffer is left as it is.
    ''' </summary>
    Friend Sub PopRttyCharacter()
        If IsDragging AndAlso StatusFrameLabel.Text.Contains("RTTY") Then
            SyncLock SyncRoot
                If RetryCount > 0 Then
                    SharedIndexBuffer(RetryCount) = 0
                    RetryCount -= 1
                End If
            End SyncLock
        End If
    End Sub
    ''' <summary>
    ''' Adds one to an all-digit string and returns anything else unchanged. A digit string too
    ''' large for Integer makes Integer.Parse throw OverflowException.
    ''' </summary>
    Private Function IncrementSerial(ByVal value As String) As String
        If IsNumeric(value) Then
            Dim number As Integer = Integer.Parse(value)
            number += 1
            Return number.ToString()
        End If
        Return value
    End Function
    ''' <summary>
    ''' Within this class, this private version replaces the VB IsNumeric. It accepts only one or
    ''' more digits, so "", "-5", "+5" and "1.5" all fail.
    ''' </summary>
    Private Function IsNumeric(ByVal value As String) As Boolean
        Dim digitsOnly As New Regex("^\d+$")
        Dim match As Match = digitsOnly.Match(value)
        Return match.Success
    End Function
    ''' <summary>
    ''' Shows the current UTC date and time, with the "z" suffix marking UTC. The month abbreviation
    ''' follows the current culture.
    ''' </summary>
    Private Sub UpdateUtcClock(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oDate As Date = DateTime.UtcNow
        StatusMessageLabel.Text = oDate.ToString("dd-MMM-yyyy")
        StatusEncodingLabel.Text = oDate.ToString("HH:mm:ss") + "z"
    End Sub
    Private Sub OnClearLogClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Despite the handler's name, this only toggles transmit and returns focus to the output
        ' box so typing can continue.
        ToggleTransmit()

        OutputBox.Focus()
    End Sub
    ' Toggle AFC
    Private Sub OnAfcToggleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' When AutoFrequencyButton is checked, every click forces AFC on. Otherwise each click
        ' toggles between width 200 and width 0, using the same values as ApplyRadioState.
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
        OutputBox.Focus()
    End Sub
    ' Toggle S/N
    Private Sub OnSnToggleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With S/N enabled, a click toggles StatusPathLabel.Tag between "go" and "hold". "hold"
        ' stops the timer and darkens the label, freezing the last reading, while "go" restores
        ' it. A missing Tag counts as "go", so the first click holds.
        If FontMenuItem.Checked = True Then
            If StatusPathLabel.Tag Is Nothing Then StatusPathLabel.Tag = "go"
            If StatusPathLabel.Tag.ToString = "hold" Then
                StatusPathLabel.Tag = "go"
                StatusPathLabel.BackColor = SystemColors.Control
                StatusPathLabel.Text = "S/N: " + ActiveRadio.wSN(0).ToString + " dB"
                RefreshTimer.Enabled = True
            Else
                StatusPathLabel.Tag = "hold"
                RefreshTimer.Enabled = False
                StatusPathLabel.BackColor = SystemColors.ControlDark
            End If
            FontMenuItem.Checked = True
            PrintToolButton.Checked = True
        Else
            ' With S/N disabled, the label is reset to "go" so a later enable starts out live
            ' rather than held.
            RefreshTimer.Enabled = False
            StatusPathLabel.Text = "S/N: Off"
            StatusPathLabel.BackColor = SystemColors.Control
            StatusPathLabel.Tag = "go"
            FontMenuItem.Checked = False
            PrintToolButton.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' The parallel port's output is dropped and the port is closed before the dialog opens.
    ''' LoadPreferences then reopens it at whatever address was saved.
    ''' </summary>
    Private Sub OnSettingsClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If LptPort.IsPortOpen() Then
            LptPort.SetOutputState(False)
            LptPort.ClosePort()
        End If
        LptPortDialog.ShowDialog()
        LoadPreferences()
    End Sub
    ''' <summary>
    ''' Opens the parallel port at the saved address. IsDirty records whether the open succeeded.
    ''' </summary>
    Private Sub LoadPreferences()

        Dim SC As New PortAddressSettings
        LptPort.SetAddressText(SC.GetAddress())
        LptPort.OpenPort()
        IsDirty = LptPort.IsPortOpen()

    End Sub
#End Region


End Class
