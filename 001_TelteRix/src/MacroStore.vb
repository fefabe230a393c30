''' <summary>
''' Stores a fixed set of keyed text macros in an XML file under the user's local application-data
''' folder. Each macro has a name, macro text, a timer value, a button colour and a default-colour
''' flag. The constructor loads that file into a DataSet and works on its first table; if loading
''' fails for any reason, it rewrites the file with 24 default macros and loads that instead. Every
''' Get and Set method reads or writes one cell of that in-memory table, addressed by zero-based row
''' position, and edits reach disk only when SaveMacros is called. Button colours are kept as text,
''' either a colour name or a hex ARGB string, and the private colour helpers turn that text back
''' into a Color.
''' </summary>
Public NotInheritable Class MacroStore

    ''Declarations.

    Private xMacroFile As String
    ''' <summary>
    ''' Owns the table the accessors edit; SaveMacros serializes this whole set, so an edit only
    ''' persists if it was made on a table inside it.
    ''' </summary>
    Private xDS As New Data.DataSet
    ''' <summary>
    ''' The empty table created here is replaced by xDS.Tables(0) on both constructor paths, so all
    ''' accessors work on the loaded rows, which keep the order of the macro elements in the file.
    ''' </summary>
    Private xDT As New Data.DataTable

    ''' <summary>
    ''' The Try path reads the existing file; any exception there, such as a missing file, malformed
    ''' XML or a file that yields no table, sends control to the Catch path, which rebuilds the
    ''' defaults and reads again. An exception raised inside the Catch path is not handled here and
    ''' leaves the constructor.
    ''' </summary>
    Sub New()

        ' The folder part of this path is created in the Catch path before any write, since it may
        ' not exist yet on first use.
        xMacroFile = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TelteRix\Macros.xml"

        Try

            ' With no schema in the file, ReadXml infers one: each repeated macro element becomes
            ' a row of a table named macro, with one text column per child element. A file written
            ' by SaveMacros carries its own schema instead.
            Me.xDS.ReadXml(Me.xMacroFile)
            ' Tables(0) throws when nothing was loaded, which also routes control to the rebuild
            ' below.
            Me.xDT = Me.xDS.Tables(0)

        Catch

            'Create brand new XML macros file.
            If IO.File.Exists(Me.xMacroFile) Then IO.File.Delete(Me.xMacroFile)
            ' CreateDirectory returns without error when the folder already exists, so the same
            ' call serves both first use and the case where a bad file was just deleted.
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Me.xMacroFile))

            ' The writer creates or overwrites the file at once; it must be flushed and closed
            ' before the ReadXml below can open the same path.
            Dim xTextWriter As New System.Xml.XmlTextWriter(Me.xMacroFile, System.Text.Encoding.UTF8)

            ' Passing True adds standalone="yes" to the XML declaration.
            xTextWriter.WriteStartDocument(True)
            ' Root element; the macro elements nested in it become the rows, and their document
            ' order fixes the row indexes, so id 1 is row 0 and id 24 is row 23.
            xTextWriter.WriteStartElement("macros")

            'CQ
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("1")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("CQ")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            ' WriteString escapes the angle brackets, so placeholders such as <MYCALL> are stored
            ' as element text rather than markup and come back unchanged through GetKeyMacro.
            xTextWriter.WriteString("<TX> CQ CQ CQ DE <MYCALL> <MYCALL> <MYCALL> pse K<RX>")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'Ans CQ
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("2")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("Ans CQ")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("<CALL> <CALL> DE <MYCALL> <MYCALL> <MYCALL> KN<RX>")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'Exchange
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("3")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("Exch")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            ' vbLf separates lines inside a single macro; the breaks are kept in the element text
            ' and are part of the string GetKeyMacro returns.
            xTextWriter.WriteString("<CALL> de <MYCALL>" & vbLf & _
                                    "Thank you for answering my call." & _
                                    vbLf & "UR <RST> <RST>" & _
                                    vbLf & "Name is <MYNAME> <MYNAME>" & _
                                    vbLf & "QTH is <MYCITY>, <MYSTATE>, <MYGRID>")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'Email
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("4")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("Email")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("My email address is:" & vbLf & "<MYEMAIL>")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'Website
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("5")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("Website")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("My web site address is:" & vbLf & "<MYWEB>")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'Station
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("6")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("Station")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("Rig here is a IC-756ProIII, running 20 Watts into an inverted V.")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'Signoff
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("7")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("Signoff")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("Thanks for the contact. Hope to see you again soon. Good luck and 73!" & vbLf & _
                                    "<CALL> DE <MYCALL> SK SK")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'QRZ?
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("8")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("QRZ?")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("<TX>QRZ? QRZ? DE <MYCALL> <MYCALL> <MYCALL> K<RX>")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'Call
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("9")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("Call")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("<CALL> DE <MYCALL>")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'BTU
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("10")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("BTU")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("BTU <CALL> DE <MYCALL> KN")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'TX/RX
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("11")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("TX/RX")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            ' A macro can consist of nothing but one placeholder.
            xTextWriter.WriteString("<TXRXTOGGLE>")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'F12
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("12")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("F12")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            ' Macros 12 to 24 start with no text. The keyMacro element is still written, so the
            ' column exists for these rows and GetKeyMacro returns an empty string for them.
            xTextWriter.WriteString("")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'ShiftF1
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("13")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("ShiftF1")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'ShiftF2
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("14")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("ShiftF2")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'ShiftF3
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("15")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("ShiftF3")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'ShiftF4
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("16")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("ShiftF4")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'ShiftF5
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("17")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("ShiftF5")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'ShiftF6
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("18")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("ShiftF6")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'ShiftF7
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("19")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("ShiftF7")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'ShiftF8
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("20")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("ShiftF8")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'ShiftF9
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("21")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("ShiftF9")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'ShiftF10
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("22")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("ShiftF10")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'ShiftF11
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("23")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("ShiftF11")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            'ShiftF12
            xTextWriter.WriteStartElement("macro")
            xTextWriter.WriteStartElement("id")
            xTextWriter.WriteString("24")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyName")
            xTextWriter.WriteString("ShiftF12")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("keyMacro")
            xTextWriter.WriteString("")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("timer")
            xTextWriter.WriteString("0")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("buttonColor")
            xTextWriter.WriteString("ButtonFace")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteStartElement("defaultColor")
            xTextWriter.WriteString("True")
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndElement()

            ' Closes the macros root opened at the top, after all 24 macro elements.
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndDocument()

            ' Flush and Close write out the buffered XML and release the file so the second
            ' ReadXml can open it.
            xTextWriter.Flush()
            xTextWriter.Close()

            ' A fresh DataSet is used because the failed read may have left tables or a schema in
            ' the old one, and Tables(0) must be the macro table just written.
            Me.xDS = New Data.DataSet
            Me.xDS.ReadXml(Me.xMacroFile)
            Me.xDT = Me.xDS.Tables(0)

        End Try

    End Sub

