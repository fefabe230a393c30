''' <summary>
''' Shows an about dialog whose version label comes from the ClickOnce deployment when the app is
''' network-deployed, or from the executing assembly otherwise. GetInstance hands out one shared
''' form, creating it on first use and attaching a FormClosed handler that clears the shared field
''' so the next call builds a fresh form once the previous one has closed.
''' </summary>
Public NotInheritable Class AboutForm

    Private Shared _instance As AboutForm
    Public Shared Function GetInstance() As AboutForm
        If _instance Is Nothing Then
            _instance = New AboutForm
            AddHandler _instance.FormClosed, AddressOf Instance_FormClosed
        End If
        Return _instance
    End Function
    Private Shared Sub Instance_FormClosed(ByVal sender As Object, _
        ByVal e As FormClosedEventArgs)
        _instance = Nothing
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If _instance Is Nothing Then
            _instance = Me
        End If

    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _closeButton.Click
        Close()
    End Sub

    Private Sub AboutForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If (New Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).IsNetworkDeployed Then
            _versionLabel.Text = "Version " & System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString()
        Else
            _versionLabel.Text = "Version " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
        End If
    End Sub
End Class
