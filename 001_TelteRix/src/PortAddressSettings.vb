''' <summary>
''' Holds one address string read from an XML settings file under the user's local application data.
''' The constructor loads row 0 of the first table; on any failure it recreates the file with the
''' default "3bc" and reloads it. SetAddress changes only the in-memory value until SaveAddress
''' writes it back with its schema.
''' </summary>
Public NotInheritable Class PortAddressSettings
    Private filePath As String
    Private LPTSettings As New DataSet()
    Private rowSearch As DataRow
    Private portAddress As String = ""
	Public Sub New()
		filePath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TelteRix\LPTPortSettings.xml"
		Try
			LPTSettings.ReadXml(filePath)
			rowSearch = LPTSettings.Tables(0).Rows(0)
			portAddress = rowSearch("address").ToString
		Catch
			If System.IO.File.Exists(filePath) Then
				System.IO.File.Delete(filePath)
			End If
			System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(filePath))
			Dim writer As Xml.XmlTextWriter = New Xml.XmlTextWriter(filePath, System.Text.Encoding.UTF8)

			writer.WriteStartDocument(True)
			writer.WriteStartElement("LPTPortSettings")
			writer.WriteStartElement("address")
			writer.WriteString("3bc")
			writer.WriteEndElement()
			writer.WriteEndElement()
			writer.WriteEndDocument()
			writer.Flush()
			writer.Close()
			LPTSettings = New DataSet()
			LPTSettings.ReadXml(filePath)
			rowSearch = LPTSettings.Tables(0).Rows(0)
			portAddress = rowSearch("address").ToString
		End Try
	End Sub
	Public Function GetAddress() As String
		Return portAddress
	End Function
	Public Sub SetAddress(ByVal newAddress As String)
		portAddress = newAddress
	End Sub
	Public Sub SaveAddress()
		LPTSettings.Tables(0).Rows(0)("address") = portAddress
		LPTSettings.WriteXml(filePath, XmlWriteMode.WriteSchema)
	End Sub
End Class
