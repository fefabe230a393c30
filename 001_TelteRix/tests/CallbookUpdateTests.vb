Imports System.Net

' The callbook lookup and the update check against stubs/WebServer on a free loopback port. QrzClient
' reads its address from the program's .config when it is made, so the callbook jobs run in an
' AppDomain whose .config names the stand-in; the update check goes through the web proxy (what
' http_proxy gives a user's run).
Public Class CallbookUpdateTests
    Private Shared Port As Integer
    Private Shared ReadOnly Server As WebServer.CallbookUpdateServer = StartServer()

    Private Shared Function StartServer() As WebServer.CallbookUpdateServer
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim data As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
        Dim result As New WebServer.CallbookUpdateServer(Port, Path.Combine(data, "callbook.xml"), Path.Combine(data, "downloads"))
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
