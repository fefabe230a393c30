''' <summary>
''' Queries the QRZ XML callsign service over HTTP. Login requests a session key and subscription
''' status, and Lookup sends a callsign with that key and copies the reply's fields into private
''' strings that the accessor functions return. Credentials must be set before the first Login or
''' Lookup, either by the two-argument constructor or by the setters. Lookup logs in on its own when
''' no key is held or when a reply comes back without one. Every reply is XML in the service
''' namespace and is read through XPath with an "ns" prefix; results and the last error text persist
''' until the next call overwrites them.
''' </summary>
Friend Class QrzClient
    ''' <summary>
    ''' Set by Login from the SubExp element; Lookup reads the addr1, county, grid and zone fields
    ''' only while this is True.
    ''' </summary>
    Private bolIsSubscriber As Boolean
    Private strLoginCallsign As String = ""
    Private strPassword As String = ""
    ''' <summary>
    ''' Both URLs come from the same QrzUrl app setting, falling back to the public endpoint; Login
    ''' builds on strUrl and Lookup on strBaseUrl, so changing only one sends the two kinds of
    ''' request to different places.
    ''' </summary>
    Private strUrl As String = If(System.Configuration.ConfigurationManager.AppSettings("QrzUrl"), "https://xmldata.qrz.com/xml/")
    Private strBaseUrl As String = If(System.Configuration.ConfigurationManager.AppSettings("QrzUrl"), "https://xmldata.qrz.com/xml/")
    ''' <summary>
    ''' Inserted between the base URL and "/?" in every request, giving for example
    ''' ".../xml/1.31/?s=...".
    ''' </summary>
    Private strVersion As String = "1.31"
    ''' <summary>
    ''' Bound to the "ns" prefix for every XPath query; reply elements in any other namespace match
    ''' nothing and read as missing.
    ''' </summary>
    Private strnamespace As String = "http://xmldata.qrz.com"
    Private strErrorString As String = ""
    ''' <summary>
    ''' An empty key means no session, and Lookup then logs in first; Lookup can also set it to
    ''' Nothing for a moment when a reply carries no key.
    ''' </summary>
    Private strSessionKey As String = ""
    Private strResultCallSign As String = ""
    Private strResultName As String = ""
    Private strResultFName As String = ""
    ''' <summary>
    ''' strResultCity is filled from the addr1 element and returned by GetAddress1, while
    ''' strResultAddress holds addr2 and is returned by GetAddress2.
    ''' </summary>
    Private strResultCity As String = ""
    Private strResultAddress As String = ""
    Private strResultCountry As String = ""
    Private strResultState As String = ""
    Private strResultCounty As String = ""
    Private strResultGrid As String = ""
    Private strResultCQZone As String = ""
    Private strResultITUZone As String = ""

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Logs in at once only when both values are non-empty; the Boolean from Login is dropped, so
    ''' callers see the outcome through GetSessionKey or GetErrorMessage.
    ''' </summary>
    Public Sub New(ByVal UserID As String, ByVal Password As String)
        If UserID <> "" AndAlso Password <> "" Then
            strLoginCallsign = UserID
            strPassword = Password
            Login()
        End If
    End Sub

    ''' <summary>
    ''' Takes effect at the next Login; a session key already held is kept and still used by Lookup.
    ''' </summary>
    Public Sub SetUsername(ByVal UserName As String)
        strLoginCallsign = UserName
    End Sub

    Public Sub SetPassword(ByVal Password As String)
        strPassword = Password
    End Sub

    ''' <summary>
    ''' Holds the service's Error text or a local message from the last Login or Lookup; a
    ''' successful Login clears it to empty.
    ''' </summary>
    Public Function GetErrorMessage() As String
        Return strErrorString
    End Function

    Public Function GetSessionKey() As String
        Return strSessionKey
    End Function

    Public Function IsSubscriber() As Boolean
        Return bolIsSubscriber
    End Function

    Public Function GetCallsign() As String
        Return strResultCallSign
    End Function

    Public Function GetName() As String
        Return strResultName
    End Function

    Public Function GetFirstName() As String
        Return strResultFName
    End Function

    Public Function GetAddress1() As String
        Return strResultCity
    End Function

    Public Function GetAddress2() As String
        Return strResultAddress
    End Function

    Public Function GetCountry() As String
        Return strResultCountry
    End Function

    Public Function GetState() As String
        Return strResultState
    End Function

    Public Function GetCounty() As String
        Return strResultCounty
    End Function

    Public Function GetGrid() As String
        Return strResultGrid
    End Function

    Public Function GetCqZone() As String
        Return strResultCQZone
    End Function

    Public Function GetItuZone() As String
        Return strResultITUZone
    End Function

    ''' <summary>
    ''' Requests a new session; returns True only when the reply has no Error element and carries
    ''' both a Key and a SubExp element, and on that path clears strErrorString and stores the key
    ''' and subscriber flag.
    ''' </summary>
    Public Function Login() As Boolean
        Dim webReq As Net.WebRequest = Nothing
        Dim webResp As Net.WebResponse = Nothing
        Dim objData As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        ' With no resolver, loading the reply does not fetch any external DTD or entity it
        ' references.
        objData.XmlResolver = Nothing

        ' Use the URL for the Session Request and Validate the URL
        webReq = Net.WebRequest.Create(strUrl &
           strVersion & "/?username=" & strLoginCallsign & ";password=" & Uri.EscapeDataString(strPassword))
        ' Read the Response
        Try
            ' A failed HTTP request returns False at once, leaving strErrorString and
            ' strSessionKey as they were before the call.
            webResp = webReq.GetResponse()
        Catch
            Return False 'couldn't get a response from the Internet site
        End Try

        objData.Load(webResp.GetResponseStream())
        webResp.Close()
        Dim nsmgr As New Xml.XmlNamespaceManager(objData.NameTable)
        nsmgr.AddNamespace("ns", strnamespace)
        ' If the reply has no Session element, nodes is Nothing and each Try below falls into its
        ' Catch branch.
        Dim nodes As System.Xml.XmlNode = objData.DocumentElement.SelectSingleNode("/ns:QRZDatabase/ns:Session", nsmgr)

        Try
            ' A missing Error element makes SelectSingleNode return Nothing, so InnerText throws
            ' and the Catch records "no error" as Nothing; any Error text instead skips the key
            ' read and ends in Return False.
            strErrorString = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Session/ns:Error", nsmgr).InnerText
        Catch
            strErrorString = Nothing
        End Try

        ' Save the Session Key and Validate the Key
        If strErrorString Is Nothing Then
            strErrorString = ""
            Try
                strSessionKey = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Session/ns:Key", nsmgr).InnerText
            Catch
                strSessionKey = ""
                strErrorString = "Unable to get a session key!"
                Return False
            End Try
            ' Get Subscription Information
            Try
                ' Any text other than exactly "non-subscriber", such as an expiry value, counts as
                ' a subscription.
                bolIsSubscriber = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Session/ns:SubExp", nsmgr).InnerText <> "non-subscriber"
            Catch
                bolIsSubscriber = False
                strErrorString = "Unable to get subscription information!"
                Return False
            End Try

            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Fetches one callsign and returns False on a failed login or when the reply has no Callsign
    ''' element, with strErrorString giving the reason; returns True when callsign data was read,
    ''' and also when an exception escapes the steps below, in which case only the callsign is set,
    ''' to the input.
    ''' </summary>
    Public Function Lookup(ByVal sCallsign As String) As Boolean
        ' All results are cleared first so fields from an earlier callsign never survive a lookup
        ' that fills fewer of them.
        strResultCallSign = ""
        strResultName = ""
        strResultFName = ""
        strResultCity = ""
        strResultAddress = ""
        strResultCountry = ""
        strResultState = ""
        strResultCounty = ""
        strResultGrid = ""
        strResultCQZone = ""
        strResultITUZone = ""

        Try
            'Try Logging in again if we don't have a sessionkey
            If strSessionKey = "" Then
                ' A failed login returns False with every result already blank and strErrorString
                ' as Login left it.
                If Not Login() Then Return False

            End If

            Dim webReq As Net.WebRequest = Nothing
            Dim webResp As Net.WebResponse = Nothing
            Dim objData As System.Xml.XmlDocument = New System.Xml.XmlDocument()
            objData.XmlResolver = Nothing

            ' Look up the callsign with the current session key and pick up
            ' the session key returned with the answer
            webReq = Net.WebRequest.Create(strBaseUrl & strVersion & "/?s=" & strSessionKey & ";callsign=" & sCallsign)
            webResp = webReq.GetResponse()
            objData.Load(webResp.GetResponseStream())
            webResp.Close()
            Dim nsmgr As New Xml.XmlNamespaceManager(objData.NameTable)
            nsmgr.AddNamespace("ns", strnamespace)
            Dim nodes As System.Xml.XmlNode = objData.DocumentElement.SelectSingleNode("/ns:QRZDatabase/ns:Session", nsmgr)
            ' Every reply carries the key for the next request. A reply without one (an expired
            ' session) leaves Nothing, which the login below replaces.
            strSessionKey = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Session/ns:Key", nsmgr)?.InnerText

            ' If the session key is Null, Let's login and try to get a valid session key
            If strSessionKey Is Nothing Then
                ' Only one retry is made, and the key in the repeated reply is not read, so
                ' strSessionKey keeps the key this Login just obtained.
                If Not Login() Then Return False
                ' Now repeat the request with the new session key
                webReq = Net.WebRequest.Create(strBaseUrl & strVersion & "/?s=" & strSessionKey & ";callsign=" & sCallsign)
                webResp = webReq.GetResponse()
                objData.Load(webResp.GetResponseStream())
                webResp.Close()
                ' The namespace manager is rebuilt against the reloaded document before the
                ' Callsign query that follows.
                nsmgr = New Xml.XmlNamespaceManager(objData.NameTable)
                nsmgr.AddNamespace("ns", strnamespace)

            End If

            ' Read the callsign data from the XML returned by this last request
            nodes = objData.DocumentElement.SelectSingleNode("/ns:QRZDatabase/ns:Callsign", nsmgr)
            ' Each field is read in its own Try, so a missing element blanks only that field and
            ' the others are still read.
            If Not (nodes Is Nothing) Then
                ' Get Non-Subscriber Callsign Information
                Try
                    strResultCallSign = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Callsign/ns:call", nsmgr).InnerText
                Catch
                    strResultCallSign = ""
                End Try

                Try
                    strResultName = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Callsign/ns:name", nsmgr).InnerText
                Catch
                    strResultName = ""
                End Try
                Try
                    strResultFName = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Callsign/ns:fname", nsmgr).InnerText
                Catch
                    strResultFName = ""
                End Try

                ' Get Addressing Information
                Try
                    strResultAddress = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Callsign/ns:addr2", nsmgr).InnerText
                Catch
                    strResultAddress = ""
                End Try

                Try
                    strResultState = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Callsign/ns:state", nsmgr).InnerText
                Catch
                    strResultState = ""
                End Try

                Try
                    strResultCountry = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Callsign/ns:country", nsmgr).InnerText
                Catch
                    strResultCountry = ""
                End Try

                ' The flag comes from the last Login, so for a non-subscriber session these five
                ' fields stay empty.
                If bolIsSubscriber Then
                    ' Get Subscriber Callsign Information
                    ' Get Addressing Information
                    Try
                        strResultCity = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Callsign/ns:addr1", nsmgr).InnerText
                    Catch
                        strResultCity = ""
                    End Try
                    Try
                        strResultCounty = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Callsign/ns:county", nsmgr).InnerText
                    Catch
                        strResultCounty = ""
                    End Try
                    Try
                        strResultGrid = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Callsign/ns:grid", nsmgr).InnerText
                    Catch
                        strResultGrid = ""
                    End Try

                    ' Get Additional Information
                    Try
                        strResultCQZone = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Callsign/ns:cqzone", nsmgr).InnerText
                    Catch
                        strResultCQZone = ""
                    End Try
                    Try
                        strResultITUZone = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Callsign/ns:ituzone", nsmgr).InnerText
                    Catch
                        strResultITUZone = ""
                    End Try
                End If

            Else
                ' Callsign Lookup has Failed
                nodes = objData.DocumentElement.SelectSingleNode("/ns:QRZDatabase/ns:Session", nsmgr)

                ' Capture any Session Errors (such as Callsign Not Found)
                Try
                    ' The service's own Error text is preferred; the generic message naming the
                    ' callsign is used only when the reply has none.
                    strErrorString = nodes.SelectSingleNode("/ns:QRZDatabase/ns:Session/ns:Error", nsmgr).InnerText
                    Return False
                Catch
                    strErrorString = "Cannot obtain callsign data for " & sCallsign & "!"
                    Return False
                End Try
            End If
        Catch
            ' Reached by any exception in the Try, such as a network failure or unreadable XML;
            ' the method then reports success with the requested callsign echoed back and every
            ' other field empty.
            strResultCallSign = sCallsign
            strResultName = ""
            strResultFName = ""
            strResultCity = ""
            strResultAddress = ""
            strResultCountry = ""
            strResultState = ""
            strResultCounty = ""
            strResultGrid = ""
            strResultCQZone = ""
            strResultITUZone = ""
        End Try
        ' Reached only after callsign data was read or after the Catch above has run.
        Return True
    End Function

End Class
