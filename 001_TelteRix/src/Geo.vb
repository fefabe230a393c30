Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization

Public NotInheritable Class Geo

#Region "MaidenheadLocator Class "

    ''' <summary>
    ''' The class holds a locator as upper-case text of 2 to 12 characters. Conversion to a
    ''' Coordinate returns the centre of the smallest cell the text describes.
    ''' </summary>
    Public NotInheritable Class MaidenheadLocator
        Implements IXmlSerializable

#Region "Private Variable"
        Private _value As String = String.Empty
        ''' <summary>
        ''' The pairs are nested optional groups. Only lengths 2, 4, 6, 8, 10 and 12 match, and no
        ''' pair can appear without all the pairs before it. Fields use A-R (18 divisions), squares
        ''' use 0-9, and the later letter pairs use A-X (24 divisions). The pattern accepts upper
        ''' case only, so callers upper-case the text before matching.
        ''' </summary>
        Private Const LOCATOR_PATTERN As String = _
            "^[A-R]{2}([0-9]{2}([A-X]{2}([0-9]{2}([A-X]{2}([0-9]{2})?)?)?)?)?$"
#End Region


#Region "Constructors"

        ''' <summary>
        ''' Creates a locator from its string form.
        ''' </summary>
        ''' <param name="locatorString">locatorString. a Maidenhead grid locator (2 to 12 characters)</param>
        ''' <exception cref="System.ArgumentException" >when locatorString doesn't correspond to 
        ''' a well formed Maidenhead grid locator 
        ''' (eg. locatorString is neither Nothing nor empty &amp; Length is among (2, 4, 6, 8, 10, 12),
        ''' characters at 1,2 in [A-R], 
        ''' characters at 3,4,7,8,11,12 in [0-9], 
        ''' characters at 5,6,9,10 in [A-X]
        ''' one of those invariant is broken)
        ''' </exception>
        Public Sub New(ByVal locatorString As String)
            ' The value is stored in upper case so that text comparison in Equals treats "jn18"
            ' and "JN18" as the same locator.
            If isMaidenheadLocator(locatorString) Then
                _value = locatorString.ToUpper(CultureInfo.InvariantCulture)
            Else
                Throw New ArgumentException("Invalid locator format: " + ControlChars.Quote + locatorString + ControlChars.Quote)
            End If
        End Sub

        Public Sub New(ByVal coordinate As Coordinate)
            ' This uses the default of three pairs, which gives a six-character locator.
            _value = getMaidenHead(coordinate)
        End Sub


        ''' <summary>
        ''' precision is the number of character pairs: 1 to 6 gives 2 to 12 characters.
        ''' </summary>
        Public Sub New(ByVal coordinate As Coordinate, ByVal precision As Integer)
            _value = getMaidenHead(coordinate, precision)
        End Sub
#End Region

#Region "Public Methods"

        Public Function GetText() As String
            Return _value
        End Function

        Overrides Function ToString() As String
            Return _value
        End Function

        Public Function ToCoordinate() As Coordinate
            Return getCoordinate(_value)
        End Function


        ''' <summary>
        ''' The stored text is compared, so locators of different length covering the same area are
        ''' unequal, for example "JN" and "JN18". GetHashCode hashes the same text, so it stays
        ''' consistent with this.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim other As MaidenheadLocator = TryCast(obj, MaidenheadLocator)
            Return other IsNot Nothing AndAlso _value = other._value
        End Function


        Public Overrides Function GetHashCode() As Integer
            Return _value.GetHashCode()
        End Function


#End Region
#Region "Operator"


        ''' <summary>
        ''' Nothing equals only Nothing. Otherwise the stored texts are compared ordinally.
        ''' </summary>
        Public Shared Operator =(ByVal g1 As MaidenheadLocator, ByVal g2 As MaidenheadLocator) As Boolean
            If g1 Is Nothing OrElse g2 Is Nothing Then
                Return g1 Is g2
            End If
            Return g1._value.Equals(g2._value)
        End Operator

        Public Shared Operator <>(ByVal g1 As MaidenheadLocator, ByVal g2 As MaidenheadLocator) As Boolean
            If g1 Is Nothing OrElse g2 Is Nothing Then
                Return Not g1 Is g2
            End If
            Return Not g1._value.Equals(g2._value)
        End Operator

#End Region
#Region "IXmlSerializable"
        '    *********************************************************************************************************
        '    * implements IXmlSerialisable to write a Locator value (as a String) 
        '    * and read a Locator value from an element with a string value
        '    *********************************************************************************************************

        Public Sub WriteXml(ByVal writer As XmlWriter) Implements IXmlSerializable.WriteXml
            If writer IsNot Nothing Then
                writer.WriteString(_value)
            End If
        End Sub

        ' as per .net XmlSerializer specifications : 
        ' at the beginning, be aware that the 'reader.NodeType' is XmlNodeType.Element
        ' on finish (before returning to out of readXml method) we must have read the closing tag 
        ' no need to eat too many '<c>reader.Read();</c>' call, the XmlSerialisationHelper eats all insignificant whitespace after close tag
        '    * WARNING Only the following Xml structure supported :
        '    *    <tag>value</tag>
        Public Sub ReadXml(ByVal reader As XmlReader) Implements IXmlSerializable.ReadXml
            If reader IsNot Nothing Then
                ' The value is replaced only when the text is a valid locator. Invalid text throws
                ' ArgumentException and leaves the previous value in place.
                Dim val As String = reader.ReadElementString()
                If isMaidenheadLocator(val) Then
                    _value = val.ToUpper(CultureInfo.InvariantCulture)
                Else
                    Throw New ArgumentException("Invalid locator format: " + ControlChars.Quote + val + ControlChars.Quote)

                End If
            End If
        End Sub

        Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
            Return Nothing
        End Function

