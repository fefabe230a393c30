''' <summary>
''' Holds one DataTable row per band, in the order of BandConfigForm and BandComboBox: 160m, 80m,
''' 60m, 40m, 30m, 20m, 17m, 15m, 12m, 10m, 6m, 2m and 70cm, indices 0 to 12. Each row has the
''' wavelength, the dial frequency in Hz as whole-number text, and the LSB, USB and tone flags.
''' The setters change only memory; nothing reaches the file until Save runs.
''' </summary>
Public NotInheritable Class BandConfigStore

    Private xBandFile As String
    Private xDS As New Data.DataSet
    Private xDT As New Data.DataTable

    Sub New()

        xBandFile = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TelteRix\BandSettings.xml"
        Reload()

    End Sub

    ''' <summary>
    ''' Reads the file again. A missing or unreadable file is replaced by the defaults.
    ''' </summary>
    Public Sub Reload()

        Try

            Me.xDS = New Data.DataSet
            Me.xDS.ReadXml(Me.xBandFile)
            Me.xDT = Me.xDS.Tables(0)
            ' A file with fewer than thirteen bands goes to the rebuild.
            If Me.xDT.Rows.Count < 13 Then Throw New Data.DataException("Too few bands")

        Catch

            If IO.File.Exists(Me.xBandFile) Then IO.File.Delete(Me.xBandFile)

            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(Me.xBandFile))
            Dim xTextWriter As New System.Xml.XmlTextWriter(Me.xBandFile, System.Text.Encoding.UTF8)
            xTextWriter.WriteStartDocument(True)
            xTextWriter.WriteStartElement("bands")
            WriteBand(xTextWriter, "160m", "1807000", True)
            WriteBand(xTextWriter, "80m", "3580000", True)
            WriteBand(xTextWriter, "60m", "5000000", False)
            WriteBand(xTextWriter, "40m", "7035000", True)
            WriteBand(xTextWriter, "30m", "10140000", False)
            WriteBand(xTextWriter, "20m", "14070000", False)
            WriteBand(xTextWriter, "17m", "18100000", False)
            WriteBand(xTextWriter, "15m", "21080000", False)
            WriteBand(xTextWriter, "12m", "24000000", False)
            WriteBand(xTextWriter, "10m", "28120000", False)
            WriteBand(xTextWriter, "6m", "50290000", False)
            WriteBand(xTextWriter, "2m", "144144000", False)
            WriteBand(xTextWriter, "70cm", "432200000", False)
            xTextWriter.WriteEndElement()
            xTextWriter.WriteEndDocument()
            xTextWriter.Flush()
            xTextWriter.Close()

            Me.xDS = New Data.DataSet
            Me.xDS.ReadXml(Me.xBandFile)
            Me.xDT = Me.xDS.Tables(0)

        End Try

    End Sub

    ''' <summary>
    ''' Bands below 10 MHz default to LSB, the others to USB; the tone flag starts off.
    ''' </summary>
    Private Sub WriteBand(ByVal xTextWriter As System.Xml.XmlTextWriter, ByVal s_wavelength As String, ByVal s_frequency As String, ByVal b_lsb As Boolean)

        xTextWriter.WriteStartElement("band")
        xTextWriter.WriteElementString("wavelength", s_wavelength)
        xTextWriter.WriteElementString("frequency", s_frequency)
        xTextWriter.WriteElementString("lsb", b_lsb.ToString)
        xTextWriter.WriteElementString("usb", (Not b_lsb).ToString)
        xTextWriter.WriteElementString("tone", "False")
        xTextWriter.WriteEndElement()

    End Sub

    ''' <summary>
    ''' i_index must be 0 to 12; any other value makes Rows throw. The same holds below.
    ''' </summary>
    Public Function GetWavelength(ByVal i_index As Integer) As String

        Return Me.xDT.Rows(i_index)("wavelength").ToString

    End Function

    Public Function GetFrequency(ByVal i_index As Integer) As String

        Return Me.xDT.Rows(i_index)("frequency").ToString

    End Function

    Public Sub SetFrequency(ByVal i_index As Integer, ByVal s_frequency As String)

        Me.xDT.Rows(i_index)("frequency") = s_frequency

    End Sub

    Public Function GetLsbEnabled(ByVal i_index As Integer) As Boolean

        Return Convert.ToBoolean(Me.xDT.Rows(i_index)("lsb").ToString)

    End Function

    Public Sub SetLsbEnabled(ByVal i_index As Integer, ByVal b_enabled As Boolean)

        Me.xDT.Rows(i_index)("lsb") = b_enabled.ToString

    End Sub

    Public Function GetUsbEnabled(ByVal i_index As Integer) As Boolean

        Return Convert.ToBoolean(Me.xDT.Rows(i_index)("usb").ToString)

    End Function

    Public Sub SetUsbEnabled(ByVal i_index As Integer, ByVal b_enabled As Boolean)

        Me.xDT.Rows(i_index)("usb") = b_enabled.ToString

    End Sub

    Public Function GetToneEnabled(ByVal i_index As Integer) As Boolean

        Return Convert.ToBoolean(Me.xDT.Rows(i_index)("tone").ToString)

    End Function

    Public Sub SetToneEnabled(ByVal i_index As Integer, ByVal b_enabled As Boolean)

        Me.xDT.Rows(i_index)("tone") = b_enabled.ToString

    End Sub

    ''' <summary>
    ''' Overwrites the whole file with the schema embedded, as the other stores do.
    ''' </summary>
    Public Sub Save()

        Me.xDS.WriteXml(Me.xBandFile, Data.XmlWriteMode.WriteSchema)

    End Sub

End Class
