' Stands in for CoreAudioApi, the .NET wrapper of the Windows Core Audio (MMDevice) COM interfaces.
' This machine has one adapter, "Stand-in Audio", with one active capture endpoint
' "Microphone (Stand-in Audio)" and one active render endpoint "Speakers (Stand-in Audio)". Their
' master volumes are kept in memory for the life of the process.
Namespace Global.CoreAudioApi

    Public Enum EDataFlow
        eRender = 0
        eCapture = 1
        eAll = 2
    End Enum

    <Flags()> _
    Public Enum EDeviceState
        DEVICE_STATE_ACTIVE = 1
        DEVICE_STATE_DISABLED = 2
        DEVICE_STATE_NOTPRESENT = 4
        DEVICE_STATE_UNPLUGGED = 8
        DEVICE_STATEMASK_ALL = 15
    End Enum

    Public Enum ERole
        eConsole = 0
        eMultimedia = 1
        eCommunications = 2
    End Enum

    Public Class MMDeviceEnumerator

        ' The endpoints of this machine, shared by every enumerator as the real devices are.
        Private Shared ReadOnly endpoints As MMDevice() = { _
            New MMDevice(EDataFlow.eCapture, "Microphone", "Stand-in Audio"), _
            New MMDevice(EDataFlow.eRender, "Speakers", "Stand-in Audio")}

        Public Function EnumerateAudioEndPoints(ByVal dataFlow As EDataFlow, ByVal dwStateMask As EDeviceState) As MMDeviceCollection
            Return New MMDeviceCollection(endpoints.Where(Function(d) (dataFlow = EDataFlow.eAll OrElse d.DataFlow = dataFlow) AndAlso (d.State And dwStateMask) <> 0))
        End Function

        ''' <summary>
        ''' The first active endpoint of the flow; with none, the COM error "element not found".
        ''' </summary>
        Public Function GetDefaultAudioEndpoint(ByVal dataFlow As EDataFlow, ByVal role As ERole) As MMDevice
            For Each d As MMDevice In endpoints
                If d.DataFlow = dataFlow AndAlso d.State = EDeviceState.DEVICE_STATE_ACTIVE Then Return d
            Next
            Throw New Runtime.InteropServices.COMException("Element not found.", &H80070490)
        End Function

    End Class

    Public Class MMDeviceCollection
        Private ReadOnly devices As List(Of MMDevice)

        Friend Sub New(ByVal items As IEnumerable(Of MMDevice))
            devices = New List(Of MMDevice)(items)
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return devices.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As MMDevice
            Get
                Return devices(index)
            End Get
        End Property
    End Class

    Public Class MMDevice
        Private ReadOnly _dataFlow As EDataFlow
        Private ReadOnly _properties As PropertyStore
        Private ReadOnly _volume As New AudioEndpointVolume()

        Friend Sub New(ByVal flow As EDataFlow, ByVal description As String, ByVal adapter As String)
            _dataFlow = flow
            ' Friendly name, device description and adapter name, in the "Source (Device)" shape
            ' Windows gives endpoint friendly names.
            _properties = New PropertyStore(New Object() {description & " (" & adapter & ")", description, adapter})
        End Sub

        Friend ReadOnly Property DataFlow() As EDataFlow
            Get
                Return _dataFlow
            End Get
        End Property

        Public ReadOnly Property State() As EDeviceState
            Get
                Return EDeviceState.DEVICE_STATE_ACTIVE
            End Get
        End Property

        Public ReadOnly Property FriendlyName() As String
            Get
                Return CStr(_properties.GetValue(0).Value)
            End Get
        End Property

        Public ReadOnly Property AudioAdapterFriendlyName() As String
            Get
                Return CStr(_properties.GetValue(2).Value)
            End Get
        End Property

        Public ReadOnly Property Properties() As PropertyStore
            Get
                Return _properties
            End Get
        End Property

        Public ReadOnly Property AudioEndpointVolume() As AudioEndpointVolume
            Get
                Return _volume
            End Get
        End Property
    End Class

    Public Class PropertyStore
        Private ReadOnly values As Object()

        Friend Sub New(ByVal items As Object())
            values = items
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return values.Length
            End Get
        End Property

        ''' <summary>
        ''' An index past the store gives the COM error E_INVALIDARG, which .NET raises as ArgumentException.
        ''' </summary>
        Public Function GetValue(ByVal index As Integer) As PropVariant
            If index < 0 OrElse index >= values.Length Then Throw New ArgumentException("Value does not fall within the expected range.")
            Return New PropVariant(values(index))
        End Function
    End Class

    Public Structure PropVariant
        Private ReadOnly _value As Object

        Friend Sub New(ByVal value As Object)
            _value = value
        End Sub

        Public ReadOnly Property Value() As Object
            Get
                Return _value
            End Get
        End Property
    End Structure

    Public Class AudioEndpointVolume
        Private _level As Single = 1.0F

        ''' <summary>
        ''' 0.0 to 1.0; other values give E_INVALIDARG as on Windows.
        ''' </summary>
        Public Property MasterVolumeLevelScalar() As Single
            Get
                Return _level
            End Get
            Set(ByVal value As Single)
                If value < 0.0F OrElse value > 1.0F Then Throw New ArgumentException("Value does not fall within the expected range.")
                _level = value
            End Set
        End Property
    End Class

End Namespace
