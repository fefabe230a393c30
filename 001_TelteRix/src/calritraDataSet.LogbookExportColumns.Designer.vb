Partial Public NotInheritable Class calritraDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public NotInheritable Class LogBookDataTable
        Inherits Global.System.Data.TypedTableBase(Of LogBookRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me._rowDeletedHandler) Is Nothing) Then
                Me._rowDeletedHandler.Invoke(Me, New LogBookRowChangeEvent(CType(e.Row,LogBookRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me._rowDeletingHandler) Is Nothing) Then
                Me._rowDeletingHandler.Invoke(Me, New LogBookRowChangeEvent(CType(e.Row,LogBookRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveRow(ByVal row As LogBookRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim Type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As calritraDataSet = New calritraDataSet
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            Type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "LogBookDataTable"
            Type.Attributes.Add(attribute2)
            Type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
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
                                Return Type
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
            Return Type
        End Function
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public NotInheritable Class LogBookRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private _row As LogBookRow
        
        Private _action As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New(ByVal row As LogBookRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me._row = row
            Me._action = action
        End Sub
        
        Public Function GetRow() As LogBookRow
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
    Partial Public NotInheritable Class LogbookExportDataTable
        Inherits Global.System.Data.TypedTableBase(Of LogbookExportRow)
        
        Private _column01 As Global.System.Data.DataColumn
        
        Private _column02 As Global.System.Data.DataColumn
        
        Private _column03 As Global.System.Data.DataColumn
        
        Private _column04 As Global.System.Data.DataColumn
        
        Private _column05 As Global.System.Data.DataColumn
        
        Private _column06 As Global.System.Data.DataColumn
        
        Private _column07 As Global.System.Data.DataColumn
        
        Private _column08 As Global.System.Data.DataColumn
        
        Private _column09 As Global.System.Data.DataColumn
        
        Private _column10 As Global.System.Data.DataColumn
        
        Private _column11 As Global.System.Data.DataColumn
        
        Private _column12 As Global.System.Data.DataColumn
        
        Private _column13 As Global.System.Data.DataColumn
        
        Private _column14 As Global.System.Data.DataColumn
        
        Private _column15 As Global.System.Data.DataColumn
        
        Private _column16 As Global.System.Data.DataColumn
        
        Private _column17 As Global.System.Data.DataColumn
        
        Private _column18 As Global.System.Data.DataColumn
        
        Private _column19 As Global.System.Data.DataColumn
        
        Private _column20 As Global.System.Data.DataColumn
        
        Private _column21 As Global.System.Data.DataColumn
        
        Private _column22 As Global.System.Data.DataColumn
        
        Private _column23 As Global.System.Data.DataColumn
        
        Private _column24 As Global.System.Data.DataColumn
        
        Private _column25 As Global.System.Data.DataColumn
        
        Private _column26 As Global.System.Data.DataColumn
        
        Private _column27 As Global.System.Data.DataColumn
        
        Private _column28 As Global.System.Data.DataColumn
        
        Private _column29 As Global.System.Data.DataColumn
        
        Private _column30 As Global.System.Data.DataColumn
        
        Private _column31 As Global.System.Data.DataColumn
        
        Private _column32 As Global.System.Data.DataColumn
        
        Private _column33 As Global.System.Data.DataColumn
        
        Private _column34 As Global.System.Data.DataColumn
        
        Private _column35 As Global.System.Data.DataColumn
        
        Private _column36 As Global.System.Data.DataColumn
        
        Private _column37 As Global.System.Data.DataColumn
        
        Private _column38 As Global.System.Data.DataColumn
        
        Private _column39 As Global.System.Data.DataColumn
        
        Private _column40 As Global.System.Data.DataColumn
        
        Private _column41 As Global.System.Data.DataColumn
        
        Private _column42 As Global.System.Data.DataColumn
        
        Private _column43 As Global.System.Data.DataColumn
        
        Private _column44 As Global.System.Data.DataColumn
        
        Private _column45 As Global.System.Data.DataColumn
        
        Private _column46 As Global.System.Data.DataColumn
        
        Private _column47 As Global.System.Data.DataColumn
        
        Private _column48 As Global.System.Data.DataColumn
        
        Private _column49 As Global.System.Data.DataColumn
        
        Private _column50 As Global.System.Data.DataColumn
        
        Private _column51 As Global.System.Data.DataColumn
        
        Private _column52 As Global.System.Data.DataColumn
        
        Private _column53 As Global.System.Data.DataColumn
        
        Private _column54 As Global.System.Data.DataColumn
        
        Private _column55 As Global.System.Data.DataColumn
        
        Private _column56 As Global.System.Data.DataColumn
        
        Private _column57 As Global.System.Data.DataColumn
        
        Private _column58 As Global.System.Data.DataColumn
        
        Private _column59 As Global.System.Data.DataColumn
        
        Private _column60 As Global.System.Data.DataColumn
        
        Private _column61 As Global.System.Data.DataColumn
        
        Private _column62 As Global.System.Data.DataColumn
        
        Private _column63 As Global.System.Data.DataColumn
        
        Private _column64 As Global.System.Data.DataColumn
        
        Private _column65 As Global.System.Data.DataColumn
        
        Private _column66 As Global.System.Data.DataColumn
        
        Private _column67 As Global.System.Data.DataColumn
        
        Private _column68 As Global.System.Data.DataColumn
        
        Private _column69 As Global.System.Data.DataColumn
        
        Private _column70 As Global.System.Data.DataColumn
        
        Private _column71 As Global.System.Data.DataColumn
        
        Private _column72 As Global.System.Data.DataColumn
        
        Private _column73 As Global.System.Data.DataColumn
        
        Private _column74 As Global.System.Data.DataColumn
        
        Private _column75 As Global.System.Data.DataColumn
        
        Private _column76 As Global.System.Data.DataColumn
        
        Private _column77 As Global.System.Data.DataColumn
        
        Private _column78 As Global.System.Data.DataColumn
        
        Private _column79 As Global.System.Data.DataColumn
        
        Private _column80 As Global.System.Data.DataColumn
        
        Private _column81 As Global.System.Data.DataColumn
        
        Private _column82 As Global.System.Data.DataColumn
        
        Private _column83 As Global.System.Data.DataColumn
        
        Private _column84 As Global.System.Data.DataColumn
        
        Private _column85 As Global.System.Data.DataColumn
        
        Private _column86 As Global.System.Data.DataColumn
        
        Private _column87 As Global.System.Data.DataColumn
        
        Private _column88 As Global.System.Data.DataColumn
        
        Private _column89 As Global.System.Data.DataColumn
        
        Private _column90 As Global.System.Data.DataColumn
        
        Private _column91 As Global.System.Data.DataColumn
        
        Private _column92 As Global.System.Data.DataColumn
        
        Private _column93 As Global.System.Data.DataColumn
        
        Private _column94 As Global.System.Data.DataColumn
        
        Private _column95 As Global.System.Data.DataColumn
        
        Private _column96 As Global.System.Data.DataColumn
        
        Private _column97 As Global.System.Data.DataColumn
        
        Private _column98 As Global.System.Data.DataColumn
        
        Private _column99 As Global.System.Data.DataColumn
        
        Private _column100 As Global.System.Data.DataColumn
        
        Private _rowChangingHandlers As LogbookExportRowChangeHandler
        
        Private _rowChangedHandlers As LogbookExportRowChangeHandler
        
        Private _rowDeletingHandlers As LogbookExportRowChangeHandler
        
        Private _rowDeletedHandlers As LogbookExportRowChangeHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "LogbookExport"
            Me.BeginInit
            Me.CreateColumns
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
            Me.BindColumns
        End Sub
        
        Public Function GetColumn01() As Global.System.Data.DataColumn
            Return Me._column01
        End Function
        
        Public Function GetColumn02() As Global.System.Data.DataColumn
            Return Me._column02
        End Function
        
        Public Function GetColumn03() As Global.System.Data.DataColumn
            Return Me._column03
        End Function
        
        Public Function GetColumn04() As Global.System.Data.DataColumn
            Return Me._column04
        End Function
        
        Public Function GetColumn05() As Global.System.Data.DataColumn
            Return Me._column05
        End Function
        
        Public Function GetColumn06() As Global.System.Data.DataColumn
            Return Me._column06
        End Function
        
        Public Function GetColumn07() As Global.System.Data.DataColumn
            Return Me._column07
        End Function
        
        Public Function GetColumn08() As Global.System.Data.DataColumn
            Return Me._column08
        End Function
        
        Public Function GetColumn09() As Global.System.Data.DataColumn
            Return Me._column09
        End Function
        
        Public Function GetColumn10() As Global.System.Data.DataColumn
            Return Me._column10
        End Function
        
        Public Function GetColumn11() As Global.System.Data.DataColumn
            Return Me._column11
        End Function
        
        Public Function GetColumn12() As Global.System.Data.DataColumn
            Return Me._column12
        End Function
        
        Public Function GetColumn13() As Global.System.Data.DataColumn
            Return Me._column13
        End Function
        
        Public Function GetColumn14() As Global.System.Data.DataColumn
            Return Me._column14
        End Function
        
        Public Function GetColumn15() As Global.System.Data.DataColumn
            Return Me._column15
        End Function
        
        Public Function GetColumn16() As Global.System.Data.DataColumn
            Return Me._column16
        End Function
        
        Public Function GetColumn17() As Global.System.Data.DataColumn
            Return Me._column17
        End Function
        
        Public Function GetColumn18() As Global.System.Data.DataColumn
            Return Me._column18
        End Function
        
        Public Function GetColumn19() As Global.System.Data.DataColumn
            Return Me._column19
        End Function
        
        Public Function GetColumn20() As Global.System.Data.DataColumn
            Return Me._column20
        End Function
        
        Public Function GetColumn21() As Global.System.Data.DataColumn
            Return Me._column21
        End Function
        
        Public Function GetColumn22() As Global.System.Data.DataColumn
            Return Me._column22
        End Function
        
        Public Function GetColumn23() As Global.System.Data.DataColumn
            Return Me._column23
        End Function
        
        Public Function GetColumn24() As Global.System.Data.DataColumn
            Return Me._column24
        End Function
        
        Public Function GetColumn25() As Global.System.Data.DataColumn
            Return Me._column25
        End Function
        
        Public Function GetColumn26() As Global.System.Data.DataColumn
            Return Me._column26
        End Function
        
        Public Function GetColumn27() As Global.System.Data.DataColumn
            Return Me._column27
        End Function
        
        Public Function GetColumn28() As Global.System.Data.DataColumn
            Return Me._column28
        End Function
        
        Public Function GetColumn29() As Global.System.Data.DataColumn
            Return Me._column29
        End Function
        
        Public Function GetColumn30() As Global.System.Data.DataColumn
            Return Me._column30
        End Function
        
        Public Function GetColumn31() As Global.System.Data.DataColumn
            Return Me._column31
        End Function
        
        Public Function GetColumn32() As Global.System.Data.DataColumn
            Return Me._column32
        End Function
        
        Public Function GetColumn33() As Global.System.Data.DataColumn
            Return Me._column33
        End Function
        
        Public Function GetColumn34() As Global.System.Data.DataColumn
            Return Me._column34
        End Function
        
        Public Function GetColumn35() As Global.System.Data.DataColumn
            Return Me._column35
        End Function
        
        Public Function GetColumn36() As Global.System.Data.DataColumn
            Return Me._column36
        End Function
        
        Public Function GetColumn37() As Global.System.Data.DataColumn
            Return Me._column37
        End Function
        
        Public Function GetColumn38() As Global.System.Data.DataColumn
            Return Me._column38
        End Function
        
        Public Function GetColumn39() As Global.System.Data.DataColumn
            Return Me._column39
        End Function
        
        Public Function GetColumn40() As Global.System.Data.DataColumn
            Return Me._column40
        End Function
        
        Public Function GetColumn41() As Global.System.Data.DataColumn
            Return Me._column41
        End Function
        
        Public Function GetColumn42() As Global.System.Data.DataColumn
            Return Me._column42
        End Function
        
        Public Function GetColumn43() As Global.System.Data.DataColumn
            Return Me._column43
        End Function
        
        Public Function GetColumn44() As Global.System.Data.DataColumn
            Return Me._column44
        End Function
        
        Public Function GetColumn45() As Global.System.Data.DataColumn
            Return Me._column45
        End Function
        
        Public Function GetColumn46() As Global.System.Data.DataColumn
            Return Me._column46
        End Function
        
        Public Function GetColumn47() As Global.System.Data.DataColumn
            Return Me._column47
        End Function
        
        Public Function GetColumn48() As Global.System.Data.DataColumn
            Return Me._column48
        End Function
        
        Public Function GetColumn49() As Global.System.Data.DataColumn
            Return Me._column49
        End Function
        
        Public Function GetColumn50() As Global.System.Data.DataColumn
            Return Me._column50
        End Function
        
        Public Function GetColumn51() As Global.System.Data.DataColumn
            Return Me._column51
        End Function
        
        Public Function GetColumn52() As Global.System.Data.DataColumn
            Return Me._column52
        End Function
        
        Public Function GetColumn53() As Global.System.Data.DataColumn
            Return Me._column53
        End Function
        
        Public Function GetColumn54() As Global.System.Data.DataColumn
            Return Me._column54
        End Function
        
        Public Function GetColumn55() As Global.System.Data.DataColumn
            Return Me._column55
        End Function
        
        Public Function GetColumn56() As Global.System.Data.DataColumn
            Return Me._column56
        End Function
        
        Public Function GetColumn57() As Global.System.Data.DataColumn
            Return Me._column57
        End Function
        
        Public Function GetColumn58() As Global.System.Data.DataColumn
            Return Me._column58
        End Function
        
        Public Function GetColumn59() As Global.System.Data.DataColumn
            Return Me._column59
        End Function
        
        Public Function GetColumn60() As Global.System.Data.DataColumn
            Return Me._column60
        End Function
        
        Public Function GetColumn61() As Global.System.Data.DataColumn
            Return Me._column61
        End Function
        
        Public Function GetColumn62() As Global.System.Data.DataColumn
            Return Me._column62
        End Function
        
        Public Function GetColumn63() As Global.System.Data.DataColumn
            Return Me._column63
        End Function
        
        Public Function GetColumn64() As Global.System.Data.DataColumn
            Return Me._column64
        End Function
        
        Public Function GetColumn65() As Global.System.Data.DataColumn
            Return Me._column65
        End Function
        
        Public Function GetColumn66() As Global.System.Data.DataColumn
            Return Me._column66
        End Function
        
        Public Function GetColumn67() As Global.System.Data.DataColumn
            Return Me._column67
        End Function
        
        Public Function GetColumn68() As Global.System.Data.DataColumn
            Return Me._column68
        End Function
        
        Public Function GetColumn69() As Global.System.Data.DataColumn
            Return Me._column69
        End Function
        
        Public Function GetColumn70() As Global.System.Data.DataColumn
            Return Me._column70
        End Function
        
        Public Function GetColumn71() As Global.System.Data.DataColumn
            Return Me._column71
        End Function
        
        Public Function GetColumn72() As Global.System.Data.DataColumn
            Return Me._column72
        End Function
        
        Public Function GetColumn73() As Global.System.Data.DataColumn
            Return Me._column73
        End Function
        
        Public Function GetColumn74() As Global.System.Data.DataColumn
            Return Me._column74
        End Function
        
        Public Function GetColumn75() As Global.System.Data.DataColumn
            Return Me._column75
        End Function
        
        Public Function GetColumn76() As Global.System.Data.DataColumn
            Return Me._column76
        End Function
        
        Public Function GetColumn77() As Global.System.Data.DataColumn
            Return Me._column77
        End Function
        
        Public Function GetColumn78() As Global.System.Data.DataColumn
            Return Me._column78
        End Function
        
        Public Function GetColumn79() As Global.System.Data.DataColumn
            Return Me._column79
        End Function
        
        Public Function GetColumn80() As Global.System.Data.DataColumn
            Return Me._column80
        End Function
        
        Public Function GetColumn81() As Global.System.Data.DataColumn
            Return Me._column81
        End Function
        
        Public Function GetColumn82() As Global.System.Data.DataColumn
            Return Me._column82
        End Function
        
        Public Function GetColumn83() As Global.System.Data.DataColumn
            Return Me._column83
        End Function
        
        Public Function GetColumn84() As Global.System.Data.DataColumn
            Return Me._column84
        End Function
        
        Public Function GetColumn85() As Global.System.Data.DataColumn
            Return Me._column85
        End Function
        
        Public Function GetColumn86() As Global.System.Data.DataColumn
            Return Me._column86
        End Function
        
        Public Function GetColumn87() As Global.System.Data.DataColumn
            Return Me._column87
        End Function
        
        Public Function GetColumn88() As Global.System.Data.DataColumn
            Return Me._column88
        End Function
        
        Public Function GetColumn89() As Global.System.Data.DataColumn
            Return Me._column89
        End Function
        
        Public Function GetColumn90() As Global.System.Data.DataColumn
            Return Me._column90
        End Function
        
        Public Function GetColumn91() As Global.System.Data.DataColumn
            Return Me._column91
        End Function
        
        Public Function GetColumn92() As Global.System.Data.DataColumn
            Return Me._column92
        End Function
        
        Public Function GetColumn93() As Global.System.Data.DataColumn
            Return Me._column93
        End Function
        
        Public Function GetColumn94() As Global.System.Data.DataColumn
            Return Me._column94
        End Function
        
        Public Function GetColumn95() As Global.System.Data.DataColumn
            Return Me._column95
        End Function
        
        Public Function GetColumn96() As Global.System.Data.DataColumn
            Return Me._column96
        End Function
        
        Public Function GetColumn97() As Global.System.Data.DataColumn
            Return Me._column97
        End Function
        
        Public Function GetColumn98() As Global.System.Data.DataColumn
            Return Me._column98
        End Function
        
        Public Function GetColumn99() As Global.System.Data.DataColumn
            Return Me._column99
        End Function
        
        Public Function GetColumn100() As Global.System.Data.DataColumn
            Return Me._column100
        End Function
        
        Public Function GetRowCount() As Integer
            Return Me.Rows.Count
        End Function
        
        Public Function GetRowAt(ByVal index As Integer) As LogbookExportRow
            Return CType(Me.Rows(index),LogbookExportRow)
        End Function
        
        Public Sub AddRowChangingHandler(ByVal handler As LogbookExportRowChangeHandler)
            Dim current As LogbookExportRowChangeHandler = Me._rowChangingHandlers
            Dim previous As LogbookExportRowChangeHandler
            Do
                previous = current
                Dim updated As LogbookExportRowChangeHandler = CType(Global.System.Delegate.Combine(previous, handler),LogbookExportRowChangeHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogbookExportRowChangeHandler)(Me._rowChangingHandlers, updated, previous)
            Loop While current IsNot previous
        End Sub
        
        Public Sub RemoveRowChangingHandler(ByVal handler As LogbookExportRowChangeHandler)
            Dim current As LogbookExportRowChangeHandler = Me._rowChangingHandlers
            Dim previous As LogbookExportRowChangeHandler
            Do
                previous = current
                Dim updated As LogbookExportRowChangeHandler = CType(Global.System.Delegate.Remove(previous, handler),LogbookExportRowChangeHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogbookExportRowChangeHandler)(Me._rowChangingHandlers, updated, previous)
            Loop While current IsNot previous
        End Sub
        
        Public Sub AddRowChangedHandler(ByVal handler As LogbookExportRowChangeHandler)
            Dim current As LogbookExportRowChangeHandler = Me._rowChangedHandlers
            Dim previous As LogbookExportRowChangeHandler
            Do
                previous = current
                Dim updated As LogbookExportRowChangeHandler = CType(Global.System.Delegate.Combine(previous, handler),LogbookExportRowChangeHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogbookExportRowChangeHandler)(Me._rowChangedHandlers, updated, previous)
            Loop While current IsNot previous
        End Sub
        
        Public Sub RemoveRowChangedHandler(ByVal handler As LogbookExportRowChangeHandler)
            Dim current As LogbookExportRowChangeHandler = Me._rowChangedHandlers
            Dim previous As LogbookExportRowChangeHandler
            Do
                previous = current
                Dim updated As LogbookExportRowChangeHandler = CType(Global.System.Delegate.Remove(previous, handler),LogbookExportRowChangeHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogbookExportRowChangeHandler)(Me._rowChangedHandlers, updated, previous)
            Loop While current IsNot previous
        End Sub
        
        Public Sub AddRowDeletingHandler(ByVal handler As LogbookExportRowChangeHandler)
            Dim current As LogbookExportRowChangeHandler = Me._rowDeletingHandlers
            Dim previous As LogbookExportRowChangeHandler
            Do
                previous = current
                Dim updated As LogbookExportRowChangeHandler = CType(Global.System.Delegate.Combine(previous, handler),LogbookExportRowChangeHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogbookExportRowChangeHandler)(Me._rowDeletingHandlers, updated, previous)
            Loop While current IsNot previous
        End Sub
        
        Public Sub RemoveRowDeletingHandler(ByVal handler As LogbookExportRowChangeHandler)
            Dim current As LogbookExportRowChangeHandler = Me._rowDeletingHandlers
            Dim previous As LogbookExportRowChangeHandler
            Do
                previous = current
                Dim updated As LogbookExportRowChangeHandler = CType(Global.System.Delegate.Remove(previous, handler),LogbookExportRowChangeHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogbookExportRowChangeHandler)(Me._rowDeletingHandlers, updated, previous)
            Loop While current IsNot previous
        End Sub
        
        Public Sub AddRowDeletedHandler(ByVal handler As LogbookExportRowChangeHandler)
            Dim current As LogbookExportRowChangeHandler = Me._rowDeletedHandlers
            Dim previous As LogbookExportRowChangeHandler
            Do
                previous = current
                Dim updated As LogbookExportRowChangeHandler = CType(Global.System.Delegate.Combine(previous, handler),LogbookExportRowChangeHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogbookExportRowChangeHandler)(Me._rowDeletedHandlers, updated, previous)
            Loop While current IsNot previous
        End Sub
        
        Public Sub RemoveRowDeletedHandler(ByVal handler As LogbookExportRowChangeHandler)
            Dim current As LogbookExportRowChangeHandler = Me._rowDeletedHandlers
            Dim previous As LogbookExportRowChangeHandler
            Do
                previous = current
                Dim updated As LogbookExportRowChangeHandler = CType(Global.System.Delegate.Remove(previous, handler),LogbookExportRowChangeHandler)
                current = Global.System.Threading.Interlocked.CompareExchange(Of LogbookExportRowChangeHandler)(Me._rowDeletedHandlers, updated, previous)
            Loop While current IsNot previous
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub AddRow(ByVal row As LogbookExportRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function AddLogbookExportRow( _
                    ByVal value01 As String,  _
                    ByVal value02 As String,  _
                    ByVal value03 As String,  _
                    ByVal value04 As String,  _
                    ByVal value05 As String,  _
                    ByVal value06 As String,  _
                    ByVal value07 As String,  _
                    ByVal value08 As String,  _
                    ByVal value09 As String,  _
                    ByVal value10 As String,  _
                    ByVal value11 As String,  _
                    ByVal value12 As String,  _
                    ByVal value13 As String,  _
                    ByVal value14 As String,  _
                    ByVal value15 As String,  _
                    ByVal value16 As String,  _
                    ByVal value17 As String,  _
                    ByVal value18 As String,  _
                    ByVal value19 As String,  _
                    ByVal value20 As String,  _
                    ByVal value21 As String,  _
                    ByVal value22 As String,  _
                    ByVal value23 As String,  _
                    ByVal value24 As String,  _
                    ByVal value25 As String,  _
                    ByVal value26 As String,  _
                    ByVal value27 As String,  _
                    ByVal value28 As String,  _
                    ByVal value29 As String,  _
                    ByVal value30 As String,  _
                    ByVal value31 As String,  _
                    ByVal value32 As String,  _
                    ByVal value33 As String,  _
                    ByVal value34 As String,  _
                    ByVal value35 As String,  _
                    ByVal value36 As String,  _
                    ByVal value37 As String,  _
                    ByVal value38 As String,  _
                    ByVal value39 As String,  _
                    ByVal value40 As String,  _
                    ByVal value41 As String,  _
                    ByVal value42 As String,  _
                    ByVal value43 As String,  _
                    ByVal value44 As String,  _
                    ByVal value45 As String,  _
                    ByVal value46 As String,  _
                    ByVal value47 As String,  _
                    ByVal value48 As String,  _
                    ByVal value49 As String,  _
                    ByVal value50 As String,  _
                    ByVal value51 As String,  _
                    ByVal value52 As String,  _
                    ByVal value53 As String,  _
                    ByVal value54 As String,  _
                    ByVal value55 As String,  _
                    ByVal value56 As String,  _
                    ByVal value57 As String,  _
                    ByVal value58 As String,  _
                    ByVal value59 As String,  _
                    ByVal value60 As String,  _
                    ByVal value61 As String,  _
                    ByVal value62 As String,  _
                    ByVal value63 As String,  _
                    ByVal value64 As String,  _
                    ByVal value65 As String,  _
                    ByVal value66 As String,  _
                    ByVal value67 As String,  _
                    ByVal value68 As String,  _
                    ByVal value69 As String,  _
                    ByVal value70 As String,  _
                    ByVal value71 As String,  _
                    ByVal value72 As String,  _
                    ByVal value73 As String,  _
                    ByVal value74 As String,  _
                    ByVal value75 As String,  _
                    ByVal value76 As String,  _
                    ByVal value77 As String,  _
                    ByVal value78 As String,  _
                    ByVal value79 As String,  _
                    ByVal value80 As String,  _
                    ByVal value81 As String,  _
                    ByVal value82 As String,  _
                    ByVal value83 As String,  _
                    ByVal value84 As String,  _
                    ByVal value85 As String,  _
                    ByVal value86 As String,  _
                    ByVal value87 As String,  _
                    ByVal value88 As String,  _
                    ByVal value89 As String,  _
                    ByVal value90 As String,  _
                    ByVal value91 As String,  _
                    ByVal value92 As String,  _
                    ByVal value93 As String,  _
                    ByVal value94 As String,  _
                    ByVal value95 As String,  _
                    ByVal value96 As String,  _
                    ByVal value97 As String,  _
                    ByVal value98 As String,  _
                    ByVal value99 As String) As LogbookExportRow
            Dim rowLogbookExportRow As LogbookExportRow = CType(Me.NewRow,LogbookExportRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, value01, value02, value03, value04, value05, value06, value07, value08, value09, value10, value11, value12, value13, value14, value15, value16, value17, value18, value19, value20, value21, value22, value23, value24, value25, value26, value27, value28, value29, value30, value31, value32, value33, value34, value35, value36, value37, value38, value39, value40, value41, value42, value43, value44, value45, value46, value47, value48, value49, value50, value51, value52, value53, value54, value55, value56, value57, value58, value59, value60, value61, value62, value63, value64, value65, value66, value67, value68, value69, value70, value71, value72, value73, value74, value75, value76, value77, value78, value79, value80, value81, value82, value83, value84, value85, value86, value87, value88, value89, value90, value91, value92, value93, value94, value95, value96, value97, value98, value99}
            rowLogbookExportRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowLogbookExportRow)
            Return rowLogbookExportRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByPrimaryKey(ByVal key1 As String, ByVal key2 As String, ByVal key3 As String, ByVal key4 As String, ByVal key5 As String) As LogbookExportRow
            Return CType(Me.Rows.Find(New Object() {key1, key2, key3, key4, key5}),LogbookExportRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As LogbookExportDataTable = CType(MyBase.Clone,LogbookExportDataTable)
            cln.BindColumns
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New LogbookExportDataTable
        End Function
        
    End Class
    
End Class
