Imports System.Runtime.InteropServices

''' <summary>
''' Jobs of 001 that run through the stand-ins in stubs/ (System.Deployment, inpout32).
''' </summary>
Public Class StubbedJobsTests

    <DllImport("inpout32.dll")>
    Private Shared Sub Out32(ByVal portAddress As Short, ByVal portValue As Short)
    End Sub

    <DllImport("inpout32.dll")>
    Private Shared Function Inp32(ByVal portAddress As Short) As Short
    End Function

    <Fact>
    Public Sub AboutBoxShowsTheAssemblyVersionWhenNotNetworkDeployed()
        Using about As New TelteRix.AboutForm()
            about.Show()
            Assert.Equal("Version " & GetType(TelteRix.AboutForm).Assembly.GetName().Version.ToString(), about._versionLabel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ParallelPortPttSetsAndClearsOnlyBitsZeroAndTwoOfTheControlRegister()
        Dim lpt As New TelteRix.ParallelPort()
        lpt.SetAddressText("378")
        ' PTT bits left up by an earlier run are dropped on open.
        Out32(&H37A, &HF7)
        lpt.OpenPort()
        Assert.True(lpt.IsPortOpen())
        Assert.Equal(&HF2S, Inp32(&H37A))
        lpt.SetOutputState(True)
        Assert.Equal(&HF7S, Inp32(&H37A))
        lpt.SetOutputState(False)
        Assert.Equal(&HF2S, Inp32(&H37A))
    End Sub

End Class
