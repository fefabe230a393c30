Imports System.Net
Imports System.Threading
Imports System.IO
Imports System.Xml

Friend NotInheritable Class UpdateChecker
    ''' <summary>
    ''' Shared address of the XML version file, opened directly by XmlTextReader in the worker
    ''' thread.
    ''' </summary>
    Private Shared versionFileUrl As String = "http://www.updates.example/downloads/LatestVersion.xml"
    ''' <summary>
    ''' The worker thread reaches this form only through Invoke and BeginInvoke, so the form's
    ''' methods run on its own UI thread.
    ''' </summary>
    Private ReadOnly parent As MainForm
    Private updateThread As Thread
    ''' <summary>
    ''' Set by StopUpdateCheck to ask the worker to stop; the worker polls it through ShouldAbort.
    ''' </summary>
    Private ReadOnly threadStopEvent As ManualResetEvent
    ''' <summary>
    ''' Set by ShouldAbort when the worker notices a stop request; StopUpdateCheck waits on it.
    ''' </summary>
    Private ReadOnly threadFinishedEvent As ManualResetEvent
    Public Sub New(ByVal _parent As MainForm)
        Me.parent = _parent
        threadStopEvent = New ManualResetEvent(False)
        threadFinishedEvent = New ManualResetEvent(False)
    End Sub
    ''' <summary>
    ''' A second call while a check is still running does nothing. Otherwise a new worker reads the
    ''' version XML, asks the form through a blocking Invoke of CheckForUpdates, downloads the
    ''' installer only if the form returns True, reports percentages as it goes, and hands the
    ''' result to HandleInstallerDownload without waiting.
    ''' </summary>
    Public Sub StartUpdateCheck()
        If (updateThread Is Nothing = False) AndAlso (updateThread.IsAlive = True) Then
            Return
        End If
        updateThread = New Thread(New ThreadStart(Sub()
                                                      Dim rv As New UpdateInfo
                                                      ' Starts out failed, and becomes OK only after the
                                                      ' whole XML has been read. Any exception while
                                                      ' reading leaves these defaults, and the form is
                                                      ' still asked with them.
                                                      rv.modCheckFailed = True
                                                      rv.mstrFileURL = ""
                                                      rv.mstrWebURL = ""
                                                      ' read version  
                                                      Try
                                                          Using reader As New XmlTextReader(versionFileUrl)
                                                          reader.DtdProcessing = DtdProcessing.Ignore
                                                          reader.MoveToContent()
                                                          Dim elementName As String = ""
                                                          Dim ver As Version = Nothing
                                                          Dim str_web_page As String = ""
                                                          Dim file_setup As String = ""
                                                          ' Exiting here, or at any later abort check, ends
                                                          ' the thread without calling the form at all; the
                                                          ' Using block still disposes the reader.
                                                          If (Me.ShouldAbort()) Then
                                                              Exit Sub
                                                          End If
                                                          ' Fields are filled only when the root element is
                                                          ' named "TelteRix". With any other root the check
                                                          ' still counts as OK, but the version stays Nothing
                                                          ' and both URLs stay empty.
                                                          If (reader.NodeType = XmlNodeType.Element) AndAlso (reader.Name = "TelteRix") Then
                                                              While (reader.Read())
                                                                  If (reader.NodeType = XmlNodeType.Element) Then
                                                                      ' Remembers the most recent element name, so the
                                                                      ' next text node is assigned to it. For example,
                                                                      ' <version>1.2.3</version> builds Version("1.2.3");
                                                                      ' text that Version cannot parse throws and lands in
                                                                      ' the Catch. Text under "date" is matched but
                                                                      ' ignored.
                                                                      elementName = reader.Name
                                                                  Else
                                                                      If (reader.NodeType = XmlNodeType.Text) AndAlso (reader.HasValue) Then
                                                                          Select Case elementName
                                                                              Case "date"
                                                                              Case "version"
                                                                                  ver = New Version(reader.Value)
                                                                              Case "url"
                                                                                  str_web_page = reader.Value
                                                                              Case "installer"
                                                                                  file_setup = reader.Value
                                                                          End Select
                                                                      End If
                                                                  End If
                                                              End While
                                                          End If
                                                          reader.Close()
                                                          rv.modCheckFailed = False  ' OK 
                                                          rv.modVersion = ver
                                                          rv.mstrWebURL = str_web_page
                                                          rv.mstrFileURL = file_setup
                                                          End Using
                                                      Catch
                                                      End Try
                                                      If (Me.ShouldAbort()) Then
                                                          Exit Sub
                                                      End If
                                                      ' Invoke blocks this thread until CheckForUpdates
                                                      ' has run on the UI thread, then the result is
                                                      ' converted with CBool. A False result ends the
                                                      ' thread without downloading.
                                                      Dim bret As Boolean = CBool(parent.Invoke(New UpdateConfirmHandler(AddressOf parent.CheckForUpdates), rv))
                                                      If (bret = False) Then
                                                          Exit Sub
                                                      End If
                                                      ' download fail    
                                                      Dim tmp As New DownloadState
                                                      ' Stays failed unless the download loop finishes
                                                      ' without an exception.
                                                      tmp.modDownloadFailed = True
                                                      ' read file size and so on 
                                                      Dim str_dl As String = ""
                                                      Try
                                                          ' An empty or invalid installer URL makes Create or
                                                          ' GetResponse throw, which skips straight to the
                                                          ' Catch with the download still marked failed.
                                                          Dim request As WebRequest = WebRequest.Create(rv.mstrFileURL)
                                                          Using response As WebResponse = request.GetResponse()
                                                          Dim fname As String = ""
                                                          Dim length As Integer = 0
                                                          ' Each header is parsed inside its own Try, so a
                                                          ' malformed value skips only that header. A length
                                                          ' of 0 means the size is unknown.
                                                          For i As Integer = 0 To response.Headers.Count - 1
                                                              Try
                                                                  Dim val As String = response.Headers.[Get](i)
                                                                  Select Case response.Headers.GetKey(i).ToLower()
                                                                      Case "content-length"
                                                                          length = Convert.ToInt32(val)
                                                                      Case "content-disposition"
                                                                          ' to get file name 
                                                                          For Each part As String In val.Split(";"c)
                                                                              Dim index As Integer = part.Split("="c).Length
                                                                              If (index = 2) AndAlso (part.Split("="c)(0).Trim().ToLower() = "filename") Then
                                                                                  fname = Path.GetFileName(part.Split("="c)(1).Trim(New [Char]() {" "c, Chr(34)})) 'Chr(34)= "
                                                                              End If
                                                                          Next
                                                                  End Select
                                                              Catch
                                                              End Try
                                                          Next
                                                          If (Me.ShouldAbort()) Then
                                                              Exit Sub
                                                          End If
                                                          If (fname.Length = 0) Then
                                                              fname = "TelteRixSetup.exe"
                                                          End If
                                                          str_dl = Path.Combine(Path.GetTempPath(), fname)
                                                          ' FileStream with CreateNew throws if the path
                                                          ' exists, so an old file is deleted first. If
                                                          ' deletion fails, a random temp name is used
                                                          ' instead, with its dot replaced by an underscore
                                                          ' and ".exe" appended.
                                                          If (File.Exists(str_dl) = True) Then
                                                              Try
                                                                  File.Delete(str_dl)
                                                              Catch
                                                              End Try
                                                              If (File.Exists(str_dl)) Then
                                                                  Dim name As String = Path.GetRandomFileName()
                                                                  name = name.Replace("."c, "_"c)
                                                                  name += ".exe"
                                                                  str_dl = Path.Combine(Path.GetTempPath(), name)
                                                              End If
                                                          End If
                                                          ' download file 
                                                          Using resStream As Stream = response.GetResponseStream()
                                                          Dim total As Integer = 0
                                                          Dim buf As [Byte]() = New [Byte](8191) {}
                                                          Using fs As New FileStream(str_dl, FileMode.CreateNew)
                                                          ' With a known length, each read is capped so the
                                                          ' total never exceeds it; for example, a length of
                                                          ' 10,000 reads 8,192 bytes and then 1,808. With an
                                                          ' unknown length, the loop runs until Read returns
                                                          ' 0.
                                                          While (length = 0) OrElse (total < length)
                                                              Dim want As Integer = 8192
                                                              If (length <> 0) AndAlso (total + want > length) Then
                                                                  want = length - total
                                                              End If
                                                              Dim bytesRead As Integer = resStream.Read(buf, 0, want)
                                                              If (bytesRead <= 0) Then
                                                                  Exit While
                                                              End If
                                                              fs.Write(buf, 0, bytesRead)
                                                              ' Aborting here exits mid-file; the Using blocks
                                                              ' still close the file and response streams.
                                                              If (Me.ShouldAbort()) Then
                                                                  Exit Sub
                                                              End If
                                                              total += bytesRead
                                                              If (length <> 0) Then
                                                                  ' The multiplication is done as Long so total * 100
                                                                  ' cannot overflow Int32 on large files. For example,
                                                                  ' total 4,096 of 8,192 gives 50. The integer
                                                                  ' division yields whole percentages only.
                                                                  Dim percent As Double = CLng(total) * 100 \ length
                                                                  '  Call back function   
                                                                  parent.Invoke(New DownloadProgressHandler(AddressOf parent.SetDownloadProgress), New [Object]() {CInt(percent)})
                                                              End If
                                                          End While
                                                          fs.Close()
                                                          End Using
                                                          resStream.Close()
                                                          End Using
                                                          tmp.modDownloadFailed = False
                                                          tmp.modDownloadLocalFilePath = str_dl
                                                          End Using
                                                      Catch
                                                          ' download fail  
                                                          If (str_dl.Length) > 0 Then
                                                              Try
                                                                  File.Delete(str_dl)
                                                              Catch
                                                              End Try
                                                          End If
                                                      End Try

                                                      ' download end     

                                                      If (Me.ShouldAbort()) Then
                                                          Exit Sub
                                                      End If
                                                      ' BeginInvoke does not wait for the form. The result
                                                      ' is handed over whether the download succeeded or
                                                      ' failed, and the thread then ends.
                                                      parent.BeginInvoke(New DownloadCompleteHandler(AddressOf parent.HandleInstallerDownload), New [Object]() {tmp})

                                                  End Sub))

        ' start thread  
        threadStopEvent.Reset()
        threadFinishedEvent.Reset()
        updateThread.Start()
    End Sub

    ''' <summary>
    ''' Sets the stop flag, then waits in 100 ms slices until either the worker acknowledges through
    ''' the finished event or the thread ends. DoEvents keeps the UI thread processing messages, so
    ''' a worker blocked in Invoke can complete and reach its next abort check. Does nothing when no
    ''' worker is alive.
    ''' </summary>
    Public Sub StopUpdateCheck()
        If (updateThread Is Nothing = False) AndAlso (updateThread.IsAlive = True) Then
            ' set stop flag 
            threadStopEvent.[Set]()
            While updateThread.IsAlive = True
                Dim _waits(0) As ManualResetEvent
                _waits(0) = threadFinishedEvent
                If WaitHandle.WaitAll(_waits, 100, True) = True Then
                    Exit While
                End If
                System.Windows.Forms.Application.DoEvents()
            End While
        End If
    End Sub

    ''' <summary>
    ''' Polls the stop event without blocking. When a stop is requested, it signals the finished
    ''' event so that StopUpdateCheck's wait can end.
    ''' </summary>
    Private Function ShouldAbort() As Boolean
        If (threadStopEvent.WaitOne(0, True) = True) Then
            threadFinishedEvent.[Set]()
            Return True
        End If
        Return False
    End Function
End Class
