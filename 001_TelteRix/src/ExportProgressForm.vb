''' <summary>
''' Small dialog that centers itself over its parent when it is created and closes when OK is
''' clicked.
''' </summary>
Public NotInheritable Class ExportProgressForm

    Public Sub New()
        InitializeComponent()
        CenterToParent()
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

    Private Sub frmProgressBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
