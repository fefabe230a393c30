Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Logs into the callbook site with a hidden WebBrowser and scrapes station details from the
''' returned HTML. Login and Lookup only start navigation. Results arrive later in DocumentCompleted
''' and are announced through StatusUpdate and LookupComplete, after which the getters hold the
''' data. The WebBrowser control has to live on an STA thread with a message loop.
''' </summary>
Public NotInheritable Class CallbookLookup2
    Private Enum LoginState
        QRZ_LOOKUP = 0
        QRZ_NOT_FOUND = 1
        QRZ_LOGGING = 2
        QRZ_LOGGED = 3
        QRZ_IDLE = 4
        QRZ_ERROR = 5
    End Enum

    ''' <summary>
    ''' Starts at QRZ_LOOKUP (0). Until a login succeeds, every completed page takes the login
    ''' branch of DocumentCompleted, so a Lookup made before logging in reports a failed login
    ''' instead of data.
    ''' </summary>
    Private QRZState As LoginState
    'This variable keeps track of whether we are logged in
    Private LoggedIn As Boolean
    'This variable keeps track of whether a lookup is in progress
    Private LookupInProgress As Boolean

    Public Event LookupComplete As LookupCompletedHandler
    Public Event StatusUpdate As StatusMessageHandler

    'Create a regular expression object to check that callsign looks to be in the correct format
    Private validcall As Regex = New Regex("\b([a-zA-Z0-9][a-zA-Z0-9]?[0-9]?/)?[a-zA-Z0-9][a-zA-Z]?(?<!\d)[0-9]{1,5}[a-zA-Z]{1,5}(/[0-9])?(/m)?(/mm)?(/p)?(/am)?(/pm)?(/b)?(/r)?(/qrp)?(/M)?(/MM)?(/p)?(/AM)?(/PM)?(/QRP)?(/B)?(/R)?\b")

    'Create a regular expression object to test for a valid callsign
    Private callsignonly As Regex = New Regex("[a-zA-Z0-9][a-zA-Z]?(?<!\d)[0-9]{1,5}[a-zA-Z]{1,5}")

    'Class objects for the web browser control
    Private callbook_login As String = "http://www.qrz.com"
    ''' <summary>
    ''' Login replaces this with the login page address. DocumentCompleted compares each completed
    ''' URL with it to recognise the login reply.
    ''' </summary>
    Private callbook_loginaddress As String = "http://www.qrz.com"
    Private logged_in_user As String = ""
    Private logged_in_pass As String = ""
    ''' <summary>
    ''' Lookup pages are this prefix plus the callsign, and DocumentCompleted recognises them by the
    ''' same text.
    ''' </summary>
    Private callbook_dom As String = "http://www.qrz.com/db/"
    Private callbook_notfound As String = "http://www.qrz.com/lookup/_NOTFOUND_/"
    ''' <summary>
    ''' Input to Lookup, which cuts it down to the bare callsign. The page parser or a no-results
    ''' page may overwrite it afterwards.
    ''' </summary>
    Private callbook_call As String = ""
    Private callbook_name As String = ""
    Private callbook_fname As String = ""
    Private callbook_addr1 As String = ""
    Private callbook_addr2 As String = ""
    Private callbook_city_state_zip As String = ""
    Private callbook_state As String = ""
    Private callbook_county As String = ""
    Private callbook_grid_square As String = ""
    Private callbook_cq_zone As String = ""
    Private callbook_itu_zone As String = ""

    'Web browser object used to log in and perform lookups.  Its DocumentCompleted event processes each page once it has loaded.
    Private callbook As New WebBrowser
    Public Sub New()
        AddHandler callbook.DocumentCompleted, AddressOf callbook_DocumentCompleted
    End Sub

    'Whenever the web browser object completes its operations this method performs secondary actions
    Private Sub callbook_DocumentCompleted(ByVal sender As Object, ByVal e As WebBrowserDocumentCompletedEventArgs)
        ' Exceptions from either parser, such as an expected marker missing from the page, land in
        ' the catch below, which clears the login and ends any pending lookup.
        Try
            'Check if we are trying to log in still and have not yet completed
            If QRZState <> LoginState.QRZ_LOGGED Then
                'Check if we are attempting to log in to QRZ.com, if so then when complete
                If e.Url = New Uri(callbook_loginaddress) Then
                    'If we are currently attempting to log into QRZ.com then check if we have established a connection and we are logged in
                    Dim all As String = callbook.DocumentText
                    'Check if the keyword "Login Success!" is the web page returned after attempting to log in, and if so deem this a successful log in or change logged in status to true
                    If all.Contains("Login Success!") Then
                        ' Success is judged only by this text. A login page without it leaves the
                        ' state at QRZ_LOGGING and raises no status.
                        QRZState = LoginState.QRZ_LOGGED
                        LoggedIn = True
                        RaiseEvent StatusUpdate("Logged into QRZ.com!")
                    End If
                Else
                    'callbook_loginaddress cannot be resolved meaning the web site did not respond.  A bad web address or an internet failure could cause this.
                    QRZState = LoginState.QRZ_IDLE
                    LoggedIn = False
                    RaiseEvent StatusUpdate("QRZ.com login failed!")
                End If
            ElseIf (e.Url.ToString.Contains(callbook_dom + callbook_call)) Then
                'If not attempting to log in, then we are attempting a lookup.
                'A successful lookup returns our lookup address followed by the callsign being looked up
                Dim all As String = callbook.DocumentText
                'Check if our lookup request returned "produced no results", if so, populate failure string to user
                If Not all.Contains("produced no results") Then
                    'Since our call was found make another check to determine which callbook parse method we should use.
                    If all.IndexOf("{display:block;}") = -1 Then
                        ' Pages without the generated-CSS marker use the "begin calldata" layout;
                        ' pages with it use the CSS-class layout. Afterwards the browser loads
                        ' about:blank, whose completion matches none of the branches once logged
                        ' in.
                        callbook_LoggedIn(all)
                    Else
                        callbook_NotLoggedIn(all)
                    End If
                    'Since we have parsed and retrieved our callbook data, we can now navigate to "about:blank" to clear the web browsers internal cache
                    callbook.Navigate(("about:blank"))
                Else
                    ' On a no-results page the callsign becomes "Unknown" and LookupComplete still
                    ' fires with an empty message, so listeners cannot tell this apart from a
                    ' found station by the message alone.
                    callbook_call = "Unknown"
                    callbook_name = "Uknown"
                End If
                'Change lookup status to deem it completed
                LookupInProgress = False
                'Send a request to tell the form processing the data to update the display
                RaiseEvent LookupComplete("")
            Else
                'Lookup failed and resulted in a predefined lookup address which is used in QRZ.com's web page coding to indicate no data was found.
                'Check if we are at the callbook_notfound address plus the callsign.
                If e.Url = New Uri(callbook_notfound + callbook_call) Then
                    'Set result to no results and update status
                    callbook_fname = "Callsign not found!"
                    ' Unlike the no-results branch, callbook_call is kept here, and the not-found
                    ' text goes into the first-name field as well as the event message.
                    LookupInProgress = False
                    'Send a request to tell the form processing the data to update the display and enable buttons
                    RaiseEvent LookupComplete("Callsign not found!")
                End If
            End If
        Catch
            'Render the problem apparent to the user instead of silently ignoring it
            MessageBox.Show("Error processing callbook data! There may be a problem with the provider. If this error persists, then please turn off callsign lookups.", "Error processing data!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            'Indicate that we are no longer logged in
            LoggedIn = False
            If LookupInProgress Then
                LookupInProgress = False
                RaiseEvent LookupComplete("Error processing callbook data!")
            End If
        End Try
    End Sub

    'This method allows us to access private variables
    Public Function IsLoggedIn() As Boolean
        Return LoggedIn
    End Function

    'These methods allows us to set and get private object variables
    Public Function GetUsername() As String
        Return logged_in_user
    End Function

    Public Sub SetUsername(ByVal Username As String)
        ' Read by the next Login call; setting it does not log in again.
        logged_in_user = Username
    End Sub

    Public Function GetPassword() As String
        Return logged_in_pass
    End Function

    Public Sub SetPassword(ByVal Password As String)
        logged_in_pass = Password
    End Sub

    'This method returns the currently stored callsign from most recent lookup
    Public Function GetCallsign() As String
        Return callbook_call
    End Function

    'This method sets the current callsign for lookup
    Public Sub SetCallsign(ByVal Callsign As String)
        ' Lookup may shorten this value and a parsed page may replace it, so GetCallsign can
        ' return something different afterwards.
        callbook_call = Callsign
    End Sub

    'These methods allows us to access (get) private object variables from the callbook data class
    Public Function GetFullName() As String
        Return callbook_name
    End Function

    Public Function GetFirstName() As String
        Return callbook_fname
    End Function

    Public Function GetAddressLine1() As String
        Return callbook_addr1
    End Function

    Public Function GetAddressLine2() As String
        Return callbook_addr2
    End Function

    Public Function GetAddressLine3() As String
        Return callbook_city_state_zip
    End Function

    Public Function GetUsState() As String
        Return callbook_state
    End Function

    Public Function GetUsCounty() As String
        Return callbook_county
    End Function

    Public Function GetGridSquare() As String
        Return callbook_grid_square
    End Function

    Public Function GetCqZone() As String
        Return callbook_cq_zone
    End Function

    Public Function GetItuZone() As String
        Return callbook_itu_zone
    End Function

    'This method determines whether a lookup is in progress
    Public Function IsLookupPending() As Boolean
        Return LookupInProgress
    End Function

    'This method performs a QRZ.com lookup on the current callsign
    Public Sub Lookup()
        'Clear the callbook strings before querying
        callbook_name = ""
        ' Clearing first means a failed or not-found lookup never reports fields left from the
        ' previous station.
        callbook_fname = ""
        callbook_addr1 = ""
        callbook_addr2 = ""
        callbook_city_state_zip = ""
        callbook_state = ""
        callbook_county = ""
        callbook_grid_square = ""
        callbook_cq_zone = ""
        callbook_itu_zone = ""

        'Obtain the primary callsign we are to perform our lookup with.
        If validcall.IsMatch(callbook_call) Then
            ' IsMatch needs the pattern only somewhere in the text. Non-matching text requests no
            ' page and raises no event; only the fields above are cleared.
            Dim s As GroupCollection = callsignonly.Match(callbook_call).Groups
            If s.Count > 0 Then
                ' Keeps the first bare callsign and drops prefixes and suffixes, so "K1ABC/P"
                ' becomes "K1ABC".
                callbook_call = s(0).ToString
                'The primary callsign is obtained as well
                'Create the URL and actually perform the HTTP query.
                'Add the suppresserrors call to buffer any spurious javascript errors (not our own).
                callbook.ScriptErrorsSuppressed = True
                ' Navigation is asynchronous. LookupInProgress is set after the call and cleared
                ' in DocumentCompleted.
                callbook.Navigate(callbook_dom + callbook_call)
                'Set the semaphore telling DocumentCompleted that this is not
                'just a login (simplistic logic, suitable in a callback)
                LookupInProgress = True
            End If
        End If
    End Sub

    'This method performs login operations for QRZ.com
    Public Sub Login()
        ' Any exception from clearing the session is ignored so the login still proceeds.
        Try
            BrowserSession.ClearSession()
        Catch ex As Exception
        End Try
        callbook_loginaddress = "https://www.qrz.com/login/"
        callbook.ScriptErrorsSuppressed = True
        'Create the login URL and send the POST
        Dim loginstring As String = "&s=&loguri=" + callbook_login + "&flush=1&username=" + Uri.EscapeDataString(If(logged_in_user, "")) + "&password=" + Uri.EscapeDataString(If(logged_in_pass, ""))
        ' Username and password are escaped, and Nothing becomes an empty string. Supplying post
        ' data makes Navigate send a POST with these UTF-8 bytes as the form body.
        Dim switchsequence As Byte() = Encoding.UTF8.GetBytes(loginstring)
        callbook.Navigate(callbook_loginaddress, "", switchsequence, "Content-Type: application/x-www-form-urlencoded")

        'Set the logging status
        QRZState = LoginState.QRZ_LOGGING
        ' DocumentCompleted is raised later from the message loop, so setting the state after
        ' Navigate still happens before the reply is checked.
        RaiseEvent StatusUpdate("Logging into QRZ.com...")
    End Sub

    'Secondary supporting methods, do not call anything else below this point
    'This method processes the callbook page layout that uses a generated CSS class for the name and address lines.
    ' Once parsed the information is retrieved and stored into class variables to be used elsewhere
    Private Sub callbook_NotLoggedIn(ByVal all As String)
        ' Indexes taken without a length check, such as curstr(1) and dodostr(4), throw when the
        ' page lacks the marker, and DocumentCompleted catches that.
        Dim curstr As String() = sort_sub_strings(all, "<td valign=""top"" id=""jq"">")
        Dim workstr As String = curstr(1)
        curstr = sort_sub_strings(workstr, "<p style=""margin-top:1.5em;font-size:0.9em;color:#900"">")
        If curstr.Length > 1 Then
            ' The paragraph class is generated per page and is found as the last "#calldata ."
            ' selector before " {display:block;}". Example: "#calldata .x7 {display:block;}" gives
            ' "x7".
            Dim namestr As String() = sort_sub_strings(all, " {display:block;}")
            Dim namesel As String() = sort_sub_strings(namestr(0), "#calldata .")
            Dim namedo As String = namesel(namesel.Length - 1)
            Dim datastr As String = curstr(0)
            ' Paragraphs with that class hold, in order, the name, two address lines and the city
            ' line, at indices 1 to 4.
            Dim dodostr As String() = sort_sub_strings(datastr, "<p class=""" + namedo + """>")
            If dodostr.Length > 1 Then
                datastr = dodostr(1)
                Dim sdo As String() = sort_sub_strings(datastr, "</p>")
                callbook_name = sdo(0)
                ' First name is the text before the first space; a one-word name is kept whole.
                callbook_fname = callbook_name.Split(New [Char]() {" "c})(0)
                datastr = dodostr(2)
                Dim sdo1 As String() = sort_sub_strings(datastr, "</p>")
                callbook_addr1 = sdo1(0)
                datastr = dodostr(3)
                Dim sdo2 As String() = sort_sub_strings(datastr, "</p>")
                callbook_addr2 = sdo2(0)
                datastr = dodostr(4)
                Dim sdo3 As String() = sort_sub_strings(datastr, "</p>")
                callbook_city_state_zip = sdo3(0)
            End If
            ' Data rows come from the first table after the first form in that cell.
            Dim tabstr As String() = sort_sub_strings(workstr, "</form>")
            workstr = tabstr(1)
            tabstr = sort_sub_strings(workstr, "</table>")
            Dim tmp0 As String() = sort_sub_strings(tabstr(0), "<tr><td class=""dh"">Grid Square</td><td class=""di"">")
            If tmp0.Length > 1 Then
                Dim tmp1 As String() = sort_sub_strings(tmp0(1), "</td></tr>")
                callbook_grid_square = tmp1(0)
            End If
            tmp0 = sort_sub_strings(tabstr(0), "<tr><td class=""dh"">US State</td><td class=""di"">")
            If tmp0.Length > 1 Then
                Dim tmp1 As String() = sort_sub_strings(tmp0(1), "</td></tr>")
                callbook_state = tmp1(0)
            End If
            tmp0 = sort_sub_strings(tabstr(0), "<tr><td class=""dh"">ITU Zone</td><td class=""di"">")
            If tmp0.Length > 1 Then
                Dim tmp1 As String() = sort_sub_strings(tmp0(1), "</td></tr>")
                callbook_itu_zone = tmp1(0)
            End If
            tmp0 = sort_sub_strings(tabstr(0), "<tr><td class=""dh"">CQ Zone</td><td class=""di"">")
            If tmp0.Length > 1 Then
                Dim tmp1 As String() = sort_sub_strings(tmp0(1), "</td></tr>")
                callbook_cq_zone = tmp1(0)
            End If
            tmp0 = sort_sub_strings(tabstr(0), "<tr><td class=""dh"">US County</td><td class=""di"">")
            If tmp0.Length > 1 Then
                Dim tmp1 As String() = sort_sub_strings(tmp0(1), "</td></tr>")
                callbook_county = tmp1(0)
            End If
        End If
    End Sub

    'This method processes the callbook page layout that marks the data with a "begin calldata" comment.
    ' Once parsed the information is retrieved and stored into class variables to be used elsewhere
    Private Sub callbook_LoggedIn(ByVal workstring As String)
        'Strip the beginning of the string using a previously defined set of tokens.  Most of the processing 
        'of the string is done in-place.
        Dim cws As String = workstring  'Create a copy.  cws = current working string.
        '  If the copy has the "beginning of the calldata" tag, then we can do our processing.
        If cws.IndexOf("<!-- begin calldata -->") <> -1 Then
            ' The split runs on the whole page. handle(0) is everything before the callsign span,
            ' and handle(1) is the text up to the next such span or the end.
            Dim handle As String() = sort_sub_strings(workstring, "<span class=""csgnl none"">, ")   'Tokenize the string
            Dim firstname As String = handle(0)         '  name (first and last names) from left half
            cws = handle(1)                             '  remainder of string assigned to "current"
            handle = sort_sub_strings(cws, "</span><br />")  'Further tokenize
            callbook_call = handle(0)                   '  Callsign
            cws = handle(1)                             '  Remainder assigned to copy.
            '  Get the name without preceding tokens
            handle = sort_sub_strings(firstname, "<p class=""m0"">")
            ' The name is the text after the first m0 paragraph tag, up to the next one or the
            ' callsign span.
            callbook_name = handle(1)
            callbook_fname = callbook_name.Split(New [Char]() {" "c})(0)
            '  Get the address lines
            handle = sort_sub_strings(cws, "<br/>")
            callbook_addr1 = handle(0)
            callbook_addr2 = handle(1)
            cws = handle(2)
            handle = sort_sub_strings(cws, "</p>")
            callbook_city_state_zip = handle(0)
            ' Each optional row is checked by its label first, so a missing row yields "" rather
            ' than an index error.
            If workstring.IndexOf("US State</td>") = -1 Then
                callbook_state = ""
            Else
                handle = sort_sub_strings(workstring, "US State</td><td class=""di"">")
                cws = handle(1)
                handle = sort_sub_strings(cws, "</td></tr>")
                callbook_state = handle(0)
            End If

            If workstring.IndexOf("Grid Square</td>") = -1 Then
                callbook_grid_square = ""
            Else
                handle = sort_sub_strings(workstring, "Grid Square</td><td class=""di"">")
                cws = handle(1)
                handle = sort_sub_strings(cws, "</td></tr>")
                callbook_grid_square = handle(0)
            End If

            If workstring.IndexOf("US County</td>") = -1 Then
                callbook_county = ""
            Else
                handle = sort_sub_strings(workstring, "US County</td><td class=""di"">")
                cws = handle(1)
                handle = sort_sub_strings(cws, "</td></tr>")
                callbook_county = handle(0)
            End If

            If workstring.IndexOf("ITU Zone</td>") = -1 Then
                callbook_itu_zone = ""
            Else
                handle = sort_sub_strings(workstring, "ITU Zone</td><td class=""di"">")
                cws = handle(1)
                handle = sort_sub_strings(cws, "</td></tr>")
                callbook_itu_zone = handle(0)
            End If

            If workstring.IndexOf("CQ Zone</td>") = -1 Then
                callbook_cq_zone = ""
            Else
                handle = sort_sub_strings(workstring, "CQ Zone</td><td class=""di"">")
                cws = handle(1)
                handle = sort_sub_strings(cws, "</td></tr>")
                callbook_cq_zone = handle(0)
            End If
        End If
    End Sub

    'This method splits data returned from QRZ.com at each occurrence of the delimiter
    Private Function sort_sub_strings(ByVal all As String, ByVal delimiter As String) As String()
        ' Splits at each non-overlapping occurrence and returns one more piece than there are
        ' occurrences: "a,b,,c" on "," gives {"a","b","","c"}. No occurrence returns the whole
        ' input as one element, and "" returns {""}. The delimiter must be non-empty, or the scan
        ' never advances.
        Dim origpos_index As Integer = 0
        Dim workpos_index As Integer = 0
        ' One slot per character is more than enough, since no two occurrences can start at the
        ' same index.
        Dim offsets(all.Length) As Integer
        While workpos_index < all.Length
            Dim next_delimiter As Integer = all.IndexOf(delimiter, workpos_index)
            If next_delimiter <> -1 Then
                offsets(origpos_index) = next_delimiter
                origpos_index += 1
                ' The search resumes after the delimiter, so "aaa" split on "aa" gives {"","a"}.
                workpos_index = next_delimiter + delimiter.Length
            Else
                'Nothing to find; break from the loop.
                workpos_index = all.Length
            End If
        End While
        Dim strings(origpos_index) As String
        If origpos_index = 0 Then
            strings(0) = all
        Else
            ' Turns the count into the index of the last occurrence.
            origpos_index -= 1
            strings(0) = all.Substring(0, offsets(0))
            ' Now, strip up everything delimited by our delimiter string.
            Dim tmp_index As Integer = 0
            While tmp_index < origpos_index
                strings(tmp_index + 1) = all.Substring(offsets(tmp_index) + delimiter.Length, offsets(tmp_index + 1) - offsets(tmp_index) - delimiter.Length)
                tmp_index = tmp_index + 1
            End While
            strings(origpos_index + 1) = all.Substring(offsets(origpos_index) + delimiter.Length)
        End If
        Return strings
    End Function

    Public Delegate Sub StatusMessageHandler(ByVal Message As String)
    Public Delegate Sub LookupCompletedHandler(ByVal Message As String)
End Class
