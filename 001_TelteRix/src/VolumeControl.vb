' Lists recording and playback audio devices and their sources, and reads or sets their volume as
' a 0–100 percentage, using one of two mechanisms fixed at construction: the Core Audio endpoint
' API when the OS major version is 6 or higher, and the WaveLib mixer API otherwise. The
' constructor takes raw device name lists from a ConfigHost, reduces them to unique device names,
' loads the sources of the hinted device (or the first one), and writes the choice back into the
' ByRef hints. The selected_* fields are the shared state: every later volume call finds its
' endpoint or mixer line by substring-matching these strings. Sources must be loaded before
' set_rec_source or set_play_source runs, because both read the source arrays.
Imports CoreAudioApi
Imports System.text.RegularExpressions
Imports WaveLib.AudioMixer

Public NotInheritable Class VolumeControl
    ''' <summary>
    ''' Mixer handles for the legacy path; they are only created when Win7 is False, so on the Core
    ''' Audio path they stay Nothing.
    ''' </summary>
    Private mixerRecording As WaveLib.AudioMixer.Mixers
    Private mixerPlayback As WaveLib.AudioMixer.Mixers
    ''' <summary>
    ''' Number of usable entries in the raw list reported by the host; loops run to this count, not
    ''' to the array length.
    ''' </summary>
    Private rec_raw_count As Integer
    Private play_raw_count As Integer
    Private rec_audio_dev_count As Integer
    Private rec_audio_sources_count As Integer
    Private play_audio_dev_count As Integer
    Private play_audio_sources_count As Integer
    ''' <summary>
    ''' True for OS major version 6 and above, and it picks the Core Audio branch in every method;
    ''' otherwise the mixer branch runs.
    ''' </summary>
    Private Win7 As Boolean
    ''' <summary>
    ''' The derived device and source arrays keep 100 slots, so writing a 101st entry throws; the
    ''' raw arrays are replaced by the host's arrays in the constructor.
    ''' </summary>
    Private rec_raw_devices(99) As String
    Private play_raw_devices(99) As String
    Private rec_audio_devices(99) As String
    Private rec_audio_sources(99) As String
    Private play_audio_devices(99) As String
    Private play_audio_sources(99) As String
    ''' <summary>
    ''' The selected index is kept as a string, and "-1" means no device matched.
    ''' </summary>
    Private selected_rec_id As String = "-1"
    Private selected_play_id As String = "-1"
    ''' <summary>
    ''' "Default" is the special name that select_recording_mixer and select_playback_mixer map to
    ''' the mixer's default device id.
    ''' </summary>
    Private selected_rec_device As String = "Default"
    Private selected_play_device As String = "Default"
    ''' <summary>
    ''' "None" is written when a device has no sources, and the mixer branches then skip line
    ''' selection and volume reading.
    ''' </summary>
    Private selected_rec_source As String = ""
    Private selected_play_source As String = ""

    ''' <summary>
    ''' The four hints are ByRef, so on return they hold the device and source actually chosen and
    ''' the caller can store them for the next start.
    ''' </summary>
    Public Sub New(ByRef recDeviceHint As String, ByRef playDeviceHint As String, ByRef recSourceHint As String, ByRef playSourceHint As String, ByRef AXLP As ConfigHost)
        If System.Environment.OSVersion.Version.Major >= 6 Then
            Win7 = True
        ElseIf System.Environment.OSVersion.Version.Major = 5 Then
            Win7 = False
        Else
            Win7 = False
            ' Below major version 5 all hints get an error text, but construction still continues
            ' on the mixer path, since Win7 is False.
            recDeviceHint = "Unsupported Windows OS"
            playDeviceHint = "Unsupported Windows OS"
            recSourceHint = "Unsupported Windows OS"
            playSourceHint = "Unsupported Windows OS"
            rec_audio_dev_count = 0
            rec_audio_sources_count = 0
            play_audio_dev_count = 0
            play_audio_sources_count = 0
            selected_rec_id = "-1"
            selected_play_id = "-1"
            selected_rec_device = "Default"
            selected_play_device = "Default"
            selected_rec_source = ""
            selected_play_source = ""
        End If
        If Not Win7 Then
            ' If mixer creation throws a MixerException with exactly this message, it is retried
            ' with the True overload; any other MixerException is swallowed and leaves the mixers
            ' Nothing.
            Try
                ' get the mixer bypassing the Exception in the constructor
                mixerRecording = New Mixers
                mixerPlayback = New Mixers
            Catch ex As MixerException
                If (ex.Message = "Attempted to open with an unsupported waveform-audio format.") Then
                    mixerRecording = New Mixers(True)
                    mixerPlayback = New Mixers(True)
                End If
            End Try
        End If

        ' The counts bound every later loop over the raw arrays, so they have to agree with the
        ' arrays the host returns.
        rec_raw_devices = AXLP.GetRecordingDevices()
        rec_raw_count = AXLP.GetRecordingDeviceCount()
        play_raw_devices = AXLP.GetPlaybackDevices()
        play_raw_count = AXLP.GetPlaybackDeviceCount()
        ' Both unique device lists are built first, because the hint matching below searches them.
        load_recording_devices()
        LoadPlaybackDevices()
        If (rec_audio_dev_count > 0) Then
            ' The hint is kept only if it equals a listed device name exactly, as match_string
            ' compares with =.
            If match_string(rec_audio_devices, recDeviceHint) Then
                selected_rec_device = recDeviceHint
                LoadRecordingSources(recDeviceHint)
                If (rec_audio_sources_count > 0) Then
                    If match_string(rec_audio_sources, recSourceHint) Then
                        selected_rec_source = recSourceHint
                    Else
                        ' An unknown source hint falls back to the first source, and the hint is
                        ' overwritten so the caller sees the fallback.
                        selected_rec_source = rec_audio_sources(0)
                        recSourceHint = selected_rec_source
                    End If
                Else
                    selected_rec_source = "None"
                    recSourceHint = selected_rec_source
                End If


                ' Computes selected_rec_id; on the mixer path it also unmutes or selects the
                ' matching line.
                set_rec_source()
            Else
                ' An unmatched device hint falls back to the first device, and the id is set to
                ' "0" directly, so set_rec_source does not run and no line is unmuted or selected.
                selected_rec_device = rec_audio_devices(0)
                recDeviceHint = selected_rec_device
                LoadRecordingSources(selected_rec_device)
                If (rec_audio_sources_count > 0) Then
                    selected_rec_source = rec_audio_sources(0)
                Else
                    selected_rec_source = "None"
                End If
                recSourceHint = selected_rec_source
                selected_rec_id = "0"
            End If
        End If
        If (play_audio_dev_count > 0) Then
            If match_string(play_audio_devices, playDeviceHint) Then
                selected_play_device = playDeviceHint
                LoadPlaybackSources(playDeviceHint)
                If (play_audio_sources_count > 0) Then
                    If match_string(play_audio_sources, playSourceHint) Then
                        selected_play_source = playSourceHint
                    Else
                        selected_play_source = play_audio_sources(0)
                        playSourceHint = selected_play_source
                    End If
                Else
                    selected_play_source = "None"
                    playSourceHint = selected_play_source
                End If
                set_play_source()

            Else

                selected_play_device = play_audio_devices(0)
                playDeviceHint = selected_play_device
                LoadPlaybackSources(play_audio_devices(0))
                If (play_audio_sources_count > 0) Then
                    selected_play_source = play_audio_sources(0)
                Else
                    selected_play_source = "None"
                End If
                playSourceHint = selected_play_source
                selected_play_id = "0"
            End If
            ' Mixer path only: each of these common master line names that exists as a playback
            ' source and reads 0 is raised to 30 percent.
            If Not Win7 Then
                restore_audio_slider("Wave")
                restore_audio_slider("Master Volume")
                restore_audio_slider("Master")
                restore_audio_slider("Volume Control")
            End If
        End If

    End Sub
    ''' <summary>
    ''' The index is not checked against the count; slots past the count hold Nothing, and an index
    ''' above 99 throws.
    ''' </summary>
    Public Function GetRecordingDevice(ByVal index As Integer) As String
        Return rec_audio_devices(index)
    End Function
    Public Function GetRecordingSource(ByVal index As Integer) As String
        Return rec_audio_sources(index)
    End Function


    ''' <summary>
    ''' The meaning of the index depends on the path; see set_rec_source.
    ''' </summary>
    Public Function GetRecordingDeviceIndex() As String
        Return selected_rec_id
    End Function
    Public Function GetPlaybackDevice(ByVal index As Integer) As String

        Return play_audio_devices(index)
    End Function
    Public Function GetPlaybackSource(ByVal index As Integer) As String
        Return play_audio_sources(index)
    End Function

    Public Function GetPlaybackDeviceIndex() As String
        Return selected_play_id
    End Function

    Public Function GetRecordingDeviceCount() As Integer
        Return rec_audio_dev_count
    End Function

    Public Function GetRecordingSourceCount() As Integer
        Return rec_audio_sources_count
    End Function
    Public Function GetPlaybackDeviceCount() As Integer
        Return play_audio_dev_count
    End Function

    Public Function GetPlaybackSourceCount() As Integer
        Return play_audio_sources_count
    End Function

    ''' <summary>
    ''' The arrays are filled from slot 0 without gaps and cleared to Nothing, so the first Nothing
    ''' ends the search. For example, {"A","B",Nothing} with "B" gives True, while "C" stops at slot
    ''' 2 and gives False.
    ''' </summary>
    Private Function match_string(ByVal list As String(), ByVal match_str As String) As Boolean
        For Each str As String In list

            If str Is Nothing Then
                Return False
            End If
            If str = match_str Then
                Return True
            End If
        Next
        Return False
    End Function

#Region "Recording"

    ''' <summary>
    ''' Builds the unique recording device list from the raw names, dropping duplicates, so several
    ''' endpoints on one adapter give a single device entry.
    ''' </summary>
    Private Sub load_recording_devices()
        rec_audio_dev_count = 0
        Array.Clear(rec_audio_devices, 0, rec_audio_devices.Length)
        For i As Integer = 0 To rec_raw_count - 1
            Dim input As String = ""
            If Not rec_raw_devices(i) Is Nothing Then
                If Win7 Then
                    ' The greedy ".*" removes everything before the last " (", and the Trim then
                    ' strips spaces and parentheses, so "Microphone (USB Audio Device)" becomes
                    ' "USB Audio Device". A name without " (" only gets the Trim.
                    Dim replace As String = Regex.Replace(rec_raw_devices(i), ".*(?= \()", "")
                    input = replace.Trim(New Char() {" "c, "("c, ")"c}) 'get everything between parentheses
                Else
                    input = rec_raw_devices(i)
                End If
                If Not match_string(rec_audio_devices, input) Then
                    rec_audio_devices(rec_audio_dev_count) = input
                    rec_audio_dev_count += 1
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears and refills the source list for one device; the constructor calls it again with the
    ''' chosen device after the device lists are built.
    ''' </summary>
    Public Sub LoadRecordingSources(ByVal device As String)
        rec_audio_sources_count = 0
        Array.Clear(rec_audio_sources, 0, rec_audio_sources.Length)
        If Win7 Then
            For i As Integer = 0 To rec_raw_count - 1
                Dim input As String = rec_raw_devices(i)
                ' The device check is a substring test, so a device named "USB" also collects the
                ' sources of "USB Audio Device".
                If Not input Is Nothing AndAlso (input.Contains("(") And input.Contains(")") And input.Contains(device)) Then
                    ' The pattern removes everything from the first " (" to the last ")", so
                    ' "Microphone (USB Audio Device)" becomes "Microphone". TrimEnd with an empty
                    ' array trims trailing white space.
                    Dim replace As String = Regex.Replace(rec_raw_devices(i), "(?= \()..+\)", "")
                    rec_audio_sources(rec_audio_sources_count) = replace.TrimEnd(New Char() {})
                    rec_audio_sources_count += 1
                End If
            Next
        Else
            rec_audio_sources_count = 0
            ' If the device is not found, no lines are read and the count stays 0.
            If select_recording_mixer(device) Then
                For Each ml As WaveLib.AudioMixer.MixerLine In mixerRecording.Recording.UserLines
                    rec_audio_sources(rec_audio_sources_count) = ml.Name
                    rec_audio_sources_count += 1
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' Applies the current device and source selection and sets selected_rec_id.
    ''' </summary>
    Private Sub set_rec_source()
        If Win7 Then
            For i As Integer = 0 To rec_raw_count - 1
                ' On the Core Audio path the id is the position in the host's raw list, not in the
                ' unique device list. The last raw name containing both strings wins, and if none
                ' matches the previous id is kept.
                If Not rec_raw_devices(i) Is Nothing AndAlso (rec_raw_devices(i).Contains(selected_rec_device) And rec_raw_devices(i).Contains(selected_rec_source)) Then
                    selected_rec_id = i.ToString()
                End If
            Next
        Else
            If Not selected_rec_source = "None" Then
                selected_rec_id = get_rec_device_id(selected_rec_device)

                If select_recording_mixer(selected_rec_device) Then
                    For Each ml As WaveLib.AudioMixer.MixerLine In mixerRecording.Recording.UserLines

                        ' A line with a mute control is unmuted; a line without one is marked
                        ' Selected if it supports that. Errors from either setter are ignored.
                        If ml.Name.Contains(selected_rec_source) Then
                            Try
                                If Not ml.ContainsMute Then
                                    If ml.ContainsSelected Then ml.Selected = True
                                Else
                                    ml.Mute = False
                                End If

                            Catch
                            End Try
                        End If
                    Next
                End If
            Else

                ' The call still points the mixer's DeviceId at this device even with no source;
                ' its result is not used.
                select_recording_mixer(selected_rec_device)


                selected_rec_id = get_rec_device_id(selected_rec_device)

            End If

        End If
    End Sub


    ''' <summary>
    ''' Returns the selected source's level as a whole percentage, or 0 when nothing matches, which
    ''' looks the same as a real level of 0.
    ''' </summary>
    Public Function GetRecordingVolume() As Integer
        If Win7 Then
            Dim DevEnum As New MMDeviceEnumerator
            Dim DevCollection As MMDeviceCollection
            ' Active capture endpoints are enumerated again on every call, so devices added or
            ' removed after construction are seen here.
            DevCollection = DevEnum.EnumerateAudioEndPoints(EDataFlow.eCapture, EDeviceState.DEVICE_STATE_ACTIVE)
            Dim i As Integer
            Dim j As Integer
            For i = 0 To DevCollection.Count - 1
                ' Each property value's text is tested like a raw name; the first endpoint whose
                ' property contains the device, the source and both parentheses wins. A scalar of
                ' 0.42 gives 42.
                For j = 0 To DevCollection(i).Properties.Count - 1
                    Dim dev_input As String = DevCollection(i).Properties.GetValue(j).Value.ToString()
                    If dev_input.Contains(selected_rec_device) And dev_input.Contains(selected_rec_source) And dev_input.Contains("(") And dev_input.Contains(")") Then
                        Return Convert.ToInt32(DevCollection(i).AudioEndpointVolume.MasterVolumeLevelScalar * 100)
                    End If
                Next
            Next

            ' The fallback matches the other way round: the selected device must contain the
            ' adapter's friendly name, and the selected source the endpoint's friendly name.
            For i = 0 To DevCollection.Count - 1
                If (selected_rec_device.Contains(DevCollection(i).AudioAdapterFriendlyName.Trim())) AndAlso selected_rec_source.Contains(DevCollection(i).FriendlyName.Trim()) Then
                    Return Convert.ToInt32(DevCollection(i).AudioEndpointVolume.MasterVolumeLevelScalar * 100)
                End If
            Next
            Return 0
        End If
        Dim pVolume As Integer = 0
        If Not selected_rec_source = "None" Then
            Dim pVolMax As Integer = 0

            If select_recording_mixer(selected_rec_device) Then
                ' If several lines contain the source text, the last one sets both values.
                For Each ml As WaveLib.AudioMixer.MixerLine In mixerRecording.Recording.UserLines
                    If ml.Name.Contains(selected_rec_source) Then
                        pVolMax = ml.VolumeMax
                        pVolume = ml.Volume
                    End If
                Next
                ' The value is scaled to a percentage of the line maximum, for example Volume
                ' 32768 with VolumeMax 65535 gives about 50.0, which becomes 50.
                pVolume = Convert.ToInt32((CType(pVolume, Single) / CType(pVolMax, Single)) * 100.0)
            End If
        End If
        Return pVolume
    End Function


    ''' <summary>
    ''' vol_level is treated as a percentage. It is returned on success and 0 on any failure or when
    ''' nothing matches, so a result of 0 does not tell success from failure.
    ''' </summary>
    Public Function SetRecordingVolume(ByVal vol_level As Integer) As Integer
        If Win7 Then
            Dim DevEnum As New MMDeviceEnumerator
            Dim DevCollection As MMDeviceCollection
            DevCollection = DevEnum.EnumerateAudioEndPoints(EDataFlow.eCapture, EDeviceState.DEVICE_STATE_ACTIVE)
            Dim i As Integer
            Dim j As Integer

            For i = 0 To DevCollection.Count - 1
                For j = 0 To DevCollection(i).Properties.Count - 1
                    Dim dev_input As String = DevCollection(i).Properties.GetValue(j).Value.ToString()
                    If dev_input.Contains(selected_rec_device) And dev_input.Contains(selected_rec_source) And dev_input.Contains("(") And dev_input.Contains(")") Then
                        Try
                            ' Dividing by 100 maps the percentage onto the endpoint's 0.0 to 1.0
                            ' scalar, so 75 becomes 0.75.
                            DevCollection(i).AudioEndpointVolume.MasterVolumeLevelScalar = vol_level / 100.0F
                            Return vol_level
                        Catch ex As Exception
                            Return 0
                        End Try
                    End If
                Next
            Next
            ' Same reversed fallback match as in GetRecordingVolume.
            For i = 0 To DevCollection.Count - 1
                If (selected_rec_device.Contains(DevCollection(i).AudioAdapterFriendlyName.Trim())) AndAlso (selected_rec_source.Contains(DevCollection(i).FriendlyName.Trim())) Then
                    Try
                        DevCollection(i).AudioEndpointVolume.MasterVolumeLevelScalar = vol_level / 100.0F
                        Return vol_level
                    Catch ex As Exception
                        Return 0
                    End Try
                End If
            Next
        Else
            Dim pVolMax As Integer = 0
            If select_recording_mixer(selected_rec_device) Then
                ' Only the first matching line is set, because Return leaves the loop.
                For Each ml As WaveLib.AudioMixer.MixerLine In mixerRecording.Recording.UserLines
                    If ml.Name.Contains(selected_rec_source) Then
                        Try
                            pVolMax = ml.VolumeMax
                            ' The level is scaled to the line's range and truncated by Fix, so 50
                            ' with VolumeMax 65535 gives 32767.5, stored as 32767.
                            Dim vol As Single = (CType(vol_level, Single) / 100) * CType(pVolMax, Single)
                            ml.Volume = CInt(Fix(vol))
                            Return vol_level
                        Catch ex As Exception
                            Return 0
                        End Try

                    End If
                Next
            End If
        End If

        Return 0
    End Function
