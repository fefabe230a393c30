''' <summary>
''' Checks how the settings and preferences stores handle their XML files. A missing file is created
''' with defaults, a damaged one is replaced by defaults, and a value that is set and saved is read
''' back by a new instance. Every test starts from UseNewDataFolder, so no earlier file is seen.
''' </summary>
Public Class SettingsStoreTests
    <Fact>
    Public Sub StoreWithoutFileWritesDefaultsAndKeepsASavedValue()
        Dim dataFolder As String = UseNewDataFolder()
        Dim settings As New TelteRix.AppSettings()
        Assert.True(File.Exists(Path.Combine(dataFolder, "MMVariSettings.xml")))
        Assert.Equal(1500, settings.GetFrequency())
        ' A second instance reads the file the first one wrote and finds the default mode there.
        Assert.Equal("bpsk", New TelteRix.AppSettings().GetMode())
        settings.SetFrequency(1234)
        settings.SaveSettings()
        Assert.Equal(1234, New TelteRix.AppSettings().GetFrequency())
    End Sub

    <Fact>
    Public Sub DamagedPreferencesAreReplacedByTheDefaults()
        Dim dataFolder As String = UseNewDataFolder()
        File.WriteAllText(Path.Combine(dataFolder, "Preferences.xml"), "<preferences><WindowLocationX>5</WindowLocationX></preferences>")
        ' Under a culture whose list separator is ";" the default fonts still read whole.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim prefs As New TelteRix.PreferencesStore()
        ' Restored right after construction, so only the reading of the defaults runs under de-DE.
        Threading.Thread.CurrentThread.CurrentCulture = culture
        Assert.Equal(10, prefs.GetRxWindowTextFont().SizeInPoints)
        Assert.Equal("001", prefs.GetTxSerialNumber())
        prefs.SetTxSerialNumber("042")
        prefs.SavePreferences()
        Assert.Equal("042", New TelteRix.PreferencesStore().GetTxSerialNumber())
    End Sub
End Class
