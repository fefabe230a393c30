' Turns a stream of decoded Morse characters into callsign notifications, delivered through a
' multicast delegate that can be changed without a lock. When not paused, ProcessCharacter gathers
' characters into words and passes each finished word of three or more characters to
' CheckCallsign. CheckCallsign calls the handlers if the word fits the callsign pattern and
' matches neither the grid pattern nor the three-character pattern; SubmitWord feeds whole words
' into the same check. When paused, that check is skipped, and ProcessCharacter instead waits for
' "DE " and then reads two callsigns, reporting one only when both agree. All parsing state sits
' in fields that Reset clears, and SetPaused always calls Reset, so a mode switch starts from
' nothing.
Imports System.Text.RegularExpressions
Imports System.Threading

Public NotInheritable Class CwCallsignDecoder

    Public Delegate Sub CallsignHandler(ByVal callsign As String)

    Private _callsignFound As CallsignHandler
    Private _paused As Boolean
    Private _firstCallFound As Boolean
    Private _processing As Boolean
    Private _firstCall As String = ""
    Private _secondCall As String = ""
    Private _confirmedCall As String = ""
    ''' <summary>
    ''' Matches an optional prefix of up to three characters ending in "/", one or two leading
    ''' characters, one to five digits, one to five letters, then optional suffixes. The lookbehind
    ''' rejects a digit directly before the digit run, so "22ABC" fails. IsMatch is unanchored, so
    ''' "K1ABC/P" still matches through its "K1ABC" part, even though only a lowercase "/p" suffix
    ''' is listed.
    ''' </summary>
    Private _callsignRegex As New Regex("\b([a-zA-Z0-9][a-zA-Z0-9]?[0-9]?/)?[a-zA-Z0-9][a-zA-Z]?(?<!\d)[0-9]{1,5}[a-zA-Z]{1,5}(/[0-9])?(/m)?(/mm)?(/p)?(/am)?(/pm)?(/b)?(/r)?(/qrp)?(/M)?(/MM)?(/p)?(/AM)?(/PM)?(/QRP)?(/B)?(/R)?\b")
    ''' <summary>
    ''' Two letters, two digits and two letters as a whole token, e.g. "FN31PR"; that example also
    ''' fits the callsign pattern, and this match is what keeps it from being reported.
    ''' </summary>
    Private _gridRegex As New Regex("\b[a-zA-Z][a-zA-Z][0-9][0-9][a-zA-Z][a-zA-Z]\b")
    ''' <summary>
    ''' A letter, a digit and a letter standing alone, e.g. "K1A"; "/" counts as a boundary, so
    ''' "W1A/P" matches here too and is rejected by CheckCallsign.
    ''' </summary>
    Private _shortWordRegex As New Regex("\b[a-zA-Z][0-9][a-zA-Z]\b")
    ''' <summary>
    ''' In normal mode this holds the word being gathered; in paused mode it holds progress towards
    ''' the "DE " prefix.
    ''' </summary>
    Private _word As String = ""

    ''' <summary>
    ''' Swaps in the combined delegate only if _callsignFound still holds the value that was read;
    ''' if another thread changed it meanwhile, CompareExchange returns the newer value and the loop
    ''' combines again with that.
    ''' </summary>
    Public Sub AddCallsignHandler(ByVal handler As CallsignHandler)
        Dim current As CallsignHandler = _callsignFound
        Dim previous As CallsignHandler
        Do
            previous = current
            Dim combined As CallsignHandler = CType([Delegate].Combine(previous, handler), CallsignHandler)
            current = Interlocked.CompareExchange(Of CallsignHandler)(_callsignFound, combined, previous)
        Loop While current IsNot previous
    End Sub

    ''' <summary>
    ''' Uses the same retry loop as AddCallsignHandler, with Delegate.Remove; removing a handler
    ''' that is not in the list leaves the list unchanged.
    ''' </summary>
    Public Sub RemoveCallsignHandler(ByVal handler As CallsignHandler)
        Dim current As CallsignHandler = _callsignFound
        Dim previous As CallsignHandler
        Do
            previous = current
            Dim removed As CallsignHandler = CType([Delegate].Remove(previous, handler), CallsignHandler)
            current = Interlocked.CompareExchange(Of CallsignHandler)(_callsignFound, removed, previous)
        Loop While current IsNot previous
    End Sub

    Public Function IsPaused() As Boolean
        Return _paused
    End Function

    ''' <summary>
    ''' The two modes use _word differently, so any half-read word or callsign pair is dropped on
    ''' every change.
    ''' </summary>
    Public Sub SetPaused(ByVal value As Boolean)
        _paused = value
        Reset()
    End Sub

    Public Sub Reset()
        _firstCall = ""
        _firstCallFound = False
        _secondCall = ""
        _confirmedCall = ""
        _word = ""
        ' Apart from CheckCallsign, this is the only place that lets input through again once
        ' _processing is set.
        _processing = False
    End Sub

    ''' <summary>
    ''' Every character is ignored while _processing is set, including characters sent back in by a
    ''' handler during CheckCallsign.
    ''' </summary>
    Public Sub ProcessCharacter(ByVal c As Char)
        If Not _processing Then
            If Not _paused Then
                ' Any punctuation except "/" and any whitespace ends the word; a word shorter than
                ' three characters is discarded without a check.
                If (Char.IsPunctuation(c) AndAlso c <> "/"c) OrElse Char.IsWhiteSpace(c) OrElse c = ChrW(10) OrElse c = ChrW(13) Then
                    'end of word
                    If _word.Length >= 3 Then
                        _processing = True
                        CheckCallsign(_word)
                    End If
                    _word = ""
                ElseIf Char.IsLetterOrDigit(c) OrElse (c = "/"c AndAlso _word.Length > 1) Then
                    ' "/" is kept only after at least two characters, so "DL/" keeps its slash but
                    ' a slash at the start or after one character is dropped.
                    _word = _word & c
                ElseIf c = ChrW(8) Then
                    'backspace
                    If _word.Length >= 2 Then
                        ' Backspace removes the last two characters, e.g. "K1AB" becomes "K1"; a
                        ' one-character word is simply cleared.
                        _word = _word.Substring(0, _word.Length - 2)
                    Else
                        _word = ""
                    End If
                End If
            ElseIf _word.ToUpper() = "DE " Then
                If Not _firstCallFound Then
                    If ReadCallsign(c, _firstCall) Then
                        ' If the first callsign fails the pattern or looks like a grid, all pair
                        ' state and _word are cleared, so "DE " has to be received again.
                        If _callsignRegex.IsMatch(_firstCall) And Not _gridRegex.IsMatch(_firstCall) Then
                            _firstCallFound = True
                        Else
                            _firstCall = ""
                            _firstCallFound = False
                            _secondCall = ""
                            _word = ""
                        End If
                    End If
                ElseIf ReadCallsign(c, _secondCall) Then
                    'the callsign must be sent twice
                    If (_callsignRegex.IsMatch(_secondCall) And Not _gridRegex.IsMatch(_secondCall)) AndAlso _firstCall.ToUpper() = _secondCall.ToUpper() Then
                        ' Example: "DE K1ABC k1abc " reports "K1ABC" in upper case, because the
                        ' comparison ignores case; a second callsign that differs by even one
                        ' character reports nothing.
                        _confirmedCall = _secondCall.ToUpper()
                        Dim handler As CallsignHandler = _callsignFound
                        If handler IsNot Nothing Then
                            handler.Invoke(_confirmedCall)
                        End If
                    End If
                    ' Whether or not a callsign was reported, the pair and the prefix are cleared,
                    ' so each report needs a fresh "DE " and two callsigns.
                    _firstCall = ""
                    _firstCallFound = False
                    _secondCall = ""
                    _word = ""
                End If
            Else
                'wait for "DE "
                Select Case _word.Length
                    ' Builds "DE " one character at a time, ignoring case. A wrong second or third
                    ' character clears the progress; a wrong first character just leaves _word
                    ' empty.
                    Case 0
                        If c = "d"c Or c = "D"c Then
                            _word = _word & c
                        End If
                    Case 1
                        If c = "e"c Or c = "E"c Then
                            _word = _word & c
                        Else
                            _word = ""
                        End If
                    Case 2
                        If c = " "c Then
                            _word = _word & c
                        Else
                            _word = ""
                        End If
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends c to callsign and returns True when a terminator ends it. Whitespace before the
    ''' first character is skipped. Punctuation at that point returns True with an empty callsign,
    ''' and the empty callsign then fails the pattern check.
    ''' </summary>
    Private Function ReadCallsign(ByVal c As Char, ByRef callsign As String) As Boolean
        If Char.IsWhiteSpace(c) And callsign.Length = 0 Then
            Return False
        End If
        If (Char.IsPunctuation(c) AndAlso c <> "/"c) OrElse Char.IsWhiteSpace(c) OrElse c = ChrW(10) OrElse c = ChrW(13) Then
            Return True
        End If
        If Char.IsLetterOrDigit(c) OrElse (c = "/"c AndAlso callsign.Length > 1) Then
            callsign = callsign & c
        ElseIf c = ChrW(8) Then
            'backspace
            If callsign.Length >= 2 Then
                callsign = callsign.Substring(0, callsign.Length - 2)
            Else
                callsign = ""
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Lets a caller check a whole word directly. The same _processing gate and three-character
    ''' minimum apply, and CheckCallsign still skips the word while the decoder is paused.
    ''' </summary>
    Public Sub SubmitWord(ByVal word As String)
        If Not _processing AndAlso word.Length >= 3 Then
            _processing = True
            CheckCallsign(word)
        End If
    End Sub

    ''' <summary>
    ''' Reports the word as given, not upper-cased as on the paused path. _processing is cleared
    ''' only after the handlers return; if a handler throws, it stays set until Reset.
    ''' </summary>
    Private Sub CheckCallsign(ByVal word As String)
        Dim handler As CallsignHandler = _callsignFound
        If Not _paused AndAlso _callsignRegex.IsMatch(word) AndAlso (Not _gridRegex.IsMatch(word) And Not _shortWordRegex.IsMatch(word)) AndAlso handler IsNot Nothing Then
            handler.Invoke(word)
        End If
        _processing = False
    End Sub

End Class
