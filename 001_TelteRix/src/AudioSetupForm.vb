''' <summary>
''' Lets the user choose the audio input and output devices, their mixer lines and the input
''' channel, and stores the choices through AudioSettings. On load it reads the saved settings and
''' builds a VolumeControl from them and hostConfig. It then fills the four combo boxes from that
''' control's device and source lists and preselects the saved entries. Changing either device
''' builds a new VolumeControl from the current selections and refills only the matching line list.
''' Saving copies the choices into a new AudioSettings, reads the current recording and playback
''' volumes and calls Save before closing; Cancel closes without saving.
''' </summary>
Public NotInheritable Class AudioSetupForm
    ''' <summary>
    ''' Host configuration passed to every VolumeControl this form builds; set once in the
    ''' constructor.
    ''' </summary>
    Private hostConfig As ConfigHost

    Public Sub New(ByRef host As ConfigHost)
        InitializeComponent()
        hostConfig = host
    End Sub

    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim settings As New AudioSettings()

        ' Channel codes are 0 for both, 1 for left and 2 for anything else (right); the load
        ' handler maps the same codes back to the radio buttons.
        If BothRadio.Checked Then
            settings.SetInputChannel(0)
        ElseIf LeftRadio.Checked Then
            settings.SetInputChannel(1)
        Else
            settings.SetInputChannel(2)
        End If

        ' With no device chosen, the saved id is "0" and the name "None". The load handler treats
        ' "None" as a missing device when it decides whether to warn.
        If InputDeviceBox.SelectedItem Is Nothing Then
            settings.SetInputDeviceId("0")
            settings.SetInputDevice("None")
        Else
            ' The stored id is one less than the list position, so the entry at index 2 is saved
            ' as "1".
            settings.SetInputDeviceId((InputDeviceBox.SelectedIndex - 1).ToString())
            settings.SetInputDevice(InputDeviceBox.SelectedItem.ToString())
        End If

        If InputLineBox.SelectedItem Is Nothing Then
            ' No line chosen saves an empty string, not "None", so the volume step below still
            ' queries VolumeControl for this side.
            settings.SetInputLine("")
        Else
            settings.SetInputLine(InputLineBox.SelectedItem.ToString())
        End If

        If OutputDeviceBox.SelectedItem Is Nothing Then
            settings.SetOutputDeviceId("0")
            settings.SetOutputDevice("None")
        Else
            settings.SetOutputDeviceId((OutputDeviceBox.SelectedIndex - 1).ToString())
            settings.SetOutputDevice(OutputDeviceBox.SelectedItem.ToString())
        End If

        If OutputLineBox.SelectedItem Is Nothing Then
            settings.SetOutputLine("")
        Else
            settings.SetOutputLine(OutputLineBox.SelectedItem.ToString())
        End If

        Dim inputDevice As String = settings.GetInputDevice()
        Dim outputDevice As String = settings.GetOutputDevice()
        Dim inputLine As String = settings.GetInputLine()
        Dim outputLine As String = settings.GetOutputLine()
        ' VolumeControl is built from the names just stored, so the volumes read below belong to
        ' the chosen devices and lines. The locals are then written back into settings before
        ' saving.
        Dim volume As New VolumeControl(inputDevice, outputDevice, inputLine, outputLine, hostConfig)
        settings.SetInputDevice(inputDevice)
        settings.SetOutputDevice(outputDevice)
        settings.SetInputLine(inputLine)
        settings.SetOutputLine(outputLine)

        ' Only a line named exactly "None" records a zero volume; any other name, including an
        ' empty one, takes the current level from VolumeControl.
        If settings.GetInputLine() <> "None" Then
            settings.SetInputVolume(volume.GetRecordingVolume())
        Else
            settings.SetInputVolume(0)
        End If

        If settings.GetOutputLine() <> "None" Then
            settings.SetOutputVolume(volume.GetPlaybackVolume())
        Else
            settings.SetOutputVolume(0)
        End If

        ' Nothing is persisted until Save, so closing without reaching this point, as Cancel does,
        ' leaves the stored settings unchanged.
        settings.Save()
        Close()
    End Sub

    Private Sub AudioSetupForm_Load(ByVal sender As Object, ByVal e As EventArgs)
        ' Detaching both device handlers first keeps the SelectedIndex assignments below from
        ' raising SelectedIndexChanged and rebuilding the line lists partway through loading. They
        ' are reattached at the end of this method.
        RemoveHandler InputDeviceBox.SelectedIndexChanged, AddressOf InputDeviceBox_SelectedIndexChanged
        RemoveHandler OutputDeviceBox.SelectedIndexChanged, AddressOf OutputDeviceBox_SelectedIndexChanged

        Dim settings As New AudioSettings()

        ' A stored channel outside 0 to 2 matches no case and leaves the radio buttons as the
        ' designer set them.
        Select Case settings.GetInputChannel()
            Case 0
                BothRadio.Checked = True
                LeftRadio.Checked = False
                RightRadio.Checked = False
            Case 1
                BothRadio.Checked = False
                LeftRadio.Checked = True
                RightRadio.Checked = False
            Case 2
                BothRadio.Checked = False
                LeftRadio.Checked = False
                RightRadio.Checked = True
        End Select

        Dim inputDevice As String = settings.GetInputDevice()
        Dim outputDevice As String = settings.GetOutputDevice()
        Dim inputLine As String = settings.GetInputLine()
        Dim outputLine As String = settings.GetOutputLine()
        Dim volume As New VolumeControl(inputDevice, outputDevice, inputLine, outputLine, hostConfig)
        settings.SetInputDevice(inputDevice)
        settings.SetOutputDevice(outputDevice)
        settings.SetInputLine(inputLine)
        settings.SetOutputLine(outputLine)

        Dim selected As Integer = 0

        ' A side warns only when its device is "None" and its line is also "None" or empty; a
        ' named device or a named line suppresses the message.
        If settings.GetInputDevice() = "None" Then
            If settings.GetInputLine() = "None" OrElse settings.GetInputLine() = "" Then
                MessageBox.Show("An audio input line cannot be found.", "Soundcard Configuration Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

        If settings.GetOutputDevice() = "None" Then
            If settings.GetOutputLine() = "None" OrElse settings.GetOutputLine() = "" Then
                MessageBox.Show("An audio output line cannot be found.", "Soundcard Configuration Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

        ' With no recording devices the box is disabled and keeps whatever items it already had.
        ' Otherwise the list is rebuilt and the last entry equal to the saved name is selected, or
        ' index 0 if none matches.
        If volume.GetRecordingDeviceCount() > 0 Then
            InputDeviceBox.Items.Clear()
            selected = 0
            For i As Integer = 0 To volume.GetRecordingDeviceCount() - 1
                InputDeviceBox.Items.Add(volume.GetRecordingDevice(i))
                If volume.GetRecordingDevice(i) = settings.GetInputDevice() Then
                    selected = i
                End If
            Next
            InputDeviceBox.SelectedIndex = selected
            InputDeviceBox.Enabled = True
        Else
            InputDeviceBox.Enabled = False
        End If

        If volume.GetPlaybackDeviceCount() > 0 Then
            OutputDeviceBox.Items.Clear()
            selected = 0
            For i As Integer = 0 To volume.GetPlaybackDeviceCount() - 1
                OutputDeviceBox.Items.Add(volume.GetPlaybackDevice(i))
                If volume.GetPlaybackDevice(i) = settings.GetOutputDevice() Then
                    selected = i
                End If
            Next
            OutputDeviceBox.SelectedIndex = selected
            OutputDeviceBox.Enabled = True
        Else
            OutputDeviceBox.Enabled = False
        End If

        ' Output lines are filled before input lines, and both use the same last-match-or-first
        ' selection rule as the device boxes.
        If volume.GetPlaybackSourceCount() > 0 Then
            OutputLineBox.Enabled = True
            OutputLineBox.Items.Clear()
            selected = 0
            For i As Integer = 0 To volume.GetPlaybackSourceCount() - 1
                OutputLineBox.Items.Add(volume.GetPlaybackSource(i))
                If volume.GetPlaybackSource(i) = settings.GetOutputLine() Then
                    selected = i
                End If
            Next
            OutputLineBox.SelectedIndex = selected
            OutputLineBox.Enabled = True
        Else
            OutputLineBox.Enabled = False
        End If

        If volume.GetRecordingSourceCount() > 0 Then
            InputLineBox.Enabled = True
            InputLineBox.Items.Clear()
            selected = 0
            For i As Integer = 0 To volume.GetRecordingSourceCount() - 1
                InputLineBox.Items.Add(volume.GetRecordingSource(i))
                If volume.GetRecordingSource(i) = settings.GetInputLine() Then
                    selected = i
                End If
            Next
            InputLineBox.SelectedIndex = selected
            InputLineBox.Enabled = True
        Else
            InputLineBox.Enabled = False
        End If

        ' Reattached only after every box is populated, so later changes made by the user trigger
        ' the refresh handlers.
        AddHandler InputDeviceBox.SelectedIndexChanged, AddressOf InputDeviceBox_SelectedIndexChanged
        AddHandler OutputDeviceBox.SelectedIndexChanged, AddressOf OutputDeviceBox_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Closes without calling Save.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the input line list for the newly chosen input device. The current selections of
    ''' all four boxes go into a new VolumeControl, with an empty string for any box that has no
    ''' selection.
    ''' </summary>
    Private Sub InputDeviceBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim inputDevice As String = ""
        If InputDeviceBox.SelectedItem IsNot Nothing Then
            inputDevice = InputDeviceBox.SelectedItem.ToString()
        End If

        Dim outputDevice As String = ""
        If OutputDeviceBox.SelectedItem IsNot Nothing Then
            outputDevice = OutputDeviceBox.SelectedItem.ToString()
        End If

        Dim inputLine As String = ""
        If InputLineBox.SelectedItem IsNot Nothing Then
            inputLine = InputLineBox.SelectedItem.ToString()
        End If

        Dim outputLine As String = ""
        If OutputLineBox.SelectedItem IsNot Nothing Then
            outputLine = OutputLineBox.SelectedItem.ToString()
        End If

        Dim volume As New VolumeControl(inputDevice, outputDevice, inputLine, outputLine, hostConfig)
        ' The four selections are reassigned from the locals after VolumeControl is built and
        ' before the input line list is replaced.
        InputDeviceBox.SelectedItem = inputDevice
        OutputDeviceBox.SelectedItem = outputDevice
        InputLineBox.SelectedItem = inputLine
        OutputLineBox.SelectedItem = outputLine

        ' Only the input line list is refreshed, and its first source is selected, which drops any
        ' earlier choice. With no sources the box is disabled but keeps its old items.
        If volume.GetRecordingSourceCount() > 0 Then
            InputLineBox.Enabled = True
            InputLineBox.Items.Clear()
            For i As Integer = 0 To volume.GetRecordingSourceCount() - 1
                InputLineBox.Items.Add(volume.GetRecordingSource(i))
            Next
            InputLineBox.SelectedIndex = 0
        Else
            InputLineBox.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Handles the output side the same way the input handler does: a VolumeControl built from the
    ''' current selections supplies the playback sources, which replace the output line list with
    ''' the first one selected.
    ''' </summary>
    Private Sub OutputDeviceBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim settings As New AudioSettings()

        Dim inputDevice As String = ""
        If InputDeviceBox.SelectedItem IsNot Nothing Then
            inputDevice = InputDeviceBox.SelectedItem.ToString()
        End If

        Dim outputDevice As String = ""
        If OutputDeviceBox.SelectedItem IsNot Nothing Then
            outputDevice = OutputDeviceBox.SelectedItem.ToString()
        End If

        Dim inputLine As String = ""
        If InputLineBox.SelectedItem IsNot Nothing Then
            inputLine = InputLineBox.SelectedItem.ToString()
        End If

        Dim outputLine As String = ""
        If OutputLineBox.SelectedItem IsNot Nothing Then
            outputLine = OutputLineBox.SelectedItem.ToString()
        End If

        Dim volume As New VolumeControl(inputDevice, outputDevice, inputLine, outputLine, hostConfig)
        InputDeviceBox.SelectedItem = inputDevice
        OutputDeviceBox.SelectedItem = outputDevice
        InputLineBox.SelectedItem = inputLine
        OutputLineBox.SelectedItem = outputLine

        ' With no playback sources the output line box is disabled and keeps its previous items.
        If volume.GetPlaybackSourceCount() > 0 Then
            OutputLineBox.Enabled = True
            OutputLineBox.Items.Clear()
            For i As Integer = 0 To volume.GetPlaybackSourceCount() - 1
                OutputLineBox.Items.Add(volume.GetPlaybackSource(i))
            Next
            OutputLineBox.SelectedIndex = 0
        Else
            OutputLineBox.Enabled = False
        End If
    End Sub

End Class
