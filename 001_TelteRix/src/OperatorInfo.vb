' Holds the station operator's profile and lookup-service login. It loads them from an XML file in
' local application data, exposes them through Get/Set pairs and writes them back with Save. The
' constructor reads the first table row of that file; on any exception it deletes the file, writes
' a document of sample defaults and rereads every field from it. The password is the only field
' transformed on the way. Save and the default writer pass it through Encrypt and store Base64
' text, while the constructor runs it through GetDeCryptedText, so the field holds plain text
' between load and save.
Imports System.IO
Imports System.Xml
Imports System.Security.Cryptography

Public NotInheritable Class OperatorInfo
    Private settingsFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\TelteRix\OperatorInfo.xml"

    ''' <summary>
    ''' Kept so Save can overwrite the row the values came from. The Catch path swaps in a new
    ''' DataSet read from the default file.
    ''' </summary>
    Private settingsDS As New System.Data.DataSet()
    Private settingsRow As DataRow
    Private _callSign As String = ""
    Private _name As String = ""
    Private _city As String = ""
    Private _state As String = ""
    Private _county As String = ""
    Private _grid As String = ""
    Private _email As String = ""
    Private _web As String = ""
    Private _iota As String = ""
    Private _cqz As String = ""
    Private _ituz As String = ""
    Private _qslvia As String = ""
    Private _epcnr As String = ""
    Private _tentennr As String = ""
    Private _qrzusername As String = ""
    ''' <summary>
    ''' Holds the decrypted password in memory; only the copy in the file is encrypted.
    ''' </summary>
    Private _qrzpassword As String = ""
    Private _unitdistance As String = ""
    Private _qrzxml As Boolean

    Public Sub New()
        Try
            ' Read the operator info XML file
            settingsDS.ReadXml(settingsFilePath)
            ' Each named lookup below throws if its element is missing. Any throw here discards
            ' the whole file in the Catch.
            settingsRow = settingsDS.Tables(0).Rows(0)

            _callSign = settingsRow("callsign").ToString()
            _name = settingsRow("name").ToString()
            _city = settingsRow("city").ToString()
            _state = settingsRow("state").ToString()
            _county = settingsRow("county").ToString()
            _grid = settingsRow("grid").ToString()
            _email = settingsRow("email").ToString()
            _web = settingsRow("web").ToString()
            ' settingsRow and settingsDS.Tables(0).Rows(0) are the same row object, so both forms
            ' read the same values.
            _iota = settingsDS.Tables(0).Rows(0)("iota").ToString()
            _cqz = settingsDS.Tables(0).Rows(0)("cqz").ToString()
            _ituz = settingsDS.Tables(0).Rows(0)("ituz").ToString()
            _qslvia = settingsDS.Tables(0).Rows(0)("qslvia").ToString()
            _epcnr = settingsDS.Tables(0).Rows(0)("epcnr").ToString()
            _tentennr = settingsDS.Tables(0).Rows(0)("tentennr").ToString()
            _qrzusername = settingsDS.Tables(0).Rows(0)("qrzusername").ToString()
            ' The stored text must be Base64 produced by Encrypt with the same key bytes and
            ' algorithm. Text that is not Base64 throws FormatException, and a mismatched key or
            ' damaged data throws during decryption. Either way the Catch then replaces every
            ' operator field with the sample defaults.
            _qrzpassword = GetDeCryptedText(settingsDS.Tables(0).Rows(0)("qrzpassword").ToString())
            _unitdistance = settingsDS.Tables(0).Rows(0)("unitdistance").ToString()
            ' Convert.ToBoolean accepts "True" or "False" in any case and throws on other text,
            ' which also leads to the Catch.
            _qrzxml = System.Convert.ToBoolean(settingsDS.Tables(0).Rows(0)("qrzxml").ToString())
        Catch
            ' Reached on a missing, malformed or undecryptable file. The existing file, including
            ' any fields that were valid, is deleted and rebuilt from the sample values below.
            If File.Exists(settingsFilePath) Then File.Delete(settingsFilePath)

            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(settingsFilePath))
            ' The element names written here must match those read in the Try block and assigned
            ' in Save. A mismatch makes the reread or a later Save throw.
            Dim xmlWriter As New XmlTextWriter(settingsFilePath, System.Text.Encoding.UTF8)
            xmlWriter.WriteStartDocument(True)
            xmlWriter.WriteStartElement("OperatorInfo")
            xmlWriter.WriteStartElement("callsign")
            xmlWriter.WriteString("MY0CAL")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("name")
            xmlWriter.WriteString("MyName")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("city")
            xmlWriter.WriteString("MyCity")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("state")
            xmlWriter.WriteString("MyState")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("county")
            xmlWriter.WriteString("MyCounty")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("grid")
            xmlWriter.WriteString("MyGrid")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("email")
            xmlWriter.WriteString("MyEmail")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("web")
            xmlWriter.WriteString("MyWebSite")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("iota")
            xmlWriter.WriteString("MyIOTA")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("cqz")
            xmlWriter.WriteString("ZN")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("ituz")
            xmlWriter.WriteString("ITU")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("qslvia")
            xmlWriter.WriteString("QSL VIA")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("epcnr")
            xmlWriter.WriteString("MyEPC")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("tentennr")
            xmlWriter.WriteString("MyTenX")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("qrzusername")
            xmlWriter.WriteString("username")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("qrzpassword")
            ' Stored through Encrypt so the reread below can decrypt it like a saved password.
            ' Plain text here would make that decryption fail, and since this runs inside the
            ' Catch the exception would leave the constructor.
            xmlWriter.WriteString(Encrypt("password"))
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("unitdistance")
            xmlWriter.WriteString("mi")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("qrzxml")
            xmlWriter.WriteString("False")
            xmlWriter.WriteEndElement()
            xmlWriter.WriteEndElement()
            xmlWriter.WriteEndDocument()
            xmlWriter.Flush()
            xmlWriter.Close()

            ' A fresh DataSet keeps tables from a partly read file out of the reread, so Tables(0)
            ' is the table of the new default document.
            settingsDS = New System.Data.DataSet()
            settingsDS.ReadXml(settingsFilePath)
            settingsRow = settingsDS.Tables(0).Rows(0)

            ' Every field is reread here, so none keeps a value parsed before the failure.
            _callSign = settingsRow("callsign").ToString()
            _name = settingsRow("name").ToString()
            _city = settingsRow("city").ToString()
            _state = settingsRow("state").ToString()
            _county = settingsRow("county").ToString()
            _grid = settingsRow("grid").ToString()
            _email = settingsRow("email").ToString()
            _web = settingsRow("web").ToString()
            _iota = settingsDS.Tables(0).Rows(0)("iota").ToString()
            _cqz = settingsDS.Tables(0).Rows(0)("cqz").ToString()
            _ituz = settingsDS.Tables(0).Rows(0)("ituz").ToString()
            _qslvia = settingsDS.Tables(0).Rows(0)("qslvia").ToString()
            _epcnr = settingsDS.Tables(0).Rows(0)("epcnr").ToString()
            _tentennr = settingsDS.Tables(0).Rows(0)("tentennr").ToString()
            _qrzusername = settingsDS.Tables(0).Rows(0)("qrzusername").ToString()
            ' Decrypts the default encrypted above, which yields the text "password" again.
            _qrzpassword = GetDeCryptedText(settingsDS.Tables(0).Rows(0)("qrzpassword").ToString())
            _unitdistance = settingsDS.Tables(0).Rows(0)("unitdistance").ToString()
            _qrzxml = System.Convert.ToBoolean(settingsDS.Tables(0).Rows(0)("qrzxml").ToString())
        End Try
    End Sub

    Public Function GetCallsign() As String
        Return _callSign
    End Function
    Public Sub SetCallsign(ByVal callsign As String)
        _callSign = callsign
    End Sub

    Public Function GetName() As String
        Return _name
    End Function
    Public Sub SetName(ByVal name As String)
        _name = name
    End Sub

    Public Function GetCity() As String
        Return _city
    End Function
    Public Sub SetCity(ByVal city As String)
        _city = city
    End Sub

    Public Function GetState() As String
        Return _state
    End Function
    Public Sub SetState(ByVal state As String)
        _state = state
    End Sub

    Public Function GetCounty() As String
        Return _county
    End Function
    Public Sub SetCounty(ByVal county As String)
        _county = county
    End Sub

    Public Function GetGrid() As String
        Return _grid
    End Function
    Public Sub SetGrid(ByVal grid As String)
        _grid = grid
    End Sub

    Public Function GetEmail() As String
        Return _email
    End Function
    Public Sub SetEmail(ByVal email As String)
        _email = email
    End Sub

    Public Function GetWeb() As String
        Return _web
    End Function
    Public Sub SetWeb(ByVal web As String)
        _web = web
    End Sub

    Public Function GetIota() As String
        Return _iota
    End Function
    Public Sub SetIota(ByVal iota As String)
        _iota = iota
    End Sub
    Public Function GetCqZone() As String
        Return _cqz
    End Function
    Public Sub SetCqZone(ByVal cqz As String)
        _cqz = cqz
    End Sub
    Public Function GetItuZone() As String
        Return _ituz
    End Function
    Public Sub SetItuZone(ByVal ituz As String)
        _ituz = ituz
    End Sub
    Public Function GetQslVia() As String
        Return _qslvia
    End Function
    Public Sub SetQslVia(ByVal qslvia As String)
        _qslvia = qslvia
    End Sub
    Public Function GetEpcNr() As String
        Return _epcnr
    End Function
    Public Sub SetEpcNr(ByVal epcnr As String)
        _epcnr = epcnr
    End Sub
    Public Function GetTenTenNr() As String
        Return _tentennr
    End Function
    Public Sub SetTenTenNr(ByVal tentennr As String)
        _tentennr = tentennr
    End Sub
    Public Function GetQrzUsername() As String
        Return _qrzusername
    End Function
    Public Sub SetQrzUsername(ByVal qrzusername As String)
        _qrzusername = qrzusername
    End Sub
    Public Function GetQrzPassword() As String
        Return _qrzpassword
    End Function
    Public Sub SetQrzPassword(ByVal qrzpassword As String)
        ' Takes plain text. Save encrypts it, so passing text that is already encrypted would
        ' store it encrypted twice.
        _qrzpassword = qrzpassword
    End Sub
    Public Function GetUnitDistance() As String
        Return _unitdistance
    End Function
    Public Sub SetUnitDistance(ByVal unitdistance As String)
        _unitdistance = unitdistance
    End Sub
    Public Function GetQrzXml() As Boolean
        Return _qrzxml
    End Function
    Public Sub SetQrzXml(ByVal qrzxml As Boolean)
        _qrzxml = qrzxml
    End Sub
    Public Sub Save()
        settingsDS.Tables(0).Rows(0)("callsign") = _callSign
        settingsDS.Tables(0).Rows(0)("name") = _name
        settingsDS.Tables(0).Rows(0)("city") = _city
        settingsDS.Tables(0).Rows(0)("state") = _state
        settingsDS.Tables(0).Rows(0)("county") = _county
        settingsDS.Tables(0).Rows(0)("grid") = _grid
        settingsDS.Tables(0).Rows(0)("email") = _email
        settingsDS.Tables(0).Rows(0)("web") = _web
        settingsDS.Tables(0).Rows(0)("iota") = _iota
        settingsDS.Tables(0).Rows(0)("cqz") = _cqz
        settingsDS.Tables(0).Rows(0)("ituz") = _ituz
        settingsDS.Tables(0).Rows(0)("qslvia") = _qslvia
        settingsDS.Tables(0).Rows(0)("epcnr") = _epcnr
        settingsDS.Tables(0).Rows(0)("tentennr") = _tentennr
        settingsDS.Tables(0).Rows(0)("qrzusername") = _qrzusername
        ' Encrypt runs on each Save with fixed key and IV bytes, so the same password always
        ' produces the same stored text.
        settingsDS.Tables(0).Rows(0)("qrzpassword") = Encrypt(_qrzpassword)
        settingsDS.Tables(0).Rows(0)("unitdistance") = _unitdistance
        settingsDS.Tables(0).Rows(0)("qrzxml") = _qrzxml.ToString()
        ' WriteSchema puts an inline schema ahead of the data. The constructor's ReadXml uses it
        ' and recovers the same columns.
        settingsDS.WriteXml(settingsFilePath, XmlWriteMode.WriteSchema)
    End Sub
    ''' <summary>
    ''' Encodes the text as UTF-8, pushes it through an encryptor from the platform's default
    ''' SymmetricAlgorithm, and returns the ciphertext as Base64 so it fits in an XML element.
    ''' CreateEncryptor takes the key first and the IV second, so the array named IV serves as the
    ''' key and the one named Key as the IV. GetDeCryptedText passes them in the same order, so both
    ''' methods must change together or stored passwords stop decrypting.
    ''' </summary>
    Public Function Encrypt(ByVal plaintext As String) As String
        Dim Key() As Byte = System.Text.Encoding.ASCII.GetBytes("PLACEHOLDER_16CH")
        Dim IV() As Byte = System.Text.Encoding.ASCII.GetBytes("PLACEHOLDER_32_CHARACTERS_SECRET")

        Dim encoded() As Byte = System.Text.Encoding.UTF8.GetBytes(plaintext)
        Dim rj As SymmetricAlgorithm = SymmetricAlgorithm.Create()
        Dim ms As New MemoryStream
        Dim cs As New CryptoStream(ms, rj.CreateEncryptor(IV, Key), CryptoStreamMode.Write)
        cs.Write(encoded, 0, encoded.Length)
        ' Closing the CryptoStream writes the final padded block into the MemoryStream. Reading
        ' ToArray before this would lose the tail, and ToArray still works on the closed
        ' MemoryStream.
        cs.Close()
        Return Convert.ToBase64String(ms.ToArray)
    End Function
    Private Function GetDeCryptedText(ByVal cipherText As String) As String
        Dim Key() As Byte = System.Text.Encoding.ASCII.GetBytes("PLACEHOLDER_16CH")
        Dim IV() As Byte = System.Text.Encoding.ASCII.GetBytes("PLACEHOLDER_32_CHARACTERS_SECRET")
        ' Throws FormatException when the text is not valid Base64, for example after an element
        ' is edited by hand.
        Dim encrypted() As Byte = Convert.FromBase64String(cipherText)
        Dim ms As New System.IO.MemoryStream
        Dim rj As SymmetricAlgorithm = SymmetricAlgorithm.Create()
        Dim cs As New CryptoStream(ms, rj.CreateDecryptor(IV, Key), CryptoStreamMode.Write)
        cs.Write(encrypted, 0, encrypted.Length)
        ' Close processes the final block and strips padding. A wrong key or truncated data
        ' typically throws CryptographicException here rather than at Write.
        cs.Close()
        ' Decodes the recovered bytes as UTF-8, the reverse of the encoding in Encrypt.
        Return System.Text.Encoding.UTF8.GetString(ms.ToArray)
    End Function
End Class
