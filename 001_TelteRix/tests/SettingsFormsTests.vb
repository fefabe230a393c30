''' <summary>
''' Drives each settings form the way a user would: a new empty data folder, the form shown,
''' controls found by designer name and set, and the save button clicked. A fresh store or settings
''' object then reads the file back to prove what was written. Message boxes raised during save are
''' closed by AnswerMessageBoxes, and their captions are compared. Forms that refuse input are
''' checked to leave the stored default in place. Every test calls UseNewDataFolder first, so a
''' store built before or after a form starts from defaults rather than from another test's files.
''' </summary>
Public Class SettingsFormsTests

    <Fact>
    Public Sub BandPlanEditorSavesAndStoreReloads()
        UseNewDataFolder()
        ' Built before the form writes its file, so the assertions below depend on Reload to read
        ' what was saved.
        Dim store As New BandConfigStore()
        Using f As New BandConfigForm()
            ShowForm(f)
            Ctl(Of TextBox)(f, "txt5").Text = "14074000"
            ' Choosing LSB for band 5 is expected to leave USB off, as the combined assertion
            ' checks.
            Ctl(Of RadioButton)(f, "rbLSB5").Checked = True
            Ctl(Of CheckBox)(f, "cbTone5").Checked = True
            Ctl(Of Button)(f, "btnSave").PerformClick()
        End Using
        store.Reload()
        Assert.Equal("14074000", store.GetFrequency(5))
        Assert.True(store.GetLsbEnabled(5) AndAlso Not store.GetUsbEnabled(5) AndAlso store.GetToneEnabled(5))
    End Sub

    <Fact>
    Public Sub BandPlanEditorRefusesFractionalFrequency()
        UseNewDataFolder()
        Using f As New BandConfigForm()
            ShowForm(f)
            Ctl(Of TextBox)(f, "txt2").Text = "5357.5"
            ' A frequency with a fractional part makes save show exactly one box captioned
            ' "Error!". The form stays open instead of closing.
            Assert.Equal("Error!;", AnswerMessageBoxes(Sub() Ctl(Of Button)(f, "btnSave").PerformClick()))
            Assert.True(f.Visible)
        End Using
        ' Band 2 still reads its default of 5000000, so the refused save wrote nothing.
        Assert.Equal("5000000", New BandConfigStore().GetFrequency(2))
    End Sub

    <Fact>
    Public Sub BandStoreReplacesDamagedFileWithDefaults()
        ' The band file is cut off inside unclosed elements, so it cannot be parsed.
        File.WriteAllText(Path.Combine(UseNewDataFolder(), "BandSettings.xml"), "<bands><band>")
        Dim store As New BandConfigStore()
        ' Sample defaults: the first band is 160m, band 5 is 20m at 14070000, and band 12 is 70cm
        ' at 432200000.
        Assert.Equal({"160m", "20m", "14070000", "70cm", "432200000"}, {store.GetWavelength(0), store.GetWavelength(5), store.GetFrequency(5), store.GetWavelength(12), store.GetFrequency(12)})
        Assert.True(store.GetLsbEnabled(3) AndAlso store.GetUsbEnabled(5) AndAlso Not store.GetToneEnabled(5))
    End Sub

    <Fact>
    Public Sub SampleRateInRangeIsSaved()
        UseNewDataFolder()
        Using f As New SampleFrequencyForm()
            ShowForm(f)
            ' A spinner click on an empty box leaves it; on a number it steps by one.
            Dim spinner As NumericUpDown = Ctl(Of NumericUpDown)(f, "nudFreq")
            Ctl(Of ComboBox)(f, "cmbSampleFrequency").Text = ""
            ' OnClick is protected on Control, so reflection raises the spinner's click without a
            ' real mouse event.
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(spinner, {EventArgs.Empty})
            Ctl(Of ComboBox)(f, "cmbSampleFrequency").Text = "11029"
            ' With the box at 11029, the spinner click steps it to 11030, which is the value the
            ' final assertion expects.
            spinner.Value = 1
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(spinner, {EventArgs.Empty})
            ' The save control is a Button, despite its name.
            Ctl(Of Button)(f, "lblSave").PerformClick()
        End Using
        Assert.Equal(11030, New AppSettings().GetSampleFrequency())
    End Sub

    <Fact>
    Public Sub SampleRateOutsideRangeIsRefused()
        UseNewDataFolder()
        Using f As New SampleFrequencyForm()
            ShowForm(f)
            Ctl(Of ComboBox)(f, "cmbSampleFrequency").Text = "48001"
            ' 48001 lies above the accepted range, so save shows one box with this caption.
            Assert.Equal("Error in sample frequency;", AnswerMessageBoxes(Sub() Ctl(Of Button)(f, "lblSave").PerformClick()))
        End Using
        ' 11025 is the default, showing that nothing was stored.
        Assert.Equal(11025, New AppSettings().GetSampleFrequency())
    End Sub

    <Fact>
    Public Sub WaterfallColoursSavedAndRestored()
        UseNewDataFolder()
        Using f As New WaterfallPaletteForm()
            ShowForm(f)
            Ctl(Of Button)(f, "btnLevel1").BackColor = Drawing.Color.FromArgb(1, 2, 3)
            Ctl(Of Button)(f, "btnSave").PerformClick()
        End Using
        ' FromArgb(1, 2, 3) is stored as &H30201: red sits in the low byte and blue in the third
        ' byte, and alpha is dropped.
        Assert.Equal(&H30201UI, New AppSettings().GetWfLevel1Color())
        Using f As New WaterfallPaletteForm()
            ShowForm(f)
            ' Restore puts level 1 back to its default before the save, and the assertion expects
            ' &HA00000.
            Ctl(Of Button)(f, "btnRestore").PerformClick()
            Ctl(Of Button)(f, "btnSave").PerformClick()
        End Using
        Assert.Equal(10485760UI, New AppSettings().GetWfLevel1Color())
    End Sub

    <Fact>
    Public Sub MacroEditorSavesNameTextTimerAndColour()
        UseNewDataFolder()
        Using f As New MacroEditorForm()
            ' Called before the form is shown, so the form edits and saves macro 2 rather than the
            ' default macro 0.
            f.SetMacroId(2)
            ShowForm(f)
            Ctl(Of TextBox)(f, "txtKeyLabel").Text = "Bye"
            Ctl(Of TextBox)(f, "tbMacro").Text = "73 <CALL>"
            Ctl(Of TextBox)(f, "txtMacroInterval").Text = "30"
            ' Clearing the default-colour box is what makes the button's own colour the one saved,
            ' and GetDefaultColor is then False.
            Ctl(Of CheckBox)(f, "cbDefaultlButtonColor").Checked = False
            Ctl(Of Button)(f, "btnButtonColor").BackColor = Drawing.Color.FromArgb(255, 10, 36, 100)
            Ctl(Of Button)(f, "btnMacroSave").PerformClick()
        End Using
        Dim store As New MacroStore()
        Assert.Equal({"Bye", "73 <CALL>", "30"}, {store.GetKeyName(2), store.GetKeyMacro(2), store.GetTimer(2)})
        ' Compared through ToArgb because Color equality also weighs how the colour was made, not
        ' only its channels.
        Assert.Equal(Drawing.Color.FromArgb(255, 10, 36, 100).ToArgb(), store.GetButtonColor(2).ToArgb())
        Assert.False(store.GetDefaultColor(2))
    End Sub

    <Fact>
    Public Sub MacroEditorFillsEmptyLabelAndTimer()
        UseNewDataFolder()
        Using f As New MacroEditorForm()
            ' Without SetMacroId the form works on macro 0.
            ShowForm(f)
            Ctl(Of TextBox)(f, "txtKeyLabel").Text = ""
            Ctl(Of TextBox)(f, "txtMacroInterval").Text = ""
            Ctl(Of Button)(f, "btnMacroSave").PerformClick()
        End Using
        Dim store As New MacroStore()
        ' An empty label is saved as "Label" and an empty interval as "0".
        Assert.Equal({"Label", "0"}, {store.GetKeyName(0), store.GetTimer(0)})
    End Sub

    <Fact>
    Public Sub OperatorInfoSavedWithPasswordEncrypted()
        Dim folder As String = UseNewDataFolder()
        Using f As New OperatorInfoForm()
            ShowForm(f)
            Ctl(Of TextBox)(f, "txtOperatorCallsign").Text = "PA3XYZ"
            Ctl(Of TextBox)(f, "txtOperatorGrid").Text = "JO22nb"
            Ctl(Of TextBox)(f, "txtQRZPassword").Text = "s3cret"
            Ctl(Of RadioButton)(f, "rbKilometers").Checked = True
            Ctl(Of Button)(f, "btnOperatorInforSave").PerformClick()
        End Using
        Dim info As New OperatorInfo()
        Assert.Equal({"PA3XYZ", "JO22nb", "s3cret", "km"}, {info.GetCallsign(), info.GetGrid(), info.GetQrzPassword(), info.GetUnitDistance()})
        Dim saved As String = File.ReadAllText(Path.Combine(folder, "OperatorInfo.xml"))
        ' The plain password must not appear anywhere in the saved XML.
        Assert.DoesNotContain("s3cret", saved)
        ' This check only holds if Encrypt gives the same text every time for the same input.
        Assert.Contains(info.Encrypt("s3cret"), saved)
    End Sub

    <Fact>
    Public Sub SearchTextSavedToPreferences()
        UseNewDataFolder()
        Using f As New SearchTextForm()
            ShowForm(f)
            Ctl(Of TextBox)(f, "tbMCDSearchText").Text = "CQ DX"
            Ctl(Of Button)(f, "btnOK").PerformClick()
        End Using
        Assert.Equal("CQ DX", New PreferencesStore().GetMcdSearchString())
    End Sub

    <Fact>
    Public Sub AudioSetupSavesDevicesLinesChannelAndVolumes()
        UseNewDataFolder()
        Dim host As New ConfigHost()
        Dim volume As New VolumeControl("Stand-in Audio", "Stand-in Audio", "Microphone", "Speakers", host)
        ' Volumes are set through VolumeControl before the form opens, and the form is expected to
        ' save them unchanged.
        volume.SetRecordingVolume(40)
        volume.SetPlaybackVolume(70)
        Using f As New AudioSetupForm(host)
            ShowForm(f)
            ' Choosing the left channel is saved as input channel 1.
            Ctl(Of RadioButton)(f, "rbLeft").Checked = True
            Ctl(Of ComboBox)(f, "cbSelectInput").SelectedIndex = 0
            Ctl(Of ComboBox)(f, "cbSelectOutputLine").SelectedIndex = 0
            Ctl(Of Button)(f, "btnSaveAudioConfig").PerformClick()
        End Using
        Dim settings As New AudioSettings()
        Assert.Equal({"Stand-in Audio", "Microphone", "Stand-in Audio", "Speakers"}, {settings.GetInputDevice(), settings.GetInputLine(), settings.GetOutputDevice(), settings.GetOutputLine()})
        Assert.Equal({40, 70, 1}, {settings.GetInputVolume(), settings.GetOutputVolume(), settings.GetInputChannel()})
    End Sub

    <Fact>
    Public Sub VolumeControlFallsBackToFirstDeviceAndLine()
        ' Names the mixers do not have; the constructor writes the first device and first line
        ' back into these ByRef variables.
        Dim recDevice As String = "Gone", playDevice As String = "Gone", recLine As String = "Line", playLine As String = "Line"
        Dim volume As New VolumeControl(recDevice, playDevice, recLine, playLine, New ConfigHost())
        Assert.Equal({"Stand-in Audio", "Microphone", "Stand-in Audio", "Speakers"}, {recDevice, recLine, playDevice, playLine})
        ' Both device indexes fall back to 0, the first device.
        Assert.Equal("0,0", volume.GetRecordingDeviceIndex() & "," & volume.GetPlaybackDeviceIndex())
    End Sub

End Class
