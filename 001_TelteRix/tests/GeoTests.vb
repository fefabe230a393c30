Imports TelteRix

Public Class GeoTests

    <Fact>
    Public Sub DistanceAndBearingBetweenLocators()
        ' Both locators are turned into coordinates before any distance or bearing is computed.
        Dim start As TelteRix.Geo.Coordinate = New TelteRix.Geo.MaidenheadLocator("JN18du").ToCoordinate()
        Dim target As TelteRix.Geo.Coordinate = New TelteRix.Geo.MaidenheadLocator("FN31pr").ToCoordinate()
        Dim longPath As Double
        ' The short path comes back as the result and the long path through the ByRef argument,
        ' both in metres. Here 5681 km plus 34361 km is 40042 km, about one full great circle.
        Assert.Equal(5681, CInt(GeoCalculator.DistanceAndComplement(start, target, longPath) / 1000))
        Assert.Equal(34361, CInt(longPath / 1000))
        ' The initial bearing is given in degrees from 0 to 360.
        Assert.Equal(292, CInt(GeoCalculator.InitialBearing(start, target)))
    End Sub

    <Fact>
    Public Sub EllipsoidSolverAgreesWithSphere()
        Dim start As TelteRix.Geo.Coordinate = New TelteRix.Geo.MaidenheadLocator("JN18du").ToCoordinate()
        Dim target As TelteRix.Geo.Coordinate = New TelteRix.Geo.MaidenheadLocator("FN31pr").ToCoordinate()
        Dim forward, reverse, longPath As Double
        ' The ellipsoid is taken from Ellipsoids._ellipsoidTable by its key; the result must lie
        ' within a few tens of kilometres of the 5681 km from the sphere.
        Dim metres As Double = GeodesicSolver.SolveInverse(start, target, CType(Ellipsoids._ellipsoidTable("wgs84"), Ellipsoids.Ellipsoid), forward, reverse, longPath)
        Assert.InRange(metres / 1000, 5670, 5700)
        ' The forward azimuth -68 is the bearing 292 minus 360, so this solver gives azimuths from
        ' -180 to 180.
        Assert.Equal(-68, CInt(forward))
    End Sub

    <Fact>
    Public Sub InvalidLocatorIsRejected()
        ' In the Maidenhead system the first two letters run only from A to R, so Z cannot be a
        ' valid field.
        Assert.ThrowsAny(Of Exception)(Function() New TelteRix.Geo.MaidenheadLocator("ZZ99"))
    End Sub

    <Fact>
    Public Sub CwDecoderPicksCallsignOutOfText()
        Dim found As New List(Of String)
        Dim decoder As New CwCallsignDecoder()
        decoder.AddCallsignHandler(AddressOf found.Add)
        ' The decoder gets characters one at a time and reports only the callsign; the locator
        ' JO22NB is not reported.
        For Each c As Char In "cq cq de PA3XYZ JO22NB k "
            decoder.ProcessCharacter(c)
        Next
        Assert.Equal({"PA3XYZ"}, found)
    End Sub

    <Fact>
    Public Sub CwDecoderPausedNeedsCallsignTwiceAfterDe()
        Dim found As New List(Of String)
        Dim decoder As New CwCallsignDecoder()
        decoder.AddCallsignHandler(AddressOf found.Add)
        ' While paused, a call heard once after "de" (pa3xyz) is ignored; one repeated after "de"
        ' (w1aw w1aw) is reported, in upper case.
        decoder.SetPaused(True)
        For Each c As Char In "cq de pa3xyz k de w1aw w1aw k "
            decoder.ProcessCharacter(c)
        Next
        Assert.Equal({"W1AW"}, found)
    End Sub

    <Fact>
    Public Sub BaudotEncodesLettersAndFigures()
        Dim codec As New BaudotCodec()
        ' Letters carry 256 and figures 512 on top of the five-bit code: e gives 256+1 and 3 gives
        ' 512+1. Case does not matter.
        Assert.Equal({257, 259, 513, 540}, {codec.EncodeChar("e"), codec.EncodeChar("A"), codec.EncodeChar("3"), codec.EncodeChar(".")})
        ' A character the code has no entry for encodes as 0.
        Assert.Equal(0, codec.EncodeChar("%"))
    End Sub

    <Fact>
    Public Sub BaudotDecodeFollowsShiftAndSpaceUnshifts()
        Dim codec As New BaudotCodec()
        ' shift holds the current letters/figures state and is updated by DecodeChar as it goes.
        Dim shift As Integer = 256
        Dim text As String = ""
        ' Trace: 1 gives E, 27 switches to figures and gives ChrW(0), 1 now gives 3, 4 is a space
        ' that switches back to letters, and 1 gives E again.
        For Each code As Integer In {1, 27, 1, 4, 1}
            text &= codec.DecodeChar(shift, code)
        Next
        Assert.Equal("E" & ChrW(0) & "3 E", text)
    End Sub

End Class
