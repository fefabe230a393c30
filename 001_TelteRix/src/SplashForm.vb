Public NotInheritable Class SplashForm
    Private ownerForm As MainForm

    Public Sub ShowOver(ByVal f_refer As MainForm)
        ownerForm = f_refer
        ownerForm.Enabled = False
        Me.Owner = ownerForm
        Me.Show()
        ' Refresh paints the labels at once instead of waiting for the next message-loop pass.
        Me.Refresh()
    End Sub

    Public Sub CloseAndEnableOwner()
        ownerForm.Enabled = True
        Me.Close()
    End Sub

    Private Sub SplashForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If My.Application.Info.Title <> "" Then
            TitleLabel.Text = My.Application.Info.Title
        Else
            ' Falls back to the assembly name without extension when no title is set.
            TitleLabel.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        CopyrightLabel.Text = My.Application.Info.Copyright

        ' A network-deployed copy reports its deployment version; otherwise the executing
        ' assembly's version is shown.
        If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then
            VersionLabel.Text = "Version " & System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString()
        Else
            VersionLabel.Text = "Version " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
        End If
    End Sub

End Class
