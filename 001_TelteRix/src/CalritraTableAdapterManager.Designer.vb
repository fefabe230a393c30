'''<summary>
'''TableAdapterManager is used to coordinate TableAdapters in the dataset to enable Hierarchical Update scenarios
'''</summary>
<Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapterManager"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterManagerDesigner, Microsoft.VSD"& _ 
    "esigner, Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")>  _
Partial Public NotInheritable Class CalritraTableAdapterManager
    Inherits Global.System.ComponentModel.Component
    
    Private _updateOrder As UpdateOrder
    
    Private _routeAdapter As LogBookRepository
    
    Private _stationAdapter As DataTableAdapter
    
    Private _useDataSetCopy As Boolean
    
    Private _connection As Global.System.Data.IDbConnection
    
    '''<summary>
    '''Update order option
    '''</summary>
    Public Enum UpdateOrder
        InsertUpdateDelete = 0
        UpdateInsertDelete = 1
    End Enum
    
    Public Function GetUpdateOrder() As UpdateOrder
        Return Me._updateOrder
    End Function
    
    Public Sub SetUpdateOrder(ByVal value As UpdateOrder)
        Me._updateOrder = value
    End Sub
    
    Public Function GetRouteAdapter() As LogBookRepository
        Return Me._routeAdapter
    End Function
    
    Public Sub SetRouteAdapter(ByVal value As LogBookRepository)
        Me._routeAdapter = value
    End Sub
    
    Public Function GetStationAdapter() As DataTableAdapter
        Return Me._stationAdapter
    End Function
    
    Public Sub SetStationAdapter(ByVal value As DataTableAdapter)
        Me._stationAdapter = value
    End Sub
    
    Public Function GetUseDataSetCopy() As Boolean
        Return Me._useDataSetCopy
    End Function
    
    Public Sub SetUseDataSetCopy(ByVal value As Boolean)
        Me._useDataSetCopy = value
    End Sub
    
    Public Function GetConnection() As Global.System.Data.IDbConnection
        If (Not (Me._connection) Is Nothing) Then
            Return Me._connection
        End If
        If ((Not (Me._routeAdapter) Is Nothing)  _
                    AndAlso (Not (Me._routeAdapter.GetConnection()) Is Nothing)) Then
            Return Me._routeAdapter.GetConnection()
        End If
        If ((Not (Me._stationAdapter) Is Nothing)  _
                    AndAlso (Not (Me._stationAdapter.GetConnection()) Is Nothing)) Then
            Return Me._stationAdapter.GetConnection()
        End If
        Return Nothing
    End Function
    
    Public Sub SetConnection(ByVal value As Global.System.Data.IDbConnection)
        Me._connection = value
    End Sub
    
    Public Function CountAdapters() As Integer
        Dim count As Integer = 0
        If (Not (Me._routeAdapter) Is Nothing) Then
            count = (count + 1)
        End If
        If (Not (Me._stationAdapter) Is Nothing) Then
            count = (count + 1)
        End If
        Return count
    End Function
    
    '''<summary>
    '''Update rows in top-down order.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function UpdateUpdatedRows(ByVal dataSet As TelteRix.calritraDataSet, ByVal allChangedRows As Global.System.Collections.Generic.List(Of Global.System.Data.DataRow), ByVal allAddedRows As Global.System.Collections.Generic.List(Of Global.System.Data.DataRow)) As Integer
        Dim result As Integer = 0
        If (Not (Me._stationAdapter) Is Nothing) Then
            Dim updatedRows() As Global.System.Data.DataRow = dataSet.GetLogbookExportTable().Select(Nothing, Nothing, Global.System.Data.DataViewRowState.ModifiedCurrent)
            updatedRows = Me.GetRealUpdatedRows(updatedRows, allAddedRows)
            If ((Not (updatedRows) Is Nothing)  _
                        AndAlso (0 < updatedRows.Length)) Then
                result = (result + Me._stationAdapter.UpdateRows(updatedRows))
                allChangedRows.AddRange(updatedRows)
            End If
        End If
        If (Not (Me._routeAdapter) Is Nothing) Then
            Dim updatedRows() As Global.System.Data.DataRow = dataSet.GetLogBookTable().Select(Nothing, Nothing, Global.System.Data.DataViewRowState.ModifiedCurrent)
            updatedRows = Me.GetRealUpdatedRows(updatedRows, allAddedRows)
            If ((Not (updatedRows) Is Nothing)  _
                        AndAlso (0 < updatedRows.Length)) Then
                result = (result + Me._routeAdapter.UpdateRows(updatedRows))
                allChangedRows.AddRange(updatedRows)
            End If
        End If
        Return result
    End Function
    
    '''<summary>
    '''Insert rows in top-down order.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function UpdateInsertedRows(ByVal dataSet As TelteRix.calritraDataSet, ByVal allAddedRows As Global.System.Collections.Generic.List(Of Global.System.Data.DataRow)) As Integer
        Dim result As Integer = 0
        If (Not (Me._stationAdapter) Is Nothing) Then
            Dim addedRows() As Global.System.Data.DataRow = dataSet.GetLogbookExportTable().Select(Nothing, Nothing, Global.System.Data.DataViewRowState.Added)
            If ((Not (addedRows) Is Nothing)  _
                        AndAlso (0 < addedRows.Length)) Then
                result = (result + Me._stationAdapter.UpdateRows(addedRows))
                allAddedRows.AddRange(addedRows)
            End If
        End If
        If (Not (Me._routeAdapter) Is Nothing) Then
            Dim addedRows() As Global.System.Data.DataRow = dataSet.GetLogBookTable().Select(Nothing, Nothing, Global.System.Data.DataViewRowState.Added)
            If ((Not (addedRows) Is Nothing)  _
                        AndAlso (0 < addedRows.Length)) Then
                result = (result + Me._routeAdapter.UpdateRows(addedRows))
                allAddedRows.AddRange(addedRows)
            End If
        End If
        Return result
    End Function
    
    '''<summary>
    '''Delete rows in bottom-up order.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function UpdateDeletedRows(ByVal dataSet As TelteRix.calritraDataSet, ByVal allChangedRows As Global.System.Collections.Generic.List(Of Global.System.Data.DataRow)) As Integer
        Dim result As Integer = 0
        If (Not (Me._routeAdapter) Is Nothing) Then
            Dim deletedRows() As Global.System.Data.DataRow = dataSet.GetLogBookTable().Select(Nothing, Nothing, Global.System.Data.DataViewRowState.Deleted)
            If ((Not (deletedRows) Is Nothing)  _
                        AndAlso (0 < deletedRows.Length)) Then
                result = (result + Me._routeAdapter.UpdateRows(deletedRows))
                allChangedRows.AddRange(deletedRows)
            End If
        End If
        If (Not (Me._stationAdapter) Is Nothing) Then
            Dim deletedRows() As Global.System.Data.DataRow = dataSet.GetLogbookExportTable().Select(Nothing, Nothing, Global.System.Data.DataViewRowState.Deleted)
            If ((Not (deletedRows) Is Nothing)  _
                        AndAlso (0 < deletedRows.Length)) Then
                result = (result + Me._stationAdapter.UpdateRows(deletedRows))
                allChangedRows.AddRange(deletedRows)
            End If
        End If
        Return result
    End Function
    
    '''<summary>
    '''Remove inserted rows that become updated rows after calling TableAdapter.Update(inserted rows) first
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function GetRealUpdatedRows(ByVal updatedRows() As Global.System.Data.DataRow, ByVal allAddedRows As Global.System.Collections.Generic.List(Of Global.System.Data.DataRow)) As Global.System.Data.DataRow()
        If ((updatedRows Is Nothing)  _
                    OrElse (updatedRows.Length < 1)) Then
            Return updatedRows
        End If
        If ((allAddedRows Is Nothing)  _
                    OrElse (allAddedRows.Count < 1)) Then
            Return updatedRows
        End If
        Dim realUpdatedRows As Global.System.Collections.Generic.List(Of Global.System.Data.DataRow) = New Global.System.Collections.Generic.List(Of Global.System.Data.DataRow)()
        Dim i As Integer = 0
        Do While (i < updatedRows.Length)
            Dim row As Global.System.Data.DataRow = updatedRows(i)
            If (allAddedRows.Contains(row) = false) Then
                realUpdatedRows.Add(row)
            End If
            i = (i + 1)
        Loop
        Return realUpdatedRows.ToArray
    End Function
    
    '''<summary>
    '''Update all changes to the dataset.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Function UpdateAll(ByVal dataSet As TelteRix.calritraDataSet) As Integer
        If (dataSet Is Nothing) Then
            Throw New Global.System.ArgumentNullException("dataSet")
        End If
        If (dataSet.HasChanges = false) Then
            Return 0
        End If
        If ((Not (Me._routeAdapter) Is Nothing)  _
                    AndAlso (Me.CheckConnectionString(Me._routeAdapter.GetConnection()) = false)) Then
            Throw New Global.System.ArgumentException("All TableAdapters managed by a TableAdapterManager must use the same connection s"& _ 
                    "tring.")
        End If
        If ((Not (Me._stationAdapter) Is Nothing)  _
                    AndAlso (Me.CheckConnectionString(Me._stationAdapter.GetConnection()) = false)) Then
            Throw New Global.System.ArgumentException("All TableAdapters managed by a TableAdapterManager must use the same connection s"& _ 
                    "tring.")
        End If
        Dim workConnection As Global.System.Data.IDbConnection = Me.GetConnection()
        If (workConnection Is Nothing) Then
            Throw New Global.System.ApplicationException("TableAdapterManager contains no connection information. Set each TableAdapterManager"& _ 
                    " TableAdapter property to a valid TableAdapter instance.")
        End If
        Dim workConnOpened As Boolean = false
        If ((workConnection.State And Global.System.Data.ConnectionState.Broken)  _
                    = Global.System.Data.ConnectionState.Broken) Then
            workConnection.Close
        End If
        If (workConnection.State = Global.System.Data.ConnectionState.Closed) Then
            workConnection.Open
            workConnOpened = true
        End If
        Dim workTransaction As Global.System.Data.IDbTransaction = workConnection.BeginTransaction
        If (workTransaction Is Nothing) Then
            Throw New Global.System.ApplicationException("The transaction cannot begin. The current data connection does not support transa"& _ 
                    "ctions or the current state is not allowing the transaction to begin.")
        End If
        Dim allChangedRows As Global.System.Collections.Generic.List(Of Global.System.Data.DataRow) = New Global.System.Collections.Generic.List(Of Global.System.Data.DataRow)()
        Dim allAddedRows As Global.System.Collections.Generic.List(Of Global.System.Data.DataRow) = New Global.System.Collections.Generic.List(Of Global.System.Data.DataRow)()
        Dim adaptersWithAcceptChangesDuringUpdate As Global.System.Collections.Generic.List(Of Global.System.Data.Common.DataAdapter) = New Global.System.Collections.Generic.List(Of Global.System.Data.Common.DataAdapter)()
        Dim revertConnections As Global.System.Collections.Generic.Dictionary(Of Object, Global.System.Data.IDbConnection) = New Global.System.Collections.Generic.Dictionary(Of Object, Global.System.Data.IDbConnection)()
        Dim result As Integer = 0
        Dim backupDataSet As Global.System.Data.DataSet = Nothing
        If Me.GetUseDataSetCopy() Then
            backupDataSet = New Global.System.Data.DataSet()
            backupDataSet.Merge(dataSet)
        End If
        Try 
            '---- Prepare for update -----------
            '
            If (Not (Me._routeAdapter) Is Nothing) Then
                revertConnections.Add(Me._routeAdapter, Me._routeAdapter.GetConnection())
                Me._routeAdapter.SetConnection(CType(workConnection,Global.Mono.Data.Sqlite.SqliteConnection))
                Me._routeAdapter.SetTransaction(CType(workTransaction,Global.Mono.Data.Sqlite.SqliteTransaction))
                If Me._routeAdapter.GetDataAdapter().AcceptChangesDuringUpdate Then
                    Me._routeAdapter.GetDataAdapter().AcceptChangesDuringUpdate = false
                    adaptersWithAcceptChangesDuringUpdate.Add(Me._routeAdapter.GetDataAdapter())
                End If
            End If
            If (Not (Me._stationAdapter) Is Nothing) Then
                revertConnections.Add(Me._stationAdapter, Me._stationAdapter.GetConnection())
                Me._stationAdapter.SetConnection(CType(workConnection,Global.Mono.Data.Sqlite.SqliteConnection))
                Me._stationAdapter.SetTransaction(CType(workTransaction,Global.Mono.Data.Sqlite.SqliteTransaction))
                If Me._stationAdapter.GetDataAdapter().AcceptChangesDuringUpdate Then
                    Me._stationAdapter.GetDataAdapter().AcceptChangesDuringUpdate = false
                    adaptersWithAcceptChangesDuringUpdate.Add(Me._stationAdapter.GetDataAdapter())
                End If
            End If
            '
            '---- Perform updates -----------
            '
            If (Me.GetUpdateOrder() = UpdateOrder.UpdateInsertDelete) Then
                result = (result + Me.UpdateUpdatedRows(dataSet, allChangedRows, allAddedRows))
                result = (result + Me.UpdateInsertedRows(dataSet, allAddedRows))
            Else
                result = (result + Me.UpdateInsertedRows(dataSet, allAddedRows))
                result = (result + Me.UpdateUpdatedRows(dataSet, allChangedRows, allAddedRows))
            End If
            result = (result + Me.UpdateDeletedRows(dataSet, allChangedRows))
            '
            '---- Commit updates -----------
            '
            workTransaction.Commit
            If (0 < allAddedRows.Count) Then
                Dim rows((allAddedRows.Count) - 1) As Global.System.Data.DataRow
                allAddedRows.CopyTo(rows)
                Dim i As Integer = 0
                Do While (i < rows.Length)
                    Dim row As Global.System.Data.DataRow = rows(i)
                    row.AcceptChanges
                    i = (i + 1)
                Loop
            End If
            If (0 < allChangedRows.Count) Then
                Dim rows((allChangedRows.Count) - 1) As Global.System.Data.DataRow
                allChangedRows.CopyTo(rows)
                Dim i As Integer = 0
                Do While (i < rows.Length)
                    Dim row As Global.System.Data.DataRow = rows(i)
                    row.AcceptChanges
                    i = (i + 1)
                Loop
            End If
        Catch ex As Global.System.Exception
            workTransaction.Rollback
            '---- Restore the dataset -----------
            If Me.GetUseDataSetCopy() Then
                dataSet.Clear
                dataSet.Merge(backupDataSet)
            Else
                If (0 < allAddedRows.Count) Then
                    Dim rows((allAddedRows.Count) - 1) As Global.System.Data.DataRow
                    allAddedRows.CopyTo(rows)
                    Dim i As Integer = 0
                    Do While (i < rows.Length)
                        Dim row As Global.System.Data.DataRow = rows(i)
                        row.AcceptChanges
                        row.SetAdded
                        i = (i + 1)
                    Loop
                End If
            End If
            Throw ex
        Finally
            If workConnOpened Then
                workConnection.Close
            End If
            If (Not (Me._routeAdapter) Is Nothing) Then
                Me._routeAdapter.SetConnection(CType(revertConnections(Me._routeAdapter),Global.Mono.Data.Sqlite.SqliteConnection))
                Me._routeAdapter.SetTransaction(Nothing)
            End If
            If (Not (Me._stationAdapter) Is Nothing) Then
                Me._stationAdapter.SetConnection(CType(revertConnections(Me._stationAdapter),Global.Mono.Data.Sqlite.SqliteConnection))
                Me._stationAdapter.SetTransaction(Nothing)
            End If
            If (0 < adaptersWithAcceptChangesDuringUpdate.Count) Then
                Dim adapters((adaptersWithAcceptChangesDuringUpdate.Count) - 1) As Global.System.Data.Common.DataAdapter
                adaptersWithAcceptChangesDuringUpdate.CopyTo(adapters)
                Dim i As Integer = 0
                Do While (i < adapters.Length)
                    Dim adapter As Global.System.Data.Common.DataAdapter = adapters(i)
                    adapter.AcceptChangesDuringUpdate = true
                    i = (i + 1)
                Loop
            End If
        End Try
        Return result
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Sub SortRows(ByVal rows() As Global.System.Data.DataRow, ByVal relation As Global.System.Data.DataRelation, ByVal childFirst As Boolean)
        Global.System.Array.Sort(Of Global.System.Data.DataRow)(rows, New RowParentComparer(relation, childFirst))
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Function CheckConnectionString(ByVal inputConnection As Global.System.Data.IDbConnection) As Boolean
        If (Not (Me._connection) Is Nothing) Then
            Return true
        End If
        If ((Me.GetConnection() Is Nothing)  _
                    OrElse (inputConnection Is Nothing)) Then
            Return true
        End If
        If String.Equals(Me.GetConnection().ConnectionString, inputConnection.ConnectionString, Global.System.StringComparison.Ordinal) Then
            Return true
        End If
        Return false
    End Function
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private NotInheritable Class RowParentComparer
        Inherits Object
        Implements Global.System.Collections.Generic.IComparer(Of Global.System.Data.DataRow)
        
        Private _relation As Global.System.Data.DataRelation
        
        Private _childFirst As Integer
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal relation As Global.System.Data.DataRelation, ByVal childFirst As Boolean)
            MyBase.New
            Me._relation = relation
            If childFirst Then
                Me._childFirst = -1
            Else
                Me._childFirst = 1
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Function GetRoot(ByVal row As Global.System.Data.DataRow, <Global.System.Runtime.InteropServices.Out()> ByRef distance As Integer) As Global.System.Data.DataRow
            Dim root As Global.System.Data.DataRow = row
            distance = 0
            Dim traversedRows As Global.System.Collections.Generic.IDictionary(Of Global.System.Data.DataRow, Global.System.Data.DataRow) = New Global.System.Collections.Generic.Dictionary(Of Global.System.Data.DataRow, Global.System.Data.DataRow)()
            traversedRows(row) = row
            Dim parent As Global.System.Data.DataRow = row.GetParentRow(Me._relation, Global.System.Data.DataRowVersion.[Default])
            Do While ((Not (parent) Is Nothing)  _
                        AndAlso (traversedRows.ContainsKey(parent) = false))
                distance = (distance + 1)
                root = parent
                traversedRows(parent) = parent
                parent = parent.GetParentRow(Me._relation, Global.System.Data.DataRowVersion.[Default])
                
            Loop
            If (distance = 0) Then
                traversedRows.Clear
                traversedRows(row) = row
                parent = row.GetParentRow(Me._relation, Global.System.Data.DataRowVersion.Original)
                Do While ((Not (parent) Is Nothing)  _
                            AndAlso (traversedRows.ContainsKey(parent) = false))
                    distance = (distance + 1)
                    root = parent
                    traversedRows(parent) = parent
                    parent = parent.GetParentRow(Me._relation, Global.System.Data.DataRowVersion.Original)
                    
                Loop
            End If
            Return root
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function Compare(ByVal row1 As Global.System.Data.DataRow, ByVal row2 As Global.System.Data.DataRow) As Integer Implements Global.System.Collections.Generic.IComparer(Of Global.System.Data.DataRow).Compare
            If Object.ReferenceEquals(row1, row2) Then
                Return 0
            End If
            If (row1 Is Nothing) Then
                Return -1
            End If
            If (row2 Is Nothing) Then
                Return 1
            End If
            Dim distance1 As Integer = 0
            Dim root1 As Global.System.Data.DataRow = Me.GetRoot(row1, distance1)
            Dim distance2 As Integer = 0
            Dim root2 As Global.System.Data.DataRow = Me.GetRoot(row2, distance2)
            If Object.ReferenceEquals(root1, root2) Then
                Return (Me._childFirst * distance1.CompareTo(distance2))
            Else
                If (root1.Table.Rows.IndexOf(root1) < root2.Table.Rows.IndexOf(root2)) Then
                    Return -1
                Else
                    Return 1
                End If
            End If
        End Function
    End Class
End Class
