Imports TelteRix

''' <summary>
''' Each test queues server replies with ReplyWebRequest.Serve, which hands them out in order, and
''' then checks both the client's fields and the exact URLs the client asked for.
''' </summary>
Public Class CallbookTests

    ''' <summary>
    ''' This prefix is passed to ReplyWebRequest.Serve, and every URL the tests expect the client to
    ''' ask for begins with it.
    ''' </summary>
    Private Const Base As String = "https://xmldata.qrz.com/"

    ''' <summary>
    ''' Builds a reply document: the session block and the optional Callsign element sit side by
    ''' side under the namespaced root element.
    ''' </summary>
    Private Shared Function Reply(ByVal session As String, Optional ByVal callsign As String = "") As String
        Return "<?xml version=""1.0""?><QRZDatabase xmlns=""http://xmldata.qrz.com""><Session>" & session & "</Session>" & callsign & "</QRZDatabase>"
    End Function

    Private Shared ReadOnly W1aw As String = "<Callsign><call>W1AW</call><fname>Hiram</fname><name>Maxim</name><addr1>225 Main St</addr1>" &
        "<addr2>Newington, CT 06111</addr2><state>CT</state><country>USA</country><county>Hartford</county><grid>FN31pr</grid><cqzone>5</cqzone><ituzone>8</ituzone></Callsign>"

    <Fact>
    Public Sub LoginAndLookupFillTheFields()
        ' The login reply carries key k1 and the lookup reply carries k2. The test expects
        ' GetSessionKey to give k2, so the client keeps the key from each reply it reads.
        ReplyWebRequest.Serve(Base, Reply("<Key>k1</Key><SubExp>Thu Jan 1 2027</SubExp>"), Reply("<Key>k2</Key>", W1aw))
        Dim client As New QrzClient()
        client.SetUsername("pa3xyz")
        client.SetPassword("p&w+1")
        Assert.True(client.Login())
        Assert.True(client.Lookup("W1AW"))
        ' The password p&w+1 is sent as p%26w%2B1, so & and + are escaped in the query. The lookup
        ' sends the login key k1 as s=, and parameters are separated by semicolons.
        Assert.Equal({Base & "xml/1.31/?username=pa3xyz;password=p%26w%2B1", Base & "xml/1.31/?s=k1;callsign=W1AW"}, ReplyWebRequest.Asked)
        Assert.Equal({"Hiram", "225 Main St", "Newington, CT 06111", "USA", "Hartford", "FN31pr", "5", "8", "k2"},
                     {client.GetFirstName(), client.GetAddress1(), client.GetAddress2(), client.GetCountry(), client.GetCounty(), client.GetGrid(), client.GetCqZone(), client.GetItuZone(), client.GetSessionKey()})
        ' GetState gives the abbreviation CT, and NameLookup turns it into the full state name.
        Assert.Equal("Connecticut", New NameLookup().ResolveName(client.GetState()))
        ' A reply without a key (the session expired) logs in again and asks once more.
        ReplyWebRequest.Serve(Base, Reply("<Error>Session Timeout</Error>"), Reply("<Key>k3</Key><SubExp>Thu Jan 1 2027</SubExp>"), Reply("<Key>k3</Key>", W1aw))
        ' Three replies are used: the key-less error, a fresh login giving k3, then the repeated
        ' lookup.
        Assert.True(client.Lookup("W1AW"))
        Assert.Equal({"Hiram", "k3"}, {client.GetFirstName(), client.GetSessionKey()})
    End Sub

    <Fact>
    Public Sub NameLookupGivesEmptyForUnknownAbbreviation()
        Assert.Equal({"Quebec", ""}, {New NameLookup().ResolveName("QC"), New NameLookup().ResolveName("XX")})
    End Sub

    <Fact>
    Public Sub LoginErrorIsReported()
        ReplyWebRequest.Serve(Base, Reply("<Error>Username/password incorrect</Error>"))
        Dim client As New QrzClient()
        Assert.False(client.Login())
        Assert.Equal("Username/password incorrect", client.GetErrorMessage())
        Assert.Equal("", client.GetSessionKey())
    End Sub

    <Fact>
    Public Sub NonSubscriberGetsNoSubscriberFields()
        ' With SubExp set to non-subscriber, the name and state still come through, but address,
        ' grid and zone stay empty.
        ReplyWebRequest.Serve(Base, Reply("<Key>k1</Key><SubExp>non-subscriber</SubExp>"), Reply("<Key>k1</Key>", W1aw))
        Dim client As New QrzClient()
        ' No Login call comes first, yet the first queued reply is a login reply, so Lookup logs
        ' in by itself when it holds no key.
        Assert.True(client.Lookup("W1AW"))
        Assert.Equal({"Hiram", "CT", "", "", ""}, {client.GetFirstName(), client.GetState(), client.GetAddress1(), client.GetGrid(), client.GetCqZone()})
    End Sub

    <Fact>
    Public Sub UnknownCallsignFailsWithServerError()
        ReplyWebRequest.Serve(Base, Reply("<Key>k1</Key><SubExp>Thu Jan 1 2027</SubExp>"), Reply("<Key>k1</Key><Error>Not found: ZZ9ZZ</Error>"))
        Dim client As New QrzClient()
        ' A reply that has a key but also an Error makes Lookup fail, with the message taken from
        ' the Error text and the station fields left empty.
        Assert.False(client.Lookup("ZZ9ZZ"))
        Assert.Equal("Not found: ZZ9ZZ", client.GetErrorMessage())
        Assert.Equal("", client.GetFirstName())
    End Sub

End Class
