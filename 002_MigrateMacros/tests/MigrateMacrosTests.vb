Imports System.Data

''' <summary>
''' Runs the tool's own Main on a made-up profile tree: LocalApplicationData is pointed (through
''' XDG_DATA_HOME) at Root\&lt;user&gt;\.local\share, so Root holds the profile folders.
''' </summary>
Public Class MigrateMacrosTests
    ''' <summary>
    ''' A fresh GUID-named root for each test instance, so profile trees never mix between tests.
    ''' </summary>
    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "mm" & Guid.NewGuid().ToString("N"))

    Private Function MacroDir(ByVal profile As String) As String
        ' Lays out one profile so that the tool's LocalApplicationData, pointed here through
        ' XDG_DATA_HOME, lands in its TelteRix folder.
        Return Path.Combine(Root, profile, ".local", "share", "TelteRix")
    End Function

    ''' <summary>Writes a macro file with keyName/keyMacro for each key, plus timer when given.</summary>
    Private Sub WriteMacros(ByVal folder As String, ByVal prefix As String, ByVal rows As Integer, Optional ByVal timer As String = Nothing)
        Directory.CreateDirectory(folder)
        Dim table As New DataTable("macro")
        table.Columns.Add("id") : table.Columns.Add("keyName") : table.Columns.Add("keyMacro")
        ' The timer column is added only when a timer is given, which produces a file without the
        ' columns the current format adds.
        If timer IsNot Nothing Then table.Columns.Add("timer")
        For i As Integer = 0 To rows - 1
            Dim row As DataRow = table.NewRow()
            row("id") = (i + 1).ToString : row("keyName") = prefix & i : row("keyMacro") = prefix & " text " & i
            If timer IsNot Nothing Then row("timer") = timer
            table.Rows.Add(row)
        Next
        Dim ds As New DataSet("macros")
        ds.Tables.Add(table)
        ' Writes the schema together with the rows, so ReadMacros can rebuild the columns as
        ' strings.
        ds.WriteXml(Path.Combine(folder, "Macros.xml"), XmlWriteMode.WriteSchema)
    End Sub

    Private Function ReadMacros(ByVal folder As String) As DataTable
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine(folder, "Macros.xml"))
        ' Only one table is ever written, so the first table is the macro table.
        Return ds.Tables(0)
    End Function

    ''' <summary>Runs MigrateMacros.exe under Mono as the README says, with MONO_IOMAP=all.</summary>
    Private Sub RunTool(ByVal user As String)
        ' The exe path is quoted so that a temp path containing spaces still reaches mono as one
        ' argument; the user name follows it.
        Dim start As New Diagnostics.ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MigrateMacros.exe") & """ " & user)
        start.UseShellExecute = False
        ' Points the tool's own LocalApplicationData at the current user's profile under Root, so
        ' it never touches real user data.
        start.EnvironmentVariables("XDG_DATA_HOME") = Path.Combine(Root, Environment.UserName, ".local", "share")
        ' Makes Mono match paths without regard to case, so paths the tool spells differently
        ' still resolve.
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Using tool As Diagnostics.Process = Diagnostics.Process.Start(start)
            tool.WaitForExit()
            ' Any failure of the tool shows up as a nonzero exit code and fails the test.
            Assert.Equal(0, tool.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub OtherProfilesAreBackedUpAndRewrittenInTheCurrentFormat()
        ' Writes an old-format file of 24 macros with no timer column into a profile other than
        ' the one passed to the tool.
        WriteMacros(MacroDir("alice"), "OLD", 24)
        ' A profile folder without a macro folder, used to show the tool leaves such profiles
        ' alone.
        Directory.CreateDirectory(Path.Combine(Root, "nobody"))
        RunTool("bob")
        Dim converted As DataTable = ReadMacros(MacroDir("alice"))
        Assert.Equal("OLD5", converted.Rows(5)("keyName"))
        Assert.Equal("OLD text 5", converted.Rows(5)("keyMacro"))
        ' The converted file gains timer "0", buttonColor "ButtonFace" and defaultColor "True" for
        ' keys that had none.
        Assert.Equal("0", converted.Rows(5)("timer"))
        Assert.Equal("ButtonFace", converted.Rows(5)("buttonColor"))
        Assert.Equal("True", converted.Rows(5)("defaultColor"))
        ' The untouched original is kept in an "Old" subfolder with all 24 rows; row 23 is the
        ' last.
        Assert.Equal("OLD23", ReadMacros(Path.Combine(MacroDir("alice"), "Old")).Rows(23)("keyName"))
        ' No .local tree was created for a profile that had no macros.
        Assert.False(Directory.Exists(Path.Combine(Root, "nobody", ".local")))
    End Sub

    <Fact>
    Public Sub NamedProfileTakesItsValuesFromTheExistingOldCopy()
        ' The profile passed to the tool already holds current-format macros with timer "0".
        WriteMacros(MacroDir("bob"), "NEW", 24, "0")
        ' Its existing Old copy holds different names and timer "30".
        WriteMacros(Path.Combine(MacroDir("bob"), "Old"), "MINE", 24, "30")
        RunTool("bob")
        Dim converted As DataTable = ReadMacros(MacroDir("bob"))
        ' The rewritten file takes its names and timers from the Old copy rather than from the
        ' current file.
        Assert.Equal("MINE7", converted.Rows(7)("keyName"))
        Assert.Equal("30", converted.Rows(7)("timer"))
        ' The Old copy itself is left with its own contents and is not overwritten.
        Assert.Equal("MINE23", ReadMacros(Path.Combine(MacroDir("bob"), "Old")).Rows(23)("keyName"))
    End Sub
End Class
