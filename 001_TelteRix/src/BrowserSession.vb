Imports System.Runtime.InteropServices

''' <summary>
''' The web session that the WebBrowser control shares with the system's internet settings.
''' </summary>
Public NotInheritable Class BrowserSession

    Private Const INTERNET_OPTION_END_BROWSER_SESSION As Integer = 42

    <DllImport("wininet.dll", SetLastError:=True)> _
    Private Shared Function InternetSetOption(ByVal hInternet As IntPtr, ByVal dwOption As Integer, ByVal lpBuffer As IntPtr, ByVal dwBufferLength As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Ends the browser session, so its session cookies are dropped and the next login starts
    ''' afresh. Where wininet is missing the call throws DllNotFoundException.
    ''' </summary>
    Public Shared Sub ClearSession()
        InternetSetOption(IntPtr.Zero, INTERNET_OPTION_END_BROWSER_SESSION, IntPtr.Zero, 0)
    End Sub

End Class
