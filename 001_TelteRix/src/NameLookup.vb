''' <summary>
''' Turns the state or province abbreviation that the callbook returns into its full name: the
''' US states, the District of Columbia, the US territories and the Canadian provinces and
''' territories. An abbreviation not in the table gives "", and the caller keeps the abbreviation.
''' </summary>
Public NotInheritable Class NameLookup

    ' Pairs of abbreviation and full name.
    Private Shared ReadOnly m_Names() As String = { _
        "AL", "Alabama", "AK", "Alaska", "AZ", "Arizona", "AR", "Arkansas", "CA", "California", _
        "CO", "Colorado", "CT", "Connecticut", "DE", "Delaware", "FL", "Florida", "GA", "Georgia", _
        "HI", "Hawaii", "ID", "Idaho", "IL", "Illinois", "IN", "Indiana", "IA", "Iowa", _
        "KS", "Kansas", "KY", "Kentucky", "LA", "Louisiana", "ME", "Maine", "MD", "Maryland", _
        "MA", "Massachusetts", "MI", "Michigan", "MN", "Minnesota", "MS", "Mississippi", "MO", "Missouri", _
        "MT", "Montana", "NE", "Nebraska", "NV", "Nevada", "NH", "New Hampshire", "NJ", "New Jersey", _
        "NM", "New Mexico", "NY", "New York", "NC", "North Carolina", "ND", "North Dakota", "OH", "Ohio", _
        "OK", "Oklahoma", "OR", "Oregon", "PA", "Pennsylvania", "RI", "Rhode Island", "SC", "South Carolina", _
        "SD", "South Dakota", "TN", "Tennessee", "TX", "Texas", "UT", "Utah", "VT", "Vermont", _
        "VA", "Virginia", "WA", "Washington", "WV", "West Virginia", "WI", "Wisconsin", "WY", "Wyoming", _
        "DC", "District of Columbia", "AS", "American Samoa", "GU", "Guam", "MP", "Northern Mariana Islands", _
        "PR", "Puerto Rico", "VI", "Virgin Islands", _
        "AB", "Alberta", "BC", "British Columbia", "MB", "Manitoba", "NB", "New Brunswick", _
        "NL", "Newfoundland and Labrador", "NS", "Nova Scotia", "NT", "Northwest Territories", "NU", "Nunavut", _
        "ON", "Ontario", "PE", "Prince Edward Island", "QC", "Quebec", "SK", "Saskatchewan", "YT", "Yukon"}

    Public Function ResolveName(ByVal state As String) As String
        For i As Integer = 0 To m_Names.Length - 2 Step 2
            If String.Compare(m_Names(i), state.Trim(), True) = 0 Then
                Return m_Names(i + 1)
            End If
        Next
        Return ""
    End Function

End Class
