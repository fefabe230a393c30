' Reads a keyword list from a text file beside the executable, then walks the chosen ADIF file
' line by line. Each record's values are collected into slots in the order of that list, and one
' semicolon-terminated line is written per record. The same keyword order, minus SUBMODE, later
' builds the column list of one parameterized INSERT, so the temp-file layout and the SQL must
' stay in step. GetInstance keeps at most one form registered. All of the work, including the file
' dialog, runs inside AdifImportForm_Shown and blocks the form until it ends.
Imports Mono.Data.Sqlite
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Imports an ADIF file on the UI thread. Records go to a semicolon-separated temp file, whose
''' lines are then appended to the logbook table in one transaction.
''' </summary>
Public NotInheritable Class AdifImportForm

    '---------------------------------------------------------------------------
    '
    '   SINGLETON
    '
    '---------------------------------------------------------------------------
    Private Shared CurrentInstance As AdifImportForm

    ''' <summary>
    ''' Only the first constructed form is recorded here; direct construction does not attach the
    ''' FormClosed handler, which only GetInstance adds.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If (CurrentInstance Is Nothing) Then
            CurrentInstance = Me
        End If
    End Sub

    ''' <summary>
    ''' Creates and registers a form only when none is recorded, so repeated calls return the same
    ''' window until it closes and the handler clears the reference.
    ''' </summary>
    Public Shared Function GetInstance() As AdifImportForm
        If (CurrentInstance Is Nothing) Then
            CurrentInstance = New AdifImportForm
            AddHandler CurrentInstance.FormClosed, AddressOf AdifImportForm_FormClosed
        End If
        Return CurrentInstance
    End Function

    Private Shared Sub AdifImportForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        CurrentInstance = Nothing
    End Sub

    Private Sub AdifImportForm_Load(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub


    '---------------------------------------------------------------------------
    '
    '   GET ASSM DIR
    '
    '---------------------------------------------------------------------------
    Private Function GetAssmDir() As String
        ' ADIF2keywords.txt is read from this directory, not from the working directory.
        Return IO.Path.GetDirectoryName( _
            Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

	''' <summary>
	''' Linear, case-sensitive search of column 0 over the first aArraySize rows; returns the row
	''' index or -1. Callers pass an upper-cased name, so only keyword lines written in upper case
	''' can ever match.
	''' </summary>
	Private Function ReturnKeyword(ByVal aKeywordArray(,) As String, ByVal aLookForThisKeyword As String, ByVal aArraySize As Integer) As Integer
		For i As Integer = 0 To aArraySize - 1
			If aKeywordArray(i, 0) = aLookForThisKeyword Then
				Return i
			End If
		Next

		Return -1
	End Function

	''' <summary>
	''' ADIF FREQ values are in MHz. The value is scaled to Hz and matched against fixed band
	''' ranges; anything unmatched, empty, 11 characters or longer, unparsable or too large for
	''' Int32 yields the default "2190m".
	''' </summary>
	Public Function BandFromFrequency(ByVal dFrequency As String) As String
		Dim dBand As String = "2190m"
		Dim inFrequency As Integer = 0

		If (dFrequency <> "") And (dFrequency.Length < 11) Then
			Try
				' Invariant culture makes "." the decimal separator, so "14.074" becomes 14074000
				' and falls in the 20m range. An overflow from ToInt32 is caught like a parse
				' error.
				inFrequency = Decimal.ToInt32(Decimal.Parse(dFrequency, Globalization.CultureInfo.InvariantCulture) * New Decimal(1000000))
			Catch
				inFrequency = 0
			End Try
			If inFrequency >= 1799999 And inFrequency <= 2000000 Then
				dBand = "160m"
			ElseIf inFrequency >= 3500000 And inFrequency <= 4000000 Then
				dBand = "80m"
			ElseIf inFrequency >= 7000000 And inFrequency <= 7300000 Then
				dBand = "40m"
			ElseIf inFrequency >= 10100000 And inFrequency <= 10150000 Then
				dBand = "30m"
			ElseIf inFrequency >= 14000000 And inFrequency <= 14350000 Then
				dBand = "20m"
			ElseIf inFrequency >= 18068000 And inFrequency <= 18168000 Then
				dBand = "17m"
			ElseIf inFrequency >= 21000000 And inFrequency <= 21450000 Then
				dBand = "15m"
			ElseIf inFrequency >= 24890000 And inFrequency <= 24990000 Then
				dBand = "12m"
			ElseIf inFrequency >= 28000000 And inFrequency <= 29700000 Then
				dBand = "10m"
			ElseIf inFrequency >= 50000000 And inFrequency <= 54000000 Then
				dBand = "6m"
			ElseIf inFrequency >= 144000000 And inFrequency <= 148000000 Then
				dBand = "2m"
			ElseIf inFrequency >= 420000000 And inFrequency <= 450000000 Then
				dBand = "70cm"
			End If
		End If

		Return dBand

	End Function

	''' <summary>
	''' Cancelling the dialog only sets the label. Otherwise the keyword list is loaded, the ADIF
	''' file is converted to tempfile.txt in the data directory, and those lines are inserted into
	''' logbook.
	''' </summary>
	Private Sub AdifImportForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
		_importProgressBar.Value = 0
		_completeLabel.Text = ""

		Dim inBandPos As Integer = 0
		Dim inModePos As Integer = 0

		Dim importProgress As Integer
		Dim completedLogbookEntries As Integer

		Dim progressStep As Single
		Dim progressStepInteger As Integer
		Dim tempFileInfo As FileInfo
		Dim fileLength As Long
		Dim firstRecord As Boolean

		' elements of keyword and value
		Dim idx As Integer
		Dim tokens() As String
		Dim token As String
		Dim tvals() As String
		Dim tval As String			' value of currently handled element
		Dim tid As String
		Dim kwIndex As Integer

		_openFileDialog.DefaultExt = ".ADI"
		_openFileDialog.Filter = "ADIF Files|*.adi"
		_openFileDialog.InitialDirectory = ".\"
		_openFileDialog.FileName = "*.adi"
		_openFileDialog.CheckFileExists = True

		If _openFileDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then
			_completeLabel.Text = "Nothing imported!"
			Exit Sub
		End If

		Dim keywordReader As StreamReader
		' Column 0 holds keyword names and column 1 the current record's value; the bound of 150
		' allows at most 151 keyword lines.
		Dim dFreqKeywords(150, 2) As String
		Dim dFreqValues(150, 2) As String
		Dim dFreqKeywordCount As Integer = 0

		keywordReader = New StreamReader(GetAssmDir() & "\ADIF2keywords.txt")

		While (keywordReader.Peek <> -1)
			dFreqKeywords(dFreqKeywordCount, 0) = keywordReader.ReadLine
			dFreqKeywords(dFreqKeywordCount, 1) = ""

			dFreqValues(dFreqKeywordCount, 0) = dFreqKeywords(dFreqKeywordCount, 0)
			dFreqValues(dFreqKeywordCount, 1) = ""

			' Remembered so SUBMODE can fill the MODE slot and FREQ the BAND slot; if either
			' keyword is absent its position stays 0, the first keyword.
			If dFreqValues(dFreqKeywordCount, 0).ToUpper = "BAND" Then
				inBandPos = dFreqKeywordCount
			End If
			If dFreqValues(dFreqKeywordCount, 0).ToUpper = "MODE" Then
				inModePos = dFreqKeywordCount
			End If

			dFreqKeywordCount += 1
		End While
		keywordReader.Close()

		Dim keywordCount As Integer = dFreqKeywordCount

		Dim myFile As String = _openFileDialog.FileName
		Dim freqRead As New System.IO.StreamReader(myFile)
		Dim tempRecord As String = ""
		Dim logWriter As New System.IO.StreamWriter(Program.DataDirectory & "\tempfile.txt")

		Me._closeButton.Enabled = False
		Me.UseWaitCursor = True

		importProgress = 0
		completedLogbookEntries = 0


		tempFileInfo = New FileInfo(myFile)
		fileLength = tempFileInfo.Length

		' The bar assumes about 300 bytes per record: a 30000-byte file gives a step of 100, so 50
		' finished records show 50%. Files under 300 bytes give a step of 0, which is raised to 1
		' to avoid dividing by zero.
		progressStep = fileLength / 300.0F

		progressStepInteger = CInt(Fix(progressStep))

		If progressStepInteger = 0 Then
			progressStepInteger = 1
		End If

		firstRecord = False

		Do While freqRead.Peek <> -1

			tempRecord = freqRead.ReadLine


			' For "<CALL:5>DL1AB " the pieces are "" and "CALL:5>DL1AB "; the colon split gives
			' "CALL" and "5>DL1AB ", and the bracket split gives "5" and "DL1AB ". The length spec
			' is not used: a value runs to the next "<" or the end of the line.
			tokens = tempRecord.Split(New Char() {"<"c})
			For idx = 0 To tokens.Length - 1
				Dim keyValuePair As Regex = New Regex("\s*:\s*")
				tvals = (keyValuePair.Split(tokens(idx), 2))
				token = tvals(0)
				' ADIF_VER is skipped, and tokens without a colon, such as "EOH>" or "EOR>", fall
				' to the Else branch.
				If tvals.Length = 2 And tvals(0).ToUpper <> "ADIF_VER" Then
					If tvals(0) <> "" AndAlso tvals(1) <> "" Then
						Dim braket As Regex = New Regex("\s*>\s*")
						Dim bool As String() = braket.Split(tvals(1), 2)
						If bool.Length = 2 Then
							tval = bool(1)
							tid = bool(0)
							kwIndex = ReturnKeyword(dFreqKeywords, token.ToUpper(), keywordCount)
							If kwIndex > -1 Then
								Dim Value As String
								Value = tval.Trim()

								' Values are cut to 50 characters except COMMENT, ADDRESS and
								' NOTES, which keep their full length.
								If Value.Length > 50 AndAlso token.ToUpper() <> "COMMENT" AndAlso token.ToUpper() <> "ADDRESS" AndAlso token.ToUpper() <> "NOTES" Then
									Value = Value.Substring(0, 50)
								End If

								' A non-empty SUBMODE replaces the MODE slot; a MODE field later
								' in the same record overwrites it again, so the result depends on
								' field order.
								If token.ToUpper() = "SUBMODE" Then
									If Value.Length > 0 Then
										dFreqValues(inModePos, 1) = Value
									End If
								End If

								' Semicolons become commas because the temp file uses ";" as its
								' field separator.
								dFreqValues(kwIndex, 1) = Value.Replace(";"c, ","c)
								If token.ToUpper() = "FREQ" Then
									' BAND is derived from FREQ only when no BAND value has been
									' seen yet in this record; an explicit BAND later in the
									' record still overwrites it.
									If dFreqValues(inBandPos, 1) = "" Then
										dFreqValues(inBandPos, 1) = BandFromFrequency(Value)
									End If
								End If
							End If
						End If
					End If
				Else
					' Only a token that is exactly "eor>" in any case marks the record complete.
					' Text after the marker on the same line prevents the match, and the record is
					' written only after the whole line is processed.
					If (tvals.Length = 1) And (token.ToLower = "eor>") Then
						firstRecord = True
					End If
				End If
			Next

			If firstRecord Then
				' Each value is written with a trailing ";" in keyword order, and SUBMODE writes
				' nothing. A line therefore carries one field fewer than the keyword count, plus
				' an empty piece after the last separator.
				For counter As Integer = 0 To keywordCount - 1
					If dFreqValues(counter, 0).ToUpper = "SUBMODE" Then
						logWriter.Write("")
					Else
						logWriter.Write(dFreqValues(counter, 1) & ";")
					End If
				Next
				logWriter.Write(vbCrLf)

				completedLogbookEntries += 1

				' Slots are cleared so fields of one record never carry into the next.
				For counter As Integer = 0 To keywordCount - 1
					dFreqValues(counter, 1) = ""
				Next

				firstRecord = False
			End If

			' Ceiling shows any finished record as at least 1%, and the cap at 100 covers records
			' shorter than the assumed size.
			importProgress = CInt(Math.Ceiling(CDec(completedLogbookEntries) / CDec(progressStepInteger) * 100))

			If importProgress > 100 Then
				importProgress = 100
			End If

			_importProgressBar.Value = importProgress
			_importProgressBar.Refresh()

		Loop

		freqRead.Close()
		logWriter.Close()

		If completedLogbookEntries > 0 Then
			Dim Connection As SqliteConnection
			Dim provider As String
			Dim oleDBcmd As SqliteCommand
			Dim CommandLine As String

			' SQLite ignores the Provider and Jet keys of this connection string.
			provider = "Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & Program.DataDirectory & "\logbook.mdb;Jet OLEDB:Global Partial Bulk Ops=1"
			Connection = New SqliteConnection(provider)

			' Each line of tempfile.txt is one record, its fields in keyword order without SUBMODE.
			' An empty field is stored as NULL, and a record the table refuses (a duplicate QSO or
			' a missing key field) is skipped, as Jet's partial bulk append did.
			CommandLine = "INSERT OR IGNORE INTO logbook ("
			' With keywords CALL, SUBMODE and MODE this builds "INSERT OR IGNORE INTO logbook
			' ([CALL], [MODE]) VALUES (?, ?);", matching the temp-file field order.
			Dim placeholders As String = ""
			For counter As Integer = 0 To keywordCount - 1
				If dFreqKeywords(counter, 0).ToUpper <> "SUBMODE" Then
					CommandLine &= If(placeholders = "", "[", ", [") & dFreqKeywords(counter, 0) & "]"
					placeholders &= If(placeholders = "", "?", ", ?")
				End If
			Next
			CommandLine &= ") VALUES (" & placeholders & ");"

			oleDBcmd = New SqliteCommand(CommandLine, Connection)
			Connection.Open()
			Dim importTransaction As SqliteTransaction = Connection.BeginTransaction()
			For Each tempLine As String In File.ReadAllLines(Program.DataDirectory & "\tempfile.txt")
				Dim fields() As String = tempLine.Split(";"c)
				oleDBcmd.Parameters.Clear()
				' The bound stops one short of the last split piece, the empty text after the
				' trailing ";". Parameters are added unnamed and bind by position to the "?"
				' markers.
				For counter As Integer = 0 To fields.Length - 2
					oleDBcmd.Parameters.AddWithValue(Nothing, If(fields(counter) = "", CObj(DBNull.Value), fields(counter)))
				Next
				oleDBcmd.ExecuteNonQuery()
			Next
			importTransaction.Commit()
			Connection.Close()
		End If

		tempFileInfo = New FileInfo(Program.DataDirectory & "\tempfile.txt")

		If tempFileInfo.Exists Then
			tempFileInfo.Delete()
		End If

		_importProgressBar.Value = 100
		_importProgressBar.Refresh()

		' The count reports records written to the temp file, so rows skipped by INSERT OR IGNORE
		' are still counted.
		If completedLogbookEntries = 0 Then
			_completeLabel.Text = "Empty ADIF file, nothing to import!"
		ElseIf completedLogbookEntries = 1 Then
			_completeLabel.Text = "One log entry imported!"
		Else
			_completeLabel.Text = completedLogbookEntries.ToString & " log entries imported!"
		End If

		Me._closeButton.Enabled = True
		Me.UseWaitCursor = False

		File.Delete(".\tempfile.txt")
	End Sub
End Class
