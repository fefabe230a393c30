Imports System.Net

''' <summary>
''' Helpers for the settings, callbook and audio tests: message boxes answered, controls found by
''' name, and web replies for the callbook client.
''' </summary>
Friend Module SettingsTestSupport

    ''' <summary>
    ''' Runs action, closing every message box it shows; returns their captions.
    ''' </summary>
    Function AnswerMessageBoxes(ByVal action As Action) As String
        Dim seen As String = ""
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                        seen &= box.Text & ";"
                                        box.Close()
                                    Next
                                End Sub
        closer.Start()
        action()
        closer.Stop()
        Return seen
    End Function

    ''' <summary>
    ''' The named control of a form (designer fields are private).
    ''' </summary>
    Function Ctl(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Sub ShowForm(ByVal f As Form)
        f.Show()
        Application.DoEvents()
    End Sub

End Module

''' <summary>
''' Answers web requests to the callbook address with the queued replies, in order, and keeps the
''' addresses asked for. An empty queue fails the request as an unreachable server would.
''' </summary>
Friend Class ReplyWebRequest
    Inherits WebRequest
    Implements IWebRequestCreate

    Public Shared ReadOnly Replies As New Queue(Of String)
    Public Shared ReadOnly Asked As New List(Of String)
    Private Shared registered As Boolean
    Private address As Uri

    Shared Sub Serve(ByVal prefix As String, ByVal ParamArray bodies() As String)
        If Not registered Then registered = WebRequest.RegisterPrefix(prefix, New ReplyWebRequest())
        Replies.Clear()
        Asked.Clear()
        For Each body As String In bodies
            Replies.Enqueue(body)
        Next
    End Sub

    Public Function Create(ByVal uri As Uri) As WebRequest Implements IWebRequestCreate.Create
        Return New ReplyWebRequest With {.address = uri}
    End Function

    Public Overrides Function GetResponse() As WebResponse
        Asked.Add(address.OriginalString)
        If Replies.Count = 0 Then Throw New WebException("unreachable")
        Return New ReplyWebResponse(Replies.Dequeue())
    End Function

    Private Class ReplyWebResponse
        Inherits WebResponse
        Private ReadOnly body As String
        Sub New(ByVal text As String)
            body = text
        End Sub
        Public Overrides Function GetResponseStream() As Stream
            Return New MemoryStream(Text.Encoding.UTF8.GetBytes(body))
        End Function
    End Class

End Class
