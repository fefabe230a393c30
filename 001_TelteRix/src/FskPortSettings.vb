' Loads the serial FSK and PTT keying options from an XML file in the user's local application
' data folder into private fields, exposes them through Get/Set pairs, and writes them back with
' Save. The constructor parses the first table row of the file. If anything in that read throws,
' it deletes the file, writes a default document and reads it again, so a constructor that returns
' leaves a row for Save to update. Both paths check the stored port name against the serial ports
' present now and reset it to "None" and "0" when it is absent. Setters change only memory;
' nothing reaches disk until Save runs.
Imports System.IO
Imports System.Xml

Public NotInheritable Class FskPortSettings
    ''' <summary>
    ''' The TelteRix folder under this path is created only in the Catch path of the constructor. A
    ''' missing folder makes the first ReadXml throw and so leads there.
    ''' </summary>
    Private settingsFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\TelteRix\FSKPortSettings.xml"

    ''' <summary>
    ''' Kept for the object's lifetime because Save writes into this DataSet's first row rather than
    ''' building a new document.
    ''' </summary>
    Private settingsDS As New System.Data.DataSet()
    Private settingsRow As DataRow
    Private _comPortName As String = ""
    Private _comPortNumber As String = ""
    Private _FSKSignal As Integer
    Private _invertFSK As Boolean
    Private _PTTSignal As Integer = 1
    Private _invertPTT As Boolean
    Private _softFSK As Boolean = True
    Private _FSKAVFeedback As Boolean
    Private _TinyFSK As Boolean
    Private _TinyFSKPolarity As String = ""

    Public Sub New()
        Try
            ' Read the port settings XML file
            settingsDS.ReadXml(settingsFilePath)
            ' ReadXml infers the table from the file: the root's simple child elements become the
            ' columns of one row, so Tables(0).Rows(0) holds the whole record. A missing file, or
            ' a file with no table or no row, throws here and goes to the Catch.
            settingsRow = settingsDS.Tables(0).Rows(0)

            _comPortName = settingsRow("comportName").ToString()
            _comPortNumber = settingsRow("comportNumber").ToString()
            ' Integer.Parse throws on empty or non-numeric text, and a named column lookup throws
            ' when its element is absent. Either one sends control to the Catch, which discards
            ' the whole file.
            _FSKSignal = Integer.Parse(settingsRow("FSKSignal").ToString())
            _PTTSignal = Integer.Parse(settingsRow("PTTSignal").ToString())
            ' Boolean.Parse accepts "True" or "False" in any case, so both the lowercase defaults
            ' and the capitalized ToString output from Save read back. Other text, such as "1",
            ' throws.
            _invertFSK = Boolean.Parse(settingsRow("InvertFSK").ToString())
            _invertPTT = Boolean.Parse(settingsRow("InvertPTT").ToString())
            _softFSK = Boolean.Parse(settingsRow("SoftFSK").ToString())
            _FSKAVFeedback = Boolean.Parse(settingsRow("FSKAVFeedback").ToString())
            _TinyFSK = Boolean.Parse(settingsRow("TinyFSK").ToString())
            _TinyFSKPolarity = settingsRow("TinyFSKPolarity").ToString()

            Dim portfound As Boolean = False
            ' Compares the saved name with each serial port name present now. Example: a saved
            ' "COM3" with only COM1 and COM4 attached leaves portfound False, so the name becomes
            ' "None" and the number "0". A new Computer object is built for the loop bound and for
            ' each comparison.
            For i As Integer = 0 To _
                New Microsoft.VisualBasic.Devices.Computer().Ports. _
                    SerialPortNames.Count - 1
                If _comPortName = _
                    New Microsoft.VisualBasic. _
                        Devices.Computer().Ports.SerialPortNames(i) Then
                    portfound = True
                End If
            Next
            If Not portfound Then
                _comPortName = "None"
                _comPortNumber = "0"
            End If
        Catch
            ' Every failure above lands here, so a stored file is removed and replaced by defaults
            ' even if only one element was bad.
            If File.Exists(settingsFilePath) Then File.Delete(settingsFilePath)

            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(settingsFilePath))
            ' The element names written here must match the column names read in the Try block and
            ' assigned in Save. Otherwise the reread or a later Save throws.
            Dim FSKxmlWriter As New XmlTextWriter(settingsFilePath, System.Text.Encoding.UTF8)
            FSKxmlWriter.WriteStartDocument(True)
            FSKxmlWriter.WriteStartElement("FSKPortSettings")
            FSKxmlWriter.WriteStartElement("comportName")
            FSKxmlWriter.WriteString("None")
            FSKxmlWriter.WriteEndElement()
            FSKxmlWriter.WriteStartElement("comportNumber")
            FSKxmlWriter.WriteString("0")
            FSKxmlWriter.WriteEndElement()
            FSKxmlWriter.WriteStartElement("FSKSignal")
            FSKxmlWriter.WriteString("0")
            FSKxmlWriter.WriteEndElement()
            FSKxmlWriter.WriteStartElement("PTTSignal")
            FSKxmlWriter.WriteString("1")
            FSKxmlWriter.WriteEndElement()
            FSKxmlWriter.WriteStartElement("InvertFSK")
            FSKxmlWriter.WriteString("false")
            FSKxmlWriter.WriteEndElement()
            FSKxmlWriter.WriteStartElement("InvertPTT")
            FSKxmlWriter.WriteString("false")
            FSKxmlWriter.WriteEndElement()
            FSKxmlWriter.WriteStartElement("SoftFSK")
            FSKxmlWriter.WriteString("true")
            FSKxmlWriter.WriteEndElement()
            FSKxmlWriter.WriteStartElement("FSKAVFeedback")
            FSKxmlWriter.WriteString("false")
            FSKxmlWriter.WriteEndElement()
            FSKxmlWriter.WriteStartElement("TinyFSK")
            FSKxmlWriter.WriteString("false")
            FSKxmlWriter.WriteEndElement()
            FSKxmlWriter.WriteStartElement("TinyFSKPolarity")
            FSKxmlWriter.WriteString("Low")
            FSKxmlWriter.WriteEndElement()
            FSKxmlWriter.WriteEndElement()
            FSKxmlWriter.WriteEndDocument()
            ' Flush and Close release the file before ReadXml opens it again below.
            FSKxmlWriter.Flush()
            FSKxmlWriter.Close()

            ' Only port name, number and TinyFSKPolarity are reread. The other fields keep values
            ' parsed before the failure or their initializers. These match the written defaults.
            settingsDS = New System.Data.DataSet()
            settingsDS.ReadXml(settingsFilePath)
            settingsRow = settingsDS.Tables(0).Rows(0)

            _comPortName = settingsRow("comportName").ToString()
            _comPortNumber = settingsRow("comportNumber").ToString()
            _TinyFSKPolarity = settingsRow("TinyFSKPolarity").ToString()

            ' This is the same presence check as in the Try block. With the default name "None" it
            ' keeps "None" and "0" unless a port is actually named "None".
            Dim portfound As Boolean = False
            For i As Integer = 0 To _
                New Microsoft.VisualBasic.Devices.Computer().Ports. _
                    SerialPortNames.Count - 1
                If _comPortName = _
                    New Microsoft.VisualBasic. _
                        Devices.Computer().Ports.SerialPortNames(i) Then
                    portfound = True
                End If
            Next
            If Not portfound Then
                _comPortName = "None"
                _comPortNumber = "0"
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Getters and setters touch only the fields. Save copies every field into the DataSet row and
    ''' rewrites the file.
    ''' </summary>
    Public Function GetPortName() As String
        Return _comPortName
    End Function
    Public Sub SetPortName(ByVal portname As String)
        _comPortName = portname
    End Sub
    Public Function GetPortNumber() As String
        Return _comPortNumber
    End Function
    Public Sub SetPortNumber(ByVal portnumber As String)
        _comPortNumber = portnumber
    End Sub

    Public Function GetFskSignal() As Integer
        Return _FSKSignal
    End Function
    Public Sub SetFskSignal(ByVal FSKsignal As Integer)
        _FSKSignal = FSKsignal
    End Sub
    Public Function GetPttSignal() As Integer
        Return _PTTSignal
    End Function
    Public Sub SetPttSignal(ByVal PTTsignal As Integer)
        _PTTSignal = PTTsignal
    End Sub

    Public Function GetInvertFsk() As Boolean
        Return _invertFSK
    End Function
    Public Sub SetInvertFsk(ByVal invertfsk As Boolean)
        _invertFSK = invertfsk
    End Sub
    Public Function GetInvertPtt() As Boolean
        Return _invertPTT
    End Function
    Public Sub SetInvertPtt(ByVal invertppt As Boolean)
        _invertPTT = invertppt
    End Sub

    Public Function GetSoftFsk() As Boolean
        Return _softFSK
    End Function
    Public Sub SetSoftFsk(ByVal Softfsk As Boolean)
        _softFSK = Softfsk
    End Sub

    Public Function GetFskAvFeedback() As Boolean
        Return _FSKAVFeedback
    End Function
    Public Sub SetFskAvFeedback(ByVal FSKAVFeedback As Boolean)
        _FSKAVFeedback = FSKAVFeedback
    End Sub

    Public Function GetTinyFsk() As Boolean
        Return _TinyFSK
    End Function
    Public Sub SetTinyFsk(ByVal TinyFSK As Boolean)
        _TinyFSK = TinyFSK
    End Sub
    Public Function GetTinyFskPolarity() As String
        Return _TinyFSKPolarity
    End Function
    Public Sub SetTinyFskPolarity(ByVal TinyFSKPolarity As String)
        _TinyFSKPolarity = TinyFSKPolarity
    End Sub
    ''' <summary>
    ''' Assumes the constructor left a first row with all ten columns. Booleans are stored as "True"
    ''' or "False" and integers as decimal text, both of which the constructor's Parse calls read
    ''' back.
    ''' </summary>
    Public Sub Save()
        settingsDS.Tables(0).Rows(0)("comportName") = _comPortName
        settingsDS.Tables(0).Rows(0)("comportNumber") = _comPortNumber
        settingsDS.Tables(0).Rows(0)("FSKSignal") = _FSKSignal.ToString()
        settingsDS.Tables(0).Rows(0)("PTTSignal") = _PTTSignal.ToString()
        settingsDS.Tables(0).Rows(0)("InvertFSK") = _invertFSK.ToString()
        settingsDS.Tables(0).Rows(0)("InvertPTT") = _invertPTT.ToString()
        settingsDS.Tables(0).Rows(0)("SoftFSK") = _softFSK.ToString()
        settingsDS.Tables(0).Rows(0)("FSKAVFeedback") = _FSKAVFeedback.ToString()
        settingsDS.Tables(0).Rows(0)("TinyFSK") = _TinyFSK.ToString()
        settingsDS.Tables(0).Rows(0)("TinyFSKPolarity") = _TinyFSKPolarity
        ' WriteSchema puts an inline schema ahead of the data. The rewritten file is therefore
        ' laid out differently from the hand-written default, but the next ReadXml yields the same
        ' single row.
        settingsDS.WriteXml(settingsFilePath, XmlWriteMode.WriteSchema)
    End Sub
End Class
