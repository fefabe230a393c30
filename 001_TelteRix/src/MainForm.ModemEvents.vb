' Handles the modem control's events and the main form's tuning, transmit and receive controls.
' PollRadioTick alternates between reading the frequency and band and reading the mode through
' CatControl. The labels it fills, FrequencyLabel and AdvancedLabelTwo, are the inputs that
' ApplyCarrierOffset, TrySetCarrier and the sideband tests read back. Transmission takes one of
' two paths: an RTTY path where LoadWorker runs SendRttyQueue to key FskPort, or the modem
' control's bTX/bReqRX flags with SendNextCharacter feeding queued characters on each tick. Both
' paths mark sent text by underlining the first PendingCount characters of OutputBox. Received
' characters go to the file-transfer windows, to CharBuffer or to LogBox, and the waterfall and
' spectrum handlers tune carriers or build custom filters.
Imports System.Globalization

Partial Public NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the track bar position as the input volume, then applies it through a VolumeControl
    ''' built from the stored device and line names.
    ''' </summary>
    Private Sub TuningTrackBarMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim settings As New AudioSettings

        ' The volume is persisted before VolumeControl is built, so the stored value is the raw
        ' track bar position rather than the value applied afterwards.
        settings.SetInputVolume(TuningTrackBar.Value)
        settings.Save()

        Dim inputDevice As String = settings.GetInputDevice
        Dim outputDevice As String = settings.GetOutputDevice
        Dim inputLine As String = settings.GetInputLine
        Dim outputLine As String = settings.GetOutputLine

        Dim volume As New VolumeControl(inputDevice, outputDevice, inputLine, outputLine, AudioDevices)

        ' These setters run after Save, so nothing in this method persists the values they write
        ' back.
        settings.SetInputDevice(inputDevice)
        settings.SetOutputDevice(outputDevice)
        settings.SetInputLine(inputLine)
        settings.SetOutputLine(outputLine)

        ' The track bar takes whatever SetRecordingVolume returns, not the position the user
        ' released it at.
        TuningTrackBar.Value = volume.SetRecordingVolume(settings.GetInputVolume)

        OutputBox.Focus()
    End Sub
    ''' <summary>
    ''' Same sequence as TuningTrackBarMouseUp, applied to the output volume through
    ''' SetPlaybackVolume.
    ''' </summary>
    Private Sub CarrierTrackBarMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim settings As New AudioSettings
        settings.SetOutputVolume(CarrierTrackBar.Value)
        settings.Save()

        Dim inputDevice As String = settings.GetInputDevice
        Dim outputDevice As String = settings.GetOutputDevice
        Dim inputLine As String = settings.GetInputLine
        Dim outputLine As String = settings.GetOutputLine

        Dim volume As New VolumeControl(inputDevice, outputDevice, inputLine, outputLine, AudioDevices)

        settings.SetInputDevice(inputDevice)
        settings.SetOutputDevice(outputDevice)
        settings.SetInputLine(inputLine)
        settings.SetOutputLine(outputLine)

        CarrierTrackBar.Value = volume.SetPlaybackVolume(settings.GetOutputVolume)

        OutputBox.Focus()
    End Sub
    ''' <summary>
    ''' Repeats CarrierTrackBarMouseUp, but only when the left button is the one reported.
    ''' </summary>
    Private Sub CarrierTrackBarLeftClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Button = Windows.Forms.MouseButtons.Left Then

            Dim settings As New AudioSettings
            settings.SetOutputVolume(CarrierTrackBar.Value)
            settings.Save()

            Dim inputDevice As String = settings.GetInputDevice
            Dim outputDevice As String = settings.GetOutputDevice
            Dim inputLine As String = settings.GetInputLine
            Dim outputLine As String = settings.GetOutputLine

            Dim volume As New VolumeControl(inputDevice, outputDevice, inputLine, outputLine, AudioDevices)

            settings.SetInputDevice(inputDevice)
            settings.SetOutputDevice(outputDevice)
            settings.SetInputLine(inputLine)
            settings.SetOutputLine(outputLine)

            CarrierTrackBar.Value = volume.SetPlaybackVolume(settings.GetOutputVolume)

            OutputBox.Focus()
        End If

    End Sub
    Private Sub NoiseLevelMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' In Visual Basic, * binds tighter than \, so this is 40 \ (Value * 10): a value of 1
        ' gives 4, 2 gives 2, 4 gives 1, and 5 or more gives 0. The high noise level is always 25
        ' above the low one.
        Dim _BandW As Integer = 40 \ BrightnessTrack.Value * 10
        WaterfallView.wWaterNoiseL = _BandW
        WaterfallView.wWaterNoiseH = _BandW + 25
        WaterfallView.ClearWater()
        OutputBox.Focus()
    End Sub
    ''' <summary>
    ''' Identical to NoiseLevelMouseUp, so the waterfall noise band is updated on both press and
    ''' release.
    ''' </summary>
    Private Sub NoiseLevelMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim _BandW As Integer = 40 \ BrightnessTrack.Value * 10
        WaterfallView.wWaterNoiseL = _BandW
        WaterfallView.wWaterNoiseH = _BandW + 25
        WaterfallView.ClearWater()
        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' All three filter presets pass a carrier offset from RigSettings to ApplyCarrierOffset.
    ''' Because ApplyCarrierOffset toggles, pressing any preset a second time restores the saved
    ''' dial frequency and carrier.
    ''' </summary>
    Private Sub PresetOneClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim rigSettings As New RigSettings
        ' FrequencyTimer is paused so PollRadioTick does not rewrite FrequencyLabel or
        ' AdvancedLabelTwo around the retune, since both are read as inputs here.
        FrequencyTimer.Enabled = False
        ApplyCarrierOffset(rigSettings.GetUltraNarrowFilter)
        FrequencyTimer.Enabled = True
    End Sub
    Private Sub PresetTwoClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim rigSettings As New RigSettings
        FrequencyTimer.Enabled = False
        ApplyCarrierOffset(rigSettings.GetNarrowFilter)
        FrequencyTimer.Enabled = True
    End Sub
    Private Sub PresetThreeClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim rigSettings As New RigSettings
        FrequencyTimer.Enabled = False
        ApplyCarrierOffset(rigSettings.GetWideFilter)
        FrequencyTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Moves to the RTTY filter offset and switches the rig into RTTY mode if it is not already in
    ''' it.
    ''' </summary>
    Private Sub RttyPresetClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim rigSettings As New RigSettings
        FrequencyTimer.Enabled = False
        ' The rig mode is changed only when the retune succeeded. If the mode already names RTTY,
        ' only the carrier is set.
        If AdvancedLabelTwo.Text.IndexOf("RTTY") = -1 Then
            If TrySetCarrier(rigSettings.GetRttyFilter) Then
                CatControl.SetMode("RTTY")
            End If
        Else
            TrySetCarrier(rigSettings.GetRttyFilter)
        End If
        ' Selecting "RTTY Normal" in ModeComboBox is skipped when the status label already shows
        ' an RTTY mode.
        If Not StatusFrameLabel.Text.Contains("RTTY") Then
            ModeComboBox.SelectedItem = "RTTY Normal"
        End If
        FrequencyTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Works as a toggle keyed on RowHeight. When RowHeight is 0, it stores the current dial
    ''' frequency and RX center, then retunes the dial so that the new audio carrier still lands on
    ''' the same RF frequency. Otherwise it restores the stored dial frequency and carrier and
    ''' clears both.
    ''' </summary>
    Private Sub ApplyCarrierOffset(ByVal carrier As String)
        Dim center As Integer = 0
        center = Convert.ToInt32(ActiveRadio.get_wRxCenter(0))
        Dim frequency As Integer = 0
        ' FrequencyLabel holds dotted text such as "14.070.000". Removing the dots gives 14070000.
        frequency = Integer.Parse(FrequencyLabel.Text.Replace(".", ""))

        Dim offset As Integer = 0
        If RowHeight = 0 Then

            ' When the offset is unlocked, PollRadioTick displays the dial frequency plus the
            ' center (USB) or minus it (other modes). This step reverses that to recover the dial
            ' frequency. When locked, the label already holds the dial frequency.
            If Not LockOffsetMenuItem.Checked Then
                If IsUsbMode(AdvancedLabelTwo.Text) Then
                    frequency = frequency - center
                Else
                    frequency = frequency + center
                End If
            End If

            ' RowHeight is stored even when no retune follows below, so the next call always takes
            ' the restore branch.
            RowHeight = frequency

            ColumnWidth = center


            ' Example for USB: dial 14070000, center 1500, carrier "1000" gives offset 500 and
            ' target 14070500. The target plus 1000 equals the dial plus 1500, so the signal stays
            ' on the same RF frequency.
            offset = center - Integer.Parse(carrier)

            Dim target As Integer = 0

            ' For LSB the same numbers give 7040000 - 500 = 7039500. A mode that is neither LSB
            ' nor USB leaves target at 0, and nothing is sent to the rig.
            If IsLsbMode(AdvancedLabelTwo.Text) Then
                target = frequency - offset
            ElseIf IsUsbMode(AdvancedLabelTwo.Text) Then
                target = frequency + offset
            End If

            If Not target <= 0 Then

                CatControl.SetFrequency(target.ToString)

                ActiveRadio.set_wRxCarrier(0, Short.Parse(carrier))
            End If
        Else
            ' Restore branch: puts the dial and the RX carrier back to the values saved on the
            ' first call, then clears both so the next call starts a fresh offset.
            CatControl.SetFrequency(RowHeight.ToString)
            ActiveRadio.set_wRxCarrier(0, CShort(ColumnWidth))
            RowHeight = 0
            ColumnWidth = 0

        End If
    End Sub
    ''' <summary>
    ''' Returns True only when a positive target frequency was sent to the rig and the RX carrier
    ''' was set. Modes outside both sideband lists leave target at 0 and return False.
    ''' </summary>
    Private Function TrySetCarrier(ByVal carrier As String) As Boolean
        Dim result As Boolean = False

        Dim frequency As Integer = 0
        frequency = Integer.Parse(FrequencyLabel.Text.Replace(".", ""))

        Dim target As Integer = 0
        If IsLsbMode(AdvancedLabelTwo.Text) Then
            Dim offset As Integer = 0

            ' When the mode text contains RTTY, the offset stays 0 and the dial is left where it
            ' is. Otherwise LSB shifts the dial down by center - 80.
            If AdvancedLabelTwo.Text.IndexOf("RTTY") = -1 AndAlso AdvancedLabelTwo.Text.IndexOf("rtty") = -1 Then
                offset = Convert.ToInt32(ActiveRadio.get_wRxCenter(0)) - 80
            End If


            target = frequency - offset
        ElseIf IsUsbMode(AdvancedLabelTwo.Text) Then

            Dim offset As Integer = 0

            ' Example for USB: dial 14070000 and center 1500 give offset 1580 and target 14071580.
            If AdvancedLabelTwo.Text.IndexOf("RTTY") = -1 AndAlso AdvancedLabelTwo.Text.IndexOf("rtty") = -1 Then
                offset = Convert.ToInt32(ActiveRadio.get_wRxCenter(0)) + 80
            End If


            target = frequency + offset
        End If

        If target > 0 Then

            CatControl.SetFrequency(target.ToString)

            ActiveRadio.set_wRxCarrier(0, Short.Parse(carrier))

            result = True
        End If


        Return result
    End Function
    ''' <summary>
    ''' Each tick does one of two jobs, switched by the timer's Tag. "f" reads frequency and band,
    ''' then sets "m". Any other Tag, including an initial Nothing, reads the mode and sets "f".
    ''' Frequency and mode are therefore each refreshed every second tick.
    ''' </summary>
    Private Sub PollRadioTick(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim frequencyText As String = ""
        Dim modeText As String = ""
        Dim levelText As String = ""

        If CType(FrequencyTimer.Tag, String) = "f" Then
            FrequencyTimer.Tag = "m"

            If CatControl.GetFrequency(frequencyText) Then
                Dim frequency As Integer = 0

                frequencyText = frequencyText.TrimStart("0"c)


                Try
                    frequency = Convert.ToInt32(frequencyText)
                Catch
                    frequencyText = ""
                End Try
                Dim formatted As String = ""
                If frequency > 10000 Then
                    ' With the offset unlocked, the views get the dial frequency and sideband, and
                    ' the label shows the carrier frequency instead: dial + RX center for USB,
                    ' dial - RX center for every other mode.
                    If Not LockOffsetMenuItem.Checked Then
                        WaterfallView.dwFreqHz = Convert.ToInt32(frequencyText)
                        SpectrumView.dwFreqHz = Convert.ToInt32(frequencyText)

                        If IsLsbMode(AdvancedLabelTwo.Text) Then
                            WaterfallView.bLSB = True
                            SpectrumView.bLSB = True
                        Else
                            WaterfallView.bLSB = False
                            SpectrumView.bLSB = False
                        End If

                        Dim carrierFrequency As Integer = Integer.Parse(frequencyText)
                        Dim center As Integer = ActiveRadio.get_wRxCenter(0)

                        If IsUsbMode(AdvancedLabelTwo.Text) Then

                            carrierFrequency = carrierFrequency + center
                        Else
                            carrierFrequency = carrierFrequency - center

                        End If

                        frequencyText = carrierFrequency.ToString

                    End If
                    ' Builds the text from the right, inserting a dot after the 3rd, 6th and 9th
                    ' digit when more digits remain. For example, "14071500" becomes "14.071.500".
                    Dim position As Integer
                    For position = 1 To frequencyText.Length

                        formatted = frequencyText.Substring(frequencyText.Length - position, 1) & formatted
                        Select Case position
                            Case 3
                            Case 6
                            Case 9
                            Case Else
                                Continue For
                        End Select
                        If position < frequencyText.Length Then
                            formatted = "." & formatted
                        End If

                    Next position
                Else
                    ' Readings of 10000 or less are shown as all zeros rather than formatted.
                    formatted = "0.000.000.000"
                End If
                FrequencyLabel.Text = formatted

            End If
            ' The band is read on every "f" tick, even when GetFrequency fails. It is selected in
            ' BandComboBox only if the combo box already lists it.
            CatControl.GetBand(levelText)

            AdvancedLabelThree.Text = levelText
            If BandComboBox.Items.Contains(levelText) Then BandComboBox.SelectedItem = levelText
        Else
            FrequencyTimer.Tag = "f"

            CatControl.GetMode(modeText)
            AdvancedLabelTwo.Text = modeText
        End If
    End Sub
    ''' <summary>
    ''' Copies the selected callsign, or the first one when nothing is selected, into
    ''' CallsignTextBox and returns the box's text. With an empty list, the box's existing text is
    ''' returned unchanged.
    ''' </summary>
    Private Function GetSelectedCallsign() As String


        If CallsignListBox.Items.Count > 0 Then
            If CallsignListBox.SelectedIndex > -1 Then
                CallsignTextBox.Text = CallsignListBox.SelectedItem.ToString
            Else
                CallsignTextBox.Text = CallsignListBox.Items.Item(0).ToString
            End If
        End If

        Return CallsignTextBox.Text

    End Function
    ''' <summary>
    ''' Removes the selected callsign, or the first one when nothing is selected. Does nothing on an
    ''' empty list.
    ''' </summary>
    Private Sub RemoveSelectedCallsign()
        If CallsignListBox.Items.Count > 0 Then
            If CallsignListBox.SelectedIndex > -1 Then
                CallsignListBox.Items.Remove(CallsignListBox.SelectedItem)
            Else
                CallsignListBox.Items.Remove(CallsignListBox.Items.Item(0))
            End If

        End If
    End Sub

    ''' <summary>
    ''' Your own callsign, compared case-insensitively, is neither announced nor listed. Every other
    ''' callsign goes to SendCallMessage even when it is already in the list.
    ''' </summary>
    Private Sub AddCallsign(ByVal callsign As String)
        Dim operatorInfo As New OperatorInfo
        Dim found As Boolean = False
        If callsign.ToLower <> operatorInfo.GetCallsign.ToLower Then
            SendCallMessage(callsign)


            Dim index As Integer
            For index = 0 To CallsignListBox.Items.Count - 1

                ' Entries are stored in upper case, so duplicates are found by comparing against
                ' the upper-cased input.
                If CallsignListBox.Items.Item(index).ToString = callsign.ToUpper Then
                    found = True
                    Exit For
                End If
            Next index

            If Not found Then
                CallsignListBox.Items.Add(callsign.ToUpper)
            End If
        End If


    End Sub
    ''' <summary>
    ''' Same synchronisation as GetSelectedCallsign, run when the list selection changes.
    ''' </summary>
    Private Sub CallsignListSelected(ByVal sender As Object, ByVal e As System.EventArgs)
        If CallsignListBox.Items.Count > 0 Then
            If CallsignListBox.SelectedIndex > -1 Then
                CallsignTextBox.Text = CallsignListBox.SelectedItem.ToString
            Else
                CallsignTextBox.Text = CallsignListBox.Items.Item(0).ToString
            End If
        End If

    End Sub
    ''' <summary>
    ''' Swaps the selected entry with the one above it, then selects the row above the original
    ''' index. An index of 0 or -1 leaves the list unchanged.
    ''' </summary>
    Private Sub MoveCallsignUp(ByVal sender As Object, ByVal e As System.EventArgs)
        If CallsignListBox.Items.Count > 0 Then
            If CallsignListBox.SelectedIndex > 0 Then
                Dim previous As String = ""
                previous = CallsignListBox.Items.Item(CallsignListBox.SelectedIndex - 1).ToString
                CallsignListBox.Items.Item(CallsignListBox.SelectedIndex - 1) = CallsignListBox.Items.Item(CallsignListBox.SelectedIndex)
                CallsignListBox.Items.Item(CallsignListBox.SelectedIndex) = previous
                CallsignListBox.SelectedItem = CallsignListBox.Items.Item(CallsignListBox.SelectedIndex - 1)
            End If
        End If
    End Sub
    Private Sub RemoveCallsignClick(ByVal sender As Object, ByVal e As System.EventArgs)
        CallsignListBox.Items.Remove(CallsignListBox.SelectedItem)
    End Sub

    ''' <summary>
    ''' Left clicks repeat the GetSelectedCallsign copy into CallsignTextBox.
    ''' </summary>
    Private Sub CallsignListMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If CallsignListBox.Items.Count > 0 Then
                If CallsignListBox.SelectedIndex > -1 Then
                    CallsignTextBox.Text = CallsignListBox.SelectedItem.ToString
                Else
                    CallsignTextBox.Text = CallsignListBox.Items.Item(0).ToString
                End If
            End If


        End If
    End Sub

    ''' <summary>
    ''' On each FFT event, the sending modem control is kept as PreviewPlayer and its handle drives
    ''' the waterfall, the level meter and, when visible, the spectrum.
    ''' </summary>
    Private Sub OnDrawFft(ByVal sender As Object, ByVal e As AxMMVARILib._DMMVARIEvents_OnDrawFFTEvent)
        If TypeOf (sender) Is AxMMVARILib.AxMMVARI Then
            PreviewPlayer = CType(sender, AxMMVARILib.AxMMVARI)
            WaterfallView.Draw(PreviewPlayer.dwHandle)
            If SpectrumView.Visible Then
                SpectrumView.Draw(PreviewPlayer.dwHandle)
            End If
            LevelControl.Draw(PreviewPlayer.dwHandle, 0)
        End If

    End Sub

    ''' <summary>
    ''' In the RTTY path (IsDragging set and RTTY in the status), keying starts LoadWorker unless it
    ''' is still running, and releasing unkeys FskPort. Otherwise LptPort follows the keying
    ''' only when IsDirty is set.
    ''' </summary>
    Private Sub OnPttChanged(ByVal sender As Object, ByVal e As AxMMVARILib._DMMVARIEvents_OnPTTEvent)

        If (IsDragging AndAlso StatusFrameLabel.Text.Contains("RTTY")) Then
            If e.wTX = 1 Then
                If Not LoadWorker.IsBusy Then
                    IsCancelled = False
                    LoadWorker.RunWorkerAsync()
                    CatControl.PttOn()
                End If
            Else
                ' In this path the release unkeys FskPort here. In the other path, PttOff comes
                ' from OnTxStateChanged's receive state instead.
                FskPort.SetKeyed(False)
                CatControl.PttOff()

            End If
        Else
            If e.wTX = 1 Then
                If IsDirty Then
                    LptPort.SetOutputState(True)
                End If
                CatControl.PttOn()
            Else
                If IsDirty Then
                    LptPort.SetOutputState(False)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Underlines the first PendingCount characters of OutputBox, which are the characters already
    ''' sent, without disturbing where the user is typing.
    ''' </summary>
    Private Sub UnderlineReceivedText()


        ' The caret is saved because selecting the sent range moves it.
        Dim caretPosition As Integer = OutputBox.SelectionStart
        OutputBox.SelectionStart = 0
        OutputBox.SelectionLength = PendingCount
        ' A selection of underlined and plain text has no SelectionFont, so the box's font is the base.
        OutputBox.SelectionFont = New Font(OutputBox.Font, FontStyle.Underline)

        OutputBox.DeselectAll()
        OutputBox.SelectionStart = caretPosition
        ' Text typed from the restored caret onward uses a regular style rather than inheriting
        ' the underline.
        OutputBox.SelectionFont = New Font(OutputBox.SelectionFont, FontStyle.Regular)
    End Sub
    ''' <summary>
    ''' While the modem transmits, each tick hands it one byte: the next byte of a running file
    ''' transfer through its window, or else the next queued character, which is then underlined as
    ''' sent. The RX mark (queued as 0) goes back to receive after the characters before it.
    ''' </summary>
    Private Sub SendNextCharacter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The modem control accepts characters only while bTX is set, so ticks during receive do
        ' nothing.
        If Not ActiveRadio.bTX Then
            Return
        End If

        ' An open receive window takes precedence over the transmit-file window, and either one
        ' takes precedence over typed text.
        If ReceiveForm IsNot Nothing AndAlso ReceiveForm.Visible Then
            ReceiveForm.SendNextByte()
        ElseIf TransmitFileDialog IsNot Nothing AndAlso TransmitFileDialog.Visible Then
            TransmitFileDialog.SendNextByte()
        ElseIf PendingCount < ActiveCount Then
            ' SharedCharBuffer is read from index PendingCount up to ActiveCount. PendingCount
            ' advances before the character is handled, so the RX mark itself also ends up
            ' underlined.
            Dim ch As Char = SharedCharBuffer(PendingCount)
            PendingCount += 1
            ' StopTransmit only requests the switch to receive, through bReqRX in this path, so
            ' characters already handed to the modem are still sent.
            If ch = ControlChars.NullChar Then
                StopTransmit()
            Else
                ActiveRadio.SendChar(CShort(AscW(ch)))
            End If
            UnderlineReceivedText()
        End If
    End Sub
    ''' <summary>
    ''' The FSK sender: keys the port, then sends the RTTY queue from ErrorCount on until the RX
    ''' mark (0), a cancel or an unkey, and unkeys. Each character sent is reported as the new
    ''' ErrorCount; SendByte signals _transmitDone once the character is handed off.
    ''' </summary>
    Private Sub SendRttyQueue(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        FskPort.SetKeyed(True)
        ' Starting at -1 lets the loop run at least once. A value of 0 is the RX mark and ends the
        ' loop.
        Dim character As Integer = -1
        While Not IsCancelled AndAlso FskPort.IsKeyed() AndAlso character <> 0
            character = -1
            ' ErrorCount and RetryCount are read and advanced under SyncRoot, the same lock
            ' OnTxStateChanged takes when it sets IsCancelled.
            SyncLock SyncRoot
                If ErrorCount < RetryCount Then
                    character = SharedIndexBuffer(ErrorCount)
                    ErrorCount += 1
                End If
            End SyncLock
            ' The wait on _transmitDone keeps one character in flight at a time. The progress
            ' report passes the new ErrorCount on as the ProgressPercentage.
            If character > 0 Then
                FskPort.SendByte(CByte(character))
                FskPort._transmitDone.WaitOne()
                LoadWorker.ReportProgress(ErrorCount)
            ElseIf character = -1 Then
                ' An empty queue is polled every 10 ms, so text added while keyed is still sent.
                Threading.Thread.Sleep(10)
            End If
        End While
        ' StopTransmit or a PTT release may already have unkeyed the port, so the port is unkeyed
        ' here only if it is still keyed.
        If FskPort.IsKeyed() Then
            FskPort.SetKeyed(False)
        End If
    End Sub
    ''' <summary>
    ''' Moves PendingCount to the index reported by SendRttyQueue, so underlining follows the FSK
    ''' sender one character at a time.
    ''' </summary>
    Private Sub OnRttyCharacterSent(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        PendingCount = e.ProgressPercentage
        UnderlineReceivedText()
    End Sub
    ''' <summary>
    ''' Runs when SendRttyQueue ends for any reason and returns the PTT, labels and IsRunning to
    ''' receive.
    ''' </summary>
    Private Sub OnRttyTransmitDone(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        IsRunning = True
        CatControl.PttOff()
        StatusLabelTwo.BackColor = Color.LimeGreen
        StatusLabelTwo.Text = "RX"
        NewToolButton.Text = "Tune"
        OpenToolButton.Text = "TX"
    End Sub
    ''' <summary>
    ''' Keeps channel 0's carrier steady or away from collisions. Other channels get collision
    ''' avoidance only.
    ''' </summary>
    Private Sub OnRxCarrierChanged(ByVal sender As Object, ByVal e As AxMMVARILib._DMMVARIEvents_OnRxCarrierEvent)
        ' The handler is detached while it runs, so OnRxCarrier events raised by the carrier
        ' changes made here are not handled re-entrantly. It is attached again at the end.
        RemoveHandler ActiveRadio.OnRxCarrier, AddressOf OnRxCarrierChanged

        If e.nIndex = 0 Then
            ' While the left mouse button is held, channel 0 is left alone and the status label
            ' keeps its last TimeoutMs value.
            If (Control.MouseButtons And Windows.Forms.MouseButtons.Left) = 0 Then
                If FollowCarrierButton.Checked Then

                    ' The tolerance is 1.5 times the BPSK speed or the mode's bandwidth. For
                    ' example, a speed of 31.25 becomes 31, then 46 Hz.
                    Dim tolerance As Integer = 0
                    If ActiveRadio.get_strMode(0).ToLower = "bpsk" Then
                        tolerance = CInt(Fix(ActiveRadio.get_dblSpeed(0)))
                    Else
                        tolerance = CInt(Fix(ActiveRadio.get_dblBandWidth(0)))
                    End If
                    tolerance = CInt(Fix(tolerance * 1.5))
                    ' FollowCarrierButton.Tag must hold an integer string. A jump larger than the
                    ' tolerance is accepted and stored, while a smaller drift is pulled back to
                    ' the stored frequency.
                    If Math.Abs(Integer.Parse(FollowCarrierButton.Tag.ToString) - e.wFreq) > tolerance Then
                        ActiveRadio.set_wRxCarrier(0, e.wFreq)
                        FollowCarrierButton.Tag = e.wFreq.ToString
                    Else
                        ActiveRadio.set_wRxCarrier(0, Integer.Parse(FollowCarrierButton.Tag.ToString))
                    End If
                ElseIf AutoFrequencyButton.Checked Then
                    AvoidCarrierCollision(e.nIndex, e.wFreq)
                End If
                ' TimeoutMs keeps the last RX center. The waterfall and spectrum filter drags use
                ' it to restore the carrier.
                TimeoutMs = ActiveRadio.get_wRxCenter(0)

            End If

            StatusFrequencyLabel.Text = "Freq: " & TimeoutMs.ToString & " Hz"
        Else
            If AutoFrequencyButton.Checked Then
                AvoidCarrierCollision(e.nIndex, e.wFreq)
            End If

        End If

        AddHandler ActiveRadio.OnRxCarrier, AddressOf OnRxCarrierChanged
    End Sub
    ''' <summary>
    ''' Routes each decoded character. Sub-channels go to DispatchCharacter, and channel 0 goes to
    ''' the call decoder, the file-transfer windows, and then either CharBuffer or LogBox.
    ''' </summary>
    Private Sub OnRxCharReceived(ByVal sender As Object, ByVal e As AxMMVARILib._DMMVARIEvents_OnRxCharEvent)

        If IsRunning Then
            If ReceiveSplitPanel.Panel2Collapsed = False And e.nIndex > 0 Then
                Dim carrier As Integer = ActiveRadio.get_wRxCarrier(e.nIndex)
                DispatchCharacter(e.nIndex, e.strChar, carrier)
            End If

            ' Channel 0's text reaches RxCallDecoder when FileFilterItem is checked, or when the
            ' decoder is paused and AutoFrequencyButton is checked.
            If (FileFilterItem.Checked Or (RxCallDecoder.IsPaused And AutoFrequencyButton.Checked)) And (e.nIndex = 0) Then
                RxCallDecoder.ProcessCharacter(Convert.ToChar(e.strChar))
            End If
        End If

        ' Only the low byte of wChar reaches the file windows, and only while receiving.
        ' ReceiveForm takes precedence over TransmitFileDialog.
        If e.nIndex = 0 Then
            Dim transmitVisible As Boolean = False
            If Not TransmitFileDialog Is Nothing Then
                transmitVisible = TransmitFileDialog.Visible
            End If

            Dim receiveVisible As Boolean = False
            If Not ReceiveForm Is Nothing Then
                receiveVisible = ReceiveForm.Visible
            End If

            If receiveVisible Then
                If IsRunning Then
                    ReceiveForm.FeedByte(CByte(e.wChar And &HFF))
                End If

            Else
                If transmitVisible Then
                    If IsRunning Then
                        TransmitFileDialog.PushByte(CByte(e.wChar And &HFF))
                    End If

                End If

            End If

            ' CharBuffer is filled at ViewIndex, backspace steps ViewIndex back, and storing stops
            ' once ViewIndex reaches 65535.
            If IsInitialized Then

                If e.strChar = ChrW(8).ToString AndAlso
                    ViewIndex > 0 Then
                    ViewIndex -= 1
                ElseIf ViewIndex >= 65535 Then
                Else
                    ' CurrentPath holds the previous character. A CR right after an LF, or an LF
                    ' right after a CR, completes the pair, adds nothing and clears CurrentPath.
                    ' For example, "A CR LF B" stores A, one line break and B, while CR CR LF
                    ' stores two breaks. Breaks are stored as vbCr.
                    If e.strChar = vbCr Then
                        If CurrentPath = vbCr Then
                            CharBuffer(ViewIndex) = vbCr
                            CurrentPath = e.strChar
                            ViewIndex += 1
                        ElseIf CurrentPath = vbLf Then
                            CurrentPath = ""
                        Else
                            CharBuffer(ViewIndex) = vbCr
                            CurrentPath = e.strChar
                            ViewIndex += 1
                        End If

                    ElseIf e.strChar = vbLf Then
                        If CurrentPath = vbLf Then
                            CharBuffer(ViewIndex) = vbCr
                            CurrentPath = e.strChar
                            ViewIndex += 1
                        ElseIf CurrentPath = vbCr Then
                            CurrentPath = ""
                        Else
                            CharBuffer(ViewIndex) = vbCr
                            CurrentPath = e.strChar
                            ViewIndex += 1
                        End If
                    Else
                        CharBuffer(ViewIndex) = Convert.ToChar(e.strChar)
                        CurrentPath = e.strChar
                        ViewIndex += 1
                    End If

                End If

            Else
                ' Characters decoded while transmitting are drawn in BackdropColor, except on the
                ' FSK RTTY path. OnTxStateChanged's receive state resets the colour.
                If Not IsRunning And Not (IsDragging And StatusFrameLabel.Text.Contains("RTTY") And Not IsLoaded) Then
                    LogBox.SelectionColor = BackdropColor
                End If

                ' Backspace deletes the last character in LogBox. Line breaks use the same pairing
                ' rule as above but are appended as vbLf.
                If e.strChar = ChrW(8).ToString Then

                    If LogBox.Text.Length > 0 Then
                        LogBox.Select((LogBox.TextLength - 1), 1)
                        LogBox.SelectedText = ""

                    End If
                ElseIf e.strChar = vbCr Then
                    If CurrentPath = vbCr Then
                        LogBox.AppendText(vbLf)
                        CurrentPath = e.strChar
                    ElseIf CurrentPath = vbLf Then
                        CurrentPath = ""
                    Else
                        LogBox.AppendText(vbLf)
                        CurrentPath = e.strChar
                    End If
                ElseIf e.strChar = vbLf Then
                    If CurrentPath = vbLf Then
                        LogBox.AppendText(vbLf)
                        CurrentPath = e.strChar
                    ElseIf CurrentPath = vbCr Then
                        CurrentPath = ""
                    Else
                        LogBox.AppendText(vbLf)
                        CurrentPath = e.strChar
                    End If
                Else
                    LogBox.AppendText(e.strChar)
                    CurrentPath = e.strChar
                End If


                ' Moves the caret to the end and keeps the selection shown when the box lacks
                ' focus, so the newest text stays in view.
                LogBox.SelectionStart = LogBox.Text.Length
                LogBox.HideSelection = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' State 0 is receive, 1 is transmit, and 3 cancels the FSK sender loop under SyncRoot. States
    ''' 2 and 4 are accepted without action.
    ''' </summary>
    Private Sub OnTxStateChanged(ByVal sender As Object, ByVal e As AxMMVARILib._DMMVARIEvents_OnTxStateEvent)
        Dim preferences As New PreferencesStore
        Select Case e.wState
            Case 0
                CatControl.PttOff()
                StatusLabelTwo.BackColor = Color.LimeGreen
                StatusLabelTwo.Text = "RX"
                OpenToolButton.Text = "TX"
                OpenToolButton.ForeColor = Color.Red
                NewToolButton.Text = "Tune"
                NewToolButton.ForeColor = Color.Black


                LogBox.SelectionColor = preferences.GetRxWindowTextColor

                ' IsRunning is True while receiving. Several handlers in this class branch on it.
                IsRunning = True
                ' A timed macro is sent again its interval after its transmission ended.
                If AnimationTimer.Tag IsNot Nothing Then
                    AnimationTimer.Enabled = True
                End If
            Case 1
                StatusLabelTwo.BackColor = Color.Red
                StatusLabelTwo.Text = "TX"
                OpenToolButton.Text = "RX"
                OpenToolButton.ForeColor = Color.Green
                IsRunning = False
            Case 3
                SyncLock SyncRoot
                    IsCancelled = True
                End SyncLock

            Case 2, 4

        End Select
    End Sub


    ''' <summary>
    ''' Starts a drag on channel 0. LastIndex and DelayMs both start at the clicked frequency, and
    ''' the markers turn blue as drag feedback.
    ''' </summary>
    Private Sub WaterfallMouseDown(ByVal sender As Object, ByVal e As AxMMVARILib._DXMMVViewEvents_OnLMouseDownEvent)
        If WaterfallView.wMouseChannel = 0 Then

            WaterfallView.set_ColorWater(Convert.ToInt16(3), RGB(0, 0, 255))
            WaterfallView.set_ColorWater(Convert.ToInt16(4), RGB(0, 0, 255))
            SpectrumView.set_ColorFFT(Convert.ToInt16(4), RGB(0, 0, 255))
            LastIndex = e.wFreq
            DelayMs = e.wFreq
            ' Converts frequency to pixels. For example, width 800, frequency 1500 and wWidthFreq
            ' 3000 give 400.
            SelectionStart = Convert.ToInt32(WaterfallView.Width * e.wFreq \ WaterfallView.wWidthFreq)
        End If

    End Sub
    ''' <summary>
    ''' Draws a 4-pixel green bar at row RetryLimit from the drag start to the pointer, in either
    ''' direction.
    ''' </summary>
    Private Sub WaterfallMouseMove(ByVal sender As Object, ByVal e As AxMMVARILib._DXMMVViewEvents_OnLMouseMoveEvent)
        If WaterfallView.wMouseChannel = 0 Then
            Dim pixel As Integer
            pixel = Convert.ToInt32(WaterfallView.Width * e.wFreq \ WaterfallView.wWidthFreq)

            If pixel > SelectionStart Then
                CanvasGraphics.FillRectangle(Brushes.LawnGreen, SelectionStart, RetryLimit, (pixel - SelectionStart), 4)
            Else
                CanvasGraphics.FillRectangle(Brushes.LawnGreen, pixel, RetryLimit, (SelectionStart - pixel), 4)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Restores the marker colours, then classifies the drag by its length. A move of less than 5
    ''' Hz either way is a click, a move of more than 50 Hz either way sets a filter, and anything
    ''' in between changes nothing.
    ''' </summary>
    Private Sub WaterfallMouseUp(ByVal sender As Object, ByVal e As AxMMVARILib._DXMMVViewEvents_OnLMouseUpEvent)
        If WaterfallView.wMouseChannel = 0 Then
            WaterfallView.set_ColorWater(Convert.ToInt16(3), RGB(255, 255, 0))
            WaterfallView.set_ColorWater(Convert.ToInt16(4), RGB(0, 255, 0))
            SpectrumView.set_ColorFFT(Convert.ToInt16(4), RGB(0, 255, 255))

            Dim shift As Integer
            shift = e.wFreq - LastIndex

            ' A click tunes the RX carrier to that point and clears the preset toggle, so the next
            ' preset press stores a fresh offset.
            If shift < 5 AndAlso shift > -5 Then

                StatusFrequencyLabel.Text = "Freq: " & ActiveRadio.get_wRxCenter(0).ToString & " Hz"
                ActiveRadio.set_wRxCarrier(0, e.wFreq)
                If Not RowHeight = 0 Then
                    RowHeight = 0
                    ColumnWidth = 0
                End If
            ElseIf shift > 50 Then
                ' Dragging right makes the release point the upper edge. For example, a press at
                ' 1400 and a release at 1600 give a 200 Hz filter from 1400 to 1600.
                DelayMs = e.wFreq

                ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
                Dim filterWidth As Integer
                filterWidth = DelayMs - LastIndex
                StatusFilterLabel.Text = "Filter: " & filterWidth.ToString & " Hz"
                UncheckFilterOptions()
                ' After the filter is set, the carrier goes back to the last RX center stored in
                ' TimeoutMs.
                ActiveRadio.set_wRxCarrier(0, TimeoutMs)
            ElseIf shift < -50 Then
                ' Dragging left makes the release point the lower edge, so DelayMs - LastIndex
                ' stays positive.
                LastIndex = e.wFreq
                ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
                Dim filterWidth As Integer
                filterWidth = DelayMs - LastIndex
                StatusFilterLabel.Text = "Filter: " & filterWidth.ToString & " Hz"

                UncheckFilterOptions()
                ActiveRadio.set_wRxCarrier(0, TimeoutMs)
            End If
            OutputBox.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Unless TX is locked, right-clicking a frequency moves the TX carrier there. Right-clicking
    ''' the same frequency again sets bNET and clears ActiveIndex.
    ''' </summary>
    Private Sub WaterfallRightMouseUp(ByVal sender As Object, ByVal e As AxMMVARILib._DXMMVViewEvents_OnRMouseUpEvent)
        If Not LockTxButton.Checked Then
            If e.wFreq = ActiveIndex Then
                ActiveRadio.bNET = True
                ActiveIndex = 0
            Else
                ActiveRadio.wTxCarrier = e.wFreq
                ActiveIndex = e.wFreq
            End If
        End If
        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' With AutoFrequencyButton checked, copies channel 0's squelch to channels 1 through
    ''' LineSpacing. For example, a LineSpacing of 3 updates channels 1, 2 and 3.
    ''' </summary>
    Private Sub LevelMouseUp(ByVal sender As Object, ByVal e As AxMMVARILib._DXMMVLvlEvents_OnLMouseUpEvent)

        If AutoFrequencyButton.Checked Then
            Dim squelch As Short = ActiveRadio.get_wSQLevel(0)
            Dim channel As Short = 1

            Do Until channel >= LineSpacing + 1

                ActiveRadio.set_wSQLevel(channel, squelch)
                channel = CShort(channel + 1)
            Loop

        End If
    End Sub
    ''' <summary>
    ''' Same drag start as WaterfallMouseDown, with the pixel position scaled by the spectrum's
    ''' width.
    ''' </summary>
    Private Sub SpectrumMouseDown(ByVal sender As Object, ByVal e As AxMMVARILib._DXMMVViewEvents_OnLMouseDownEvent)
        If SpectrumView.wMouseChannel = 0 Then

            WaterfallView.set_ColorWater(Convert.ToInt16(3), RGB(0, 0, 255))
            WaterfallView.set_ColorWater(Convert.ToInt16(4), RGB(0, 0, 255))
            SpectrumView.set_ColorFFT(Convert.ToInt16(4), RGB(0, 0, 255))
            LastIndex = e.wFreq
            DelayMs = e.wFreq
            SelectionStart = Convert.ToInt32(SpectrumView.Width * e.wFreq \ SpectrumView.wWidthFreq)
        End If
    End Sub
    Private Sub SpectrumMouseMove(ByVal sender As Object, ByVal e As AxMMVARILib._DXMMVViewEvents_OnLMouseMoveEvent)
        If SpectrumView.wMouseChannel = 0 Then
            Dim pixel As Integer
            pixel = Convert.ToInt32(SpectrumView.Width * e.wFreq \ SpectrumView.wWidthFreq)

            If pixel > SelectionStart Then
                CanvasGraphics.FillRectangle(Brushes.LawnGreen, SelectionStart, RetryLimit, (pixel - SelectionStart), 4)
            Else
                CanvasGraphics.FillRectangle(Brushes.LawnGreen, pixel, RetryLimit, (SelectionStart - pixel), 4)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same as WaterfallMouseUp, except that a click does not clear the preset toggle and a filter
    ''' drag also checks LayoutMenuItem.
    ''' </summary>
    Private Sub SpectrumMouseUp(ByVal sender As Object, ByVal e As AxMMVARILib._DXMMVViewEvents_OnLMouseUpEvent)
        If SpectrumView.wMouseChannel = 0 Then
            WaterfallView.set_ColorWater(Convert.ToInt16(3), RGB(255, 255, 0))
            WaterfallView.set_ColorWater(Convert.ToInt16(4), RGB(0, 255, 0))
            SpectrumView.set_ColorFFT(Convert.ToInt16(4), RGB(0, 255, 255))
            Dim shift As Integer
            shift = e.wFreq - LastIndex

            If shift < 5 AndAlso shift > -5 Then
                StatusFrequencyLabel.Text = "Freq: " & ActiveRadio.get_wRxCenter(0).ToString & " Hz"

                ActiveRadio.set_wRxCarrier(0, e.wFreq)

            ElseIf shift > 50 Then
                DelayMs = e.wFreq

                ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
                Dim filterWidth As Integer
                filterWidth = DelayMs - LastIndex
                StatusFilterLabel.Text = "Filter: " & filterWidth.ToString & " Hz"
                UncheckFilterOptions()
                LayoutMenuItem.Checked = True
                ActiveRadio.set_wRxCarrier(0, TimeoutMs)
            ElseIf shift < -50 Then
                LastIndex = e.wFreq

                ActiveRadio.CreateCustomFilterByKW(2, 128, LastIndex, DelayMs, 60)
                Dim filterWidth As Integer
                filterWidth = DelayMs - LastIndex
                StatusFilterLabel.Text = "Filter: " & filterWidth.ToString & " Hz"

                UncheckFilterOptions()
                LayoutMenuItem.Checked = True
                ActiveRadio.set_wRxCarrier(0, TimeoutMs)

            End If
            OutputBox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' ColumnWidths is a seven-slot ring. The slot at SelectionLength, the next one OnSyncTimer
    ''' will overwrite, is zeroed first, so the average covers at most the six latest readings.
    ''' </summary>
    Private Function AverageSignalNoise() As Integer
        Dim count As Integer = 0
        Dim total As Integer = 0
        ColumnWidths(SelectionLength) = 0
        Dim index As Integer
        For index = 0 To 6
            ' Readings of 0 or below are left out. For example, 10 and 13 average 11.5, which
            ' rounds up to 12. With no readings left, the result is 0.
            If ColumnWidths(index) > 0 Then
                total += ColumnWidths(index)
                count += 1
            End If
        Next
        Dim average As Double = 0

        If count > 0 Then
            average = total / count
        End If

        Return CInt(Math.Ceiling(average))
    End Function
    ''' <summary>
    ''' Empties all seven slots of the S/N history.
    ''' </summary>
    Private Sub ClearSnHistory()
        For index As Integer = 0 To 6
            ColumnWidths(index) = 0
        Next
    End Sub
    ''' <summary>
    ''' Records channel 0's S/N only while receiving and in sync, then advances the ring index from
    ''' 6 back to 0 and shows the rounded-up average.
    ''' </summary>
    Private Sub OnSyncTimer(ByVal sender As Object, ByVal e As System.EventArgs)
        If ActiveRadio.get_bSync(0) = 1 And IsRunning Then
            ColumnWidths(SelectionLength) = Integer.Parse(ActiveRadio.get_wSN(0).ToString)

            If SelectionLength = 6 Then
                SelectionLength = 0
            Else
                SelectionLength += 1
            End If
            StatusPathLabel.Text = "S/N: " & AverageSignalNoise.ToString & " dB"

        End If
    End Sub

    ''' <summary>
    ''' The labels follow IsRunning after the toggle. On the RTTY path StartTransmit has already
    ''' cleared IsRunning, while otherwise it changes only when OnTxStateChanged runs.
    ''' </summary>
    Private Sub OnTxRxButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ToggleTransmit()

        If IsRunning Then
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
        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' The RTTY path keys through LoadWorker and FskPort and updates the labels itself. Any
    ''' other mode only sets bTX on the control, and the labels follow from OnTxStateChanged.
    ''' </summary>
    Public Sub StartTransmit()
        If IsDragging And StatusFrameLabel.Text.Contains("RTTY") And Not IsLoaded Then
            If Not FskPort.IsKeyed AndAlso Not LoadWorker.IsBusy Then
                IsCancelled = False
                LoadWorker.RunWorkerAsync()
                IsRunning = False
                CatControl.PttOn()
                StatusLabelTwo.BackColor = Color.Red
                StatusLabelTwo.Text = "TX"
                NewToolButton.Text = "Stop"
                OpenToolButton.Text = "RX"
            End If
        Else
            If Not ActiveRadio.bTX Then
                ActiveRadio.bTX = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' On the RTTY path this unkeys FskPort, which ends SendRttyQueue's loop once IsKeyed reports
    ''' unkeyed. Otherwise it only requests receive through bReqRX, so queued characters can finish
    ''' first.
    ''' </summary>
    Public Sub StopTransmit()
        If IsDragging And StatusFrameLabel.Text.Contains("RTTY") And Not IsLoaded Then
            If FskPort.IsKeyed Then

                FskPort.SetKeyed(False)
                IsRunning = True
                CatControl.PttOff()
                StatusLabelTwo.BackColor = Color.LimeGreen
                StatusLabelTwo.Text = "RX"
                OutputBox.AppendText("¥")
            End If
        Else
            If ActiveRadio.bTX Then
                ActiveRadio.bReqRX = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Clears bTX directly, rather than requesting receive through bReqRX.
    ''' </summary>
    Public Sub ForceReceive()
        ActiveRadio.bTX = False
    End Sub
    ''' <summary>
    ''' Starts transmitting while receiving, and stops otherwise.
    ''' </summary>
    Private Sub ToggleTransmit()
        If IsRunning Then
            StartTransmit()

        Else
            StopTransmit()
            OutputBox.AppendText("¥")

        End If

    End Sub
    ''' <summary>
    ''' Matches exact, case-sensitive mode names, and "RTTY" counts as LSB. A mode found in neither
    ''' list makes both tests False, so callers compute no target.
    ''' </summary>
    Private Function IsLsbMode(ByVal mode As String) As Boolean
        If mode = "LSB" Then
            Return True
        ElseIf mode = "RTTY" Then
            Return True
        ElseIf mode = "PSK-R" Then
            Return True
        ElseIf mode = "DATA-R" Then
            Return True
        ElseIf mode = "FSK" Then
            Return True
        ElseIf mode = "PKT" Then
            Return True
        ElseIf mode = "DIGL" Then
            Return True
        ElseIf mode = "RTTY-L" Then
            Return True
        ElseIf mode = "DATA-L" Then
            Return True
        ElseIf mode = "PKT-L" Then
            Return True

        ElseIf mode = "D-LSB" Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Matches exact, case-sensitive names for upper-sideband modes, and "RTTY-R" counts as USB.
    ''' </summary>
    Private Function IsUsbMode(ByVal mode As String) As Boolean
        If mode = "USB" Then
            Return True
        ElseIf mode = "DIG" Then
            Return True
        ElseIf mode = "RTTY-R" Then
            Return True
        ElseIf mode = "PSK" Then
            Return True
        ElseIf mode = "DATA" Then
            Return True
        ElseIf mode = "FSK-R" Then
            Return True
        ElseIf mode = "DIGU" Then
            Return True
        ElseIf mode = "RTTY-U" Then
            Return True
        ElseIf mode = "DATA-U" Then
            Return True
        ElseIf mode = "PKT-U" Then
            Return True
        ElseIf mode = "D-USB" Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' Fills FontCombo with the speeds for the given mode and appends the chosen speed to
    ''' StatusFrameLabel. The label is appended to, not replaced, so the caller has to set its base
    ''' text first.
    ''' </summary>
    Private Sub UpdateSpeedOptions(ByVal mode As String, ByVal speed As String)
        ' The speed text is parsed with the current culture, so its decimal separator has to match
        ' that culture.
        Dim ds As Double = Double.Parse(speed, CultureInfo.CurrentCulture)

        FontCombo.Items.Clear()
        Select Case mode
            Case "bpsk", "qpsk-L", "qpsk-U"
                FontCombo.Items.Add(31)
                FontCombo.Items.Add(63)
                FontCombo.Items.Add(125)
                FontCombo.Items.Add(250)
                ' Speeds map by thresholds: 31.25 gives 31, 62.5 gives 63, 125 gives 125 and 250
                ' gives 250. At 251 or above, nothing is appended or selected.
                If ds < 32 Then
                    StatusFrameLabel.Text = StatusFrameLabel.Text + "31"
                    FontCombo.SelectedIndex = 0
                ElseIf ds < 63 Then
                    StatusFrameLabel.Text = StatusFrameLabel.Text + "63"
                    FontCombo.SelectedIndex = 1
                ElseIf ds < 126 Then
                    StatusFrameLabel.Text = StatusFrameLabel.Text + "125"
                    FontCombo.SelectedIndex = 2
                ElseIf ds < 251 Then
                    StatusFrameLabel.Text = StatusFrameLabel.Text + "250"
                    FontCombo.SelectedIndex = 3
                End If
            Case "mfsk-L", "mfsk-U"
                FontCombo.Items.Add(16)
                FontCombo.Items.Add(31)
                ' 15.625 gives 16 and 31.25 gives 31. At 31.3 or above, nothing is selected.
                If ds < 17 Then
                    StatusFrameLabel.Text = StatusFrameLabel.Text + "16"
                    FontCombo.SelectedIndex = 0
                ElseIf ds < 31.3 Then
                    StatusFrameLabel.Text = StatusFrameLabel.Text + "31"
                    FontCombo.SelectedIndex = 1

                End If

            ' RTTY always selects 45, whatever the speed.
            Case "rtty-L", "rtty-U"
                FontCombo.Items.Add(45)
                FontCombo.Items.Add(75)
                FontCombo.Items.Add(100)
                StatusFrameLabel.Text = StatusFrameLabel.Text + "45"
                FontCombo.SelectedIndex = 0

            ' Mode names are matched case-sensitively, so any other spelling lands here with a
            ' single 31 option.
            Case Else
                FontCombo.Items.Add(31)
                StatusFrameLabel.Text = StatusFrameLabel.Text + "31"
                FontCombo.SelectedIndex = 0

        End Select

    End Sub
End Class
