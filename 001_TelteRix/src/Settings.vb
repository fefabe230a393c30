Namespace Properties

    '''<summary>
    '''The connection string of the logbook. |DataDirectory| is the data folder Program.Main sets.
    '''</summary>
    Friend NotInheritable Class Settings

        Private Shared defaultInstance As New Settings

        Public Shared ReadOnly Property [Default]() As Settings
            Get
                Return defaultInstance
            End Get
        End Property

        Public ReadOnly Property logbookConnectionString1() As String
            Get
                Return "Data Source=|DataDirectory|\logbook.mdb"
            End Get
        End Property

    End Class

End Namespace
