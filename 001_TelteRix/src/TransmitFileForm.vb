''' <summary>
''' Window that drives an outgoing file transfer through a FileTransferSession. BeginTransfer shows
''' the form, which raises Load to register the session callbacks, and then starts sending. Callers
''' pull outgoing bytes through SendNextByte and push received bytes through PushByte. The callbacks
''' update the labels and the progress bar. Load turns single-tone sending off, and both OK and
''' Cancel turn it back on.
''' </summary>
Public NotInheritable Class TransmitFileForm

    Private mainWindow As MainForm
    ''' <summary>
    ''' Counts the blocks reported sent during the current transfer. It is reset in BeginTransfer.
    ''' </summary>
    Private lBlockCount As Integer
    Public FileName As String = ""
    Public FileTitle As String = ""
    Public FileComment As String = ""
    Private txFile As New FileTransferSession()

    Public Sub New(ByVal poParent As MainForm)
        mainWindow = poParent
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        mainWindow.StopTransmit()
        Me.Tag = Nothing
        mainWindow.ActiveRadio.bSendSingleTone = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Sets the session flag and shuts the session down before the transmitter is stopped.
        txFile._resumeRequested = True
        txFile.Shutdown()
        mainWindow.StopTransmit()
        Me.Tag = Nothing
        mainWindow.ActiveRadio.bSendSingleTone = True
        Me.Close()
    End Sub

    Private Sub file_tx_state_changed(ByVal xState As Integer)
        ' Codes 20 to 25 follow a normal transfer in order. Only 25 enables OK. Codes 200 and 201
        ' report an abort.
        Select Case xState
            Case 20
                Me.lblTransmitStatus.Text = "initializing file transfer..."
            Case 21
                Me.lblTransmitStatus.Text = "sending file header"
            Case 22
                Me.lblTransmitStatus.Text = "sending file data"
                Me.lblTransmitFile.Text = "Transmitting file: " & txFile._filePath
            Case 23
                Me.lblTransmitStatus.Text = "waiting for reception confirmation..."
            Case 24
                Me.pgbTXFile.Value = 100
                Me.lblTransmitStatus.Text = "sending end of file information"
            Case 25
                Me.lblTransmitStatus.Text = "file transmission COMPLETED!"
                Me.btnOk.Enabled = True
                Me.btnCancel.Enabled = False
            Case 200
                Me.lblTransmitStatus.Text = "file transmission aborting..."
            Case 201
                Me.lblTransmitStatus.Text = "file transmission ABORTED!"
        End Select
    End Sub

    Public Sub BeginTransfer()
        ' clears form before going visible
        Me.lblAbortReason.Visible = False
        Me.Owner = mainWindow
        Me.lblAbortReason.Text = ""
        Me.lblAbortReason.Visible = True
        lBlockCount = 0
        Me.pgbTXFile.Value = 0

        With Me
            .Show()
            .Refresh()
            ' Tag holds "t" while the transfer window is open and is cleared on every close path.
            Tag = "t"
        End With

        ' Load has already run during Show, so the callbacks are registered before BeginSend can
        ' raise them.
        With txFile
            ._filePath = FileName
            .SetLocalName(FileTitle)
            .SetRemoteName(FileComment)
            .BeginSend()
        End With

    End Sub

    Public Function PushByte(ByVal bcar As Byte) As Boolean
        txFile.ProcessIncomingByte(bcar)
        Return True
    End Function

    ''' <summary>
    ''' Each byte is echoed through PushRttyCharacter and then keyed to the radio. Once the session
    ''' is idle, the transmitter is stopped instead. The result is always True.
    ''' </summary>
    Public Function SendNextByte() As Boolean
        Dim bCar As Byte = 0
        If Not txFile._transmitIdle Then
            bCar = txFile.ReadTransmitByte()
            mainWindow.PushRttyCharacter(bCar)
            mainWindow.ActiveRadio.SendChar(CShort(bCar))
        Else
            mainWindow.StopTransmit()
        End If
        Return True
    End Function

    Private Sub form_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
            Handles Me.FormClosed
        Me.Tag = Nothing
    End Sub

    Private Sub frmTransmitFile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txFile.AddTimeoutCallback(New FileTransferSession.TimeoutHandler(AddressOf tx_timeout))
        txFile.AddFailureCallback(New FileTransferSession.FailureHandler(AddressOf file_tx_aborted))
        txFile.AddStateCallback(New FileTransferSession.StateHandler(AddressOf file_tx_state_changed))
        txFile.AddBlockCallback(New FileTransferSession.BlockReadyHandler(AddressOf block_sent))

        ' Centers the form on the main window with integer division. Example: main window at X
        ' 100, width 800, form width 400 gives X = 100 + 400 - 200 = 300.
        Me.Location = New Point(mainWindow.Location.X + mainWindow.Size.Width \ 2 - Me.Size.Width \ 2, _
                                mainWindow.Location.Y + mainWindow.Size.Height \ 2 - Me.Size.Height \ 2)
        mainWindow.ActiveRadio.bSendSingleTone = False
    End Sub

    Private Sub tx_timeout()
        ' A session timeout keys the transmitter again.
        mainWindow.StartTransmit()
    End Sub

    Private Sub file_tx_aborted(ByVal reason As String)
        Me.btnOk.Enabled = True
        mainWindow.StopTransmit()
        Me.lblAbortReason.Text = "Abort reason: " & reason
        Me.lblAbortReason.Visible = True
    End Sub

    Private Sub block_sent()
        lBlockCount += 1
        ' Integer percentage of blocks sent. Example: the 3rd of 8 blocks gives 300 \ 8 = 37. The
        ' cap keeps the value at or below 100 if more blocks are reported than expected.
        Dim ct As Integer = (lBlockCount * 100) \ txFile._blockCount
        If ct > 100 Then ct = 100
        Me.pgbTXFile.Value = ct
        Me.lblTransmitStatus.Text = "transmitting block " & lBlockCount.ToString & " of " & txFile._blockCount.ToString
    End Sub

End Class
