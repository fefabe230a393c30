' Copies per-user macro settings from a backup Macros.xml in an Old subfolder back into each
' profile's current Macros.xml, filling in defaults for missing fields. Main walks every folder
' under the profiles root, builds that profile's TelteRix path and backs up Macros.xml, except for
' the profile named by the first argument. It then calls ConvertMacros, which opens both files
' through MacrosXML, copies five fields for keys 0 to 23 and saves. MacrosMDB reads key names and
' macros from a Jet database table instead.
Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' The constructor loads every row of the macros table at once. The setters change only the
''' in-memory DataTable.
''' </summary>
Public Class MacrosMDB
    Dim macro_cn As OleDbConnection
    Dim macro_da As OleDbDataAdapter
    Dim macro_dt As DataTable
    Dim macro_dr As DataRow
    ''' <summary>
    ''' keyNumber is a zero-based row index, and an index past the last row throws.
    ''' </summary>
    Default Public Property KeyName(ByVal keyNumber As Integer) As String
        Get
            Return macro_dt.Rows(keyNumber).Item("KeyName").ToString
        End Get
        Set(ByVal value As String)
            macro_dt.Rows(keyNumber).Item("KeyName") = value
        End Set
    End Property
    Public Property Macro(ByVal keyNumber As Integer) As String
        Get
            Return macro_dt.Rows(keyNumber).Item("KeyMacro").ToString
        End Get
        Set(ByVal value As String)
            macro_dt.Rows(keyNumber).Item("KeyMacro") = value
        End Set
    End Property
    Public Sub New(ByVal dbFullPath As String)
        macro_cn = New OleDbConnection
        macro_cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
        dbFullPath & ";Persist Security Info=True"
        macro_da = New OleDbDataAdapter("Select * From macros", macro_cn)
        macro_dt = New DataTable
        ' Fill opens and closes the connection itself when it is closed, so no explicit Open is
        ' needed.
        macro_da.Fill(macro_dt)
    End Sub
End Class
Public Class MacrosXML
    Dim macros_XMLPath As String
    Dim macros_ds As DataSet
    Dim macros_dt As DataTable
    Dim macros_dr As DataRow
    ''' <summary>
    ''' The catch turns any failure into "Unused", whether the row or the keyName column is missing.
    ''' Keys absent from a file therefore read as defaults.
    ''' </summary>
    Default Public Property KeyName(ByVal keyNumber As Integer) As String
        Get
            Try
                Return macros_dt.Rows(keyNumber).Item("keyName").ToString
            Catch ex As Exception
                Return "Unused"
            End Try
        End Get
        Set(ByVal value As String)
            ' The catch assumes the column is missing, so it adds the column and retries. If the
            ' row is missing instead, the retry throws and the exception reaches the caller.
            Try
                macros_dt.Rows(keyNumber).Item("keyName") = value
            Catch ex As Exception
                'add keyName column to macros xml
                macros_dt.Columns.Add("keyName")
                macros_dt.Rows(keyNumber).Item("keyName") = value
            End Try
        End Set
    End Property
    Public Property Macro(ByVal keyNumber As Integer) As String
        Get
            Try
                Return macros_dt.Rows(keyNumber).Item("keyMacro").ToString
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(ByVal value As String)
            Try
                macros_dt.Rows(keyNumber).Item("keyMacro") = value
            Catch ex As Exception
                macros_dt.Columns.Add("keyMacro")
                macros_dt.Rows(keyNumber).Item("keyMacro") = value
            End Try
        End Set
    End Property
    ''' <summary>
    ''' This getter and the two after it follow the same pattern with their own defaults: "0",
    ''' "ButtonFace" and "True". All values are stored as strings.
    ''' </summary>
    Public Property Timer(ByVal keyNumber As Integer) As String
        Get
            Try
                Return macros_dt.Rows(keyNumber).Item("timer").ToString
            Catch ex As Exception
                Return "0"
            End Try
        End Get
        Set(ByVal value As String)
            Try
                macros_dt.Rows(keyNumber).Item("timer") = value
            Catch ex As Exception
                macros_dt.Columns.Add("timer")
                macros_dt.Rows(keyNumber).Item("timer") = value
            End Try
        End Set
    End Property
    Public Property ButtonColor(ByVal keyNumber As Integer) As String
        Get
            Try
                Return macros_dt.Rows(keyNumber).Item("buttonColor").ToString
            Catch ex As Exception
                Return "ButtonFace"
            End Try
        End Get
        Set(ByVal value As String)
            Try
                macros_dt.Rows(keyNumber).Item("buttonColor") = value
            Catch ex As Exception
                macros_dt.Columns.Add("buttonColor")
                macros_dt.Rows(keyNumber).Item("buttonColor") = value
            End Try
        End Set
    End Property
    Public Property DefaultColor(ByVal keyNumber As Integer) As String
        Get
            Try
                Return macros_dt.Rows(keyNumber).Item("defaultColor").ToString
            Catch ex As Exception
                Return "True"
            End Try
        End Get
        Set(ByVal value As String)
            Try
                macros_dt.Rows(keyNumber).Item("defaultColor") = value
            Catch ex As Exception
                macros_dt.Columns.Add("defaultColor")
                macros_dt.Rows(keyNumber).Item("defaultColor") = value
            End Try
        End Set
    End Property
    Public Sub Save()
        ' WriteSchema embeds the table schema, so columns added by the setters survive the next
        ' ReadXml.
        macros_ds.WriteXml(macros_XMLPath, XmlWriteMode.WriteSchema)
    End Sub
    Public Sub New(ByVal xmlPath As String)
        ' xmlPath is a folder, and the file name is fixed. Passing userDir & "\Old" therefore
        ' reads Old\Macros.xml.
        macros_XMLPath = xmlPath & "\Macros.xml"
        macros_ds = New DataSet
        macros_dt = New DataTable
        ' ReadXml throws if the file is absent. The table built above is then replaced by the
        ' first table read.
        macros_ds.ReadXml(macros_XMLPath)
        macros_dt = macros_ds.Tables(0)
    End Sub
End Class
Module MainModule
    Sub Main(ByVal args() As String)
        ' With no argument, this throws before any profile is touched.
        Dim thisUser As String = args(0)
        Dim userDirLong As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
        ' For a path like C:\Users\<name>\AppData\Local, splitting on the user name gives
        ' "C:\Users\" and "\AppData\Local".
        Dim userDirShort As String() = Text.RegularExpressions.Regex.Split(userDirLong, Environment.UserName)
        Dim userDirDrv As String = userDirShort(0)
        Dim userDirPth As String = userDirShort(1)

        Dim diProf As New DirectoryInfo(userDirDrv)
        Dim oProf As DirectoryInfo
        Dim userMacroDir As String
        For Each oProf In diProf.GetDirectories
            ' The result is, for example, C:\Users\<profile>\AppData\Local\TelteRix.
            userMacroDir = userDirDrv & oProf.Name & userDirPth & "\TelteRix"
            ' The empty catch swallows any failure for one profile, and the loop moves on to the
            ' next.
            Try
                ' No backup is made for this user, so ConvertMacros only succeeds if an
                ' Old\Macros.xml is already there.
                If oProf.Name = thisUser Then
                    ConvertMacros(userMacroDir)
                Else
                    ' Profiles without a TelteRix folder are skipped.
                    If Directory.Exists(userMacroDir) Then
                        'setup a folder for old macros if one doesn't exist

                        If Not Directory.Exists(userMacroDir & "\Old") Then
                            Directory.CreateDirectory(userMacroDir & "\Old")
                        End If
                        If (File.Exists(userMacroDir & "\Macros.xml")) Then
                            ' Overwrite is allowed, so an existing backup is replaced by the
                            ' current file.
                            File.Copy(userMacroDir & "\Macros.xml", userMacroDir & "\Old\Macros.xml", True)
                        End If
                        ' The backup holds the same data just copied, so the net effect is that
                        ' all five columns get written, with defaults wherever values were
                        ' missing.
                        ConvertMacros(userMacroDir)
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub
    Private Sub ConvertMacros(ByVal userDir As String)
        Dim macrosXML As MacrosXML = New MacrosXML(userDir)
        Dim macrosXMLOld As MacrosXML = New MacrosXML(userDir & "\Old")
        ' This covers 24 keys. The current file needs rows 0 to 23, otherwise a setter throws and
        ' Save is never reached.
        For keyNumber As Integer = 0 To 23
            macrosXML.KeyName(keyNumber) = macrosXMLOld.KeyName(keyNumber)
            macrosXML.Macro(keyNumber) = macrosXMLOld.Macro(keyNumber)
            macrosXML.Timer(keyNumber) = macrosXMLOld.Timer(keyNumber)
            macrosXML.ButtonColor(keyNumber) = macrosXMLOld.ButtonColor(keyNumber)
            macrosXML.DefaultColor(keyNumber) = macrosXMLOld.DefaultColor(keyNumber)
        Next
        ' Only the current file is written, and the Old copy is left as it was.
        macrosXML.Save()
    End Sub
End Module
