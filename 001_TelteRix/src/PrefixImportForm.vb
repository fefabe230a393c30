''' <summary>
''' Flattens a prefix data file to one line per prefix in a temp text file, then loads its lines
''' into Prefixes in one transaction.
''' </summary>
Public NotInheritable Class PrefixImportForm

    ''' <summary>
    ''' Builds the designer-created controls that the Load handler uses: the file dialog, the
    ''' progress bar, the label and the close button.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Nothing happens unless the user picks a .dat file. Each record gives one temp-file line per
    ''' listed prefix. The Prefixes table is then emptied and refilled from that temp file, and the
    ''' label reports how many prefix rows were written.
    ''' </summary>
    Private Sub frmImpotPrefixFile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        openFileDialog1.DefaultExt = ".DAT"
        openFileDialog1.Filter = "DAT Files|*.dat"
        openFileDialog1.InitialDirectory = ".\"
        openFileDialog1.FileName = "*.dat"
        openFileDialog1.CheckFileExists = True

        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim connString As String


            Dim tempfile As New System.IO.StreamWriter(Program.DataDirectory & "\tempprefixfile.txt")


            Dim nowPercent As Integer = 0
            Dim intEntriesRead As Integer = 0
            Dim intTotalEntries As Integer = 5200
            Dim strFileName As String = openFileDialog1.FileName

            Dim sr As New System.IO.StreamReader(strFileName)
            Dim r As String = ""

            ' Lines are joined with no separator until the buffer ends in ";". A record split as
            ' "...:K," and "KA;" becomes "...:K,KA;". Trailing text with no closing ";" is never
            ' processed.
            While sr.Peek() <> -1
                r = r + sr.ReadLine()

                If r.EndsWith(";") Then
                    r = r.Substring(0, r.Length - 1)
                    ' A record needs at least nine colon-separated fields (indices 0 to 8), or the
                    ' reads below throw IndexOutOfRangeException.
                    Dim US() As String = r.Split(":")
                    Dim mark As String = US(0).Trim
                    Dim nwm As String = US(1).Trim
                    Dim ituz As String = US(2).Trim
                    Dim cqz As String = US(3).Trim
                    Dim lat As String = US(4).Trim
                    Dim lon As String = US(5).Trim
                    Dim utc As String = US(6).Trim
                    Dim invalid As String = "0"
                    Dim hasSubPrefixes As String = "0"


                    ' The "*" test runs on the untrimmed field, so the "*" must be its first
                    ' character. It is stripped before the country is stored.
                    If US(7).StartsWith("*") Then invalid = "1"
                    Dim country As String = US(7).Trim
                    country = country.TrimStart("*")

                    Dim pfxs As String = US(8).Trim
                    Dim allpfxs() As String = pfxs.Split(",")


                    For g As Integer = 0 To allpfxs.Length - 1
                        ' Each prefix starts from the record's own values, so an override taken
                        ' from one prefix's brackets does not carry over to the next prefix.
                        nwm = US(1).Trim
                        ituz = US(2).Trim
                        cqz = US(3).Trim
                        lat = US(4).Trim
                        lon = US(5).Trim
                        utc = US(6).Trim

                        Dim tpfx As String = allpfxs(g).Trim
                        ' A leading "=" sets hasSubPrefixes to "1" and is removed. For example,
                        ' "=K1ABC(5)" gives the flag "1" and leaves "K1ABC(5)".
                        If tpfx.StartsWith("=") Then
                            hasSubPrefixes = "1"
                            tpfx = tpfx.Substring(1, tpfx.Length - 1)
                        Else
                            hasSubPrefixes = "0"

                        End If


                        Dim pfx As String = ""
                        ' Get the proper Prefix without ITZ / nwm.....ect

                        Dim InAcsii() As Char = {"["c, "("c, _
                            "<"c, "{"c, "~"c}

                        ' The length expression reduces to iBracket, so pfx is the text before the
                        ' first bracket character. For example, "K1ABC(5)[8]" gives iBracket 5 and
                        ' pfx "K1ABC".
                        Dim iBracket As Integer = tpfx.IndexOfAny(InAcsii)
                        If Not iBracket = -1 Then
                            pfx = tpfx.Substring(0, tpfx.Length - (tpfx.Length - iBracket))
                        Else
                            pfx = tpfx
                        End If

                        ' Each bracket kind overrides one field with the text it encloses: [] sets
                        ' nwm, () sets ituz, <> sets lat/lon, {} sets cqz and ~~ sets utc. Only
                        ' the first occurrence of each kind counts. A bracket at position 0 is
                        ' skipped because iOpen must be above 0. "K1ABC(5)[8]" yields ituz "5" and
                        ' nwm "8".
                        For i As Integer = 0 To InAcsii.Length - 1
                            Dim iOpen As Integer = tpfx.IndexOf(InAcsii(i))
                            If iOpen > 0 Then
                                Dim iClose As Integer = 0
                                Select Case i
                                    Case 0
                                        iClose = tpfx.IndexOf("]")
                                        nwm = tpfx.Substring(iOpen + 1, iClose - iOpen - 1)
                                    Case 1
                                        iClose = tpfx.IndexOf(")")
                                        ituz = tpfx.Substring(iOpen + 1, iClose - iOpen - 1)
                                    Case 2
                                        iClose = tpfx.IndexOf(">")
                                        ' The enclosed text is split on "/". For example,
                                        ' "<40.0/-75.0>" gives lat "40.0" and lon "-75.0".
                                        Dim cc = tpfx.Substring(iOpen + 1, iClose - iOpen - 1)
                                        Dim aLatLon() As String = cc.Split("/")
                                        lat = aLatLon(0)
                                        lon = aLatLon(1)
                                    Case 3
                                        iClose = tpfx.IndexOf("}")
                                        cqz = tpfx.Substring(iOpen + 1, iClose - iOpen - 1)
                                    Case 4
                                        ' The search starts after the opening "~" because both
                                        ' delimiters are the same character.
                                        iClose = tpfx.IndexOf("~", iOpen + 1)
                                        utc = tpfx.Substring(iOpen + 1, iClose - iOpen - 1)
                                End Select
                            End If
                        Next
                        ' The INSERT below takes these eleven fields in order, so they must match
                        ' the column order of Prefixes.
                        tempfile.Write(pfx & ";" & country & ";" & mark & ";" & nwm & ";" & ituz & ";" & cqz & ";" & lat & ";" & lon & ";" & utc & ";" & invalid.ToString & ";" & hasSubPrefixes.ToString & ";")
                        ' Because every row ends in ";", splitting a row gives twelve pieces. The
                        ' last piece is empty, and only the first eleven are used at import.
                        tempfile.Write(vbCrLf)


                        ' Update progressbar
                        intEntriesRead = intEntriesRead + 1
                        ' Progress is measured against a fixed estimate of 5200 prefixes and
                        ' rounded up. 2600 gives 50 and 2601 gives 51. Counts beyond the estimate
                        ' are capped at 100 on the next line.
                        nowPercent = CInt(Math.Ceiling(CDec(intEntriesRead) / CDec(intTotalEntries) * 100))
                        If nowPercent > 100 Then nowPercent = 100
                        Me._importProgressBar.Value = nowPercent
                        Me._importProgressBar.Refresh()
                    Next
                    r = ""
                End If
            End While

            ' Both files are closed before the import so the temp file is fully written before
            ' ReadAllLines reopens it.
            sr.Close()
            tempfile.Close()
            _closeButton.Enabled = False
            Me.UseWaitCursor = True


            'Import entire TEMP Text datafile into the PREFIX Data table.
            connString = "Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & Program.DataDirectory & "\logbook.mdb;Jet OLEDB:Global Partial Bulk Ops=1"
            Dim conn As New Mono.Data.Sqlite.SqliteConnection(connString)
            ' The table is emptied only once the whole file has been read, so a file that fails to
            ' read leaves it as it was.
            Dim iCommand As String = "DELETE FROM Prefixes"
            Dim dbdelcommand As New Mono.Data.Sqlite.SqliteCommand(iCommand, conn)
            ' The delete runs on its own connection and is complete before the insert transaction
            ' begins.
            conn.Open()
            dbdelcommand.ExecuteNonQuery()
            conn.Close()
            Dim con As New Mono.Data.Sqlite.SqliteConnection(connString)
            ' Each line of the temp file is one row of eleven fields; an empty field is stored as NULL.
            Dim iProperty As String = "INSERT INTO Prefixes VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?);"
            ' One command is reused for every row. Its parameters are cleared and re-added per
            ' line, unnamed and in order, to match the eleven "?" placeholders.
            Dim dbcommand As New Mono.Data.Sqlite.SqliteCommand(iProperty, con)
            con.Open()
            ' All inserts are committed together once the last line has been added.
            Dim importTransaction As Mono.Data.Sqlite.SqliteTransaction = con.BeginTransaction()
            For Each tempLine As String In System.IO.File.ReadAllLines(Program.DataDirectory & "\tempprefixfile.txt")
                Dim fields() As String = tempLine.Split(";"c)
                dbcommand.Parameters.Clear()
                For i As Integer = 0 To 10
                    ' Each line must have at least eleven fields, or fields(i) throws.
                    dbcommand.Parameters.AddWithValue(Nothing, If(fields(i) = "", CObj(DBNull.Value), fields(i)))
                Next
                dbcommand.ExecuteNonQuery()
            Next
            importTransaction.Commit()
            con.Close()
            ' The temp file is deleted only after the commit. If an exception occurs earlier, the
            ' file stays in the data directory.
            Dim f As New System.IO.FileInfo(Program.DataDirectory & "\tempprefixfile.txt")
            If f.Exists Then f.Delete()

            nowPercent = 100
            Me._importProgressBar.Value = nowPercent
            Me._importProgressBar.Refresh()

            ' intEntriesRead counts prefix rows, not source records, so one record listing three
            ' prefixes counts as three.
            If intEntriesRead = 0 Then
                Me._completeLabel.Text = "Empty ADIF file, nothing to import!"
            ElseIf intEntriesRead = 1 Then
                Me._completeLabel.Text = "One log entry imported!"
            Else
                Me._completeLabel.Text = intEntriesRead.ToString & " log entries imported!"
            End If

            Me.UseWaitCursor = False
            _closeButton.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Closes the form. The button is disabled while the database import runs.
    ''' </summary>
    Private Sub btnImportPrefixFileClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
End Class

''' <summary>
''' Exception type that carries only a message and adds no state of its own.
''' </summary>
Public NotInheritable Class RigControlException
    Inherits System.ApplicationException

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

End Class
