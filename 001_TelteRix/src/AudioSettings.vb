' Loads audio device, line, volume and channel choices from an XML file under the user's local
' application data folder, keeps them in private fields behind getter and setter methods, and
' writes them back on Save. The constructor reads the file into a DataSet and keeps the first row
' of its first table. If any part of that read or conversion fails, it resets every field to
' defaults, rewrites the file and reads it back. Setters change only the fields, and nothing
' reaches disk until Save copies them into that row.
Option Explicit On

Public NotInheritable Class AudioSettings

    Private settingsPath As String
    Private settingsRow As System.Data.DataRow
    ''' <summary>
    ''' Holds the parsed file, which Save writes back, so it must contain a table with at least one
    ''' row.
    ''' </summary>
    Private settingsData As New System.Data.DataSet
    Private inputDeviceId As String = ""
    Private outputDeviceId As String = ""
    Private inputDevice As String = ""
    Private outputDevice As String = ""
    Private inputLine As String = ""
    Private outputLine As String = ""
    Private inputVolume As Integer
    Private outputVolume As Integer
    Private inputChannel As Integer

    Sub New()
        ' The writer in the Catch creates the folder and the file.
        settingsPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TelteRix\AudioSettings.xml"

        ' Attempt to read the xml, if not catch and create the xml
        Try
            settingsData.ReadXml(settingsPath)
            ' A missing file, malformed XML or a document with no table or row throws here or in
            ' ReadXml and sends control to the Catch.
            settingsRow = settingsData.Tables.Item(0).Rows(0)

            ' Column names must match the element names written in the Catch. A missing column
            ' throws and resets all settings, not just the missing one.
            inputDeviceId = settingsRow.Item("inputDeviceID").ToString
            outputDeviceId = settingsRow.Item("outputDeviceID").ToString
            inputDevice = settingsRow.Item("inputDevice").ToString
            outputDevice = settingsRow.Item("outputDevice").ToString
            inputLine = settingsRow.Item("inputLine").ToString
            outputLine = settingsRow.Item("outputLine").ToString
            ' Values come back as text, so "50" converts to 50. A non-numeric or out-of-range
            ' value throws and falls into the Catch, discarding the whole saved file.
            inputVolume = Convert.ToInt32(settingsRow.Item("inputVolume"))
            outputVolume = Convert.ToInt32(settingsRow.Item("outputVolume"))
            inputChannel = Convert.ToInt32(settingsRow.Item("inputChannel"))

        Catch
            inputDeviceId = "0"
            outputDeviceId = "0"
            inputDevice = "Default"
            outputDevice = "Default"
            inputLine = "Microphone"
            outputLine = "Speakers"
            inputVolume = 50
            outputVolume = 50
            inputChannel = 0
            If System.IO.File.Exists(settingsPath) Then
                System.IO.File.Delete(settingsPath)
            End If

            ' CreateDirectory does nothing if the folder already exists, so a first run and a
            ' damaged-file run take the same path.
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(settingsPath))
            ' Nothing catches a failure from here on, so an error while writing leaves the
            ' constructor as an exception.
            Dim writer As New Xml.XmlTextWriter(settingsPath, System.Text.Encoding.UTF8)
            writer.WriteStartDocument(True)
            ' The file gets one root element with one simple child per setting. ReadXml infers
            ' this as a single table with one row whose columns carry these names.
            writer.WriteStartElement("AudioSettings")
            writer.WriteStartElement("inputDeviceID")
            writer.WriteString(inputDeviceId)
            writer.WriteEndElement()
            writer.WriteStartElement("outputDeviceID")
            writer.WriteString(outputDeviceId)
            writer.WriteEndElement()
            writer.WriteStartElement("inputDevice")
            writer.WriteString(inputDevice)
            writer.WriteEndElement()
            writer.WriteStartElement("outputDevice")
            writer.WriteString(outputDevice)
            writer.WriteEndElement()
            writer.WriteStartElement("inputLine")
            writer.WriteString(inputLine)
            writer.WriteEndElement()
            writer.WriteStartElement("outputLine")
            writer.WriteString(outputLine)
            writer.WriteEndElement()
            writer.WriteStartElement("inputVolume")
            writer.WriteString(inputVolume.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("outputVolume")
            writer.WriteString(outputVolume.ToString)
            writer.WriteEndElement()
            writer.WriteStartElement("inputChannel")
            writer.WriteString(inputChannel.ToString)
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndDocument()
            writer.Flush()
            writer.Close()

            ' A fresh DataSet drops anything the failed read left behind, so Tables(0) is the
            ' table just written and Save has a row to update.
            settingsData = New DataSet
            settingsData.ReadXml(settingsPath)
            settingsRow = settingsData.Tables.Item(0).Rows(0)

        End Try

    End Sub

    'public access to declared variables so other classes can change and read them

    Public Function GetInputDeviceId() As String
        Return inputDeviceId
    End Function

    ''' <summary>
    ''' Setters only update the field and do no range checks. The value stays in memory until Save
    ''' is called.
    ''' </summary>
    Public Sub SetInputDeviceId(ByVal value As String)
        inputDeviceId = value
    End Sub

    Public Function GetOutputDeviceId() As String
        Return outputDeviceId
    End Function

    Public Sub SetOutputDeviceId(ByVal value As String)
        outputDeviceId = value
    End Sub

    Public Function GetInputDevice() As String
        Return inputDevice
    End Function

    Public Sub SetInputDevice(ByVal value As String)
        inputDevice = value
    End Sub

    Public Function GetOutputDevice() As String
        Return outputDevice
    End Function

    Public Sub SetOutputDevice(ByVal value As String)
        outputDevice = value
    End Sub

    Public Function GetInputLine() As String
        Return inputLine
    End Function

    Public Sub SetInputLine(ByVal value As String)
        inputLine = value
    End Sub

    Public Function GetOutputLine() As String
        Return outputLine
    End Function

    Public Sub SetOutputLine(ByVal value As String)
        outputLine = value
    End Sub

    Public Function GetInputVolume() As Integer
        Return inputVolume
    End Function

    Public Sub SetInputVolume(ByVal value As Integer)
        inputVolume = value
    End Sub

    Public Function GetOutputVolume() As Integer
        Return outputVolume
    End Function

    Public Sub SetOutputVolume(ByVal value As Integer)
        outputVolume = value
    End Sub

    Public Function GetInputChannel() As Integer
        Return inputChannel
    End Function

    Public Sub SetInputChannel(ByVal value As Integer)
        inputChannel = value
    End Sub

    'writes the settings to the xml file
    Public Sub Save()
        ' This relies on the constructor having left a first row in the first table, which both of
        ' its paths ensure.
        settingsData.Tables.Item(0).Rows(0).Item("inputDeviceID") = inputDeviceId
        settingsData.Tables.Item(0).Rows(0).Item("outputDeviceID") = outputDeviceId
        settingsData.Tables.Item(0).Rows(0).Item("inputDevice") = inputDevice
        settingsData.Tables.Item(0).Rows(0).Item("outputDevice") = outputDevice
        settingsData.Tables.Item(0).Rows(0).Item("inputLine") = inputLine
        settingsData.Tables.Item(0).Rows(0).Item("outputLine") = outputLine
        ' Integers are stored as text to match the string columns inferred from the elements, and
        ' the constructor converts them back with Convert.ToInt32.
        settingsData.Tables.Item(0).Rows(0).Item("inputVolume") = inputVolume.ToString
        settingsData.Tables.Item(0).Rows(0).Item("outputVolume") = outputVolume.ToString
        settingsData.Tables.Item(0).Rows(0).Item("inputChannel") = inputChannel.ToString
        ' WriteSchema embeds the schema in the file, so later ReadXml calls take column
        ' definitions from the file instead of inferring them.
        settingsData.WriteXml(settingsPath, System.Data.XmlWriteMode.WriteSchema)
    End Sub

End Class
