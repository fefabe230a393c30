Imports CoreAudioApi

''' <summary>
''' The sound devices VolumeControl and the audio setup dialog choose from: the active recording
''' and playback endpoints, each named "Source (Device)", e.g. "Microphone (USB Audio Device)".
''' The lists are read once, when the host is made.
''' </summary>
Public NotInheritable Class ConfigHost
    Private recordingNames() As String
    Private playbackNames() As String

    Public Sub New()
        recordingNames = ListEndpoints(EDataFlow.eCapture)
        playbackNames = ListEndpoints(EDataFlow.eRender)
    End Sub

    Private Function ListEndpoints(ByVal flow As EDataFlow) As String()
        Dim DevCollection As MMDeviceCollection = New MMDeviceEnumerator().EnumerateAudioEndPoints(flow, EDeviceState.DEVICE_STATE_ACTIVE)
        Dim names(DevCollection.Count - 1) As String
        For i As Integer = 0 To DevCollection.Count - 1
            names(i) = DevCollection(i).FriendlyName
        Next
        Return names
    End Function

    ''' <summary>
    ''' Recording device names; GetRecordingDeviceCount gives how many.
    ''' </summary>
    Public Function GetRecordingDevices() As String()
        Return recordingNames
    End Function

    Public Function GetRecordingDeviceCount() As Integer
        Return recordingNames.Length
    End Function

    ''' <summary>
    ''' Playback device names; GetPlaybackDeviceCount gives how many.
    ''' </summary>
    Public Function GetPlaybackDevices() As String()
        Return playbackNames
    End Function

    Public Function GetPlaybackDeviceCount() As Integer
        Return playbackNames.Length
    End Function

End Class