#End Region
#Region "Private Methods"

        Private Shared Function isMaidenheadLocator(ByVal locatorString As String) As Boolean
            If String.IsNullOrEmpty(locatorString) Then
                Return False
            End If
            ' The check runs on a trimmed, upper-cased form, so " jn18 " passes even though it is
            ' not stored in that form.
            Return _
                Regex.IsMatch(locatorString.Trim().ToUpper(CultureInfo.InvariantCulture), LOCATOR_PATTERN)
        End Function

        Private Shared Function getCoordinate(ByVal locatorString As String) As Coordinate
            If Not isMaidenheadLocator(locatorString) Then
                Throw New FormatException("Invalid locator format: " + ControlChars.Quote + locatorString + ControlChars.Quote)
            End If

            ' Validation normalizes its own copy, so the same trimming and upper-casing must be
            ' applied here before characters are indexed. A lower-case letter would otherwise give
            ' a wrong index, for example "j" - 65 = 41.
            locatorString = locatorString.Trim().ToUpper(CultureInfo.InvariantCulture)

            ' latitude, longitude (center of the square)
            Dim latitude As Double = 0, longitude As Double = 0
            Select Case locatorString.Length
                Case 2
                    ' Subtracting 65 from a character code gives the letter's index from "A", and
                    ' subtracting 48 gives a digit's value from "0". Only the last pair gets +
                    ' 0.5, which puts the result at the centre of the smallest cell given. Earlier
                    ' pairs add their lower edge. Example "JN": (9 + 0.5) * 20 = 190 and (13 +
                    ' 0.5) * 10 = 135, which become longitude 10 and latitude 45 after the final
                    ' shift.
                    longitude = (Convert.ToInt32(locatorString.Chars(0)) - 65 + 0.5) * 20
                    latitude = (Convert.ToInt32(locatorString.Chars(1)) - 65 + 0.5) * 10
                    Exit Select
                Case 4
                    ' Squares are 2° of longitude by 1° of latitude. Example "JN18": 9 * 20 + (1 +
                    ' 0.5) * 2 = 183 gives longitude 3, and 13 * 10 + 8.5 = 138.5 gives latitude
                    ' 48.5.
                    longitude = (Convert.ToInt32(locatorString.Chars(0)) - 65) * 20 + (Convert.ToInt32(locatorString.Chars(2)) _
                                                                                     - 48 + 0.5) * 2
                    latitude = (Convert.ToInt32(locatorString.Chars(1)) - 65) * 10 + (Convert.ToInt32(locatorString.Chars(3)) _
                                                                                    - 48 + 0.5)
                    Exit Select
                Case 6
                    ' A letter pair splits a square into 24 in each direction: 2/24 = 1/12° of
                    ' longitude and 1/24° of latitude. Example "JN18EU": 182 + 4.5/12 = 182.375
                    ' gives longitude 2.375, and 138 + 20.5/24 ≈ 138.854 gives latitude ≈ 48.854.
                    ' This matches the encoding example in getMaidenHead.
                    longitude = (Convert.ToInt32(locatorString.Chars(0)) - 65) * 20 + (Convert.ToInt32(locatorString.Chars(2)) _
                                                                                     - 48) * 2 + (Convert.ToInt32(locatorString.Chars(4)) - 65 + 0.5) / 12
                    latitude = (Convert.ToInt32(locatorString.Chars(1)) - 65) * 10 + (Convert.ToInt32(locatorString.Chars(3)) _
                                                                                    - 48) + (Convert.ToInt32(locatorString.Chars(5)) - 65 + 0.5) / 24
                    Exit Select
                Case 8
                    ' A digit pair splits the previous cell into 10: 1/120° of longitude and
                    ' 1/240° of latitude.
                    longitude = (Convert.ToInt32(locatorString.Chars(0)) - 65) * 20 + (Convert.ToInt32(locatorString.Chars(2)) _
                                                                                     - 48) * 2 + (Convert.ToInt32(locatorString.Chars(4)) - 65) / 12 +
                                (Convert.ToInt32(locatorString.Chars(6)) - 48 + 0.5) / 120
                    latitude = (Convert.ToInt32(locatorString.Chars(1)) - 65) * 10 + (Convert.ToInt32(locatorString.Chars(3)) _
                                                                                    - 48) +
                               (Convert.ToInt32(locatorString.Chars(5)) - 65) / 24 + (Convert.ToInt32(locatorString.Chars(7)) _
                                                                                    - 48 + 0.5) / 240
                    Exit Select
                Case 10
                    ' The fifth pair is letters again and splits into 24: 1/2880° of longitude and
                    ' 1/5760° of latitude.
                    longitude = (Convert.ToInt32(locatorString.Chars(0)) - 65) * 20 + (Convert.ToInt32(locatorString.Chars(2)) _
                                                                                     - 48) * 2 + (Convert.ToInt32(locatorString.Chars(4)) - 65) / 12 +
                                (Convert.ToInt32(locatorString.Chars(6)) - 48) / 120 + (Convert.ToInt32(locatorString.Chars(8)) _
                                                                                      - 65 + 0.5) / 2880
                    latitude = (Convert.ToInt32(locatorString.Chars(1)) - 65) * 10 + (Convert.ToInt32(locatorString.Chars(3)) _
                                                                                    - 48) +
                               (Convert.ToInt32(locatorString.Chars(5)) - 65) / 24 + (Convert.ToInt32(locatorString.Chars(7)) _
                                                                                    -
                                                                                    48) / 240 + (Convert.ToInt32(locatorString.Chars(9)) - 65 + 0.5) / 5760
                    Exit Select
                Case 12
                    ' The sixth pair is digits and splits into 10: 1/28800° of longitude and
                    ' 1/57600° of latitude.
                    longitude = (Convert.ToInt32(locatorString.Chars(0)) - 65) * 20 + (Convert.ToInt32(locatorString.Chars(2)) _
                                                                                     - 48) * 2 + (Convert.ToInt32(locatorString.Chars(4)) - 65) / 12 +
                                (Convert.ToInt32(locatorString.Chars(6)) - 48) / 120 +
                                (Convert.ToInt32(locatorString.Chars(8)) - 65) / 2880 + (Convert.ToInt32(locatorString.Chars(10)) _
                                                                                      - 48 + 0.5) / 28800
                    latitude = (Convert.ToInt32(locatorString.Chars(1)) - 65) * 10 + (Convert.ToInt32(locatorString.Chars(3)) _
                                                                                    - 48) +
                               (Convert.ToInt32(locatorString.Chars(5)) - 65) / 24 + (Convert.ToInt32(locatorString.Chars(7)) _
                                                                                    - 48) / 240 +
                               (Convert.ToInt32(locatorString.Chars(9)) - 65) / 5760 +
                               (Convert.ToInt32(locatorString.Chars(11)) - 48 + 0.5) / 57600
                    Exit Select
                Case Else
                    Throw New FormatException("Invalid locator format: " + ControlChars.Quote + locatorString + ControlChars.Quote)
            End Select
            ' The accumulated values are measured from 90° S 180° W. Subtracting returns them to
            ' signed ranges, and the Latitude and Longitude constructors check those against ±90
            ' and ±180.
            Return New Coordinate(latitude - 90, longitude - 180)
        End Function


        ''' <summary>
        ''' Return a Maidenhead 6 characters locator of the coordinates.
        ''' </summary>
        ''' <param name="coordinates">The coordinates</param>
        Private Shared Function getMaidenHead(ByVal coordinates As Coordinate) As String
            ' Three pairs gives six characters.
            Return getMaidenHead(coordinates.GetLatitude().GetDegrees(), coordinates.GetLongitude().GetDegrees(), 3)
        End Function

        ''' <summary>
        ''' Return a Maidenhead locator of the coordinates.
        ''' </summary>
        ''' <param name="coordinates">The coordinates</param>
        ''' <param name="precision">the precision (1 to 6)</param>
        Private Shared Function getMaidenHead(ByVal coordinates As Coordinate, ByVal precision As Integer) As String
            Return getMaidenHead(coordinates.GetLatitude().GetDegrees(), coordinates.GetLongitude().GetDegrees(), precision)
        End Function


        Private Shared Function getMaidenHead(ByVal maidenheadLatitude As Double, ByVal maidenheadLongitude As Double) As String
            Return getMaidenHead(maidenheadLatitude, maidenheadLongitude, 3)
        End Function


        ''' <summary>
        ''' Encodes a position by repeatedly splitting the current cell. Longitude is halved first
        ''' so that both axes run from 0 to 180 and one gridStep serves both at each level. On that
        ''' halved scale the steps are 10, 1, 1/24, 1/240, 1/5760 and 1/57600 degrees, and the real
        ''' longitude step is twice each of them. precision is the number of character pairs, so 3
        ''' gives six characters and a precision below 1 gives an empty string.
        ''' </summary>
        Private Shared Function getMaidenHead(ByVal maidenheadLatitude As Double, ByVal maidenheadLongitude As Double, ByVal precision As Integer) _
            As String
            Dim longitudeCenter As Integer, latitudeCenter As Integer

            Dim locatorString As String = ""
            Dim gridStep As Double
            Dim multiplier As Double = 1
            ' --- shift to positive values, longitude scaled to the latitude range
            maidenheadLatitude += 90
            ' Shifting moves the origin to 90° S 180° W. Every value is then non-negative, so Fix,
            ' which truncates toward zero, acts as a floor and picks the cell the point lies in.
            maidenheadLongitude += 180
            maidenheadLongitude /= 2

            ' --- Field (2 characters)
            If precision >= 1 Then
                multiplier *= 18
                gridStep = 180 / multiplier
                ' Worked example for 48.854 N, 2.375 E: the shifted latitude is 138.854 and the
                ' halved longitude is 182.375 / 2 = 91.1875. Fix(91.1875 / 10) = 9 gives "J" and
                ' Fix(138.854 / 10) = 13 gives "N". The remainders 1.1875 and 8.854 give the
                ' square "18". The remainders 0.1875 and 0.854 divided by 1/24 give 4.5 and 20.5,
                ' which truncate to 4 ("E") and 20 ("U"), so the result is "JN18EU".
                longitudeCenter = CInt(Fix(maidenheadLongitude / gridStep))
                locatorString += ChrW(Asc("A"c) + longitudeCenter)
                latitudeCenter = CInt(Fix(maidenheadLatitude / gridStep))
                locatorString += ChrW(Asc("A"c) + latitudeCenter)
                ' --- remove less significant weights
                maidenheadLongitude -= longitudeCenter * gridStep
                maidenheadLatitude -= latitudeCenter * gridStep
            End If

            If precision >= 2 Then
                ' multiplier is a running product: 18, 180, 4320, 43200, 1036800 and 10368000.
                ' gridStep is always 180 divided by it, so each level's step follows from the
                ' previous one and these blocks must run in this order.
                multiplier *= 10
                gridStep = 180 / multiplier
                longitudeCenter = CInt(Fix(maidenheadLongitude / gridStep))
                locatorString += ChrW(Asc("0"c) + longitudeCenter)
                latitudeCenter = CInt(Fix(maidenheadLatitude / gridStep))
                locatorString += ChrW(Asc("0"c) + latitudeCenter)
                ' --- remove less significant weights
                maidenheadLongitude -= longitudeCenter * gridStep
                maidenheadLatitude -= latitudeCenter * gridStep
            End If

            If precision >= 3 Then
                multiplier *= 24
                gridStep = 180 / multiplier
                longitudeCenter = CInt(Fix(maidenheadLongitude / gridStep))
                locatorString += ChrW(Asc("A"c) + longitudeCenter)
                latitudeCenter = CInt(Fix(maidenheadLatitude / gridStep))
                locatorString += ChrW(Asc("A"c) + latitudeCenter)
                ' --- remove less significant weights
                maidenheadLongitude -= longitudeCenter * gridStep
                maidenheadLatitude -= latitudeCenter * gridStep
            End If

            If precision >= 4 Then
                multiplier *= 10
                gridStep = 180 / multiplier
                longitudeCenter = CInt(Fix(maidenheadLongitude / gridStep))
                locatorString += ChrW(Asc("0"c) + longitudeCenter)
                latitudeCenter = CInt(Fix(maidenheadLatitude / gridStep))
                locatorString += ChrW(Asc("0"c) + latitudeCenter)
                ' --- remove less significant weights
                maidenheadLongitude -= longitudeCenter * gridStep
                maidenheadLatitude -= latitudeCenter * gridStep
            End If

            If precision >= 5 Then
                multiplier *= 24
                gridStep = 180 / multiplier
                longitudeCenter = CInt(Fix(maidenheadLongitude / gridStep))
                locatorString += ChrW(Asc("A"c) + longitudeCenter)
                latitudeCenter = CInt(Fix(maidenheadLatitude / gridStep))
                locatorString += ChrW(Asc("A"c) + latitudeCenter)
                ' --- remove less significant weights
                maidenheadLongitude -= longitudeCenter * gridStep
                maidenheadLatitude -= latitudeCenter * gridStep
            End If

            ' This is the last pair. No later level reads the remainder, so nothing is subtracted
            ' here.
            If precision >= 6 Then
                multiplier *= 10
                gridStep = 180 / multiplier
                longitudeCenter = CInt(Fix(maidenheadLongitude / gridStep))
                locatorString += ChrW(Asc("0"c) + longitudeCenter)
                latitudeCenter = CInt(Fix(maidenheadLatitude / gridStep))
                locatorString += ChrW(Asc("0"c) + latitudeCenter)
            End If
            Return locatorString
        End Function

