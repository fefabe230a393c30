''' <summary>
''' Converts characters to and from five-bit teleprinter codes using two 32-entry tables, letters
''' and figures, that share index positions. EncodeChar upper-cases a one-character string and scans
''' indexes 0 to 31, checking the letters table before the figures table. It returns the index ORed
''' with 256 for letters or 512 for figures, so "3" gives 512 Or 1 = 513, and a character found in
''' neither table gives 0. DecodeChar carries the current shift across calls through its ByRef
''' argument: codes 27 and 31 switch tables and return ChrW(0), and code 4 returns a space and
''' resets the shift to letters.
''' </summary>
Public NotInheritable Class BaudotCodec
    Private m_Letters() As Char = {ChrW(0), "E"c, ChrW(10), "A"c, " "c, "S"c, "I"c, "U"c, ChrW(13), "D"c, "R"c, "J"c, "N"c, "F"c, "C"c, "K"c, "T"c, "Z"c, "L"c, "W"c, "H"c, "Y"c, "P"c, "Q"c, "O"c, "B"c, "G"c, "·"c, "M"c, "X"c, "V"c, "·"c}
    Private m_Figures() As Char = {ChrW(0), "3"c, ChrW(10), "-"c, " "c, ChrW(7), "8"c, "7"c, ChrW(13), "$"c, "4"c, "'"c, ","c, "!"c, ":"c, "("c, "5"c, """"c, ")"c, "2"c, "#"c, "6"c, "0"c, "1"c, "9"c, "?"c, "&"c, "·"c, "."c, "/"c, ";"c, "·"c}

    Public Function EncodeChar(ByVal character As String) As Integer
        Dim result As Integer = 0
        Dim index As Integer = -1
        character = character.ToUpper()
        Dim ch As Char = Char.Parse(character)
        For i As Integer = 0 To 31
            If ch = m_Letters(i) Then
                result = result Or 256
                index = i
            ElseIf ch = m_Figures(i) Then
                result = result Or 512
                index = i
            End If
            If index <> -1 Then
                Return result Or index
            End If
        Next
        Return 0
    End Function

    Public Function DecodeChar(ByRef shift As Integer, ByVal code As Integer) As Char
        Dim ch As Char = ChrW(0)
        If code = 31 Then
            shift = 256
        ElseIf code = 27 Then
            shift = 512
        Else
            If code = 4 Then
                shift = 256
                Return " "c
            End If
            If shift = 256 Then
                ch = m_Letters(code)
            Else
                ch = m_Figures(code)
            End If
        End If
        Return ch
    End Function
End Class
