' Routes received text, clicks and key presses between the form's decoder panes, preset buttons
' and macro keys. The AppendKeyToPane methods take one received packet at a time for nine rich
' text panes. They keep each pane near 1024 characters and recolor it and two labels depending on
' whether its text contains ReplaceText. Preset and carrier handlers copy a stored center value
' into ActiveRadio.wRxCarrier(0), and the preset handlers also load a callsign from a label. Macro
' keys work in two banks of twelve: ShowPageBank labels them from MacroStore,
' HandlePanelButtonClick maps a click to a slot, and SendPage expands that slot through
' ExpandMacros and appends it to OutputBox. AnimationTimer.Tag holds the slot so OnSendTimerTick
' can send it again.
Imports System.IO

Partial Public NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

#Region "High Contrast Windows"

    'RTB's
    Private Sub AppendKeyToPane1(ByVal packet As [String])
        ' Each call handles one packet. A backspace removes the last character; anything else is
        ' appended after an optional trim. The caret is then moved to the end and the pane is
        ' recolored against ReplaceText. The panes below repeat these steps with other controls
        ' and colors.
        If packet = Microsoft.VisualBasic.vbBack.ToString() Then
            ' The length check keeps Select from getting a negative start on an empty box, which
            ' would throw.
            If ScriptBox.Text.Length > 0 Then ' at least one character
                ScriptBox.Select(ScriptBox.TextLength - 1, 1)
                ScriptBox.SelectedText = ""
            End If
        Else
            ' chop after 1024 chars
            If ScriptBox.Text.Length > 1024 Then
                ' Only the first character is dropped per call. A box at 1025 characters falls to
                ' 1024 and a one-character packet brings it back to 1025, so single-character
                ' packets never grow it past that; longer packets can.
                ScriptBox.Select(0, 1)
                ScriptBox.SelectedRtf = [String].Empty
            End If

            ' A carriage return is shown as a space, so a received line break still separates
            ' words but never starts a new line in the pane.
            If packet = Microsoft.VisualBasic.vbCr.ToString() Then
                ScriptBox.AppendText(" ")
            Else
                ScriptBox.AppendText(packet)
            End If
        End If

        ' With the caret at the end and HideSelection off, the caret at the newest text stays
        ' visible even though focus is kept on OutputBox.
        ScriptBox.SelectionStart = ScriptBox.Text.Length
        ScriptBox.HideSelection = False

        ' With ReplaceText empty the colors are not touched, so a pane keeps whatever color the
        ' last non-empty comparison gave it.
        If ReplaceText <> "" Then

            ' Only the pane text is lowercased, so a ReplaceText that contains upper-case letters
            ' never matches. The text is first passed through TrimTextToWidth with the box's font
            ' and width, and only what that returns is searched. For example, with ReplaceText
            ' "cq", a pane whose trimmed text holds "CQ TEST" matches and turns GridColor.
            If TrimTextToWidth(ScriptBox.Text, ScriptBox.Font, ScriptBox.Width).ToLower.Contains(ReplaceText) Then
                ScriptBox.BackColor = GridColor 'Match
                ' FieldLabel15 is also the label that OnPresetCall8Selected copies its callsign
                ' from.
                FieldLabel7.BackColor = GridColor
                FieldLabel15.BackColor = GridColor
            Else
                ' Odd-numbered panes use HighlightColor for no match and even-numbered panes use
                ' BorderColor.
                ScriptBox.BackColor = HighlightColor 'NoMatch
                FieldLabel7.BackColor = HighlightColor
                FieldLabel15.BackColor = HighlightColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as AppendKeyToPane1, for EditorBox8 with ItemLabel8 and BearingLabel, using
    ''' BorderColor on no match. BearingLabel is the callsign source for OnPresetCall9Selected.
    ''' </summary>
    Private Sub AppendKeyToPane2(ByVal packet As [String])
        If packet = Microsoft.VisualBasic.vbBack.ToString() Then
            If EditorBox8.Text.Length > 0 Then ' at least one character
                EditorBox8.Select(EditorBox8.TextLength - 1, 1)
                EditorBox8.SelectedText = ""
            End If
        Else
            ' chop after 1024 chars
            If EditorBox8.Text.Length > 1024 Then
                EditorBox8.Select(0, 1)
                EditorBox8.SelectedRtf = [String].Empty
            End If

            If packet = Microsoft.VisualBasic.vbCr.ToString() Then
                EditorBox8.AppendText(" ")
            Else
                EditorBox8.AppendText(packet)
            End If
        End If

        EditorBox8.SelectionStart = EditorBox8.Text.Length
        EditorBox8.HideSelection = False

        If ReplaceText <> "" Then

            If TrimTextToWidth(EditorBox8.Text, EditorBox8.Font, EditorBox8.Width).ToLower.Contains(ReplaceText) Then
                EditorBox8.BackColor = GridColor 'Match
                ItemLabel8.BackColor = GridColor
                BearingLabel.BackColor = GridColor
            Else
                EditorBox8.BackColor = BorderColor 'NoMatch
                ItemLabel8.BackColor = BorderColor
                BearingLabel.BackColor = BorderColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for EditorBox7 with ItemLabel7 and ItemLabel12, using HighlightColor on no match.
    ''' ItemLabel12 feeds OnPresetCall10Selected.
    ''' </summary>
    Private Sub AppendKeyToPane3(ByVal packet As [String])
        If packet = Microsoft.VisualBasic.vbBack.ToString() Then
            If EditorBox7.Text.Length > 0 Then ' at least one character
                EditorBox7.Select(EditorBox7.TextLength - 1, 1)
                EditorBox7.SelectedText = ""
            End If
        Else
            ' chop after 1024 chars
            If EditorBox7.Text.Length > 1024 Then
                EditorBox7.Select(0, 1)
                EditorBox7.SelectedRtf = [String].Empty
            End If

            If packet = Microsoft.VisualBasic.vbCr.ToString() Then
                EditorBox7.AppendText(" ")
            Else
                EditorBox7.AppendText(packet)
            End If
        End If

        EditorBox7.SelectionStart = EditorBox7.Text.Length
        EditorBox7.HideSelection = False

        If ReplaceText <> "" Then

            If TrimTextToWidth(EditorBox7.Text, EditorBox7.Font, EditorBox7.Width).ToLower.Contains(ReplaceText) Then
                EditorBox7.BackColor = GridColor 'Match
                ItemLabel7.BackColor = GridColor
                ItemLabel12.BackColor = GridColor
            Else
                EditorBox7.BackColor = HighlightColor 'NoMatch
                ItemLabel7.BackColor = HighlightColor
                ItemLabel12.BackColor = HighlightColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for EditorBox6 with ItemLabel6 and ItemLabel14, using BorderColor on no match.
    ''' ItemLabel14 feeds OnPresetCall11Selected.
    ''' </summary>
    Private Sub AppendKeyToPane4(ByVal packet As [String])
        If packet = Microsoft.VisualBasic.vbBack.ToString() Then
            If EditorBox6.Text.Length > 0 Then ' at least one character
                EditorBox6.Select(EditorBox6.TextLength - 1, 1)
                EditorBox6.SelectedText = ""
            End If
        Else
            ' chop after 1024 chars
            If EditorBox6.Text.Length > 1024 Then
                EditorBox6.Select(0, 1)
                EditorBox6.SelectedRtf = [String].Empty
            End If

            If packet = Microsoft.VisualBasic.vbCr.ToString() Then
                EditorBox6.AppendText(" ")
            Else
                EditorBox6.AppendText(packet)
            End If
        End If

        EditorBox6.SelectionStart = EditorBox6.Text.Length
        EditorBox6.HideSelection = False

        If ReplaceText <> "" Then

            If TrimTextToWidth(EditorBox6.Text, EditorBox6.Font, EditorBox6.Width).ToLower.Contains(ReplaceText) Then
                EditorBox6.BackColor = GridColor 'Match
                ItemLabel6.BackColor = GridColor
                ItemLabel14.BackColor = GridColor
            Else
                EditorBox6.BackColor = BorderColor 'NoMatch
                ItemLabel6.BackColor = BorderColor
                ItemLabel14.BackColor = BorderColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for EditorBox5 with ItemLabel5 and ItemLabel15, using HighlightColor on no match.
    ''' ItemLabel15 feeds OnPresetCall12Selected.
    ''' </summary>
    Private Sub AppendKeyToPane5(ByVal packet As [String])
        If packet = Microsoft.VisualBasic.vbBack.ToString() Then
            If EditorBox5.Text.Length > 0 Then ' at least one character
                EditorBox5.Select(EditorBox5.TextLength - 1, 1)
                EditorBox5.SelectedText = ""
            End If
        Else
            ' chop after 1024 chars
            If EditorBox5.Text.Length > 1024 Then
                EditorBox5.Select(0, 1)
                EditorBox5.SelectedRtf = [String].Empty
            End If

            If packet = Microsoft.VisualBasic.vbCr.ToString() Then
                EditorBox5.AppendText(" ")
            Else
                EditorBox5.AppendText(packet)
            End If
        End If

        EditorBox5.SelectionStart = EditorBox5.Text.Length
        EditorBox5.HideSelection = False

        If ReplaceText <> "" Then

            If TrimTextToWidth(EditorBox5.Text, EditorBox5.Font, EditorBox5.Width).ToLower.Contains(ReplaceText) Then
                EditorBox5.BackColor = GridColor 'Match
                ItemLabel5.BackColor = GridColor
                ItemLabel15.BackColor = GridColor
            Else
                EditorBox5.BackColor = HighlightColor 'NoMatch
                ItemLabel5.BackColor = HighlightColor
                ItemLabel15.BackColor = HighlightColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for EditorBox4 with ItemLabel4 and ElevationLabel, using BorderColor on no match.
    ''' ElevationLabel feeds OnPresetCall13Selected.
    ''' </summary>
    Private Sub AppendKeyToPane6(ByVal packet As [String])
        If packet = Microsoft.VisualBasic.vbBack.ToString() Then
            If EditorBox4.Text.Length > 0 Then ' at least one character
                EditorBox4.Select(EditorBox4.TextLength - 1, 1)
                EditorBox4.SelectedText = ""
            End If
        Else
            ' chop after 1024 chars
            If EditorBox4.Text.Length > 1024 Then
                EditorBox4.Select(0, 1)
                EditorBox4.SelectedRtf = [String].Empty
            End If

            If packet = Microsoft.VisualBasic.vbCr.ToString() Then
                EditorBox4.AppendText(" ")
            Else
                EditorBox4.AppendText(packet)
            End If
        End If

        EditorBox4.SelectionStart = EditorBox4.Text.Length
        EditorBox4.HideSelection = False

        If ReplaceText <> "" Then

            If TrimTextToWidth(EditorBox4.Text, EditorBox4.Font, EditorBox4.Width).ToLower.Contains(ReplaceText) Then
                EditorBox4.BackColor = GridColor 'Match
                ItemLabel4.BackColor = GridColor
                ElevationLabel.BackColor = GridColor
            Else
                EditorBox4.BackColor = BorderColor 'NoMatch
                ItemLabel4.BackColor = BorderColor
                ElevationLabel.BackColor = BorderColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for EditorBox3 with ItemLabel3 and ItemLabel9, using HighlightColor on no match.
    ''' ItemLabel9 feeds OnPresetCall14Selected.
    ''' </summary>
    Private Sub AppendKeyToPane7(ByVal packet As [String])
        If packet = Microsoft.VisualBasic.vbBack.ToString() Then
            If EditorBox3.Text.Length > 0 Then ' at least one character
                EditorBox3.Select(EditorBox3.TextLength - 1, 1)
                EditorBox3.SelectedText = ""
            End If
        Else
            ' chop after 1024 chars
            If EditorBox3.Text.Length > 1024 Then
                EditorBox3.Select(0, 1)
                EditorBox3.SelectedRtf = [String].Empty
            End If

            If packet = Microsoft.VisualBasic.vbCr.ToString() Then
                EditorBox3.AppendText(" ")
            Else
                EditorBox3.AppendText(packet)
            End If
        End If

        EditorBox3.SelectionStart = EditorBox3.Text.Length
        EditorBox3.HideSelection = False

        If ReplaceText <> "" Then

            If TrimTextToWidth(EditorBox3.Text, EditorBox3.Font, EditorBox3.Width).ToLower.Contains(ReplaceText) Then
                EditorBox3.BackColor = GridColor 'Match
                ItemLabel3.BackColor = GridColor
                ItemLabel9.BackColor = GridColor
            Else
                EditorBox3.BackColor = HighlightColor 'NoMatch
                ItemLabel3.BackColor = HighlightColor
                ItemLabel9.BackColor = HighlightColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for EditorBox2 with ItemLabel2 and ItemLabel11, using BorderColor on no match.
    ''' ItemLabel11 feeds OnPresetCall15Selected.
    ''' </summary>
    Private Sub AppendKeyToPane8(ByVal packet As [String])
        If packet = Microsoft.VisualBasic.vbBack.ToString() Then
            If EditorBox2.Text.Length > 0 Then ' at least one character
                EditorBox2.Select(EditorBox2.TextLength - 1, 1)
                EditorBox2.SelectedText = ""
            End If
        Else
            ' chop after 1024 chars
            If EditorBox2.Text.Length > 1024 Then
                EditorBox2.Select(0, 1)
                EditorBox2.SelectedRtf = [String].Empty
            End If

            If packet = Microsoft.VisualBasic.vbCr.ToString() Then
                EditorBox2.AppendText(" ")
            Else
                EditorBox2.AppendText(packet)
            End If
        End If

        EditorBox2.SelectionStart = EditorBox2.Text.Length
        EditorBox2.HideSelection = False

        If ReplaceText <> "" Then

            If TrimTextToWidth(EditorBox2.Text, EditorBox2.Font, EditorBox2.Width).ToLower.Contains(ReplaceText) Then
                EditorBox2.BackColor = GridColor 'Match
                ItemLabel2.BackColor = GridColor
                ItemLabel11.BackColor = GridColor
            Else
                EditorBox2.BackColor = BorderColor 'NoMatch
                ItemLabel2.BackColor = BorderColor
                ItemLabel11.BackColor = BorderColor
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for EditorBox1 with ItemLabel1 and AzimuthLabel, using HighlightColor on no
    ''' match. AzimuthLabel feeds OnPresetCall16Selected.
    ''' </summary>
    Private Sub AppendKeyToPane9(ByVal packet As [String])
        If packet = Microsoft.VisualBasic.vbBack.ToString() Then
            If EditorBox1.Text.Length > 0 Then ' at least one character
                EditorBox1.Select(EditorBox1.TextLength - 1, 1)
                EditorBox1.SelectedText = ""
            End If
        Else
            ' chop after 1024 chars
            If EditorBox1.Text.Length > 1024 Then
                EditorBox1.Select(0, 1)
                EditorBox1.SelectedRtf = [String].Empty
            End If

            If packet = Microsoft.VisualBasic.vbCr.ToString() Then
                EditorBox1.AppendText(" ")
            Else
                EditorBox1.AppendText(packet)
            End If
        End If

        EditorBox1.SelectionStart = EditorBox1.Text.Length
        EditorBox1.HideSelection = False

        If ReplaceText <> "" Then

            If TrimTextToWidth(EditorBox1.Text, EditorBox1.Font, EditorBox1.Width).ToLower.Contains(ReplaceText) Then
                EditorBox1.BackColor = GridColor 'Match
                ItemLabel1.BackColor = GridColor
                AzimuthLabel.BackColor = GridColor
            Else
                EditorBox1.BackColor = HighlightColor 'NoMatch
                ItemLabel1.BackColor = HighlightColor
                AzimuthLabel.BackColor = HighlightColor
            End If
        End If
    End Sub

    'Receive-To-memory buttons
    Private Sub OnPresetCall1Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Retunes by copying center slot 1 into wRxCarrier(0), loads the callsign from FieldLabel1
        ' and then calls RefreshCallsign. Presets 2 to 16 repeat this with center slot N and their
        ' own label.
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(1)
        CallsignTextBox.Text = FieldLabel1.Text
        RefreshCallsign()


        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            ' The callsign goes to LogSearchDecoder only when bFrameCollapsed2 is False and
            ' ReportMenuItem is checked. The value is read from the text box after RefreshCallsign
            ' has returned, not from the label.
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        ' Focus returns to OutputBox, so keys typed after the click go there.
        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Preset 2 uses center slot 2 and takes the callsign from FieldLabel6.
    ''' </summary>
    Private Sub OnPresetCall2Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(2)
        CallsignTextBox.Text = FieldLabel6.Text
        RefreshCallsign()

        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Preset 3 uses center slot 3 and takes the callsign from CallLabel.
    ''' </summary>
    Private Sub OnPresetCall3Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(3)
        CallsignTextBox.Text = CallLabel.Text
        RefreshCallsign()

        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Preset 4 uses center slot 4 and takes the callsign from FieldLabel4.
    ''' </summary>
    Private Sub OnPresetCall4Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(4)
        CallsignTextBox.Text = FieldLabel4.Text
        RefreshCallsign()

        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        OutputBox.Focus()
    End Sub

    Private Sub OnPresetCall5Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(5)
        CallsignTextBox.Text = FieldLabel3.Text
        RefreshCallsign()

        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        OutputBox.Focus()
    End Sub

    Private Sub OnPresetCall6Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(6)
        CallsignTextBox.Text = FieldLabel2.Text
        RefreshCallsign()

        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Preset 7 uses center slot 7 and takes the callsign from DistanceLabel.
    ''' </summary>
    Private Sub OnPresetCall7Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(7)
        CallsignTextBox.Text = DistanceLabel.Text
        RefreshCallsign()

        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Presets 8 to 16 read the labels that the AppendKeyToPane methods color, starting here with
    ''' FieldLabel15 from pane 1.
    ''' </summary>
    Private Sub OnPresetCall8Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(8)
        CallsignTextBox.Text = FieldLabel15.Text
        RefreshCallsign()

        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        OutputBox.Focus()
    End Sub

    Private Sub OnPresetCall9Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(9)
        CallsignTextBox.Text = BearingLabel.Text
        RefreshCallsign()

        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        OutputBox.Focus()
    End Sub

    Private Sub OnPresetCall10Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(10)
        CallsignTextBox.Text = ItemLabel12.Text
        RefreshCallsign()

        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        OutputBox.Focus()
    End Sub

    Private Sub OnPresetCall11Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(11)
        CallsignTextBox.Text = ItemLabel14.Text
        RefreshCallsign()

        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        OutputBox.Focus()
    End Sub

    Private Sub OnPresetCall12Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(12)
        CallsignTextBox.Text = ItemLabel15.Text
        RefreshCallsign()

        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        OutputBox.Focus()
    End Sub

    Private Sub OnPresetCall13Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(13)
        CallsignTextBox.Text = ElevationLabel.Text
        RefreshCallsign()

        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        OutputBox.Focus()
    End Sub

    Private Sub OnPresetCall14Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(14)
        CallsignTextBox.Text = ItemLabel9.Text
        RefreshCallsign()

        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        OutputBox.Focus()
    End Sub

    Private Sub OnPresetCall15Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(15)
        CallsignTextBox.Text = ItemLabel11.Text
        RefreshCallsign()

        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        OutputBox.Focus()
    End Sub

    Private Sub OnPresetCall16Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(16)
        CallsignTextBox.Text = AzimuthLabel.Text
        RefreshCallsign()

        'Call Frame ***
        If bFrameCollapsed2 = False AndAlso ReportMenuItem.Checked = True Then
            LogSearchDecoder.SubmitWord(CallsignTextBox.Text)
        End If

        OutputBox.Focus()
    End Sub

    'MultiRX buttons
    Private Sub OnCarrierCenter1Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Does the same retune as the preset handlers, copying center slot 1 into wRxCarrier(0),
        ' but leaves the callsign and log search alone. Handlers 2 to 16 use slots 2 to 16. Every
        ' handler in this file writes only index 0 of wRxCarrier.
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(1)
        OutputBox.Focus()
    End Sub

    Private Sub OnCarrierCenter2Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(2)
        OutputBox.Focus()
    End Sub

    Private Sub OnCarrierCenter3Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(3)
        OutputBox.Focus()
    End Sub

    Private Sub OnCarrierCenter4Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(4)
        OutputBox.Focus()
    End Sub

    Private Sub OnCarrierCenter5Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(5)
        OutputBox.Focus()
    End Sub

    Private Sub OnCarrierCenter6Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(6)
        OutputBox.Focus()
    End Sub

    Private Sub OnCarrierCenter7Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(7)
        OutputBox.Focus()
    End Sub

    Private Sub OnCarrierCenter8Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(8)
        OutputBox.Focus()
    End Sub

    Private Sub OnCarrierCenter9Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(9)
        OutputBox.Focus()
    End Sub

    Private Sub OnCarrierCenter10Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(10)
        OutputBox.Focus()
    End Sub

    Private Sub OnCarrierCenter11Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(11)
        OutputBox.Focus()
    End Sub

    Private Sub OnCarrierCenter12Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(12)
        OutputBox.Focus()
    End Sub

    Private Sub OnCarrierCenter13Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(13)
        OutputBox.Focus()
    End Sub

    Private Sub OnCarrierCenter14Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(14)
        OutputBox.Focus()
    End Sub

    Private Sub OnCarrierCenter15Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(15)
        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Slot 16 is the highest center index read here, so wRxCenter needs at least 17 entries or
    ''' these handlers throw.
    ''' </summary>
    Private Sub OnCarrierCenter16Selected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActiveRadio.wRxCarrier(0) = ActiveRadio.wRxCenter(16)
        OutputBox.Focus()
    End Sub

    'Prevent spacebar press
    Private Sub SuppressKeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Marking the event handled discards any character key, not only the space bar, and focus
        ' moves to OutputBox for the next key. SuppressKeyPress2 to 8 do the same.
        e.Handled = True ' ignore keypresses
        OutputBox.Focus()
    End Sub

    Private Sub SuppressKeyPress2(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True ' ignore keypresses
        OutputBox.Focus()
    End Sub

    Private Sub SuppressKeyPress3(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True ' ignore keypresses
        OutputBox.Focus()
    End Sub

    Private Sub SuppressKeyPress4(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True ' ignore keypresses
        OutputBox.Focus()
    End Sub

    Private Sub SuppressKeyPress5(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True ' ignore keypresses
        OutputBox.Focus()
    End Sub

    Private Sub SuppressKeyPress6(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True ' ignore keypresses
        OutputBox.Focus()
    End Sub

    Private Sub SuppressKeyPress7(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True ' ignore keypresses
        OutputBox.Focus()
    End Sub

    Private Sub SuppressKeyPress8(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True ' ignore keypresses
        OutputBox.Focus()
    End Sub

    ''' <summary>
    ''' Runs the same clear sequence as the &lt;MULTICLEAR&gt; tag in ExpandMacros. Fields are
    ''' cleared and restyled before RxCallDecoder and the sixteen channel decoders are reset. Unlike
    ''' that tag, it does not check ReceiveSplitPanel and does not change IsInitialized.
    ''' </summary>
    Private Sub OnShownResetPanels(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ClearDisplayFields()
        ApplyDisplayStyle()

        RxCallDecoder.Reset()
        ChannelDecoder1.Reset()
        ChannelDecoder2.Reset()
        ChannelDecoder3.Reset()
        ChannelDecoder4.Reset()
        ChannelDecoder5.Reset()
        ChannelDecoder6.Reset()
        ChannelDecoder7.Reset()
        ChannelDecoder8.Reset()
        ChannelDecoder9.Reset()
        ChannelDecoder10.Reset()
        ChannelDecoder11.Reset()
        ChannelDecoder12.Reset()
        ChannelDecoder13.Reset()
        ChannelDecoder14.Reset()
        ChannelDecoder15.Reset()
        ChannelDecoder16.Reset()

    End Sub

#End Region

    ''' <summary>
    ''' Chooses which half of the twenty-four macro slots the twelve buttons show. Checked shows
    ''' slots 12 to 23; unchecked shows slots 0 to 11.
    ''' </summary>
    Private Sub OnPageBankToggled(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If AutoSaveCheck.Checked = True Then
            ShowPageBank(12)

        Else
            ShowPageBank(0)

        End If
    End Sub

    ''' <summary>
    ''' Each of the nine mouse-down handlers passes its arguments straight to
    ''' HandlePanelButtonClick, so the button's own Name decides which macro runs.
    ''' </summary>
    Private Sub OnPanelButtonMouseDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandlePanelButtonClick(sender, e)

    End Sub

    Private Sub OnPanelButtonMouseDown2(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandlePanelButtonClick(sender, e)

    End Sub

    Private Sub OnPanelButtonMouseDown3(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandlePanelButtonClick(sender, e)

    End Sub


    Private Sub OnPanelButtonMouseDown4(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandlePanelButtonClick(sender, e)

    End Sub

    Private Sub OnPanelButtonMouseDown5(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandlePanelButtonClick(sender, e)

    End Sub

    Private Sub OnPanelButtonMouseDown6(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandlePanelButtonClick(sender, e)

    End Sub

    Private Sub OnPanelButtonMouseDown7(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandlePanelButtonClick(sender, e)

    End Sub

    Private Sub OnPanelButtonMouseDown8(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandlePanelButtonClick(sender, e)
    End Sub

    Private Sub OnPanelButtonMouseDown9(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandlePanelButtonClick(sender, e)

    End Sub

    ''' <summary>
    ''' Turns a mouse-down on a macro button into a slot number: the right button edits that slot
    ''' and the left button sends it. Senders that are not Buttons do nothing, and other mouse
    ''' buttons are ignored.
    ''' </summary>
    Private Sub HandlePanelButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If TypeOf sender Is System.Windows.Forms.Button Then
            Dim PB As System.Windows.Forms.Button = TryCast(sender, System.Windows.Forms.Button)
            ' The Name must be four characters followed by a decimal number, which is made
            ' zero-based. For example, a name whose text after its first four characters is "7"
            ' gives i = 6. A non-numeric remainder makes Convert.ToInt32 throw FormatException.
            Dim i As Int32 = System.Convert.ToInt32(PB.Name.Substring(4, PB.Name.Length - 4)) - 1
            Dim j As Int32 = 0

            ' The bank offset is 12 when the page toggle is checked or a one-shot "shift" marker
            ' is in its Tag, and 0 otherwise. Key i therefore maps to slot i or i + 12; for
            ' example, i = 2 becomes slot 14 on the second bank. Tag must not be Nothing here,
            ' because ToString is called on it.
            If AutoSaveCheck.Checked = True OrElse AutoSaveCheck.Tag.ToString = "shift" Then
                j = 12
            End If

            If e.Button = MouseButtons.Right Then
                MacroEditor.SetMacroId(i + j)
                ' ShowDialog blocks until the editor closes, so the captions below are refreshed
                ' from MacroStore only after the dialog is gone.
                MacroEditor.ShowDialog()
                ' A "shift" marker is used up by one right-click: the view goes back to bank 0 and
                ' Tag becomes an empty string rather than Nothing, so the ToString calls above
                ' keep working.
                If AutoSaveCheck.Tag.ToString = "shift" Then
                    ShowPageBank(0)
                    AutoSaveCheck.Tag = ""
                Else
                    ShowPageBank(j)
                End If

            ElseIf e.Button = MouseButtons.Left Then ' left button
                ' A non-Nothing AnimationTimer.Tag means a timed resend is armed. It is cancelled,
                ' and the output and counters are reset, before the new slot is sent. SendPage
                ' sets a fresh Tag if the new slot has its own timer.
                If AnimationTimer.Tag IsNot Nothing Then
                    AnimationTimer.Enabled = False
                    AnimationTimer.Tag = Nothing
                    OutputBox.Clear()
                    ActiveCount = 0
                    PendingCount = 0
                    RetryCount = 0
                    ErrorCount = 0
                End If

                SendPage(i + j)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Labels and colors the twelve macro buttons from MacroStore slots q to q + 11; the callers in
    ''' this file pass 0 or 12. A new MacroStore is created on each call.
    ''' </summary>
    Public Sub ShowPageBank(ByVal q As Int32)
        Dim obk As New MacroStore

        ExportButton.Text = obk.GetKeyName(q)
        StopButton.Text = obk.GetKeyName(1 + q)
        PauseButton.Text = obk.GetKeyName(2 + q)
        PlayButton.Text = obk.GetKeyName(3 + q)
        ZoomOutButton.Text = obk.GetKeyName(4 + q)
        ZoomInButton.Text = obk.GetKeyName(5 + q)
        RedoButton.Text = obk.GetKeyName(6 + q)
        UndoButton.Text = obk.GetKeyName(7 + q)
        ResetButton.Text = obk.GetKeyName(8 + q)
        ApplyButton.Text = obk.GetKeyName(9 + q)
        SaveButton.Text = obk.GetKeyName(10 + q)
        OpenButton.Text = obk.GetKeyName(11 + q)

        ExportButton.BackColor = obk.GetButtonColor(q)
        StopButton.BackColor = obk.GetButtonColor(1 + q)
        PauseButton.BackColor = obk.GetButtonColor(2 + q)
        PlayButton.BackColor = obk.GetButtonColor(3 + q)
        ZoomOutButton.BackColor = obk.GetButtonColor(4 + q)
        ZoomInButton.BackColor = obk.GetButtonColor(5 + q)
        RedoButton.BackColor = obk.GetButtonColor(6 + q)
        UndoButton.BackColor = obk.GetButtonColor(7 + q)
        ResetButton.BackColor = obk.GetButtonColor(8 + q)
        ApplyButton.BackColor = obk.GetButtonColor(9 + q)
        SaveButton.BackColor = obk.GetButtonColor(10 + q)
        OpenButton.BackColor = obk.GetButtonColor(11 + q)

        ' GetDefaultColor's result goes to UseVisualStyleBackColor. When that is True, WinForms
        ' paints the themed background instead of the BackColor set above.
        ExportButton.UseVisualStyleBackColor = obk.GetDefaultColor(q)
        StopButton.UseVisualStyleBackColor = obk.GetDefaultColor(1 + q)
        PauseButton.UseVisualStyleBackColor = obk.GetDefaultColor(2 + q)
        PlayButton.UseVisualStyleBackColor = obk.GetDefaultColor(3 + q)
        ZoomOutButton.UseVisualStyleBackColor = obk.GetDefaultColor(4 + q)
        ZoomInButton.UseVisualStyleBackColor = obk.GetDefaultColor(5 + q)
        RedoButton.UseVisualStyleBackColor = obk.GetDefaultColor(6 + q)
        UndoButton.UseVisualStyleBackColor = obk.GetDefaultColor(7 + q)
        ResetButton.UseVisualStyleBackColor = obk.GetDefaultColor(8 + q)
        ApplyButton.UseVisualStyleBackColor = obk.GetDefaultColor(9 + q)
        SaveButton.UseVisualStyleBackColor = obk.GetDefaultColor(10 + q)
        OpenButton.UseVisualStyleBackColor = obk.GetDefaultColor(11 + q)

    End Sub

    ''' <summary>
    ''' Sends macro slot k: it expands the tags, arms a repeat when the slot has a timer, passes the
    ''' text to ProcessControlCodes and appends what remains to OutputBox.
    ''' </summary>
    Private Sub SendPage(ByVal k As Int32)

        Dim ob As New MacroStore

        ' Expansion comes first, so tag side effects such as logging or clearing panes happen
        ' before the repeat setup below.
        Dim sPhrase As String = ExpandMacros(ob.GetKeyMacro(k))

        ' GetTimer returns seconds as text, and "0" means no repeat. A value of "5" gives an
        ' Interval of 5000 ms, while a non-numeric value makes Integer.Parse throw. The timer is
        ' not enabled in this method.
        If ob.GetTimer(k) <> "0" Then
            AnimationTimer.Interval = Integer.Parse(ob.GetTimer(k)) * 1000
            ' The macro index is kept in Tag so the tick handler can send the same macro again.
            ' OnTxStateChanged starts the timer when the transmission ends.
            AnimationTimer.Tag = k.ToString

            ' When a repeat is armed, the output box and the four counters are reset, so the
            ' expanded text replaces the previous contents instead of adding to them.
            OutputBox.Clear()
            ActiveCount = 0
            PendingCount = 0
            RetryCount = 0
            ErrorCount = 0

        End If

        ' ProcessControlCodes gets the text while it still holds the single-character markers that
        ' ExpandMacros put in place of tags such as <TX> and <RX>.
        ProcessControlCodes(sPhrase)

        If sPhrase <> "" Then
            ' Only the » marker is stripped before display; the other marker characters are
            ' appended to OutputBox as they are.
            sPhrase = sPhrase.Replace("»", "")
        End If

        ' A macro that expands to exactly a carriage return and line feed adds nothing to the box.
        ' Any other result, including an empty string, is appended.
        If sPhrase <> vbCrLf Then
            OutputBox.AppendText(sPhrase)

        End If

        ' The caret is moved to the end with HideSelection off, the same way the panes above do
        ' it, so the newest output stays in view.
        OutputBox.SelectionStart = OutputBox.Text.Length
        OutputBox.HideSelection = False

        OutputBox.Focus()

    End Sub

    ''' <summary>
    ''' Rewrites tags in sText until none of the listed tags remain. Each pass tests the tags in the
    ''' fixed order below, replaces every occurrence of the first one found and starts over, so text
    ''' brought in by a replacement is scanned again. For example, "&lt;CALL&gt;&lt;GRAB&gt;" still
    ''' runs GetSelectedCallsign before &lt;CALL&gt; is filled in, because &lt;GRAB&gt; is tested
    ''' first.
    ''' </summary>
    Private Function ExpandMacros(ByVal sText As String) As String
        Dim info As New OperatorInfo
        ' The UTC time is captured once, so <TIME>, <TIMEHHMM> and <DATE> in one macro all show
        ' the same instant.
        Dim utcNow As DateTime = DateTime.UtcNow
        Dim bLoop As Boolean = True

        While bLoop
            ' Each search string includes its angle brackets, so similar names never match each
            ' other. "<MYCALL>" does not contain "<CALL>", and "<LOGANDCLEAR>" does not contain
            ' "<LOG>".
            If sText.IndexOf("<MYCALL>") > -1 Then
                sText = sText.Replace("<MYCALL>", info.GetCallsign())
            ElseIf sText.IndexOf("<GRAB>") > -1 Then
                ' GetSelectedCallsign runs once in the pass that finds <GRAB>, and all <GRAB>
                ' occurrences are then removed together, so repeating the tag does not run it
                ' again.
                GetSelectedCallsign()
                sText = sText.Replace("<GRAB>", "")
            ElseIf sText.IndexOf("<DELGRAB>") > -1 Then
                RemoveSelectedCallsign()
                sText = sText.Replace("<DELGRAB>", "")
            ElseIf sText.IndexOf("<CALL>") > -1 Then
                sText = sText.Replace("<CALL>", CallsignTextBox.Text)
            ElseIf sText.IndexOf("<MYNAME>") > -1 Then
                sText = sText.Replace("<MYNAME>", info.GetName())
            ElseIf sText.IndexOf("<NAME>") > -1 Then
                sText = sText.Replace("<NAME>", OperatorNameBox.Text)
            ElseIf sText.IndexOf("<MYCITY>") > -1 Then
                sText = sText.Replace("<MYCITY>", info.GetCity())
            ElseIf sText.IndexOf("<MYSTATE>") > -1 Then
                sText = sText.Replace("<MYSTATE>", info.GetState())
            ElseIf sText.IndexOf("<MYGRID>") > -1 Then
                sText = sText.Replace("<MYGRID>", info.GetGrid())
            ElseIf sText.IndexOf("<MYCOUNTY>") > -1 Then
                sText = sText.Replace("<MYCOUNTY>", info.GetCounty())
            ElseIf sText.IndexOf("<MYEMAIL>") > -1 Then
                sText = sText.Replace("<MYEMAIL>", info.GetEmail())
            ElseIf sText.IndexOf("<MYWEB>") > -1 Then
                sText = sText.Replace("<MYWEB>", info.GetWeb())
            ElseIf sText.IndexOf("<MYIOTA>") > -1 Then
                sText = sText.Replace("<MYIOTA>", info.GetIota())
            ElseIf sText.IndexOf("<MYCQZ>") > -1 Then
                sText = sText.Replace("<MYCQZ>", info.GetCqZone())
            ElseIf sText.IndexOf("<MYITUZ>") > -1 Then
                sText = sText.Replace("<MYITUZ>", info.GetItuZone())
            ElseIf sText.IndexOf("<MYEPC>") > -1 Then
                sText = sText.Replace("<MYEPC>", info.GetEpcNr())
            ElseIf sText.IndexOf("<MYTENX>") > -1 Then
                sText = sText.Replace("<MYTENX>", info.GetTenTenNr())
            ElseIf sText.IndexOf("<MYQSLVIA>") > -1 Then
                sText = sText.Replace("<MYQSLVIA>", info.GetQslVia())
            ElseIf sText.IndexOf("<QTH>") > -1 Then
                ' From here on, contact fields come from form controls. Which control feeds which
                ' tag is set only by these branches, not by the control names.
                sText = sText.Replace("<QTH>", DepthInput.Text)
            ElseIf sText.IndexOf("<STATE>") > -1 Then
                sText = sText.Replace("<STATE>", LookupNameBox.Text)
            ElseIf sText.IndexOf("<COUNTY>") > -1 Then
                sText = sText.Replace("<COUNTY>", AddressBox.Text)
            ElseIf sText.IndexOf("<GRID>") > -1 Then
                sText = sText.Replace("<GRID>", StateBox.Text)
            ElseIf sText.IndexOf("<IOTA>") > -1 Then
                sText = sText.Replace("<IOTA>", TimeInput.Text)
            ElseIf sText.IndexOf("<SERIALRXNR>") > -1 Then
                sText = sText.Replace("<SERIALRXNR>", UrlInput.Text)
            ElseIf sText.IndexOf("<SERIALTXNR>") > -1 Then
                sText = sText.Replace("<SERIALTXNR>", PasswordInput.Text)
            ElseIf sText.IndexOf("<CQZ>") > -1 Then
                sText = sText.Replace("<CQZ>", GridSquareBox.Text)
            ElseIf sText.IndexOf("<ITUZ>") > -1 Then
                sText = sText.Replace("<ITUZ>", DateInput.Text)
            ElseIf sText.IndexOf("<COMMENT>") > -1 Then
                sText = sText.Replace("<COMMENT>", ReplaceInput.Text)
            ElseIf sText.IndexOf("<NOTES>") > -1 Then
                sText = sText.Replace("<NOTES>", CommentInput.Text)
            ElseIf sText.IndexOf("<MYRST>") > -1 Then
                sText = sText.Replace("<MYRST>", HeightInput.Text)
            ElseIf sText.IndexOf("<RST>") > -1 Then
                sText = sText.Replace("<RST>", WidthInput.Text)
            ElseIf sText.IndexOf("<POWER>") > -1 Then
                sText = sText.Replace("<POWER>", NoteInput.Text)
            ElseIf sText.IndexOf("<MODE>") > -1 Then
                ' The mode text is built from the first mode and speed entries of ActiveRadio
                ' through ResolveModeName.
                Dim sMode As String = ActiveRadio.strMode(0)
                Dim dSpeed As Double = ActiveRadio.dblSpeed(0)
                sMode = ResolveModeName(sMode, dSpeed)
                sText = sText.Replace("<MODE>", sMode)
            ElseIf sText.IndexOf("<BAND>") > -1 Then
                ' A band must be selected; with no SelectedItem the ToString call throws
                ' NullReferenceException.
                sText = sText.Replace("<BAND>", BandComboBox.SelectedItem.ToString().ToLower())
            ElseIf sText.IndexOf("<COUNTRY>") > -1 Then
                sText = sText.Replace("<COUNTRY>", LookupCountry(CallsignTextBox.Text))
            ElseIf sText.IndexOf("<SN>") > -1 Then
                ' Drops the first four characters of StatusPathLabel, so text "ABCD42" gives "42".
                ' The label must hold at least four characters or Substring throws.
                Dim sSerial As String = StatusPathLabel.Text.Substring(4, StatusPathLabel.Text.Length - 4)
                sText = sText.Replace("<SN>", sSerial)
            ElseIf sText.IndexOf("<COMMENT>") > -1 Then
                sText = sText.Replace("<COMMENT>", ReplaceInput.Text)
            ElseIf sText.IndexOf("<NOTES>") > -1 Then
                sText = sText.Replace("<NOTES>", CommentInput.Text)
            ElseIf sText.IndexOf("<TX>") > -1 Then
                ' Transmit, receive and the other control tags become single marker characters,
                ' which reach ProcessControlCodes in SendPage.
                sText = sText.Replace("<TX>", "»")
            ElseIf sText.IndexOf("<RX>") > -1 Then
                sText = sText.Replace("<RX>", "¥")
            ElseIf sText.IndexOf("<TXRXTOGGLE>") > -1 Then
                ' <TXRXTOGGLE> becomes the transmit marker while IsRunning is True and the receive
                ' marker otherwise. The choice is fixed when the macro is expanded, not when it is
                ' sent.
                If IsRunning Then
                    sText = sText.Replace("<TXRXTOGGLE>", "»")
                Else
                    sText = sText.Replace("<TXRXTOGGLE>", "¥")
                End If
            ElseIf sText.IndexOf("<CWID>") > -1 Then
                sText = sText.Replace("<CWID>", "≈")
            ElseIf sText.IndexOf("<RXANDCLEAR>") > -1 Then
                sText = sText.Replace("<RXANDCLEAR>", "░")
            ElseIf sText.IndexOf("<LOG>") > -1 Then
                ' Saving needs a callsign. With an empty CallsignTextBox the tag is removed and
                ' nothing is logged.
                If CallsignTextBox.Text.Length > 0 Then
                    SaveQsoToLog()
                End If
                sText = sText.Replace("<LOG>", "")
            ElseIf sText.IndexOf("<LOGANDCLEAR>") > -1 Then
                If CallsignTextBox.Text.Length > 0 Then
                    SaveQsoToLog()
                End If
                ' ClearLogForm runs whether or not anything was saved. Field tags such as <CALL>
                ' and <NAME> are tested earlier in the chain, so their values are already in the
                ' text before the form is cleared, wherever they appear in the macro.
                ClearLogForm()
                sText = sText.Replace("<LOGANDCLEAR>", "")
            ElseIf sText.IndexOf("<RXCLEAR>") > -1 Then
                LogBox.Clear()
                ' IsInitialized is set to False both here and by <MULTICLEAR>.
                IsInitialized = False
                sText = sText.Replace("<RXCLEAR>", "")
            ElseIf sText.IndexOf("<MULTICLEAR>") > -1 Then
                ' The channel panes and decoders are cleared only while the second panel of
                ' ReceiveSplitPanel is showing; IsInitialized is reset either way.
                If Not ReceiveSplitPanel.Panel2Collapsed Then
                    ClearDisplayFields()
                    ApplyDisplayStyle()
                    RxCallDecoder.Reset()
                    ChannelDecoder1.Reset()
                    ChannelDecoder2.Reset()
                    ChannelDecoder3.Reset()
                    ChannelDecoder4.Reset()
                    ChannelDecoder5.Reset()
                    ChannelDecoder6.Reset()
                    ChannelDecoder7.Reset()
                    ChannelDecoder8.Reset()
                    ChannelDecoder9.Reset()
                    ChannelDecoder10.Reset()
                    ChannelDecoder11.Reset()
                    ChannelDecoder12.Reset()
                    ChannelDecoder13.Reset()
                    ChannelDecoder14.Reset()
                    ChannelDecoder15.Reset()
                    ChannelDecoder16.Reset()
                End If
                IsInitialized = False
                sText = sText.Replace("<MULTICLEAR>", "")
            ElseIf sText.IndexOf("<TXCLEAR>") > -1 Then
                ' This is the same reset of OutputBox and the four counters that SendPage does
                ' when it arms a repeat.
                OutputBox.Clear()
                ActiveCount = 0
                PendingCount = 0
                RetryCount = 0
                ErrorCount = 0
                sText = sText.Replace("<TXCLEAR>", "")
            ElseIf sText.IndexOf("<TIME>") > -1 Then
                Dim sTime As String = utcNow.ToString("HH:mm:ss")
                sText = sText.Replace("<TIME>", sTime)
            ElseIf sText.IndexOf("<TIMEHHMM>") > -1 Then
                Dim sTimeShort As String = utcNow.ToString("HH:mm")
                sText = sText.Replace("<TIMEHHMM>", sTimeShort)
            ElseIf sText.IndexOf("<DATE>") > -1 Then
                ' The values are always UTC. Month names in <DATE> follow the current culture, and
                ' the hours use the 24-hour clock.
                Dim sDate As String = utcNow.ToString("dd MMM yyyy")
                sText = sText.Replace("<DATE>", sDate)
            ElseIf sText.IndexOf("<FILE:") > -1 Then
                ' Only the first <FILE:...> is handled per pass; later ones are reached on
                ' following passes. For "A<FILE:n.txt>B": iStart = 7, sBefore = "A", sRest =
                ' "n.txt>B", iEnd = 5, sPath = "n.txt" and sAfter = "B".
                Dim iStart As Integer = sText.IndexOf("<FILE:") + 6
                Dim sBefore As String = sText.Substring(0, iStart - 6)
                Dim sRest As String = sText.Substring(iStart, sText.Length - iStart)
                ' The path runs up to the first '>' after "<FILE:". If there is no '>', only
                ' "<FILE:" is dropped and the rest of the text is kept.
                Dim iEnd As Integer = sRest.IndexOf(">")
                If iEnd < 0 Then
                    sText = sBefore & sRest
                    ' Continue While restarts the tag scan from the top with the shortened text.
                    Continue While
                End If
                Dim sPath As String = sRest.Substring(0, iEnd)
                Dim sAfter As String = sRest.Substring(iEnd + 1, sRest.Length - iEnd - 1)
                Dim sContent As String = ""
                ' A path that does not exist inserts nothing, but the tag is still removed. The
                ' file text joins sText, so any tags inside it are expanded on later passes.
                If File.Exists(sPath) Then
                    Dim reader As New StreamReader(sPath)
                    sContent = reader.ReadToEnd()
                    reader.Close()
                End If
                sText = sBefore & sContent & sAfter
            ElseIf sText.IndexOf("<MCDON>") > -1 Then
                ' The multi-channel and AFC switch tags also become marker characters for
                ' ProcessControlCodes.
                sText = sText.Replace("<MCDON>", "≡")
            ElseIf sText.IndexOf("<MCDOFF>") > -1 Then
                sText = sText.Replace("<MCDOFF>", "─")
            ElseIf sText.IndexOf("<AFCON>") > -1 Then
                sText = sText.Replace("<AFCON>", "║")
            ElseIf sText.IndexOf("<AFCOFF>") > -1 Then
                sText = sText.Replace("<AFCOFF>", "│")
            ElseIf sText.IndexOf("<CR>") > -1 Then
                sText = sText.Replace("<CR>", vbCr)
            ElseIf sText.IndexOf("<LF>") > -1 Then
                sText = sText.Replace("<LF>", vbLf)
            ElseIf sText.IndexOf("<CRLF>") > -1 Then
                sText = sText.Replace("<CRLF>", vbCr & vbLf)
            Else
                ' No listed tag remains, which ends the loop. Any other angle-bracket text is left
                ' unchanged.
                bLoop = False
            End If
        End While

        Return sText
    End Function

    ''' <summary>
    ''' Resends the slot stored in AnimationTimer.Tag and then disables the timer, so each arming
    ''' yields one tick. SendPage stores the slot and interval again, so the timer is ready to be
    ''' restarted for the next round.
    ''' </summary>
    Private Sub OnSendTimerTick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SendPage(System.Convert.ToInt32(AnimationTimer.Tag))
        AnimationTimer.Enabled = False


    End Sub


End Class
