' Each test gets a fresh data folder holding the logbook.mdb the build made from logbook.sql.
Public Class DataLayerTests
    ''' <summary>
    ''' A folder from UseNewDataFolder, made for this test instance; every file a test writes goes
    ''' here.
    ''' </summary>
    Private ReadOnly dataDir As String

    ''' <summary>
    ''' The test framework builds a new instance for each test, so this runs before every test and
    ''' each one starts from the build's empty logbook.
    ''' </summary>
    Public Sub New()
        dataDir = UseNewDataFolder()
        ' File.Copy without overwrite would throw if the file existed; the folder is new, so it
        ' does not.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "logbook.mdb"), Path.Combine(dataDir, "logbook.mdb"))
        ' The folder is set both in Program.DataDirectory and in the AppDomain's DataDirectory
        ' data, the same pair MainFormTests.OpenMain sets.
        Program.DataDirectory = dataDir
        AppDomain.CurrentDomain.SetData("DataDirectory", dataDir)
    End Sub

    ''' <summary>
    ''' Reads a non-public instance field. Pass declaring when the field belongs to a base class
    ''' such as FileDialog, because GetField on the derived type does not return a base class's
    ''' private fields. An unknown name makes GetField give Nothing, and the call then throws.
    ''' </summary>
    Friend Shared Function Field(owner As Object, name As String, Optional declaring As Type = Nothing) As Object
        Return If(declaring, owner.GetType()).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(owner)
    End Function

    ' Answers the next file dialog with a path and its OK button, from a timer the modal loop runs.
    Friend Shared Sub AnswerFileDialog(dialog As FileDialog, fileName As String)
        ' A Windows Forms timer ticks on the UI thread, so it keeps firing inside the modal loop
        ' of ShowDialog; that is how the answer reaches a dialog that blocks its caller.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim f As Form = CType(Field(dialog, "form", GetType(FileDialog)), Form)
                               ' Until the dialog's form exists and is shown, each tick returns
                               ' and polling goes on.
                               If f Is Nothing OrElse Not f.Visible Then Return
                               ' Stopped before acting, so the file name is entered and confirmed
                               ' only once.
                               t.Stop()
                               CType(Field(dialog, "fileNameComboBox", GetType(FileDialog)), ComboBox).Text = fileName
                               ' Invokes the dialog's own open/save button handler, as a click on
                               ' OK would. The field and method names are non-public members of
                               ' the FileDialog implementation the tests run on.
                               GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dialog, {Nothing, EventArgs.Empty})
                           End Sub
        t.Start()
    End Sub

    ' Types text into a cell of the grid as a user does, then leaves the cell; message boxes are closed.
    Private Shared Sub EditCell(grid As DataGridView, row As Integer, column As String, text As String)
        ' AnswerMessageBoxes closes any message box the edit raises, such as one from a value the
        ' grid refuses.
        AnswerMessageBoxes(Sub()
                               grid.CurrentCell = grid.Rows(row).Cells(column)
                               grid.BeginEdit(True)
                               grid.EditingControl.Text = text
                               ' Moving the current cell to COMMENT leaves the edited cell, and
                               ' that commits the typed text through the grid's validation.
                               grid.CurrentCell = grid.Rows(row).Cells("COMMENT")
                               ' An edit the grid kept (a failed commit) is dropped.
                               grid.CancelEdit()
                           End Sub)
    End Sub

    ''' <summary>
    ''' Answers the first message box that appears with Yes, then stops. It polls until a box shows,
    ''' so it must be armed before the action that opens one.
    ''' </summary>
    Private Shared Sub AnswerMessageBoxYes()
        Dim t As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.GetType().Name = "MessageBoxForm" Then
                                       t.Stop()
                                       f.DialogResult = DialogResult.Yes
                                       Return
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ''' <summary>
    ''' Shows the form without blocking and pumps messages until the label gets text or 20 seconds
    ''' pass. It returns "" on timeout, so an assertion on the text also catches a hang.
    ''' </summary>
    Private Shared Function ShowUntil(f As Form, label As Label) As String
        f.Show()
        Dim until As DateTime = DateTime.Now.AddSeconds(20)
        ' DoEvents lets the timers from AnswerFileDialog and the form's own work run during the
        ' wait.
        While label.Text = "" AndAlso DateTime.Now < until
            Application.DoEvents()
        End While
        f.Close()
        Return label.Text
    End Function

    ''' <summary>
    ''' Writes text to in.adi, arms the file dialog answer, and runs the import form; it returns the
    ''' completion text, for example "2 log entries imported!".
    ''' </summary>
    Private Function ImportAdif(text As String) As String
        Dim adi As String = Path.Combine(dataDir, "in.adi")
        File.WriteAllText(adi, text)
        Dim f As New AdifImportForm()
        ' The answer is armed before ShowUntil shows the form, because the dialog opens while the
        ' form is being shown.
        AnswerFileDialog(f._openFileDialog, adi)
        Return ShowUntil(f, f._completeLabel)
    End Function

    ''' <summary>
    ''' Reads the logbook table again from the database, so it shows what was stored rather than
    ''' what a grid holds.
    ''' </summary>
    Private Shared Function LogRows() As Data.DataRow()
        Return New DataTableAdapter().GetLogbook().Rows.Cast(Of Data.DataRow)().ToArray()
    End Function

    ''' <summary>
    ''' The second record has no BAND and no NAME but has FREQ and SUBMODE. It checks that 14.080
    ''' gives 20m, that PSK with submode PSK31 is stored as mode PSK31, and that the missing NAME is
    ''' stored as NULL.
    ''' </summary>
    Private Const TwoQsos As String = "made-up log <EOH>" & vbCrLf &
        "<CALL:6>DL1ABC <BAND:3>20m <MODE:4>RTTY <QSO_DATE:8>20240101 <TIME_ON:4>1200 <NAME:4>Hans <EOR>" & vbCrLf &
        "<CALL:5>G4XYZ <FREQ:6>14.080 <MODE:3>PSK <SUBMODE:5>PSK31 <QSO_DATE:8>20240102 <TIME_ON:4>1300 <EOR>" & vbCrLf

    <Fact>
    Public Sub LoggingAQsoWritesALogBookRow()
        Dim repo As New LogBookRepository()
        ' The arguments are positional; per the assertions, the third gives MODE, the second of
        ' the two reports (579) gives RST_SENT, and the last two give QSL_VIA and COUNTRY.
        repo.InsertQso("Hans", "Berlin", "PSK31", "cmt", "20m", "20240101", "120000", "DL1ABC", "599", "579", "50", "14.070000", "JO62", "EU-001", "001", "002", "BE", "Mitte", "note", "14", "28", "DL0QSL", "Germany")
        Dim row As Data.DataRow = LogRows().Single()
        Assert.Equal("DL1ABC|Hans|Berlin|PSK31|579|DL0QSL|Germany", String.Join("|", {row("CALL"), row("NAME"), row("QTH"), row("MODE"), row("RST_SENT"), row("QSL_VIA"), row("COUNTRY")}))
        Assert.Equal(1, repo.CountByCallsign("DL1ABC"))
    End Sub

    <Fact>
    Public Sub LogBookWindowViewsFindsAddsEditsAndDeletes()
        ImportAdif(TwoQsos)
        Dim f As New LogBookForm()
        f.Show()
        Dim table As Data.DataTable = f.LogBookData.GetTables()("LogBook")
        Assert.Equal(2, table.Rows.Count)
        ' TrySelectCallsign gives False when no row has the call, and on a match narrows the table
        ' to that call's rows: 2 rows become 1.
        Assert.False(f.TrySelectCallsign("N0BODY"))
        Assert.True(f.TrySelectCallsign("G4XYZ"))
        Assert.Equal(1, table.Rows.Count)
        f.AddNewButton.PerformClick()
        ' AddNewButton brings all rows back and appends a new row whose call is EDIT, at grid
        ' index 2.
        Assert.Equal("DL1ABC G4XYZ EDIT", String.Join(" ", table.Rows.Cast(Of Data.DataRow)().Select(Function(r) r("CALL"))))
        ' Typed k1abc is stored as K1ABC, and FREQ 3.580000 gives band 80m. The new row keeps
        ' today's UTC date, as the final assertion shows.
        EditCell(f.LogBookGrid, 2, "CALL", "k1abc")
        EditCell(f.LogBookGrid, 2, "FREQ", "3.580000")
        ' Row 1 is G4XYZ: 01-Jan-2024 is stored as 20240101, and 12:34:56 as 123456.
        EditCell(f.LogBookGrid, 1, "QSODATE", "01-Jan-2024")
        EditCell(f.LogBookGrid, 1, "TIMEON", "12:34:56")
        ' Row 0 (DL1ABC) is made current, the Yes answer is armed, and then Delete removes it
        ' after confirmation.
        f.LogBookGrid.CurrentCell = f.LogBookGrid.Rows(0).Cells("QSODATE")
        AnswerMessageBoxYes()
        f.DeleteButton.PerformClick()
        f.Close()
        Assert.Equal("G4XYZ 20240101 123456 20m|K1ABC " & DateTime.UtcNow.ToString("yyyyMMdd") & " 3.580000 80m",
                     String.Join("|", LogRows().Select(Function(r) r("CALL") & " " & r("QSO_DATE") & " " & If(r("CALL") = "G4XYZ", r("TIME_ON"), r("FREQ")) & " " & r("BAND"))))
    End Sub

    <Fact>
    Public Sub AdifExportWritesTheWholeLog()
        ImportAdif(TwoQsos)
        Dim adi As String = Path.Combine(dataDir, "out.adi")
        Dim f As New AdifExportForm()
        AnswerFileDialog(f._saveDialog, adi)
        ' The export form writes every row in the log and reports the count on its status label.
        Assert.Equal("2 log entries exported!", ShowUntil(f, f._statusLabel))
        Dim text As String = File.ReadAllText(adi)
        ' Fields are written in alphabetical order (BAND, CALL, MODE, NAME, QSO_DATE, TIME_ON),
        ' not in the order the import file had them.
        Assert.Contains("<BAND:3>20m <CALL:6>DL1ABC <MODE:4>RTTY <NAME:4>Hans <QSO_DATE:8>20240101 <TIME_ON:4>1200 <EOR>", text)
        ' The stored mode PSK31 is split back into MODE PSK and SUBMODE PSK31.
        Assert.Contains("<MODE:3>PSK <SUBMODE:5>PSK31 ", text)
    End Sub

    <Fact>
    Public Sub LogBookExportWritesTheSelectedRows()
        ImportAdif(TwoQsos)
        Dim adi As String = Path.Combine(dataDir, "sel.adi")
        Dim f As New LogBookForm()
        f.Show()
        ' Only row 1 (G4XYZ) is selected, so the export must leave DL1ABC out.
        f.LogBookGrid.Rows(1).Selected = True
        AnswerFileDialog(CType(Field(f, "_SaveFileDialog1"), FileDialog), adi)
        ' The menu handler is invoked directly by reflection; it runs the save dialog answered
        ' above.
        f.GetType().GetMethod("tsmExport_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {Nothing, EventArgs.Empty})
        f.Close()
        Dim text As String = File.ReadAllText(adi)
        Assert.Contains("<CALL:5>G4XYZ ", text)
        Assert.DoesNotContain("DL1ABC", text)
    End Sub

    <Fact>
    Public Sub AdifImportAddsTheRecordsOfTheFile()
        ' Under a culture with a decimal comma, the FREQ 14.080 still gives 20m.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' de-DE uses a decimal comma, so parsing "14.080" by the current culture would not give
        ' 14.08 MHz; the band assertion proves the import parses independently of culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Equal("2 log entries imported!", ImportAdif(TwoQsos))
        Finally
            ' Restored in Finally, so a failed import does not leave later tests running under
            ' de-DE.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Dim rows As Data.DataRow() = LogRows()
        Assert.Equal("DL1ABC 20m RTTY|G4XYZ 20m PSK31", String.Join("|", rows.Select(Function(r) r("CALL") & " " & r("BAND") & " " & r("MODE"))))
        ' An empty field is stored as NULL.
        Assert.True(rows(1).IsNull("NAME"))
    End Sub

    <Fact>
    Public Sub AdifImportSkipsAQsoAlreadyInTheLog()
        ImportAdif(TwoQsos)
        ' DL1ABC is the same record again and G4ZZZ is new, so only G4ZZZ is added and the log
        ' holds three rows.
        ImportAdif(TwoQsos.Replace("G4XYZ", "G4ZZZ"))
        Assert.Equal("DL1ABC G4XYZ G4ZZZ", String.Join(" ", LogRows().Select(Function(r) r("CALL"))))
    End Sub

    <Fact>
    Public Sub AdifImportOfAFileWithoutRecordsReportsIt()
        ' With no EOR after the header there is no record, so nothing is written.
        Assert.Equal("Empty ADIF file, nothing to import!", ImportAdif("header only <EOH>" & vbCrLf))
        Assert.Empty(LogRows())
        ' A file name that does not exist is refused by the dialog, which the user then cancels.
        Dim f As New AdifImportForm()
        AnswerFileDialog(f._openFileDialog, Path.Combine(dataDir, "missing.adi"))
        ' When the dialog's message box about the missing file appears, this closes it and invokes
        ' the dialog's Cancel handler; the form then reports "Nothing imported!".
        Dim cancel As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler cancel.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(o) o.GetType().Name = "MessageBoxForm").ToList()
                                        cancel.Stop()
                                        box.Close()
                                        GetType(FileDialog).GetMethod("OnClickCancelButton", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f._openFileDialog, {Nothing, EventArgs.Empty})
                                    Next
                                End Sub
        cancel.Start()
        Assert.Equal("Nothing imported!", ShowUntil(f, f._completeLabel))
        ' Stopped here as well, in case no message box appeared and the tick never stopped it.
        cancel.Stop()
    End Sub

    <Fact>
    Public Sub PrefixFileImportThenLookupFindsTheCountry()
        Dim dat As String = Path.Combine(dataDir, "cty.dat")
        ' Each entry is colon-separated, ending in a list of prefixes closed by ";". DA, DL, G and
        ' M make 4 prefixes, hence "4 log entries imported!".
        File.WriteAllText(dat, "Germany:14:28:EU:51.00:-10.00:-1.0:DL:" & vbCrLf & "    DA,DL;" & vbCrLf &
                               "England:14:27:EU:52.77:1.47:0.0:G:G,M;" & vbCrLf)
        Dim f As New PrefixImportForm()
        AnswerFileDialog(CType(Field(f, "openFileDialog1"), FileDialog), dat)
        Assert.Equal("4 log entries imported!", ShowUntil(f, f._completeLabel))
        Dim lookup As New PrefixLookup()
        ' The first six values of FindPrefix are the matched prefix, the entry's main prefix,
        ' country, the two zones and continent; DL1ABC gives DL|DL|Germany|14|28|EU.
        Assert.Equal("DL|DL|Germany|14|28|EU", String.Join("|", lookup.FindPrefix("DL1ABC").Take(6)))
        ' M0XYZ matches the prefix M from the England entry; index 2 holds the country.
        Assert.Equal("England", lookup.FindPrefix("M0XYZ")(2))
        ' A callsign no prefix matches gives an array of Nothing.
        Assert.True(lookup.FindPrefix("ZZ9").All(Function(v) v Is Nothing))
        ' A file with a damaged record fails: the prefixes already there stay, and Close stays
        ' enabled. The Load handler is run directly, as the program's menu does through ShowDialog.
        File.WriteAllText(dat, "Germany:14:28:EU;" & vbCrLf)
        f = New PrefixImportForm()
        AnswerFileDialog(CType(Field(f, "openFileDialog1"), FileDialog), dat)
        ' The record stops after four fields, so the Load handler throws, and Invoke wraps the
        ' exception in TargetInvocationException.
        Assert.Throws(Of Reflection.TargetInvocationException)(Sub() f.GetType().GetMethod("frmImpotPrefixFile_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty}))
        Assert.True(f._closeButton.Enabled)
        f.Dispose()
        ' The lookup made before the failed import still finds Germany, so the failure left the
        ' stored prefixes as they were.
        Assert.Equal("Germany", lookup.FindPrefix("DL1ABC")(2))
    End Sub

    <Fact>
    Public Sub FirstRunInstallMakesTheDataFolderFromBesideTheExe()
        ' Deleting the folder makes the next call behave like a first run; InstallDataFiles
        ' returns True when it copied files and False when all were already there.
        Directory.Delete(dataDir, True)
        Assert.True(New DataFolderSetup().InstallDataFiles())
        Assert.True({"ADIF2keywords.txt", "logbook.mdb", "schema.ini", "Preferences.xml", "Macros.xml"}.All(Function(n) File.Exists(Path.Combine(dataDir, n))))
        ' A second run finds the files there and reports it.
        Assert.False(New DataFolderSetup().InstallDataFiles())
        ' A run after the logbook was deleted puts it back beside the files that are there.
        File.Delete(Path.Combine(dataDir, "logbook.mdb"))
        ' Only the missing logbook has to be copied back, and that still counts as an install, so
        ' the call returns True.
        Assert.True(New DataFolderSetup().InstallDataFiles())
        Assert.True(File.Exists(Path.Combine(dataDir, "logbook.mdb")))
    End Sub

End Class
