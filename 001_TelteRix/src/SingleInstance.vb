''' <summary>
''' Detects a second running copy through a named mutex and hands focus to the first copy's window.
''' </summary>
Public NotInheritable Class SingleInstance
    ' <summary>
    ' A mutex for detecting if an other instance has been started.
    ' </summary>
    Private Shared mutex As System.Threading.Mutex

    ' --------------------------------------------------------------------------
    '             Processes for detecting an other instance
    ' --------------------------------------------------------------------------

    ' <summary>
    ' Get the main module file name of a process, or Nothing when it cannot be read.
    ' </summary>
    Private Shared Function GetModuleFileName(ByVal process As System.Diagnostics.Process) As String
        Try
            Return process.MainModule.FileName
        Catch ex As System.ComponentModel.Win32Exception
            Return Nothing
        End Try
    End Function

    ' <summary>
    ' Get the main window handle of the current application.
    ' </summary>
    Private Shared Function GetMainWindowHandle() As System.IntPtr
        Dim handle As System.IntPtr = System.IntPtr.Zero

        ' Get this process object.
        Dim this_process As System.Diagnostics.Process = _
            System.Diagnostics.Process.GetCurrentProcess()

        ' Loop through all the processed with our name.
        For Each process As System.Diagnostics.Process _
            In System.Diagnostics.Process.GetProcessesByName( _
                this_process.ProcessName())
            ' If this is an other process.
            If (process.Id <> this_process.Id) AndAlso _
                (GetModuleFileName(process) = _
                    this_process.MainModule.FileName) Then
                ' Processes without a main window report a zero handle; such matches are skipped
                ' and the search goes on.
                If process.MainWindowHandle <> System.IntPtr.Zero Then
                    handle = process.MainWindowHandle
                    Exit For
                End If
            End If
        Next process

        ' Zero when no other copy with a main window was found.
        Return handle
    End Function

    ' <summary>
    ' Activates the main window of an other instance of this application.
    ' </summary>
    Private Shared Sub BringCurrentInstanceToFront()
        ' Get the main window handle.
        Dim handle As System.IntPtr = GetMainWindowHandle()

        ' If we got a valid handle.
        If handle <> System.IntPtr.Zero Then
            ' Restore and bring to front.
            If IsIconic(handle) <> 0 Then
                ' A minimized window is restored first, because bringing it to the foreground
                ' alone would leave it minimized.
                ShowWindow(handle, SW_RESTORE)
            End If

            SetForegroundWindow(handle)
        End If
    End Sub
#Region "Win32Functions"
    Private Declare Function ShowWindow Lib "user32.dll" Alias "ShowWindow" (ByVal hWnd As System.IntPtr, ByVal nCmdShow As Integer) As Integer
    Private Declare Function IsIconic Lib "user32.dll" Alias "IsIconic" (ByVal hWnd As System.IntPtr) As Integer
    Private Declare Function SetForegroundWindow Lib "user32.dll" Alias "SetForegroundWindow" (ByVal hWnd As System.IntPtr) As Integer
    Private Const SW_RESTORE As Integer = 9
#End Region

    ' --------------------------------------------------------------------------
    '                               Public Methods
    ' -------------------------------------------------------------------------- 

    ' <summary>
    ' Run the first instance of the application or activates
    ' an other instance.
    ' </summary>
    ' <param name="main_form">The main application form.</param>
    ' <returns>True if the process should continue, false otherwise.
    Public Shared Function Run(ByVal main_form As System.Windows.Forms.Form) As Boolean
        ' If we are an other instance.
        If SecondInstance() = True Then
            ' Activate the other instance.
            BringCurrentInstanceToFront()

            ' Terminate this instance.
            Return False
        End If

        ' Otherwise run the application.
        System.Windows.Forms.Application.Run(main_form)

        ' Application.Run blocks until the main form closes, so True is returned only after the
        ' application has ended.
        Return True
    End Function

    ' <summary>
    ' Indicate if this is the only running instance.
    ' </summary>
    ' <returns>True if no other instance is already running.</returns>
    Public Shared Function IsFirstInstance() As Boolean
        If SecondInstance() = True Then
            Return False
        End If

        Return True
    End Function

    ' <summary>
    ' Indicate if an other instance is already running.
    ' </summary>
    ' <returns>True if an other instance is already running.</returns>
    Private Shared Function SecondInstance() As Boolean
        ' Get the location of our executable.
        Dim location As String = System.Reflection.Assembly.GetExecutingAssembly().Location
        Dim file As System.IO.FileSystemInfo = New System.IO.FileInfo(location)

        ' Only the file name names the mutex, so same-named executables in different folders count
        ' as one application, while the window search compares full paths.
        Dim name As String = file.Name

        ' Get the application global mutex.
        Dim created As Boolean

        ' The Global\ prefix makes the name visible across all sessions. created is True only when
        ' no mutex of this name exists yet.
        mutex = New System.Threading.Mutex(True, "Global\" + name, created)
        ' Release immediatly!
        If created Then
            ' Ownership is released at once, but the handle kept in the shared field keeps the
            ' named mutex alive for later copies to find.
            mutex.ReleaseMutex()
        End If

        Return Not created
    End Function

End Class
