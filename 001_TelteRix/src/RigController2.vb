''' <summary>
''' Routes each rig request to one driver chosen by the configured radio type, which must equal one
''' of the literal strings below or start with "IC-". One instance of every driver lives for the
''' life of this object. A new model needs a branch in every method, and its driver must also be
''' closed in LoadSettings.
''' </summary>
Public NotInheritable Class RigController2

    ''' <summary>
    ''' True between a successful keying call in PttOn and PttOff or LoadSettings. While it is
    ''' set, frequency and mode reads and writes return early, so no CAT traffic is sent during
    ''' transmit. Band reads are not blocked.
    ''' </summary>
    Private pttActive As Boolean
    ''' <summary>
    ''' Only LoadSettings calls ReloadSettings. Every other method works from the values loaded by the
    ''' last LoadSettings call.
    ''' </summary>
    Private settings As New RigSettings
    Private icomRig As New RigController3
    Private ft747Rig As New RadioController2
    Private ft897Rig As New RadioController
    Private ft840Rig As New RadioController7
    Private ft890Rig As New RigBinaryController
    Private ft920Rig As New RadioController3
    Private ft1000MpRig As New RadioPort
    Private ft1000DRig As New RadioPort
    Private ft100Rig As New SerialRigController
    Private kenwoodRig As New RadioController6
    Private ft2000Rig As New RadioSerialPort
    Private elecraftRig As New RadioController5
    Private orionRig As New RadioController4
    Private omniRig As New RigController4
    Private eagleRig As New RadioPort2
    Private flexRig As New KenwoodRadioPort
    Private ts590Rig As New RigAsciiController
    Private ts2000Rig As New RigController
    Private ft991Rig As New YaesuRigController
    Private ft891Rig As New YaesuRigController

    ''' <summary>
    ''' Closes every driver, reloads the settings, then hands them to the driver for the selected
    ''' model. Returns that driver's result. Returns False when the port is "None" or no branch
    ''' matches the type. The port is opened later, by OpenPort.
    ''' </summary>
    Public Function LoadSettings() As Boolean
        ' The flag is cleared first, so a reload during transmit does not leave reads and writes
        ' blocked. No unkey call is made here: only the flag is reset, not the radio's keying.
        pttActive = False
        ' The reload runs before the type and port tests below, which read the freshly loaded
        ' values. The close calls that follow do not depend on the new values.
        settings.ReloadSettings()
        ' Every driver is closed, not just the previous selection, because the configured type may
        ' have changed since the last load. After a switch from FT-991 to Icom, for example, the
        ' FT-991 port would otherwise stay open. The return values of these close calls are
        ' ignored.
        icomRig.Close()
        ft747Rig.ClosePort()
        ft897Rig.Close()
        ft840Rig.ClosePort()
        ft890Rig.ClosePort()
        ft920Rig.ClosePort()
        ft1000MpRig.ClosePort()
        ft1000DRig.ClosePort()
        ft100Rig.ClosePort()
        kenwoodRig.ClosePort()
        ft2000Rig.ClosePort()
        ' The Elecraft driver is closed through Disconnect, the same call ClosePort uses for that
        ' model.
        elecraftRig.Disconnect()
        orionRig.ClosePort()
        omniRig.ClosePort()
        eagleRig.ClosePort()
        flexRig.ClosePort()
        ts590Rig.ClosePort()
        ts2000Rig.ClosePort()
        ft991Rig.ClosePort()
        ft891Rig.ClosePort()
        ' This check runs only after all ports are closed, so choosing "None" still releases
        ' whatever port was in use before.
        If settings.GetComPort() = "None" Then Return False
        ' OrElse keeps Substring from running when the type is exactly "Icom". For "IC-7300",
        ' Substring(0, 3) yields "IC-" and the Icom driver is chosen. For "FT-1000D" it yields
        ' "FT-", and the tests go on. Because this test comes first, every other type reaches
        ' Substring, so the configured type must be at least three characters long or Substring
        ' throws before any branch is tried.
        If settings.GetRadioType() = "Icom" OrElse settings.GetRadioType.Substring(0, 3) = "IC-" Then
            ' The Icom driver's setup call is ApplySettings. Its Boolean result becomes this
            ' method's result.
            Return icomRig.ApplySettings()
        ElseIf settings.GetRadioType() = "Kenwood" Then
            Return kenwoodRig.LoadSettings()
        ElseIf settings.GetRadioType = "TS-590" OrElse settings.GetRadioType = "TS-990" OrElse settings.GetRadioType = "TS-590(S)(SG)" Then
            Return ts590Rig.LoadSettings()
        ElseIf settings.GetRadioType = "TS-2000" Then
            Return ts2000Rig.LoadSettings()
        ElseIf settings.GetRadioType() = "FLEX-1500" OrElse settings.GetRadioType() = "FLEX-3000" OrElse settings.GetRadioType() = "FLEX-5000A" OrElse settings.GetRadioType = "FLEX-5000C" OrElse settings.GetRadioType = "FLEX-6300" OrElse settings.GetRadioType = "FLEX-6500" OrElse settings.GetRadioType = "FLEX-6700" Then
            Return flexRig.LoadSettings()
        ElseIf settings.GetRadioType() = "FT-100" Then
            Return ft100Rig.LoadSettings()
        ElseIf settings.GetRadioType() = "FT-747" Then
            ' The FT-747 driver loads through ReadSettings rather than LoadSettings.
            Return ft747Rig.ReadSettings()
        ElseIf settings.GetRadioType() = "FT-840" Then
            Return ft840Rig.LoadSettings()
        ElseIf settings.GetRadioType() = "FT-890" Then
            Return ft890Rig.LoadSettings()
        ElseIf settings.GetRadioType() = "FT-897" _
            OrElse settings.GetRadioType() = "FT-857" _
            OrElse settings.GetRadioType() = "FT-817" _
            OrElse settings.GetRadioType() = "FT-847" Then
            ' Trace for "FT-857": it fails every earlier test, matches the second clause here and
            ' configures the one driver shared by these four models.
            Return ft897Rig.LoadSettings()
        ElseIf settings.GetRadioType() = "FT-2000" OrElse settings.GetRadioType() = "FT-950" OrElse settings.GetRadioType = "FTdx9000" OrElse settings.GetRadioType = "FT-450" OrElse settings.GetRadioType = "FTdx1200" OrElse settings.GetRadioType = "FTdx3000" OrElse settings.GetRadioType = "FTdx5000" Then
            ' Seven Yaesu type strings map to the same driver instance, so only one of them can be
            ' active at a time.
            Return ft2000Rig.LoadSettings()
        ElseIf settings.GetRadioType = "FT-991" Then
            Return ft991Rig.LoadSettings()
        ElseIf settings.GetRadioType = "FT-891" Then
            Return ft891Rig.LoadSettings()
        ElseIf settings.GetRadioType() = "Elecraft K3" OrElse settings.GetRadioType() = "Elecraft K2" OrElse settings.GetRadioType() = "Elecraft KX3" Then
            ' The three Elecraft types share one driver. Which model is connected is not passed to
            ' it here.
            Return elecraftRig.LoadSettings()
        ElseIf settings.GetRadioType = "FT-920" Then
            Return ft920Rig.LoadSettings()
        ElseIf settings.GetRadioType = "FT-1000MP" Then
            Return ft1000MpRig.LoadSettings()
        ElseIf settings.GetRadioType = "FT-1000D" Then
            Return ft1000DRig.LoadSettings()
        ElseIf settings.GetRadioType = "FT-100" Then
            Return ft100Rig.LoadSettings()
        ElseIf settings.GetRadioType() = "TenTec Orion" Then
            ' The Orion driver loads through LoadConfig. A new branch must use whatever name its
            ' own driver defines.
            Return orionRig.LoadConfig()
        ElseIf settings.GetRadioType() = "TenTec Omni VII" OrElse settings.GetRadioType() = "TenTec Jupiter" Then
            ' The Omni VII and Jupiter share one driver.
            Return omniRig.LoadSettings()
        ElseIf settings.GetRadioType() = "TenTec Eagle" Then
            Return eagleRig.LoadSettings()
        End If

        ' This is reached for any type that no branch names. All drivers have then been closed and
        ' none is configured, so OpenPort will also return False for the same type.
        Return False
    End Function

    ''' <summary>
    ''' Opens the link on the driver chosen in LoadSettings, so call LoadSettings first to load that driver's
    ''' settings. Returns the driver's result, or False for "None" or an unknown type. It does not
    ''' check pttActive.
    ''' </summary>
    Public Function OpenPort() As Boolean
        If settings.GetComPort() = "None" Then Return False
        ' This uses the same tests as LoadSettings, with the same type strings for each driver. A
        ' type that LoadSettings configured therefore reaches that same driver here. The branches
        ' test disjoint strings, so their order does not change the outcome.
        If settings.GetRadioType() = "Icom" OrElse settings.GetRadioType.Substring(0, 3) = "IC-" Then
            ' The Icom driver opens through Open rather than OpenPort.
            Return icomRig.Open()
        ElseIf settings.GetRadioType() = "Kenwood" Then
            Return kenwoodRig.OpenPort()
        ElseIf settings.GetRadioType = "TS-590" OrElse settings.GetRadioType = "TS-990" OrElse settings.GetRadioType = "TS-590(S)(SG)" Then
            Return ts590Rig.OpenPort()
        ElseIf settings.GetRadioType = "TS-2000" Then
            Return ts2000Rig.OpenPort()
        ElseIf settings.GetRadioType() = "FLEX-1500" OrElse settings.GetRadioType() = "FLEX-3000" OrElse settings.GetRadioType() = "FLEX-5000A" OrElse settings.GetRadioType = "FLEX-5000C" OrElse settings.GetRadioType = "FLEX-6300" OrElse settings.GetRadioType = "FLEX-6500" OrElse settings.GetRadioType = "FLEX-6700" Then
            Return flexRig.OpenPort()
        ElseIf settings.GetRadioType() = "FT-100" Then
            Return ft100Rig.OpenPort()
        ElseIf settings.GetRadioType() = "FT-747" Then
            Return ft747Rig.OpenPort()
        ElseIf settings.GetRadioType() = "FT-840" Then
            Return ft840Rig.OpenPort()
        ElseIf settings.GetRadioType() = "FT-890" Then
            Return ft890Rig.OpenPort()
        ElseIf settings.GetRadioType() = "FT-897" _
            OrElse settings.GetRadioType() = "FT-857" _
            OrElse settings.GetRadioType() = "FT-817" _
            OrElse settings.GetRadioType() = "FT-847" Then
            ' This is the only open call that takes an argument. The type string tells the shared
            ' driver which of its four models it is driving, since LoadSettings passed it nothing.
            Return ft897Rig.Open(settings.GetRadioType())
        ElseIf settings.GetRadioType() = "FT-2000" OrElse settings.GetRadioType() = "FT-950" OrElse settings.GetRadioType = "FTdx9000" OrElse settings.GetRadioType = "FT-450" OrElse settings.GetRadioType = "FTdx1200" OrElse settings.GetRadioType = "FTdx3000" OrElse settings.GetRadioType = "FTdx5000" Then
            ' One driver serves all seven of these Yaesu types.
            Return ft2000Rig.OpenPort()
        ElseIf settings.GetRadioType = "FT-991" Then
            Return ft991Rig.OpenPort()
        ElseIf settings.GetRadioType = "FT-891" Then
            Return ft891Rig.OpenPort()
        ElseIf settings.GetRadioType() = "Elecraft K3" OrElse settings.GetRadioType() = "Elecraft K2" OrElse settings.GetRadioType() = "Elecraft KX3" Then
            ' The Elecraft link opens through Connect, the counterpart of Disconnect.
            Return elecraftRig.Connect()
        ElseIf settings.GetRadioType = "FT-1000MP" Then
            Return ft1000MpRig.OpenPort()
        ElseIf settings.GetRadioType = "FT-1000D" Then
            Return ft1000DRig.OpenPort()
        ElseIf settings.GetRadioType = "FT-920" Then
            Return ft920Rig.OpenPort()
        ElseIf settings.GetRadioType = "FT-100" Then
            Return ft100Rig.OpenPort()
        ElseIf settings.GetRadioType() = "TenTec Orion" Then
            Return orionRig.OpenPort()
        ElseIf settings.GetRadioType() = "TenTec Omni VII" OrElse settings.GetRadioType() = "TenTec Jupiter" Then
            Return omniRig.OpenPort()
        ElseIf settings.GetRadioType() = "TenTec Eagle" Then
            Return eagleRig.OpenPort()
        End If

        ' Returns False for a type that no branch names. No port is opened.
        Return False
    End Function

    ''' <summary>
    ''' Closes only the selected driver's port, unlike LoadSettings, which closes all of them. Returns
    ''' False for "None" or an unknown type.
    ''' </summary>
    Public Function ClosePort() As Boolean
        ' With "None", no driver is touched. A port opened before the settings were changed to
        ' "None" is released only by LoadSettings, which closes every driver regardless.
        If settings.GetComPort() = "None" Then Return False
        ' The driver is picked from the type loaded by the last LoadSettings. Ports of other
        ' drivers are left as they are.
        If settings.GetRadioType() = "Icom" OrElse settings.GetRadioType.Substring(0, 3) = "IC-" Then
            Return icomRig.Close()
        ElseIf settings.GetRadioType() = "Kenwood" Then
            Return kenwoodRig.ClosePort()
        ElseIf settings.GetRadioType = "TS-590" OrElse settings.GetRadioType = "TS-990" OrElse settings.GetRadioType = "TS-590(S)(SG)" Then
            Return ts590Rig.ClosePort()
        ElseIf settings.GetRadioType = "TS-2000" Then
            Return ts2000Rig.ClosePort()
        ElseIf settings.GetRadioType() = "FLEX-1500" OrElse settings.GetRadioType() = "FLEX-3000" OrElse settings.GetRadioType() = "FLEX-5000A" OrElse settings.GetRadioType = "FLEX-5000C" OrElse settings.GetRadioType = "FLEX-6300" OrElse settings.GetRadioType = "FLEX-6500" OrElse settings.GetRadioType = "FLEX-6700" Then
            Return flexRig.ClosePort()
        ElseIf settings.GetRadioType() = "FT-100" Then
            Return ft100Rig.ClosePort()
        ElseIf settings.GetRadioType() = "FT-747" Then
            Return ft747Rig.ClosePort()
        ElseIf settings.GetRadioType() = "FT-840" Then
            Return ft840Rig.ClosePort()
        ElseIf settings.GetRadioType() = "FT-890" Then
            Return ft890Rig.ClosePort()
        ElseIf settings.GetRadioType() = "FT-897" _
            OrElse settings.GetRadioType() = "FT-857" _
            OrElse settings.GetRadioType() = "FT-817" _
            OrElse settings.GetRadioType() = "FT-847" Then
            ' The shared FT-897 driver closes through Close, and its Open took the type string.
            Return ft897Rig.Close()
        ElseIf settings.GetRadioType() = "FT-2000" OrElse settings.GetRadioType() = "FT-950" OrElse settings.GetRadioType = "FTdx9000" OrElse settings.GetRadioType = "FT-450" OrElse settings.GetRadioType = "FTdx1200" OrElse settings.GetRadioType = "FTdx3000" OrElse settings.GetRadioType = "FTdx5000" Then
            Return ft2000Rig.ClosePort()
        ElseIf settings.GetRadioType = "FT-991" Then
            Return ft991Rig.ClosePort()
        ElseIf settings.GetRadioType = "FT-891" Then
            Return ft891Rig.ClosePort()
        ElseIf settings.GetRadioType() = "Elecraft K3" OrElse settings.GetRadioType() = "Elecraft K2" OrElse settings.GetRadioType() = "Elecraft KX3" Then
            ' The Elecraft link is closed with Disconnect, matching Connect in OpenPort.
            Return elecraftRig.Disconnect()
        ElseIf settings.GetRadioType = "FT-920" Then
            Return ft920Rig.ClosePort()
        ElseIf settings.GetRadioType = "FT-1000MP" Then
            Return ft1000MpRig.ClosePort()
        ElseIf settings.GetRadioType = "FT-1000D" Then
            Return ft1000DRig.ClosePort()
        ElseIf settings.GetRadioType = "FT-100" Then
            Return ft100Rig.ClosePort()
        ElseIf settings.GetRadioType() = "TenTec Orion" Then
            Return orionRig.ClosePort()
        ElseIf settings.GetRadioType() = "TenTec Omni VII" OrElse settings.GetRadioType() = "TenTec Jupiter" Then
            Return omniRig.ClosePort()
        ElseIf settings.GetRadioType() = "TenTec Eagle" Then
            Return eagleRig.ClosePort()
        End If

        Return False
    End Function

    ''' <summary>
    ''' Reads the frequency from the selected driver into the ByRef argument and returns that
    ''' driver's success flag. On the early return, or when no branch matches, the argument keeps
    ''' whatever the caller passed in, so callers should test the result before using the value.
    ''' </summary>
    Public Function GetFrequency(ByRef frequency As String) As Boolean
        ' While keyed, the result is False, the same as a failed read, so a caller cannot tell a
        ' blocked read from a failed one.
        If settings.GetComPort() = "None" OrElse pttActive Then Return False
        If settings.GetRadioType() = "Icom" OrElse settings.GetRadioType.Substring(0, 3) = "IC-" Then
            Return icomRig.ReadFrequency(frequency)
        ElseIf settings.GetRadioType() = "Kenwood" Then
            Return kenwoodRig.ReadFrequency(frequency)
        ElseIf settings.GetRadioType = "TS-590" OrElse settings.GetRadioType = "TS-990" OrElse settings.GetRadioType = "TS-590(S)(SG)" Then
            Return ts590Rig.ReadFrequency(frequency)
        ElseIf settings.GetRadioType = "TS-2000" Then
            ' Drivers name their frequency read differently (GetFrequency or ReadFrequency). Each
            ' branch must call the one its own driver defines.
            Return ts2000Rig.GetFrequency(frequency)
        ElseIf settings.GetRadioType() = "FLEX-1500" OrElse settings.GetRadioType() = "FLEX-3000" OrElse settings.GetRadioType() = "FLEX-5000A" OrElse settings.GetRadioType = "FLEX-5000C" OrElse settings.GetRadioType = "FLEX-6300" OrElse settings.GetRadioType = "FLEX-6500" OrElse settings.GetRadioType = "FLEX-6700" Then
            Return flexRig.ReadFrequency(frequency)
        ElseIf settings.GetRadioType() = "FT-100" Then
            Return ft100Rig.GetFrequency(frequency)
        ElseIf settings.GetRadioType() = "FT-747" Then
            Return ft747Rig.GetFrequency(frequency)
        ElseIf settings.GetRadioType() = "FT-840" Then
            Return ft840Rig.GetFrequency(frequency)
        ElseIf settings.GetRadioType() = "FT-890" Then
            Return ft890Rig.ReadFrequency(frequency)
        ElseIf settings.GetRadioType() = "FT-897" _
            OrElse settings.GetRadioType() = "FT-857" _
            OrElse settings.GetRadioType() = "FT-817" _
            OrElse settings.GetRadioType() = "FT-847" Then
            ' One call serves all four models sharing this driver. The model was given to it
            ' earlier through Open.
            Return ft897Rig.ReadFrequency(frequency)
        ElseIf settings.GetRadioType() = "FT-2000" OrElse settings.GetRadioType() = "FT-950" OrElse settings.GetRadioType = "FTdx9000" OrElse settings.GetRadioType = "FT-450" OrElse settings.GetRadioType = "FTdx1200" OrElse settings.GetRadioType = "FTdx3000" OrElse settings.GetRadioType = "FTdx5000" Then
            Return ft2000Rig.GetFrequency(frequency)
        ElseIf settings.GetRadioType = "FT-991" Then
            Return ft991Rig.GetFrequency(frequency)
        ElseIf settings.GetRadioType = "FT-891" Then
            Return ft891Rig.GetFrequency(frequency)
        ElseIf settings.GetRadioType() = "Elecraft K3" OrElse settings.GetRadioType() = "Elecraft K2" OrElse settings.GetRadioType() = "Elecraft KX3" Then
            Return elecraftRig.GetFrequency(frequency)
        ElseIf settings.GetRadioType = "FT-920" Then
            Return ft920Rig.GetFrequency(frequency)
        ElseIf settings.GetRadioType = "FT-1000MP" Then
            Return ft1000MpRig.ReadFrequency(frequency)
        ElseIf settings.GetRadioType() = "FT-1000D" Then
            Return ft1000DRig.ReadFrequency(frequency)
        ElseIf settings.GetRadioType = "FT-100" Then
            Return ft100Rig.GetFrequency(frequency)
        ElseIf settings.GetRadioType() = "TenTec Orion" Then
            Return orionRig.ReadFrequency(frequency)
        ElseIf settings.GetRadioType() = "TenTec Omni VII" OrElse settings.GetRadioType() = "TenTec Jupiter" Then
            Return omniRig.ReadFrequency(frequency)
        ElseIf settings.GetRadioType() = "TenTec Eagle" Then
            Return eagleRig.ReadFrequency(frequency)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Passes the string unchanged to the selected driver. No parsing, range check or unit
    ''' conversion is done here, so any format rule belongs to the driver. Because this is a Sub,
    ''' the caller gets no sign of whether the write was sent.
    ''' </summary>
    Public Sub SetFrequency(frequency As String)
        ' A frequency set while pttActive is True is dropped, not queued. The caller must send it
        ' again after PttOff if it is still wanted.
        If settings.GetComPort() = "None" OrElse pttActive Then Return
        If settings.GetRadioType() = "Icom" OrElse settings.GetRadioType.Substring(0, 3) = "IC-" Then
            icomRig.SetFrequency(frequency)
        ElseIf settings.GetRadioType() = "Kenwood" Then
            kenwoodRig.SetFrequency(frequency)
        ElseIf settings.GetRadioType = "TS-590" OrElse settings.GetRadioType = "TS-990" OrElse settings.GetRadioType = "TS-590(S)(SG)" Then
            ts590Rig.SetFrequency(frequency)
        ElseIf settings.GetRadioType = "TS-2000" Then
            ts2000Rig.SetFrequency(frequency)
        ElseIf settings.GetRadioType() = "FLEX-1500" OrElse settings.GetRadioType() = "FLEX-3000" OrElse settings.GetRadioType() = "FLEX-5000A" OrElse settings.GetRadioType = "FLEX-5000C" OrElse settings.GetRadioType = "FLEX-6300" OrElse settings.GetRadioType = "FLEX-6500" OrElse settings.GetRadioType = "FLEX-6700" Then
            ' The FLEX, Orion and Eagle drivers take the value through SendFrequency. The others
            ' use SetFrequency.
            flexRig.SendFrequency(frequency)
        ElseIf settings.GetRadioType() = "FT-100" Then
            ft100Rig.SetFrequency(frequency)
        ElseIf settings.GetRadioType() = "FT-747" Then
            ft747Rig.SetFrequency(frequency)
        ElseIf settings.GetRadioType() = "FT-840" Then
            ft840Rig.SetFrequency(frequency)
        ElseIf settings.GetRadioType() = "FT-890" Then
            ft890Rig.SetFrequency(frequency)
        ElseIf settings.GetRadioType() = "FT-897" _
            OrElse settings.GetRadioType() = "FT-857" _
            OrElse settings.GetRadioType() = "FT-817" _
            OrElse settings.GetRadioType() = "FT-847" Then
            ' The shared driver applies the frequency for whichever of the four models it was
            ' opened with.
            ft897Rig.SetFrequency(frequency)
        ElseIf settings.GetRadioType() = "FT-2000" OrElse settings.GetRadioType() = "FT-950" OrElse settings.GetRadioType = "FTdx9000" OrElse settings.GetRadioType = "FT-450" OrElse settings.GetRadioType = "FTdx1200" OrElse settings.GetRadioType = "FTdx3000" OrElse settings.GetRadioType = "FTdx5000" Then
            ft2000Rig.SetFrequency(frequency)
        ElseIf settings.GetRadioType = "FT-991" Then
            ft991Rig.SetFrequency(frequency)
        ElseIf settings.GetRadioType = "FT-891" Then
            ft891Rig.SetFrequency(frequency)
        ElseIf settings.GetRadioType() = "Elecraft K3" OrElse settings.GetRadioType() = "Elecraft K2" OrElse settings.GetRadioType() = "Elecraft KX3" Then
            elecraftRig.SetFrequency(frequency)
        ElseIf settings.GetRadioType = "FT-1000MP" Then
            ft1000MpRig.SetFrequency(frequency)
        ElseIf settings.GetRadioType = "FT-1000D" Then
            ft1000DRig.SetFrequency(frequency)
        ElseIf settings.GetRadioType = "FT-920" Then
            ft920Rig.SetFrequency(frequency)
        ElseIf settings.GetRadioType = "FT-100" Then
            ft100Rig.SetFrequency(frequency)
        ElseIf settings.GetRadioType() = "TenTec Orion" Then
            orionRig.SendFrequency(frequency)
        ElseIf settings.GetRadioType() = "TenTec Omni VII" OrElse settings.GetRadioType() = "TenTec Jupiter" Then
            omniRig.SetFrequency(frequency)
        ElseIf settings.GetRadioType() = "TenTec Eagle" Then
            eagleRig.SendFrequency(frequency)
        End If
    End Sub

    ''' <summary>
    ''' Sends a mode to the selected driver. As with SetFrequency, the request is dropped without
    ''' notice when the port is "None" or the transmitter is keyed.
    ''' </summary>
    Public Sub SetMode(mode As String)
        If settings.GetComPort() = "None" OrElse pttActive Then Return
        If settings.GetRadioType() = "Icom" OrElse settings.GetRadioType.Substring(0, 3) = "IC-" Then
            ' The mode string is forwarded as given, with no mapping between driver mode names
            ' here. The same string goes to whichever driver is selected.
            icomRig.SetMode(mode)
        ElseIf settings.GetRadioType() = "Kenwood" Then
            kenwoodRig.SetMode(mode)
        ElseIf settings.GetRadioType = "TS-590" OrElse settings.GetRadioType = "TS-990" OrElse settings.GetRadioType = "TS-590(S)(SG)" Then
            ts590Rig.SetMode(mode)
        ElseIf settings.GetRadioType = "TS-2000" Then
            ts2000Rig.SetMode(mode)
        ElseIf settings.GetRadioType() = "FLEX-1500" OrElse settings.GetRadioType() = "FLEX-3000" OrElse settings.GetRadioType() = "FLEX-5000A" OrElse settings.GetRadioType = "FLEX-5000C" OrElse settings.GetRadioType = "FLEX-6300" OrElse settings.GetRadioType = "FLEX-6500" OrElse settings.GetRadioType = "FLEX-6700" Then
            ' The FLEX, Orion and Eagle drivers take the mode through SendMode.
            flexRig.SendMode(mode)
        ElseIf settings.GetRadioType() = "FT-100" Then
            ft100Rig.SetMode(mode)
        ElseIf settings.GetRadioType() = "FT-747" Then
            ft747Rig.SetMode(mode)
        ElseIf settings.GetRadioType() = "FT-840" Then
            ft840Rig.SetMode(mode)
        ElseIf settings.GetRadioType() = "FT-890" Then
            ft890Rig.SetMode(mode)
        ElseIf settings.GetRadioType() = "FT-897" _
            OrElse settings.GetRadioType() = "FT-857" _
            OrElse settings.GetRadioType() = "FT-817" _
            OrElse settings.GetRadioType() = "FT-847" Then
            ft897Rig.SetMode(mode)
        ElseIf settings.GetRadioType() = "FT-2000" OrElse settings.GetRadioType() = "FT-950" OrElse settings.GetRadioType = "FTdx9000" OrElse settings.GetRadioType = "FT-450" OrElse settings.GetRadioType = "FTdx1200" OrElse settings.GetRadioType = "FTdx3000" OrElse settings.GetRadioType = "FTdx5000" Then
            ft2000Rig.SetMode(mode)
        ElseIf settings.GetRadioType = "FT-991" Then
            ft991Rig.SetMode(mode)
        ElseIf settings.GetRadioType = "FT-891" Then
            ft891Rig.SetMode(mode)
        ElseIf settings.GetRadioType() = "Elecraft K3" OrElse settings.GetRadioType() = "Elecraft K2" OrElse settings.GetRadioType() = "Elecraft KX3" Then
            elecraftRig.SetMode(mode)
        ElseIf settings.GetRadioType = "FT-920" Then
            ft920Rig.SetMode(mode)
        ElseIf settings.GetRadioType = "FT-1000MP" Then
            ft1000MpRig.SetMode(mode)
        ElseIf settings.GetRadioType = "FT-1000D" Then
            ft1000DRig.SetMode(mode)
        ElseIf settings.GetRadioType = "FT-100" Then
            ft100Rig.SetMode(mode)
        ElseIf settings.GetRadioType() = "TenTec Orion" Then
            orionRig.SendMode(mode)
        ElseIf settings.GetRadioType() = "TenTec Omni VII" OrElse settings.GetRadioType() = "TenTec Jupiter" Then
            omniRig.SetMode(mode)
        ElseIf settings.GetRadioType() = "TenTec Eagle" Then
            eagleRig.SendMode(mode)
        End If
    End Sub


    ''' <summary>
    ''' Mirrors GetFrequency. The mode lands in the ByRef argument, which stays untouched when the
    ''' call returns early or no branch matches. While keyed, it returns False without sending a
    ''' query.
    ''' </summary>
    Public Function GetMode(ByRef mode As String) As Boolean
        If settings.GetComPort() = "None" OrElse pttActive Then Return False
        ' The Icom test again comes first, so any type shorter than three characters other than
        ' "Icom" stops at Substring.
        If settings.GetRadioType() = "Icom" OrElse settings.GetRadioType.Substring(0, 3) = "IC-" Then
            Return icomRig.ReadMode(mode)
        ElseIf settings.GetRadioType() = "Kenwood" Then
            Return kenwoodRig.ReadMode(mode)
        ElseIf settings.GetRadioType = "TS-590" OrElse settings.GetRadioType = "TS-990" OrElse settings.GetRadioType = "TS-590(S)(SG)" Then
            Return ts590Rig.ReadMode(mode)
        ElseIf settings.GetRadioType = "TS-2000" Then
            Return ts2000Rig.GetMode(mode)
        ElseIf settings.GetRadioType() = "FLEX-1500" OrElse settings.GetRadioType() = "FLEX-3000" OrElse settings.GetRadioType() = "FLEX-5000A" OrElse settings.GetRadioType = "FLEX-5000C" OrElse settings.GetRadioType = "FLEX-6300" OrElse settings.GetRadioType = "FLEX-6500" OrElse settings.GetRadioType = "FLEX-6700" Then
            Return flexRig.ReadMode(mode)
        ElseIf settings.GetRadioType() = "FT-100" Then
            Return ft100Rig.GetMode(mode)
        ElseIf settings.GetRadioType() = "FT-747" Then
            Return ft747Rig.GetMode(mode)
        ElseIf settings.GetRadioType() = "FT-840" Then
            Return ft840Rig.GetMode(mode)
        ElseIf settings.GetRadioType() = "FT-890" Then
            Return ft890Rig.ReadMode(mode)
        ElseIf settings.GetRadioType() = "FT-897" _
            OrElse settings.GetRadioType() = "FT-857" _
            OrElse settings.GetRadioType() = "FT-817" _
            OrElse settings.GetRadioType() = "FT-847" Then
            Return ft897Rig.ReadMode(mode)
        ElseIf settings.GetRadioType() = "FT-2000" OrElse settings.GetRadioType() = "FT-950" OrElse settings.GetRadioType = "FTdx9000" OrElse settings.GetRadioType = "FT-450" OrElse settings.GetRadioType = "FTdx1200" OrElse settings.GetRadioType = "FTdx3000" OrElse settings.GetRadioType = "FTdx5000" Then
            Return ft2000Rig.GetMode(mode)
        ElseIf settings.GetRadioType = "FT-991" Then
            Return ft991Rig.GetMode(mode)
        ElseIf settings.GetRadioType = "FT-891" Then
            Return ft891Rig.GetMode(mode)
        ElseIf settings.GetRadioType() = "Elecraft K3" OrElse settings.GetRadioType() = "Elecraft K2" OrElse settings.GetRadioType() = "Elecraft KX3" Then
            Return elecraftRig.GetMode(mode)
        ElseIf settings.GetRadioType = "FT-920" Then
            Return ft920Rig.GetMode(mode)
        ElseIf settings.GetRadioType = "FT-1000MP" Then
            Return ft1000MpRig.ReadMode(mode)
        ElseIf settings.GetRadioType() = "FT-1000D" Then
            Return ft1000DRig.ReadMode(mode)
        ElseIf settings.GetRadioType = "FT-100" Then
            Return ft100Rig.GetMode(mode)
        ElseIf settings.GetRadioType() = "TenTec Orion" Then
            Return orionRig.ReadMode(mode)
        ElseIf settings.GetRadioType() = "TenTec Omni VII" OrElse settings.GetRadioType() = "TenTec Jupiter" Then
            Return omniRig.ReadMode(mode)
        ElseIf settings.GetRadioType() = "TenTec Eagle" Then
            Return eagleRig.ReadMode(mode)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Fills the ByRef band from the selected driver and returns its success flag. Only the "None"
    ''' check guards it, so it may be called while transmitting. The argument is left unchanged when
    ''' the result is False from this method's own checks.
    ''' </summary>
    Public Function GetBand(ByRef band As String) As Boolean
        If settings.GetComPort() = "None" Then Return False
        If settings.GetRadioType() = "Icom" OrElse settings.GetRadioType.Substring(0, 3) = "IC-" Then
            Return icomRig.GetBand(band)
        ElseIf settings.GetRadioType() = "Kenwood" Then
            Return kenwoodRig.GetBand(band)
        ElseIf settings.GetRadioType = "TS-590" OrElse settings.GetRadioType = "TS-990" OrElse settings.GetRadioType = "TS-590(S)(SG)" Then
            Return ts590Rig.GetBand(band)
        ElseIf settings.GetRadioType = "TS-2000" Then
            Return ts2000Rig.GetBand(band)
        ElseIf settings.GetRadioType() = "FLEX-1500" OrElse settings.GetRadioType() = "FLEX-3000" OrElse settings.GetRadioType() = "FLEX-5000A" OrElse settings.GetRadioType = "FLEX-5000C" OrElse settings.GetRadioType = "FLEX-6300" OrElse settings.GetRadioType = "FLEX-6500" OrElse settings.GetRadioType = "FLEX-6700" Then
            Return flexRig.GetBand(band)
        ElseIf settings.GetRadioType() = "FT-100" Then
            Return ft100Rig.GetBand(band)
        ElseIf settings.GetRadioType() = "FT-747" Then
            Return ft747Rig.GetBand(band)
        ElseIf settings.GetRadioType() = "FT-840" Then
            Return ft840Rig.GetBand(band)
        ElseIf settings.GetRadioType() = "FT-890" Then
            Return ft890Rig.GetBand(band)
        ElseIf settings.GetRadioType() = "FT-897" _
            OrElse settings.GetRadioType() = "FT-857" _
            OrElse settings.GetRadioType() = "FT-817" _
            OrElse settings.GetRadioType() = "FT-847" Then
            Return ft897Rig.GetBand(band)
        ElseIf settings.GetRadioType() = "FT-2000" OrElse settings.GetRadioType() = "FT-950" OrElse settings.GetRadioType = "FTdx9000" OrElse settings.GetRadioType = "FT-450" OrElse settings.GetRadioType = "FTdx1200" OrElse settings.GetRadioType = "FTdx3000" OrElse settings.GetRadioType = "FTdx5000" Then
            Return ft2000Rig.GetBand(band)
        ElseIf settings.GetRadioType = "FT-991" Then
            Return ft991Rig.GetBand(band)
        ElseIf settings.GetRadioType = "FT-891" Then
            Return ft891Rig.GetBand(band)
        ElseIf settings.GetRadioType() = "Elecraft K3" OrElse settings.GetRadioType() = "Elecraft K2" OrElse settings.GetRadioType() = "Elecraft KX3" Then
            Return elecraftRig.GetBand(band)
        ElseIf settings.GetRadioType = "FT-920" Then
            Return ft920Rig.GetBand(band)
        ElseIf settings.GetRadioType = "FT-1000MP" Then
            Return ft1000MpRig.GetBand(band)
        ElseIf settings.GetRadioType() = "FT-1000D" Then
            Return ft1000DRig.GetBand(band)
        ElseIf settings.GetRadioType = "FT-100" Then
            Return ft100Rig.GetBand(band)
        ElseIf settings.GetRadioType() = "TenTec Orion" Then
            ' The Orion driver supplies the band through BandFromFrequency. The others use
            ' GetBand.
            Return orionRig.BandFromFrequency(band)
        ElseIf settings.GetRadioType() = "TenTec Omni VII" OrElse settings.GetRadioType() = "TenTec Jupiter" Then
            Return omniRig.GetBand(band)
        ElseIf settings.GetRadioType() = "TenTec Eagle" Then
            Return eagleRig.GetBand(band)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Keys the transmitter through the selected driver and returns that driver's result. The block
    ''' is entered only when at least one of the three PTT settings is on. This method picks the
    ''' driver; which line or command actually keys the radio is left to that driver.
    ''' </summary>
    Public Function PttOn() As Boolean
        ' With no port there is nothing to key, so the flag is cleared and the call reports
        ' failure.
        If settings.GetComPort() = "None" Then
            pttActive = False
            Return False
        End If

        ' Or, not OrElse, so all three getters are evaluated even when the first is True. The
        ' outcome is the same: any single enabled setting enters the block. For example, CAT off,
        ' DTR off and RTS on gives True.
        If settings.GetPttCat() Or settings.GetPttOnDtr() Or settings.GetPttOnRts() Then
            ' Set before the driver call, and it stays True whatever the driver returns. Reads and
            ' writes therefore stay blocked until PttOff or LoadSettings runs, even if keying
            ' failed.
            pttActive = True
            ' The branch order here differs from the other methods. Every test is either a
            ' distinct exact string or the "IC-" prefix, so order does not change which driver is
            ' picked. Here the Icom test comes fourth, so Elecraft, Kenwood and FLEX types return
            ' before Substring runs.
            If settings.GetRadioType() = "Elecraft K3" OrElse settings.GetRadioType() = "Elecraft K2" OrElse settings.GetRadioType() = "Elecraft KX3" Then
                ' Each driver has its own name for keying. A new model needs its keying call here
                ' and the matching unkeying call in the same branch of PttOff.
                Return elecraftRig.EnableControlLines()
            ElseIf settings.GetRadioType() = "Kenwood" Then
                Return kenwoodRig.EnablePtt()
            ElseIf settings.GetRadioType() = "FLEX-1500" OrElse settings.GetRadioType() = "FLEX-3000" OrElse settings.GetRadioType() = "FLEX-5000A" OrElse settings.GetRadioType = "FLEX-5000C" OrElse settings.GetRadioType = "FLEX-6300" OrElse settings.GetRadioType = "FLEX-6500" OrElse settings.GetRadioType = "FLEX-6700" Then
                Return flexRig.SetPttOn()
            ElseIf settings.GetRadioType() = "Icom" OrElse settings.GetRadioType.Substring(0, 3) = "IC-" Then
                Return icomRig.EnableLines()
            ElseIf settings.GetRadioType() = "FT-897" _
                OrElse settings.GetRadioType() = "FT-857" _
                OrElse settings.GetRadioType() = "FT-817" _
                OrElse settings.GetRadioType() = "FT-847" Then
                ' The four FT-897-family types key through one shared driver, as they do for every
                ' other request.
                Return ft897Rig.EnableControlLines()
            ElseIf settings.GetRadioType() = "FT-2000" OrElse settings.GetRadioType() = "FT-950" OrElse settings.GetRadioType = "FTdx9000" OrElse settings.GetRadioType = "FT-450" OrElse settings.GetRadioType = "FTdx1200" OrElse settings.GetRadioType = "FTdx3000" OrElse settings.GetRadioType = "FTdx5000" Then
                Return ft2000Rig.AssertLines()
            ElseIf settings.GetRadioType = "FT-1000MP" Then
                Return ft1000MpRig.EnableLines()
            ElseIf settings.GetRadioType = "FT-100" Then
                Return ft100Rig.EnableLines()
            ElseIf settings.GetRadioType() = "TenTec Orion" Then
                Return orionRig.RaiseControlLines()
            ElseIf settings.GetRadioType() = "FT-747" Then
                ' Some drivers key with a transmit command (KeyTransmitter, StartTransmit,
                ' EnableTransmit), and others with line calls (EnableLines, AssertLines,
                ' RaiseControlLines). This class only forwards the call.
                Return ft747Rig.KeyTransmitter()
            ElseIf settings.GetRadioType = "FT-920" Then
                Return ft920Rig.EnableLines()
            ElseIf settings.GetRadioType = "FT-1000D" Then
                Return ft1000DRig.EnableLines()
            ElseIf settings.GetRadioType() = "FT-840" Then
                Return ft840Rig.StartTransmit()
            ElseIf settings.GetRadioType() = "FT-890" Then
                Return ft890Rig.EnableTransmit()
            ElseIf settings.GetRadioType = "TS-590" OrElse settings.GetRadioType = "TS-990" OrElse settings.GetRadioType = "TS-590(S)(SG)" Then
                Return ts590Rig.EnableTransmit()
            ElseIf settings.GetRadioType = "TS-2000" Then
                Return ts2000Rig.EnableLines()
            ElseIf settings.GetRadioType() = "TenTec Omni VII" OrElse settings.GetRadioType() = "TenTec Jupiter" Then
                Return omniRig.KeyTransmitter()
            ElseIf settings.GetRadioType = "FT-991" Then
                Return ft991Rig.EnableLines()
            ElseIf settings.GetRadioType() = "TenTec Eagle" Then
                Return eagleRig.SetPttOn()
            ElseIf settings.GetRadioType = "FT-891" Then
                Return ft891Rig.EnableLines()
            End If

        End If
        ' Reached when no PTT setting is enabled or the type has no keying branch. In the second
        ' case this clears the True set above, so an unknown type never leaves reads and writes
        ' blocked. A configuration without any PTT method never blocks CAT.
        pttActive = False
        Return False
    End Function

    ''' <summary>
    ''' Unkeys the transmitter through the same PTT method and driver that PttOn used.
    ''' Returns the driver's result. Returns False only when the port is "None".
    ''' </summary>
    Public Function PttOff() As Boolean
        ' Mirrors PttOn: with no port there is nothing to unkey, and the flag is cleared.
        If settings.GetComPort() = "None" Then
            pttActive = False
            Return False
        End If

        ' This tests the same three settings as PttOn, so a transmitter keyed there is released
        ' here through the matching driver call, provided LoadSettings has not changed the
        ' settings in between.
        If settings.GetPttCat() Or settings.GetPttOnDtr() Or settings.GetPttOnRts() Then
            ' The flag is cleared before the driver call, so frequency and mode traffic resumes
            ' even if unkeying reports False. For example, if the FT-991 driver's DisableLines
            ' returns False, PttOff returns False, yet GetFrequency is no longer blocked.
            pttActive = False
            If settings.GetRadioType() = "Elecraft K3" OrElse settings.GetRadioType() = "Elecraft K2" OrElse settings.GetRadioType() = "Elecraft KX3" Then
                ' Each call here is the counterpart of the keying call in the same branch of
                ' PttOn, such as DisableControlLines for EnableControlLines.
                Return elecraftRig.DisableControlLines()
            ElseIf settings.GetRadioType() = "Kenwood" Then
                Return kenwoodRig.DisablePtt()
            ElseIf settings.GetRadioType() = "FLEX-1500" OrElse settings.GetRadioType() = "FLEX-3000" OrElse settings.GetRadioType() = "FLEX-5000A" OrElse settings.GetRadioType = "FLEX-5000C" OrElse settings.GetRadioType = "FLEX-6300" OrElse settings.GetRadioType = "FLEX-6500" OrElse settings.GetRadioType = "FLEX-6700" Then
                Return flexRig.SetPttOff()
            ElseIf settings.GetRadioType() = "Icom" OrElse settings.GetRadioType.Substring(0, 3) = "IC-" Then
                Return icomRig.DisableLines()
            ElseIf settings.GetRadioType() = "FT-897" _
                OrElse settings.GetRadioType() = "FT-857" _
                OrElse settings.GetRadioType() = "FT-817" _
                OrElse settings.GetRadioType() = "FT-847" Then
                Return ft897Rig.DisableControlLines()
            ElseIf settings.GetRadioType() = "FT-2000" OrElse settings.GetRadioType() = "FT-950" OrElse settings.GetRadioType = "FTdx9000" OrElse settings.GetRadioType = "FT-450" OrElse settings.GetRadioType = "FTdx1200" OrElse settings.GetRadioType = "FTdx3000" OrElse settings.GetRadioType = "FTdx5000" Then
                Return ft2000Rig.ReleaseLines()
            ElseIf settings.GetRadioType = "FT-1000MP" Then
                Return ft1000MpRig.DisableLines()
            ElseIf settings.GetRadioType = "FT-100" Then
                Return ft100Rig.DisableLines()
            ElseIf settings.GetRadioType() = "TenTec Orion" Then
                Return orionRig.ClearControlLines()
            ElseIf settings.GetRadioType() = "FT-747" Then
                ' The FT-747, FT-840, FT-890, TS-590-family and Omni drivers unkey with
                ' transmit-style calls, matching how PttOn keyed them.
                Return ft747Rig.UnkeyTransmitter()
            ElseIf settings.GetRadioType = "FT-920" Then
                Return ft920Rig.DisableLines()
            ElseIf settings.GetRadioType = "FT-1000D" Then
                Return ft1000DRig.DisableLines()
            ElseIf settings.GetRadioType() = "FT-840" Then
                Return ft840Rig.StopTransmit()
            ElseIf settings.GetRadioType() = "FT-890" Then
                Return ft890Rig.DisableTransmit()
            ElseIf settings.GetRadioType = "TS-590" OrElse settings.GetRadioType = "TS-990" OrElse settings.GetRadioType = "TS-590(S)(SG)" Then
                Return ts590Rig.DisableTransmit()
            ElseIf settings.GetRadioType = "TS-2000" Then
                Return ts2000Rig.DisableLines()
            ElseIf settings.GetRadioType() = "TenTec Omni VII" OrElse settings.GetRadioType() = "TenTec Jupiter" Then
                Return omniRig.UnkeyTransmitter()
            ElseIf settings.GetRadioType = "FT-991" Then
                Return ft991Rig.DisableLines()
            ElseIf settings.GetRadioType() = "TenTec Eagle" Then
                ' The Eagle driver unkeys through SetPttOff, paired with SetPttOn. FLEX uses the
                ' same pair of names on its own driver.
                Return eagleRig.SetPttOff()
            ElseIf settings.GetRadioType = "FT-891" Then
                Return ft891Rig.DisableLines()
            End If

        End If
        ' Reached when no PTT method is enabled or the type has no unkey branch. Nothing needs
        ' releasing, so this reports success, whereas PttOn returns False in the same case.
        pttActive = False
        Return True
    End Function


End Class
