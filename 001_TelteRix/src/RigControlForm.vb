''' <summary>
''' Edits the radio-control settings: frm_load fills the controls from a fresh RigSettings, the
''' change handlers keep related check boxes and enabled states consistent while the user edits, and
''' save copies the controls into another fresh RigSettings and calls SaveSettings only if the
''' passband checks pass. The form keeps no settings object of its own, so the controls are the only
''' state shared between loading, editing and saving. Polling-interval floors appear in three places
''' (load, the radio-type handler and save), and they must agree if one changes. The port handler
''' only warns; it never changes or blocks a selection.
''' </summary>
Public NotInheritable Class RigControlForm

    ''' <summary>
    ''' Closes the form without building or saving a RigSettings, so edits made since load are
    ''' dropped.
    ''' </summary>
    Sub cancel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies every control into a new RigSettings, applies the polling-interval floors, validates
    ''' the passband fields, and saves only if all of them pass. Every combo box other than the
    ''' port combo must have a selected item here, because SelectedItem is dereferenced without a check.
    ''' </summary>
    Sub save(ByVal sender As System.Object, ByVal e As System.EventArgs)



        ' Created empty rather than loaded, so every value it holds comes from the controls below;
        ' SaveSettings is called only at the end, after every check passes.
        Dim rg As New RigSettings


        ' Only a missing selection is caught here; the "None" entry added by frm_load counts as a
        ' valid choice and passes.
        If _serialPortCombo.SelectedItem Is Nothing Then
            MessageBox.Show("Please choose a serial port for Radio Control", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        rg.SetComPort(_serialPortCombo.SelectedItem.ToString)
        rg.SetBaudRate(_baudRateCombo.SelectedItem.ToString)

        rg.SetDtrHigh(_dtrHighCheck.Checked)
        rg.SetRtsHigh(_rtsHighCheck.Checked)

        rg.SetRtsHandshake(_rtsHandshakeCheck.Checked)

        rg.SetDataBits(_dataBitsCombo.SelectedItem.ToString)
        rg.SetStopBits(_stopBitsCombo.SelectedItem.ToString)
        rg.SetParity(_parityCombo.SelectedItem.ToString)
        rg.SetRadioType(_radioTypeCombo.SelectedItem.ToString)
        ' Applies a 600 ms floor at low baud rates by changing the combo itself, so the value
        ' stored below and the value shown both change. Example: baud 1200 with interval 300
        ' becomes 600; baud 1200 with interval 800 stays 800; baud 9600 with 300 stays 300.
        If Integer.Parse(rg.GetBaudRate()) <= 1200 And Integer.Parse(_intervalCombo.SelectedItem.ToString) < 600 Then
            _intervalCombo.SelectedItem = "600"
        End If
        ' This radio type has its own 500 ms floor, checked after the baud floor so the stricter
        ' result wins. Example: interval 300 at 9600 baud stores "500" while the combo still shows
        ' 300; at 1200 baud the combo was already raised to 600, which is at least 500, so 600 is
        ' stored.
        If rg.GetRadioType() = "FT-1000D" Then
            If Convert.ToInt32(_intervalCombo.SelectedItem.ToString) >= 500 Then
                rg.SetPollingInterval(_intervalCombo.SelectedItem.ToString)
            Else
                rg.SetPollingInterval("500")
            End If
        Else
            rg.SetPollingInterval(_intervalCombo.SelectedItem.ToString)
        End If
        ' The address and the four filter texts are copied as raw strings. The checks below read
        ' them back through the getters, so they test exactly what would be saved. The address box
        ' is read even when it is disabled.
        rg.SetIcomAddress(_icomAddressText.Text)
        rg.SetUltraNarrowFilter(_ultraNarrowText.Text)
        rg.SetNarrowFilter(_narrowText.Text)
        rg.SetWideFilter(_wideText.Text)
        rg.SetRttyFilter(_rttyText.Text)
        ' Check boxes are read whether or not they are enabled, so a box disabled by
        ' radiotype_changed still saves its checked state.
        rg.SetPttCat(_pttCatCheck.Checked)
        rg.SetPttOnRts(_pttOnRtsCheck.Checked)
        rg.SetPttOnDtr(_pttOnDtrCheck.Checked)

        ' Cleared by any failed check but never set back, and each of the four checks runs even
        ' after an earlier one fails, so the user gets one message per bad field.
        Dim ch As Boolean = True
        ' Example: "2700" and "300" pass, "250" and "2701" fail the range test, and "" or "abc"
        ' fail isInt and get the same message through the Else branch.
        If isInt(rg.GetUltraNarrowFilter()) Then
            If (Integer.Parse(rg.GetUltraNarrowFilter()) < 300 OrElse Integer.Parse(rg.GetUltraNarrowFilter()) > 2700) Then
                MessageBox.Show("The value for Ultra Narrow should be a number between 300 and 2700 Hz", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ch = False
            End If
        Else
            MessageBox.Show("The value for Ultra Narrow should be a number between 300 and 2700 Hz", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ch = False
        End If

        If isInt(rg.GetNarrowFilter()) Then
            If (Integer.Parse(rg.GetNarrowFilter()) < 300 OrElse Integer.Parse(rg.GetNarrowFilter()) > 2700) Then
                MessageBox.Show("The value for Narrow should be a number between 300 and 2700 Hz", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ch = False
            End If
        Else
            MessageBox.Show("The value for Narrow should be a number between 300 and 2700 Hz", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ch = False
        End If

        If isInt(rg.GetWideFilter()) Then
            If (Integer.Parse(rg.GetWideFilter()) < 300 OrElse Integer.Parse(rg.GetWideFilter()) > 2700) Then
                MessageBox.Show("The value for Wide should be a number between 300 and 2700 Hz", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ch = False
            End If
        Else
            MessageBox.Show("The value for Wide should be a number between 300 and 2700 Hz", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ch = False
        End If

        If isInt(rg.GetRttyFilter()) Then
            If (Integer.Parse(rg.GetRttyFilter()) < 300 OrElse Integer.Parse(rg.GetRttyFilter()) > 2700) Then
                MessageBox.Show("The value for RTTY should be a number between 300 and 2700 Hz", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ch = False
            End If
        Else
            MessageBox.Show("The value for RTTY should be a number between 300 and 2700 Hz", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ch = False
        End If

        ' On any failure the form stays open with the user's text intact, including any interval
        ' the floors above changed.
        If ch Then
            rg.SaveSettings()
            Me.Close()
        End If


    End Sub

    ''' <summary>
    ''' True only for a run of digits with a non-zero first digit that also fits in an Integer.
    ''' "300" passes; "", "0", "0300", "-5" and " 300" fail the pattern; "3000000000" matches the
    ''' pattern but fails TryParse. The range tests in save call Integer.Parse only after this
    ''' returns True.
    ''' </summary>
    Private Function isInt(ByVal s As String) As Boolean
        Dim t As New System.Text.RegularExpressions.Regex("^[1-9]+[0-9]*$")
        Dim n As Integer
        Return t.IsMatch(s) AndAlso Integer.TryParse(s, n)
    End Function

    ''' <summary>
    ''' PTT on RTS excludes both RTS handshake and RTS held high, so checking it clears those two.
    ''' Unchecking does nothing. If the other boxes' change handlers fire on these assignments, they
    ''' return at once, because each acts only when its own box becomes checked.
    ''' </summary>
    Private Sub rts_pttcat(sender As Object, e As EventArgs)
        If _pttOnRtsCheck.Checked = True Then
            _rtsHandshakeCheck.Checked = False
            _rtsHighCheck.Checked = False
        End If


    End Sub

    ''' <summary>
    ''' PTT on DTR and DTR held high exclude each other; this is the DTR counterpart of rts_pttcat.
    ''' </summary>
    Private Sub dtr_pttcat(sender As Object, e As EventArgs)
        If _pttOnDtrCheck.Checked Then
            _dtrHighCheck.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Same exclusion seen from the handshake box: checking it clears PTT on RTS and RTS held high.
    ''' </summary>
    Private Sub rtshand_changed(sender As Object, e As EventArgs)
        If _rtsHandshakeCheck.Checked Then
            _pttOnRtsCheck.Checked = False
            _rtsHighCheck.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Checking RTS held high clears the other two RTS options, so these three handlers leave at
    ''' most one of the three boxes checked.
    ''' </summary>
    Private Sub rtshigh_changed(sender As Object, e As EventArgs)
        If _rtsHighCheck.Checked Then
            _pttOnRtsCheck.Checked = False
            _rtsHandshakeCheck.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of dtr_pttcat: checking DTR held high clears PTT on DTR.
    ''' </summary>
    Private Sub dtrhigh_changed(sender As Object, e As EventArgs)
        If _dtrHighCheck.Checked Then
            _pttOnDtrCheck.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the port names saved for serial-port PTT and for the FSK port from their settings
    ''' classes, then compares them with the chosen radio port, ignoring case. Example: "COM3"
    ''' against a stored "com3" warns. The two checks are independent, so both warnings can appear,
    ''' and neither one changes the selection.
    ''' </summary>
    Private Sub serialport_changed(sender As Object, e As EventArgs)
        Dim cp As New ComportSettings
        Dim fsk As New FskPortSettings
        ' Comparing the lowercased text with "none" exempts the "None" item, so a stored "None"
        ' elsewhere never counts as a clash.
        If _serialPortCombo.SelectedItem.ToString.ToLower <> "none" And cp.GetComportName().ToLower = _serialPortCombo.SelectedItem.ToString.ToLower Then
            MessageBox.Show("The Radio Control serial port and the Serial Port PTT are set to the same serial port. This can cause problems!", "Warning!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        If _serialPortCombo.SelectedItem.ToString.ToLower <> "none" And fsk.GetPortName().ToLower = _serialPortCombo.SelectedItem.ToString.ToLower Then
            MessageBox.Show("The Radio Control serial port and the FSK Port are set to the same serial port. This can cause problems!", "Warning!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Starts every call from a baseline (address, PTT CAT and RTS handshake disabled, interval
    ''' enabled) and lets each case enable only what applies. An item with no matching case keeps
    ''' the baseline and leaves the address text unchanged. Disabling a box does not clear it, so
    ''' its checked state is still saved.
    ''' </summary>
    Private Sub radiotype_changed(sender As Object, e As EventArgs)
        _icomAddressLabel.Enabled = False
        _icomAddressText.Enabled = False
        _pttCatLabel.Enabled = False
        _pttCatCheck.Enabled = False
        _rtsHandshakeLabel.Enabled = False
        _rtsHandshakeCheck.Enabled = False
        _intervalCombo.Enabled = True
        ' Each case matches the item's text exactly, so renaming an item in the combo's list
        ' without renaming its case here sends it to the baseline.
        Select Case _radioTypeCombo.SelectedItem.ToString
            ' Cases like this one clear the address text and offer PTT CAT. A case that also
            ' enables the RTS handshake option does so as an extra step.
            Case "TenTec Orion"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "TenTec Omni VII"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "TenTec Eagle"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "TenTec Jupiter"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "Elecraft K2"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "Elecraft K3"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "Elecraft KX3"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "Kenwood"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "TS-590(S)(SG)"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
                _rtsHandshakeLabel.Enabled = True
                _rtsHandshakeCheck.Enabled = True
            Case "TS-990"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
                _rtsHandshakeLabel.Enabled = True
                _rtsHandshakeCheck.Enabled = True
            Case "TS-2000"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            ' The generic case is the only one that makes the address editable, and it leaves the
            ' text alone, so an address the user typed survives switching to it.
            Case "Icom"
                _icomAddressLabel.Enabled = True
                _icomAddressText.Enabled = True
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-271"
                ' Model cases like this one write a fixed address string for that model into the
                ' box and leave the box disabled, so save stores that exact text.
                _icomAddressText.Text = "20"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-275"
                _icomAddressText.Text = "10"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-375"
                _icomAddressText.Text = "12"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-471"
                _icomAddressText.Text = "22"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-475"
                _icomAddressText.Text = "14"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-575"
                _icomAddressText.Text = "16"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-7000"
                _icomAddressText.Text = "70"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-703"
                _icomAddressText.Text = "68"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-705"
                _icomAddressText.Text = "A4"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-706"
                _icomAddressText.Text = "48"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-706MkII"
                _icomAddressText.Text = "4E"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-706MkIIG"
                _icomAddressText.Text = "58"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-707"
                _icomAddressText.Text = "3e"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-7100"
                _icomAddressText.Text = "88"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-718"
                _icomAddressText.Text = "5E"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-7200"
                _icomAddressText.Text = "76"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-725"
                _icomAddressText.Text = "28"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-726"
                _icomAddressText.Text = "30"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-728"
                _icomAddressText.Text = "38"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-729"
                _icomAddressText.Text = "3A"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-7300"
                _icomAddressText.Text = "94"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-735"
                _icomAddressText.Text = "04"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-736"
                _icomAddressText.Text = "40"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-737"
                _icomAddressText.Text = "3C"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-738"
                _icomAddressText.Text = "44"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-7400"
                _icomAddressText.Text = "66"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-7410"
                _icomAddressText.Text = "80"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-746Pro"
                _icomAddressText.Text = "66"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-746"
                _icomAddressText.Text = "56"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-751A"
                _icomAddressText.Text = "1C"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-756"
                _icomAddressText.Text = "50"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-756Pro"
                _icomAddressText.Text = "5C"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-756ProII"
                _icomAddressText.Text = "64"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-756ProIII"
                _icomAddressText.Text = "6e"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-7600"
                _icomAddressText.Text = "7a"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-761"
                _icomAddressText.Text = "1E"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-7610"
                _icomAddressText.Text = "98"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-765"
                _icomAddressText.Text = "2C"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-775"
                _icomAddressText.Text = "46"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-7700"
                _icomAddressText.Text = "74"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-78"
                _icomAddressText.Text = "62"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-7800"
                _icomAddressText.Text = "6A"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-781"
                _icomAddressText.Text = "26"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-7851"
                _icomAddressText.Text = "8E"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-820"
                _icomAddressText.Text = "42"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-821"
                _icomAddressText.Text = "4C"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-9100"
                _icomAddressText.Text = "7c"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-910"
                _icomAddressText.Text = "60"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-970"
                _icomAddressText.Text = "2E"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-9700"
                _icomAddressText.Text = "A2"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-1271"
                _icomAddressText.Text = "24"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "IC-1275"
                _icomAddressText.Text = "18"
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            ' From this case to the last of its group, ten cases set only the address text, so PTT
            ' CAT stays disabled for those types.
            Case "IC-R10"
                _icomAddressText.Text = "52"
            Case "IC-R20"
                _icomAddressText.Text = "6C"
            Case "IC-R71"
                _icomAddressText.Text = "1A"
            Case "IC-R72"
                _icomAddressText.Text = "32"
            Case "IC-R75"
                _icomAddressText.Text = "5A"
            Case "IC-R7000"
                _icomAddressText.Text = "08"
            Case "IC-R7100"
                _icomAddressText.Text = "34"
            Case "IC-R8500"
                _icomAddressText.Text = "4A"
            Case "IC-R9000"
                _icomAddressText.Text = "2A"
            Case "IC-R9500"
                _icomAddressText.Text = "72"
            Case "FLEX-1500"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "FLEX-3000"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "FLEX-5000A"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "FLEX-5000C"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "FLEX-6300"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "FLEX-6500"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "FLEX-6700"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "FT-100"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "FT-747"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "FT-817"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "FT-840"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "FT-847"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "FT-857"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "FT-890"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "FT-891"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
                _rtsHandshakeLabel.Enabled = True
                _rtsHandshakeCheck.Enabled = True
            Case "FT-897"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            Case "FT-450"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
                _rtsHandshakeLabel.Enabled = True
                _rtsHandshakeCheck.Enabled = True
            ' This case leaves PTT CAT disabled, as the baseline already does, and enables only
            ' the RTS handshake option.
            Case "FT-920"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = False
                _pttCatCheck.Enabled = False
                _rtsHandshakeLabel.Enabled = True
                _rtsHandshakeCheck.Enabled = True
            Case "FT-950"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
                _rtsHandshakeLabel.Enabled = True
                _rtsHandshakeCheck.Enabled = True
            Case "FT-991"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
                _rtsHandshakeLabel.Enabled = True
                _rtsHandshakeCheck.Enabled = True
            Case "FT-2000"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
                _rtsHandshakeLabel.Enabled = True
                _rtsHandshakeCheck.Enabled = True
            Case "FT-1000MP"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
            ' This case applies the same 500 ms floor as save when the type is selected, so the
            ' combo shows the corrected value. Example: 300 becomes "500" and 750 stays. The baud
            ' floor is not checked here.
            Case "FT-1000D"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
                If Convert.ToInt32(_intervalCombo.SelectedItem.ToString) < 500 Then
                    _intervalCombo.SelectedItem = "500"
                End If
            Case "FTdx1200"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
                _rtsHandshakeLabel.Enabled = True
                _rtsHandshakeCheck.Enabled = True
            Case "FTdx3000"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
                _rtsHandshakeLabel.Enabled = True
                _rtsHandshakeCheck.Enabled = True
            Case "FTdx5000"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
                _rtsHandshakeLabel.Enabled = True
                _rtsHandshakeCheck.Enabled = True
            Case "FTdx9000"
                _icomAddressText.Text = ""
                _pttCatLabel.Enabled = True
                _pttCatCheck.Enabled = True
                _rtsHandshakeLabel.Enabled = True
                _rtsHandshakeCheck.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the port list on each load and then pushes the stored values into the controls. The
    ''' order matters: items come before selections, and the interval comes before the radio type.
    ''' </summary>
    Private Sub frm_load(sender As Object, e As EventArgs)
        Dim rg As New RigSettings
        ' Clearing first stops repeated loads from duplicating entries; "None" always stays at the
        ' top.
        _serialPortCombo.Items.Clear()
        _serialPortCombo.Items.Add("None")
        Dim ports As String() = System.IO.Ports.SerialPort.GetPortNames()
        Dim port As String
        For Each p As String In ports
            port = p
            ' A COM name keeps at most five characters and drops a fifth one that is not a digit.
            ' "COM15" stays "COM15", "COM7a" becomes "COM7", and "COM123" becomes "COM12". Names
            ' that shorten to the same text are added twice. Other names, such as /dev/ttyUSB0,
            ' are kept whole.
            If port.Length >= 5 AndAlso port.StartsWith("COM") Then
                port = port.Substring(0, 5)
                If Not (port(4) >= "0"c And port(4) <= "9"c) Then
                    port = port.Remove(4)
                End If
            End If
            _serialPortCombo.Items.Add(port)
        Next
        ' Runs after the list is filled, so a stored name such as "COM15" can match an item;
        ' truncated names like "COM12" from "COM123" still match stored text of the same form.
        _serialPortCombo.SelectedItem = rg.GetComPort()
        _baudRateCombo.SelectedItem = rg.GetBaudRate()
        _dtrHighCheck.Checked = rg.GetDtrHigh()
        _rtsHighCheck.Checked = rg.GetRtsHigh()
        _rtsHandshakeCheck.Checked = rg.GetRtsHandshake()
        _dataBitsCombo.SelectedItem = rg.GetDataBits()
        _stopBitsCombo.SelectedItem = rg.GetStopBits()
        _parityCombo.SelectedItem = rg.GetParity()
        ' The baud floor shown at load time mirrors save. Example: a stored baud 1200 with
        ' interval 300 shows 600. Here the stored interval is read, not the combo.
        If Integer.Parse(rg.GetBaudRate()) <= 1200 And Integer.Parse(rg.GetPollingInterval()) < 600 Then
            _intervalCombo.SelectedItem = "600"
        Else
            _intervalCombo.SelectedItem = rg.GetPollingInterval()
        End If
        ' This block only writes the floored value into the local rg and does not change the
        ' combo. The combo is raised to 500 only by the radio-type handler's own case.
        If rg.GetRadioType() = "FT-1000D" Then
            If Convert.ToInt32(_intervalCombo.SelectedItem.ToString) >= 500 Then
                rg.SetPollingInterval(_intervalCombo.SelectedItem.ToString)
            Else
                rg.SetPollingInterval("500")
            End If
        Else
            rg.SetPollingInterval(_intervalCombo.SelectedItem.ToString)
        End If
        ' The interval is selected before this line because radiotype_changed reads the interval
        ' combo for one type; if that handler runs on this change, it finds a value already
        ' selected.
        _radioTypeCombo.SelectedItem = rg.GetRadioType()
        ' Set after the radio type so the stored address replaces any fixed address the type
        ' handler may have written.
        _icomAddressText.Text = rg.GetIcomAddress()
        _ultraNarrowText.Text = rg.GetUltraNarrowFilter()
        _narrowText.Text = rg.GetNarrowFilter()
        _wideText.Text = rg.GetWideFilter()
        _rttyText.Text = rg.GetRttyFilter()
        ' PTT boxes are set after the line-state boxes. If their change handlers fire, a PTT box
        ' loaded as checked clears the conflicting RTS or DTR boxes loaded earlier.
        _pttCatCheck.Checked = rg.GetPttCat()
        _pttOnRtsCheck.Checked = rg.GetPttOnRts()
        _pttOnDtrCheck.Checked = rg.GetPttOnDtr()
        ' Enables the address box for the generic type directly, as the handler's generic case
        ' would, even when selecting the type did not run that handler.
        If _radioTypeCombo.SelectedItem.ToString = "Icom" Then
            _icomAddressLabel.Enabled = True
            _icomAddressText.Enabled = True
        End If
    End Sub

End Class
