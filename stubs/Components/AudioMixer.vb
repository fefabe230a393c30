' Stands in for WaveLib.AudioMixer, the .NET wrapper of the Windows winmm mixer API (mixerOpen,
' mixerGetLineControls, mixerSetControlDetails). This machine has one recording mixer and one playback
' mixer, both named "Stand-in Audio" with device id 0; the recording mixer has a "Microphone" line, the
' playback mixer a "Wave" line. Volume, mute and selection are kept in memory for the life of the process.
Namespace Global.WaveLib.AudioMixer

    Public Class MixerException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class MixerDetail
        Public Property DeviceId As Integer
        Public Property MixerName As String
        Public Property SupportWaveIn As Boolean
        Public Property SupportWaveOut As Boolean
    End Class

    Public Class MixerDetails
        Inherits List(Of MixerDetail)
    End Class

    Public Class MixerLine
        Private _volume As Integer
        Private _selected As Boolean
        Friend Owner As MixerLines

        Public Property Name As String
        Public Property VolumeMax As Integer = 65535
        Public Property Mute As Boolean
        Public Property ContainsMute As Boolean = True
        Public Property ContainsSelected As Boolean
        Public Property Active As Boolean = True

        ''' <summary>
        ''' 0 to VolumeMax; the mixer clamps other values.
        ''' </summary>
        Public Property Volume As Integer
            Get
                Return _volume
            End Get
            Set(ByVal value As Integer)
                _volume = Math.Max(0, Math.Min(VolumeMax, value))
            End Set
        End Property

        ''' <summary>
        ''' A recording source is one of many: selecting a line deselects the mixer's other lines.
        ''' </summary>
        Public Property Selected As Boolean
            Get
                Return _selected
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso Owner IsNot Nothing Then
                    For Each other As MixerLine In Owner
                        other._selected = False
                    Next
                End If
                _selected = value
            End Set
        End Property
    End Class

    Public Class MixerLines
        Inherits List(Of MixerLine)
    End Class

    Public Class Mixer
        Private ReadOnly _devices As New MixerDetails()
        Private ReadOnly _lines As New Dictionary(Of Integer, MixerLines)

        Friend Sub New(ByVal name As String, ByVal waveIn As Boolean, ByVal lineName As String)
            _devices.Add(New MixerDetail With {.DeviceId = 0, .MixerName = name, .SupportWaveIn = waveIn, .SupportWaveOut = Not waveIn})
            Dim lines As New MixerLines()
            lines.Add(New MixerLine With {.Name = lineName, .Volume = 32768, .ContainsSelected = waveIn, .Selected = waveIn, .Owner = lines})
            _lines(0) = lines
        End Sub

        Public Property DeviceId As Integer

        Public ReadOnly Property DeviceIdDefault() As Integer
            Get
                Return _devices(0).DeviceId
            End Get
        End Property

        Public ReadOnly Property Devices() As MixerDetails
            Get
                Return _devices
            End Get
        End Property

        ''' <summary>
        ''' The lines of the device DeviceId names.
        ''' </summary>
        Public ReadOnly Property UserLines() As MixerLines
            Get
                If Not _lines.ContainsKey(DeviceId) Then Throw New MixerException("The specified device identifier is out of range.")
                Return _lines(DeviceId)
            End Get
        End Property
    End Class

    Public Class Mixers
        ' The mixers of this machine, shared by every Mixers object as the sound card is.
        Private Shared ReadOnly recordingMixer As New Mixer("Stand-in Audio", True, "Microphone")
        Private Shared ReadOnly playbackMixer As New Mixer("Stand-in Audio", False, "Wave")

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The real wrapper opens the mixers without its wave-format check when this is True; the
        ''' stand-in has no such check.
        ''' </summary>
        Public Sub New(ByVal bypassFormatCheck As Boolean)
        End Sub

        Public ReadOnly Property Recording() As Mixer
            Get
                Return recordingMixer
            End Get
        End Property

        Public ReadOnly Property Playback() As Mixer
            Get
                Return playbackMixer
            End Get
        End Property
    End Class

End Namespace
