''' <summary>
''' Points LocalApplicationData (Mono reads XDG_DATA_HOME) at a new empty folder for one test and
''' creates its TelteRix data folder, as DataFolderSetup does on a first run.
''' </summary>
Public Module TestData
    Public Function UseNewDataFolder() As String
        Dim home As String = Path.Combine(Path.GetTempPath(), "trx" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", home)
        Dim dataFolder As String = Path.Combine(home, "TelteRix")
        Directory.CreateDirectory(dataFolder)
        Return dataFolder
    End Function
End Module