#End Region

    End Class

#End Region

#Region "Latitude Class"


    ''' <summary>
    ''' Each instance holds a signed decimal value together with unsigned degree, minute and second
    ''' parts and a hemisphere. Every constructor sets all five together. Comparison and XML output
    ''' use only the decimal value.
    ''' </summary>
    Public NotInheritable Class Latitude
        Implements IComparable, IXmlSerializable
#Region "Enums"

        Public Enum LatitudeHemisphere
            North = 0
            South = 1
        End Enum

#End Region
#Region "Private Variables"


        Private _decimalDegrees As Double
        Private _hemi As LatitudeHemisphere
        Private _degrees As Integer
        Private _minutes As Integer
        Private _seconds As Double

#End Region

#Region "Constructors"

        ''' <summary>
        ''' The parameterless constructor yields 0° North, because North is enum value 0.
        ''' XmlSerializer needs a public parameterless constructor to create an instance before
        ''' calling ReadXml.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary> 
        ''' Creates a new instance of the latitude class with the given latitude value.
        ''' </summary> 
        ''' <param name="decimalDegrees">The latitude value to be assigned to this instance</param>
        ''' <exception cref="ArgumentException">when the given value is outside of ±90° range</exception>
        Public Sub New(ByVal decimalDegrees As Double)
            ' The check is inclusive, so exactly ±90 is accepted.
            If Math.Abs(decimalDegrees) > 90 Then
                Throw New ArgumentException("Invalid Latitude Value")
            End If
            ' Zero counts as North.
            If decimalDegrees < 0 Then
                _hemi = LatitudeHemisphere.South
            Else
                _hemi = LatitudeHemisphere.North
            End If

            ' The parts are stored as magnitudes and the hemisphere carries the sign. Example:
            ' 45.5125 gives 45°, then floor(0.5125 * 60 = 30.75) = 30', then (30.75 - 30) * 60 =
            ' 45". Seconds stay a Double, so any fraction is kept.
            _degrees = CInt(Math.Floor(Math.Abs(decimalDegrees)))
            _minutes = CInt(Math.Floor((Math.Abs(decimalDegrees) - _degrees) * 60))
            _seconds = ((Math.Abs(decimalDegrees) - _degrees) * 60 - _minutes) * 60

            _decimalDegrees = decimalDegrees

        End Sub

        ''' <summary> 
        ''' Creates a new instance of the latitude class with the given components.
        ''' </summary> 
        ''' <param name="degree">The whole degrees component of the latitude.</param> 
        ''' <param name="minutes">The whole minutes component of the latitude.</param> 
        ''' <param name="seconds">The seconds component of the latitude.</param> 
        ''' <param name="hemi">The hemisphere of the latitude.</param> 
        ''' <exception cref="ArgumentException">when the latitude values exceed the capacity</exception>
        Public Sub New(ByVal degree As Integer, ByVal minutes As Integer, ByVal seconds As Double, ByVal hemi As LatitudeHemisphere)
            ' The combined value is checked as well as each part. 90° 0' 0" passes, but 90° 1' 0"
            ' fails even though every part is within its own limit. Minutes must be 0-59 and
            ' seconds at least 0 and below 60.
            Dim decDegrees As Double = degree + minutes / 60.0 + seconds / 3600.0
            If degree < 0 OrElse degree > 90 OrElse minutes < 0 OrElse minutes > 59 OrElse seconds < 0 OrElse seconds >= 60 _
                OrElse decDegrees > 90.0 Then
                Throw New ArgumentException("Invalid Latitude Value")
            End If
            _degrees = degree
            _minutes = minutes
            _seconds = seconds
            _hemi = hemi
            _decimalDegrees = decDegrees
            ' The hemisphere supplies the sign, because the parts are required to be non-negative.
            If hemi = LatitudeHemisphere.South Then
                _decimalDegrees = -_decimalDegrees
            End If
        End Sub

        ''' <summary> 
        ''' Creates a new instance of the latitude class with the given components.
        ''' </summary> 
        ''' <param name="degree">The whole degrees component of the latitude.</param> 
        ''' <param name="minutes">The whole minutes component of the latitude.</param> 
        ''' <param name="seconds">The seconds component of the latitude.</param> 
        ''' <param name="hemi">The hemisphere (n, s) of the latitude.</param> 
        ''' <exception cref="ArgumentException">when the latitude values exceed the capacity or the hemisphere is neither 'N' or 'S'</exception>
        Public Sub New(ByVal degree As Integer, ByVal minutes As Integer, ByVal seconds As Double, ByVal hemi As String)
            Dim decDegrees As Double = degree + minutes / 60.0 + seconds / 3600.0

            If degree < 0 OrElse degree > 90 OrElse minutes < 0 OrElse minutes > 59 OrElse seconds < 0 OrElse seconds >= 60 _
                OrElse decDegrees > 90.0 Then
                Throw New ArgumentException("Invalid Latitude Value")
            Else
                ' The comparison ignores case, so "n" and "s" are accepted. Any other text,
                ' including an empty string or Nothing, reaches the Else branch, but only after
                ' the range check has passed.
                If String.Compare(hemi, "N", True, CultureInfo.InvariantCulture) = 0 Then
                    _degrees = degree
                    _minutes = minutes
                    _seconds = seconds
                    _hemi = LatitudeHemisphere.North
                    _decimalDegrees = decDegrees
                ElseIf String.Compare(hemi, "S", True, CultureInfo.InvariantCulture) = 0 Then
                    _degrees = degree
                    _minutes = minutes
                    _seconds = seconds
                    _hemi = LatitudeHemisphere.South
                    _decimalDegrees = -decDegrees
                Else
                    Throw New ArgumentException("Invalid Latitude Hemisphere Selection: " + ControlChars.Quote + hemi + ControlChars.Quote)
                End If
            End If
        End Sub

        ''' <summary> 
        ''' Create latitude from a string representation.
        ''' </summary>
        ''' <param name="latitudeString">The string to parse for a latitude value.</param> 
        ''' <exception cref="FormatException">when the given string is not a well formed Latitude</exception>
        ''' <exception cref="ArgumentNullException">when the given string is null</exception>
        ''' <exception cref="ArgumentException">when the value is outside of ±90° range</exception>
        Public Sub New(ByVal latitudeString As String)

            ' Three shapes are tried in order: degrees only, degrees and minutes, then degrees,
            ' minutes and seconds. Only the last component may have a fraction. Parts may be
            ' separated by °, ":" or a space, each with optional whitespace around it. Hemisphere
            ' letters must be upper case. They may appear as a prefix (in place of - or +) or as a
            ' suffix. Degrees are limited to two digits, so "100" fails as a format, while "90.5"
            ' matches and is rejected by the range check below with ArgumentException.
            Dim rDegreesOnly As Regex = New Regex("^(?<hemi1>[-+NS]?)\s*" + _
                                                 "(?<deg>\d{1,2}(?:\.\d*)?)" + _
                                                "\s*°?\s*(?<hemi2>[NS]?)$")

            Dim rDegreesMinutes As Regex = New Regex("^(?<hemi1>[-+NS]?)\s*" + _
                                                    "(?<deg>\d{1,2})\s*[°: ]\s*" + _
                                                    "(?<min>[0-5]?\d(?:\.\d*)?)\s*'?\s*" + _
                                                    "(?<hemi2>[NS]?)$")

            ' Example: "45 30' 15"" N" fails the first two patterns, because the text after the
            ' minutes cannot be a hemisphere. This pattern gives 45 + 30/60 + 15/3600 = 45.504167
            ' North. "45:30.5" matches the degrees-minutes pattern and gives 45.508333.
            Dim rDegreesMinutesSeconds As Regex = New Regex("^(?<hemi1>[-+NS]?)\s*" + _
                                                           "(?<deg>\d{1,2})\s*[°: ]\s*" + _
                                                           "(?<min>[0-5]?\d)\s*[': ]\s*" + _
                                                           "(?<sec>[0-5]?\d(?:\.\d*)?)\s*""?\s*" + _
                                                           "(?<hemi2>[NS]?)$")


            Dim result As Match
            Dim latDouble As Double = 0

            ' Regex.Match throws ArgumentNullException when the input is Nothing, which is where
            ' that documented exception comes from.
            result = rDegreesOnly.Match(latitudeString)
            If result.Success Then

                ' The hemisphere may be stated only once. "-45 S" and "N 45 S" throw
                ' FormatException, and so does "N45N", where both sides agree.
                If (Not String.IsNullOrEmpty(result.Groups("hemi1").Value) _
                    AndAlso Not String.IsNullOrEmpty(result.Groups("hemi2").Value)) OrElse _
                    (Not String.IsNullOrEmpty(result.Groups("hemi1").Value) AndAlso _
                    result.Groups("hemi1").Value.Equals(result.Groups("hemi2").Value)) Then
                    Throw New FormatException("Invalid Latitude string Format :" + latitudeString)
                Else
                    latDouble = Convert.ToDouble(result.Groups("deg").Value, CultureInfo.InvariantCulture)

                    ' A "-" or "S" on either side makes the value negative. A "+", an "N" or no
                    ' marker leaves it positive.
                    If result.Groups("hemi1").Value.Equals("-") OrElse _
                        result.Groups("hemi1").Value.Equals("S") OrElse _
                        result.Groups("hemi2").Value.Equals("S") Then
                        latDouble = -latDouble
                    End If
                End If

            Else
                result = rDegreesMinutes.Match(latitudeString)
                If result.Success Then

                    If (Not String.IsNullOrEmpty(result.Groups("hemi1").Value) _
                        AndAlso Not String.IsNullOrEmpty(result.Groups("hemi2").Value)) OrElse _
                        (Not String.IsNullOrEmpty(result.Groups("hemi1").Value) AndAlso _
                        result.Groups("hemi1").Value.Equals(result.Groups("hemi2").Value)) Then
                        Throw New FormatException("Invalid Latitude string Format :" + latitudeString)
                    Else
                        latDouble = Convert.ToDouble(result.Groups("deg").Value, CultureInfo.InvariantCulture) + _
                                    Convert.ToDouble(result.Groups("min").Value, CultureInfo.InvariantCulture) / 60.0

                        If result.Groups("hemi1").Value.Equals("-") OrElse _
                            result.Groups("hemi1").Value.Equals("S") OrElse _
                            result.Groups("hemi2").Value.Equals("S") Then
                            latDouble = -latDouble
                        End If
                    End If

                Else
                    result = rDegreesMinutesSeconds.Match(latitudeString)
                    If result.Success Then

                        If (Not String.IsNullOrEmpty(result.Groups("hemi1").Value) _
                            AndAlso Not String.IsNullOrEmpty(result.Groups("hemi2").Value)) OrElse _
                            (Not String.IsNullOrEmpty(result.Groups("hemi1").Value) AndAlso _
                            result.Groups("hemi1").Value.Equals(result.Groups("hemi2").Value)) Then
                            Throw New FormatException("Invalid Latitude string Format :" + latitudeString)
                        Else
                            latDouble = Convert.ToDouble(result.Groups("deg").Value, CultureInfo.InvariantCulture) + _
                                        Convert.ToDouble(result.Groups("min").Value, CultureInfo.InvariantCulture) / 60.0 + _
                                        Convert.ToDouble(result.Groups("sec").Value, CultureInfo.InvariantCulture) / 3600.0

                            If result.Groups("hemi1").Value.Equals("-") OrElse _
                                result.Groups("hemi1").Value.Equals("S") OrElse _
                                result.Groups("hemi2").Value.Equals("S") Then
                                latDouble = -latDouble
                            End If
                        End If
                    Else
                        Throw New FormatException("Invalid Latitude string Format :" + latitudeString)
                    End If
                End If
            End If

            ' The range check runs after every shape is parsed. The parts are then recomputed from
            ' the decimal value, so the stored degrees, minutes and seconds never depend on how
            ' the input was split.
            If Math.Abs(latDouble) > 90 Then
                Throw New ArgumentException("Invalid Latitude Value")
            Else
                If latDouble < 0 Then
                    _hemi = LatitudeHemisphere.South
                Else
                    _hemi = LatitudeHemisphere.North
                End If

                _degrees = CInt(Math.Floor(Math.Abs(latDouble)))
                _minutes = CInt(Math.Floor((Math.Abs(latDouble) - _degrees) * 60))
                _seconds = ((Math.Abs(latDouble) - _degrees) * 60 - _minutes) * 60

                _decimalDegrees = latDouble
            End If

        End Sub

