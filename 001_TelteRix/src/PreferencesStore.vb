' Loads display, window-layout and logging preferences from an XML file in the user's local
' application data folder into typed private fields, and writes them back on request. The
' constructor reads the file into a DataSet and converts the columns of its first row. If any step
' throws, it deletes the file, writes one filled with defaults and parses that instead. The paired
' Get and Set methods touch only the fields, so changes reach disk only when SavePreferences
' copies the fields back into the same DataSet row and rewrites the file. Colours are stored by
' name or as hex digits, told apart by IsHex.
Imports System.Text.RegularExpressions

''' <summary>
''' Each preference lives in two places: a typed field, which callers read and change, and a string
''' column of the DataSet row, which is what reaches the file. The two agree only right after the
''' constructor runs or right after SavePreferences runs.
''' </summary>
Public NotInheritable Class PreferencesStore
#Region "Member Variables"
    ''' <summary>
    ''' Holds the parsed file for the whole life of the object. SavePreferences writes into its
    ''' first table's first row, so that table and row must exist, and the constructor guarantees
    ''' this whenever it returns normally.
    ''' </summary>
    Dim _Dataset As New DataSet
    ''' <summary>
    ''' Fixed per-user location built from the local application data folder. The constructor
    ''' creates the folder when it has to write defaults, and both reading and saving use this same
    ''' path.
    ''' </summary>
    Dim _PrefsFilePath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\TelteRix\Preferences.xml"

    ''' <summary>
    ''' Row the constructor parses from. SavePreferences reaches the same row again through
    ''' _Dataset.Tables(0).Rows(0) rather than through this field.
    ''' </summary>
    Private _DR As DataRow
    Private _WinLocation As Point
    Private _WinSize As Size
    ''' <summary>
    ''' Each colour field is filled from either a colour name or an eight-digit hex string, and is
    ''' written back through Color.Name. That keeps the stored form of a named colour as its name
    ''' and the stored form of any other colour as hex.
    ''' </summary>
    Private _RxWindowBackgroundColor As Color
    Private _TxWindowBackgroundColor As Color
    Private _MCDEvenBackgroundColor As Color
    Private _MCDUnEvenBackgroundColor As Color
    Private _MCDColorString1 As Color
    Private _MCDSearchString1 As String
    Private _RxWindowTextColor As Color
    Private _TxWindowTextColor As Color
    Private _MCDTextColor As Color
    Private _TransmittedTextColor As Color
    ''' <summary>
    ''' Fonts are turned into text and back with the Font TypeConverter using the invariant culture.
    ''' The stored text does not change with the user's regional settings.
    ''' </summary>
    Private _RxTextFont As Font
    Private _TxTextFont As Font
    Private _MCDTextFont As Font
    Private _SlidersRigControlSelectedIndex As Integer
    Private _GrabCallsigns As Boolean
    Private _CallbookLookup As Boolean
    Private _DisplayToneFrequency As Boolean
    Private _LogWindowLocation As Point
    Private _LogWindowSize As Size
    Private _ShowLogWindowOnSearch As Boolean
    Private _OpenLogOnStartup As Boolean
    ''' <summary>
    ''' Kept and returned exactly as stored, with no parsing here. Any splitting of this text is up
    ''' to the caller.
    ''' </summary>
    Private _LogBookColumns As String
    Private _TxRxSplitterDistance As Integer
    Private _WfSvSplitterDistance As Integer
    ''' <summary>
    ''' Stored and returned as raw text. The default written on reset is "B".
    ''' </summary>
    Private _ShowWaterfallSpectrum As String
    Private _MCDSplitterDistance As Integer
    Private _MainWindowMaximized As Boolean
    Private _MultiChannelDisplay As Boolean
    Private _PSKReporter As Boolean
    Private _CheckForUpdates As Boolean
    Private _OptionalLogFields As Boolean
    Private _AutoIncrementSerial As Boolean
    ''' <summary>
    ''' Kept as a string, so a value such as "001" keeps its leading zeros across a load and save.
    ''' </summary>
    Private _TXSerialNumber As String
    Private _RXLock As Boolean

