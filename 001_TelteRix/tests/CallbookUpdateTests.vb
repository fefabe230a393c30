Imports System.Net

' The callbook lookup and the update check against stubs/WebServer on a free loopback port. QrzClient
' reads its address from the program's .config when it is made, so the callbook jobs run in an
' AppDomain whose .config names the stand-in; the update check goes through the web proxy (what
' http_proxy gives a user's run).
Public Class CallbookUpdateTests
    Private Shared Port As Integer
    Private Shared Updates As String
    Private Shared ReadOnly Server As WebServer.CallbookUpdateServer = StartServer()

    Private Shared Function StartServer() As WebServer.CallbookUpdateServer
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim data As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
        Updates = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "trxupd" & Port)).FullName
        For Each f As String In Directory.GetFiles(Path.Combine(data, "downloads"))
            File.Copy(f, Path.Combine(Updates, Path.GetFileName(f)), True)
        Next
        Dim result As New WebServer.CallbookUpdateServer(Port, Path.Combine(data, "callbook.xml"), Updates)
        result.Start()
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & Port)
        Return result
    End Function

    ' Runs job in an AppDomain with the .config a user gives TelteRix.exe; returns what job left in "result".
    Private Shared Function WithQrzUrl(ByVal job As CrossAppDomainDelegate) As String()
        Dim config As String = Path.Combine(Path.GetTempPath(), "TelteRix.Tests.QrzUrl.config")
        File.WriteAllText(config, "<configuration><appSettings><add key=""QrzUrl"" value=""http://127.0.0.1:" & Port & "/xml/"" /></appSettings></configuration>")
        Dim domain As AppDomain = AppDomain.CreateDomain("QrzUrl", Nothing, New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = config})
        Try
            domain.DoCallBack(job)
            Return CType(domain.GetData("result"), String())
        Finally
            AppDomain.Unload(domain)
        End Try
    End Function

    <Fact>
    Public Sub CallbookLookupFillsTheStationFields()
        Assert.Equal({"False", "Username/password incorrect", "True", "Jane", "Springfield, IL 62701", "Illinois", "Sangamon", "EN59ar", "4", "8", "False", ""},
                     WithQrzUrl(AddressOf CallbookJobs.LookUpStation))
    End Sub

    Private Shared Sub Offer(ByVal version As String)
        Dim file As String = Path.Combine(Updates, "LatestVersion.xml")
        IO.File.WriteAllText(file, Text.RegularExpressions.Regex.Replace(IO.File.ReadAllText(file), "<version>.*</version>", "<version>" & version & "</version>"))
    End Sub

    ' Pumps messages until the message boxes have been given the answers in turn and the check has
    ' ended; returns their texts. It takes hold of the download window's progress bar while that is
    ' open, and when the download is reported it reads the installer saved in the temporary folder.
    Private Shared Function Answer(ByVal main As MainForm, ByVal ParamArray answers() As DialogResult) As String
        Dim seen As New List(Of String)
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                        seen.Add(MainFormTests.Part(Of String)(box, "msgbox_text"))
                                        If seen.Last().StartsWith("The latest version has been downloaded") Then Saved = File.ReadAllBytes(Path.Combine(Path.GetTempPath(), "TelteRixSetup.exe"))
                                        box.DialogResult = answers(seen.Count - 1)
                                    Next
                                End Sub
        closer.Start()
        Dim until As Date = Now.AddSeconds(20)
        Dim check As Threading.Thread = MainFormTests.Part(Of Threading.Thread)(MainFormTests.Part(Of Object)(main, "UpdateCheck"), "updateThread")
        While (seen.Count < answers.Length OrElse check.IsAlive) AndAlso Now < until
            Application.DoEvents()
            If MainFormTests.Part(Of Form)(main, "DownloadProgress") IsNot Nothing Then Progress = Ctl(Of ProgressBar)(MainFormTests.Part(Of Form)(main, "DownloadProgress"), "pbDownloadUpdate")
            Threading.Thread.Sleep(10)
        End While
        closer.Stop()
        Return String.Join("|", seen)
    End Function
    Private Shared Progress As ProgressBar
    Private Shared Saved As Byte()

    <Fact>
    Public Sub UpdateCheckAtStartAndNowDownloadsTheInstaller()
        AppDomain.CurrentDomain.SetData("DataDirectory", UseNewDataFolder())
        Call New DataFolderSetup().InstallDataFiles()
        Dim prefs As New PreferencesStore()
        prefs.SetCheckForUpdates(True)
        prefs.SavePreferences()
        Offer("1.1.0.0")
        Dim main As New MainForm()
        main.Show()
        Assert.StartsWith("New version found!", Answer(main, DialogResult.No))
        Offer("1.0.0.0")
        MainFormTests.Part(Of ToolStripMenuItem)(main, "HelpContentsItem").PerformClick()
        Assert.Equal("No new version detected", Answer(main, DialogResult.OK))
        Offer("1.1.0.0")
        ' An installer of 1 MB, so the download window stays open for many progress steps.
        Dim installer(1 << 20) As Byte
        Call New Random(9).NextBytes(installer)
        File.WriteAllBytes(Path.Combine(Updates, "TelteRixSetup.exe"), installer)
        MainFormTests.Part(Of ToolStripMenuItem)(main, "HelpContentsItem").PerformClick()
        Assert.StartsWith("New version found!", Answer(main, DialogResult.Yes, DialogResult.No).Split("|"c)(0))
        Assert.Equal(100, Progress.Value)
        Assert.Equal(installer, Saved)
        MainFormTests.CloseMain(main)
    End Sub
End Class

Friend Module CallbookJobs
    ' Login and lookup as MainForm does them (ShowQrzLogin, RefreshCallsign, LoadCallbookData).
    Sub LookUpStation()
        Dim qrz As New TelteRix.QrzClient()
        qrz.SetUsername("MY0CAL")
        qrz.SetPassword("wrong")
        Dim result As New List(Of String) From {qrz.Login().ToString(), qrz.GetErrorMessage()}
        qrz.SetPassword("password")
        result.Add(qrz.Login().ToString())
        qrz.Lookup("aa9xyz")
        result.AddRange({qrz.GetFirstName(), qrz.GetAddress2(), New TelteRix.NameLookup().ResolveName(qrz.GetState()), qrz.GetCounty(), qrz.GetGrid(), qrz.GetCqZone(), qrz.GetItuZone()})
        result.AddRange({qrz.Lookup("NO1NE").ToString(), qrz.GetFirstName()})
        AppDomain.CurrentDomain.SetData("result", result.ToArray())
    End Sub
End Module