#End Region
#Region "Playback"

    ''' <summary>
    ''' Playback counterpart of load_recording_devices, with the same regex and Trim that keep the
    ''' text inside the last parentheses and drop duplicates.
    ''' </summary>
    Public Sub LoadPlaybackDevices()
        play_audio_dev_count = 0
        Array.Clear(play_audio_devices, 0, play_audio_devices.Length)
        For i As Integer = 0 To play_raw_count - 1
            If Not play_raw_devices(i) Is Nothing Then
                Dim input As String = ""
                If Win7 Then
                    Dim replace As String = Regex.Replace(play_raw_devices(i), ".*(?= \()", "")
                    input = replace.Trim(New Char() {" "c, "("c, ")"c}) 'get everything between parentheses
                Else
                    input = play_raw_devices(i)
                End If
                If Not match_string(play_audio_devices, input) Then
                    play_audio_devices(play_audio_dev_count) = input
                    play_audio_dev_count += 1
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Playback counterpart of LoadRecordingSources, with the same substring device test and the
    ''' same removal of the parenthesised part.
    ''' </summary>
    Public Sub LoadPlaybackSources(ByVal device As String)
        If Win7 Then
            play_audio_sources_count = 0
            Array.Clear(play_audio_sources, 0, play_audio_sources.Length)

            For i As Integer = 0 To play_raw_count - 1
                Dim input As String = play_raw_devices(i)
                ' Raw names without both parentheses are skipped, so they never appear as sources.
                If Not input Is Nothing AndAlso (input.Contains("(") And input.Contains(")") And input.Contains(device)) Then
                    Dim replace As String = Regex.Replace(play_raw_devices(i), "(?= \()..+\)", "")
                    play_audio_sources(play_audio_sources_count) = replace.TrimEnd(New Char() {})
                    play_audio_sources_count += 1
                End If
            Next
        Else
            play_audio_sources_count = 0
            ' Every user line of the selected playback mixer becomes a source; the order follows
            ' the mixer's line order.
            If select_playback_mixer(device) Then
                For Each ml As WaveLib.AudioMixer.MixerLine In mixerPlayback.Playback.UserLines
                    play_audio_sources(play_audio_sources_count) = ml.Name
                    play_audio_sources_count += 1
                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the recording version, the mixer branch only marks matching lines Selected and never
    ''' touches mute.
    ''' </summary>
    Private Sub set_play_source()
        If Win7 Then
            For i As Integer = 0 To play_raw_count - 1
                ' The Core Audio id is again the last matching position in the raw list, not in
                ' the unique device list.
                If Not play_raw_devices(i) Is Nothing AndAlso (play_raw_devices(i).Contains(selected_play_device) And play_raw_devices(i).Contains(selected_play_source)) Then
                    selected_play_id = i.ToString()
                End If
            Next
        Else
            If Not selected_play_source = "None" Then
                selected_play_id = get_play_device_id(selected_play_device)
                If select_playback_mixer(selected_play_device) Then
                    For Each ml As WaveLib.AudioMixer.MixerLine In mixerPlayback.Playback.UserLines
                        If ml.Name.Contains(selected_play_source) AndAlso ml.ContainsSelected Then
                            ml.Selected = True
                        End If
                    Next
                End If
            Else
                select_playback_mixer(selected_play_device)
                selected_play_id = get_play_device_id(selected_play_device)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Same two-pass search as GetRecordingVolume, but over render endpoints.
    ''' </summary>
    Public Function GetPlaybackVolume() As Integer
        If Win7 Then
            Dim DevEnum As New MMDeviceEnumerator
            Dim DevCollection As MMDeviceCollection
            DevCollection = DevEnum.EnumerateAudioEndPoints(EDataFlow.eRender, EDeviceState.DEVICE_STATE_ACTIVE)
            Dim i As Integer
            Dim j As Integer
            For i = 0 To DevCollection.Count - 1
                For j = 0 To DevCollection(i).Properties.Count - 1
                    Dim dev_input As String = ""
                    ' Property reads that throw ArgumentException, or an exception with this exact
                    ' message text, are treated as empty text so that property is skipped; any
                    ' other exception propagates to the caller.
                    Try
                        dev_input = DevCollection(i).Properties.GetValue(j).Value.ToString()
                    Catch ae As ArgumentException
                        dev_input = ""
                    Catch e As Exception
                        If e.Message.Contains("Value does not fall within the expected range.") Then
                            dev_input = ""
                        Else
                            Throw e
                        End If

                    End Try
                    If dev_input.Contains(selected_play_device) And dev_input.Contains(selected_play_source) And dev_input.Contains("(") And dev_input.Contains(")") Then
                        Return Convert.ToInt32(DevCollection(i).AudioEndpointVolume.MasterVolumeLevelScalar * 100)
                    End If
                Next
            Next
            ' The fallback pass uses the reversed friendly-name match, as in the recording code.
            For i = 0 To DevCollection.Count - 1
                If (selected_play_device.Contains(DevCollection(i).AudioAdapterFriendlyName.Trim())) AndAlso selected_play_source.Contains(DevCollection(i).FriendlyName.Trim()) Then
                    Return Convert.ToInt32(DevCollection(i).AudioEndpointVolume.MasterVolumeLevelScalar * 100)
                End If
            Next
            Return 0
        End If
        ' The mixer branch uses the last matching line and the same percentage scaling as the
        ' recording code.
        Dim pVolume As Integer = 0
        If Not selected_play_source = "None" Then
            Dim pVolMax As Integer = 0

            If select_playback_mixer(selected_play_device) Then
                For Each ml As WaveLib.AudioMixer.MixerLine In mixerPlayback.Playback.UserLines
                    If ml.Name.Contains(selected_play_source) Then
                        pVolMax = ml.VolumeMax
                        pVolume = ml.Volume
                    End If
                Next
                ' Volume 16384 with VolumeMax 65535 gives about 25.0, returned as 25.
                pVolume = Convert.ToInt32((CType(pVolume, Single) / CType(pVolMax, Single)) * 100.0)
            End If
        End If
        Return pVolume
    End Function


    ''' <summary>
    ''' Same contract as SetRecordingVolume: vol_level on success, 0 on any failure or when nothing
    ''' matches.
    ''' </summary>
    Public Function SetPlaybackVolume(ByVal vol_level As Integer) As Integer
        If Win7 Then
            Dim DevEnum As New MMDeviceEnumerator
            Dim DevCollection As MMDeviceCollection
            DevCollection = DevEnum.EnumerateAudioEndPoints(EDataFlow.eRender, EDeviceState.DEVICE_STATE_ACTIVE)
            Dim i As Integer
            Dim j As Integer

            For i = 0 To DevCollection.Count - 1
                For j = 0 To DevCollection(i).Properties.Count - 1
                    Dim dev_input As String = ""
                    Try
                        dev_input = DevCollection(i).Properties.GetValue(j).Value.ToString()
                    Catch ae As ArgumentException
                        dev_input = ""
                    Catch e As Exception
                        If e.Message.Contains("Value does not fall within the expected range.") Then
                            dev_input = ""
                        Else
                            Throw e
                        End If

                    End Try
                    ' The first endpoint with a property containing the device, the source and
                    ' both parentheses is set, and the method returns immediately.
                    If dev_input.Contains(selected_play_device) And dev_input.Contains(selected_play_source) And dev_input.Contains("(") And dev_input.Contains(")") Then
                        Try
                            DevCollection(i).AudioEndpointVolume.MasterVolumeLevelScalar = vol_level / 100.0F
                            Return vol_level
                        Catch ex As Exception
                            Return 0
                        End Try
                    End If
                Next
            Next
            For i = 0 To DevCollection.Count - 1
                ' Both sides of this And are evaluated, unlike the AndAlso in the other fallbacks;
                ' the result of the test is the same.
                If (selected_play_device.Contains(DevCollection(i).AudioAdapterFriendlyName.Trim())) And (selected_play_source.Contains(DevCollection(i).FriendlyName.Trim())) Then

                    Try
                        DevCollection(i).AudioEndpointVolume.MasterVolumeLevelScalar = vol_level / 100.0F
                        Return vol_level
                    Catch ex As Exception
                        Return 0
                    End Try
                End If
            Next
        Else
            Dim pVolMax As Integer = 0
            If select_playback_mixer(selected_play_device) Then
                For Each ml As WaveLib.AudioMixer.MixerLine In mixerPlayback.Playback.UserLines
                    If ml.Name.Contains(selected_play_source) Then
                        Try
                            pVolMax = ml.VolumeMax
                            ' Same truncating scale as the recording path: 30 with VolumeMax 65535
                            ' gives 19660.5, stored as 19660.
                            Dim vol As Single = (CType(vol_level, Single) / 100) * CType(pVolMax, Single)
                            ml.Volume = CInt(Fix(vol))
                            Return vol_level
                        Catch ex As Exception
                            Return 0
                        End Try

                    End If
                Next
            End If
        End If

        Return 0
    End Function

#End Region

    ''' <summary>
    ''' Changes the mixer's current DeviceId as a side effect, so the UserLines read right after the
    ''' call belong to the chosen device. "Default" always succeeds. Otherwise the last device whose
    ''' MixerName contains the text is chosen, and an exception during the scan gives False.
    ''' </summary>
    Private Function select_recording_mixer(ByVal device As String) As Boolean
        Dim pDevFound As Boolean = False
        If device = "Default" Then
            mixerRecording.Recording.DeviceId = mixerRecording.Recording.DeviceIdDefault
            pDevFound = True
        Else

            Try
                For i As Integer = 0 To mixerRecording.Recording.Devices.Count - 1
                    If mixerRecording.Recording.Devices(i).MixerName.Contains(device) Then
                        mixerRecording.Recording.DeviceId = mixerRecording.Recording.Devices(i).DeviceId
                        pDevFound = True
                    End If

                Next
            Catch ex As Exception
                pDevFound = False
            End Try
        End If
        Return pDevFound
    End Function
    ''' <summary>
    ''' Playback counterpart of select_recording_mixer, with the same side effect on DeviceId, the
    ''' same "Default" rule and the same last-match rule.
    ''' </summary>
    Private Function select_playback_mixer(ByVal device As String) As Boolean
        Dim pDevFound As Boolean = False
        If device = "Default" Then
            mixerPlayback.Playback.DeviceId = mixerPlayback.Playback.DeviceIdDefault
            pDevFound = True
        Else

            Try
                For i As Integer = 0 To mixerPlayback.Playback.Devices.Count - 1
                    If mixerPlayback.Playback.Devices(i).MixerName.Contains(device) Then
                        mixerPlayback.Playback.DeviceId = mixerPlayback.Playback.Devices(i).DeviceId
                        pDevFound = True
                    End If

                Next

            Catch ex As Exception
                pDevFound = False
            End Try
        End If
        Return pDevFound
    End Function

    ''' <summary>
    ''' Returns the last index in the unique device list whose name contains the given text, as a
    ''' string, or "-1" if none does. "Default" matches only if some device name contains that word.
    ''' </summary>
    Private Function get_rec_device_id(ByVal device As String) As String
        Dim pInputId As String = "-1"

        For i As Integer = 0 To rec_audio_dev_count - 1
            If rec_audio_devices(i).Contains(device) Then
                pInputId = i.ToString()
            End If
        Next
        Return pInputId
    End Function
    ''' <summary>
    ''' Playback counterpart of get_rec_device_id, searching the unique playback device list.
    ''' </summary>
    Private Function get_play_device_id(ByVal device As String) As String
        Dim pInputId As String = "-1"

        For i As Integer = 0 To play_audio_dev_count - 1
            If play_audio_devices(i).Contains(device) Then
                pInputId = i.ToString()
            End If
        Next
        Return pInputId
    End Function

    ''' <summary>
    ''' Temporarily swaps selected_play_source because GetPlaybackVolume and SetPlaybackVolume read
    ''' that field, then restores it. For example, a "Wave" source reading 0 is set to 30.
    ''' </summary>
    Private Sub restore_audio_slider(ByVal source As String)
        Dim pTemp As String = selected_play_source
        selected_play_source = source
        If match_string(play_audio_sources, selected_play_source) Then
            Dim pVol As Integer = GetPlaybackVolume()
            If pVol = 0 Then
                SetPlaybackVolume(30)
            End If
        End If
        selected_play_source = pTemp
    End Sub


End Class
