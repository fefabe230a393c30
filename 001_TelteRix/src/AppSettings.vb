Imports System.Xml

''' <summary>
''' Modem settings held in fields and mirrored in a one-row DataSet loaded from an XML file under
''' the user's local application data folder.
''' </summary>
Public NotInheritable Class AppSettings
    Private settingsPath As String
    ''' <summary>
    ''' Holds the one row that New reads from. SaveSettings does not use this field; it indexes
    ''' Tables(0).Rows(0) again, which after ReadXml is the same row.
    ''' </summary>
    Private settingsRow As DataRow
    ''' <summary>
    ''' The Catch replaces this with a fresh DataSet before reading the rewritten file, so the new
    ''' table does not mix with whatever the failed read left behind.
    ''' </summary>
    Private settingsData As DataSet = New DataSet
    ''' <summary>
    ''' Every field is assigned again in New, either from the file or in the Catch, so these
    ''' initializer values never outlast construction.
    ''' </summary>
    Private frequency As Integer = 1500
    Private mode As String = "bpsk"
    ''' <summary>
    ''' Speed and power level are kept as text and saved exactly as given; nothing here checks that
    ''' they parse as numbers.
    ''' </summary>
    Private speed As String = "31.25"
    Private afcEnabled As Boolean = True
    Private signalNoiseMeter As Boolean = True
    Private spectrumEnabled As Boolean = True
    Private powerLevel As String = "20"
    Private filterName As String = "None"
    Private waterfallGain As Integer = 10
    Private playbackSpeed As Integer = 5
    Private fftColor As String = "blue"
    ''' <summary>
    ''' Left at the Integer default of 0 until New assigns it; the Catch sets the same 0 on purpose.
    ''' </summary>
    Private squelchLevel As Integer
    Private sampleFrequency As Integer = 11025
    Private txOffset As Integer
    ''' <summary>
    ''' The colour fields start at 0 and get real values only from the file or from the Catch
    ''' defaults.
    ''' </summary>
    Private wfLevel1Color As UInteger
    Private wfLevel2Color As UInteger
    Private wfLevel3Color As UInteger
    Private wfLevel4Color As UInteger
    Private wfLevel5Color As UInteger
    Private wfLevel6Color As UInteger
    Private wfLevel7Color As UInteger
    Private spectrumColor As UInteger
    ''' <summary>
    ''' Either loads every field from the settings file or, on any failure, resets all fields to
    ''' defaults and writes a fresh file. When New returns normally, settingsData holds one row that
    ''' SaveSettings can write into.
    ''' </summary>
    Public Sub New()
        ' One fixed file per user; the fallback writer creates the folder and the file.
        settingsPath = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TelteRix\MMVariSettings.xml"
        Try
            ' ReadXml infers one table from the root's child elements, and Rows(0) is the single
            ' settings row.
            settingsData.ReadXml(settingsPath)
            ' An empty table has no Rows(0), which raises IndexOutOfRangeException and sends
            ' control to the Catch like any other read error.
            settingsRow = settingsData.Tables(0).Rows(0)
            ' Any missing element or unconvertible value jumps to the Catch, which resets every
            ' field to defaults, not just the bad one.
            frequency = System.Convert.ToInt32(settingsRow.Item("frequency"))
            ' ToString never throws, so text fields accept whatever is stored. If the file carries
            ' an embedded schema and omits this element, the value is DBNull and the field
            ' silently becomes an empty string. Without a schema, a missing element means a
            ' missing column, and the lookup throws.
            mode = settingsRow.Item("mode").ToString
            speed = settingsRow.Item("speed").ToString
            ' Convert.ToBoolean on a string accepts "True" or "False" in any letter case, which
            ' matches what Boolean.ToString writes in both the fallback writer and SaveSettings;
            ' "1" or "yes" throws and resets everything.
            afcEnabled = System.Convert.ToBoolean(settingsRow.Item("afc"))
            signalNoiseMeter = System.Convert.ToBoolean(settingsRow.Item("sn"))
            spectrumEnabled = System.Convert.ToBoolean(settingsRow.Item("spectrum"))
            powerLevel = settingsRow.Item("power").ToString
            filterName = settingsRow.Item("filter").ToString
            ' Text such as "10" parses. Text such as "ten", an empty value or DBNull raises an
            ' exception that leads to the Catch.
            waterfallGain = System.Convert.ToInt32(settingsRow.Item("wfgain"))
            playbackSpeed = System.Convert.ToInt32(settingsRow.Item("playbackspeed"))
            fftColor = settingsRow.Item("fftcolor").ToString
            squelchLevel = System.Convert.ToInt32(settingsRow.Item("squelchlevel"))
            sampleFrequency = System.Convert.ToInt32(settingsRow.Item("samplefrequency"))
            txOffset = System.Convert.ToInt32(settingsRow.Item("txoffset"))
            ' ToUInt32 rejects negative text such as "-1" with OverflowException, so a negative
            ' colour in the file resets all settings rather than just this colour.
            wfLevel1Color = System.Convert.ToUInt32(settingsRow.Item("WFLevel1Color"))
            wfLevel2Color = System.Convert.ToUInt32(settingsRow.Item("WFLevel2Color"))
            wfLevel3Color = System.Convert.ToUInt32(settingsRow.Item("WFLevel3Color"))
            wfLevel4Color = System.Convert.ToUInt32(settingsRow.Item("WFLevel4Color"))
            wfLevel5Color = System.Convert.ToUInt32(settingsRow.Item("WFLevel5Color"))
            wfLevel6Color = System.Convert.ToUInt32(settingsRow.Item("WFLevel6Color"))
            wfLevel7Color = System.Convert.ToUInt32(settingsRow.Item("WFLevel7Color"))
            spectrumColor = System.Convert.ToUInt32(settingsRow.Item("SpectrumColor"))
        Catch
            ' Defaults match the field initializers except signalNoiseMeter, which is False here.
            frequency = 1500
            mode = "bpsk"
            speed = "31.25"
            afcEnabled = True
            signalNoiseMeter = False
            spectrumEnabled = True
            powerLevel = "20"
            filterName = "None"
            waterfallGain = 10
            playbackSpeed = 5
            fftColor = "blue"
            squelchLevel = 0
            sampleFrequency = 11025
            txOffset = 0
            ' Colours are stored as UInteger values written in decimal.
            wfLevel1Color = 10485760
            wfLevel2Color = 16744448
            wfLevel3Color = 8454143
            wfLevel4Color = 1112826
            wfLevel5Color = 171262
            wfLevel6Color = 4605695
            wfLevel7Color = 255
            spectrumColor = 65280
            ' The file is deleted and rewritten in full so its elements match the columns
            ' SaveSettings writes.
            If System.IO.File.Exists(settingsPath) = True Then
                ' Deleting also runs outside any handler, so a file that is locked or read-only
                ' makes the constructor throw instead of recovering.
                System.IO.File.Delete(settingsPath)
            End If
            ' Errors from here on are not caught and propagate out of New.
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(settingsPath))
            ' Opening the writer creates or truncates the file at settingsPath, which was just
            ' deleted above.
            Dim writer As XmlTextWriter = _
          New XmlTextWriter(settingsPath, System.Text.Encoding.UTF8)
            ' True writes standalone="yes" in the XML declaration.
            writer.WriteStartDocument(True)
            ' Element names must match the column names read above and written in SaveSettings.
            writer.WriteStartElement("MMVariSettings")
            ' Each child of the root holds a single text value, so ReadXml later turns each one
            ' into a string column of one table with one row.
            writer.WriteStartElement("frequency")
            writer.WriteString(frequency.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("mode")
            writer.WriteString(mode)
            writer.WriteEndElement()
            writer.WriteStartElement("speed")
            writer.WriteString(speed)
            writer.WriteEndElement()
            writer.WriteStartElement("afc")
            ' Boolean.ToString yields "True" or "False", the form Convert.ToBoolean reads back
            ' above.
            writer.WriteString(afcEnabled.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("sn")
            writer.WriteString(signalNoiseMeter.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("spectrum")
            writer.WriteString(spectrumEnabled.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("power")
            writer.WriteString(powerLevel)
            writer.WriteEndElement()
            writer.WriteStartElement("filter")
            writer.WriteString(filterName)
            writer.WriteEndElement()
            writer.WriteStartElement("wfgain")
            writer.WriteString(waterfallGain.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("playbackspeed")
            writer.WriteString(playbackSpeed.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("fftcolor")
            writer.WriteString(fftColor)
            writer.WriteEndElement()
            writer.WriteStartElement("squelchlevel")
            writer.WriteString(squelchLevel.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("samplefrequency")
            writer.WriteString(sampleFrequency.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("txoffset")
            writer.WriteString(txOffset.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("WFLevel1Color")
            writer.WriteString(wfLevel1Color.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("WFLevel2Color")
            writer.WriteString(wfLevel2Color.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("WFLevel3Color")
            writer.WriteString(wfLevel3Color.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("WFLevel4Color")
            writer.WriteString(wfLevel4Color.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("WFLevel5Color")
            writer.WriteString(wfLevel5Color.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("WFLevel6Color")
            writer.WriteString(wfLevel6Color.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("WFLevel7Color")
            writer.WriteString(wfLevel7Color.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("SpectrumColor")
            writer.WriteString(spectrumColor.ToString)
            writer.WriteEndElement()
            ' Closes the root element; everything opened must be closed before the document ends
            ' so the reread below sees well-formed XML.
            writer.WriteEndElement()
            writer.WriteEndDocument()
            ' Flush and Close must run before the ReadXml below, which opens the same path and
            ' needs the complete content written out.
            writer.Flush()
            writer.Close()

            ' Reloaded from the new file so settingsData and settingsRow exist for SaveSettings.
            settingsData = New DataSet
            settingsData.ReadXml(settingsPath)
            ' If this second read fails, the exception leaves New, because it sits inside the
            ' Catch and nothing handles it.
            settingsRow = settingsData.Tables(0).Rows(0)
        End Try
    End Sub
    ''' <summary>
    ''' Getters and setters touch only the fields; nothing reaches disk until SaveSettings.
    ''' </summary>
    Public Function GetFrequency() As Integer
        Return frequency
    End Function
    ''' <summary>
    ''' Any integer is accepted without a range check and written as-is by SaveSettings.
    ''' </summary>
    Public Sub SetFrequency(ByVal value As Integer)
        frequency = value
    End Sub

    Public Function GetMode() As String
        Return mode
    End Function

    ''' <summary>
    ''' An empty or odd mode string is stored and saved unchanged; the loader reads text back
    ''' without checking it.
    ''' </summary>
    Public Sub SetMode(ByVal value As String)
        mode = value
    End Sub

    Public Function GetSpeed() As String
        Return speed
    End Function

    Public Sub SetSpeed(ByVal value As String)
        speed = value
    End Sub

    Public Function GetAfcEnabled() As Boolean
        Return afcEnabled
    End Function

    Public Sub SetAfcEnabled(ByVal value As Boolean)
        afcEnabled = value
    End Sub

    Public Function GetSignalNoiseMeter() As Boolean
        Return signalNoiseMeter
    End Function

    Public Sub SetSignalNoiseMeter(ByVal value As Boolean)
        signalNoiseMeter = value
    End Sub

    Public Function GetSpectrumEnabled() As Boolean
        Return spectrumEnabled
    End Function

    Public Sub SetSpectrumEnabled(ByVal value As Boolean)
        spectrumEnabled = value
    End Sub

    Public Function GetPowerLevel() As String
        Return powerLevel
    End Function

    Public Sub SetPowerLevel(ByVal value As String)
        powerLevel = value
    End Sub

    Public Function GetFilterName() As String
        Return filterName
    End Function

    Public Sub SetFilterName(ByVal value As String)
        filterName = value
    End Sub

    Public Function GetWaterfallGain() As Integer
        Return waterfallGain
    End Function

    Public Sub SetWaterfallGain(ByVal value As Integer)
        waterfallGain = value
    End Sub

    Public Function GetPlaybackSpeed() As Integer
        Return playbackSpeed
    End Function

    Public Sub SetPlaybackSpeed(ByVal value As Integer)
        playbackSpeed = value
    End Sub

    Public Function GetFftColor() As String
        Return fftColor
    End Function

    Public Sub SetFftColor(ByVal value As String)
        fftColor = value
    End Sub

    Public Function GetSquelchLevel() As Integer
        Return squelchLevel
    End Function

    Public Sub SetSquelchLevel(ByVal value As Integer)
        squelchLevel = value
    End Sub

    Public Function GetSampleFrequency() As Integer
        Return sampleFrequency
    End Function

    ''' <summary>
    ''' No validation: zero or a negative rate is kept and reloaded on the next start, since ToInt32
    ''' accepts it.
    ''' </summary>
    Public Sub SetSampleFrequency(ByVal value As Integer)
        sampleFrequency = value
    End Sub

    Public Function GetTxOffset() As Integer
        Return txOffset
    End Function

    ''' <summary>
    ''' Negative offsets round-trip, because the field is a signed Integer read back with ToInt32.
    ''' </summary>
    Public Sub SetTxOffset(ByVal value As Integer)
        txOffset = value
    End Sub

    Public Function GetWfLevel1Color() As UInteger
        Return wfLevel1Color
    End Function

    ''' <summary>
    ''' Any UInteger is accepted. It is saved as decimal text and read back with ToUInt32, so the
    ''' full range from 0 to 4294967295 round-trips.
    ''' </summary>
    Public Sub SetWfLevel1Color(ByVal value As UInteger)
        wfLevel1Color = value
    End Sub

    Public Function GetWfLevel2Color() As UInteger
        Return wfLevel2Color
    End Function

    Public Sub SetWfLevel2Color(ByVal value As UInteger)
        wfLevel2Color = value
    End Sub

    Public Function GetWfLevel3Color() As UInteger
        Return wfLevel3Color
    End Function

    Public Sub SetWfLevel3Color(ByVal value As UInteger)
        wfLevel3Color = value
    End Sub

    Public Function GetWfLevel4Color() As UInteger
        Return wfLevel4Color
    End Function

    Public Sub SetWfLevel4Color(ByVal value As UInteger)
        wfLevel4Color = value
    End Sub

    Public Function GetWfLevel5Color() As UInteger
        Return wfLevel5Color
    End Function

    Public Sub SetWfLevel5Color(ByVal value As UInteger)
        wfLevel5Color = value
    End Sub

    Public Function GetWfLevel6Color() As UInteger
        Return wfLevel6Color
    End Function

    Public Sub SetWfLevel6Color(ByVal value As UInteger)
        wfLevel6Color = value
    End Sub

    Public Function GetWfLevel7Color() As UInteger
        Return wfLevel7Color
    End Function

    Public Sub SetWfLevel7Color(ByVal value As UInteger)
        wfLevel7Color = value
    End Sub

    Public Function GetSpectrumColor() As UInteger
        Return spectrumColor
    End Function

    ''' <summary>
    ''' Like the waterfall colours, the value is saved as decimal text by SaveSettings and parsed
    ''' with ToUInt32 on load.
    ''' </summary>
    Public Sub SetSpectrumColor(ByVal value As UInteger)
        spectrumColor = value
    End Sub

    ''' <summary>
    ''' Copies every field into the row and rewrites the whole file.
    ''' </summary>
    Public Sub SaveSettings()
        ' Save fields to disk
        settingsData.Tables(0).Rows(0).Item("frequency") = frequency
        settingsData.Tables(0).Rows(0).Item("mode") = mode
        settingsData.Tables(0).Rows(0).Item("speed") = speed
        ' Stored as "True" or "False", the text Convert.ToBoolean accepts on the next load.
        settingsData.Tables(0).Rows(0).Item("afc") = afcEnabled.ToString
        settingsData.Tables(0).Rows(0).Item("sn") = signalNoiseMeter.ToString
        settingsData.Tables(0).Rows(0).Item("spectrum") = spectrumEnabled.ToString
        settingsData.Tables(0).Rows(0).Item("power") = powerLevel
        settingsData.Tables(0).Rows(0).Item("filter") = filterName
        settingsData.Tables(0).Rows(0).Item("wfgain") = waterfallGain.ToString
        settingsData.Tables(0).Rows(0).Item("playbackspeed") = playbackSpeed.ToString
        settingsData.Tables(0).Rows(0).Item("fftcolor") = fftColor
        ' Assigned as an Integer without ToString, unlike most numeric fields; the string column
        ' converts it to the same decimal text.
        settingsData.Tables(0).Rows(0).Item("squelchlevel") = squelchLevel
        settingsData.Tables(0).Rows(0).Item("samplefrequency") = sampleFrequency.ToString
        settingsData.Tables(0).Rows(0).Item("txoffset") = txOffset.ToString
        settingsData.Tables(0).Rows(0).Item("WFLevel1Color") = wfLevel1Color.ToString
        settingsData.Tables(0).Rows(0).Item("WFLevel2Color") = wfLevel2Color.ToString
        settingsData.Tables(0).Rows(0).Item("WFLevel3Color") = wfLevel3Color.ToString
        settingsData.Tables(0).Rows(0).Item("WFLevel4Color") = wfLevel4Color.ToString
        settingsData.Tables(0).Rows(0).Item("WFLevel5Color") = wfLevel5Color.ToString
        settingsData.Tables(0).Rows(0).Item("WFLevel6Color") = wfLevel6Color.ToString
        settingsData.Tables(0).Rows(0).Item("WFLevel7Color") = wfLevel7Color.ToString
        ' All twenty-two settings are copied before writing, so the file always reflects the
        ' current field values and not only the changed ones.
        settingsData.Tables(0).Rows(0).Item("SpectrumColor") = spectrumColor.ToString
        ' WriteSchema embeds the schema, so the next ReadXml takes column definitions from it
        ' instead of inferring them.
        settingsData.WriteXml(settingsPath, System.Data.XmlWriteMode.WriteSchema)
    End Sub

End Class
