' Shows the logbook in a data-bound grid and lets the user filter it by callsign, add, edit,
' delete and save contacts, print the selected rows and export them to an ADIF file. Rows move
' from Repository into the LogBook table of LogBookData, then through LogBookBinding to
' LogBookGrid. Changes go back through Repository.Update, followed by AcceptChanges on the table.
' The grid shows dates and times in readable forms while the table stores yyyyMMdd and HHmmss, so
' the formatting, validating and end-edit handlers convert between the two. CurrentCallSign holds
' the active callsign filter so that later reloads apply it again, and the window layout is saved
' to PreferencesStore on close and read back on load.
Imports System.Text.RegularExpressions
Imports System.IO

Public Class LogBookForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared single window. GetInstance creates it on demand, and the FormClosed handler clears it
    ''' so the next request builds a new form.
    ''' </summary>
    Private Shared instance As LogBookForm
    ''' <summary>
    ''' Callsign whose rows are loaded, or empty when the complete log is shown. Reloads after load
    ''' and delete use it to choose between Fill and FillByCallsign.
    ''' </summary>
    Dim CurrentCallSign As String = ""

    Public Sub New()
        InitializeComponent()
        ' A form built directly with New also becomes the shared instance if none exists yet. Only
        ' GetInstance attaches the handler that clears it on close.
        If instance Is Nothing Then
            instance = Me
        End If
        ' Double buffering and full user painting reduce flicker while the grid redraws.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
    End Sub

    Public Shared Function GetInstance() As LogBookForm
        If instance Is Nothing Then
            instance = New LogBookForm()
            ' When the form closes, the shared reference drops so a closed form is never handed
            ' out again.
            AddHandler instance.FormClosed, AddressOf controlFormClosed
        End If
        Return instance
    End Function

    Private Shared Sub controlFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        instance = Nothing
    End Sub

    Public Function GetCurrentCallsign() As String
        Return CurrentCallSign
    End Function

    Public Sub SetCurrentCallsign(ByVal theCallsign As String)
        CurrentCallSign = theCallsign
    End Sub

    Public Function TrySelectCallsign(ByVal theCallsign As String) As Boolean
        ' The count is nullable. If it is Nothing, the lifted comparison on the next line yields
        ' Nothing, which If treats as False, so the method returns False and leaves the grid
        ' unchanged.
        Dim actualRows As Nullable(Of Integer) = Repository.CountByCallsign(theCallsign)
        If actualRows > 0 Then
            ' Rows are loaded only when at least one match exists, so an unknown callsign never
            ' empties the grid. The complete-log button is enabled because a filter is now active.
            Repository.FillByCallsign(Me.LogBookData.GetLogBookTable(), theCallsign)
            CurrentCallSign = theCallsign
            ViewCompleteLogButton.Enabled = True
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub ResetToCompleteLog()
        ' Reloads every row and moves to the last one so the newest entry is visible. Clearing
        ' CurrentCallSign makes later reloads show the whole log.
        Repository.FillCompleteLog(Me.LogBookData.GetLogBookTable())
        Me.LogBookBinding.MoveLast()
        CurrentCallSign = ""
        ViewCompleteLogButton.Enabled = False
    End Sub

    Private Sub frmLogBook_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim prefs As New PreferencesStore
        ' The grid edit is ended first so the typed cell value reaches the binding before the
        ' binding commits it.
        LogBookGrid.EndEdit()
        ' Ending the binding edit commits the current row's pending edit into the DataTable, so
        ' Update sees it.
        LogBookBinding.EndEdit()
        ' Moving off the current row also ends any remaining row edit before the data is written.
        LogBookBinding.MoveNext()
        Repository.Update(Me.LogBookData)
        ' Accepting the changes after Update marks the rows unchanged, so the same changes are not
        ' sent again.
        Me.LogBookData.GetTables()("LogBook").AcceptChanges()
        prefs.SetLogWindowLocation(Me.Location)
        prefs.SetLogWindowSize(Me.Size)
        ' Builds one "DisplayIndex,Width,Visible," triple per column in grid order; for example,
        ' two columns give "0,80,True,1,70,False,". frmLogBook_Load reads the triples back in the
        ' same order.
        Dim DisplayIndices As String = ""
        For Each tmpColumn As DataGridViewColumn In LogBookGrid.Columns
            DisplayIndices = DisplayIndices & tmpColumn.DisplayIndex.ToString & "," & tmpColumn.Width.ToString & "," & tmpColumn.Visible.ToString & ","
        Next
        prefs.SetLogBookColumns(DisplayIndices)
        prefs.SavePreferences()
    End Sub

    Private Sub tsbViewCompleteLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewCompleteLogButton.Click
        ' Same steps as ResetToCompleteLog: drop the callsign filter, show all rows and disable
        ' this button.
        Repository.FillCompleteLog(Me.LogBookData.GetLogBookTable())
        Me.LogBookBinding.MoveLast()
        CurrentCallSign = ""
        ViewCompleteLogButton.Enabled = False
    End Sub

    Private Sub BindingNavigatorAddNewItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewButton.Click
        Dim myNewRow As DataRow
        ' A new contact gets the current UTC date and time in the stored yyyyMMdd and HHmmss
        ' forms. BAND, MODE and CALL get the text "EDIT" so that they have values until the user
        ' replaces them.
        myNewRow = Me.LogBookData.GetTables()("LogBook").NewRow
        Dim theUTCTime As DateTime = DateTime.UtcNow
        Dim theDate As String = theUTCTime.ToString("yyyyMMdd")
        Dim theTime As String = theUTCTime.ToString("HHmmss")
        myNewRow.Item("QSO_DATE") = theDate
        myNewRow.Item("TIME_ON") = theTime
        myNewRow.Item("BAND") = "EDIT"
        myNewRow.Item("MODE") = "EDIT"
        myNewRow.Item("CALL") = "EDIT"

        Me.LogBookData.GetTables()("LogBook").Rows.Add(myNewRow)
        ' The row is written to the store at once and the log is reloaded, so the grid shows the
        ' stored row.
        Repository.Update(Me.LogBookData)
        Me.LogBookData.GetTables()("LogBook").AcceptChanges()

        Repository.Fill(Me.LogBookData.GetLogBookTable())
        ' Moving to the last row puts the new entry in view and clears any callsign filter.
        Me.LogBookBinding.MoveLast()
        CurrentCallSign = ""
        ViewCompleteLogButton.Enabled = False
    End Sub

    Private Sub tstbCallsign_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tstbCallsign.KeyPress
        ' Enter (character 13) in the callsign box loads that callsign's rows. Unlike
        ' TrySelectCallsign it does not count first, so an unknown callsign leaves the grid empty.
        If e.KeyChar = ChrW(13) Then
            Repository.FillByCallsign(Me.LogBookData.GetLogBookTable(), tstbCallsign.Text)
            CurrentCallSign = tstbCallsign.Text
            ViewCompleteLogButton.Enabled = True
        End If
    End Sub

    Private Function ExportAdifFileLocation() As String
        ' Folder of the running assembly. The export reads its keyword list from this folder.
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    ''' <summary>
    ''' Changes only how a cell is shown, never the stored value. Null or empty values are left
    ''' alone.
    ''' </summary>
    Private Sub dgvLogBook_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles LogBookGrid.CellFormatting
        If Not e.Value Is Nothing Then
            If Not (e.Value.ToString = "") Then
                Dim OrgInput As String = e.Value.ToString
                Dim ColumnName As String = LogBookGrid.Columns(e.ColumnIndex).Name
                Select Case ColumnName
                    Case "QSODATE"
                        Try
                            Dim rawDate As String = e.Value.ToString
                            ' A stored yyyyMMdd value is shown as dd-MMM-yyyy. Text that does not
                            ' parse is shown as stored.
                            Dim parsedDate As DateTime = DateTime.ParseExact(rawDate, "yyyyMMdd", Nothing)
                            e.Value = parsedDate.ToString("dd-MMM-yyyy")
                        Catch
                            e.Value = OrgInput
                        End Try
                    Case "TIMEON"
                        Try
                            Dim rawTime As String = e.Value.ToString
                            ' A four-digit time gets zero seconds appended; for example, "1430"
                            ' becomes "143000" and is shown as "14:30:00".
                            If rawTime.Length = 4 Then rawTime = rawTime & "00"
                            Dim parsedTime As DateTime = DateTime.ParseExact(rawTime, "HHmmss", Nothing)
                            e.Value = parsedTime.ToString("HH:mm:ss")
                        Catch
                            e.Value = OrgInput
                        End Try
                End Select
            End If
        End If
    End Sub

    Private Sub dgvLogBook_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles LogBookGrid.CellValidating
        'Description: Allow the user to enter a QSO DATE in the desired format (dd-mmm-yyyy) anyhow we need to convert it back to yyyyMMdd time
        'for the ADIF file and the database.
        Dim ColumnName As String = LogBookGrid.Columns(e.ColumnIndex).Name
        Select Case ColumnName
            Case "QSODATE"
                Dim TypedValue As String = e.FormattedValue.ToString
                Try
                    ' The parse is only a check, and its result is unused. With a null provider
                    ' the month abbreviation follows the current culture.
                    Dim parsedDate As DateTime = DateTime.ParseExact(TypedValue, "dd-MMM-yyyy", Nothing)
                Catch
                    Dim Today As DateTime = DateTime.Today
                    Dim ExampleDate As String = Today.ToString("dd-MMM-yyyy")
                    MessageBox.Show("Please enter the date in dd-MMM-yyyy format. (i.e. " & ExampleDate & ")", "Error in date format", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True
                End Try
            Case "TIMEON"
                Dim TypedValue As String = e.FormattedValue.ToString
                Try
                    Dim parsedTime As DateTime = DateTime.ParseExact(TypedValue, "HH:mm:ss", Nothing)
                Catch
                    Dim Now As DateTime = DateTime.Now
                    Dim ExampleTime As String = Now.ToString("HH:mm:ss")
                    MessageBox.Show("Please enter the date in HH:mm:ss format. (i.e. " & ExampleTime & ")", "Error in date format", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True
                End Try
            Case "FREQ"
                Dim TypedValue As String = e.FormattedValue.ToString
                ' Accepts up to three integer digits without a leading zero (or a single 0), a dot
                ' and exactly six decimals, such as 14.070000. The six decimals matter because
                ' CellEndEdit joins the two parts into a whole number.
                Dim regFREQ As Regex = New Regex("^(?:[1-9][0-9]{0,2}|0)\.[0-9]{6}$")
                If (regFREQ.IsMatch(TypedValue) = False) Or (TypedValue.Length > 10) Then
                    MessageBox.Show("Please enter the frequency in MHz.Hz format. (i.e. 14.070000)", "Error in frequency format", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True
                End If
        End Select
    End Sub

    Private Sub tsbPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintPreview.Click
        Dim objPrintDlg As PrintDialog = New PrintDialog
        ' The printer chosen in the dialog applies to PrintDocument1, and the preview then renders
        ' that same document.
        objPrintDlg.Document = PrintDocument1
        objPrintDlg.UseEXDialog = False
        If objPrintDlg.ShowDialog = DialogResult.OK Then
            Dim ppdPreview As PrintPreviewDialog = New PrintPreviewDialog
            ppdPreview.Document = PrintDocument1
            'PrintPreviewDialog in a reasonable size
            ppdPreview.MinimumSize = New Size(375, 250)
            ppdPreview.ClientSize = New Size(650, 400)
            ppdPreview.PrintPreviewControl.Zoom = 0.75
            ' The preview opens at the logbook window's top-left corner.
            ppdPreview.Location = New Point(Me.Location.X, Me.Location.Y)
            ppdPreview.UseAntiAlias = True
            ppdPreview.ShowDialog()
        End If
    End Sub

#Region " Printing of logbook "
    ''' <summary>
    ''' Printing state. BeginPrint resets it, and PrintPage reads and updates it on each page, so
    ''' row progress and column geometry carry over from page to page.
    ''' </summary>
    Dim mStringFormat As StringFormat
    Dim mDGLineHeight As Integer
    Dim mTotalWidth As Integer
    ''' <summary>
    ''' Index of the next grid row to examine. It advances across pages so that each page continues
    ''' where the last one stopped.
    ''' </summary>
    Dim mListRowsCount As Integer
    ''' <summary>
    ''' True until the first page has measured the columns. Later pages reuse the stored lefts and
    ''' widths.
    ''' </summary>
    Dim mCalculateColumns As Boolean
    Dim mPrintHeader As Boolean
    Dim mHeaderHeight As Integer
    ''' <summary>
    ''' Left edge and width of each printed column, in print order. Header and detail drawing index
    ''' them with a counter that advances only on printed columns.
    ''' </summary>
    Dim mPrintColumnLefts As New ArrayList()
    Dim mPrintColumnWidths As New ArrayList()

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        Try
            ' Cell text is drawn left-aligned, centred vertically, and cut short with an ellipsis
            ' when it overflows its column.
            mStringFormat = New StringFormat
            mStringFormat.Alignment = StringAlignment.Near
            mStringFormat.LineAlignment = StringAlignment.Center
            mStringFormat.Trimming = StringTrimming.EllipsisCharacter
            mPrintColumnLefts.Clear()
            mPrintColumnWidths.Clear()
            mDGLineHeight = 0
            mListRowsCount = 0
            mCalculateColumns = True
            mPrintHeader = True
            mTotalWidth = 0
            ' Adds up the grid column widths. PrintPage does not read the total.
            For Each DGCol As DataGridViewColumn In LogBookGrid.Columns

                mTotalWidth += DGCol.Width
            Next
        Catch Ex As Exception
            MessageBox.Show(Ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Try
            Dim tmpWidth, i, TmpLeft, Tmptop As Integer
            ' Column positions start at the left margin and rows start at the top margin.
            tmpWidth = e.MarginBounds.Left
            Tmptop = e.MarginBounds.Top
            Dim blnWidthExceeded As Boolean = False
            TmpLeft = 0
            ' One flag per grid column, where True marks a column that will be printed. Columns
            ' whose header text is in the list below get False and are left off the page.
            Dim blnExcluded(LogBookGrid.Columns.Count - 1) As Boolean
            Dim CellValue As String
            Dim colCount As Integer = 0
            For Each col As DataGridViewColumn In LogBookGrid.Columns
                'These columns are not needed when printing
                If Array.IndexOf(New String() {"STATE", "COUNTY", "GRID", "ID", "IOTA", "RX SER NR", "TX SER NR", "CQZ", "ITUZ", "NOTES", "COMMENT", "TX_PWR"}, col.HeaderText) <> -1 Then
                    blnExcluded(colCount) = False
                Else
                    blnExcluded(colCount) = True
                End If
                colCount = colCount + 1
            Next
            ' The OperatorInfo instance supplies the callsign shown in the page caption.
            With New OperatorInfo
                If mCalculateColumns Then
                    For Each DGCol As DataGridViewColumn In LogBookGrid.Columns

                        If blnExcluded(DGCol.Index) = True Then
                            ' Each printed column keeps its grid width, and its left edge comes
                            ' right after the previous printed column. The header height is taken
                            ' from the last printed column measured, plus 11.
                            TmpLeft = DGCol.Width
                            mPrintColumnLefts.Add(tmpWidth)
                            mPrintColumnWidths.Add(TmpLeft)
                            tmpWidth = tmpWidth + TmpLeft
                            mHeaderHeight = CInt(Fix(e.Graphics.MeasureString(DGCol.HeaderText, DGCol.InheritedStyle.Font, TmpLeft).Height)) + 11
                        End If
                    Next
                End If

                ' Only selected rows are printed, and unselected rows are skipped without using
                ' any page space. Each row is 5 points taller than its height in the grid.
                While mListRowsCount <= LogBookGrid.Rows.Count - 1
                    Dim currentRow As DataGridViewRow = LogBookGrid.Rows(mListRowsCount)
                    If currentRow.Selected = True Then
                        mDGLineHeight = currentRow.Height + 5

                        i = 0
                        ' If the next row would reach the bottom margin, the loop stops without
                        ' advancing mListRowsCount, so the next page starts with this row and
                        ' prints the header again.
                        If Tmptop + mDGLineHeight >= e.MarginBounds.Height + e.MarginBounds.Top Then
                            mPrintHeader = True
                            mCalculateColumns = False
                            blnWidthExceeded = True
                            Exit While

                        End If
                        If mPrintHeader Then

                            Using boldFont As New Font(LogBookGrid.Font, FontStyle.Bold)
                            'Write Caption 
                            e.Graphics.DrawString(("TelteRix Logbook of " & (.GetCallsign)), boldFont, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top - e.Graphics.MeasureString(("TelteRix Logbook of " & (.GetCallsign)), boldFont, e.MarginBounds.Width).Height - 13)
                            'Write Date
                            Dim RightAlign As String
                            RightAlign = DateTime.Now.ToLongDateString & " " & DateTime.Now.ToShortTimeString
                            Dim rtAln As Integer = 70
                            ' Right-aligns the date: x = left + width + 70 − text width, so the
                            ' text ends 70 points past the right margin.
                            e.Graphics.DrawString(RightAlign, boldFont, Brushes.Black, e.MarginBounds.Left + (e.MarginBounds.Width + rtAln - e.Graphics.MeasureString(RightAlign, boldFont, e.MarginBounds.Width).Width), e.MarginBounds.Top - e.Graphics.MeasureString(("TelteRix Logbook of " & (.GetCallsign)), boldFont, e.MarginBounds.Width).Height - 13)
                            End Using
                            'Write Header
                            Tmptop = e.MarginBounds.Top
                            For Each DGCol As DataGridViewColumn In LogBookGrid.Columns
                                If blnExcluded(DGCol.Index) = True Then
                                    ' Each printed column header is a grey cell with a black
                                    ' border, drawn at the stored position and measured header
                                    ' height.
                                    e.Graphics.FillRectangle(Brushes.LightGray, New Rectangle(CInt(mPrintColumnLefts.Item(i)), Tmptop, CInt(mPrintColumnWidths.Item(i)), mHeaderHeight))
                                    e.Graphics.DrawRectangle(Pens.Black, New Rectangle(CInt(mPrintColumnLefts.Item(i)), Tmptop, CInt(mPrintColumnWidths.Item(i)), mHeaderHeight))
                                    Using headerBrush As New SolidBrush(DGCol.InheritedStyle.ForeColor)
                                        e.Graphics.DrawString(DGCol.HeaderText, DGCol.InheritedStyle.Font, headerBrush, New RectangleF(CInt(mPrintColumnLefts.Item(i)), Tmptop, CInt(mPrintColumnWidths.Item(i)), mHeaderHeight), mStringFormat)
                                    End Using
                                    i = i + 1
                                End If
                            Next
                            ' The header is printed once per page, before the first selected row
                            ' on that page.
                            mPrintHeader = False
                            Tmptop = Tmptop + mHeaderHeight
                        End If
                        'Write Detail rows
                        i = 0
                        For Each Cell As DataGridViewCell In currentRow.Cells
                            If blnExcluded(Cell.ColumnIndex) = True Then
                                If Cell.Value IsNot Nothing Then
                                    ' Cells print their formatted value, so dates and times appear
                                    ' as the grid shows them. Null cells print only their border.
                                    CellValue = Cell.FormattedValue.ToString
                                    Using cellBrush As New SolidBrush(Cell.InheritedStyle.ForeColor)
                                        e.Graphics.DrawString(CellValue, Cell.InheritedStyle.Font, cellBrush, New RectangleF(CInt(mPrintColumnLefts.Item(i)), Tmptop, CInt(mPrintColumnWidths.Item(i)), mDGLineHeight), mStringFormat)
                                    End Using
                                End If
                                e.Graphics.DrawRectangle(Pens.Black, New Rectangle(CInt(mPrintColumnLefts.Item(i)), Tmptop, CInt(mPrintColumnWidths.Item(i)), mDGLineHeight))
                                i = i + 1
                            End If
                        Next
                        ' Moves down one row height, the same height used in the page-fit check.
                        Tmptop = Tmptop + mDGLineHeight
                    End If

                    mListRowsCount = mListRowsCount + 1
                End While

                If blnWidthExceeded = True Then
                    ' More pages are requested only when a row did not fit; otherwise every
                    ' remaining row has been examined.
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch Ex As Exception
            MessageBox.Show(Ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

    Private Sub dgvLogBook_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles LogBookGrid.CellBeginEdit

    End Sub

    Private Sub dgvLogBook_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles LogBookGrid.CellClick

    End Sub

    Private Sub dgvLogBook_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles LogBookGrid.CellEndEdit
        ' Runs after a valid edit is committed and rewrites the cell into the stored form. The
        ' displayed value is read back through FormattedValue.
        Dim colName As String = LogBookGrid.Columns(e.ColumnIndex).Name
        Dim OrgInput As String = LogBookGrid.Item(e.ColumnIndex, e.RowIndex).FormattedValue.ToString
        Select Case colName
            Case "QSODATE"
                ' Converts the displayed formats back to the stored yyyyMMdd and HHmmss once
                ' validation has passed and the edit is committed (Mono raises CellValidated
                ' before the commit, CellEndEdit after it).
                Dim parsedDate As DateTime = DateTime.ParseExact(OrgInput, "dd-MMM-yyyy", Nothing)
                LogBookGrid.Item(e.ColumnIndex, e.RowIndex).Value = parsedDate.ToString("yyyyMMdd")
            Case "TIMEON"
                Dim parsedTime As DateTime = DateTime.ParseExact(OrgInput, "HH:mm:ss", Nothing)
                ' "14:30:00" is stored as "143000".
                LogBookGrid.Item(e.ColumnIndex, e.RowIndex).Value = parsedTime.ToString("HHmmss")
            Case "CALL"
                Dim NewInput As String = OrgInput.ToUpper
                ' Callsigns are stored in upper case.
                LogBookGrid.Item(e.ColumnIndex, e.RowIndex).Value = NewInput
            Case "FREQ"
                ' Joins the MHz and decimal parts into an integer in Hz. Validation guarantees
                ' exactly six decimals, so "14.070000" becomes 14070000, which falls in
                ' 14000000–14350000 and gives "20m".
                Dim tmpFreq As String() = OrgInput.Split("."c)
                Dim tmpKhZ As String = tmpFreq(0) & tmpFreq(1)
                Dim tmpBand As String = "None"
                Dim IntFrequency As Integer = 0
                Try
                    IntFrequency = Int32.Parse(tmpKhZ)
                Catch
                    ' Text that does not parse counts as 0, which matches no range and leaves the
                    ' band as "None".
                    IntFrequency = 0
                End Try

                If IntFrequency >= 1799999 AndAlso IntFrequency <= 2000000 Then
                    tmpBand = "160m"
                ElseIf IntFrequency >= 3500000 AndAlso IntFrequency <= 4000000 Then
                    tmpBand = "80m"
                ElseIf IntFrequency >= 7000000 AndAlso IntFrequency <= 7300000 Then
                    tmpBand = "40m"
                ElseIf IntFrequency >= 10100000 AndAlso IntFrequency <= 10150000 Then
                    tmpBand = "30m"
                ElseIf IntFrequency >= 14000000 AndAlso IntFrequency <= 14350000 Then
                    tmpBand = "20m"
                ElseIf IntFrequency >= 18068000 AndAlso IntFrequency <= 18168000 Then
                    tmpBand = "17m"
                ElseIf IntFrequency >= 21000000 AndAlso IntFrequency <= 21450000 Then
                    tmpBand = "15m"
                ElseIf IntFrequency >= 24890000 AndAlso IntFrequency <= 24990000 Then
                    tmpBand = "12m"
                ElseIf IntFrequency >= 28000000 AndAlso IntFrequency <= 29700000 Then
                    tmpBand = "10m"
                ElseIf IntFrequency >= 50000000 AndAlso IntFrequency <= 54000000 Then
                    tmpBand = "6m"
                ElseIf IntFrequency >= 144000000 AndAlso IntFrequency <= 148000000 Then
                    tmpBand = "2m"
                ElseIf IntFrequency >= 420000000 AndAlso IntFrequency <= 450000000 Then
                    tmpBand = "70cm"
                End If
                ' The derived band goes into the METERBAND column of the same row, and "None" is
                ' written when no range matched.
                LogBookGrid.Item("METERBAND", e.RowIndex).Value = tmpBand
        End Select

    End Sub

    Private Sub BindingNavigatorDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        ' Deletion needs a current row that is also selected, and the user must confirm it.
        If LogBookGrid.CurrentRow IsNot Nothing AndAlso LogBookGrid.CurrentRow.Selected = True Then
            Dim validRow As DataGridViewRow = New DataGridViewRow()
            validRow = LogBookGrid.CurrentRow
            If validRow IsNot Nothing Then
                Dim result As DialogResult = MessageBox.Show("Are you sure you want to delete the selected row(s)?", "Confirm deleting row(s)", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If (result = DialogResult.Yes) Then
                    If (validRow.DataBoundItem IsNot Nothing) Then
                        ' The position one row back, never below 0, is restored after the reload
                        ' so the view stays near the deleted rows.
                        Dim currentposition As Integer = LogBookBinding.Position
                        currentposition -= 1
                        If currentposition < 0 Then
                            currentposition = 0
                        End If
                        'For removing multiple rows from gridview
                        For Each objRow As DataGridViewRow In LogBookGrid.SelectedRows()
                            ' Deleting the bound DataRow also removes its grid row (under Mono,
                            ' Rows.Remove leaves the DataRow in place). Update then sends the
                            ' deletes.
                            CType(objRow.DataBoundItem, DataRowView).Delete()
                        Next
                        Repository.Update(Me.LogBookData)
                        Me.LogBookData.GetTables()("LogBook").AcceptChanges()
                        ' The reload keeps any active callsign filter.
                        If CurrentCallSign = "" Then
                            Repository.Fill(Me.LogBookData.GetLogBookTable())
                        Else
                            Repository.FillByCallsign(Me.LogBookData.GetLogBookTable(), CurrentCallSign)
                            ViewCompleteLogButton.Enabled = True
                        End If
                        Me.LogBookBinding.Position = currentposition
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub SaveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        LogBookGrid.EndEdit()
        LogBookBinding.EndEdit()
        ' Save repeats the commit-and-write steps of FormClosing without saving the window layout.
        LogBookBinding.MoveNext()
        Repository.Update(Me.LogBookData)
        Me.LogBookData.GetTables()("LogBook").AcceptChanges()
    End Sub

    Private Sub frmLogBook_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form stays hidden while the stored location, size and column layout are applied, so
        ' the user does not see it rearrange.
        Me.SuspendLayout()
        Me.Visible = False
        Dim UserSettings As New PreferencesStore
        Me.Location = UserSettings.GetLogWindowLocation()
        Me.Size = UserSettings.GetLogWindowSize()
        Dim tmpColumnSettings As String = UserSettings.GetLogBookColumns()
        ' Splitting the stored "index,width,visible," list gives three entries per column plus a
        ' trailing empty one. uCount walks the entries and uIndexCount counts columns.
        Dim AryColumnSettings() As String = tmpColumnSettings.Split(","c)
        Dim uCount As Integer = 0
        Dim uIndexCount As Integer = 0
        ' Reads the triples back in the same column order as FormClosing writes them. A missing or
        ' unparsable entry falls back to the column's position, a width of 70 (at least the
        ' column's minimum width; under Mono a smaller width throws), and visible.
        For Each DGCol As DataGridViewColumn In LogBookGrid.Columns
            Try
                ' A missing index, an out-of-range index or text that does not parse all throw,
                ' and the fallback uses the column's position in the collection.
                DGCol.DisplayIndex = Int32.Parse(AryColumnSettings(uCount))
            Catch
                DGCol.DisplayIndex = uIndexCount
            End Try
            uCount = uCount + 1
            uIndexCount = uIndexCount + 1
            Try
                DGCol.Width = Int32.Parse(AryColumnSettings(uCount))
            Catch
                DGCol.Width = Math.Max(70, DGCol.MinimumWidth)
            End Try
            uCount = uCount + 1
            Try
                DGCol.Visible = Boolean.Parse(AryColumnSettings(uCount))
            Catch
                DGCol.Visible = True
            End Try
            uCount = uCount + 1
        Next
        ' Loads the callsign's rows if one was set before the form opened; otherwise the whole
        ' log. Moving to the last row then shows the newest entry.
        If CurrentCallSign = "" Then
            Repository.Fill(Me.LogBookData.GetLogBookTable())
        Else
            Repository.FillByCallsign(Me.LogBookData.GetLogBookTable(), CurrentCallSign)
            ViewCompleteLogButton.Enabled = True
        End If
        Me.LogBookBinding.MoveLast()
        Me.ResumeLayout()
        Me.Visible = True
    End Sub

    Private Sub bnLogBookNavigator_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogBookNavigator.MouseHover
        ' Resting the pointer on the navigator gives it focus.
        Me.LogBookNavigator.Focus()
    End Sub

    Private Sub tsmExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmExport.Click
        Dim frmProgress As New ExportProgressForm()
        With New OperatorInfo
            SaveFileDialog1.Title = "Export to"
            SaveFileDialog1.DefaultExt = ".ADI"
            SaveFileDialog1.Filter = "ADIF Files|*.adi"
            SaveFileDialog1.InitialDirectory = ".\"
            ' The suggested file name is the operator's callsign with "/" replaced by "_", because
            ' "/" cannot appear in a file name.
            SaveFileDialog1.FileName = .GetCallsign.Replace("/"c, "_"c) & ".adi"
            SaveFileDialog1.CheckFileExists = False
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                Dim reader As StreamReader = New StreamReader(ExportAdifFileLocation() & "\ADIF2keywords.txt")
                ' Holds one ADIF field name per line of the keyword file, with room for at most
                ' 151 names. AdifCount ends as the number read.
                Dim ADIFArray(150) As String
                Dim AdifCount As Integer = 0
                While reader.Peek <> -1
                    ADIFArray(AdifCount) = reader.ReadLine
                    AdifCount = AdifCount + 1
                End While
                reader.Close()
                Dim iKeywordCount As Integer = AdifCount
                Dim fName As String = SaveFileDialog1.FileName
                ' The writer is closed in the Finally block even if an export step throws.
                Dim objWriter As StreamWriter = New StreamWriter(fName)
                Try
                frmProgress.StatusLabel.Text = "Exporting selected entries to: " & System.IO.Path.GetFileName(fName)
                frmProgress.OkButton.Enabled = False
                frmProgress.Show()
                frmProgress.Refresh()
                Dim VersieStr As String = ""
                Dim ThisApp As New Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase
                ' A network-deployed copy reports its deployment version; any other copy reports
                ' the assembly version.
                If (ThisApp.IsNetworkDeployed) Then

                    VersieStr = "Version " & System.Deployment.Application.ApplicationDeployment.CurrentDeployment.CurrentVersion.ToString

                Else

                    VersieStr = "Version " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString

                End If
                ' The header text ends with <EOH> and CRLF; records follow, each ending in <EOR>
                ' and CRLF.
                objWriter.Write("Log export from TelteRix " & VersieStr & " by N0CALL" & Chr(13) & Chr(10) & "<EOH>" & Chr(13) & Chr(10))
                Dim intExportCount As Integer = 0
                For Each dataGridviewRowIs As DataGridViewRow In LogBookGrid.SelectedRows
                    ' Each selected grid row is looked up again by its ID column, and the first
                    ' returned row supplies the export fields.
                    Dim currentQSO As TelteRix.calritraDataSet.LogbookExportDataTable = LogBookAccess.GetLogbookById(Convert.ToInt32(dataGridviewRowIs.Cells("ID").Value))
                    Dim qsoRow As DataRow = currentQSO.Rows(0)
                    For i As Integer = 0 To iKeywordCount - 1
                        ' SUBMODE is never exported by name; it is written only alongside MODE
                        ' below. Empty fields are omitted, and each written field takes the ADIF
                        ' form <NAME:length>value.
                        If Not (ADIFArray(i).ToLower = "submode") Then
                            If (qsoRow.Item(ADIFArray(i)).ToString.Length > 0) Then
                                If (ADIFArray(i).ToLower = "cnty") Then
                                    Dim Prefix As String = qsoRow.Item("CALL").ToString.Substring(0, 1)
                                    Dim regCNTY As Regex = New Regex("[A-z][A-z],[A-z]+")
                                    ' For a call starting with K, N, A or W that has a two-letter
                                    ' STATE and a county not already in "xx,name" form, the state
                                    ' is put in front. For example, STATE "ST" and CNTY "Name"
                                    ' give "<CNTY:7>ST,Name".
                                    If ((Prefix = "K" Or Prefix = "N" Or Prefix = "A" Or Prefix = "W") And (qsoRow.Item("STATE").ToString.Length = 2) And (qsoRow.Item("CNTY").ToString.Length > 0) And (regCNTY.IsMatch(qsoRow.Item("CNTY").ToString) = False)) Then
                                        Dim FullCounty As String = qsoRow.Item("STATE").ToString & "," & qsoRow.Item("CNTY").ToString
                                        objWriter.Write("<" & ADIFArray(i) & ":" & FullCounty.Length.ToString & ">" & FullCounty & " ")
                                    Else
                                        objWriter.Write("<" & ADIFArray(i) & ":" & qsoRow.Item(ADIFArray(i)).ToString.Length.ToString & ">" & qsoRow.Item(ADIFArray(i)).ToString & " ")
                                    End If
                                Else
                                    If (ADIFArray(i).ToLower = "mode") Then
                                        Dim modeToWrite As String = ""
                                        Dim submodeToWrite As String = ""
                                        ' "PSK31" is written as MODE PSK plus SUBMODE PSK31, while
                                        ' a bare "PSK" gets no submode.
                                        If qsoRow.Item(ADIFArray(i)).ToString.StartsWith("PSK") Then
                                            modeToWrite = "PSK"
                                            If qsoRow.Item(ADIFArray(i)).ToString.Length > 3 Then
                                                submodeToWrite = qsoRow.Item(ADIFArray(i)).ToString
                                            Else
                                                submodeToWrite = ""
                                            End If
                                        ElseIf qsoRow.Item(ADIFArray(i)).ToString.StartsWith("QPS") Then
                                            modeToWrite = "PSK"
                                            submodeToWrite = qsoRow.Item(ADIFArray(i)).ToString

                                        ElseIf qsoRow.Item(ADIFArray(i)).ToString.StartsWith("MFS") Then
                                            modeToWrite = "MFSK"
                                            ' "MFSK16" is written as MODE MFSK plus SUBMODE
                                            ' MFSK16, while a bare "MFSK" gets no submode.
                                            If qsoRow.Item(ADIFArray(i)).ToString.Length > 4 Then
                                                submodeToWrite = qsoRow.Item(ADIFArray(i)).ToString
                                            Else
                                                submodeToWrite = ""
                                            End If
                                        ElseIf qsoRow.Item(ADIFArray(i)).ToString.StartsWith("RTTY") Then
                                            modeToWrite = "RTTY"
                                            submodeToWrite = ""
                                        Else
                                            modeToWrite = qsoRow.Item(ADIFArray(i)).ToString
                                            submodeToWrite = ""
                                        End If
                                        objWriter.Write("<" & ADIFArray(i) & ":" & modeToWrite.Length.ToString & ">" & modeToWrite & " ")
                                        If Not submodeToWrite = "" Then objWriter.Write("<SUBMODE:" & submodeToWrite.Length.ToString & ">" & submodeToWrite & " ")
                                    Else
                                        objWriter.Write("<" & ADIFArray(i) & ":" & qsoRow.Item(ADIFArray(i)).ToString.Length.ToString & ">" & qsoRow.Item(ADIFArray(i)).ToString & " ")
                                    End If
                                End If
                            End If
                        End If
                    Next
                    objWriter.Write("<EOR>" & Chr(13) & Chr(10))
                    intExportCount = intExportCount + 1
                    ' Integer percentage of the selected rows done so far. With three rows it
                    ' reads 33, 66 and then 100.
                    Dim ProgressValue As Integer = ((intExportCount * 100) \ LogBookGrid.SelectedRows.Count)
                    'Due to rounding issues we need the check below
                    If ProgressValue > 100 Then
                        ProgressValue = 100
                    End If
                    frmProgress.ExportProgress.Value = ProgressValue
                    frmProgress.Refresh()
                Next
                Finally
                    objWriter.Close()
                End Try
                ' After the writer closes, the bar is set to full and OK is enabled so the user
                ' can dismiss the progress window.
                frmProgress.ExportProgress.Value = 100
                frmProgress.Refresh()
                frmProgress.OkButton.Enabled = True
            End If
        End With
    End Sub

End Class
