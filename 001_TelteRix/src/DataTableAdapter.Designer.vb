Partial Public NotInheritable Class DataTableAdapter
    Inherits Global.System.ComponentModel.Component

    Private _connection As Global.Mono.Data.Sqlite.SqliteConnection

    Private _commands() As Global.Mono.Data.Sqlite.SqliteCommand

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub InitializeAdapter()
        Me._dataAdapter = New Global.Mono.Data.Sqlite.SqliteDataAdapter()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub InitConnection()
        Me._connection = New Global.Mono.Data.Sqlite.SqliteConnection()
        Me._connection.ConnectionString = Global.TelteRix.Properties.Settings.Default.logbookConnectionString1
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub InitCommands()
        Me._commands = New Global.Mono.Data.Sqlite.SqliteCommand(1) {}
        Me._commands(0) = New Global.Mono.Data.Sqlite.SqliteCommand()
        Me._commands(0).Connection = Me.GetConnection()
        Me._commands(0).CommandText = "SELECT        ID, ADDRESS, ADIF_VER, AGE, A_INDEX, ANT_AZ, ANT_EL, ANT_PATH, ARRL_SECT," &
    " [BAND], BAND_RX, CALL, [CHECK], CLASS, CNTY, COMMENT, CONT, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         CONTACTED_OP, C" &
    "ONTEST_ID, COUNTRY, CQZ, DISTANCE, DXCC, EMAIL, EQ_CALL, FORCE_INIT, FREQ, FREQ_RX, GR" &
    "IDSQUARE, GUEST_OP, IOTA, ITUZ, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         K_INDEX, LAT, LON, MAX_BURSTS, MODE, MS_SH" &
    "OWER, MY_CITY, MY_CNTY, MY_COUNTRY, MY_CQ_ZONE, MY_GRIDSQUARE, MY_IOTA, MY_ITU_ZONE, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                 " &
    "        MY_LAT, MY_LON, MY_NAME, MY_POSTAL_CODE, MY_RIG, MY_SIG, MY_SIG_INFO, MY_STATE, MY" &
    "_STREET, NAME, NOTES, NR_BURSTS, NR_PINGS, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         OPERATOR, OWNER_CALL" &
    "SIGN, PFX, PRECEDENCE, PROGRAMID, PROGRAMVERSION, PROP_MODE, PUBLIC_KEY, QSLMSG, QSL" &
    "RDATE, QSLSDATE, QSL_RCVD, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         QSL_RCVD_VIA, QSL_SENT, QSL_SENT_VIA," &
    " QSL_VIA, QSO_COMPLETE, QSO_DATE, QSO_RANDOM, QTH, RIG, RST_RCVD, RST_SENT, RX_PWR, " &
    "SAT_MODE, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         SAT_NAME, SFI, SIG, SIG_INFO, SRX, SRX_STRING, STATE, " &
    "STATION_CALLSIGN, STX, STX_STRING, SWL, TEN_TEN, TIME_OFF, TIME_ON, TX_PWR, VE_PROV" &
    ", " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                         WEB" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FROM            LogBook" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ORDER BY QSO_DATE," &
    " TIME_ON"
        Me._commands(0).CommandType = Global.System.Data.CommandType.Text
        Me._commands(1) = New Global.Mono.Data.Sqlite.SqliteCommand()
        Me._commands(1).Connection = Me.GetConnection()
        Me._commands(1).CommandText = "SELECT *  FROM LogBook WHERE (ID = ?) ORDER BY QSO_DATE, TIME_ON"
        Me._commands(1).CommandType = Global.System.Data.CommandType.Text
        Me._commands(1).Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter("ID", Global.System.Data.DbType.Int32, 0, Global.System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "ID", Global.System.Data.DataRowVersion.Current, False, Nothing))
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
     Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, True)>  _
    Public Function  _
FillLogbook(ByVal dataTable As Global.TelteRix.calritraDataSet.LogbookExportDataTable) As Integer
        Me.GetDataAdapter().SelectCommand = Me.GetCommands()(0)
        If (Me.GetClearBeforeFill() = True) Then
            dataTable.Clear()
        End If
        Dim returnValue As Integer = Me.GetDataAdapter().Fill(dataTable)
        Return returnValue
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
     Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], True)>  _
    Public Function _
GetLogbook() As Global.TelteRix.calritraDataSet.LogbookExportDataTable
        Me.GetDataAdapter().SelectCommand = Me.GetCommands()(0)
        Dim dataTable As Global.TelteRix.calritraDataSet.LogbookExportDataTable = New Global.TelteRix.calritraDataSet.LogbookExportDataTable()
        Me.GetDataAdapter().Fill(dataTable)
        Return dataTable
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
     Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, False)>  _
    Public Function _
FillLogbookById(ByVal dataTable As Global.TelteRix.calritraDataSet.LogbookExportDataTable, ByVal id As Integer) As Integer
        Me.GetDataAdapter().SelectCommand = Me.GetCommands()(1)
        Me.GetDataAdapter().SelectCommand.Parameters(0).Value = id
        If (Me.GetClearBeforeFill() = True) Then
            dataTable.Clear()
        End If
        Dim returnValue As Integer = Me.GetDataAdapter().Fill(dataTable)
        Return returnValue
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
     Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], False)>  _
    Public Function _
GetLogbookById(ByVal id As Integer) As Global.TelteRix.calritraDataSet.LogbookExportDataTable
        Me.GetDataAdapter().SelectCommand = Me.GetCommands()(1)
        Me.GetDataAdapter().SelectCommand.Parameters(0).Value = id
        Dim dataTable As Global.TelteRix.calritraDataSet.LogbookExportDataTable = New Global.TelteRix.calritraDataSet.LogbookExportDataTable()
        Me.GetDataAdapter().Fill(dataTable)
        Return dataTable
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Function _
UpdateLogbook(ByVal dataTable As Global.TelteRix.calritraDataSet.LogbookExportDataTable) As Integer
        Return Me.GetDataAdapter().Update(dataTable)
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Function _
UpdateDataSet(ByVal dataSet As Global.TelteRix.calritraDataSet) As Integer
        Return Me.GetDataAdapter().Update(dataSet, "LogbookExport")
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Function _
UpdateRow(ByVal dataRow As Global.System.Data.DataRow) As Integer
        Return Me.GetDataAdapter().Update(New Global.System.Data.DataRow() {dataRow})
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Function _
UpdateRows(ByVal dataRows() As Global.System.Data.DataRow) As Integer
        Return Me.GetDataAdapter().Update(dataRows)
    End Function

End Class
