''' <summary>
''' Jobs of 001 that run through the stand-ins in stubs/ (System.Deployment, inpout32).
''' </summary>
Public Class StubbedJobsTests

    <Fact>
    Public Sub AboutBoxShowsTheAssemblyVersionWhenNotNetworkDeployed()
        Using about As New TelteRix.AboutForm()
            about.Show()
            Assert.Equal("Version " & GetType(TelteRix.AboutForm).Assembly.GetName().Version.ToString(), about._versionLabel.Text)
        End Using
    End Sub

End Class
