Imports System.IO
Imports System.Xml

''' <summary>
''' Rig and port settings, held in memory and backed by an XML file in the user's local application
''' data folder. Getters and setters touch memory only. SaveSettings writes the file, and
''' ReloadSettings re-reads it.
''' </summary>
Public NotInheritable Class RigSettings

    ''' <summary>
    ''' Set once in the constructor. SaveSettings and ReloadSettings use this same path, so every
    ''' read and write goes to one file per user.
    ''' </summary>
    Private strFileName As String
    ''' <summary>
    ''' Replaced by a fresh DataSet in the Catch and in ReloadSettings. SaveSettings edits and
    ''' writes whatever DataSet this field holds at the time.
    ''' </summary>
    Private dSrigControlsettings As New DataSet
    ''' <summary>
    ''' Points at the row last loaded. SaveSettings reaches the same row through Tables(0).Rows(0)
    ''' rather than through this field.
    ''' </summary>
    Private drRigControlsettings As DataRow
    ''' <summary>
    ''' The serial-port fields start empty, but each path through the constructor overwrites them
    ''' from a file, so callers never see these initial values.
    ''' </summary>
    Private strComPort As String = ""
    Private strBaudRate As String = ""
    Private strDatabits As String = ""
    Private strStopbits As String = ""
    Private strParity As String = ""
    ''' <summary>
    ''' The True defaults match what the default file writes for setdtrhigh and setrtshigh.
    ''' </summary>
    Private blnSetDTRHigh As Boolean = True
    Private blnSetRTSHigh As Boolean = True
    Private blnSetRTSHand As Boolean
    ''' <summary>
    ''' Held as text, like the other numeric settings here.
    ''' </summary>
    Private strPollingInterval As String = "500"
    ''' <summary>
    ''' These defaults last only until the file is read. The default file writes "Icom", so after
    ''' loading the file's spelling wins.
    ''' </summary>
    Private strRadioType As String = "ICOM"
    ''' <summary>
    ''' This starting value and the four filter values below are the same text the default file
    ''' writes for these elements.
    ''' </summary>
    Private strIcomAddress As String = "3a"
    Private strUltraNarrow As String = "1500"
    Private strNarrow As String = "1500"
    Private strWide As String = "1500"
    Private strRtty As String = "2210"
    ''' <summary>
    ''' The three PTT flags default to False, matching the default file.
    ''' </summary>
    Private blnPttCat As Boolean
    Private blnPttonRTS As Boolean
    Private blnPttonDTR As Boolean
    'Constructor
    Public Sub New()
        ' The subfolder is not created here. The XmlTextWriter in the Catch needs it to exist.
        strFileName = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TelteRix\rigcontrolsettings.xml"
        ' Any failure lands in the Catch: a missing file, malformed XML, a missing element or
        ' non-boolean text. The Catch deletes the file and writes defaults, so one bad field
        ' resets every setting.
        Try
            ' ReadXml takes its column layout from an inline schema when the file has one, as
            ' files written by SaveSettings do. Otherwise it infers one from the elements, with
            ' each value read as text.
            dSrigControlsettings.ReadXml(strFileName)
            ' Only the first row of the first table is used.
            drRigControlsettings = CType(dSrigControlsettings.Tables(0).Rows(0), DataRow)
            ' Each element name must match the name written in the Catch and in SaveSettings. A
            ' missing column throws here and sends control to the Catch.
            strComPort = drRigControlsettings.Item("comport").ToString
            strBaudRate = drRigControlsettings.Item("baudrate").ToString
            strDatabits = drRigControlsettings.Item("databits").ToString
            strStopbits = drRigControlsettings.Item("stopbits").ToString
            strParity = drRigControlsettings.Item("parity").ToString
            ' Convert.ToBoolean reads "True" and "False" in any letter case, so "TRUE" or "false"
            ' in the file load without resetting anything.
            blnSetDTRHigh = Convert.ToBoolean(drRigControlsettings.Item("setdtrhigh"))
            blnSetRTSHigh = Convert.ToBoolean(drRigControlsettings.Item("setrtshigh"))
            blnSetRTSHand = Convert.ToBoolean(drRigControlsettings.Item("setrtshand"))
            strPollingInterval = drRigControlsettings.Item("pollinginterval").ToString
            strRadioType = drRigControlsettings.Item("radiotype").ToString
            strIcomAddress = drRigControlsettings.Item("icomaddress").ToString
            strUltraNarrow = drRigControlsettings.Item("ultranarrow").ToString
            strNarrow = drRigControlsettings.Item("narrow").ToString
            strWide = drRigControlsettings.Item("wide").ToString
            strRtty = drRigControlsettings.Item("rtty").ToString
            blnPttCat = Convert.ToBoolean(drRigControlsettings.Item("pttcat"))
            blnPttonRTS = Convert.ToBoolean(drRigControlsettings.Item("pttonrts"))
            blnPttonDTR = Convert.ToBoolean(drRigControlsettings.Item("pttondtr"))
            ' A stored port that is not among the present serial ports becomes "None".
            ' RadioController7.LoadSettings treats that as not configured.
            Dim boolLegitimatePort As Boolean = False
            ' A new Computer object is built on each pass. The comparison below is case-sensitive
            ' under VB's default binary comparison. For example, with ports "COM1" and "COM3", the
            ' stored value "com3" matches nothing and becomes "None". With no serial ports at all,
            ' the range is 0 To -1, the loop never runs, and any stored port becomes "None".
            For loopCounter As Integer = 0 To (New Microsoft.VisualBasic.Devices.Computer().Ports.SerialPortNames.Count) - 1
                If strComPort = New Microsoft.VisualBasic.Devices.Computer().Ports.SerialPortNames(loopCounter) Then
                    boolLegitimatePort = True
                End If
            Next
            If boolLegitimatePort = False Then
                ' Only the in-memory value changes. The file keeps the old port name until
                ' SaveSettings writes "None" over it.
                strComPort = "None"
            End If

        Catch
            ' Any existing file is deleted before the defaults are written, so a partly readable
            ' file leaves nothing behind.
            If File.Exists(strFileName) Then
                File.Delete(strFileName)
            End If
            ' CreateDirectory does nothing when the folder already exists. On a first run it
            ' creates the folder that the writer needs.
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(strFileName))
            ' The writer creates the file at the same path the constructor just tried to read.
            Dim xmlWriter As New XmlTextWriter(strFileName, System.Text.Encoding.UTF8)
            ' True writes standalone="yes" in the declaration.
            xmlWriter.WriteStartDocument(True)
            ' One root element with simple child elements. ReadXml infers one table with one row
            ' from this layout, which is what Tables(0).Rows(0) expects.
            xmlWriter.WriteStartElement("rigcontrol")
            ' Every value is written as text, even the flags. The element names here must match
            ' the names read back below, or the re-read in this Catch throws.
            xmlWriter.WriteStartElement("comport") : xmlWriter.WriteString("None") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("baudrate") : xmlWriter.WriteString("9600") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("databits") : xmlWriter.WriteString("8") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("stopbits") : xmlWriter.WriteString("1") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("parity") : xmlWriter.WriteString("None") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("setdtrhigh") : xmlWriter.WriteString("True") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("setrtshigh") : xmlWriter.WriteString("True") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("setrtshand") : xmlWriter.WriteString("False") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("pollinginterval") : xmlWriter.WriteString("500") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("radiotype") : xmlWriter.WriteString("Icom") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("icomaddress") : xmlWriter.WriteString("3a") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("ultranarrow") : xmlWriter.WriteString("1500") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("narrow") : xmlWriter.WriteString("1500") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("wide") : xmlWriter.WriteString("1500") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("rtty") : xmlWriter.WriteString("2210") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("pttcat") : xmlWriter.WriteString("False") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("pttonrts") : xmlWriter.WriteString("False") : xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("pttondtr") : xmlWriter.WriteString("False") : xmlWriter.WriteEndElement()
            ' This closes the rigcontrol root. All eighteen settings are its children.
            xmlWriter.WriteEndElement()
            xmlWriter.WriteEndDocument()
            ' Flush and Close must come before the ReadXml below, which opens the same file.
            ' Without them the file could be incomplete or still locked by the writer.
            xmlWriter.Flush()
            xmlWriter.Close()
            ' A new DataSet, so nothing left by the failed read mixes with the default file.
            dSrigControlsettings = New DataSet
            ' This read has no Try around it, so if it fails the exception leaves the constructor
            ' and no instance is created.
            dSrigControlsettings.ReadXml(strFileName)
            drRigControlsettings = CType(dSrigControlsettings.Tables(0).Rows(0), DataRow)
            ' This field mapping repeats the one in the Try block and the one in ReloadSettings.
            ' Adding a setting means changing all three, the writer above and SaveSettings.
            strComPort = drRigControlsettings.Item("comport").ToString
            strBaudRate = drRigControlsettings.Item("baudrate").ToString
            strDatabits = drRigControlsettings.Item("databits").ToString
            strStopbits = drRigControlsettings.Item("stopbits").ToString
            strParity = drRigControlsettings.Item("parity").ToString
            blnSetDTRHigh = Convert.ToBoolean(drRigControlsettings.Item("setdtrhigh"))
            blnSetRTSHigh = Convert.ToBoolean(drRigControlsettings.Item("setrtshigh"))
            blnSetRTSHand = Convert.ToBoolean(drRigControlsettings.Item("setrtshand"))
            strPollingInterval = drRigControlsettings.Item("pollinginterval").ToString
            strRadioType = drRigControlsettings.Item("radiotype").ToString
            strIcomAddress = drRigControlsettings.Item("icomaddress").ToString
            strUltraNarrow = drRigControlsettings.Item("ultranarrow").ToString
            strNarrow = drRigControlsettings.Item("narrow").ToString
            strWide = drRigControlsettings.Item("wide").ToString
            strRtty = drRigControlsettings.Item("rtty").ToString
            blnPttCat = Convert.ToBoolean(drRigControlsettings.Item("pttcat"))
            blnPttonRTS = Convert.ToBoolean(drRigControlsettings.Item("pttonrts"))
            blnPttonDTR = Convert.ToBoolean(drRigControlsettings.Item("pttondtr"))
            Dim boolLegitimatePort As Boolean = False
            ' The default port "None" normally matches no port name, so after a reset the port
            ' stays "None" unless a port is actually named that.
            For loopCounter As Integer = 0 To (New Microsoft.VisualBasic.Devices.Computer().Ports.SerialPortNames.Count) - 1
                If strComPort = New Microsoft.VisualBasic.Devices.Computer().Ports.SerialPortNames(loopCounter) Then
                    boolLegitimatePort = True
                End If
            Next
            If boolLegitimatePort = False Then
                strComPort = "None"
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Every getter returns the in-memory value, which may differ from the file until SaveSettings
    ''' is called.
    ''' </summary>
    Public Function GetComPort() As String
        Return strComPort
    End Function
    ''' <summary>
    ''' No check against present ports happens until the next load or reload.
    ''' </summary>
    Public Sub SetComPort(ByVal mycomport As String)
        strComPort = mycomport
    End Sub
    Public Function GetBaudRate() As String
        Return strBaudRate
    End Function
    ''' <summary>
    ''' Like the other setters, this stores the text as given without checking it. SaveSettings
    ''' writes it to the file unchanged.
    ''' </summary>
    Public Sub SetBaudRate(ByVal mybaudrate As String)
        strBaudRate = mybaudrate
    End Sub
    Public Function GetDataBits() As String
        Return strDatabits
    End Function
    Public Sub SetDataBits(ByVal mydatabits As String)
        strDatabits = mydatabits
    End Sub
    Public Function GetStopBits() As String
        Return strStopbits
    End Function
    Public Sub SetStopBits(ByVal mystopbits As String)
        strStopbits = mystopbits
    End Sub
    Public Function GetParity() As String
        Return strParity
    End Function
    Public Sub SetParity(ByVal myparity As String)
        strParity = myparity
    End Sub
    ''' <summary>
    ''' The boolean getters and setters below hold plain flags. They are turned into text only when
    ''' the file is written.
    ''' </summary>
    Public Function GetDtrHigh() As Boolean
        Return blnSetDTRHigh
    End Function
    Public Sub SetDtrHigh(ByVal mysetdtrhigh As Boolean)
        blnSetDTRHigh = mysetdtrhigh
    End Sub
    Public Function GetRtsHigh() As Boolean
        Return blnSetRTSHigh
    End Function
    Public Sub SetRtsHigh(ByVal mysetrtshigh As Boolean)
        blnSetRTSHigh = mysetrtshigh
    End Sub
    Public Function GetRtsHandshake() As Boolean
        Return blnSetRTSHand
    End Function
    Public Sub SetRtsHandshake(ByVal mysetrtshand As Boolean)
        blnSetRTSHand = mysetrtshand
    End Sub
    ''' <summary>
    ''' Returned as text. Any conversion to a number is left to the caller.
    ''' </summary>
    Public Function GetPollingInterval() As String
        Return strPollingInterval
    End Function
    Public Sub SetPollingInterval(ByVal mypollinginterval As String)
        strPollingInterval = mypollinginterval
    End Sub
    ''' <summary>
    ''' Returns the spelling read from the file, for example "Icom" after a reset, not the "ICOM"
    ''' initial value.
    ''' </summary>
    Public Function GetRadioType() As String
        Return strRadioType
    End Function
    Public Sub SetRadioType(ByVal myradiotype As String)
        strRadioType = myradiotype
    End Sub
    ''' <summary>
    ''' Holds whatever text the file or SetIcomAddress supplied. This class does not parse it.
    ''' </summary>
    Public Function GetIcomAddress() As String
        Return strIcomAddress
    End Function
    Public Sub SetIcomAddress(ByVal myicomaddress As String)
        strIcomAddress = myicomaddress
    End Sub
    ''' <summary>
    ''' The four filter settings are stored and returned as text, in the same way as the polling
    ''' interval.
    ''' </summary>
    Public Function GetUltraNarrowFilter() As String
        Return strUltraNarrow
    End Function
    Public Sub SetUltraNarrowFilter(ByVal myultranarrow As String)
        strUltraNarrow = myultranarrow
    End Sub
    Public Function GetNarrowFilter() As String
        Return strNarrow
    End Function
    Public Sub SetNarrowFilter(ByVal mynarrow As String)
        strNarrow = mynarrow
    End Sub
    Public Function GetWideFilter() As String
        Return strWide
    End Function
    Public Sub SetWideFilter(ByVal mywide As String)
        strWide = mywide
    End Sub
    Public Function GetRttyFilter() As String
        Return strRtty
    End Function
    Public Sub SetRttyFilter(ByVal myrtty As String)
        strRtty = myrtty
    End Sub
    ''' <summary>
    ''' The three PTT flags are separate values. This class does not check how they combine.
    ''' </summary>
    Public Function GetPttCat() As Boolean
        Return blnPttCat
    End Function
    Public Sub SetPttCat(ByVal myPTTControlsCAT As Boolean)
        blnPttCat = myPTTControlsCAT
    End Sub
    Public Function GetPttOnRts() As Boolean
        Return blnPttonRTS
    End Function
    Public Sub SetPttOnRts(ByVal myPTTControlsRTS As Boolean)
        blnPttonRTS = myPTTControlsRTS
    End Sub
    Public Function GetPttOnDtr() As Boolean
        Return blnPttonDTR
    End Function
    Public Sub SetPttOnDtr(ByVal myPTTControlsDTR As Boolean)
        blnPttonDTR = myPTTControlsDTR
    End Sub
    ''' <summary>
    ''' Needs the row loaded by the constructor. WriteSchema stores an inline schema with the data,
    ''' and later ReadXml calls use that schema.
    ''' </summary>
    Public Sub SaveSettings()
        ' This assumes a loaded table with one row, which the constructor provides on every
        ' successful return. Values go into the existing columns by name.
        dSrigControlsettings.Tables(0).Rows(0).Item("comport") = strComPort
        dSrigControlsettings.Tables(0).Rows(0).Item("baudrate") = strBaudRate
        dSrigControlsettings.Tables(0).Rows(0).Item("databits") = strDatabits
        dSrigControlsettings.Tables(0).Rows(0).Item("stopbits") = strStopbits
        dSrigControlsettings.Tables(0).Rows(0).Item("parity") = strParity
        ' The first three flags are saved as their text form, "True" or "False", the same form the
        ' default file uses.
        dSrigControlsettings.Tables(0).Rows(0).Item("setdtrhigh") = blnSetDTRHigh.ToString
        dSrigControlsettings.Tables(0).Rows(0).Item("setrtshigh") = blnSetRTSHigh.ToString
        dSrigControlsettings.Tables(0).Rows(0).Item("setrtshand") = blnSetRTSHand.ToString
        ' ToString on a String returns the same text, so this stores the interval exactly as set.
        dSrigControlsettings.Tables(0).Rows(0).Item("pollinginterval") = strPollingInterval.ToString
        dSrigControlsettings.Tables(0).Rows(0).Item("radiotype") = strRadioType
        dSrigControlsettings.Tables(0).Rows(0).Item("icomaddress") = strIcomAddress
        dSrigControlsettings.Tables(0).Rows(0).Item("ultranarrow") = strUltraNarrow
        dSrigControlsettings.Tables(0).Rows(0).Item("narrow") = strNarrow
        dSrigControlsettings.Tables(0).Rows(0).Item("wide") = strWide
        dSrigControlsettings.Tables(0).Rows(0).Item("rtty") = strRtty
        ' These three flags are assigned as Boolean values, and the column converts them to its
        ' own type. When the columns were inferred as text, they end up as "True" or "False",
        ' which Convert.ToBoolean reads back.
        dSrigControlsettings.Tables(0).Rows(0).Item("pttcat") = blnPttCat
        dSrigControlsettings.Tables(0).Rows(0).Item("pttonrts") = blnPttonRTS
        dSrigControlsettings.Tables(0).Rows(0).Item("pttondtr") = blnPttonDTR
        ' Commits the edits so the row holds no pending changes. The write below uses the row's
        ' current values.
        dSrigControlsettings.AcceptChanges()
        ' This overwrites the file in place. The folder already exists, because either the
        ' constructor read the file from it or the Catch created it.
        dSrigControlsettings.WriteXml(strFileName, XmlWriteMode.WriteSchema)
    End Sub
    ''' <summary>
    ''' Unlike the constructor, this has no Catch. A missing or malformed file throws to the caller,
    ''' for example RadioController7.LoadSettings.
    ''' </summary>
    Public Sub ReloadSettings()
        ' The old DataSet is disposed before the reference is replaced. drRigControlsettings still
        ' points into it until it is reassigned below.
        dSrigControlsettings.Dispose()
        dSrigControlsettings = New DataSet
        ' If this read throws, the fields keep their earlier values but the DataSet stays empty. A
        ' later SaveSettings would then find no Tables(0) and throw as well.
        dSrigControlsettings.ReadXml(strFileName)
        drRigControlsettings = CType(dSrigControlsettings.Tables(0).Rows(0), DataRow)
        ' The field mapping matches the constructor's. Values set in memory but not saved are lost
        ' here.
        strComPort = drRigControlsettings.Item("comport").ToString
        strBaudRate = drRigControlsettings.Item("baudrate").ToString
        strDatabits = drRigControlsettings.Item("databits").ToString
        strStopbits = drRigControlsettings.Item("stopbits").ToString
        strParity = drRigControlsettings.Item("parity").ToString
        blnSetDTRHigh = Convert.ToBoolean(drRigControlsettings.Item("setdtrhigh"))
        blnSetRTSHigh = Convert.ToBoolean(drRigControlsettings.Item("setrtshigh"))
        blnSetRTSHand = Convert.ToBoolean(drRigControlsettings.Item("setrtshand"))
        strPollingInterval = drRigControlsettings.Item("pollinginterval").ToString
        strRadioType = drRigControlsettings.Item("radiotype").ToString
        strIcomAddress = drRigControlsettings.Item("icomaddress").ToString
        strUltraNarrow = drRigControlsettings.Item("ultranarrow").ToString
        strNarrow = drRigControlsettings.Item("narrow").ToString
        strWide = drRigControlsettings.Item("wide").ToString
        strRtty = drRigControlsettings.Item("rtty").ToString
        blnPttCat = Convert.ToBoolean(drRigControlsettings.Item("pttcat"))
        blnPttonRTS = Convert.ToBoolean(drRigControlsettings.Item("pttonrts"))
        blnPttonDTR = Convert.ToBoolean(drRigControlsettings.Item("pttondtr"))
        ' This repeats the port check, so a port given to SetComPort and saved is turned into
        ' "None" here if it is no longer present.
        Dim boolLegitimatePort As Boolean = False
        For loopCounter As Integer = 0 To (New Microsoft.VisualBasic.Devices.Computer().Ports.SerialPortNames.Count) - 1
            If strComPort = New Microsoft.VisualBasic.Devices.Computer().Ports.SerialPortNames(loopCounter) Then
                boolLegitimatePort = True
            End If
        Next
        ' As in the constructor, "None" replaces the port only in memory, not in the file.
        If boolLegitimatePort = False Then
            strComPort = "None"
        End If

    End Sub

End Class
