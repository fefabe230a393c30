''' <summary>
''' Finds the longest stored prefix that the given text starts with and returns that row's first
''' eleven columns as strings.
''' </summary>
Friend NotInheritable Class PrefixLookup
    Public Function FindPrefix(ByVal grid As String) As String()

        Dim sConstr As String = "Provider=Microsoft.JET.OLEDB.4.0;Data Source=" & Program.DataDirectory & "\logbook.mdb;Jet OLEDB:Global Partial Bulk Ops=1"
        Dim dbcconn As New Global.Mono.Data.Sqlite.SqliteConnection(sConstr)
        ' Each prefix gets '%' appended, so the row matches any input that begins with it. Sorting
        ' by prefix length and keeping one row picks the longest match: for input "DL1ABC", with
        ' rows "D" and "DL", "DL" wins.
        Dim sSQLstring As String = "SELECT [P].* FROM [Prefixes] AS [P] WHERE ? LIKE P.[Prefix] || '%' ORDER BY LENGTH([P].[Prefix]) DESC LIMIT 1"
        Dim dbcommandx As New Global.Mono.Data.Sqlite.SqliteCommand(sSQLstring, dbcconn)
        ' Null input becomes an empty string, which binds to the single positional "?"
        ' placeholder.
        dbcommandx.Parameters.AddWithValue("@grid", If(grid, ""))
        Dim dbReaderx As Global.Mono.Data.Sqlite.SqliteDataReader = Nothing
        ' Eleven slots, indices 0 to 10. If no prefix matches, every slot stays Nothing.
        Dim rtn(10) As String

        Try
        dbcconn.Open()
        dbReaderx = dbcommandx.ExecuteReader()
        If dbReaderx.HasRows Then
            dbReaderx.Read()
            rtn(0) = dbReaderx.GetString(0)
            rtn(1) = dbReaderx.GetString(1)
            rtn(2) = dbReaderx.GetString(2)
            rtn(3) = dbReaderx.GetValue(3).ToString
            rtn(4) = dbReaderx.GetValue(4).ToString
            rtn(5) = dbReaderx.GetString(5)
            ' Commas become dots, so a value stored with a comma decimal separator is returned
            ' with a dot.
            rtn(6) = dbReaderx.GetValue(6).ToString.Replace(Char.Parse(","), Char.Parse("."))
            rtn(7) = dbReaderx.GetValue(7).ToString.Replace(Char.Parse(","), Char.Parse("."))
            rtn(8) = dbReaderx.GetValue(8).ToString
            rtn(9) = dbReaderx.GetValue(9).ToString
            rtn(10) = dbReaderx.GetValue(10).ToString
        End If
        Finally
            ' Runs even when the query throws, but the exception still reaches the caller.
            If dbReaderx IsNot Nothing Then dbReaderx.Dispose()
            dbcommandx.Dispose()
        dbcconn.Close()
            dbcconn.Dispose()
        End Try
        Return rtn


    End Function

End Class
