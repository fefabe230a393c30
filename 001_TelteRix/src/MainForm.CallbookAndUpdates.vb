Imports System.IO
Imports System.Threading
Imports System.Deployment.Application
Imports System.Reflection
Imports System.Globalization

Partial Public Class MainForm
    Inherits Form

    ' Declare variables needed in this partial class
    Private ReceiveForm As ReceiveFileForm


    Private Sub LoadCallbookData()
        ' Retrieve station's data from callbook
        Try
            ' The callbook record must already be loaded by Qrz.Lookup. Any exception from these
            ' getters jumps to the catch and shows a single message box, and fields filled before
            ' the failure keep their new values.
            OperatorNameBox.Text = Qrz.GetFirstName()

            Dim tmpCountry() As String
            Dim tmpName As String

            ' USA and Canada addresses are cut to "city, state". For example, "Springfield, IL
            ' 62701" splits on the comma into "Springfield" and " IL 62701". Splitting the second
            ' part on spaces gives "", "IL", "62701", so index 1 yields "Springfield, IL".
            If Qrz.GetCountry().ToLower = "usa" Or Qrz.GetCountry().ToLower = "canada" Then
                ' USA and Canada
                If Qrz.GetAddress2() <> "" Then
                    tmpCountry = Qrz.GetAddress2().Split(","c)
                    If tmpCountry.Length > 1 Then
                        DepthInput.Text = tmpCountry(0) & ", " & tmpCountry(1).Split(" "c)(1)
                    Else
                        DepthInput.Text = tmpCountry(0)
                    End If
                ElseIf Qrz.GetAddress1() <> "" Then
                    tmpCountry = Qrz.GetAddress1().Split(","c)
                    If tmpCountry.Length > 1 Then
                        DepthInput.Text = tmpCountry(0) & ", " & tmpCountry(1).Split(" "c)(1)
                    Else
                        DepthInput.Text = tmpCountry(0)
                    End If
                Else
                    ' With neither address line present, the country name is the fallback location
                    ' text.
                    DepthInput.Text = Qrz.GetCountry()
                End If
            Else ' Rest of the world
                If Qrz.GetAddress2() <> "" Then
                    DepthInput.Text = Qrz.GetAddress2()
                ElseIf Qrz.GetAddress1() <> "" Then
                    DepthInput.Text = Qrz.GetAddress1()
                Else
                    DepthInput.Text = Qrz.GetCountry()
                End If
            End If

            ' A state code that StateNames cannot resolve comes back as an empty string, and then
            ' the raw code from the callbook is shown instead.
            tmpName = StateNames.ResolveName(Qrz.GetState())

            If tmpName <> "" Then
                LookupNameBox.Text = tmpName
            Else
                LookupNameBox.Text = Qrz.GetState()
            End If

            ' The remaining fields are filled in this order: county, grid, CQ zone and ITU zone,
            ' into AddressBox, StateBox, GridSquareBox and DateInput. The status text is cleared
            ' only after all of them succeed.
            AddressBox.Text = Qrz.GetCounty()
            StateBox.Text = Qrz.GetGrid()
            GridSquareBox.Text = Qrz.GetCqZone()
            DateInput.Text = Qrz.GetItuZone()
            StatusLabel.Text = ""
        Catch
            MessageBox.Show("Unable to retrieve callbook data for this station", "Problem accessing callbook data!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub RefreshCallsign()
        ' The callsign is set aside and written back after ClearLogForm, so the lookup runs on the
        ' text that was entered before the form was cleared.
        Dim tmpCallsign As String = CallsignTextBox.Text

        ClearLogForm()


        CallsignTextBox.Text = tmpCallsign

        ' A callbook lookup happens only when auto lookup is checked, a callsign is present and
        ' Qrz holds a non-empty session key. LoadCallbookData then reads the result of that Lookup
        ' call.
        If AutoLookupMenuItem.Checked And CallsignTextBox.Text <> "" Then
            If Qrz.GetSessionKey() <> "" Then
                Qrz.Lookup(CallsignTextBox.Text)
                LoadCallbookData()
            End If
        End If
    End Sub


    Private Sub FocusMainMenu(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.MainMenu.Focus()
    End Sub

    Private Sub SendCallMessage(ByVal varCommand As String)
        Dim objOCM As New OperatorInfo
        Dim strRigFrequency As String
        Dim strRigMode As String
        Dim strRigVersion As String

        ' A report is sent only while the call decoder is paused and AutoFrequencyButton is
        ' checked. Frequency, mode and version are gathered before LoadLock is taken, so the lock
        ' covers only the reporter calls.
        If RxCallDecoder.IsPaused() And AutoFrequencyButton.Checked Then
            strRigFrequency = GetBandFrequency()
            strRigMode = GetModemMode()
            strRigVersion = GetAppVersion()
            LoadLock.WaitOne()
            ' Each record is a run of name, NUL, value, NUL pairs, and an extra NUL ends the
            ' record. The first string carries CALL, MODE and FREQ of the heard station. The
            ' second carries the own callsign, grid, program name and version.
            PskReporter.AddSeenCallsign("CALL" & vbNullChar & varCommand.ToUpper() & vbNullChar & "MODE" & _
                vbNullChar & strRigMode & vbNullChar & "FREQ" & vbNullChar & strRigFrequency & vbNullChar & _
                vbNullChar, "STATION_CALLSIGN" & vbNullChar & objOCM.GetCallsign().ToUpper() & vbNullChar & _
                "MY_GRIDSQUARE" & vbNullChar & objOCM.GetGrid() & vbNullChar & _
                "PROGRAMID" & vbNullChar & "TelteRix" & vbNullChar & "PROGRAMVERSION" & _
                vbNullChar & strRigVersion & vbNullChar & vbNullChar, 1)
            PskReporter.TickleReporter()
            LoadLock.Release()
        End If
    End Sub

    Private Function GetBandFrequency() As String
        Dim strFrequency As String = "0000"

        If Me.FrequencyTimer.Enabled = True AndAlso Me.FrequencyLabel.Text <> "0.000.000.000" Then
            Dim strEndFrequency As String = Me.FrequencyLabel.Text.Replace(".", "")
            strFrequency = strEndFrequency
            Return strFrequency
        End If
        ' Otherwise the selected band maps to a fixed dial frequency in Hz, matching the defaults
        ' BandConfigStore writes. A band not listed here leaves "0000".
        Select Case Me.BandComboBox.SelectedItem.ToString.ToLower
            Case "160m"
                strFrequency = "1807000"
            Case "80m"
                strFrequency = "3580000"
            Case "60m"
                strFrequency = "5000000"
            Case "40m"
                strFrequency = "7035000"
            Case "30m"
                strFrequency = "10140000"
            Case "20m"
                strFrequency = "14070000"
            Case "17m"
                strFrequency = "18100000"
            Case "15m"
                strFrequency = "21080000"
            Case "12m"
                strFrequency = "24000000"
            Case "10m"
                strFrequency = "28120000"
            Case "6m"
                strFrequency = "50290000"
            Case "2m"
                strFrequency = "144144000"
            Case "70cm"
                strFrequency = "432200000"
        End Select
        Return strFrequency
    End Function

    Private Function GetModemMode() As String
        Dim strRigOperatingMode As String = Me.ActiveRadio.strMode(0)

        ' The rig's mode name is mapped to the name used in the report. "bpsk" takes the exact
        ' variant from ModeComboBox, both MFSK sidebands give "MFSK16" and both RTTY sidebands
        ' give "RTTY". Any other mode passes through in its original casing.
        Select Case strRigOperatingMode.ToLower
            Case "bpsk"
                strRigOperatingMode = Me.ModeComboBox.SelectedItem.ToString
            Case "mfsk-l"
                strRigOperatingMode = "MFSK16"
            Case "mfsk-u"
                strRigOperatingMode = "MFSK16"
            Case "rtty-l"
                strRigOperatingMode = "RTTY"
            Case "rtty-u"
                strRigOperatingMode = "RTTY"
        End Select
        Return strRigOperatingMode
    End Function

    Private Function GetAppVersion() As String
        Dim ad As ApplicationDeployment

        ' A network-deployed (ClickOnce) install reports its deployment version. Otherwise the
        ' version of the running assembly is reported.
        If ApplicationDeployment.IsNetworkDeployed Then
            ad = ApplicationDeployment.CurrentDeployment

            Return ad.CurrentVersion.ToString
        Else

            Return Assembly.GetExecutingAssembly().GetName().Version.ToString
        End If
    End Function

    Private Sub SendFileDialog(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Three checks run in order: a callsign must be entered, it may be at most 8 characters,
        ' and the radio mode must contain bpsk, mfsk or qpsk. Any other mode shows the final
        ' error.
        If CallsignTextBox.Text = "" Then
            MessageBox.Show("Please enter callsign of the other station in the callsign-field first!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        ElseIf CallsignTextBox.Text.Length > 8 Then
            MessageBox.Show("The callsign of the other station should be 8 characters or less!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        ElseIf (ActiveRadio.strMode(0).ToLower.Contains("bpsk")) OrElse (ActiveRadio.strMode(0).ToLower.Contains("mfsk")) OrElse (ActiveRadio.strMode(0).ToLower.Contains("qpsk")) Then
            Dim ctlOCM As New OperatorInfo
            Dim dlgIsSending As Boolean = False
            If TransmitFileDialog IsNot Nothing Then
                dlgIsSending = TransmitFileDialog.Visible
            End If

            ' A new transfer starts only when no send dialog exists or the previous one is hidden,
            ' so a visible transfer is never replaced. dlgIsSending stays False when the dialog is
            ' Nothing, which keeps the Or safe.
            If TransmitFileDialog Is Nothing Or (Not dlgIsSending) Then
                If FileOpenDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    TransmitFileDialog = New TransmitFileForm(Me)
                    TransmitFileDialog.FileName = Me.FileOpenDialog.FileName
                    ' The own callsign goes into FileComment and the other station's callsign into
                    ' FileTitle, and both are set before BeginTransfer.
                    TransmitFileDialog.FileComment = ctlOCM.GetCallsign()
                    TransmitFileDialog.FileTitle = Me.CallsignTextBox.Text
                    TransmitFileDialog.BeginTransfer()
                End If
            End If
        Else
            MessageBox.Show("Files can only be transferred in PSK and MFSK modes!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub


    Private Sub ReceiveFileDialog(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If CallsignTextBox.Text = "" Then
            MessageBox.Show("Please enter callsign of the other station in the callsign-field first!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        ElseIf CallsignTextBox.Text.Length > 8 Then
            MessageBox.Show("The callsign of the other station should be 8 characters or less!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        ElseIf (ActiveRadio.strMode(0).ToLower.Contains("bpsk")) OrElse (ActiveRadio.strMode(0).ToLower.Contains("mfsk")) OrElse (ActiveRadio.strMode(0).ToLower.Contains("qpsk")) Then
            Dim ctlOCM As New OperatorInfo
            Dim dlgIsReceiving As Boolean = False
            If ReceiveForm IsNot Nothing Then
                dlgIsReceiving = ReceiveForm.Visible
            End If

            ' This follows the same rule as sending: an existing visible receive window blocks a
            ' second one. Cancelling the folder dialog leaves everything unchanged.
            If ReceiveForm Is Nothing Or (Not dlgIsReceiving) Then
                If FolderDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    ReceiveForm = New ReceiveFileForm(Me)
                    ReceiveForm.OutputPath = Me.FolderDialog.SelectedPath
                    ' The own callsign becomes the file name template and the other station's
                    ' callsign is passed as PortName before StartReception begins.
                    ReceiveForm.FileNameTemplate = ctlOCM.GetCallsign()
                    ReceiveForm.PortName = CallsignTextBox.Text
                    ReceiveForm.StartReception()
                End If
            End If
        Else
            MessageBox.Show("Files can only be transferred in PSK and MFSK modes!", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub ToggleWaterfall(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctlPrefs As New PreferencesStore

        ' The preference is saved as the opposite of the current check state, and then the check
        ' is flipped. The stored value therefore equals the new check state: unchecked becomes
        ' checked and True is saved.
        ctlPrefs.SetCheckForUpdates(Not HideToolbarItem.Checked)
        ctlPrefs.SavePreferences()
        HideToolbarItem.Checked = Not HideToolbarItem.Checked
    End Sub

    Private Sub CancelUpdateCheck(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' IsBusy is cleared before the check starts. CheckForUpdates shows its "No new version"
        ' message only while IsBusy is False.
        IsBusy = False
        Me.UpdateCheck.StartUpdateCheck()
    End Sub

    Public Function CheckForUpdates(ByVal sender As UpdateInfo) As Boolean
        ' A failed check, an empty file URL or a missing version counts as an error, and the
        ' method returns False.
        If ((sender.modCheckFailed = True) OrElse (sender.mstrFileURL.Length = 0) OrElse sender.modVersion Is Nothing) Then
            MessageBox.Show(Me, "Error while looking for the latest version", _
                                  "Check for Updates", _
                                  MessageBoxButtons.OK, _
                                  MessageBoxIcon.Error)
            Return False
        End If

        Dim v As Version = Assembly.GetExecutingAssembly().GetName().Version

        If (v.CompareTo(sender.modVersion) >= 0) Then
            If (IsBusy = False) Then
                MessageBox.Show(Me, "No new version detected", _
                                  "Check for Updates", _
                                  MessageBoxButtons.OK, _
                                  MessageBoxIcon.Information)
            End If
            Return False
        End If

        Dim msg As String = _
         String.Format("New version found!" & vbLf & vbLf & _
                       "Your version: {0}." & vbLf & _
                       "Latest version: {1}." & vbLf & vbLf & _
                       "Would you like to download and install the latest version?", _
                       v, sender.modVersion)

        Dim r As Boolean = (System.Windows.Forms.DialogResult.Yes = _
              MessageBox.Show(Me, msg, _
                              "Check for Updates", _
                              MessageBoxButtons.YesNo, _
                              MessageBoxIcon.Question))

        ' The download progress window is created only when the user answers Yes. The return value
        ' tells the caller whether to go on with the download.
        If (r = True) Then
            DownloadProgress = New DownloadProgressForm(Me)
            DownloadProgress.Show()
        End If

        Return r
    End Function

    Public Sub HandleInstallerDownload(ByVal sender As DownloadState)
        ' Close the downloading new version form
        If (DownloadProgress IsNot Nothing) Then
            DownloadProgress.Close()
            DownloadProgress = Nothing
        End If

        If (sender.modDownloadFailed = True) Then
            MessageBox.Show(Me, "Error while downloading the installer", _
                            "Check for Updates", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Return
        End If

        ' Prompt user to run installer
        Dim msg As String = _
            "The latest version has been downloaded." & vbLf & _
            "Do you want to install the latest version?"

        Dim r As Boolean = (System.Windows.Forms.DialogResult.Yes = _
             MessageBox.Show(Me, msg, _
                             "Check for Updates", _
                             MessageBoxButtons.YesNo, _
                             MessageBoxIcon.Question))

        ' On No, the downloaded installer is deleted and any failure to delete is ignored.
        If (r = False) Then
            Try
                File.Delete(sender.modDownloadLocalFilePath)
            Catch
                ' Suppress all exceptions
            End Try
            Return
        End If

        Try
            ' The main form closes only after the installer process starts. If starting fails, an
            ' error is shown and the downloaded file is deleted.
            Process.Start(sender.modDownloadLocalFilePath)
            Me.Close()
        Catch
            MessageBox.Show(Me, "Error while running the installer.", _
                            "Check for Updates", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Try
                File.Delete(sender.modDownloadLocalFilePath)
            Catch
                ' Suppress all exceptions
            End Try
        End Try
    End Sub

    Public Sub SetDownloadProgress(ByVal progressPercentage As Int32)
        ' This relies on DownloadProgress having been created by CheckForUpdates and not yet
        ' cleared by HandleInstallerDownload.
        DownloadProgress.SetProgress(progressPercentage)
    End Sub

    Private Sub ChooseColors(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctlPrefs As New PreferencesStore

        ' The picker opens with the stored colour. Any result other than OK returns before
        ' anything is saved.
        Me.ColorPicker.Color = ctlPrefs.GetMcdColor()
        If Me.ColorPicker.ShowDialog() <> DialogResult.OK Then Return
        ctlPrefs.SetMcdColor(Me.ColorPicker.Color)
        ctlPrefs.SavePreferences()
        ' The new colour is saved in every case, but the display is restyled at once only when
        ' AutoFrequencyButton is checked.
        If AutoFrequencyButton.Checked Then
            ApplyDisplayStyle()
        End If
    End Sub

    Public Sub CancelDownload()
        Me.UpdateCheck.StopUpdateCheck()
    End Sub

    Private Function BuildCallsignTooltip(ByVal varCallsign As String) As String
        Dim ctlOCM As New OperatorInfo
        Dim regexList As New System.Text.RegularExpressions.Regex("[a-zA-Z0-9][a-zA-Z0-9/]")
        Dim regexCall As New System.Text.RegularExpressions.Regex("[a-zA-Z0-9][a-zA-Z0-9][a-zA-Z0-9/]")
        Dim strCallsign As String
        Dim arrCallDetails() As String = Nothing
        Dim arrGrid() As String
        Dim strClass As String

        ' Only the first three characters, uppercased, go to the prefix search. For example,
        ' "dl1abc" becomes "DL1".
        strCallsign = varCallsign.ToUpper
        If strCallsign.Length > 3 Then
            strCallsign = strCallsign.Substring(0, 3)
        End If

        ' The patterns are unanchored but have exactly the input's length, so they effectively
        ' check every character. Two characters need an alphanumeric followed by an alphanumeric
        ' or "/". Three characters need two alphanumerics followed by an alphanumeric or "/". A
        ' one-character input leaves arrCallDetails Nothing and yields "".
        If (strCallsign.Length = 2 And regexList.IsMatch(strCallsign)) Or (strCallsign.Length = 3 And regexCall.IsMatch(strCallsign)) Then
            ' A slash after the first character cuts the prefix at it. For example, "W1/" becomes
            ' "W1".
            If strCallsign.IndexOf("/") > 0 Then
                Dim tmpCall() As String = strCallsign.Split("/"c)
                strCallsign = tmpCall(0)
            End If
            arrCallDetails = PrefixFinder.FindPrefix(strCallsign)
        End If

        If Not arrCallDetails Is Nothing Then
            If arrCallDetails(0) <> "" And (Not arrCallDetails(0) Is Nothing) Then
                Dim strLat As String = arrCallDetails(6)
                Dim strLong As String = arrCallDetails(7)

                ' A leading minus becomes a hemisphere letter. Negative latitude turns into "S",
                ' otherwise "N". Negative longitude turns into "E", otherwise "W". So "-33"
                ' becomes "33S".
                If strLat.StartsWith("-") Then
                    strLat = strLat.Substring(1) & "S"
                Else
                    strLat = strLat & "N"
                End If
                If strLong.StartsWith("-") Then
                    strLong = strLong.Substring(1) & "E"
                Else
                    strLong = strLong & "W"
                End If

                arrGrid = CalculateLocationDistance(ctlOCM.GetGrid(), strLat, strLong)

                strClass = arrCallDetails(8)
                If Not strClass.StartsWith("-") Then strClass = "+" & strClass

                ' The tooltip reads details(2), then details(5), then the distance and the bearing
                ' from the own grid.
                Return arrCallDetails(2) & " - " & arrCallDetails(5) & " - " & arrGrid(2) & " - " & arrGrid(0)
            Else
                Return ""
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' The return has four strings: bearing, reverse bearing, distance and complement distance.
    ''' Everything is "0" when either position fails to parse.
    ''' </summary>
    Private Function CalculateLocationDistance(ByVal startGridsquare As String, ByVal endLat As String, ByVal endLong As String) As String()
        Dim unitChooser As New OperatorInfo
        Dim returnValues(3) As String
        Dim startLongitude As Geo.Longitude
        Dim startLatitude As Geo.Latitude
        Dim startGridsq As Geo.MaidenheadLocator
        Dim endLongitude As Geo.Longitude
        Dim endLatitude As Geo.Latitude
        Dim startCoord, endCoord As Geo.Coordinate
        Dim direction As Double = Double.NaN
        Dim numDistance As Double = Double.NaN
        Dim numComplement As Double = Double.NaN
        Dim blnStartOK As Boolean = False
        Dim startGridCoord As Geo.Coordinate

        Try
            ' The start position comes from the operator's Maidenhead grid. The end position comes
            ' from the latitude and longitude text built by BuildCallsignTooltip.
            startGridsq = New Geo.MaidenheadLocator(startGridsquare)
            startGridCoord = startGridsq.ToCoordinate()
            ' convert data to Latitude / Longitude
            startLatitude = startGridCoord.GetLatitude()
            startLongitude = startGridCoord.GetLongitude()
            startCoord = New Geo.Coordinate(startLatitude, startLongitude)
            blnStartOK = True
        Catch
            startCoord = Nothing
            blnStartOK = False
        End Try

        Dim blnEndOK As Boolean = False

        Try
            endLatitude = New Geo.Latitude(endLat)
            endLongitude = New Geo.Longitude(endLong)
            endCoord = New Geo.Coordinate(endLatitude, endLongitude)
            blnEndOK = True
        Catch
            endCoord = Nothing
            blnEndOK = False
        End Try

        ' if both positions are valid, proceed
        If blnStartOK And blnEndOK Then
            ' calculate distance between points
            numDistance = GeoCalculator.DistanceAndComplement(startCoord, endCoord, numComplement)
            ' specify degree output type
            Dim numOutputType As Integer = 0
            direction = GeoCalculator.InitialBearing(startCoord, endCoord)
            returnValues(0) = AngleHelper.FormatDegreesCore(direction, CultureInfo.InvariantCulture, numOutputType)
            ' generate back azimuth too
            returnValues(1) = AngleHelper.FormatDegreesCore(AngleHelper.NormalizeDegrees(direction + 180.0), CultureInfo.InvariantCulture, numOutputType)
            ' Both distances are first formatted to whole numbers with the invariant culture, then
            ' divided. A setting of "mi" divides by 1609 and anything else by 1000. For example,
            ' 1500000 gives "1500 km" or "932 mi".
            Dim intDist As Integer = Integer.Parse(numDistance.ToString("0.", CultureInfo.InvariantCulture))
            Dim intComplement As Integer = Integer.Parse(numComplement.ToString("0.", CultureInfo.InvariantCulture))

            ' distance conversion
            If unitChooser.GetUnitDistance() = "mi" Then
                returnValues(2) = Math.Round(CDec(intDist) / 1609D, 0).ToString() & " mi"
                returnValues(3) = Math.Round(CDec(intComplement) / 1609D, 0).ToString() & " mi"
            Else
                returnValues(2) = Math.Round(CDec(intDist) / 1000D, 0).ToString() & " km"
                returnValues(3) = Math.Round(CDec(intComplement) / 1000D, 0).ToString() & " km"
            End If
        Else
            ' no answer can be displayed; at least one position is not valid
            returnValues(0) = "0"
            returnValues(1) = "0"
            returnValues(2) = "0"
            returnValues(3) = "0"
        End If
        Return returnValues
    End Function

    ''' <summary>
    ''' This is the same calculation as CalculateLocationDistance, except that both ends are
    ''' Maidenhead grids. Either grid failing to parse gives four "0" strings.
    ''' </summary>
    Private Function CalculateGridDistance(ByVal txt1 As String, ByVal txt2 As String) As String()
        Dim unitChooser As New OperatorInfo
        Dim returnValues(3) As String
        Dim startLongitude As Geo.Longitude
        Dim startLatitude As Geo.Latitude
        Dim startGrid As Geo.MaidenheadLocator
        Dim endLongitude As Geo.Longitude
        Dim endLatitude As Geo.Latitude
        Dim endGrid As Geo.MaidenheadLocator
        Dim startCoord, endCoord As Geo.Coordinate
        Dim direction As Double = Double.NaN
        Dim numDistance As Double = Double.NaN
        Dim numComplement As Double = Double.NaN
        Dim blnStartOK As Boolean = False
        Dim startGridCoord As Geo.Coordinate

        Try
            startGrid = New Geo.MaidenheadLocator(txt1)
            startGridCoord = startGrid.ToCoordinate()
            ' convert data to Latitude / Longitude
            startLatitude = startGridCoord.GetLatitude()
            startLongitude = startGridCoord.GetLongitude()
            startCoord = New Geo.Coordinate(startLatitude, startLongitude)
            blnStartOK = True
        Catch
            startCoord = Nothing
            blnStartOK = False
        End Try

        Dim blnEndOK As Boolean = False

        Try
            endGrid = New Geo.MaidenheadLocator(txt2)
            Dim endGridCoord As Geo.Coordinate = endGrid.ToCoordinate()
            ' convert to Latitude / Longitude
            endLatitude = endGridCoord.GetLatitude()
            endLongitude = endGridCoord.GetLongitude()
            endCoord = New Geo.Coordinate(endLatitude, endLongitude)
            blnEndOK = True
        Catch
            endCoord = Nothing
            blnEndOK = False
        End Try

        ' if both pairs are in valid gridsquare format, proceed
        If blnStartOK And blnEndOK Then
            ' calculate distance between points
            numDistance = GeoCalculator.DistanceAndComplement(startCoord, endCoord, numComplement)
            ' specify degree output type
            Dim numOutputType As Integer = 0
            direction = GeoCalculator.InitialBearing(startCoord, endCoord)
            returnValues(0) = AngleHelper.FormatDegreesCore(direction, CultureInfo.InvariantCulture, numOutputType)
            ' generate back azimuth too
            returnValues(1) = AngleHelper.FormatDegreesCore(AngleHelper.NormalizeDegrees(direction + 180.0), CultureInfo.InvariantCulture, numOutputType)
            Dim intDist As Integer = Integer.Parse(numDistance.ToString("0.", CultureInfo.InvariantCulture))
            Dim intComplement As Integer = Integer.Parse(numComplement.ToString("0.", CultureInfo.InvariantCulture))

            ' distance conversion
            If unitChooser.GetUnitDistance() = "mi" Then
                returnValues(2) = Math.Round(CDec(intDist) / 1609D, 0).ToString() & " mi"
                returnValues(3) = Math.Round(CDec(intComplement) / 1609D, 0).ToString() & " mi"
            Else
                returnValues(2) = Math.Round(CDec(intDist) / 1000D, 0).ToString() & " km"
                returnValues(3) = Math.Round(CDec(intComplement) / 1000D, 0).ToString() & " km"
            End If
        Else
            ' no answer can be displayed; at least one pair is not in valid gridsquare format
            returnValues(0) = "0"
            returnValues(1) = "0"
            returnValues(2) = "0"
            returnValues(3) = "0"
        End If
        Return returnValues
    End Function

    Private Sub ShowCallLabelTooltip(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Each tooltip handler acts only when its label holds at least two characters. It shows
        ' whatever BuildCallsignTooltip returns, which may be empty.
        If CallLabel.Text.Length > 1 Then
            ButtonTip4.SetToolTip(CallLabel, BuildCallsignTooltip(CallLabel.Text))
        End If
    End Sub

    Private Sub ShowNameLabelTooltip(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If FieldLabel4.Text.Length > 1 Then
            ButtonTip5.SetToolTip(FieldLabel4, BuildCallsignTooltip(FieldLabel4.Text))
        End If
    End Sub

    Private Sub ShowLocatorTooltip(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If FieldLabel2.Text.Length > 1 Then
            ButtonTip7.SetToolTip(FieldLabel2, BuildCallsignTooltip(FieldLabel2.Text))
        End If
    End Sub

    Private Sub ShowDistanceTooltip(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If DistanceLabel.Text.Length > 1 Then
            ButtonTip8.SetToolTip(DistanceLabel, BuildCallsignTooltip(DistanceLabel.Text))
        End If
    End Sub

    Private Sub ShowBearingTooltip(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If BearingLabel.Text.Length > 1 Then
            BearingLabelToolTip.SetToolTip(BearingLabel, BuildCallsignTooltip(BearingLabel.Text))
        End If
    End Sub

    Private Sub ShowQthTooltip(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ItemLabel12.Text.Length > 1 Then
            ButtonTip11.SetToolTip(ItemLabel12, BuildCallsignTooltip(ItemLabel12.Text))
        End If
    End Sub

    Private Sub ShowSquareTooltip(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ItemLabel15.Text.Length > 1 Then
            ButtonTip13.SetToolTip(ItemLabel15, BuildCallsignTooltip(ItemLabel15.Text))
        End If
    End Sub

    Private Sub ShowElevationTooltip(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ElevationLabel.Text.Length > 1 Then
            ButtonTip14.SetToolTip(ElevationLabel, BuildCallsignTooltip(ElevationLabel.Text))
        End If
    End Sub

    Private Sub ShowAzimuthTooltip(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If AzimuthLabel.Text.Length > 1 Then
            AzimuthLabelToolTip.SetToolTip(AzimuthLabel, BuildCallsignTooltip(AzimuthLabel.Text))
        End If
    End Sub

    Private Function BuildPrefixText(ByVal remoteGrid As String) As String
        Dim dlgCurrentStation As New OperatorInfo
        ' The distance and bearing run from the operator's grid to remoteGrid.
        Dim arrFundInfo() As String = CalculateGridDistance(dlgCurrentStation.GetGrid(), remoteGrid)
        Dim num As String = ""

        ' When HintLabel holds exactly four dash-separated parts, its first two are kept. For
        ' example, "Germany - EU - 800 km - 45" keeps "Germany - EU - ", and the new distance and
        ' bearing are appended after it.
        Dim lbl() As String = HintLabel.Text.Split("-"c)
        If lbl.Length = 4 Then
            num = lbl(0) & "-" & lbl(1) & "- "
        End If
        Return num & arrFundInfo(2) & " - " & arrFundInfo(0)
    End Function

    Private Sub ShowColorSettings(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dlgPalette As New WaterfallPaletteForm
        ' The colours are re-read after the dialog closes, whatever its result. A fresh
        ' AppSettings is used, so values the dialog saved are picked up.
        dlgPalette.ShowDialog()
        Dim ctlSettings As New AppSettings

        ' Only waterfall slots 1 and 6 to 11 and spectrum slot 1 are refreshed here. The other
        ' slots keep their current colours.
        WaterfallView.ColorWater(1) = ctlSettings.GetWfLevel1Color()
        WaterfallView.ColorWater(6) = ctlSettings.GetWfLevel2Color()
        WaterfallView.ColorWater(7) = ctlSettings.GetWfLevel3Color()
        WaterfallView.ColorWater(8) = ctlSettings.GetWfLevel4Color()
        WaterfallView.ColorWater(9) = ctlSettings.GetWfLevel5Color()
        WaterfallView.ColorWater(10) = ctlSettings.GetWfLevel6Color()
        WaterfallView.ColorWater(11) = ctlSettings.GetWfLevel7Color()
        SpectrumView.ColorFFT(1) = ctlSettings.GetSpectrumColor()
    End Sub

    Public Delegate Sub ClearReceiveDelegate()
    Public Delegate Sub ErrorCallback()

End Class
