' Exports every logbook row to an ADIF file when the form is shown. It asks for a target path,
' reads the field keyword list from a text file beside the executable, and writes a header ending
' in <EOH>. It then writes one record per row ending in <EOR>. Each non-blank field becomes a
' "<NAME:length>value " tag, with county and mode rewritten on the way. GetInstance hands out one
' shared form, and the closed handler clears it so the next request builds a fresh one.
Imports System.IO

Public NotInheritable Class AdifExportForm
    ''' <summary>
    ''' Shared slot for the one live form; set by the constructor or GetInstance, reset to Nothing
    ''' by the closed handler.
    ''' </summary>
    Private Shared CurrentInstance As AdifExportForm = Nothing


    ' Maintain single reference
    Sub New()
        InitializeComponent()
        ' Only the first form built records itself; a later form created directly with New leaves
        ' the stored instance unchanged.
        If (CurrentInstance Is Nothing) Then
            CurrentInstance = Me
        End If

    End Sub

    Public Shared Function GetInstance() As AdifExportForm
        If (CurrentInstance Is Nothing) Then
            'instantiate 
            CurrentInstance = New AdifExportForm()
            ' The handler is attached only to forms made here, so closing that form clears the
            ' slot and the next call creates a new form instead of returning a closed one.
            AddHandler CurrentInstance.FormClosed, AddressOf frmADIFHexExportClosed
        End If
        ' always return the instance.
        GetInstance = CurrentInstance
    End Function
    Private Shared Sub frmADIFHexExportClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        ' Resets the instance to nothing when the export box is closed.
        CurrentInstance = Nothing
    End Sub
    Private Sub AdifExportForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub AdifExportForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        _exportProgress.Value = 0
        _statusLabel.Text = ""
        Dim myOperator As New OperatorInfo
        _saveDialog.DefaultExt = ".ADI"
        _saveDialog.Filter = "ADIF Files|*.adi"
        _saveDialog.InitialDirectory = ".\"
        ' Slashes in the callsign become underscores because "/" cannot appear in a file name,
        ' e.g. "K9ZZ/P" suggests "K9ZZ_P.adi".
        _saveDialog.FileName = myOperator.GetCallsign().Replace("/"c, "_"c) & ".adi"
        _saveDialog.CheckFileExists = False
        Dim filePicked As DialogResult = _saveDialog.ShowDialog
        If filePicked = Windows.Forms.DialogResult.OK Then

            ' Each line of this file is one field name; its order sets the tag order inside every
            ' record, and each name is also used as the column name read from the row.
            Dim sr As New StreamReader(AppDataDirectory() & "\ADIF2keywords.txt")
            Dim myKeywords(150) As String
            Dim mycount As Integer = 0
            While sr.Peek <> -1
                myKeywords(mycount) = sr.ReadLine()
                mycount += 1
            End While
            sr.Close()
            Dim numberofKeywords As Integer = mycount
            Dim myFilePath As String = _saveDialog.FileName
            Dim logfile As New StreamWriter(myFilePath)
            Try
            Dim verstring As String = ""
            ' A network-deployed install reports its deployment version; otherwise the assembly
            ' version is used.
            If New Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase().IsNetworkDeployed Then
                verstring = "Version " & System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString
            Else
                verstring = "Version " & Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
            End If
            ' Text before <EOH> is free header text in ADIF, so the program name and version go
            ' there.
            logfile.Write("Log export from TelteRix " & verstring & " by CALRALIN" & vbCrLf & "<EOH>" & vbCrLf)
            Dim exportdata As New TelteRix.calritraDataSet.LogbookExportDataTable
            LogbookTableAdapter.FillLogbook(exportdata)
            ' Close stays disabled while rows are written and is re-enabled only after the final
            ' status is set.
            _closeButton.Enabled = False
            Dim rowsToWrite As Integer = exportdata.Rows.Count
            Dim percentComplete As Integer = 0
            Dim exportcount As Integer = 0
            For Each lbe As TelteRix.calritraDataSet.LogbookExportRow In exportdata
                For valuex As Integer = 0 To numberofKeywords - 1
                    ' Export fields properly if they are not blank
                    If myKeywords(valuex).ToLower <> "submode" Then 'Submode is written together with mode below
                        ' Blank fields produce no tag at all.
                        If (lbe.Item(myKeywords(valuex)).ToString.Length > 0) Then
                            If myKeywords(valuex).ToLower = "cnty" Then
                                'Output county in state,county format if A) the call begins with K, N, A or W; B) the state is a two letter code;
                                ' and C) county data exists but is NOT already in state,county format
                                Dim callarea As String
                                callarea = lbe.Item("CALL").ToString.Substring(0, 1)
                                Dim cntyre As New System.Text.RegularExpressions.Regex("[A-z][A-z],[A-z]+")
                                ' For example, CALL "K9ZZ", STATE "IL" and CNTY "Cook" give
                                ' "<CNTY:7>IL,Cook ". A county that already matches the
                                ' letters-comma-letters pattern is written unchanged.
                                If (callarea = "K" Or callarea = "N" Or callarea = "A" Or callarea = "W") And _
                                lbe.Item("STATE").ToString.Length = 2 And _
                                lbe.Item("CNTY").ToString.Length > 0 And _
                                cntyre.IsMatch(lbe.Item("CNTY").ToString) = False Then
                                    Dim cntystr As String = lbe.Item("STATE").ToString & "," & lbe.Item("CNTY").ToString
                                    logfile.Write("<" & myKeywords(valuex) & ":" & cntystr.Length.ToString & ">" & cntystr & " ")
                                Else
                                    logfile.Write("<" & myKeywords(valuex) & ":" & lbe.Item(myKeywords(valuex)).ToString.Length.ToString & ">" & lbe.Item(myKeywords(valuex)).ToString & " ")
                                End If
                            ElseIf myKeywords(valuex).ToLower = "mode" Then
                                ' All our submodes are inside "modes" so we have to separate modes properly and export them with mode/submode
                                Dim modeval As String = ""
                                Dim submodeval As String = ""
                                ' The mode column can hold a submode name, so MODE gets the family
                                ' and SUBMODE gets the full stored value. "PSK31" writes
                                ' "<MODE:3>PSK <SUBMODE:5>PSK31 ", while plain "PSK" writes only
                                ' the MODE tag.
                                If lbe.Item(myKeywords(valuex)).ToString.StartsWith("PSK") Then
                                    modeval = "PSK"
                                    If lbe.Item(myKeywords(valuex)).ToString.Length > 3 Then
                                        submodeval = lbe.Item(myKeywords(valuex)).ToString
                                    Else
                                        submodeval = ""
                                    End If
                                ElseIf lbe.Item(myKeywords(valuex)).ToString.StartsWith("QPS") Then
                                    'QPSK modes are exported as mode PSK with the full name as submode
                                    modeval = "PSK"
                                    submodeval = lbe.Item(myKeywords(valuex)).ToString
                                ElseIf lbe.Item(myKeywords(valuex)).ToString.StartsWith("MFS") Then
                                    'Special handling for MFSK
                                    modeval = "MFSK"
                                    ' "MFSK16" is longer than 4 characters and becomes a submode;
                                    ' a bare "MFSK" gets no SUBMODE tag.
                                    If lbe.Item(myKeywords(valuex)).ToString.Length > 4 Then
                                        submodeval = lbe.Item(myKeywords(valuex)).ToString
                                    Else
                                        submodeval = ""
                                    End If
                                ElseIf lbe.Item(myKeywords(valuex)).ToString.StartsWith("RTTY") Then
                                    'Eliminate unwanted equivalents for consistency
                                    modeval = "RTTY"
                                    ' Any value starting with RTTY is written as plain RTTY with
                                    ' no submode.
                                    submodeval = ""
                                Else
                                    modeval = lbe.Item(myKeywords(valuex)).ToString
                                    submodeval = ""
                                End If
                                logfile.Write("<" & myKeywords(valuex) & ":" & modeval.Length.ToString & ">" & modeval & " ")
                                ' The SUBMODE tag name is fixed in upper case, unlike MODE, which
                                ' uses the keyword as read from the file.
                                If submodeval <> "" Then logfile.Write("<SUBMODE:" & submodeval.Length.ToString & ">" & submodeval & " ")
                            Else ' Normal keywords are output here.
                                logfile.Write("<" & myKeywords(valuex) & ":" & lbe.Item(myKeywords(valuex)).ToString.Length.ToString & ">" & lbe.Item(myKeywords(valuex)).ToString & " ")
                            End If
                        End If
                    End If
                Next
                logfile.Write("<EOR>" & vbCrLf)
                exportcount += 1
                ' Ceiling moves the bar from the first row on: with 3 rows, row 1 gives
                ' ceil(33.33) = 34 and row 3 gives 100. This runs only inside the loop, so
                ' rowsToWrite is at least 1 here.
                percentComplete = CInt(Math.Ceiling(CDec(exportcount) / CDec(rowsToWrite) * 100D))
                _exportProgress.Value = percentComplete
                ' The whole export runs inside this handler on the UI thread, so explicit repaints
                ' are what let the bar and label update before the handler returns.
                _exportProgress.Refresh()
                _statusLabel.Refresh()
            Next
            ' Setting 100 here means an empty log also shows a full bar.
            _exportProgress.Value = 100
            _exportProgress.Refresh()

            If exportcount = 0 Then
                _statusLabel.Text = "Empty log, nothing to export!"
            ElseIf exportcount = 1 Then
                _statusLabel.Text = "One log entry exported!"
            Else
                _statusLabel.Text = exportcount.ToString & " log entries exported!"
            End If
            _closeButton.Enabled = True

            Finally
                ' The writer is closed and flushed even if reading a row throws partway through
                ' the export.
                logfile.Close()
            End Try


        Else
            ' Cancelling the save dialog writes nothing.
            _statusLabel.Text = "Nothing exported!"
        End If


    End Sub
    Private Function AppDataDirectory() As String
        ' The keyword file is found beside the running assembly, not in the current directory that
        ' InitialDirectory ".\" points to.
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function


End Class
