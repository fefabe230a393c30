' Enumerates DirectSound capture and playback devices into fixed name arrays, then uses the
' WaveLib mixer objects to pick a device and one of its mixer lines for recording and for
' playback, and to read or set those lines' volume as a 0–100 percentage. The constructor does all
' the selection. It fills the device arrays through the two enumeration callbacks, creates the
' mixer set, matches the caller's requested names against the arrays and writes the chosen names
' back through its ByRef arguments. The volume methods re-select the stored device on the shared
' mixer object on every call before looking up the line by name, so they rely on the constructor
' having set soundCardRec, soundCardPlay and the two line names.
Option Strict On
Option Explicit On

Public NotInheritable Class AudioMixerConfig

    ''' <summary>
    ''' ANSI entry points, so descriptions arrive as String; the context value passed here is handed
    ''' unchanged to each callback invocation as its last argument.
    ''' </summary>
    Private Declare Function DirectSoundCaptureEnumerate Lib "dsound.dll" _
    Alias "DirectSoundCaptureEnumerateA" (ByVal lpDSEnumCallback As CaptureEnumCallback, ByVal lpContext As Integer) As Integer

    Private Declare Function DirectSoundEnumerate Lib "dsound.dll" _
    Alias "DirectSoundEnumerateA" (ByVal lpDSEnumCallback As EnumCallback, ByVal lpContext As Integer) As Integer


    ''' <summary>
    ''' Stays Nothing when the constructor could not create it; the line names are then "None", so
    ''' the Get volume methods skip it, and the Set volume methods test for Nothing.
    ''' </summary>
    Private mixers As WaveLib.AudioMixer.Mixers
    ''' <summary>
    ''' Number of filled entries in sWaveInString, set by the capture enumeration callback or by
    ''' LoadRECWaveInMixStringList.
    ''' </summary>
    Private imixNumberRec As Integer
    ''' <summary>
    ''' Number of filled entries in sMixReclineString, counting only active recording lines of the
    ''' selected capture mixer; 0 when no mixer matched.
    ''' </summary>
    Private imixNumberRecUser As Integer
    ''' <summary>
    ''' Number of names in sMixPlaylineString; unlike the recording count, every user line is
    ''' included, active or not.
    ''' </summary>
    Private imixNumberPlayUser As Integer

    ''' <summary>
    ''' Write positions of the capture and playback enumeration callbacks (this one and mixerIndex);
    ''' each callback stores at its position and then advances it.
    ''' </summary>
    Private captureIndex As Integer
    Private mixerIndex As Integer
    Private iCount As Integer

    ''' <summary>
    ''' Device name arrays hold up to 11 names (indices 0 to 10); entries are filled from 0 without
    ''' gaps, so the first Nothing marks the end for FindSoundCard.
    ''' </summary>
    Private sWaveInString(10) As String
    ''' <summary>
    ''' Line name arrays hold up to 101 names; reselecting a device overwrites from index 0 but
    ''' leaves later entries from an earlier device in place, so the counts, not the arrays, give
    ''' the current length.
    ''' </summary>
    Private sMixReclineString(100) As String

    Private sWaveOutString(10) As String
    Private sMixPlaylineString(100) As String

    ''' <summary>
    ''' Position of the selected device in its name array minus one, as text; "-1" for "Default" or
    ''' when the device name is not in the array.
    ''' </summary>
    Private mixerRecNumber As String = "-1"
    Private mixerPlayNumber As String = "-1"
    ''' <summary>
    ''' Selected device names; "Default" makes the volume methods use the mixer's default device id
    ''' instead of searching by name.
    ''' </summary>
    Private soundCardRec As String = "Default"
    Private soundCardPlay As String = "Default"
    ''' <summary>
    ''' Selected line names; "None" means no line, and the Get volume methods then return 0.
    ''' </summary>
    Private mixerRecLine As String = ""
    Private mixerPlayLine As String = ""

    ''' <summary>
    ''' mixRecNumber and mixPlayNumber carry the requested capture and playback device names in and
    ''' the chosen names out; scRec and scPlay do the same for the line names. Source only decides
    ''' whether a failure message may be shown. When a device array is empty after enumeration, the
    ''' matching arguments are left as passed.
    ''' </summary>
    Public Sub New(ByRef mixRecNumber As String, ByRef mixPlayNumber As String, ByRef scRec As String, ByRef scPlay As String, _
                   ByVal Source As String)
        ' Context value for the enumeration calls; neither callback reads it.
        Dim pv As Integer = 1234
        DirectSoundCaptureEnumerate(AddressOf mySoundCaptureEnumCallback, pv)
        ' Playback enumeration stores each description in sWaveOutString and keeps iCount equal to
        ' the number stored; returning True asks DirectSound to continue with the next device.
        DirectSoundEnumerate(Function(pbGuid As Integer, pcDriverDescription As String, pcDriverName As String, context As Integer)
                                 sWaveOutString(mixerIndex) = pcDriverDescription
                                 mixerIndex = mixerIndex + 1
                                 iCount = mixerIndex
                                 Return True
                             End Function, pv)
        Dim bProblem As Boolean

        bProblem = False

        ' If the mixer set cannot be built, every device and line argument becomes "None" and no
        ' device selection below runs.
        Try
            mixers = New WaveLib.AudioMixer.Mixers
        Catch ex As Exception
            ' The warning appears only during the "InitAudio" call and only when the caller had
            ' passed "None" for both line names.
            If Source = "InitAudio" Then
                If scRec = "None" AndAlso scPlay = "None" Then
                    MessageBox.Show(ex.Message, "Soundcard Configuration Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            bProblem = True
            mixRecNumber = "None"
            mixPlayNumber = "None"
            scRec = "None"
            scPlay = "None"
            mixerRecLine = "None"
            mixerPlayLine = "None"
        End Try

        If Not bProblem Then

            ' Skipped when enumeration found no capture device, leaving soundCardRec at "Default"
            ' and mixerRecLine at "".
            If Not String.IsNullOrEmpty(sWaveInString(0)) Then
                ' Requested capture name found: keep it, load its active lines, and take the
                ' requested line if present, else the first active line, else "None". Example:
                ' requested "Mic" with active lines {"Line In","Mic"} keeps "Mic"; requested "Aux"
                ' falls back to "Line In".
                If FindSoundCard(sWaveInString, mixRecNumber) Then
                    soundCardRec = mixRecNumber
                    SelectCaptureDevice(mixRecNumber)
                    If imixNumberRecUser > 0 Then
                        If FindSoundCard(sMixReclineString, scRec) Then
                            mixerRecLine = scRec
                        Else
                            mixerRecLine = sMixReclineString(0)
                            scRec = mixerRecLine
                        End If
                    Else
                        mixerRecLine = "None"
                        scRec = mixerRecLine
                    End If
                    ' Records the device position in mixerRecNumber and marks the chosen line
                    ' selected on the mixer.
                    SetRecControlsVisible()
                Else
                    ' Requested name not enumerated: fall back to the first enumerated device and
                    ' report it back to the caller; SetRecControlsVisible is not called on this
                    ' path, so mixerRecNumber is set to "-1" directly and no line is marked
                    ' selected.
                    soundCardRec = sWaveInString(0)
                    mixRecNumber = soundCardRec
                    SelectCaptureDevice(soundCardRec)
                    If imixNumberRecUser > 0 Then
                        mixerRecLine = sMixReclineString(0)
                    Else
                        mixerRecLine = "None"
                    End If
                    scRec = mixerRecLine
                    mixerRecNumber = "-1"
                End If
            End If

            ' Same selection as for capture, using the playback arrays; here the line list
            ' includes inactive lines.
            If Not String.IsNullOrEmpty(sWaveOutString(0)) Then
                If FindSoundCard(sWaveOutString, mixPlayNumber) Then
                    soundCardPlay = mixPlayNumber
                    SelectPlaybackDevice(mixPlayNumber)
                    If imixNumberPlayUser > 0 Then
                        If FindSoundCard(sMixPlaylineString, scPlay) Then
                            mixerPlayLine = scPlay
                        Else
                            mixerPlayLine = sMixPlaylineString(0)
                            scPlay = mixerPlayLine
                        End If
                    Else
                        mixerPlayLine = "None"
                        scPlay = mixerPlayLine
                    End If
                    SetPlayControlsVisible()
                Else
                    soundCardPlay = sWaveOutString(0)
                    mixPlayNumber = soundCardPlay
                    SelectPlaybackDevice(sWaveOutString(0))
                    If imixNumberPlayUser > 0 Then
                        mixerPlayLine = sMixPlaylineString(0)
                    Else
                        mixerPlayLine = "None"
                    End If
                    scPlay = mixerPlayLine
                    mixerPlayNumber = "-1"
                End If
            End If

        End If

    End Sub

    Public Function GetCaptureDeviceName(ByVal indx As Integer) As String
        Return sWaveInString(indx)
    End Function

    Public Function GetCaptureLineName(ByVal indx As Integer) As String
        Return sMixReclineString(indx)
    End Function

    ''' <summary>
    ''' Value derived in SetRecControlsVisible; stays "-1" if the constructor took the fallback
    ''' path.
    ''' </summary>
    Public Function GetCaptureDeviceIndex() As String
        Return mixerRecNumber
    End Function

    Public Function GetPlaybackDeviceName(ByVal indx As Integer) As String
        Return sWaveOutString(indx)
    End Function

    Public Function GetPlaybackLineName(ByVal indx As Integer) As String
        Return sMixPlaylineString(indx)
    End Function

    Public Function GetPlaybackDeviceIndex() As String
        Return mixerPlayNumber
    End Function

    ''' <summary>
    ''' Count of names in sWaveInString, including whatever entry sits at index 0.
    ''' </summary>
    Public Function GetCaptureDeviceCount() As Integer
        Return imixNumberRec
    End Function

    Public Function GetRecordLineCount() As Integer
        Return imixNumberRecUser
    End Function

    Public Function GetPlaybackDeviceCount() As Integer
        Return iCount
    End Function

    Public Function GetPlaybackLineCount() As Integer
        Return imixNumberPlayUser
    End Function

    ''' <summary>
    ''' Linear search for an exact match with "="; the scan stops with False at the first Nothing
    ''' entry because the arrays are filled from index 0 upward, and it also returns False when the
    ''' array is full without a match.
    ''' </summary>
    Private Function FindSoundCard(ByVal sNameList() As String, ByVal sName As String) As Boolean

        For Each sNameCurr As String In sNameList
            If sNameCurr Is Nothing Then
                Return False
            ElseIf sNameCurr = sName Then
                Return True
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Rebuilds sWaveInString from the mixer set instead of DirectSound. Index 0 is "Default" and
    ''' each recording mixer name follows, so a mixer's list position is its array index minus one,
    ''' which matches the offset used in SetRecControlsVisible. Example: two mixers give {"Default",
    ''' A, B} and imixNumberRec 3.
    ''' </summary>
    Private Sub LoadRECWaveInMixStringList()
        Dim i As Integer
        i = 0
        Dim defaultRecorder As New WaveLib.AudioMixer.MixerDetail
        defaultRecorder.DeviceId = -1
        defaultRecorder.MixerName = "Default"
        defaultRecorder.SupportWaveIn = True
        ' Only the name of this MixerDetail is used; it is not added to the mixer's device list.
        sWaveInString(i) = defaultRecorder.MixerName
        i = i + 1

        For ix As Integer = 0 To mixers.Recording.Devices.Count - 1
            sWaveInString(i) = mixers.Recording.Devices(ix).MixerName
            i = i + 1
        Next

        imixNumberRec = i

    End Sub

    ''' <summary>
    ''' Playback counterpart of the recording list builder, setting iCount instead of imixNumberRec.
    ''' </summary>
    Private Sub LoadPlayWaveOutMixStringList()
        Dim defaultPlayer As New WaveLib.AudioMixer.MixerDetail
        Dim i As Integer
        i = 0
        defaultPlayer.DeviceId = -1
        defaultPlayer.MixerName = "Default"
        defaultPlayer.SupportWaveOut = True
        sWaveOutString(i) = defaultPlayer.MixerName
        i = i + 1

        For ix As Integer = 0 To mixers.Playback.Devices.Count - 1
            sWaveOutString(i) = mixers.Playback.Devices(ix).MixerName
            i = i + 1
        Next
        iCount = i
    End Sub

    ''' <summary>
    ''' Matches the name against mixer device names, not DirectSound descriptions, so a device is
    ''' only found if both report the same name; the last match sets the shared Playback.DeviceId
    ''' that UserLines reads next.
    ''' </summary>
    Public Sub SelectPlaybackDevice(ByVal soundCardPlay As String)
        Dim bTest As Boolean
        bTest = False

        For ix As Integer = 0 To mixers.Playback.Devices.Count - 1
            If (mixers.Playback.Devices(ix).MixerName = soundCardPlay) Then
                mixers.Playback.DeviceId = mixers.Playback.Devices(ix).DeviceId
                bTest = True
            End If
        Next


        ' All user lines are copied in mixer order, and the count is set to match.
        If bTest Then
            Dim mixerLinesP As New WaveLib.AudioMixer.MixerLines
            mixerLinesP = mixers.Playback.UserLines
            imixNumberPlayUser = mixerLinesP.Count
            For ii As Integer = 0 To imixNumberPlayUser - 1
                sMixPlaylineString(ii) = mixerLinesP.Item(ii).Name
            Next

        Else
            ' Only the count is reset; the name array keeps its old entries.
            imixNumberPlayUser = 0
        End If

    End Sub

    ''' <summary>
    ''' Capture counterpart; only lines whose Active flag is set are kept, packed to the front, so
    ''' an index into sMixReclineString is not an index into UserLines. Example: lines {A inactive,
    ''' B active, C active} give {"B","C"} and count 2.
    ''' </summary>
    Public Sub SelectCaptureDevice(ByVal soundCardRec As String)
        Dim bTest As Boolean
        bTest = False


        For ix As Integer = 0 To mixers.Recording.Devices.Count - 1
            If (mixers.Recording.Devices(ix).MixerName = soundCardRec) Then
                mixers.Recording.DeviceId = mixers.Recording.Devices(ix).DeviceId
                bTest = True
            End If
        Next


        If bTest Then
            Dim mixerLinesR As New WaveLib.AudioMixer.MixerLines
            mixerLinesR = mixers.Recording.UserLines
            Dim iCounter As Integer
            iCounter = 0
            For ii As Integer = 0 To mixerLinesR.Count - 1
                If mixerLinesR.Item(ii).Active Then
                    sMixReclineString(iCounter) = mixerLinesR.Item(ii).Name
                    iCounter = iCounter + 1
                End If
            Next
            imixNumberRecUser = iCounter
        Else
            imixNumberRecUser = 0
        End If


    End Sub


    ''' <summary>
    ''' Scales the raw Volume of the line named mixerRecLine on the stored capture device to 0–100
    ''' with integer division; "None" returns 0 without touching the mixer. Example: Volume 32768 of
    ''' VolumeMax 65535 gives 3276800 \ 65535 = 50.
    ''' </summary>
    Public Function GetCaptureVolume() As Integer
        Dim iCurVol As Integer
        iCurVol = 0

        If mixerRecLine <> "None" Then
            Dim theMixerLinesR As New WaveLib.AudioMixer.MixerLines
            Dim tRecMixerLineDetails As New WaveLib.AudioMixer.MixerDetail
            Dim tRecVolumeMax As Integer = 0


            ' The device is re-selected here because Recording.DeviceId is shared state that other
            ' methods in this class also set.
            If soundCardRec = "Default" Then
                mixers.Recording.DeviceId = mixers.Recording.DeviceIdDefault
            Else

                For ix As Integer = 0 To mixers.Recording.Devices.Count - 1
                    If mixers.Recording.Devices(ix).MixerName = soundCardRec Then
                        mixers.Recording.DeviceId = mixers.Recording.Devices(ix).DeviceId
                    End If
                Next
            End If

            theMixerLinesR = mixers.Recording.UserLines

            ' If several lines share the name, the last one wins.
            For ix As Integer = 0 To theMixerLinesR.Count - 1
                If (theMixerLinesR.Item(ix).Name = mixerRecLine) Then
                    tRecVolumeMax = theMixerLinesR.Item(ix).VolumeMax
                    iCurVol = theMixerLinesR.Item(ix).Volume
                End If
            Next

            iCurVol = (iCurVol * 100) \ tRecVolumeMax

        End If
        Return iCurVol

    End Function

    ''' <summary>
    ''' Converts a 0–100 level to raw units by truncation, so a round trip can lose one step: 50
    ''' with VolumeMax 65535 writes 32767, which GetCaptureVolume reads back as 49. Only lines whose
    ''' name equals mixerRecLine are written.
    ''' </summary>
    Public Sub SetCaptureVolume(ByVal reclevel As Integer)
        If mixers Is Nothing Then Exit Sub
        Dim theMixerLinesR As New WaveLib.AudioMixer.MixerLines
        Dim tRecMixerLineDetails As New WaveLib.AudioMixer.MixerDetail
        Dim tRecVolumeMax As Integer = 0

        If soundCardRec = "Default" Then
            mixers.Recording.DeviceId = mixers.Recording.DeviceIdDefault
        Else
            For ix As Integer = 0 To mixers.Recording.Devices.Count - 1
                If mixers.Recording.Devices(ix).MixerName = soundCardRec Then
                    mixers.Recording.DeviceId = mixers.Recording.Devices(ix).DeviceId
                End If
            Next
        End If
        theMixerLinesR = mixers.Recording.UserLines
        For ix As Integer = 0 To theMixerLinesR.Count - 1
            If (theMixerLinesR.Item(ix).Name = mixerRecLine) Then
                tRecVolumeMax = theMixerLinesR.Item(ix).VolumeMax
                ' Single arithmetic: the level is divided by 100 before scaling, and Fix truncates
                ' toward zero.
                Dim t As Single = CSng(reclevel) / 100 * tRecVolumeMax
                theMixerLinesR.Item(ix).Volume = CInt(Fix(t))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Playback counterpart of GetCaptureVolume, using soundCardPlay and mixerPlayLine.
    ''' </summary>
    Public Function GetPlaybackVolume() As Integer
        Dim iCurVol As Integer
        iCurVol = 0

        If mixerPlayLine <> "None" Then
            Dim theMixerLinesP As New WaveLib.AudioMixer.MixerLines
            Dim tPlayMixerLineDetails As New WaveLib.AudioMixer.MixerDetail
            Dim tPlayVolumeMax As Integer = 0

            If soundCardPlay = "Default" Then
                mixers.Playback.DeviceId = mixers.Playback.DeviceIdDefault
            Else
                For ix As Integer = 0 To mixers.Playback.Devices.Count - 1
                    If mixers.Playback.Devices(ix).MixerName = soundCardPlay Then
                        mixers.Playback.DeviceId = mixers.Playback.Devices(ix).DeviceId
                    End If
                Next
            End If

            theMixerLinesP = mixers.Playback.UserLines

            For ix As Integer = 0 To theMixerLinesP.Count - 1
                If (theMixerLinesP.Item(ix).Name = mixerPlayLine) Then
                    tPlayVolumeMax = theMixerLinesP.Item(ix).VolumeMax
                    iCurVol = theMixerLinesP.Item(ix).Volume
                End If
            Next

            iCurVol = (iCurVol * 100) \ tPlayVolumeMax

        End If
        Return iCurVol

    End Function

    ''' <summary>
    ''' Playback counterpart of SetCaptureVolume, with the same truncation.
    ''' </summary>
    Public Sub SetPlaybackVolume(ByVal playlevel As Integer)
        If mixers Is Nothing Then Exit Sub
        Dim theMixerLinesP As New WaveLib.AudioMixer.MixerLines
        Dim tPlayMixerLineDetails As New WaveLib.AudioMixer.MixerDetail
        Dim tPlayVolumeMax As Integer = 0

        If soundCardPlay = "Default" Then
            mixers.Playback.DeviceId = mixers.Playback.DeviceIdDefault
        Else
            For ix As Integer = 0 To mixers.Playback.Devices.Count - 1
                If mixers.Playback.Devices(ix).MixerName = soundCardPlay Then
                    mixers.Playback.DeviceId = mixers.Playback.Devices(ix).DeviceId
                End If
            Next
        End If
        theMixerLinesP = mixers.Playback.UserLines
        For ix As Integer = 0 To theMixerLinesP.Count - 1
            If (theMixerLinesP.Item(ix).Name = mixerPlayLine) Then
                tPlayVolumeMax = theMixerLinesP.Item(ix).VolumeMax
                Dim t As Single = CSng(playlevel) / 100 * tPlayVolumeMax
                theMixerLinesP.Item(ix).Volume = CInt(Fix(t))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets every playback line on the stored device whose name is "wave" in any letter case to its
    ''' VolumeMax; mixerPlayLine plays no part.
    ''' </summary>
    Public Sub MaxWaveVolume()
        Dim theMixerLinesP As New WaveLib.AudioMixer.MixerLines
        Dim tPlayMixerLineDetails As New WaveLib.AudioMixer.MixerDetail
        Dim tPlayVolumeMax As Integer = 0

        If soundCardPlay = "Default" Then
            mixers.Playback.DeviceId = mixers.Playback.DeviceIdDefault
        Else
            For ix As Integer = 0 To mixers.Playback.Devices.Count - 1
                If mixers.Playback.Devices(ix).MixerName = soundCardPlay Then
                    mixers.Playback.DeviceId = mixers.Playback.Devices(ix).DeviceId
                End If
            Next
        End If

        theMixerLinesP = mixers.Playback.UserLines
        For ix As Integer = 0 To theMixerLinesP.Count - 1
            If theMixerLinesP.Item(ix).Name.ToLower = "wave" Then
                tPlayVolumeMax = theMixerLinesP.Item(ix).VolumeMax
                theMixerLinesP.Item(ix).Volume = tPlayVolumeMax
            End If
        Next

    End Sub

    ''' <summary>
    ''' Capture enumeration callback: stores each description at captureIndex and keeps
    ''' imixNumberRec equal to the count; True continues enumeration.
    ''' </summary>
    Private Function mySoundCaptureEnumCallback(ByVal pbGuid As Integer, ByVal pcDriverDescription As String, ByVal pcDriverName As String, ByVal pv As Integer) As Boolean
        sWaveInString(captureIndex) = pcDriverDescription
        captureIndex = captureIndex + 1
        imixNumberRec = captureIndex
        Return True
    End Function

    ''' <summary>
    ''' Points the capture mixer at the stored device, derives mixerRecNumber, and marks the chosen
    ''' line selected where the line supports selection; with line "None" only mixerRecNumber is
    ''' derived.
    ''' </summary>
    Private Sub SetRecControlsVisible()


        If mixerRecLine <> "None" Then
            Dim theMixerLinesR As New WaveLib.AudioMixer.MixerLines
            Dim tRecMixerLineDetails As New WaveLib.AudioMixer.MixerDetail


            If soundCardRec = "Default" Then
                mixers.Recording.DeviceId = mixers.Recording.DeviceIdDefault
                mixerRecNumber = "-1"
            Else

                For ix As Integer = 0 To mixers.Recording.Devices.Count - 1
                    If mixers.Recording.Devices(ix).MixerName = soundCardRec Then
                        mixers.Recording.DeviceId = mixers.Recording.Devices(ix).DeviceId
                    End If
                Next
                mixerRecNumber = "-1"
                For ix As Integer = 0 To imixNumberRec - 1
                    If sWaveInString(ix) = soundCardRec Then
                        ' Position minus one: a name at index 0 gives "-1" and one at index 2
                        ' gives "1"; the last matching position wins.
                        mixerRecNumber = (ix - 1).ToString
                    End If
                Next
            End If

            theMixerLinesR = mixers.Recording.UserLines

            For ix As Integer = 0 To theMixerLinesR.Count - 1
                If theMixerLinesR.Item(ix).Name = mixerRecLine Then
                    If theMixerLinesR.Item(ix).ContainsSelected Then
                        theMixerLinesR.Item(ix).Selected = True
                    End If
                End If
            Next

        Else
            ' Same index derivation as above, applied even when no line is chosen.
            mixerRecNumber = "-1"
            For ix As Integer = 0 To imixNumberRec - 1
                If sWaveInString(ix) = soundCardRec Then
                    mixerRecNumber = (ix - 1).ToString
                End If
            Next
        End If


    End Sub

    ''' <summary>
    ''' Playback counterpart of SetRecControlsVisible. It sets Selected on the matching line without
    ''' checking ContainsSelected and derives mixerPlayNumber from sWaveOutString and iCount. It
    ''' does nothing at all when the line is "None".
    ''' </summary>
    Private Sub SetPlayControlsVisible()
        If mixerPlayLine <> "None" Then
            Dim mixerLinesP As New WaveLib.AudioMixer.MixerLines
            Dim tPlayMixerLineDetails As New WaveLib.AudioMixer.MixerDetail

            If soundCardPlay = "Default" Then
                mixers.Playback.DeviceId = mixers.Playback.DeviceIdDefault
                mixerPlayNumber = "-1"
            Else
                For ix As Integer = 0 To mixers.Playback.Devices.Count - 1
                    If mixers.Playback.Devices(ix).MixerName = soundCardPlay Then
                        mixers.Playback.DeviceId = mixers.Playback.Devices(ix).DeviceId
                    End If
                Next
                mixerPlayNumber = "-1"
                For ix As Integer = 0 To iCount - 1
                    If sWaveOutString(ix) = soundCardPlay Then
                        mixerPlayNumber = (ix - 1).ToString
                    End If
                Next
            End If

            mixerLinesP = mixers.Playback.UserLines
            For ix As Integer = 0 To mixerLinesP.Count - 1
                If mixerLinesP.Item(ix).Name = mixerPlayLine Then
                    mixerLinesP.Item(ix).Selected = True
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Both delegates mirror the DirectSound enumeration callback: device GUID pointer as Integer,
    ''' description, module name and the context value; returning True continues.
    ''' </summary>
    Public Delegate Function CaptureEnumCallback(ByVal pbGuid As Integer, ByVal pcDriverDescription As String, ByVal pcDriverName As String, ByVal pv As Integer) As Boolean

    Public Delegate Function EnumCallback(ByVal pbGuid As Integer, ByVal pcDriverDescription As String, ByVal pcDriverName As String, ByVal pv As Integer) As Boolean


End Class