#End Region
#Region "Accessors and Formatting"
        ''' <summary> 
        ''' Retrieves latitude as decimal degrees.
        ''' </summary>
        ''' <returns>a Double as decimal degrees of the Latitude.</returns>
        Public Function GetDegrees() As Double
            Return _decimalDegrees
        End Function

        ''' <summary> 
        ''' Retrieves latitude's Hemisphere.
        ''' </summary>
        ''' <returns>the North or South latitude's Hemisphere.</returns>
        Public Function GetHemisphere() As LatitudeHemisphere
            Return _hemi
        End Function

        ''' <summary> 
        ''' Retrieves latitude's whole degrees value.
        ''' </summary>
        ''' <returns>an integer value.</returns>
        Public Function GetWholeDegrees() As Integer
            Return _degrees
        End Function

        ''' <summary> 
        ''' Retrieves latitude's whole minutes value.
        ''' </summary>
        ''' <returns>an integer value.</returns>
        Public Function GetMinutes() As Integer
            Return _minutes
        End Function

        ''' <summary> 
        ''' Retrieves latitude's seconds value.
        ''' </summary>
        ''' <returns>a Double value of the Seconds component</returns>
        Public Function GetSeconds() As Double
            Return _seconds
        End Function


        ''' <summary> 
        ''' Converts the geographical degrees/minutes/seconds representation of latitude
        ''' to it's nearest string equivalent
        ''' </summary>
        ''' <returns>String representation of latitude (eg. 45° 30' 00.00" N)</returns>
        Overrides Function ToString() As String
            Return FormatDmsWithPrecision(CultureInfo.CurrentCulture, 2)
        End Function

        ''' <summary> 
        ''' Converts the geographical degrees/minutes/seconds representation of latitude
        ''' to it's nearest string equivalent
        ''' </summary>
        ''' <param name="precision">nearest Seconds precision rounding (default is 2)</param> 
        ''' <returns>String representation of latitude (eg. 45° 30' 00.74" N)</returns>
        Public Function FormatDms(ByVal precision As Integer) As String
            Return FormatDmsWithPrecision(CultureInfo.CurrentCulture, precision)
        End Function

        ''' <summary>
        '''   Converts the geographical degrees/minutes/seconds representation of latitude
        ''' to it's nearest string equivalent
        ''' </summary>
        ''' <param name="provider">format provider (default is CultureInfo.CurrentCulture)</param>
        ''' <returns>String representation of latitude with two second decimals</returns>
        Public Function FormatDmsForProvider(ByVal provider As IFormatProvider) As String
            Return FormatDmsWithPrecision(provider, 2)
        End Function

        ''' <summary> 
        ''' Converts the geographical degrees/minutes/seconds representation of latitude
        ''' to it's nearest string equivalent
        ''' </summary>
        ''' <param name="provider">format provider  (default is CultureInfo.CurrentCulture)</param> 
        ''' <param name="precision">nearest Seconds precision rounding (default is 2)</param> 
        ''' <returns>String representation of latitude (eg. 45° 30' 00.9671" N)</returns>
        Public Function FormatDmsWithPrecision(ByVal provider As IFormatProvider, ByVal precision As Integer) As String
            ' Values are new vars, so user is unaware of rollovers.
            Dim outDegree As Double = _degrees
            Dim outMinutes As Double = _minutes
            ' Rounding is applied only to local copies and the stored seconds stay unrounded.
            ' Seconds that round up to 60 are carried into minutes, and 60 minutes into degrees.
            ' For example, 45° 59' 59.996" at precision 2 prints as 46° 00' 00.00". Math.Round
            ' throws ArgumentOutOfRangeException for a precision outside 0 to 15.
            Dim outSeconds As Double = Math.Round(_seconds, precision)

            If outSeconds = 60 Then
                outMinutes += 1
                outSeconds = 0
            End If
            If outMinutes = 60 Then
                outDegree += 1
                outMinutes = 0
            End If

            ' This builds the fractional part of the seconds pattern with one zero per decimal
            ' place. Precision 3 gives "00.000", so seconds always show two integer digits, for
            ' example 05.250.
            Dim decimalStr As StringBuilder = New StringBuilder()
            Dim i As Integer
            For i = 0 To precision - 1
                decimalStr.Append("0"c)
            Next

            Dim secondFormat As String = "00." + decimalStr.ToString()

            ' Degrees are padded to two digits. ChrW(176) is the degree sign. The hemisphere
            ' letter is the first character of the enum name, "N" or "S".
            Return [String].Concat(outDegree.ToString("00", provider), ChrW(176), " ", outMinutes.ToString("00", provider), "' ", _
                                  outSeconds.ToString(secondFormat, provider), """ ", _hemi.ToString().Substring(0, 1))
        End Function

        ''' <summary> 
        ''' Converts the decimal degrees representation of latitude to it's nearest
        ''' string equivalent with a (+-) sign.
        ''' </summary>
        ''' <returns>String representation of latitude with (+/- sign) (eg. +47.66°)</returns>
        Public Function FormatSignedDegrees() As String
            Return FormatSignedDegreesWithPrecision(CultureInfo.CurrentCulture, 2)
        End Function

        ''' <summary> 
        ''' Converts the decimal degrees representation of latitude to it's nearest
        ''' string equivalent with a (+-) sign.
        ''' </summary>
        ''' <param name="precision">digit behind seperator </param>
        ''' <returns>latitude in signed decimal degrees</returns>
        Public Function FormatSignedDegrees(ByVal precision As Integer) As String
            Return FormatSignedDegreesWithPrecision(CultureInfo.CurrentCulture, precision)
        End Function


        ''' <summary> 
        ''' Converts the decimal degrees representation of latitude to it's nearest
        ''' string equivalent with a (+-) sign.
        ''' </summary>
        ''' <param name="provider">format provider (default is CultureInfo.CurrentCulture)</param>
        ''' <returns>String representation of latitude with (+/- sign) (eg. +47.66°)</returns>
        Public Function FormatSignedDegreesForProvider(ByVal provider As IFormatProvider) As String
            Return FormatSignedDegreesWithPrecision(provider, 2)
        End Function

        ''' <summary> 
        ''' Converts the decimal degrees representation of latitude to it's nearest
        ''' string equivalent with a (+-) sign.
        ''' </summary>
        ''' <param name="provider">format provider</param>
        ''' <param name="precision">digit behind seperator</param>
        ''' <returns>String representation of latitude with (+/- sign) (eg. +47.663784°)</returns>
        Public Function FormatSignedDegreesWithPrecision(ByVal provider As IFormatProvider, ByVal precision As Integer) As String
            Dim decimalStr As StringBuilder = New StringBuilder()
            Dim i As Integer
            For i = 0 To precision - 1
                decimalStr.Append("0"c)
            Next

            ' In this two-section custom format, the first section covers positive values and zero
            ' and the second covers negative values. Zero therefore prints as "+00.00°", and
            ' 47.663784 at precision 2 prints as "+47.66°". A negative value that rounds to zero
            ' is printed with the first section, so -0.001 at precision 2 gives "+00.00°".
            Dim formatString As String = "+00." + decimalStr.ToString() + ";-00." + decimalStr.ToString()
            Return _decimalDegrees.ToString(formatString, provider) + ChrW(176)
        End Function

#End Region
#Region "Operators"

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim l As Latitude = TryCast(obj, Latitude)
            ' Equality, hashing and ordering use only the decimal value, compared exactly with no
            ' tolerance. The stored DMS parts play no part in equality.
            Return l IsNot Nothing AndAlso _decimalDegrees = l._decimalDegrees
        End Function


        Public Overrides Function GetHashCode() As Integer
            Return _decimalDegrees.GetHashCode()
        End Function


        Public Shared Operator =(ByVal l1 As Latitude, ByVal l2 As Latitude) As Boolean
            If l1 Is Nothing OrElse l2 Is Nothing Then
                Return l1 Is l2
            End If
            Return l1._decimalDegrees = l2._decimalDegrees
        End Operator


        Public Shared Operator <>(ByVal l1 As Latitude, ByVal l2 As Latitude) As Boolean
            If l1 Is Nothing OrElse l2 Is Nothing Then
                Return Not l1 Is l2
            End If
            Return Not l1._decimalDegrees = l2._decimalDegrees
        End Operator


        ''' <summary>
        ''' Throws ArgumentException for Nothing as well as for any object that is not a Latitude.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Dim o As Latitude = TryCast(obj, Latitude)
            If o IsNot Nothing Then
                Return _decimalDegrees.CompareTo(o._decimalDegrees)
            Else
                Throw New ArgumentException("object is not a Latitude")
            End If
        End Function

#End Region
#Region "IXmlSerializable"
        '    *********************************************************************************************************
        '    * implements IXmlSerialisable to write a decimal Latitude value (as a String with . as separator) 
        '    * and read a decimal Latitude value from an element with a string value.
        '    *********************************************************************************************************

        Public Sub WriteXml(ByVal writer As XmlWriter) Implements IXmlSerializable.WriteXml
            If writer IsNot Nothing Then
                ' The invariant culture always writes "." as the decimal separator, which matches
                ' the invariant parse in ReadXml.
                writer.WriteString(_decimalDegrees.ToString(CultureInfo.InvariantCulture))
            End If
        End Sub

        ' as per .net XmlSerializer specifications : 
        ' at the beginning, be aware that the 'reader.NodeType' is XmlNodeType.Element
        ' on finish (before returning to out of readXml method) we must have read the closing tag 
        ' no need to eat too many '<c>reader.Read();</c>' call, the XmlSerialisationHelper eats all insignificant whitespace after close tag
        ' WARNING Only the following Xml structure supported :
        '    <tag>value</tag>
        Public Sub ReadXml(ByVal reader As XmlReader) Implements IXmlSerializable.ReadXml
            If reader IsNot Nothing Then

                Dim value As Double = Convert.ToDouble(reader.ReadElementString(), CultureInfo.InvariantCulture)
                ' The same ±90 rule as the constructor applies. On failure the existing fields are
                ' left as they were.
                If Math.Abs(value) > 90 Then
                    Throw New ArgumentException("Invalid Latitude Value")
                Else
                    If value < 0 Then
                        _hemi = LatitudeHemisphere.South
                    Else
                        _hemi = LatitudeHemisphere.North
                    End If

                    _degrees = CInt(Math.Floor(Math.Abs(value)))
                    _minutes = CInt(Math.Floor((Math.Abs(value) - _degrees) * 60))
                    _seconds = ((Math.Abs(value) - _degrees) * 60 - _minutes) * 60

                    _decimalDegrees = value
                End If
            End If
        End Sub

        Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
            Return Nothing
        End Function

#End Region
    End Class

#End Region

#Region "Longitude Class"

    ''' <summary>
    ''' Each instance holds a signed decimal value together with unsigned parts and a hemisphere, on
    ''' the same rules as Latitude but within ±180.
    ''' </summary>
    Public NotInheritable Class Longitude
        Implements IComparable, IXmlSerializable
#Region "Enums"

        Public Enum LongitudeHemisphere
            East = 0
            West = 1
        End Enum

#End Region
#Region "Private Variables"


        Private _decimalDegrees As Double
        Private _hemi As LongitudeHemisphere
        Private _degrees As Integer
        Private _minutes As Integer
        Private _seconds As Double

#End Region

#Region "Constructors"

        ''' <summary>
        ''' The parameterless constructor yields 0° East, because East is enum value 0.
        ''' XmlSerializer uses it before ReadXml.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary> 
        ''' Creates a new instance of the longitude class with the given longitude value.
        ''' </summary> 
        ''' <param name="decimalDegrees">The longitude value to be assigned to this instance</param>
        ''' <exception cref="ArgumentException">when the given value is outside of ±180° range</exception>
        Public Sub New(ByVal decimalDegrees As Double)
            ' The check is inclusive, so exactly ±180 is accepted.
            If Math.Abs(decimalDegrees) > 180 Then
                Throw New ArgumentException("Invalid Longitude Value")
            End If
            ' Zero counts as East.
            If decimalDegrees < 0 Then
                _hemi = LongitudeHemisphere.West
            Else
                _hemi = LongitudeHemisphere.East
            End If
            _degrees = CInt(Math.Floor(Math.Abs(decimalDegrees)))
            _minutes = CInt(Math.Floor((Math.Abs(decimalDegrees) - _degrees) * 60))
            _seconds = ((Math.Abs(decimalDegrees) - _degrees) * 60 - _minutes) * 60

            _decimalDegrees = decimalDegrees

        End Sub

        ''' <summary> 
        ''' Creates a new instance of the longitude class with the given components.
        ''' </summary> 
        ''' <param name="degree">The whole degrees component of the longitude.</param> 
        ''' <param name="minutes">The whole minutes component of the longitude.</param> 
        ''' <param name="seconds">The seconds component of the longitude.</param> 
        ''' <param name="hemi">The hemisphere of the longitude.</param> 
        ''' <exception cref="ArgumentException">when the longitude values exceed the capacity</exception>
        Public Sub New(ByVal degree As Integer, ByVal minutes As Integer, ByVal seconds As Double, ByVal hemi As LongitudeHemisphere)
            ' 180° 0' 0" passes, but 180° 0' 1" fails on the combined value even though each part
            ' is within its own limit.
            Dim decDegrees As Double = degree + minutes / 60.0 + seconds / 3600.0
            If degree < 0 OrElse degree > 180 OrElse minutes < 0 OrElse minutes > 59 OrElse seconds < 0 OrElse seconds >= 60 _
                OrElse decDegrees > 180.0 Then
                Throw New ArgumentException("Invalid Longitude Value")
            End If
            _degrees = degree
            _minutes = minutes
            _seconds = seconds
            _hemi = hemi
            _decimalDegrees = decDegrees
            If hemi = LongitudeHemisphere.West Then
                _decimalDegrees = -_decimalDegrees
            End If
        End Sub

        ''' <summary> 
        ''' Creates a new instance of the longitude class with the given components.
        ''' </summary> 
        ''' <param name="degree">The whole degrees component of the longitude.</param> 
        ''' <param name="minutes">The whole minutes component of the longitude.</param> 
        ''' <param name="seconds">The seconds component of the longitude.</param> 
        ''' <param name="hemi">The hemisphere (e, w) of the longitude.</param> 
        ''' <exception cref="ArgumentException">when the longitude values exceed the capacity or the hemisphere is neither 'E' or 'W'</exception>
        Public Sub New(ByVal degree As Integer, ByVal minutes As Integer, ByVal seconds As Double, ByVal hemi As String)
            Dim decDegrees As Double = degree + minutes / 60.0 + seconds / 3600.0
            If degree < 0 OrElse degree > 180 OrElse minutes < 0 OrElse minutes > 59 OrElse seconds < 0 OrElse seconds >= 60 _
                OrElse decDegrees > 180.0 Then
                Throw New ArgumentException("Invalid Longitude Value")
            Else
                ' The comparison ignores case. Anything other than "W" or "E", including Nothing,
                ' throws after the range check.
                If String.Compare(hemi, "W", True, CultureInfo.InvariantCulture) = 0 Then
                    _degrees = degree
                    _minutes = minutes
                    _seconds = seconds
                    _hemi = LongitudeHemisphere.West
                    _decimalDegrees = -decDegrees
                ElseIf String.Compare(hemi, "E", True, CultureInfo.InvariantCulture) = 0 Then
                    _degrees = degree
                    _minutes = minutes
                    _seconds = seconds
                    _hemi = LongitudeHemisphere.East
                    _decimalDegrees = decDegrees
                Else
                    Throw New ArgumentException("Invalid Longitude Hemisphere Selection: " + ControlChars.Quote + hemi + ControlChars.Quote)
                End If
            End If
        End Sub

        ''' <summary> 
        ''' Create longitude from a string representation.
        ''' </summary>
        ''' <param name="longitudeString">The string to parse for a longitude value.</param> 
        ''' <exception cref="FormatException">when the given string is not a well formed Longitude</exception>
        ''' <exception cref="ArgumentNullException">when the given string is null</exception>
        ''' <exception cref="ArgumentException">when the value is outside of ±180° range</exception>
        Public Sub New(ByVal longitudeString As String)

            ' Degrees may have up to three digits, so "200" matches the pattern and is rejected by
            ' the ±180 range check with ArgumentException rather than FormatException. Apart from
            ' that, the shapes, separators and once-only hemisphere rule match Latitude, with E/W
            ' in place of N/S.
            Dim rDegreesOnly As Regex = New Regex("^(?<hemi1>[-+EW]?)\s*" + _
                                               "(?<deg>\d{1,3}(?:\.\d*)?)" + _
                                                "\s*°?\s*(?<hemi2>[EW]?)$")

            Dim rDegreesMinutes As Regex = New Regex("^(?<hemi1>[-+EW]?)\s*" + _
                                                    "(?<deg>\d{1,3})\s*[°: ]\s*" + _
                                                    "(?<min>[0-5]?\d(?:\.\d*)?)\s*'?\s*" + _
                                                    "(?<hemi2>[EW]?)$")

            Dim rDegreesMinutesSeconds As Regex = New Regex("^(?<hemi1>[-+EW]?)\s*" + _
                                                           "(?<deg>\d{1,3})\s*[°: ]\s*" + _
                                                           "(?<min>[0-5]?\d)\s*[': ]\s*" + _
                                                           "(?<sec>[0-5]?\d(?:\.\d*)?)\s*""?\s*" + _
                                                           "(?<hemi2>[EW]?)$")


            Dim result As Match
            Dim lonDouble As Double = 0

            result = rDegreesOnly.Match(longitudeString)
            If result.Success Then

                If (Not String.IsNullOrEmpty(result.Groups("hemi1").Value) _
                    AndAlso Not String.IsNullOrEmpty(result.Groups("hemi2").Value)) OrElse _
                    (Not String.IsNullOrEmpty(result.Groups("hemi1").Value) AndAlso _
                    result.Groups("hemi1").Value.Equals(result.Groups("hemi2").Value)) Then
                    Throw New FormatException("Invalid Longitude string Format :" + longitudeString)
                Else
                    lonDouble = Convert.ToDouble(result.Groups("deg").Value, CultureInfo.InvariantCulture)

                    ' A "-" or "W" on either side makes the value negative. A "+", an "E" or no
                    ' marker leaves it positive.
                    If result.Groups("hemi1").Value.Equals("-") OrElse _
                        result.Groups("hemi1").Value.Equals("W") OrElse _
                        result.Groups("hemi2").Value.Equals("W") Then
                        lonDouble = -lonDouble
                    End If
                End If

            Else
                result = rDegreesMinutes.Match(longitudeString)
                If result.Success Then

                    If (Not String.IsNullOrEmpty(result.Groups("hemi1").Value) _
                        AndAlso Not String.IsNullOrEmpty(result.Groups("hemi2").Value)) OrElse _
                        (Not String.IsNullOrEmpty(result.Groups("hemi1").Value) AndAlso _
                        result.Groups("hemi1").Value.Equals(result.Groups("hemi2").Value)) Then
                        Throw New FormatException("Invalid Longitude string Format :" + longitudeString)
                    Else
                        lonDouble = Convert.ToDouble(result.Groups("deg").Value, CultureInfo.InvariantCulture) + _
                                    Convert.ToDouble(result.Groups("min").Value, CultureInfo.InvariantCulture) / 60.0

                        If result.Groups("hemi1").Value.Equals("-") OrElse _
                            result.Groups("hemi1").Value.Equals("W") OrElse _
                            result.Groups("hemi2").Value.Equals("W") Then
                            lonDouble = -lonDouble
                        End If
                    End If

                Else
                    result = rDegreesMinutesSeconds.Match(longitudeString)
                    If result.Success Then

                        If (Not String.IsNullOrEmpty(result.Groups("hemi1").Value) _
                            AndAlso Not String.IsNullOrEmpty(result.Groups("hemi2").Value)) OrElse _
                            (Not String.IsNullOrEmpty(result.Groups("hemi1").Value) AndAlso _
                            result.Groups("hemi1").Value.Equals(result.Groups("hemi2").Value)) Then
                            Throw New FormatException("Invalid Longitude string Format :" + longitudeString)
                        Else
                            lonDouble = Convert.ToDouble(result.Groups("deg").Value, CultureInfo.InvariantCulture) + _
                                        Convert.ToDouble(result.Groups("min").Value, CultureInfo.InvariantCulture) / 60.0 + _
                                        Convert.ToDouble(result.Groups("sec").Value, CultureInfo.InvariantCulture) / 3600.0

                            If result.Groups("hemi1").Value.Equals("-") OrElse _
                                result.Groups("hemi1").Value.Equals("W") OrElse _
                                result.Groups("hemi2").Value.Equals("W") Then
                                lonDouble = -lonDouble
                            End If
                        End If
                    Else
                        Throw New FormatException("Invalid Longitude string Format :" + longitudeString)
                    End If
                End If
            End If

            If Math.Abs(lonDouble) > 180 Then
                Throw New ArgumentException("Invalid Longitude Value")
            End If
            If lonDouble < 0 Then
                _hemi = LongitudeHemisphere.West
            Else
                _hemi = LongitudeHemisphere.East
            End If
            _degrees = CInt(Math.Floor(Math.Abs(lonDouble)))
            _minutes = CInt(Math.Floor((Math.Abs(lonDouble) - _degrees) * 60))
            _seconds = ((Math.Abs(lonDouble) - _degrees) * 60 - _minutes) * 60

            _decimalDegrees = lonDouble

        End Sub

#End Region
#Region "Accessors and Formatting"
        ''' <summary> 
        ''' Retrieves longitude as decimal degrees.
        ''' </summary>
        ''' <returns>a Double as decimal degrees of the Longitude</returns>
        Public Function GetDegrees() As Double
            Return _decimalDegrees
        End Function

        ''' <summary> 
        ''' Retrieves longitude's Hemisphere.
        ''' </summary>
        ''' <returns>the West or East longitude's Hemisphere.</returns>
        Public Function GetHemisphere() As LongitudeHemisphere
            Return _hemi
        End Function

        ''' <summary> 
        ''' Retrieves longitude's whole degrees value.
        ''' </summary>
        ''' <returns>an integer value.</returns>
        Public Function GetWholeDegrees() As Integer
            Return _degrees
        End Function

        ''' <summary> 
        ''' Retrieves longitude's whole minutes value.
        ''' </summary>
        ''' <returns>an integer value.</returns>
        Public Function GetMinutes() As Integer
            Return _minutes
        End Function

        ''' <summary> 
        ''' Retrieves longitude's seconds value.
        ''' </summary>
        ''' <returns>a Double value of the Seconds component</returns>
        Public Function GetSeconds() As Double
            Return _seconds
        End Function


        ''' <summary> 
        ''' Converts the geographical degrees/minutes/seconds representation of longitude
        ''' to it's nearest string equivalent
        ''' </summary>
        ''' <returns>String representation of longitude (eg. 045° 30' 00.00" W)</returns>
        Overrides Function ToString() As String
            Return FormatDmsWithPrecision(CultureInfo.CurrentCulture, 2)
        End Function

        ''' <summary> 
        ''' Converts the geographical degrees/minutes/seconds representation of longitude
        ''' to it's nearest string equivalent
        ''' </summary>
        ''' <param name="precision">nearest Seconds precision rounding (default is 2)</param> 
        ''' <returns>String representation of longitude (eg. 045° 30' 00.7281" W)</returns>
        Public Function FormatDms(ByVal precision As Integer) As String
            Return FormatDmsWithPrecision(CultureInfo.CurrentCulture, precision)
        End Function

        ''' <summary> 
        ''' Converts the geographical degrees/minutes/seconds representation of longitude
        ''' to it's nearest string equivalent
        ''' </summary>
        ''' <param name="provider">format provider (default is CultureInfo.CurrentCulture)</param>
        ''' <returns>String representation of longitude with two second decimals</returns>
        Public Function FormatDmsForProvider(ByVal provider As IFormatProvider) As String
            Return FormatDmsWithPrecision(provider, 2)
        End Function

        ''' <summary> 
        ''' Converts the geographical degrees/minutes/seconds representation of longitude
        ''' to it's nearest string equivalent
        ''' </summary>
        ''' <param name="provider">format provider (default is CultureInfo.CurrentCulture)</param> 
        ''' <param name="precision">precision</param> 
        ''' <returns>String representation of longitude (eg. 045° 30' 00.84" W)</returns>
        Public Function FormatDmsWithPrecision(ByVal provider As IFormatProvider, ByVal precision As Integer) As String
            ' Values are new vars, so user is unaware of rollovers.
            Dim outDegree As Double = _degrees
            Dim outMinutes As Double = _minutes
            ' This applies the same carry rules as Latitude: seconds rounding to 60 become a
            ' minute, and 60 minutes become a degree.
            Dim outSeconds As Double = Math.Round(_seconds, precision)

            If outSeconds = 60 Then
                outMinutes += 1
                outSeconds = 0
            End If
            If outMinutes = 60 Then
                outDegree += 1
                outMinutes = 0
            End If


            Dim decimalStr As StringBuilder = New StringBuilder()
            Dim i As Integer
            For i = 0 To precision - 1
                decimalStr.Append("0"c)
            Next

            Dim secondFormat As String = "00." + decimalStr.ToString()

            ' Degrees are padded to three digits, so 5° prints as "005°". The hemisphere letter is
            ' the first character of "East" or "West".
            Return [String].Concat(outDegree.ToString("000", provider), ChrW(176), " ", outMinutes.ToString("00", provider), "' ", _
                                  outSeconds.ToString(secondFormat, provider), """ ", GetHemisphere().ToString().Substring(0, 1))
        End Function

        ''' <summary> 
        ''' Converts the decimal degrees representation of longitude to it's nearest
        ''' string equivalent with a (+-) sign.
        ''' </summary>
        ''' <returns>String representation of longitude with (+/- sign) (eg. -045.66°)</returns>
        Public Function FormatSignedDegrees() As String
            Return FormatSignedDegreesWithPrecision(CultureInfo.CurrentCulture, 2)
        End Function

        ''' <summary> 
        ''' Converts the decimal degrees representation of longitude to it's nearest
        ''' string equivalent with a (+-) sign.
        ''' </summary>
        ''' <param name="precision">digit behind seperator </param>
        ''' <returns>longitude in signed decimal degrees</returns>
        Public Function FormatSignedDegrees(ByVal precision As Integer) As String
            Return FormatSignedDegreesWithPrecision(CultureInfo.CurrentCulture, precision)
        End Function


        ''' <summary> 
        ''' Converts the decimal degrees representation of longitude to it's nearest
        ''' string equivalent with a (+-) sign.
        ''' </summary>
        ''' <param name="provider">format provider</param>
        ''' <returns>String representation of longitude with (+/- sign) (eg. -045.66°)</returns>
        Public Function FormatSignedDegreesForProvider(ByVal provider As IFormatProvider) As String
            Return FormatSignedDegreesWithPrecision(provider, 2)
        End Function

        ''' <summary> 
        ''' Converts the decimal degrees representation of longitude to it's nearest
        ''' string equivalent with a (+-) sign.
        ''' </summary>
        ''' <param name="provider">format provider</param>
        ''' <param name="precision">digit behind seperator</param>
        ''' <returns>String representation of longitude with (+/- sign) (eg. -045.663565°)</returns>
        Public Function FormatSignedDegreesWithPrecision(ByVal provider As IFormatProvider, ByVal precision As Integer) As String
            Dim decimalStr As StringBuilder = New StringBuilder()
            Dim i As Integer
            For i = 0 To precision - 1
                decimalStr.Append("0"c)
            Next
            ' The three-digit padding keeps longitudes aligned: -45.663565 at precision 2 gives
            ' "-045.66°" and 5 gives "+005.00°".
            Dim formatString As String = "+000." + decimalStr.ToString() + ";-000." + decimalStr.ToString()
            Return _decimalDegrees.ToString(formatString, provider) + ChrW(176)
        End Function


#End Region
#Region "Operators"

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim o As Longitude = TryCast(obj, Longitude)
            Return o IsNot Nothing AndAlso _decimalDegrees = o._decimalDegrees
        End Function


        Public Overrides Function GetHashCode() As Integer
            Return _decimalDegrees.GetHashCode()
        End Function


        Public Shared Operator =(ByVal u1 As Longitude, ByVal u2 As Longitude) As Boolean
            If u1 Is Nothing OrElse u2 Is Nothing Then
                Return u1 Is u2
            End If
            Return u1._decimalDegrees = u2._decimalDegrees
        End Operator


        Public Shared Operator <>(ByVal u1 As Longitude, ByVal u2 As Longitude) As Boolean
            If u1 Is Nothing OrElse u2 Is Nothing Then
                Return Not u1 Is u2
            End If
            Return Not u1._decimalDegrees = u2._decimalDegrees
        End Operator


        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Dim o As Longitude = TryCast(obj, Longitude)
            If o IsNot Nothing Then
                Return _decimalDegrees.CompareTo(o._decimalDegrees)
            Else
                Throw New ArgumentException("object is not a Longitude")
            End If
        End Function

#End Region
#Region "IXmlSerializable"
        '    *********************************************************************************************************
        '    * implements IXmlSerialisable to write a decimal Longitude value (as a String with . as separator) 
        '    * and read a decimal Longitude value from an element with a string value.
        '    *********************************************************************************************************

        Public Sub WriteXml(ByVal writer As XmlWriter) Implements IXmlSerializable.WriteXml
            If writer IsNot Nothing Then
                ' The invariant culture keeps "." as the separator regardless of the current
                ' culture.
                writer.WriteString(_decimalDegrees.ToString(CultureInfo.InvariantCulture))
            End If
        End Sub

        ' as per .net XmlSerializer specifications : 
        ' at the beginning, be aware that the 'reader.NodeType' is XmlNodeType.Element
        ' on finish (before returning to out of readXml method) we must have read the closing tag 
        ' no need to eat too many '<c>reader.Read();</c>' call, the XmlSerialisationHelper eats all insignificant whitespace after close tag
        ' WARNING Only the following Xml structure supported :
        '    <tag>value</tag>
        Public Sub ReadXml(ByVal reader As XmlReader) Implements IXmlSerializable.ReadXml
            If reader IsNot Nothing Then
                ' The text is parsed with the invariant culture, matching WriteXml. Non-numeric
                ' text throws FormatException, and values outside ±180 throw ArgumentException
                ' without changing the fields.
                Dim value As Double = Convert.ToDouble(reader.ReadElementString(), CultureInfo.InvariantCulture)
                If Math.Abs(value) > 180 Then
                    Throw New ArgumentException("Invalid Longitude Value")
                Else
                    If value < 0 Then
                        _hemi = LongitudeHemisphere.West
                    Else
                        _hemi = LongitudeHemisphere.East
                    End If

                    _degrees = CInt(Math.Floor(Math.Abs(value)))
                    _minutes = CInt(Math.Floor((Math.Abs(value) - _degrees) * 60))
                    _seconds = ((Math.Abs(value) - _degrees) * 60 - _minutes) * 60

                    _decimalDegrees = value
                End If
            End If
        End Sub

        Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
            Return Nothing
        End Function

#End Region
    End Class

#End Region

#Region "Coordinate Class"

    ''' <summary>
    ''' The class pairs a Latitude with a Longitude. Its formatting methods join the two component
    ''' strings with a single space.
    ''' </summary>
    Public NotInheritable Class Coordinate
#Region "Private Variables"
        Private _latitude As Latitude
        Private _longitude As Longitude
#End Region

#Region "Constructors"

        ''' <summary>
        ''' Both components stay Nothing until they are set. ToString, the formatting methods and
        ''' GetHashCode call members on them, so both must be set first.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary> 
        ''' Creates a new instance of the coordinate class with the given Latitude and Longitude.
        ''' </summary>
        ''' <param name="latitude">The latitude component of the coordinate.</param>
        ''' <param name="longitude">The longitude component of the coordinate.</param>
        Public Sub New(ByVal latitude As Latitude, ByVal longitude As Longitude)
            ' The references are stored as given. Changes made later through the caller's
            ' references are visible here.
            _latitude = latitude
            _longitude = longitude
        End Sub

        ''' <summary> 
        ''' Creates a new instance of the coordinate class with the given Latitude and Longitude.
        ''' </summary>
        ''' <param name="latitude">The latitude component of the coordinate.</param>
        ''' <param name="longitude">The longitude component of the coordinate.</param>
        ''' <exception cref="ArgumentException">when the given values exceed the capacities</exception>
        Public Sub New(ByVal latitude As Double, ByVal longitude As Double)
            ' Out-of-range values throw ArgumentException from the Latitude or Longitude
            ' constructor.
            _latitude = New Latitude(latitude)
            _longitude = New Longitude(longitude)
        End Sub

#End Region
#Region "Coordinate ToString"
        ''' <summary> 
        ''' Retrieves latitude of coordinate.
        ''' </summary>
        ''' <returns>the latitude component.</returns>
        Public Function GetLatitude() As Latitude
            Return _latitude
        End Function

        ''' <summary> 
        ''' Sets latitude of coordinate.
        ''' </summary>
        ''' <param name="newLatitude">The latitude value to set for this instance.</param> 
        Public Sub SetLatitude(ByVal newLatitude As Latitude)
            _latitude = newLatitude
        End Sub

        ''' <summary> 
        ''' Retrieves longitude of coordinate.
        ''' </summary>
        ''' <returns>the longitude component.</returns>
        Public Function GetLongitude() As Longitude
            Return _longitude
        End Function

        ''' <summary> 
        ''' Sets longitude of coordinate.
        ''' </summary>
        ''' <param name="newLongitude">The longitude value to set for this instance.</param> 
        Public Sub SetLongitude(ByVal newLongitude As Longitude)
            _longitude = newLongitude
        End Sub

        ''' <summary> 
        ''' Converts the coordinate into its degrees/minutes/seconds representation.
        ''' </summary>
        ''' <returns>string representation of latitude and longitude.</returns>
        Public Overrides Function ToString() As String
            Return _latitude.ToString() + " " + _longitude.ToString()
        End Function

        ''' <summary> 
        ''' Converts the coordinate to it's string representation.
        ''' </summary> 
        ''' <param name="precision">nearest Latitude/Longitude seconds precision rounding</param> 
        ''' <returns>String representation of this instance.</returns>        
        Public Function FormatCoordinate(ByVal precision As Integer) As String
            Return _latitude.FormatDms(precision) + " " + _longitude.FormatDms(precision)
        End Function

        ''' <summary> 
        ''' Converts the coordinate into its degrees/minutes/seconds representation.
        ''' </summary> 
        ''' <param name="provider">format provider</param> 
        ''' <returns>string representation of latitude and longitude.</returns>
        Public Function FormatCoordinateForProvider(ByVal provider As IFormatProvider) As String
            Return _latitude.FormatDmsForProvider(provider) + " " + _longitude.FormatDmsForProvider(provider)
        End Function

        ''' <summary>
        ''' Converts the coordinate into its degrees/minutes/seconds representation.
        ''' </summary>
        ''' <param name="provider">format provider</param>
        ''' <param name="precision">nearest Seconds precision rounding</param>
        ''' <returns>string representation of latitude and longitude.</returns>
        Public Function FormatCoordinateWithPrecision(ByVal provider As IFormatProvider, ByVal precision As Integer) As String
            Return _latitude.FormatDmsWithPrecision(provider, precision) + " " + _longitude.FormatDmsWithPrecision(provider, precision)
        End Function


#End Region
#Region "Coordinate Signed Degrees"

        ''' <summary> 
        ''' Returns this Coordinate in the form: [+/-]DD.DD [+/-]DDD.DD
        ''' </summary>
        ''' <returns>this Coordinate in the form: [+/-]DD.DD [+/-]DDD.DD</returns>
        Public Function FormatCoordinate() As String
            ' This overload gives signed decimal degrees, while FormatCoordinate(precision) gives
            ' degrees-minutes-seconds. The two overloads differ in form, not only in precision.
            Return FormatCoordinateWithPrecision2(CultureInfo.CurrentCulture, 2)
        End Function

        ''' <summary> 
        ''' Returns this Coordinate in the form: [+/-]DD.DDD [+/-]DDD.DDD
        ''' </summary>
        ''' <param name="precision">digit behind seperator</param> 
        ''' <returns>this Coordinate in the form: [+/-]DD.DDD [+/-]DDD.DDD</returns>
        Public Function FormatCoordinate2(ByVal precision As Integer) As String
            Return FormatCoordinateWithPrecision2(CultureInfo.CurrentCulture, precision)
        End Function

        ''' <summary> 
        ''' Returns this Coordinate in the form: [+/-]DD.DD [+/-]DDD.DD
        ''' </summary>
        ''' <param name="provider">format provider (default is CultureInfo.CurrentCulture)</param> 
        ''' <returns>this Coordinate in the form: [+/-]DD.DD [+/-]DDD.DD</returns>
        Public Function FormatCoordinateForProvider2(ByVal provider As IFormatProvider) As String
            Return FormatCoordinateWithPrecision2(provider, 2)
        End Function


        ''' <summary> 
        ''' Returns this Coordinate in the form: [+/-]DD.DDD [+/-]DDD.DDD
        ''' </summary>
        ''' <param name="provider">format provider (default is CultureInfo.CurrentCulture)</param> 
        ''' <param name="precision">digit behind seperator</param> 
        ''' <returns>this Coordinate in the form: [+/-]DD.DDD [+/-]DDD.DDD</returns>
        Public Function FormatCoordinateWithPrecision2(ByVal provider As IFormatProvider, ByVal precision As Integer) As String
            Return _latitude.FormatSignedDegreesWithPrecision(provider, precision) + " " + _longitude.FormatSignedDegreesWithPrecision(provider, precision)
        End Function


#End Region
#Region "Operators"

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim other As Coordinate = TryCast(obj, Coordinate)
            ' The Latitude and Longitude = operators are used, so a Nothing component equals only
            ' a Nothing component.
            Return other IsNot Nothing AndAlso (_latitude = other._latitude AndAlso _longitude = other._longitude)
        End Function

        ''' <summary>
        ''' This XORs the component hashes. Coordinates that are equal have equal components, and so
        ''' equal hashes.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return _latitude.GetHashCode() Xor _longitude.GetHashCode()
        End Function

        Public Shared Operator =(ByVal c1 As Coordinate, ByVal c2 As Coordinate) As Boolean
            If c1 Is Nothing OrElse c2 Is Nothing Then
                Return c1 Is c2
            End If
            Return c1._latitude = c2._latitude AndAlso c1._longitude = c2._longitude
        End Operator

        Public Shared Operator <>(ByVal c1 As Coordinate, ByVal c2 As Coordinate) As Boolean
            If c1 Is Nothing OrElse c2 Is Nothing Then
                Return Not c1 Is c2
            End If
            ' The coordinates are unequal when either component differs, which is the negation of
            ' the = operator.
            Return c1._latitude <> c2._latitude OrElse c1._longitude <> c2._longitude
        End Operator

#End Region

    End Class

#End Region

End Class