#Region " Macro Methods "

    ''' <summary>
    ''' Indexes here and in every accessor are row positions, not the id values; a position outside
    ''' 0 to Rows.Count - 1 throws. Convert.ToString returns an empty string for a DBNull cell.
    ''' </summary>
    Public Function GetKeyName(ByVal i_index As Integer) As String

        Return Convert.ToString(Me.xDT.Rows(i_index)("KeyName"))

    End Function

    Public Sub SetKeyName(ByVal i_index As Integer, ByVal s_keyName As String)

        ' The column was created from the keyName element; DataTable looks up a column name
        ' ignoring case when no exact match exists, so "KeyName" still finds it.
        Me.xDT.Rows(i_index)("KeyName") = s_keyName

    End Sub

    Public Function GetKeyMacro(ByVal i_index As Integer) As String

        ' ToString also turns a DBNull cell into an empty string, so an empty macro reads as "".
        Return Me.xDT.Rows(i_index)("KeyMacro").ToString

    End Function

    ''' <summary>
    ''' Changes only the in-memory row; SaveMacros must be called to keep it.
    ''' </summary>
    Public Sub SetKeyMacro(ByVal i_index As Integer, ByVal s_macro As String)

        Me.xDT.Rows(i_index)("KeyMacro") = s_macro

    End Sub

    ''' <summary>
    ''' Returns the stored text as is, "0" for every default macro; any numeric parsing is left to
    ''' the caller.
    ''' </summary>
    Public Function GetTimer(ByVal i_index As Integer) As String

        Return Me.xDT.Rows(i_index)("timer").ToString

    End Function

    ''' <summary>
    ''' No check is made on the text, so any string is stored and later returned by GetTimer.
    ''' </summary>
    Public Sub SetTimer(ByVal i_index As Integer, ByVal s_timer As String)

        Me.xDT.Rows(i_index)("timer") = s_timer

    End Sub

    ''' <summary>
    ''' Chooses the decoding by the stored text: an all-hex string is split into four two-digit
    ''' pairs, and anything else is treated as a colour name. For example, "ff102030" gives
    ''' FromArgb(255, 16, 32, 48), while the default "ButtonFace" contains non-hex letters and goes
    ''' to Color.FromName.
    ''' </summary>
    Public Function GetButtonColor(ByVal i_index As Integer) As Color

        If IsValidString(Me.xDT.Rows(i_index)("buttonColor").ToString) Then

            ' Color.FromArgb takes alpha, red, green and blue in that order. The pairs at
            ' character positions 0, 2, 4 and 6 fill those parameters in string order, whatever
            ' the helper names say, matching the AARRGGBB layout of Color.Name for a colour built
            ' from ARGB values.
            Return Color.FromArgb(GetRed(Me.xDT.Rows(i_index)("buttonColor").ToString), _
                                  GetGreen(Me.xDT.Rows(i_index)("buttonColor").ToString), _
                                  GetBlue(Me.xDT.Rows(i_index)("buttonColor").ToString), _
                                  GetAlpha(Me.xDT.Rows(i_index)("buttonColor").ToString))

        Else

            ' For a known or system colour name such as "ButtonFace", this gives back that named
            ' colour.
            Return Color.FromName(Me.xDT.Rows(i_index)("buttonColor").ToString)

        End If

    End Function

    Public Sub SetButtonColor(ByVal i_index As Integer, ByVal o_color As Color)

        ' Color.Name is the colour's name for a named colour and its hex ARGB value otherwise;
        ' these are the two forms GetButtonColor tells apart.
        Me.xDT.Rows(i_index)("buttonColor") = o_color.Name

    End Sub

    Public Function GetDefaultColor(ByVal i_index As Integer) As Boolean

        ' Parses "True" or "False" in any letter case; any other text throws FormatException.
        Return Convert.ToBoolean(Me.xDT.Rows(i_index)("defaultColor").ToString)

    End Function

    Public Sub SetDefaultColor(ByVal i_index As Integer, ByVal b_default As Boolean)

        ' Boolean.ToString gives "True" or "False", the same form the constructor writes and
        ' GetDefaultColor reads back.
        Me.xDT.Rows(i_index)("defaultColor") = b_default.ToString

    End Sub

    Public Sub SaveMacros()

        ' Overwrites the whole file with every table in xDS; WriteSchema puts the table schema in
        ' the file, so the next constructor call reads that schema instead of inferring one.
        Me.xDS.WriteXml(Me.xMacroFile, Data.XmlWriteMode.WriteSchema)

    End Sub