#End Region

    ''' <summary>
    ''' Runs the whole load. Whatever fails in the Try block, whether a missing file, malformed XML,
    ''' a missing column, or a bad number, boolean or font, sends control to the Catch block. That
    ''' block replaces the file with defaults and parses it with the same steps, so a single bad
    ''' value resets every preference, not just that one.
    ''' </summary>
    Sub New()
        Try
            ' Fills the DataSet by inferring a schema from the file. A flat root element whose
            ' children hold only text becomes one table, and each child element becomes a column
            ' of its single row.
            _Dataset.ReadXml(_PrefsFilePath)
            ' Throws if the file gave no table or no row. That failure lands in the Catch block
            ' like any other.
            _DR = _Dataset.Tables(0).Rows(0)
            ' Integer.Parse throws on empty, non-numeric or out-of-range text, and indexing the
            ' row by a name that is not a column throws too. Either one triggers the reset.
            _WinLocation.X = Integer.Parse(_DR("WindowLocationX").ToString)
            _WinLocation.Y = Integer.Parse(_DR("WindowLocationY").ToString)
            _WinSize.Height = Integer.Parse(_DR("WindowSizeHeight").ToString)
            _WinSize.Width = Integer.Parse(_DR("WindowSizeWidth").ToString)
            ' A value made only of hex digits is decoded as a packed ARGB number. Anything else is
            ' treated as a colour name.
            If IsHex(_DR("RxWindowBackgroundColor").ToString) = True Then
                ' The four-argument FromArgb takes alpha, red, green, blue in that order, so the
                ' first two hex digits become alpha. For "ffd2d2d2", R gives 255, G gives 210, B
                ' gives 210 and A gives 210, which is an opaque grey with red, green and blue all
                ' 210. A hex value shorter than eight digits makes Substring throw, which leads to
                ' the reset.
                _RxWindowBackgroundColor = Color.FromArgb(R(_DR("RxWindowBackgroundColor").ToString), G(_DR("RxWindowBackgroundColor").ToString), B(_DR("RxWindowBackgroundColor").ToString), A(_DR("RxWindowBackgroundColor").ToString))
            Else
                ' Color.FromName does not throw for an unknown name. It returns a colour whose
                ' ARGB value is zero, so a misspelled name is accepted rather than causing a
                ' reset.
                _RxWindowBackgroundColor = Color.FromName(_DR("RxWindowBackgroundColor").ToString)
            End If
            If IsHex(_DR("TxWindowBackgroundColor").ToString) = True Then
                _TxWindowBackgroundColor = Color.FromArgb(R(_DR("TxWindowBackgroundColor").ToString), G(_DR("TxWindowBackgroundColor").ToString), B(_DR("TxWindowBackgroundColor").ToString), A(_DR("TxWindowBackgroundColor").ToString))
            Else
                _TxWindowBackgroundColor = Color.FromName(_DR("TxWindowBackgroundColor").ToString)
            End If
            If IsHex(_DR("MCDUnEvenBackgroundColor").ToString) = True Then
                _MCDUnEvenBackgroundColor = Color.FromArgb(R(_DR("MCDUnEvenBackgroundColor").ToString), G(_DR("MCDUnEvenBackgroundColor").ToString), B(_DR("MCDUnEvenBackgroundColor").ToString), A(_DR("MCDUnEvenBackgroundColor").ToString))
            Else
                _MCDUnEvenBackgroundColor = Color.FromName(_DR("MCDUnEvenBackgroundColor").ToString)
            End If
            If IsHex(_DR("MCDEvenBackgroundColor").ToString) = True Then
                _MCDEvenBackgroundColor = Color.FromArgb(R(_DR("MCDEvenBackgroundColor").ToString), G(_DR("MCDEvenBackgroundColor").ToString), B(_DR("MCDEvenBackgroundColor").ToString), A(_DR("MCDEvenBackgroundColor").ToString))
            Else
                _MCDEvenBackgroundColor = Color.FromName(_DR("MCDEvenBackgroundColor").ToString)
            End If
            If IsHex(_DR("MCDColorString1").ToString) = True Then
                _MCDColorString1 = Color.FromArgb(R(_DR("MCDColorString1").ToString), G(_DR("MCDColorString1").ToString), B(_DR("MCDColorString1").ToString), A(_DR("MCDColorString1").ToString))
            Else
                _MCDColorString1 = Color.FromName(_DR("MCDColorString1").ToString)
            End If
            ' Taken as plain text with no checks. An empty element gives an empty string.
            _MCDSearchString1 = _DR("MCDSearchString1").ToString
            If IsHex(_DR("RxWindowTextColor").ToString) = True Then
                _RxWindowTextColor = Color.FromArgb(R(_DR("RxWindowTextColor").ToString), G(_DR("RxWindowTextColor").ToString), B(_DR("RxWindowTextColor").ToString), A(_DR("RxWindowTextColor").ToString))
            Else
                _RxWindowTextColor = Color.FromName(_DR("RxWindowTextColor").ToString)
            End If
            If IsHex(_DR("TxWindowTextColor").ToString) = True Then
                _TxWindowTextColor = Color.FromArgb(R(_DR("TxWindowTextColor").ToString), G(_DR("TxWindowTextColor").ToString), B(_DR("TxWindowTextColor").ToString), A(_DR("TxWindowTextColor").ToString))
            Else
                _TxWindowTextColor = Color.FromName(_DR("TxWindowTextColor").ToString)
            End If
            If IsHex(_DR("MCDTextColor").ToString) = True Then
                _MCDTextColor = Color.FromArgb(R(_DR("MCDTextColor").ToString), G(_DR("MCDTextColor").ToString), B(_DR("MCDTextColor").ToString), A(_DR("MCDTextColor").ToString))
            Else
                _MCDTextColor = Color.FromName(_DR("MCDTextColor").ToString)
            End If
            If IsHex(_DR("TransmittedTextColor").ToString) = True Then
                _TransmittedTextColor = Color.FromArgb(R(_DR("TransmittedTextColor").ToString), G(_DR("TransmittedTextColor").ToString), B(_DR("TransmittedTextColor").ToString), A(_DR("TransmittedTextColor").ToString))
            Else
                _TransmittedTextColor = Color.FromName(_DR("TransmittedTextColor").ToString)
            End If
            ' One converter instance is used for all three fonts. ConvertFromInvariantString
            ' expects text of the form the converter itself produces, such as a family name, a
            ' comma and a point size.
            Dim _fconverter As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
            ' The converter returns Object, and the assignment to a Font field depends on an
            ' implicit conversion. Text the converter cannot parse throws and triggers the reset.
            _RxTextFont = _fconverter.ConvertFromInvariantString(_DR("RxWindowTextFont").ToString)
            _TxTextFont = _fconverter.ConvertFromInvariantString(_DR("TxWindowTextFont").ToString)
            _MCDTextFont = _fconverter.ConvertFromInvariantString(_DR("MCDTextFont").ToString)
            _SlidersRigControlSelectedIndex = Integer.Parse(_DR("SlidersRigControlSelectedIndex").ToString)
            ' The row holds text, and Convert.ToBoolean accepts only "True" or "False", ignoring
            ' case and surrounding spaces. Any other value throws a FormatException and causes the
            ' reset.
            _GrabCallsigns = Convert.ToBoolean(_DR("GrabCallsigns"))
            _CallbookLookup = Convert.ToBoolean(_DR("CallbookLookup"))
            _DisplayToneFrequency = Convert.ToBoolean(_DR("DisplayToneFrequency"))
            _LogWindowLocation.X = Integer.Parse(_DR("LogWindowLocationX").ToString)
            _LogWindowLocation.Y = Integer.Parse(_DR("LogWindowLocationY").ToString)
            _LogWindowSize.Height = Integer.Parse(_DR("LogWindowSizeHeight").ToString)
            _LogWindowSize.Width = Integer.Parse(_DR("LogWindowSizeWidth").ToString)
            _ShowLogWindowOnSearch = Convert.ToBoolean(_DR("ShowLogWindowOnSearch"))
            _OpenLogOnStartup = Convert.ToBoolean(_DR("OpenLogOnStartup"))
            ' Copied as text, so whatever column layout the caller encodes here survives
            ' untouched.
            _LogBookColumns = _DR("LogBookColumns").ToString
            _TxRxSplitterDistance = Integer.Parse(_DR("TxRxSplitterDistance").ToString)
            _WfSvSplitterDistance = Integer.Parse(_DR("WfSvSplitterDistance").ToString)
            _ShowWaterfallSpectrum = _DR("ShowWaterfallSpectrum").ToString
            _MCDSplitterDistance = Integer.Parse(_DR("MCDSplitterDistance").ToString)
            _MainWindowMaximized = Convert.ToBoolean(_DR("MainWindowMaximized"))
            _MultiChannelDisplay = Convert.ToBoolean(_DR("MultiChannelDisplay"))
            _PSKReporter = Convert.ToBoolean(_DR("PSKReporter"))
            _CheckForUpdates = Convert.ToBoolean(_DR("CheckForUpdates"))
            _OptionalLogFields = Convert.ToBoolean(_DR("OptionalLogFields"))
            _AutoIncrementSerial = Convert.ToBoolean(_DR("AutoIncrementSerial"))
            _TXSerialNumber = _DR("TXSerialNumber").ToString
            _RXLock = Convert.ToBoolean(_DR("RXLock"))
        Catch
            ' Removes the unreadable file first so the writer below starts from nothing.
            If IO.File.Exists(_PrefsFilePath) = True Then IO.File.Delete(_PrefsFilePath)
            ' CreateDirectory does nothing if the folder already exists. It is needed on first
            ' run, when the folder is not there yet.
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(_PrefsFilePath))
            ' Opens the file for writing with UTF-8 encoding, replacing any content.
            Dim _xmlWriter As New Xml.XmlTextWriter(_PrefsFilePath, System.Text.Encoding.UTF8)
            ' Writes the XML declaration with standalone set to yes.
            _xmlWriter.WriteStartDocument(True)
            ' Every setting is a direct child of this one root. That flat shape is what ReadXml
            ' turns into a single table with a single row.
            _xmlWriter.WriteStartElement("preferences")
            _xmlWriter.WriteStartElement("WindowLocationX")
            _xmlWriter.WriteString("78")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("WindowLocationY")
            _xmlWriter.WriteString("60")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("WindowSizeWidth")
            _xmlWriter.WriteString("785")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("WindowSizeHeight")
            _xmlWriter.WriteString("600")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("RxWindowBackgroundColor")
            _xmlWriter.WriteString("White")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("TxWindowBackgroundColor")
            _xmlWriter.WriteString("White")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("MCDEvenBackgroundColor")
            _xmlWriter.WriteString("Silver")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("MCDUnEvenBackgroundColor")
            ' Stored in hex form rather than by name. Decoded as described above, it is alpha 255
            ' with red, green and blue each 210.
            _xmlWriter.WriteString("ffd2d2d2")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("MCDColorString1")
            _xmlWriter.WriteString("Green")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("MCDSearchString1")
            ' An empty element. It reads back as an empty search string.
            _xmlWriter.WriteString("")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("RxWindowTextColor")
            _xmlWriter.WriteString("Black")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("TxWindowTextColor")
            _xmlWriter.WriteString("Black")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("MCDTextColor")
            _xmlWriter.WriteString("Black")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("TransmittedTextColor")
            _xmlWriter.WriteString("Black")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("RxWindowTextFont")
            ' Uses the same "family, size" text form that the Font converter reads above.
            _xmlWriter.WriteString("Microsoft Sans Serif, 10pt")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("TxWindowTextFont")
            _xmlWriter.WriteString("Microsoft Sans Serif, 10pt")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("MCDTextFont")
            _xmlWriter.WriteString("Microsoft Sans Serif, 8pt")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("SlidersRigControlSelectedIndex")
            _xmlWriter.WriteString("1")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("GrabCallsigns")
            _xmlWriter.WriteString("False")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("CallbookLookup")
            _xmlWriter.WriteString("False")
            _xmlWriter.WriteEndElement()
            ' The constructor never reads this element. It still becomes a column of the row, and
            ' SavePreferences writes the whole DataSet, so the value is carried through every
            ' later save.
            _xmlWriter.WriteStartElement("epcnr")
            _xmlWriter.WriteString("MyEPC")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("DisplayToneFrequency")
            _xmlWriter.WriteString("True")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("LogWindowLocationX")
            _xmlWriter.WriteString("116")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("LogWindowLocationY")
            _xmlWriter.WriteString("125")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("LogWindowSizeWidth")
            _xmlWriter.WriteString("800")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("LogWindowSizeHeight")
            _xmlWriter.WriteString("200")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("ShowLogWindowOnSearch")
            _xmlWriter.WriteString("False")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("OpenLogOnStartup")
            _xmlWriter.WriteString("False")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("LogBookColumns")
            ' Comma-separated values in groups of three, with a trailing comma. This class stores
            ' the text as-is and never interprets it.
            _xmlWriter.WriteString("0,70,True,1,60,True,2,44,True,3,50,True,4,80,True,5,80,True,6,100,True,7,70,True,8,70,True,9,65,True,10,88,True,11,100,False,12,100,True,13,100,True,14,100,True,15,100,True,16,100,True,17,100,True,18,100,True,19,100,True,20,100,True,")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("TxRxSplitterDistance")
            _xmlWriter.WriteString("66")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("WfSvSplitterDistance")
            _xmlWriter.WriteString("50")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("ShowWaterfallSpectrum")
            _xmlWriter.WriteString("B")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("MCDSplitterDistance")
            _xmlWriter.WriteString("50")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("MainWindowMaximized")
            _xmlWriter.WriteString("False")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("MultiChannelDisplay")
            _xmlWriter.WriteString("False")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("PSKReporter")
            _xmlWriter.WriteString("False")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("CheckForUpdates")
            _xmlWriter.WriteString("False")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("OptionalLogFields")
            _xmlWriter.WriteString("False")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("AutoIncrementSerial")
            _xmlWriter.WriteString("False")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("TXSerialNumber")
            ' Written as text so the leading zeros are kept.
            _xmlWriter.WriteString("001")
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteStartElement("RXLock")
            _xmlWriter.WriteString("False")
            _xmlWriter.WriteEndElement()
            ' Closes the root element that every setting above sits inside.
            _xmlWriter.WriteEndElement()
            _xmlWriter.WriteEndDocument()
            _xmlWriter.Flush()
            ' Closing flushes and releases the file so the ReadXml call below can open it and see
            ' the complete document.
            _xmlWriter.Close()
            ' A new DataSet is needed because the failed read may have left tables in the old one.
            ' ReadXml into a non-empty DataSet would merge with them, and Tables(0) might then not
            ' be the defaults.
            _Dataset = New DataSet
            ' Reads back the file just written. The defaults go through the same parsing as a
            ' user's saved file.
            _Dataset.ReadXml(_PrefsFilePath)
            _DR = _Dataset.Tables(0).Rows(0)
            ' This block repeats the Try-block parsing step for step. Any column added to or
            ' renamed in one block, in the default writer or in SavePreferences must be changed in
            ' all of them, or a normal load will keep failing and resetting.
            _WinLocation.X = Integer.Parse(_DR("WindowLocationX").ToString)
            _WinLocation.Y = Integer.Parse(_DR("WindowLocationY").ToString)
            _WinSize.Height = Integer.Parse(_DR("WindowSizeHeight").ToString)
            _WinSize.Width = Integer.Parse(_DR("WindowSizeWidth").ToString)
            ' With the defaults above, "White" is not all hex and goes to FromName. "ffd2d2d2"
            ' takes the FromArgb branch.
            If IsHex(_DR("RxWindowBackgroundColor").ToString) = True Then
                _RxWindowBackgroundColor = Color.FromArgb(R(_DR("RxWindowBackgroundColor").ToString), G(_DR("RxWindowBackgroundColor").ToString), B(_DR("RxWindowBackgroundColor").ToString), A(_DR("RxWindowBackgroundColor").ToString))
            Else
                _RxWindowBackgroundColor = Color.FromName(_DR("RxWindowBackgroundColor").ToString)
            End If
            If IsHex(_DR("TxWindowBackgroundColor").ToString) = True Then
                _TxWindowBackgroundColor = Color.FromArgb(R(_DR("TxWindowBackgroundColor").ToString), G(_DR("TxWindowBackgroundColor").ToString), B(_DR("TxWindowBackgroundColor").ToString), A(_DR("TxWindowBackgroundColor").ToString))
            Else
                _TxWindowBackgroundColor = Color.FromName(_DR("TxWindowBackgroundColor").ToString)
            End If
            If IsHex(_DR("MCDUnEvenBackgroundColor").ToString) = True Then
                _MCDUnEvenBackgroundColor = Color.FromArgb(R(_DR("MCDUnEvenBackgroundColor").ToString), G(_DR("MCDUnEvenBackgroundColor").ToString), B(_DR("MCDUnEvenBackgroundColor").ToString), A(_DR("MCDUnEvenBackgroundColor").ToString))
            Else
                _MCDUnEvenBackgroundColor = Color.FromName(_DR("MCDUnEvenBackgroundColor").ToString)
            End If
            If IsHex(_DR("MCDEvenBackgroundColor").ToString) = True Then
                _MCDEvenBackgroundColor = Color.FromArgb(R(_DR("MCDEvenBackgroundColor").ToString), G(_DR("MCDEvenBackgroundColor").ToString), B(_DR("MCDEvenBackgroundColor").ToString), A(_DR("MCDEvenBackgroundColor").ToString))
            Else
                _MCDEvenBackgroundColor = Color.FromName(_DR("MCDEvenBackgroundColor").ToString)
            End If
            If IsHex(_DR("MCDColorString1").ToString) = True Then
                _MCDColorString1 = Color.FromArgb(R(_DR("MCDColorString1").ToString), G(_DR("MCDColorString1").ToString), B(_DR("MCDColorString1").ToString), A(_DR("MCDColorString1").ToString))
            Else
                _MCDColorString1 = Color.FromName(_DR("MCDColorString1").ToString)
            End If
            _MCDSearchString1 = _DR("MCDSearchString1").ToString
            If IsHex(_DR("RxWindowTextColor").ToString) = True Then
                _RxWindowTextColor = Color.FromArgb(R(_DR("RxWindowTextColor").ToString), G(_DR("RxWindowTextColor").ToString), B(_DR("RxWindowTextColor").ToString), A(_DR("RxWindowTextColor").ToString))
            Else
                _RxWindowTextColor = Color.FromName(_DR("RxWindowTextColor").ToString)
            End If
            If IsHex(_DR("TxWindowTextColor").ToString) = True Then
                _TxWindowTextColor = Color.FromArgb(R(_DR("TxWindowTextColor").ToString), G(_DR("TxWindowTextColor").ToString), B(_DR("TxWindowTextColor").ToString), A(_DR("TxWindowTextColor").ToString))
            Else
                _TxWindowTextColor = Color.FromName(_DR("TxWindowTextColor").ToString)
            End If
            If IsHex(_DR("MCDTextColor").ToString) = True Then
                _MCDTextColor = Color.FromArgb(R(_DR("MCDTextColor").ToString), G(_DR("MCDTextColor").ToString), B(_DR("MCDTextColor").ToString), A(_DR("MCDTextColor").ToString))
            Else
                _MCDTextColor = Color.FromName(_DR("MCDTextColor").ToString)
            End If
            If IsHex(_DR("TransmittedTextColor").ToString) = True Then
                _TransmittedTextColor = Color.FromArgb(R(_DR("TransmittedTextColor").ToString), G(_DR("TransmittedTextColor").ToString), B(_DR("TransmittedTextColor").ToString), A(_DR("TransmittedTextColor").ToString))
            Else
                _TransmittedTextColor = Color.FromName(_DR("TransmittedTextColor").ToString)
            End If
            ' A separate local converter. The one declared in the Try block is not in scope here.
            Dim _fconverter As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
            _RxTextFont = _fconverter.ConvertFromInvariantString(_DR("RxWindowTextFont").ToString)
            _TxTextFont = _fconverter.ConvertFromInvariantString(_DR("TxWindowTextFont").ToString)
            _MCDTextFont = _fconverter.ConvertFromInvariantString(_DR("MCDTextFont").ToString)
            _SlidersRigControlSelectedIndex = Integer.Parse(_DR("SlidersRigControlSelectedIndex").ToString)
            _GrabCallsigns = Convert.ToBoolean(_DR("GrabCallsigns"))
            _CallbookLookup = Convert.ToBoolean(_DR("CallbookLookup"))
            _DisplayToneFrequency = Convert.ToBoolean(_DR("DisplayToneFrequency"))
            _LogWindowLocation.X = Integer.Parse(_DR("LogWindowLocationX").ToString)
            _LogWindowLocation.Y = Integer.Parse(_DR("LogWindowLocationY").ToString)
            _LogWindowSize.Height = Integer.Parse(_DR("LogWindowSizeHeight").ToString)
            _LogWindowSize.Width = Integer.Parse(_DR("LogWindowSizeWidth").ToString)
            _ShowLogWindowOnSearch = Convert.ToBoolean(_DR("ShowLogWindowOnSearch"))
            _OpenLogOnStartup = Convert.ToBoolean(_DR("OpenLogOnStartup"))
            _LogBookColumns = _DR("LogBookColumns").ToString
            _TxRxSplitterDistance = Integer.Parse(_DR("TxRxSplitterDistance").ToString)
            _WfSvSplitterDistance = Integer.Parse(_DR("WfSvSplitterDistance").ToString)
            _ShowWaterfallSpectrum = _DR("ShowWaterfallSpectrum").ToString
            _MCDSplitterDistance = Integer.Parse(_DR("MCDSplitterDistance").ToString)
            _MainWindowMaximized = Convert.ToBoolean(_DR("MainWindowMaximized"))
            _MultiChannelDisplay = Convert.ToBoolean(_DR("MultiChannelDisplay"))
            _PSKReporter = Convert.ToBoolean(_DR("PSKReporter"))
            _CheckForUpdates = Convert.ToBoolean(_DR("CheckForUpdates"))
            _OptionalLogFields = Convert.ToBoolean(_DR("OptionalLogFields"))
            _AutoIncrementSerial = Convert.ToBoolean(_DR("AutoIncrementSerial"))
            _TXSerialNumber = _DR("TXSerialNumber").ToString
            _RXLock = Convert.ToBoolean(_DR("RXLock"))
        End Try
    End Sub

