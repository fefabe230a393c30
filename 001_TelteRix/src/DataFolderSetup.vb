Friend NotInheritable Class DataFolderSetup

    ''' <summary>
    ''' File.Copy does not overwrite. Once any target exists the copy throws, the result is False,
    ''' and files later in the list are not copied. CreateDirectory does nothing if the folder
    ''' exists.
    ''' </summary>
    Public Function InstallDataFiles() As Boolean
        Try
            Dim path As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TelteRix"
            System.IO.Directory.CreateDirectory(path)
            Dim tmpAudioSettings As New AudioSettings
            Dim tmpBandConfigStore As New BandConfigStore
            Dim tmpComportSettings As New ComportSettings
            Dim tmpFskPortSettings As New FskPortSettings
            Dim tmpPortAddressSettings As New PortAddressSettings
            Dim tmpMacroStore As New MacroStore
            Dim tmpAppSettings As New AppSettings
            Dim tmpOperatorInfo As New OperatorInfo
            Dim tmpPreferencesStore As New PreferencesStore
            Dim tmpRigSettings As New RigSettings
            Dim sourcePath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
            System.IO.File.Copy(sourcePath & "\ADIF2keywords.txt", path & "\ADIF2keywords.txt")
            System.IO.File.Copy(sourcePath & "\logbook.mdb", path & "\logbook.mdb")
            System.IO.File.Copy(sourcePath & "\schema.ini", path & "\schema.ini")
        Catch
            Return False
        End Try

        Return True
    End Function

End Class
