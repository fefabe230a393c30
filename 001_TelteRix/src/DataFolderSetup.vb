Friend NotInheritable Class DataFolderSetup

    ''' <summary>
    ''' File.Copy does not overwrite. ADIF2keywords.txt and schema.ini are copied only when missing;
    ''' an existing logbook makes its copy throw and the result False. CreateDirectory does nothing
    ''' if the folder exists.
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
            If Not System.IO.File.Exists(path & "\ADIF2keywords.txt") Then System.IO.File.Copy(sourcePath & "\ADIF2keywords.txt", path & "\ADIF2keywords.txt")
            System.IO.File.Copy(sourcePath & "\logbook.mdb", path & "\logbook.mdb")
            If Not System.IO.File.Exists(path & "\schema.ini") Then System.IO.File.Copy(sourcePath & "\schema.ini", path & "\schema.ini")
        Catch
            Return False
        End Try

        Return True
    End Function

End Class
