''' <summary>
''' Until Program.vb compiles (it needs MainForm), this part holds the one Program member the data
''' layer reads. Delete this file when Program.vb is brought into the compile.
''' </summary>
Partial Friend NotInheritable Class Program
    Public Shared DataDirectory As String = ""
End Class
