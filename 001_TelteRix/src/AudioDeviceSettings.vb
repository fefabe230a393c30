' Enumerates active Windows Core Audio capture and render devices, groups their endpoints under
' adapter names, and reads or sets the master volume of one chosen endpoint per direction. The
' constructor runs its steps in a fixed order. LoadInputNames and LoadOutputNames fill the
' adapter-name arrays first. LoadInputEndpoints and LoadOutputEndpoints then fill the endpoint
' arrays for the chosen adapter, and only after that can UpdateSelectedInputIndex and
' UpdateSelectedOutputIndex look up the chosen endpoint. Requested names that are not present are
' replaced by the first available adapter or endpoint, or by "None", and the replacements are
' written back through the ByRef parameters. The volume methods enumerate devices again on every
' call and match by adapter and endpoint name, not by a stored index.
Imports CoreAudioApi

Public NotInheritable Class AudioDeviceSettings
    ''' <summary>
    ''' One enumerator serves every loader and every volume call for the life of the object.
    ''' </summary>
    Dim deviceEnumerator As MMDeviceEnumerator = New MMDeviceEnumerator()
    Dim inputDevices As MMDeviceCollection
    Dim outputDevices As MMDeviceCollection

    ''' <summary>
    ''' Fixed arrays of 101 slots (0 to 100), filled from slot 0 with no gaps. The count fields say
    ''' how many slots are valid, and ContainsName relies on unfilled slots still being Nothing.
    ''' </summary>
    Dim inputNames(100) As String
    Dim inputEndpointNames(100) As String
    ''' <summary>
    ''' Each entry holds, as a string, the endpoint's row number in the default-first table built by
    ''' the endpoint loaders, not its position in the device collection.
    ''' </summary>
    Dim inputEndpointIndexes(100) As String
    Dim outputNames(100) As String
    Dim outputEndpointNames(100) As String
    Dim outputEndpointIndexes(100) As String
    Dim inputCount As Integer
    Dim inputSubDeviceCount As Integer
    Dim outputCount As Integer
    Dim outputSubDeviceCount As Integer
    ''' <summary>
    ''' "-1" marks a fallback selection rather than the caller's request; otherwise the value is a
    ''' row number copied from the endpoint index arrays.
    ''' </summary>
    Dim selectedInputIndex As String = "-1"
    Dim selectedOutputIndex As String = "-1"
    Dim deviceComment As String = ""
    Dim deviceTag As String = ""
    ''' <summary>
    ''' When no device of a direction is active these keep "Default" and "", while the caller
    ''' receives "None" only through the ByRef parameters.
    ''' </summary>
    Dim selectedInputName As String = "Default"
    Dim selectedOutputName As String = "Default"
    Dim selectedInputEndpoint As String = ""
    Dim selectedOutputEndpoint As String = ""
    ''' <summary>
    ''' LoadInputEndpoints overwrites this for every non-default capture row, so it keeps only the
    ''' value read for the last such row.
    ''' </summary>
    Dim lastPropertyValue As String = ""

    ''' <summary>
    ''' All four names are both input and output: each one is checked against the active devices and
    ''' corrected in place when it cannot be used.
    ''' </summary>
    Public Sub New(ByRef inputName As String, ByRef outputName As String, ByRef inputEndpoint As String, ByRef outputEndpoint As String, ByVal reserved As String)
        LoadInputNames()
        LoadOutputNames()
        ' LoadInputNames stores String.Empty in slot 0 before filling, so a zero length here means
        ' no active capture device was found.
        If Not (inputNames(0).Length <= 0) Then
            ' The device names with real or no default input device selected
            If (ContainsName(inputNames, inputName)) Then
                ' The input device is selected
                selectedInputName = inputName

                ' The endpoint arrays must be loaded for the matched adapter before the requested
                ' endpoint name can be checked against them.
                LoadInputEndpoints(inputName)

                If (ContainsName(inputEndpointNames, inputEndpoint)) Then
                    selectedInputEndpoint = inputEndpoint
                Else
                    ' For example, if the requested endpoint has gone but the adapter still lists
                    ' "Mic" and "Line In" in that order, "Mic" is chosen and returned through
                    ' inputEndpoint.
                    If (inputSubDeviceCount > 0) Then
                        selectedInputEndpoint = inputEndpointNames(0)
                    Else
                        selectedInputEndpoint = "None"
                    End If
                    inputEndpoint = selectedInputEndpoint

                End If
                ' Only this path records a real index; the fallback path below forces "-1" even
                ' though endpoints were loaded.
                UpdateSelectedInputIndex()

            Else
                ' Input device is not selected
                selectedInputName = inputNames(0)
                ' The first adapter found becomes the selection and is written back so the caller
                ' can store the corrected name.
                inputName = selectedInputName

                LoadInputEndpoints(selectedInputName)

                If (inputSubDeviceCount > 0) Then
                    selectedInputEndpoint = inputEndpointNames(0)
                Else
                    selectedInputEndpoint = "None"
                End If
                inputEndpoint = selectedInputEndpoint

                selectedInputIndex = "-1"
            End If

        Else
            ' The private selection fields keep their initial values here, so the volume calls
            ' will find no matching device.
            inputName = "None"
            inputEndpoint = "None"
        End If

        ' HW - process output
        If Not (outputNames(0).Length <= 0) Then
            If (ContainsName(outputNames, outputName)) Then
                selectedOutputName = outputName
                ' Fill the playback endpoints list
                LoadOutputEndpoints(selectedOutputName)
                ' Unlike the input branch, the endpoint count is checked before the name, so an
                ' empty endpoint list goes straight to "None".
                If (outputSubDeviceCount > 0) Then
                    If (ContainsName(outputEndpointNames, outputEndpoint)) Then
                        selectedOutputEndpoint = outputEndpoint
                    Else
                        selectedOutputEndpoint = outputEndpointNames(0)
                        outputEndpoint = selectedOutputEndpoint
                    End If

                Else
                    selectedOutputEndpoint = "None"
                    outputEndpoint = selectedOutputEndpoint

                End If
                UpdateSelectedOutputIndex()
            Else

                selectedOutputName = outputNames(0)
                outputName = selectedOutputName

                ' Fill the playback endpoints list
                LoadOutputEndpoints(selectedOutputName)

                If (outputSubDeviceCount > 0) Then
                    selectedOutputEndpoint = outputEndpointNames(0)
                Else
                    selectedOutputEndpoint = "None"
                End If
                outputEndpoint = selectedOutputEndpoint

                selectedOutputIndex = "-1"
            End If
        Else
            outputName = "None"
            outputEndpoint = "None"
        End If
    End Sub
    ''' <summary>
    ''' The index accessors return the raw slot. Past the count they return Nothing, and past 100
    ''' they throw IndexOutOfRangeException.
    ''' </summary>
    Public Function GetInputName(ByVal index As Integer) As String
        Return inputNames(index)
    End Function
    Public Function GetInputLabel(ByVal index As Integer) As String
        Return inputEndpointNames(index)
    End Function
    ''' <summary>
    ''' The value is a row number from the default-first endpoint table, or "-1" after a fallback.
    ''' </summary>
    Public Function GetInputIndex() As String
        ' Returns the currently selected device
        Return selectedInputIndex
    End Function
    Public Function GetOutputName(ByVal index As Integer) As String
        Return outputNames(index)
    End Function
    Public Function GetOutputLabel(ByVal index As Integer) As String
        Return outputEndpointNames(index)
    End Function
    Public Function GetOutputIndex() As String
        ' Returns the currently selected device
        Return selectedOutputIndex
    End Function
    Public Function GetInputCount() As Integer
        Return inputCount
    End Function
    Public Function GetInputSubDeviceCount() As Integer
        Return inputSubDeviceCount
    End Function
    Public Function GetOutputCount() As Integer
        Return outputCount
    End Function
    Public Function GetOutputSubDeviceCount() As Integer
        Return outputSubDeviceCount
    End Function
    Public Function GetTag() As String
        Return deviceTag
    End Function
    Public Sub SetTag(ByVal value As String)
        deviceTag = value
    End Sub
    Public Function GetComment() As String
        Return deviceComment
    End Function
    Public Sub SetComment(ByVal value As String)
        deviceComment = value
    End Sub
    ''' <summary>
    ''' The scan stops at the first Nothing because the arrays are filled from index 0 with no gaps.
    ''' Unused slots are checked before comparing, so a search for "" does not match an unused slot.
    ''' </summary>
    Private Function ContainsName(ByVal names() As String, ByVal name As String) As Boolean
        Dim entry As String
        For Each entry In names
            If entry Is Nothing Then
                Return False
            ElseIf entry = name Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub LoadInputNames() ' Resets the array with the input device names
        ' Only active capture endpoints are listed. The collection is stored in inputDevices,
        ' which the volume methods later replace with their own enumeration.
        inputDevices = deviceEnumerator.EnumerateAudioEndPoints(EDataFlow.eCapture, EDeviceState.DEVICE_STATE_ACTIVE)
        Dim devCount As Integer = 0
        ' Clearing slot 0 lets the constructor detect an empty result even if no device is added.
        inputNames(devCount) = String.Empty

        For x As Integer = 0 To inputDevices.Count - 1

            ' Several endpoints can share one adapter, so names are deduplicated. For example,
            ' three endpoints on two adapters give inputCount = 2.
            If Not ContainsName(inputNames, inputDevices(x).AudioAdapterFriendlyName) Then
                inputNames(devCount) = inputDevices(x).AudioAdapterFriendlyName
                devCount += 1
            Else

            End If
        Next
        inputCount = devCount
    End Sub

    Private Sub LoadOutputNames() 'Resets the array with the output device names
        ' Same as LoadInputNames, but for render endpoints and the output arrays.
        outputDevices = deviceEnumerator.EnumerateAudioEndPoints(EDataFlow.eRender, EDeviceState.DEVICE_STATE_ACTIVE)
        Dim devCount As Integer = 0
        outputNames(devCount) = String.Empty

        For x As Integer = 0 To outputDevices.Count - 1

            If Not ContainsName(outputNames, outputDevices(x).AudioAdapterFriendlyName) Then
                outputNames(devCount) = outputDevices(x).AudioAdapterFriendlyName
                devCount += 1
            Else
            End If
        Next
        outputCount = devCount
    End Sub
    ''' <summary>
    ''' Builds a table whose row 0 is the default render endpoint, followed by every other active
    ''' endpoint in enumeration order. The rows belonging to adapterName are then copied into
    ''' outputEndpointNames, and their row numbers go into outputEndpointIndexes. Example: the
    ''' default is A/"Speakers" and the active list is A/"Headphones", A/"Speakers", B/"Line". The
    ''' rows become 0 A/Speakers, 1 A/Headphones, 2 B/Line, and loading "A" gives names Speakers,
    ''' Headphones with indexes "0", "1".
    ''' </summary>
    Private Sub LoadOutputEndpoints(ByVal adapterName As String)
        ' Only columns 0 and 1 are used; the 31 rows bound how many endpoints the table can hold.
        Dim amaDevs(30, 30) As String
        Dim devCount As Integer = 0

        Dim amaDefault As MMDevice
        ' Unlike the capture loader, this call is not wrapped in Try, so any exception from it
        ' propagates out of the constructor.
        amaDefault = deviceEnumerator.GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)
        Dim defaultName As String = amaDefault.AudioAdapterFriendlyName
        Dim defaultEndpointName As String = amaDefault.FriendlyName

        outputDevices = deviceEnumerator.EnumerateAudioEndPoints(EDataFlow.eRender, EDeviceState.DEVICE_STATE_ACTIVE)

        amaDevs(devCount, 0) = defaultName
        amaDevs(devCount, 1) = defaultEndpointName
        devCount += 1
        For x As Integer = 0 To outputDevices.Count - 1
            ' Only the default pair itself is skipped, because it is already in row 0. The
            ' adapter's other endpoints and all other adapters are appended.
            If (String.CompareOrdinal((outputDevices(x).AudioAdapterFriendlyName), (defaultName)) = 0) Then
                If (String.CompareOrdinal((outputDevices(x).FriendlyName), (defaultEndpointName)) = 0) Then
                Else
                    amaDevs(devCount, 0) = outputDevices(x).AudioAdapterFriendlyName
                    amaDevs(devCount, 1) = outputDevices(x).FriendlyName
                    devCount += 1
                End If
            Else
                amaDevs(devCount, 0) = outputDevices(x).AudioAdapterFriendlyName
                amaDevs(devCount, 1) = outputDevices(x).FriendlyName
                devCount += 1
            End If
        Next

        devCount = 0

        ' Scans the first outputDevices.Count rows of the table. When the default is among the
        ' active devices, that is exactly one row per device.
        For y As Integer = 0 To outputDevices.Count - 1

            If (String.CompareOrdinal(amaDevs(y, 0), (adapterName)) = 0) Then
                outputEndpointNames(devCount) = amaDevs(y, 1)
                outputEndpointIndexes(devCount) = y.ToString
                devCount += 1
            Else
            End If
        Next

        outputSubDeviceCount = devCount
    End Sub
    ''' <summary>
    ''' Same default-first table and filtering as LoadOutputEndpoints, for capture endpoints. It
    ''' differs in three ways: it tolerates a missing default, it records lastPropertyValue, and it
    ''' scans every filled row.
    ''' </summary>
    Private Sub LoadInputEndpoints(ByVal adapterName As String)
        Dim amaDevs(30, 30) As String
        Dim devCount As Integer = 0

        Dim amaDefault As MMDevice
        Dim defaultName As String = String.Empty
        Dim defaultEndpointName As String = String.Empty
        ' If the default lookup throws, row 0 becomes an empty adapter and endpoint pair instead
        ' of stopping the constructor.
        Try
            amaDefault = deviceEnumerator.GetDefaultAudioEndpoint(EDataFlow.eCapture, ERole.eMultimedia)
            defaultName = amaDefault.AudioAdapterFriendlyName
            defaultEndpointName = amaDefault.FriendlyName
        Catch
            defaultName = String.Empty
            defaultEndpointName = String.Empty
        End Try


        inputDevices = deviceEnumerator.EnumerateAudioEndPoints(EDataFlow.eCapture, EDeviceState.DEVICE_STATE_ACTIVE)

        amaDevs(devCount, 0) = defaultName
        amaDevs(devCount, 1) = defaultEndpointName
        devCount += 1

        For x As Integer = 0 To inputDevices.Count - 1
            If (String.CompareOrdinal(inputDevices(x).AudioAdapterFriendlyName, (defaultName)) = 0) Then
                If (String.CompareOrdinal(inputDevices(x).FriendlyName, (defaultEndpointName)) = 0) Then
                Else
                    amaDevs(devCount, 0) = inputDevices(x).AudioAdapterFriendlyName
                    amaDevs(devCount, 1) = inputDevices(x).FriendlyName
                    lastPropertyValue = inputDevices(x).Properties.GetValue(10).Value.ToString
                    devCount += 1
                End If
            Else
                amaDevs(devCount, 0) = inputDevices(x).AudioAdapterFriendlyName
                amaDevs(devCount, 1) = inputDevices(x).FriendlyName
                lastPropertyValue = inputDevices(x).Properties.GetValue(14).Value.ToString
                devCount += 1
            End If

        Next
        ' Saving the number of filled rows before resetting devCount makes the second pass cover
        ' exactly the rows written above.
        Dim rowCount As Integer = devCount
        devCount = 0

        For y As Integer = 0 To rowCount - 1

            If (String.CompareOrdinal(amaDevs(y, 0), (adapterName)) = 0) Then
                inputEndpointNames(devCount) = amaDevs(y, 1)
                inputEndpointIndexes(devCount) = y.ToString
                devCount += 1
            Else
            End If
        Next

        inputSubDeviceCount = devCount

    End Sub
    ''' <summary>
    ''' Returns the first endpoint whose adapter and endpoint names both match the selection.
    ''' MasterVolumeLevelScalar (0 to 1) is scaled by 100 and rounded by Convert.ToInt32, so 0.42
    ''' gives 42. When nothing matches the result is 0, which cannot be told apart from a level of
    ''' 0.
    ''' </summary>
    Public Function GetInputVolume() As Integer
        Dim i As Integer
        inputDevices = deviceEnumerator.EnumerateAudioEndPoints(EDataFlow.eCapture, EDeviceState.DEVICE_STATE_ACTIVE)

        For i = 0 To inputDevices.Count - 1

            If (inputDevices(i).AudioAdapterFriendlyName = selectedInputName) AndAlso (inputDevices(i).FriendlyName = selectedInputEndpoint) Then
                Dim currentVolume = inputDevices(i).AudioEndpointVolume.MasterVolumeLevelScalar * 100
                Return (Convert.ToInt32(currentVolume))
            Else
            End If
        Next
        Return (0)

    End Function
    ''' <summary>
    ''' The volume is divided by 100, so 75 becomes 0.75. The loop does not stop at the first match,
    ''' so every endpoint with the same adapter and endpoint names is set.
    ''' </summary>
    Public Sub SetInputVolume(ByVal volume As Integer)
        Dim i As Integer

        inputDevices = deviceEnumerator.EnumerateAudioEndPoints(EDataFlow.eCapture, EDeviceState.DEVICE_STATE_ACTIVE)

        For i = 0 To inputDevices.Count - 1

            If (inputDevices(i).AudioAdapterFriendlyName = selectedInputName) AndAlso (inputDevices(i).FriendlyName = selectedInputEndpoint) Then
                inputDevices(i).AudioEndpointVolume.MasterVolumeLevelScalar = volume / 100.0F

            Else
            End If
        Next

    End Sub
    ''' <summary>
    ''' The last matching endpoint wins; if none matches, the previous value (initially "-1") is
    ''' kept.
    ''' </summary>
    Public Sub UpdateSelectedInputIndex()
        Dim i As Integer
        For i = 0 To inputSubDeviceCount - 1
            If inputEndpointNames(i) = selectedInputEndpoint Then
                selectedInputIndex = (inputEndpointIndexes(i))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Output counterpart of GetInputVolume, matching on selectedOutputName and
    ''' selectedOutputEndpoint.
    ''' </summary>
    Public Function GetOutputVolume() As Integer
        Dim i As Integer

        outputDevices = deviceEnumerator.EnumerateAudioEndPoints(EDataFlow.eRender, EDeviceState.DEVICE_STATE_ACTIVE)

        For i = 0 To outputDevices.Count - 1
            If (outputDevices(i).AudioAdapterFriendlyName = selectedOutputName) AndAlso (outputDevices(i).FriendlyName = selectedOutputEndpoint) Then
                Dim currentVolume = outputDevices(i).AudioEndpointVolume.MasterVolumeLevelScalar * 100
                Return (Convert.ToInt32(currentVolume))
            Else
            End If
        Next
        Return (0)
    End Function
    ''' <summary>
    ''' Output counterpart of SetInputVolume; every matching render endpoint is set.
    ''' </summary>
    Public Sub SetOutputVolume(ByVal volume As Integer)
        Dim i As Integer

        outputDevices = deviceEnumerator.EnumerateAudioEndPoints(EDataFlow.eRender, EDeviceState.DEVICE_STATE_ACTIVE)

        For i = 0 To outputDevices.Count - 1

            If (outputDevices(i).AudioAdapterFriendlyName = selectedOutputName) AndAlso (outputDevices(i).FriendlyName = selectedOutputEndpoint) Then
                outputDevices(i).AudioEndpointVolume.MasterVolumeLevelScalar = volume / 100.0F
            Else
            End If
        Next

    End Sub
    ''' <summary>
    ''' Output counterpart of UpdateSelectedInputIndex.
    ''' </summary>
    Public Sub UpdateSelectedOutputIndex()
        Dim i As Integer
        For i = 0 To outputSubDeviceCount - 1
            If outputEndpointNames(i) = selectedOutputEndpoint Then
                selectedOutputIndex = (outputEndpointIndexes(i))
            End If
        Next
    End Sub
End Class
