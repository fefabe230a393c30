Public Class DownloadProgressForm

#Region "Private Member Variables"

    Private mainWindow As MainForm

#End Region

    Public Sub New(ByVal p As MainForm)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mainWindow = p
    End Sub

    Public Sub SetProgress(ByVal percent As Int32)
        Me.pbDownloadUpdate.Value = percent
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        mainWindow.CancelDownload()

        Me.Close()
    End Sub

    Private Sub frmDownloadUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Center the form over the main window
        Dim ownerLocation As Point = mainWindow.Location
        Me.Location = New Point(ownerLocation.X + mainWindow.Size.Width \ 2 - Me.Size.Width \ 2, _
                                mainWindow.Location.Y + mainWindow.Size.Height \ 2 - Me.Size.Height \ 2)
    End Sub
End Class