#Region "Get/Set Properties"
    ''' <summary>
    ''' The getters and setters in this region only read or replace fields. Nothing is validated,
    ''' and nothing reaches the DataSet or the file until SavePreferences is called.
    ''' </summary>
    Public Function GetWindowLocation() As Point
        Return _WinLocation
    End Function
    Public Sub SetWindowLocation(ByVal value As Point)
        _WinLocation = value
    End Sub
    Public Function GetWindowSize() As Size
        Return _WinSize
    End Function
    Public Sub SetWindowSize(ByVal value As Size)
        _WinSize = value
    End Sub
    Public Function GetRxWindowBackColor() As Color
        Return _RxWindowBackgroundColor
    End Function
    Public Sub SetRxWindowBackColor(ByVal value As Color)
        _RxWindowBackgroundColor = value
    End Sub
    Public Function GetTxWindowBackColor() As Color
        Return _TxWindowBackgroundColor
    End Function
    Public Sub SetTxWindowBackColor(ByVal value As Color)
        _TxWindowBackgroundColor = value
    End Sub
    Public Function GetMcdEvenBackColor() As Color
        Return _MCDEvenBackgroundColor
    End Function
    Public Sub SetMcdEvenBackColor(ByVal value As Color)
        _MCDEvenBackgroundColor = value
    End Sub
    Public Function GetMcdUnevenBackColor() As Color
        Return _MCDUnEvenBackgroundColor
    End Function
    Public Sub SetMcdUnevenBackColor(ByVal value As Color)
        _MCDUnEvenBackgroundColor = value
    End Sub
    Public Function GetMcdColor() As Color
        Return _MCDColorString1
    End Function
    Public Sub SetMcdColor(ByVal value As Color)
        _MCDColorString1 = value
    End Sub
    Public Function GetMcdSearchString() As String
        Return _MCDSearchString1
    End Function
    Public Sub SetMcdSearchString(ByVal value As String)
        _MCDSearchString1 = value
    End Sub
    Public Function GetRxWindowTextColor() As Color
        Return _RxWindowTextColor
    End Function
    Public Sub SetRxWindowTextColor(ByVal value As Color)
        _RxWindowTextColor = value
    End Sub
    Public Function GetTxWindowTextColor() As Color
        Return _TxWindowTextColor
    End Function
    Public Sub SetTxWindowTextColor(ByVal value As Color)
        _TxWindowTextColor = value
    End Sub
    Public Function GetMcdTextColor() As Color
        Return _MCDTextColor
    End Function
    Public Sub SetMcdTextColor(ByVal value As Color)
        _MCDTextColor = value
    End Sub
    Public Function GetTransmittedTextColor() As Color
        Return _TransmittedTextColor
    End Function
    Public Sub SetTransmittedTextColor(ByVal value As Color)
        _TransmittedTextColor = value
    End Sub
    ''' <summary>
    ''' Returns the stored Font reference itself, so the caller and this object share one Font
    ''' instance.
    ''' </summary>
    Public Function GetRxWindowTextFont() As Font
        Return _RxTextFont
    End Function
    ''' <summary>
    ''' Stores the caller's Font reference. SavePreferences later converts whatever that instance
    ''' holds at the time of saving.
    ''' </summary>
    Public Sub SetRxWindowTextFont(ByVal value As Font)
        _RxTextFont = value
    End Sub
    Public Function GetTxWindowTextFont() As Font
        Return _TxTextFont
    End Function
    Public Sub SetTxWindowTextFont(ByVal value As Font)
        _TxTextFont = value
    End Sub
    Public Function GetMcdTextFont() As Font
        Return _MCDTextFont
    End Function
    Public Sub SetMcdTextFont(ByVal value As Font)
        _MCDTextFont = value
    End Sub
    Public Function GetSlidersRigControlIndex() As Integer
        Return _SlidersRigControlSelectedIndex
    End Function
    Public Sub SetSlidersRigControlIndex(ByVal value As Integer)
        _SlidersRigControlSelectedIndex = value
    End Sub
    Public Function GetGrabCallsigns() As Boolean
        Return _GrabCallsigns
    End Function
    Public Sub SetGrabCallsigns(ByVal value As Boolean)
        _GrabCallsigns = value
    End Sub
    Public Function GetCallbookLookup() As Boolean
        Return _CallbookLookup
    End Function
    Public Sub SetCallbookLookup(ByVal value As Boolean)
        _CallbookLookup = value
    End Sub
    Public Function GetDisplayToneFrequency() As Boolean
        Return _DisplayToneFrequency
    End Function
    Public Sub SetDisplayToneFrequency(ByVal value As Boolean)
        _DisplayToneFrequency = value
    End Sub
    Public Function GetLogWindowLocation() As Point
        Return _LogWindowLocation
    End Function
    Public Sub SetLogWindowLocation(ByVal value As Point)
        _LogWindowLocation = value
    End Sub
    Public Function GetLogWindowSize() As Size
        Return _LogWindowSize
    End Function
    Public Sub SetLogWindowSize(ByVal value As Size)
        _LogWindowSize = value
    End Sub
    Public Function GetShowLogWindowOnSearch() As Boolean
        Return _ShowLogWindowOnSearch
    End Function
    Public Sub SetShowLogWindowOnSearch(ByVal value As Boolean)
        _ShowLogWindowOnSearch = value
    End Sub
    Public Function GetOpenLogOnStartup() As Boolean
        Return _OpenLogOnStartup
    End Function
    Public Sub SetOpenLogOnStartup(ByVal value As Boolean)
        _OpenLogOnStartup = value
    End Sub
    Public Function GetLogBookColumns() As String
        Return _LogBookColumns
    End Function
    Public Sub SetLogBookColumns(ByVal value As String)
        _LogBookColumns = value
    End Sub
    Public Function GetTxRxSplitterDistance() As Integer
        Return _TxRxSplitterDistance
    End Function
    Public Sub SetTxRxSplitterDistance(ByVal value As Integer)
        _TxRxSplitterDistance = value
    End Sub
    Public Function GetWfSvSplitterDistance() As Integer
        Return _WfSvSplitterDistance
    End Function
    Public Sub SetWfSvSplitterDistance(ByVal value As Integer)
        _WfSvSplitterDistance = value
    End Sub
    Public Function GetShowWaterfallSpectrum() As String
        Return _ShowWaterfallSpectrum
    End Function
    Public Sub SetShowWaterfallSpectrum(ByVal value As String)
        _ShowWaterfallSpectrum = value
    End Sub
    Public Function GetMcdSplitterDistance() As Integer
        Return _MCDSplitterDistance
    End Function
    Public Sub SetMcdSplitterDistance(ByVal value As Integer)
        _MCDSplitterDistance = value
    End Sub
    Public Function GetMainWindowMaximized() As Boolean
        Return _MainWindowMaximized
    End Function
    Public Sub SetMainWindowMaximized(ByVal value As Boolean)
        _MainWindowMaximized = value
    End Sub
    Public Function GetMultiChannelDisplay() As Boolean
        Return _MultiChannelDisplay
    End Function
    Public Sub SetMultiChannelDisplay(ByVal value As Boolean)
        _MultiChannelDisplay = value
    End Sub
    Public Function GetPskReporter() As Boolean
        Return _PSKReporter
    End Function
    Public Sub SetPskReporter(ByVal value As Boolean)
        _PSKReporter = value
    End Sub
    Public Function GetCheckForUpdates() As Boolean
        Return _CheckForUpdates
    End Function
    Public Sub SetCheckForUpdates(ByVal value As Boolean)
        _CheckForUpdates = value
    End Sub
    Public Function GetOptionalLogFields() As Boolean
        Return _OptionalLogFields
    End Function
    Public Sub SetOptionalLogFields(ByVal value As Boolean)
        _OptionalLogFields = value
    End Sub
    Public Function GetAutoIncrementSerial() As Boolean
        Return _AutoIncrementSerial
    End Function
    Public Sub SetAutoIncrementSerial(ByVal value As Boolean)
        _AutoIncrementSerial = value
    End Sub
    ''' <summary>
    ''' Returned as stored text. Any numeric handling or incrementing belongs to the caller.
    ''' </summary>
    Public Function GetTxSerialNumber() As String
        Return _TXSerialNumber
    End Function
    Public Sub SetTxSerialNumber(ByVal value As String)
        _TXSerialNumber = value
    End Sub
    Public Function GetRxLock() As Boolean
        Return _RXLock
    End Function
    Public Sub SetRxLock(ByVal value As Boolean)
        _RXLock = value
    End Sub
#End Region
    ''' <summary>
    ''' Copies every field back into the first row as text, then overwrites the file. It assumes the
    ''' constructor completed, so the table, the row and each named column exist. A column name
    ''' missing from the row would throw here. Columns this class does not set are written back
    ''' unchanged.
    ''' </summary>
    Public Sub SavePreferences()
        _Dataset.Tables(0).Rows(0)("WindowLocationX") = _WinLocation.X.ToString
        _Dataset.Tables(0).Rows(0)("WindowLocationY") = _WinLocation.Y.ToString
        _Dataset.Tables(0).Rows(0)("WindowSizeWidth") = _WinSize.Width.ToString
        _Dataset.Tables(0).Rows(0)("WindowSizeHeight") = _WinSize.Height.ToString
        ' Color.Name gives the name for a named colour. For a colour built from ARGB values it
        ' gives the value in lowercase hex, such as "ffd2d2d2" for opaque grey 210, which IsHex
        ' recognises on the next load.
        _Dataset.Tables(0).Rows(0)("RxWindowBackgroundColor") = _RxWindowBackgroundColor.Name
        _Dataset.Tables(0).Rows(0)("TxWindowBackgroundColor") = _TxWindowBackgroundColor.Name
        _Dataset.Tables(0).Rows(0)("MCDEvenBackgroundColor") = _MCDEvenBackgroundColor.Name
        _Dataset.Tables(0).Rows(0)("MCDUnEvenBackgroundColor") = _MCDUnEvenBackgroundColor.Name
        _Dataset.Tables(0).Rows(0)("MCDColorString1") = _MCDColorString1.Name
        _Dataset.Tables(0).Rows(0)("MCDSearchString1") = _MCDSearchString1
        _Dataset.Tables(0).Rows(0)("RxWindowTextColor") = _RxWindowTextColor.Name
        _Dataset.Tables(0).Rows(0)("TxWindowTextColor") = _TxWindowTextColor.Name
        _Dataset.Tables(0).Rows(0)("MCDTextColor") = _MCDTextColor.Name
        _Dataset.Tables(0).Rows(0)("TransmittedTextColor") = _TransmittedTextColor.Name
        ' Uses the same converter type as the constructor, with the invariant form, so saved font
        ' text parses the same way under any culture.
        Dim _fconverter As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
        _Dataset.Tables(0).Rows(0)("RxWindowTextFont") = _fconverter.ConvertToInvariantString(_RxTextFont)
        _Dataset.Tables(0).Rows(0)("TxWindowTextFont") = _fconverter.ConvertToInvariantString(_TxTextFont)
        _Dataset.Tables(0).Rows(0)("MCDTextFont") = _fconverter.ConvertToInvariantString(_MCDTextFont)
        ' Integers and booleans are stored through ToString. Booleans come out as "True" or
        ' "False", which Convert.ToBoolean accepts on the next load.
        _Dataset.Tables(0).Rows(0)("SlidersRigControlSelectedIndex") = _SlidersRigControlSelectedIndex.ToString
        _Dataset.Tables(0).Rows(0)("GrabCallsigns") = _GrabCallsigns.ToString
        _Dataset.Tables(0).Rows(0)("CallbookLookup") = _CallbookLookup.ToString
        _Dataset.Tables(0).Rows(0)("DisplayToneFrequency") = _DisplayToneFrequency.ToString
        _Dataset.Tables(0).Rows(0)("LogWindowLocationX") = _LogWindowLocation.X.ToString
        _Dataset.Tables(0).Rows(0)("LogWindowLocationY") = _LogWindowLocation.Y.ToString
        _Dataset.Tables(0).Rows(0)("LogWindowSizeWidth") = _LogWindowSize.Width.ToString
        _Dataset.Tables(0).Rows(0)("LogWindowSizeHeight") = _LogWindowSize.Height.ToString
        _Dataset.Tables(0).Rows(0)("ShowLogWindowOnSearch") = _ShowLogWindowOnSearch.ToString
        _Dataset.Tables(0).Rows(0)("OpenLogOnStartup") = _OpenLogOnStartup.ToString
        ' Written back exactly as the caller last set it.
        _Dataset.Tables(0).Rows(0)("LogBookColumns") = _LogBookColumns
        _Dataset.Tables(0).Rows(0)("TxRxSplitterDistance") = _TxRxSplitterDistance.ToString
        _Dataset.Tables(0).Rows(0)("WfSvSplitterDistance") = _WfSvSplitterDistance.ToString
        _Dataset.Tables(0).Rows(0)("ShowWaterfallSpectrum") = _ShowWaterfallSpectrum
        _Dataset.Tables(0).Rows(0)("MCDSplitterDistance") = _MCDSplitterDistance.ToString
        _Dataset.Tables(0).Rows(0)("MainWindowMaximized") = _MainWindowMaximized.ToString
        _Dataset.Tables(0).Rows(0)("MultiChannelDisplay") = _MultiChannelDisplay.ToString
        _Dataset.Tables(0).Rows(0)("PSKReporter") = _PSKReporter.ToString
        _Dataset.Tables(0).Rows(0)("CheckForUpdates") = _CheckForUpdates.ToString
        _Dataset.Tables(0).Rows(0)("OptionalLogFields") = _OptionalLogFields.ToString
        _Dataset.Tables(0).Rows(0)("AutoIncrementSerial") = _AutoIncrementSerial.ToString
        _Dataset.Tables(0).Rows(0)("TXSerialNumber") = _TXSerialNumber
        _Dataset.Tables(0).Rows(0)("RXLock") = _RXLock.ToString
        ' Marks the row as unchanged. The file below is written the same way either way.
        _Dataset.AcceptChanges()
        ' Replaces the whole file and embeds the inferred schema ahead of the data. The next
        ' ReadXml then uses that schema instead of inferring one.
        _Dataset.WriteXml(_PrefsFilePath, XmlWriteMode.WriteSchema)
    End Sub
    ''' <summary>
    ''' Returns True when every character of str is a hex digit.
    ''' </summary>
    Private Function IsHex(ByVal str As String) As Boolean
        ' Starts as True, so an empty string also returns True. The R helper then throws on it,
        ' and in the constructor that leads to the reset.
        IsHex = True
        ' The pattern is applied to one character at a time below. Each single character must be a
        ' digit or one of a to f in either case.
        Dim reg As New Regex("[abcdefABCDEF\d]+", RegexOptions.Compiled)
        For Each c As Char In str
            ' Keeps looping after a mismatch without stopping early. Once False is set, it stays
            ' False for the rest of the string.
            If reg.IsMatch(c.ToString) = False Then IsHex = False
        Next
    End Function
    ''' <summary>
    ''' Parses characters 0 and 1 as a hex byte. For "ffd2d2d2" that is "ff", which gives 255, and
    ''' the constructor passes it to FromArgb as alpha.
    ''' </summary>
    Private Function R(ByVal str As String) As Integer
        Return Int32.Parse(str.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)
    End Function
    ''' <summary>
    ''' Parses characters 2 and 3. For "ffd2d2d2" that is "d2", which gives 210, used as red.
    ''' </summary>
    Private Function G(ByVal str As String) As Integer
        Return Int32.Parse(str.Substring(2, 2), System.Globalization.NumberStyles.HexNumber)
    End Function
    ''' <summary>
    ''' Parses characters 4 and 5. For "ffd2d2d2" that is "d2", which gives 210, used as green.
    ''' </summary>
    Private Function B(ByVal str As String) As Integer
        Return Int32.Parse(str.Substring(4, 2), System.Globalization.NumberStyles.HexNumber)
    End Function
    ''' <summary>
    ''' Parses characters 6 and 7, used as blue. A string shorter than eight characters makes
    ''' Substring throw here.
    ''' </summary>
    Private Function A(ByVal str As String) As Integer
        Return Int32.Parse(str.Substring(6, 2), System.Globalization.NumberStyles.HexNumber)
    End Function
End Class
