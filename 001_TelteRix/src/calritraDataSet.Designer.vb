'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlRootAttribute("calritraDataSet")>  _
Partial Public NotInheritable Class calritraDataSet
    Inherits Global.System.Data.DataSet
    
    Private _logBookTable As LogBookDataTable
    
    Private _logbookExportTable As LogbookExportDataTable
    
    Private _serializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.OnCollectionChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.OnCollectionChanged
            AddHandler Me.GetTables().CollectionChanged, schemaChangedHandler1
            AddHandler Me.GetRelations().CollectionChanged, schemaChangedHandler1
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("LogBook")) Is Nothing) Then
                MyBase.Tables.Add(New LogBookDataTable(ds.Tables("LogBook")))
            End If
            If (Not (ds.Tables("LogbookExport")) Is Nothing) Then
                MyBase.Tables.Add(New LogbookExportDataTable(ds.Tables("LogbookExport")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.OnCollectionChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.GetRelations().CollectionChanged, schemaChangedHandler
    End Sub
    
    Public Function GetLogBookTable() As LogBookDataTable
        Return Me._logBookTable
    End Function
    
    Public Function GetLogbookExportTable() As LogbookExportDataTable
        Return Me._logbookExportTable
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._serializationMode
        End Get
        Set
            Me._serializationMode = value
        End Set
    End Property
    
    Public Function GetTables() As Global.System.Data.DataTableCollection
        Return MyBase.Tables
    End Function
    
    Public Function GetRelations() As Global.System.Data.DataRelationCollection
        Return MyBase.Relations
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As calritraDataSet = CType(MyBase.Clone,calritraDataSet)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("LogBook")) Is Nothing) Then
                MyBase.Tables.Add(New LogBookDataTable(ds.Tables("LogBook")))
            End If
            If (Not (ds.Tables("LogbookExport")) Is Nothing) Then
                MyBase.Tables.Add(New LogbookExportDataTable(ds.Tables("LogbookExport")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me._logBookTable = CType(MyBase.Tables("LogBook"),LogBookDataTable)
        If (initTable = true) Then
            If (Not (Me._logBookTable) Is Nothing) Then
                Me._logBookTable.InitVars
            End If
        End If
        Me._logbookExportTable = CType(MyBase.Tables("LogbookExport"),LogbookExportDataTable)
        If (initTable = true) Then
            If (Not (Me._logbookExportTable) Is Nothing) Then
                Me._logbookExportTable.BindColumns
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "calritraDataSet"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/calritraDataSet.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me._logBookTable = New LogBookDataTable()
        MyBase.Tables.Add(Me._logBookTable)
        Me._logbookExportTable = New LogbookExportDataTable()
        MyBase.Tables.Add(Me._logbookExportTable)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function HasPendingTableChanges() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function HasPendingRelationChanges() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub OnCollectionChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As calritraDataSet = New calritraDataSet()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public NotInheritable Class LogbookExportRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private _row As LogbookExportRow
        
        Private _action As Global.System.Data.DataRowAction
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As LogbookExportRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me._row = row
            Me._action = action
        End Sub
        
        Public Function GetRow() As LogbookExportRow
            Return Me._row
        End Function
        
        Public Function GetAction() As Global.System.Data.DataRowAction
            Return Me._action
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public NotInheritable Class LogBookDataTable
        Inherits Global.System.Data.TypedTableBase(Of LogBookRow)
        
        Private _idColumn As Global.System.Data.DataColumn
        
        Private _bandColumn As Global.System.Data.DataColumn
        
        Private _callColumn As Global.System.Data.DataColumn
        
        Private _cntyColumn As Global.System.Data.DataColumn
        
        Private _commentColumn As Global.System.Data.DataColumn
        
        Private _countryColumn As Global.System.Data.DataColumn
        
        Private _cqzColumn As Global.System.Data.DataColumn
        
        Private _freqColumn As Global.System.Data.DataColumn
        
        Private _gridsquareColumn As Global.System.Data.DataColumn
        
        Private _iotaColumn As Global.System.Data.DataColumn
        
        Private _ituzColumn As Global.System.Data.DataColumn
        
        Private _modeColumn As Global.System.Data.DataColumn
        
        Private _nameColumn As Global.System.Data.DataColumn
        
        Private _notesColumn As Global.System.Data.DataColumn
        
        Private _qsoDateColumn As Global.System.Data.DataColumn
        
        Private _qthColumn As Global.System.Data.DataColumn
        
        Private _rstRcvdColumn As Global.System.Data.DataColumn
        
        Private _rstSentColumn As Global.System.Data.DataColumn
        
        Private _srxStringColumn As Global.System.Data.DataColumn
        
        Private _stateColumn As Global.System.Data.DataColumn
        
        Private _stxStringColumn As Global.System.Data.DataColumn
        
        Private _timeOnColumn As Global.System.Data.DataColumn
        
        Private _txPwrColumn As Global.System.Data.DataColumn
        
        Private _rowChangingHandler As LogBookRowChangeEventHandler
        
        Private _rowChangedHandler As LogBookRowChangeEventHandler
        
        Private _rowDeletingHandler As LogBookRowChangeEventHandler
        
        Private _rowDeletedHandler As LogBookRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "LogBook"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        Public Function GetIdColumn() As Global.System.Data.DataColumn
            Return Me._idColumn
        End Function
        
        Public Function GetBandColumn() As Global.System.Data.DataColumn
            Return Me._bandColumn
        End Function
        
        Public Function GetCallColumn() As Global.System.Data.DataColumn
            Return Me._callColumn
        End Function
        
        Public Function GetCntyColumn() As Global.System.Data.DataColumn
            Return Me._cntyColumn
        End Function
        
        Public Function GetCommentColumn() As Global.System.Data.DataColumn
            Return Me._commentColumn
        End Function
        
        Public Function GetCountryColumn() As Global.System.Data.DataColumn
            Return Me._countryColumn
        End Function
        
        Public Function GetCqzColumn() As Global.System.Data.DataColumn
            Return Me._cqzColumn
        End Function
        
        Public Function GetFreqColumn() As Global.System.Data.DataColumn
            Return Me._freqColumn
        End Function
        
        Public Function GetGridsquareColumn() As Global.System.Data.DataColumn
            Return Me._gridsquareColumn
        End Function
        
        Public Function GetIotaColumn() As Global.System.Data.DataColumn
            Return Me._iotaColumn
        End Function
        
        Public Function GetItuzColumn() As Global.System.Data.DataColumn
            Return Me._ituzColumn
        End Function
        
        Public Function GetModeColumn() As Global.System.Data.DataColumn
            Return Me._modeColumn
        End Function
        
        Public Function GetNameColumn() As Global.System.Data.DataColumn
            Return Me._nameColumn
        End Function
        
        Public Function GetNotesColumn() As Global.System.Data.DataColumn
            Return Me._notesColumn
        End Function
        
        Public Function GetQsoDateColumn() As Global.System.Data.DataColumn
            Return Me._qsoDateColumn
        End Function
        
        Public Function GetQthColumn() As Global.System.Data.DataColumn
            Return Me._qthColumn
        End Function
        
        Public Function GetRstRcvdColumn() As Global.System.Data.DataColumn
            Return Me._rstRcvdColumn
        End Function
        
        Public Function GetRstSentColumn() As Global.System.Data.DataColumn
            Return Me._rstSentColumn
        End Function
        
        Public Function GetSrxStringColumn() As Global.System.Data.DataColumn
            Return Me._srxStringColumn
        End Function
        
        Public Function GetStateColumn() As Global.System.Data.DataColumn
            Return Me._stateColumn
        End Function
        
        Public Function GetStxStringColumn() As Global.System.Data.DataColumn
            Return Me._stxStringColumn
        End Function
        
        Public Function GetTimeOnColumn() As Global.System.Data.DataColumn
            Return Me._timeOnColumn
        End Function
        
        Public Function GetTxPwrColumn() As Global.System.Data.DataColumn
            Return Me._txPwrColumn
        End Function
        
        Public Function GetRowCount() As Integer
            Return Me.Rows.Count
        End Function
        
        Public Function GetLogBookRow(ByVal index As Integer) As LogBookRow
            Return CType(Me.Rows(index),LogBookRow)
        End Function
        
        Public Sub AddRowChangingHandler(ByVal handler As LogBookRowChangeEventHandler)
            Dim current As LogBookRowChangeEventHandler = Me._rowChangingHandler
            Dim previous As LogBookRowChangeEventHandler
            Do
                previous = current
                Dim combined As LogBookRowChangeEventHandler = CType(Global.System.Delegate.Combine(previous, handler),LogBookRowChangeEventHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogBookRowChangeEventHandler)(Me._rowChangingHandler, combined, previous)
            Loop While current IsNot previous
        End Sub
        
        Public Sub RemoveRowChangingHandler(ByVal handler As LogBookRowChangeEventHandler)
            Dim current As LogBookRowChangeEventHandler = Me._rowChangingHandler
            Dim previous As LogBookRowChangeEventHandler
            Do
                previous = current
                Dim remaining As LogBookRowChangeEventHandler = CType(Global.System.Delegate.Remove(previous, handler),LogBookRowChangeEventHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogBookRowChangeEventHandler)(Me._rowChangingHandler, remaining, previous)
            Loop While current IsNot previous
        End Sub
        
        Public Sub AddRowChangedHandler(ByVal handler As LogBookRowChangeEventHandler)
            Dim current As LogBookRowChangeEventHandler = Me._rowChangedHandler
            Dim previous As LogBookRowChangeEventHandler
            Do
                previous = current
                Dim combined As LogBookRowChangeEventHandler = CType(Global.System.Delegate.Combine(previous, handler),LogBookRowChangeEventHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogBookRowChangeEventHandler)(Me._rowChangedHandler, combined, previous)
            Loop While current IsNot previous
        End Sub
        
        Public Sub RemoveRowChangedHandler(ByVal handler As LogBookRowChangeEventHandler)
            Dim current As LogBookRowChangeEventHandler = Me._rowChangedHandler
            Dim previous As LogBookRowChangeEventHandler
            Do
                previous = current
                Dim remaining As LogBookRowChangeEventHandler = CType(Global.System.Delegate.Remove(previous, handler),LogBookRowChangeEventHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogBookRowChangeEventHandler)(Me._rowChangedHandler, remaining, previous)
            Loop While current IsNot previous
        End Sub
        
        Public Sub AddRowDeletingHandler(ByVal handler As LogBookRowChangeEventHandler)
            Dim current As LogBookRowChangeEventHandler = Me._rowDeletingHandler
            Dim previous As LogBookRowChangeEventHandler
            Do
                previous = current
                Dim combined As LogBookRowChangeEventHandler = CType(Global.System.Delegate.Combine(previous, handler),LogBookRowChangeEventHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogBookRowChangeEventHandler)(Me._rowDeletingHandler, combined, previous)
            Loop While current IsNot previous
        End Sub
        
        Public Sub RemoveRowDeletingHandler(ByVal handler As LogBookRowChangeEventHandler)
            Dim current As LogBookRowChangeEventHandler = Me._rowDeletingHandler
            Dim previous As LogBookRowChangeEventHandler
            Do
                previous = current
                Dim remaining As LogBookRowChangeEventHandler = CType(Global.System.Delegate.Remove(previous, handler),LogBookRowChangeEventHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogBookRowChangeEventHandler)(Me._rowDeletingHandler, remaining, previous)
            Loop While current IsNot previous
        End Sub
        
        Public Sub AddRowDeletedHandler(ByVal handler As LogBookRowChangeEventHandler)
            Dim current As LogBookRowChangeEventHandler = Me._rowDeletedHandler
            Dim previous As LogBookRowChangeEventHandler
            Do
                previous = current
                Dim combined As LogBookRowChangeEventHandler = CType(Global.System.Delegate.Combine(previous, handler),LogBookRowChangeEventHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogBookRowChangeEventHandler)(Me._rowDeletedHandler, combined, previous)
            Loop While current IsNot previous
        End Sub
        
        Public Sub RemoveRowDeletedHandler(ByVal handler As LogBookRowChangeEventHandler)
            Dim current As LogBookRowChangeEventHandler = Me._rowDeletedHandler
            Dim previous As LogBookRowChangeEventHandler
            Do
                previous = current
                Dim remaining As LogBookRowChangeEventHandler = CType(Global.System.Delegate.Remove(previous, handler),LogBookRowChangeEventHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogBookRowChangeEventHandler)(Me._rowDeletedHandler, remaining, previous)
            Loop While current IsNot previous
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddLogBookRow(ByVal row As LogBookRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddLogBookRow(ByVal BAND As String, ByVal [CALL] As String, ByVal CNTY As String, ByVal COMMENT As String, ByVal COUNTRY As String, ByVal CQZ As String, ByVal FREQ As String, ByVal GRIDSQUARE As String, ByVal IOTA As String, ByVal ITUZ As String, ByVal MODE As String, ByVal NAME As String, ByVal NOTES As String, ByVal QSO_DATE As String, ByVal QTH As String, ByVal RST_RCVD As String, ByVal RST_SENT As String, ByVal SRX_STRING As String, ByVal STATE As String, ByVal STX_STRING As String, ByVal TIME_ON As String, ByVal TX_PWR As String) As LogBookRow
            Dim rowLogBookRow As LogBookRow = CType(Me.NewRow,LogBookRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, BAND, [CALL], CNTY, COMMENT, COUNTRY, CQZ, FREQ, GRIDSQUARE, IOTA, ITUZ, MODE, NAME, NOTES, QSO_DATE, QTH, RST_RCVD, RST_SENT, SRX_STRING, STATE, STX_STRING, TIME_ON, TX_PWR}
            rowLogBookRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowLogBookRow)
            Return rowLogBookRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByKey(ByVal BAND As String, ByVal [CALL] As String, ByVal MODE As String, ByVal QSO_DATE As String, ByVal TIME_ON As String) As LogBookRow
            Return CType(Me.Rows.Find(New Object() {BAND, [CALL], MODE, QSO_DATE, TIME_ON}),LogBookRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As LogBookDataTable = CType(MyBase.Clone,LogBookDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New LogBookDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me._idColumn = MyBase.Columns("ID")
            Me._bandColumn = MyBase.Columns("BAND")
            Me._callColumn = MyBase.Columns("CALL")
            Me._cntyColumn = MyBase.Columns("CNTY")
            Me._commentColumn = MyBase.Columns("COMMENT")
            Me._countryColumn = MyBase.Columns("COUNTRY")
            Me._cqzColumn = MyBase.Columns("CQZ")
            Me._freqColumn = MyBase.Columns("FREQ")
            Me._gridsquareColumn = MyBase.Columns("GRIDSQUARE")
            Me._iotaColumn = MyBase.Columns("IOTA")
            Me._ituzColumn = MyBase.Columns("ITUZ")
            Me._modeColumn = MyBase.Columns("MODE")
            Me._nameColumn = MyBase.Columns("NAME")
            Me._notesColumn = MyBase.Columns("NOTES")
            Me._qsoDateColumn = MyBase.Columns("QSO_DATE")
            Me._qthColumn = MyBase.Columns("QTH")
            Me._rstRcvdColumn = MyBase.Columns("RST_RCVD")
            Me._rstSentColumn = MyBase.Columns("RST_SENT")
            Me._srxStringColumn = MyBase.Columns("SRX_STRING")
            Me._stateColumn = MyBase.Columns("STATE")
            Me._stxStringColumn = MyBase.Columns("STX_STRING")
            Me._timeOnColumn = MyBase.Columns("TIME_ON")
            Me._txPwrColumn = MyBase.Columns("TX_PWR")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me._idColumn = New Global.System.Data.DataColumn("ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._idColumn)
            Me._bandColumn = New Global.System.Data.DataColumn("BAND", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._bandColumn)
            Me._callColumn = New Global.System.Data.DataColumn("CALL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._callColumn)
            Me._cntyColumn = New Global.System.Data.DataColumn("CNTY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._cntyColumn)
            Me._commentColumn = New Global.System.Data.DataColumn("COMMENT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._commentColumn)
            Me._countryColumn = New Global.System.Data.DataColumn("COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._countryColumn)
            Me._cqzColumn = New Global.System.Data.DataColumn("CQZ", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._cqzColumn)
            Me._freqColumn = New Global.System.Data.DataColumn("FREQ", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._freqColumn)
            Me._gridsquareColumn = New Global.System.Data.DataColumn("GRIDSQUARE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._gridsquareColumn)
            Me._iotaColumn = New Global.System.Data.DataColumn("IOTA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._iotaColumn)
            Me._ituzColumn = New Global.System.Data.DataColumn("ITUZ", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._ituzColumn)
            Me._modeColumn = New Global.System.Data.DataColumn("MODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._modeColumn)
            Me._nameColumn = New Global.System.Data.DataColumn("NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._nameColumn)
            Me._notesColumn = New Global.System.Data.DataColumn("NOTES", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._notesColumn)
            Me._qsoDateColumn = New Global.System.Data.DataColumn("QSO_DATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._qsoDateColumn)
            Me._qthColumn = New Global.System.Data.DataColumn("QTH", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._qthColumn)
            Me._rstRcvdColumn = New Global.System.Data.DataColumn("RST_RCVD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._rstRcvdColumn)
            Me._rstSentColumn = New Global.System.Data.DataColumn("RST_SENT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._rstSentColumn)
            Me._srxStringColumn = New Global.System.Data.DataColumn("SRX_STRING", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._srxStringColumn)
            Me._stateColumn = New Global.System.Data.DataColumn("STATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._stateColumn)
            Me._stxStringColumn = New Global.System.Data.DataColumn("STX_STRING", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._stxStringColumn)
            Me._timeOnColumn = New Global.System.Data.DataColumn("TIME_ON", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._timeOnColumn)
            Me._txPwrColumn = New Global.System.Data.DataColumn("TX_PWR", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._txPwrColumn)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me._bandColumn, Me._callColumn, Me._modeColumn, Me._qsoDateColumn, Me._timeOnColumn}, true))
            Me._idColumn.AutoIncrement = true
            Me._idColumn.AutoIncrementSeed = -1
            Me._idColumn.AutoIncrementStep = -1
            Me._bandColumn.AllowDBNull = false
            Me._bandColumn.MaxLength = 50
            Me._callColumn.AllowDBNull = false
            Me._callColumn.MaxLength = 50
            Me._cntyColumn.MaxLength = 50
            Me._commentColumn.MaxLength = 536870910
            Me._countryColumn.MaxLength = 50
            Me._cqzColumn.MaxLength = 50
            Me._freqColumn.MaxLength = 50
            Me._gridsquareColumn.MaxLength = 50
            Me._iotaColumn.MaxLength = 50
            Me._ituzColumn.MaxLength = 50
            Me._modeColumn.AllowDBNull = false
            Me._modeColumn.MaxLength = 50
            Me._nameColumn.MaxLength = 50
            Me._notesColumn.MaxLength = 536870910
            Me._qsoDateColumn.AllowDBNull = false
            Me._qsoDateColumn.MaxLength = 50
            Me._qthColumn.MaxLength = 50
            Me._rstRcvdColumn.MaxLength = 50
            Me._rstSentColumn.MaxLength = 50
            Me._srxStringColumn.MaxLength = 50
            Me._stateColumn.MaxLength = 50
            Me._stxStringColumn.MaxLength = 50
            Me._timeOnColumn.AllowDBNull = false
            Me._timeOnColumn.MaxLength = 50
            Me._txPwrColumn.MaxLength = 50
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewLogBookRow() As LogBookRow
            Return CType(Me.NewRow,LogBookRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New LogBookRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(LogBookRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me._rowChangedHandler) Is Nothing) Then
                Me._rowChangedHandler.Invoke(Me, New LogBookRowChangeEvent(CType(e.Row,LogBookRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me._rowChangingHandler) Is Nothing) Then
                Me._rowChangingHandler.Invoke(Me, New LogBookRowChangeEvent(CType(e.Row,LogBookRow), e.Action))
            End If
        End Sub
        
    End Class
    
End Class
