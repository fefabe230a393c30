' Wraps a SQLite data adapter, connection, transaction and command array behind getters, so the
' adapter, connection and commands are each built through their Init method on first request.
' SetConnection and SetTransaction push a new connection or transaction onto the adapter's insert,
' delete and update commands and onto the command array entries, which keeps them bound to the
' same database session. A flag, set to True by the constructor, records whether tables are
' cleared before they are filled.
Option Strict Off
Option Explicit On

'''<summary>
'''Represents the connection and commands used to retrieve and save data.
'''</summary>
<Global.System.ComponentModel.ToolboxItem(True), _
 Global.System.ComponentModel.DataObjectAttribute(True), _
 Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner" & _
    ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"), _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
Partial Public NotInheritable Class DataTableAdapter
    Inherits Global.System.ComponentModel.Component

    ''' <summary>
    ''' Built on the first GetDataAdapter call; the methods below reach it only through that getter,
    ''' so it exists before they use it.
    ''' </summary>
    Private _dataAdapter As Global.Mono.Data.Sqlite.SqliteDataAdapter

    ''' <summary>
    ''' Holds Nothing until SetTransaction is called; GetTransaction returns it as stored, with no
    ''' lazy creation.
    ''' </summary>
    Private _transaction As Global.Mono.Data.Sqlite.SqliteTransaction

    Private _clearBeforeFill As Boolean

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Sub New()
        MyBase.New()
        ' A new instance starts with clearing before filling switched on.
        Me.SetClearBeforeFill(True)
    End Sub

    Protected Friend Function GetDataAdapter() As Global.Mono.Data.Sqlite.SqliteDataAdapter
        If (Me._dataAdapter Is Nothing) Then
            Me.InitializeAdapter()
        End If
        Return Me._dataAdapter
    End Function

    Friend Function GetConnection() As Global.Mono.Data.Sqlite.SqliteConnection
        If (Me._connection Is Nothing) Then
            Me.InitConnection()
        End If
        Return Me._connection
    End Function

    Friend Sub SetConnection(ByVal value As Global.Mono.Data.Sqlite.SqliteConnection)
        Me._connection = value
        ' Calling GetDataAdapter here may create the adapter first, so the connection reaches its
        ' commands even on a brand-new instance.
        If (Not (Me.GetDataAdapter().InsertCommand) Is Nothing) Then
            Me.GetDataAdapter().InsertCommand.Connection = value
        End If
        If (Not (Me.GetDataAdapter().DeleteCommand) Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Connection = value
        End If
        If (Not (Me.GetDataAdapter().UpdateCommand) Is Nothing) Then
            Me.GetDataAdapter().UpdateCommand.Connection = value
        End If
        ' Entries of the command array that are Nothing are skipped; the others receive the same
        ' connection as the adapter's commands.
        Dim i As Integer = 0
        Do While (i < Me.GetCommands().Length)
            If (Not (Me.GetCommands()(i)) Is Nothing) Then
                Me.GetCommands()(i).Connection = value
            End If
            i = (i + 1)
        Loop
    End Sub

    Friend Function GetTransaction() As Global.Mono.Data.Sqlite.SqliteTransaction
        Return Me._transaction
    End Function

    Friend Sub SetTransaction(ByVal value As Global.Mono.Data.Sqlite.SqliteTransaction)
        Me._transaction = value
        Dim i As Integer = 0
        Do While (i < Me.GetCommands().Length)
            ' Each array entry is given the stored transaction, so passing Nothing clears the
            ' transaction from every command in the array.
            Me.GetCommands()(i).Transaction = Me._transaction
            i = (i + 1)
        Loop
        If ((Not (Me.GetDataAdapter()) Is Nothing) _
                    AndAlso (Not (Me.GetDataAdapter().DeleteCommand) Is Nothing)) Then
            Me.GetDataAdapter().DeleteCommand.Transaction = Me._transaction
        End If
        If ((Not (Me.GetDataAdapter()) Is Nothing) _
                    AndAlso (Not (Me.GetDataAdapter().InsertCommand) Is Nothing)) Then
            Me.GetDataAdapter().InsertCommand.Transaction = Me._transaction
        End If
        If ((Not (Me.GetDataAdapter()) Is Nothing) _
                    AndAlso (Not (Me.GetDataAdapter().UpdateCommand) Is Nothing)) Then
            Me.GetDataAdapter().UpdateCommand.Transaction = Me._transaction
        End If
    End Sub

    Protected Function GetCommands() As Global.Mono.Data.Sqlite.SqliteCommand()
        ' The first call builds the array through InitCommands, and later calls return that same
        ' array.
        If (Me._commands Is Nothing) Then
            Me.InitCommands()
        End If
        Return Me._commands
    End Function

    Public Function GetClearBeforeFill() As Boolean
        Return Me._clearBeforeFill
    End Function

    Public Sub SetClearBeforeFill(ByVal value As Boolean)
        Me._clearBeforeFill = value
    End Sub

End Class
