Option Strict Off
Option Explicit On

'''<summary>
'''Represents the connection and commands used to retrieve and save the LogBook table, the 23
'''columns of the log book window.
'''</summary>
<Global.System.ComponentModel.ToolboxItem(True), _
 Global.System.ComponentModel.DataObjectAttribute(True), _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
Public NotInheritable Class LogBookRepository
    Inherits Global.System.ComponentModel.Component

    ''' <summary>
    ''' Created on first use by GetDataAdapter. Fill and FillByCallsign swap its SelectCommand
    ''' between commands 0 and 1. Update and UpdateRows use the INSERT, UPDATE and DELETE that the
    ''' command builder attached to it produces.
    ''' </summary>
    Private _dataAdapter As Global.Mono.Data.Sqlite.SqliteDataAdapter

    ''' <summary>
    ''' Created from the settings string on first use by GetConnection, or replaced through
    ''' SetConnection. All four commands are bound to whichever connection is current when they are
    ''' built or reassigned.
    ''' </summary>
    Private _connection As Global.Mono.Data.Sqlite.SqliteConnection

    ''' <summary>
    ''' Holds four commands, indexed 0 to 3 as InitCommands describes. They are built once on first
    ''' access and then reused, so their parameter values stay set from one call to the next.
    ''' </summary>
    Private _commands() As Global.Mono.Data.Sqlite.SqliteCommand

    ''' <summary>
    ''' Set to True by the constructor, so each Fill call empties the table before loading. With
    ''' False, rows from repeated fills are added to what the table already holds.
    ''' </summary>
    Private _clearBeforeFill As Boolean

    Public Sub New()
        MyBase.New()
        Me.SetClearBeforeFill(True)
    End Sub

    Protected Friend Function GetDataAdapter() As Global.Mono.Data.Sqlite.SqliteDataAdapter
        If (Me._dataAdapter Is Nothing) Then
            Me.InitializeAdapter()
        End If
        Return Me._dataAdapter
    End Function

    ''' <summary>
    ''' The command builder makes Update's INSERT, UPDATE and DELETE from the current SELECT, which
    ''' holds the key column ID.
    ''' </summary>
    Private Sub InitializeAdapter()
        ' The adapter starts on command 0, the whole log. Later fills reassign SelectCommand
        ' before loading.
        Me._dataAdapter = New Global.Mono.Data.Sqlite.SqliteDataAdapter(Me.GetCommands()(0))
        ' Creating the builder with the adapter is what attaches it. Update and UpdateRows get
        ' their write commands from it even though the local variable is not read again.
        Dim builder As New Global.Mono.Data.Sqlite.SqliteCommandBuilder(Me._dataAdapter)
    End Sub

    Friend Function GetConnection() As Global.Mono.Data.Sqlite.SqliteConnection
        If (Me._connection Is Nothing) Then
            Me.InitConnection()
        End If
        Return Me._connection
    End Function

    Friend Sub SetConnection(ByVal value As Global.Mono.Data.Sqlite.SqliteConnection)
        ' The field is stored before the loop. If GetCommands has to build the commands now,
        ' InitCommands already picks up the new connection through GetConnection.
        Me._connection = value
        Dim i As Integer = 0
        Do While (i < Me.GetCommands().Length)
            Me.GetCommands()(i).Connection = value
            i = (i + 1)
        Loop
    End Sub

    Friend Sub SetTransaction(ByVal value As Global.Mono.Data.Sqlite.SqliteTransaction)
        ' Applies the same transaction, or Nothing to clear it, to all four commands. This lets a
        ' caller group inserts and queries into one unit.
        Dim i As Integer = 0
        Do While (i < Me.GetCommands().Length)
            Me.GetCommands()(i).Transaction = value
            i = (i + 1)
        Loop
    End Sub

    Private Sub InitConnection()
        Me._connection = New Global.Mono.Data.Sqlite.SqliteConnection()
        ' This only assigns the connection string. The connection stays closed until Execute or
        ' the adapter opens it.
        Me._connection.ConnectionString = Global.TelteRix.Properties.Settings.Default.logbookConnectionString1
    End Sub

    Private Function GetCommands() As Global.Mono.Data.Sqlite.SqliteCommand()
        If (Me._commands Is Nothing) Then
            Me.InitCommands()
        End If
        Return Me._commands
    End Function

    ''' <summary>
    ''' 0: the whole log; 1: one callsign, matched exactly; 2: the count for one callsign; 3: the
    ''' QSO insert of the entry panel.
    ''' </summary>
    Private Sub InitCommands()
        Dim selectLog As String = "SELECT ID, BAND, [CALL], CNTY, COMMENT, COUNTRY, CQZ, FREQ, GRIDSQUARE, IOTA, ITUZ, MODE, NAME, NOTES, QSO_DATE, QTH, RST_RCVD, RST_SENT, SRX_STRING, STATE, STX_STRING, TIME_ON, TX_PWR FROM LogBook"
        ' An upper bound of 3 gives four slots, 0 to 3.
        Me._commands = New Global.Mono.Data.Sqlite.SqliteCommand(3) {}
        Me._commands(0) = New Global.Mono.Data.Sqlite.SqliteCommand(selectLog & " ORDER BY QSO_DATE, TIME_ON", Me.GetConnection())
        ' The single "?" placeholder is filled by position from Parameters(0). FillByCallsign sets
        ' that parameter before each fill.
        Me._commands(1) = New Global.Mono.Data.Sqlite.SqliteCommand(selectLog & " WHERE ([CALL] = ?) ORDER BY QSO_DATE, TIME_ON", Me.GetConnection())
        Me._commands(1).Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter("CALL", Global.System.Data.DbType.String))
        Me._commands(2) = New Global.Mono.Data.Sqlite.SqliteCommand("SELECT COUNT(*) FROM LogBook WHERE ([CALL] = ?)", Me.GetConnection())
        Me._commands(2).Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter("CALL", Global.System.Data.DbType.String))
        ' This command has 23 placeholders, one per listed column. The column list includes
        ' QSL_VIA, which the SELECT in commands 0 and 1 does not read back.
        Me._commands(3) = New Global.Mono.Data.Sqlite.SqliteCommand("INSERT INTO LogBook (NAME, QTH, MODE, COMMENT, BAND, QSO_DATE, TIME_ON, [CALL], RST_RCVD, RST_SENT, TX_PWR, FREQ, GRIDSQUARE, IOTA, SRX_STRING, STX_STRING, STATE, CNTY, NOTES, CQZ, ITUZ, QSL_VIA, COUNTRY) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", Me.GetConnection())
        ' The parameters are unnamed, so SQLite binds them purely by position. Index i here feeds
        ' the i-th "?" in the INSERT.
        For i As Integer = 0 To 22
            Me._commands(3).Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter(Global.System.Data.DbType.String))
        Next
    End Sub

    Public Sub SetClearBeforeFill(ByVal value As Boolean)
        Me._clearBeforeFill = value
    End Sub

    Public Function Fill(ByVal dataTable As Global.TelteRix.calritraDataSet.LogBookDataTable) As Integer
        ' SelectCommand is reset to command 0 because an earlier FillByCallsign may have left
        ' command 1 in place. The return value is the number of rows the adapter added.
        Me.GetDataAdapter().SelectCommand = Me.GetCommands()(0)
        If (Me._clearBeforeFill = True) Then
            dataTable.Clear()
        End If
        Return Me.GetDataAdapter().Fill(dataTable)
    End Function

    Public Function FillCompleteLog(ByVal dataTable As Global.TelteRix.calritraDataSet.LogBookDataTable) As Integer
        Return Me.Fill(dataTable)
    End Function

    Public Function FillByCallsign(ByVal dataTable As Global.TelteRix.calritraDataSet.LogBookDataTable, ByVal callsign As String) As Integer
        Me.GetDataAdapter().SelectCommand = Me.GetCommands()(1)
        ' The callsign must be set after command 1 becomes the SelectCommand and before Fill runs.
        ' Otherwise the query uses the value left over from the previous call.
        Me.GetDataAdapter().SelectCommand.Parameters(0).Value = callsign
        If (Me._clearBeforeFill = True) Then
            dataTable.Clear()
        End If
        Return Me.GetDataAdapter().Fill(dataTable)
    End Function

    Public Function CountByCallsign(ByVal callsign As String) As Global.System.Nullable(Of Integer)
        Me.GetCommands()(2).Parameters(0).Value = callsign
        ' ExecuteScalar returns the single COUNT(*) cell. Execute opens and closes the connection
        ' around it when needed.
        Dim returnValue As Object = Me.Execute(Me.GetCommands()(2), True)
        ' A missing or DBNull result comes back as an empty Nullable instead of zero, so callers
        ' can tell "no answer" from "no QSOs".
        If ((returnValue Is Nothing) OrElse (returnValue.GetType Is GetType(Global.System.DBNull))) Then
            Return New Global.System.Nullable(Of Integer)()
        End If
        Return New Global.System.Nullable(Of Integer)(CType(returnValue, Integer))
    End Function

    Public Function Update(ByVal dataSet As Global.TelteRix.calritraDataSet) As Integer
        ' Sends every added, changed or deleted row of the LogBook table through the builder's
        ' commands. It returns how many rows were written.
        Return Me.GetDataAdapter().Update(dataSet, "LogBook")
    End Function

    Public Function UpdateRows(ByVal dataRows() As Global.System.Data.DataRow) As Integer
        Return Me.GetDataAdapter().Update(dataRows)
    End Function

    ''' <summary>
    ''' Inserts one QSO from the entry panel; the values go to the columns in the order of command 3.
    ''' </summary>
    Public Function InsertQso(ByVal name As String, ByVal qth As String, ByVal mode As String, ByVal comment As String, ByVal band As String, ByVal qsoDate As String, ByVal timeOn As String, ByVal [call] As String, ByVal rstRcvd As String, ByVal rstSent As String, ByVal txPwr As String, ByVal freq As String, ByVal gridsquare As String, ByVal iota As String, ByVal srxString As String, ByVal stxString As String, ByVal state As String, ByVal cnty As String, ByVal notes As String, ByVal cqz As String, ByVal ituz As String, ByVal qslVia As String, ByVal country As String) As Integer
        ' The array order must match the column list of command 3 exactly. For example, values(7)
        ' is the callsign and lands in [CALL], and values(22) lands in COUNTRY.
        Dim values() As String = {name, qth, mode, comment, band, qsoDate, timeOn, [call], rstRcvd, rstSent, txPwr, freq, gridsquare, iota, srxString, stxString, state, cnty, notes, cqz, ituz, qslVia, country}
        For i As Integer = 0 To 22
            Me.GetCommands()(3).Parameters(i).Value = values(i)
        Next
        ' The result is the ExecuteNonQuery row count, which is 1 when the insert succeeds.
        Return CType(Me.Execute(Me.GetCommands()(3), False), Integer)
    End Function

    ''' <summary>
    ''' Opens the connection for the one command if it is closed, and closes it again afterwards.
    ''' </summary>
    Private Function Execute(ByVal command As Global.Mono.Data.Sqlite.SqliteCommand, ByVal scalar As Boolean) As Object
        ' The state is captured first so that a connection the caller already opened, for example
        ' under SetTransaction, is left open afterwards.
        Dim previousConnectionState As Global.System.Data.ConnectionState = command.Connection.State
        ' This tests the Open flag bitwise, so any state that includes Open counts as open and is
        ' not reopened.
        If ((command.Connection.State And Global.System.Data.ConnectionState.Open) <> Global.System.Data.ConnectionState.Open) Then
            command.Connection.Open()
        End If
        Try
            If scalar Then
                Return command.ExecuteScalar()
            End If
            Return command.ExecuteNonQuery()
        Finally
            ' The connection is closed only when this method opened it. A connection that was
            ' already open stays open for the caller.
            If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                command.Connection.Close()
            End If
        End Try
    End Function

End Class
