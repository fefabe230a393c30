''' <summary>
''' What the update check read from the version file, handed from UpdateChecker's thread to
''' MainForm.CheckForUpdates.
''' </summary>
Public NotInheritable Class UpdateInfo
    ''' <summary>
    ''' True until the version file has been read; the check's error flag.
    ''' </summary>
    Public modCheckFailed As Boolean
    ''' <summary>
    ''' The installer's address; empty when the file names none.
    ''' </summary>
    Public mstrFileURL As String = ""
    Public mstrWebURL As String = ""
    Public modVersion As Version
End Class

''' <summary>
''' The result of the installer download, handed to MainForm.HandleInstallerDownload.
''' </summary>
Public NotInheritable Class DownloadState
    ''' <summary>
    ''' True until the whole file has been saved; the download's error flag.
    ''' </summary>
    Public modDownloadFailed As Boolean
    Public modDownloadLocalFilePath As String = ""
End Class

Public Delegate Function UpdateConfirmHandler(ByVal sender As UpdateInfo) As Boolean
Public Delegate Sub DownloadProgressHandler(ByVal progressPercentage As Integer)
Public Delegate Sub DownloadCompleteHandler(ByVal sender As DownloadState)
