''' <summary>
''' Application entry point. It first silently registers mmvari.ocx from the executable's folder
''' through regsvr32. It then points the AppDomain "DataDirectory" at a TelteRix folder under local
''' application data and installs the unhandled-exception handler. If logbook.mdb is missing, it
''' creates the default data files, stopping with an error if that fails. It then builds MainForm
''' and hands it to SingleInstance.Run only when CurrentSession.ActiveRadio.strVersion equals
''' "1.08A"; otherwise, or when a COMException escapes, it shows the restart-as-administrator
''' instructions and returns, which ends the program.
''' </summary>
Friend NotInheritable Class Program
    Public Shared CurrentSession As MainForm
    Public Shared DataDirectory As String = ""
    Public Shared ExecutableDirectory As String = ""
    <STAThread()> _
    Public Shared Sub Main(ByVal cmdArg() As String)

        ' Shared by the three failure paths below: a non-matching strVersion in either branch and
        ' a caught COMException.
        Dim instructionalText As String = "Some other application has inappropriately unregistered a component, or has installed an incompatible version of a component that TelteRix needs." & ControlChars.Lf & ControlChars.Lf & _
                                          "Please restart TelteRix with administrative privileges so that TelteRix can make repairs. " & ControlChars.Lf & ControlChars.Lf & _
                                          "On Windows Vista and Windows 7, right click on the TelteRix Icon and select " & Chr(34) & "Run as Administrator" & Chr(34) & ". A window will then pop up asking for your permission. You may need to enter a password to continue." & ControlChars.Lf & ControlChars.Lf & _
                                          "On Windows XP, right click on the TelteRix Icon and select " & Chr(34) & "Run as" & Chr(34) & ". On the window that pops up select " & Chr(34) & "The following user:" & Chr(34) & " and enter the login information of an administrator account. Then click on the OK button." & ControlChars.Lf & ControlChars.Lf & _
                                          "TelteRix will now close."
        ' Re-register mmvari.ocx, required for Windows Vista
        Dim strCmd As String
        ' Registration failures are ignored. If GetDirectoryName throws, ExecutableDirectory stays
        ' "".
        Try
            ExecutableDirectory = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath)
            strCmd = "regsvr32 /s " & Chr(34) & ExecutableDirectory & "\mmvari.ocx" & Chr(34)
            RunCommand(strCmd)
        Catch
        End Try
        ' Set up the application directory
        Dim thisDomain As System.AppDomain = AppDomain.CurrentDomain
        DataDirectory = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TelteRix"
        ' Setting "DataDirectory" on the AppDomain is what |DataDirectory| placeholders in ADO.NET
        ' connection strings resolve against, so it must happen before any database is opened.
        thisDomain.SetData("DataDirectory", DataDirectory)
        ' Setup custom unhandled exception handler
        ExceptionManager.UnhandledExceptionManager.AddHandler(False)
        ' Visual Effects 
        System.Windows.Forms.Application.EnableVisualStyles()
        ' Loads the settings
        Try
            ' Only logbook.mdb is checked; its presence is taken to mean the whole data folder is
            ' in place.
            If Not (System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TelteRix\logbook.mdb")) Then
                ' If database file does not exist, create the default files
                MessageBox.Show("The logbook and settings files cannot be found. New files will be created. " & ControlChars.Lf & " If this is the first time you run this program under the current user name, then this is not an indication of a problem.", "Warning!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Dim filesDeployer As New DataFolderSetup
                ' When deployment fails, Main returns after the message without creating MainForm,
                ' so the program exits.
                If Not (filesDeployer.InstallDataFiles()) Then
                    MessageBox.Show("Error creating default settings files!" & ControlChars.Lf & " TelteRix Express will not be able to start.", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' Load Settings 
                    CurrentSession = New MainForm()
                    If (CurrentSession.ActiveRadio.strVersion = "1.08A") Then
                        SingleInstance.Run(CurrentSession)
                    Else
                        MessageBox.Show(instructionalText, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                ' Load Settings
                CurrentSession = New MainForm()
                If (CurrentSession.ActiveRadio.strVersion = "1.08A") Then
                    SingleInstance.Run(CurrentSession)
                Else
                    MessageBox.Show(instructionalText, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            ' The exact type name is compared, so a subclass of COMException does not match and is
            ' rethrown. All other exceptions leave Main.
            If (ex.GetType.ToString = "System.Runtime.InteropServices.COMException") Then
                MessageBox.Show(instructionalText, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Throw ex
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs the line through "cmd /c" with no window. ReadToEnd blocks until the process closes its
    ''' standard output, and the output is echoed to the console. Any exception, including a failed
    ''' start, is swallowed.
    ''' </summary>
    Public Shared Sub RunCommand(ByVal cmdl As String) 'Executes a shell command synchronously.
        Try
            Dim procStartInfo As New System.Diagnostics.ProcessStartInfo("cmd", "/c " & cmdl)
            procStartInfo.RedirectStandardOutput = True
            procStartInfo.UseShellExecute = False
            procStartInfo.CreateNoWindow = True

            Dim proc As New System.Diagnostics.Process()
            proc.StartInfo = procStartInfo
            proc.Start()

            Dim result As String = proc.StandardOutput.ReadToEnd()

            Console.WriteLine(result)

        Catch
        End Try
    End Sub
End Class
