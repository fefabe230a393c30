' Stand-in for the two web servers TelteRix talks to, on 127.0.0.1 only:
' - the callbook's XML interface that QrzClient calls (path /xml/<version>/?username=..;password=..
'   and ?s=<key>;callsign=..), answering from a callbook data file of accounts and callsign records;
' - the update site that UpdateChecker reaches with http_proxy pointing here (LatestVersion.xml and the installer),
'   serving any other path by its file name from an update folder.
' Usage: WebServer <port> [callbook file] [update folder]; the defaults are data\callbook.xml and
' data\downloads beside WebServer.exe.
Public Class CallbookUpdateServer
    Private Const QrzNamespace As String = "http://xmldata.qrz.com"
    ' The fields QrzClient reads only for subscribers; a non-subscriber account gets them left out.
    Private Shared ReadOnly SubscriberFields As String() = {"addr1", "county", "grid", "cqzone", "ituzone"}

    Private ReadOnly listener As Sockets.TcpListener
    Private ReadOnly callbook As New XmlDocument()
    Private ReadOnly updateFolder As String
    Private ReadOnly sessions As New Dictionary(Of String, XmlElement)
    Private worker As Threading.Thread

    Public Sub New(ByVal port As Integer, ByVal callbookFile As String, ByVal downloadFolder As String)
        callbook.Load(callbookFile)
        updateFolder = downloadFolder
        listener = New Sockets.TcpListener(IPAddress.Loopback, port)
    End Sub

    Public Sub Start()
        listener.Start()
        worker = New Threading.Thread(AddressOf Serve)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Public Sub [Stop]()
        listener.Stop()
    End Sub

    ' One request per connection. The request line holds a path ("/xml/1.31/?s=..") or, through
    ' http_proxy, the full address ("http://www.updates.example/downloads/x"), which Mono's HttpListener
    ' only accepts when bound to every interface: hence plain HTTP on a loopback TcpListener.
    Private Sub Serve()
        While True
            Dim client As Sockets.TcpClient
            Try
                client = listener.AcceptTcpClient()
            Catch
                Exit Sub
            End Try
            Try
                Using stream As Sockets.NetworkStream = client.GetStream()
                    Dim reader As New StreamReader(stream, Text.Encoding.ASCII)
                    Dim target As String = reader.ReadLine().Split(" "c)(1)
                    While reader.ReadLine() <> ""
                    End While
                    Dim url As New Uri(New Uri("http://127.0.0.1/"), target)
                    If url.AbsolutePath.StartsWith("/xml/") Then
                        AnswerCallbook(stream, url)
                    Else
                        AnswerFile(stream, url)
                    End If
                End Using
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            Finally
                client.Close()
            End Try
        End While
    End Sub

    ' The reply ends where the connection closes. QrzClient never closes its responses, and Mono frees
    ' the connection of an unclosed response (two per host) only when its stream has hit that end, not
    ' after Content-Length bytes: so only the files, which UpdateChecker reads and closes, give a length.
    Private Shared Sub SendReply(ByVal stream As Stream, ByVal status As String, ByVal headers As String, ByVal body As Byte())
        Dim head As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & headers & "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(head, 0, head.Length)
        stream.Write(body, 0, body.Length)
    End Sub

    ' The callbook separates its parameters with ";" (QrzClient sends "?s=key;callsign=call").
    Private Shared Function ReadParameters(ByVal query As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each part As String In query.TrimStart("?"c).Split(";"c, "&"c)
            Dim pos As Integer = part.IndexOf("="c)
            If pos > 0 Then result(part.Substring(0, pos)) = Uri.UnescapeDataString(part.Substring(pos + 1))
        Next
        Return result
    End Function

    Private Sub AnswerCallbook(ByVal stream As Stream, ByVal url As Uri)
        Dim params As Dictionary(Of String, String) = ReadParameters(url.Query)
        Dim reply As New XmlDocument()
        Dim root As XmlElement = reply.CreateElement("QRZDatabase", QrzNamespace)
        reply.AppendChild(root)
        Dim session As XmlElement = reply.CreateElement("Session", QrzNamespace)
        root.AppendChild(session)
        Dim account As XmlElement = Nothing

        If params.ContainsKey("username") Then
            For Each candidate As XmlElement In callbook.SelectNodes("/callbook/account")
                If String.Equals(candidate.GetAttribute("username"), params("username"), StringComparison.OrdinalIgnoreCase) AndAlso
                   params.ContainsKey("password") AndAlso candidate.GetAttribute("password") = params("password") Then
                    account = candidate
                End If
            Next
            If account Is Nothing Then
                AddText(session, "Error", "Username/password incorrect")
            Else
                Dim key As String = Guid.NewGuid().ToString("N")
                sessions(key) = account
                AddText(session, "Key", key)
            End If
        ElseIf params.ContainsKey("s") AndAlso sessions.ContainsKey(params("s")) Then
            account = sessions(params("s"))
            AddText(session, "Key", params("s"))
            Dim wanted As String = ""
            params.TryGetValue("callsign", wanted)
            Dim record As XmlElement = Nothing
            For Each candidate As XmlElement In callbook.SelectNodes("/callbook/Callsign")
                If String.Equals(candidate("call")?.InnerText, wanted, StringComparison.OrdinalIgnoreCase) Then record = candidate
            Next
            If record Is Nothing Then
                AddText(session, "Error", "Not found: " & wanted)
            Else
                Dim found As XmlElement = reply.CreateElement("Callsign", QrzNamespace)
                root.InsertBefore(found, session)
                For Each field As XmlElement In record.ChildNodes.OfType(Of XmlElement)()
                    If IsSubscriber(account) OrElse Array.IndexOf(SubscriberFields, field.Name) < 0 Then
                        AddText(found, field.Name, field.InnerText)
                    End If
                Next
            End If
        Else
            AddText(session, "Error", "Session Timeout")
        End If
        If account IsNot Nothing Then AddText(session, "SubExp", account.GetAttribute("subexp"))

        SendReply(stream, "200 OK", "Content-Type: text/xml; charset=utf-8" & vbCrLf, Text.Encoding.UTF8.GetBytes(reply.OuterXml))
    End Sub

    Private Shared Function IsSubscriber(ByVal account As XmlElement) As Boolean
        Return account.GetAttribute("subexp") <> "non-subscriber"
    End Function

    Private Shared Sub AddText(ByVal parent As XmlElement, ByVal name As String, ByVal value As String)
        parent.AppendChild(parent.OwnerDocument.CreateElement(name, QrzNamespace)).InnerText = value
    End Sub

    ' Through http_proxy the request line holds the full address (http://www.updates.example/downloads/x):
    ' the file is looked up by its name alone.
    Private Sub AnswerFile(ByVal stream As Stream, ByVal url As Uri)
        Dim name As String = Path.GetFileName(Uri.UnescapeDataString(url.AbsolutePath))
        Dim file As String = Path.Combine(updateFolder, name)
        If name = "" OrElse Not IO.File.Exists(file) Then
            SendReply(stream, "404 Not Found", "", New Byte() {})
            Return
        End If
        SendReply(stream, "200 OK", "Content-Type: " & If(name.EndsWith(".xml", StringComparison.OrdinalIgnoreCase), "text/xml", "application/octet-stream") & vbCrLf &
            "Content-Disposition: attachment; filename=" & name & vbCrLf & "Content-Length: " & New FileInfo(file).Length & vbCrLf, IO.File.ReadAllBytes(file))
    End Sub
End Class

Module Program
    Function Main(ByVal args As String()) As Integer
        If args.Length < 1 Then
            Console.Error.WriteLine("Usage: WebServer <port> [callbook file] [update folder]")
            Return 1
        End If
        Dim data As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
        Dim server As New CallbookUpdateServer(CInt(args(0)),
            If(args.Length > 1, args(1), Path.Combine(data, "callbook.xml")),
            If(args.Length > 2, args(2), Path.Combine(data, "downloads")))
        server.Start()
        Console.WriteLine("Listening on http://127.0.0.1:" & args(0) & "/ (Ctrl+C ends)")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Return 0
    End Function
End Module
