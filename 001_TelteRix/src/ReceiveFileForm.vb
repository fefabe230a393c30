''' <summary>
''' Runs a file-reception dialog over a radio link. StartReception points a FileTransferSession at
''' an output directory, port name and file-name template, then starts it. The parent form then
''' passes each received byte in through FeedByte and pulls outgoing bytes through SendNextByte.
''' Callbacks registered in frmRecieveFile_Load let the session report status codes, finished
''' blocks, errors and timeouts back to the labels, progress bar and parent transmitter. Tag holds
''' "r" while reception runs and is cleared when the dialog is closed, cancelled or confirmed.
''' </summary>
Public NotInheritable Class ReceiveFileForm
    Inherits System.Windows.Forms.Form
#Region "private variables"
    Public OutputPath As String = ""
    Public PortName As String = ""
    Public FileNameTemplate As String = ""
    ''' <summary>
    ''' A single session is created with the form and reused, and StartReception reconfigures it
    ''' before each reception.
    ''' </summary>
    Private myTransferFile As FileTransferSession = New FileTransferSession()

#End Region

    Public Sub New(ByVal parent As MainForm)
        ' This call is required by the Windows Form Designer.
        frmParent = parent

        InitializeComponent()

    End Sub

#Region "private variables"
    Private frmParent As MainForm
    ''' <summary>
    ''' Counts chunk-written callbacks since StartReception reset it, and is the numerator of the
    ''' progress ratio.
    ''' </summary>
    Private iBlockCount As Int32
#End Region
#Region "Receive File"
    Public Sub StartReception()
        Me.Owner = frmParent
        pgbRXFile.Value = 0
        iBlockCount = 0
        lblAbortReason.Text = ""
        lblAbortReason.Visible = True
        Show()
        Refresh()
        Tag = "r"
        ' The directory, local name and remote template are all set before BeginReceive, so the
        ' session starts with its final settings.
        myTransferFile._outputDirectory = OutputPath
        myTransferFile.SetLocalName(PortName)
        myTransferFile.SetRemoteName(FileNameTemplate)
        myTransferFile.BeginReceive()

    End Sub
    ''' <summary>
    ''' this function receives one character at a time from the MainForm class.
    ''' </summary>
    Public Function FeedByte(ByVal bChar As Byte) As Boolean
        myTransferFile.ProcessIncomingByte(bChar)
        Return True
    End Function
    ''' <summary>
    ''' Always returns True. When the session reports its transmit side idle, no filler byte is sent
    ''' and the parent's transmission is stopped instead.
    ''' </summary>
    Public Function SendNextByte() As Boolean
        Dim sendByte As Byte = 0
        If myTransferFile._transmitIdle = False Then
            sendByte = myTransferFile.ReadTransmitByte()
            ' Each outgoing byte is handed to the parent through PushRttyCharacter and also sent
            ' by the active radio.
            frmParent.PushRttyCharacter(sendByte)
            frmParent.ActiveRadio.SendChar(sendByte)
        Else
            frmParent.StopTransmit()
        End If
        Return True
    End Function

#End Region
#Region "handle form click events"
    Private Sub frmRecieveFile_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Tag = Nothing
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The transfer is marked finished before Shutdown. Transmission then stops, and
        ' single-tone sending, which the load handler turned off, is turned back on.
        myTransferFile._transferFinished = True
        myTransferFile.Shutdown()
        frmParent.StopTransmit()
        Tag = Nothing
        frmParent.ActiveRadio.bSendSingleTone = True
        Close()
    End Sub
    Private Sub btnOk_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs)
        frmParent.StopTransmit()
        Tag = Nothing
        frmParent.ActiveRadio.bSendSingleTone = True
        Close()

    End Sub
#End Region
#Region "handle file states"
    Private Sub frmRecieveFile_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        myTransferFile.AddTimeoutCallback(New FileTransferSession.TimeoutHandler(AddressOf BeginClose))
        myTransferFile.AddErrorCallback(New FileTransferSession.ErrorHandler(AddressOf Me.OnFileRXAborted))
        myTransferFile.AddStatusCallback(New FileTransferSession.StatusHandler(AddressOf OnFileReceiveStateChange))
        myTransferFile.AddChunkCallback(New FileTransferSession.ChunkWrittenHandler(AddressOf OnRXFileStatus))
        Dim Pt As Point
        Dim LeftXY As Point = frmParent.Location
        ' Centres the dialog on the parent. For example, a parent at X 100 with width 800 and a
        ' dialog width of 400 gives X = 100 + 400 - 200 = 300.
        Pt = New Point(LeftXY.X + frmParent.Size.Width \ 2 - Size.Width \ 2, frmParent.Location.Y + frmParent.Size.Height \ 2 - Size.Height \ 2)
        Me.Location = Pt
        frmParent.ActiveRadio.bSendSingleTone = False
    End Sub
#End Region
#Region "receive file end or abort function"
    Private Sub BeginClose()
        ' A session timeout restarts the parent's transmitter rather than closing the dialog.
        frmParent.StartTransmit()
    End Sub
    Private Sub OnFileRXAborted(ByVal strReason As String)
        btnOk.Enabled = True
        frmParent.StopTransmit()
        lblAbortReason.Text = "Abort reason: " & strReason
        lblAbortReason.Visible = True

    End Sub
#End Region
#Region "receive file status"
    ''' <summary>
    ''' Maps session state codes to status text, and unlisted codes leave the label unchanged. Code
    ''' 5 forces the bar to 100, codes 6, 8 and 101 enable OK, and code 8 also disables Cancel.
    ''' </summary>
    Private Sub OnFileReceiveStateChange(ByVal iState As Integer)
        Select Case iState
            Case 0
                lblReceiveStatus.Text = "waiting for initialization"
            Case 1
                lblReceiveStatus.Text = "waiting for file header"
            Case 2
                lblReceiveStatus.Text = "receiving data for " + myTransferFile._fileName
                lblReceivingFile.Text = "Receiving file: " + myTransferFile._fileName
            Case 3
                lblReceiveStatus.Text = "file closed; closing connection"
            Case 4
                lblReceiveStatus.Text = "receiving file data"
            Case 5
                pgbRXFile.Value = 100
                lblReceiveStatus.Text = "receiving file data completed"
            Case 6
                lblReceiveStatus.Text = "closing connection..."
                btnOk.Enabled = True
            Case 7
                lblReceiveStatus.Text = "connection closed"
            Case 8
                lblReceiveStatus.Text = "file transfer COMPLETED!"
                btnOk.Enabled = True
                btnCancel.Enabled = False
            Case 100
                lblReceiveStatus.Text = "file reception aborting..."
            Case 101
                If myTransferFile._fileName <> "" Then
                    lblReceiveStatus.Text = "reception of " & myTransferFile._fileName & " ABORTED!"
                Else
                    lblReceiveStatus.Text = "file reception ABORTED!"
                End If
                btnOk.Enabled = True
        End Select

    End Sub
    Private Sub OnRXFileStatus()
        iBlockCount += 1
        ' Treats _fileSize as the total block count and uses integer division. For example, 5
        ' blocks of 12 gives 500 \ 12 = 41. The clamp keeps the bar at 100 if more blocks arrive
        ' than expected.
        Dim iRatio As Int32 = (iBlockCount * 100) \ myTransferFile._fileSize
        If iRatio > 100 Then
            iRatio = 100
        End If
        pgbRXFile.Value = iRatio

        lblReceiveStatus.Text = "received block " & iBlockCount.ToString & " of " & myTransferFile._fileSize.ToString
    End Sub

#End Region

End Class
