Option Strict Off
Option Explicit On

Partial Public Class calritraDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class LogbookExportRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me._columns = CType(Me.Table,LogbookExportDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ID() As Integer
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn01()),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ID' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn01()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ADDRESS() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn02()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ADDRESS' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn02()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ADIF_VER() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn03()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ADIF_VER' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn03()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property AGE() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn04()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AGE' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn04()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property A_INDEX() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn05()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'A_INDEX' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn05()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ANT_AZ() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn06()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ANT_AZ' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn06()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ANT_EL() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn07()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ANT_EL' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn07()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ANT_PATH() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn08()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ANT_PATH' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn08()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ARRL_SECT() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn09()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ARRL_SECT' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn09()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property BAND() As String
            Get
                Return CType(Me(Me._columns.GetColumn10()),String)
            End Get
            Set
                Me(Me._columns.GetColumn10()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property BAND_RX() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn11()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BAND_RX' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn11()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property [CALL]() As String
            Get
                Return CType(Me(Me._columns.GetColumn12()),String)
            End Get
            Set
                Me(Me._columns.GetColumn12()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CHECK() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn13()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CHECK' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn13()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property [CLASS]() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn14()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CLASS' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn14()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CNTY() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn15()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CNTY' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn15()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property COMMENT() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn16()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COMMENT' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn16()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CONT() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn17()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CONT' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn17()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CONTACTED_OP() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn18()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CONTACTED_OP' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn18()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CONTEST_ID() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn19()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CONTEST_ID' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn19()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn20()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COUNTRY' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn20()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CQZ() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn21()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CQZ' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn21()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DISTANCE() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn22()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DISTANCE' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn22()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property DXCC() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn23()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DXCC' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn23()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EMAIL() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn24()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EMAIL' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn24()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EQ_CALL() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn25()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EQ_CALL' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn25()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FORCE_INIT() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn26()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FORCE_INIT' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn26()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FREQ() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn27()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FREQ' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn27()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property FREQ_RX() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn28()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FREQ_RX' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn28()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property GRIDSQUARE() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn29()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GRIDSQUARE' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn29()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property GUEST_OP() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn30()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GUEST_OP' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn30()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IOTA() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn31()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IOTA' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn31()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ITUZ() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn32()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ITUZ' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn32()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property K_INDEX() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn33()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'K_INDEX' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn33()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LAT() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn34()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LAT' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn34()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LON() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn35()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LON' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn35()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MAX_BURSTS() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn36()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MAX_BURSTS' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn36()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MODE() As String
            Get
                Return CType(Me(Me._columns.GetColumn37()),String)
            End Get
            Set
                Me(Me._columns.GetColumn37()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MS_SHOWER() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn38()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MS_SHOWER' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn38()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_CITY() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn39()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_CITY' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn39()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_CNTY() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn40()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_CNTY' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn40()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_COUNTRY() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn41()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_COUNTRY' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn41()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_CQ_ZONE() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn42()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_CQ_ZONE' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn42()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_GRIDSQUARE() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn43()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_GRIDSQUARE' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn43()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_IOTA() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn44()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_IOTA' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn44()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_ITU_ZONE() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn45()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_ITU_ZONE' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn45()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_LAT() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn46()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_LAT' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn46()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_LON() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn47()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_LON' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn47()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_NAME() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn48()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_NAME' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn48()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_POSTAL_CODE() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn49()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_POSTAL_CODE' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn49()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_RIG() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn50()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_RIG' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn50()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_SIG() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn51()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_SIG' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn51()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_SIG_INFO() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn52()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_SIG_INFO' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn52()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_STATE() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn53()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_STATE' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn53()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MY_STREET() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn54()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MY_STREET' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn54()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NAME() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn55()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NAME' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn55()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NOTES() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn56()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NOTES' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn56()) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NR_BURSTS() As String
            Get
                Try 
                    Return CType(Me(Me._columns.GetColumn57()),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NR_BURSTS' in table 'LogbookExport' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me._columns.GetColumn57()) = value
            End Set
        End Property
        
    End Class
    
End Class