#End Region

#Region " Color Methods "

    ''' <summary>
    ''' Returns True only when every character is a hex digit; an empty string skips the loop and
    ''' counts as valid.
    ''' </summary>
    Private Function IsValidString(ByVal s_hex As String) As Boolean

        'A presence check for only characters "0" to "9" and "a" upto "f"/"A"
        'upto "F" is done.

        Dim b_valid As Boolean = True

        Dim c_toCheck As Char
        ' Each character is tested on its own, so the pattern only ever has to match a single
        ' character.
        Dim r_check As New System.Text.RegularExpressions.Regex("[abcdefABCDEF\d]+", _
            System.Text.RegularExpressions.RegexOptions.Compiled)

        ' The loop does not stop at the first failure; b_valid simply stays False for the
        ' remaining characters.
        For Each c_toCheck In s_hex

            If Not r_check.IsMatch(c_toCheck.ToString) Then

                b_valid = False

            End If

        Next

        Return b_valid

    End Function

    ''' <summary>
    ''' Parses characters 0 and 1 as hex, so "ff" gives 255; a string shorter than two characters
    ''' makes Substring throw.
    ''' </summary>
    Private Function GetRed(ByVal s_hex As String) As Integer

        'Could throw ArgumentException:

        Return Integer.Parse(s_hex.Substring(0, 2), _
                             Globalization.NumberStyles.HexNumber)

    End Function

    ''' <summary>
    ''' Parses characters 2 and 3 as hex, so "10" gives 16; the string needs at least four
    ''' characters.
    ''' </summary>
    Private Function GetGreen(ByVal s_hex As String) As Integer

        Return Integer.Parse(s_hex.Substring(2, 2), _
                             Globalization.NumberStyles.HexNumber)

    End Function

    ''' <summary>
    ''' Parses characters 4 and 5 as hex, so "20" gives 32; the string needs at least six
    ''' characters.
    ''' </summary>
    Private Function GetBlue(ByVal s_hex As String) As Integer

        Return Integer.Parse(s_hex.Substring(4, 2), _
                             Globalization.NumberStyles.HexNumber)

    End Function

    ''' <summary>
    ''' Parses characters 6 and 7 as hex, so "30" gives 48; the string must be at least eight
    ''' characters long.
    ''' </summary>
    Private Function GetAlpha(ByVal s_hex As String) As Integer

        Return Integer.Parse(s_hex.Substring(6, 2), _
                             Globalization.NumberStyles.HexNumber)

    End Function

#End Region

End Class
