' Solves the two geodesic problems on an ellipsoid with Vincenty's iterative formulas.
' SolveInverse finds the distance and azimuths between two coordinates, and SolveDirect finds the
' end point and final bearing from a start, a bearing and a distance. Both map latitudes to
' reduced latitudes using the spheroid's flattening and share the series coefficients A and B
' built from u². Angles enter and leave in degrees through AngleHelper, and distances use the unit
' of the spheroid's semi-axes.
Imports System.Runtime.InteropServices

Friend Module GeodesicSolver

	''' <summary>
	''' Returns the short-path distance, 0 for coincident points, or NaN when the iteration does not
	''' settle. The azimuths are in degrees from -180 to 180, and longPathDistance is the way round
	''' the other side.
	''' </summary>
	Public Function SolveInverse(ByVal point1 As Geo.Coordinate, ByVal point2 As Geo.Coordinate, ByVal spheroid As Ellipsoids.Ellipsoid, <Out()> ByRef forwardAzimuth As Double, <Out()> ByRef reverseAzimuth As Double, <Out()> ByRef longPathDistance As Double) As Double
		Dim lambdaStart As Double = AngleHelper.ToRadians(point2.GetLongitude().GetDegrees() - point1.GetLongitude().GetDegrees())
		' The reduced latitude atan((1−f)·tan φ) places each point on the auxiliary sphere.
		Dim u1 As Double = Math.Atan((1.0 - spheroid.GetFlattening()) * Math.Tan(AngleHelper.ToRadians(point1.GetLatitude().GetDegrees())))
		Dim u2 As Double = Math.Atan((1.0 - spheroid.GetFlattening()) * Math.Tan(AngleHelper.ToRadians(point2.GetLatitude().GetDegrees())))
		Dim sinU1 As Double = Math.Sin(u1)
		Dim cosU1 As Double = Math.Cos(u1)
		Dim sinU2 As Double = Math.Sin(u2)
		Dim cosU2 As Double = Math.Cos(u2)
		Dim lambda As Double = lambdaStart
		Dim lambdaPrevious As Double = 2 * Math.PI
		Dim iterationLimit As Double = 50
		Dim cosSqAlpha As Double = 0
		Dim sinAlpha As Double
		Dim sinSigma As Double = 0
		Dim cosSigma As Double = 0
		Dim sinLambda As Double = 0
		Dim cosLambda As Double = 0
		Dim cos2SigmaM As Double = 0
		Dim sigma As Double = 0
		forwardAzimuth = 0
		reverseAzimuth = 0
		longPathDistance = Double.NaN
		Dim c As Double

		Do While Math.Abs(lambda - lambdaPrevious) > 1.0E-12
			' The counter is decremented before the test, so at most 49 passes run; running out,
			' as can happen for nearly antipodal points, returns NaN.
			iterationLimit = iterationLimit - 1
			If iterationLimit <= 0 Then Exit Do

			sinLambda = Math.Sin(lambda)
			cosLambda = Math.Cos(lambda)
			sinSigma = Math.Sqrt(cosU2 * sinLambda * (cosU2 * sinLambda) + (cosU1 * sinU2 - sinU1 * cosU2 * cosLambda) * (cosU1 * sinU2 - sinU1 * cosU2 * cosLambda))
			' Zero sinσ means the points coincide: 0 is returned with both azimuths at 0 and
			' longPathDistance still NaN.
			If sinSigma = 0 Then
				Return 0
			End If
			cosSigma = sinU1 * sinU2 + cosU1 * cosU2 * cosLambda
			sigma = Math.Atan2(sinSigma, cosSigma)
			sinAlpha = cosU1 * cosU2 * sinLambda / sinSigma
			cosSqAlpha = 1 - sinAlpha * sinAlpha
			cos2SigmaM = cosSigma - 2 * sinU1 * sinU2 / cosSqAlpha
			' On an equatorial line cos²α is 0 and the division gives NaN, so the term is set to
			' 0.
			If Double.IsNaN(cos2SigmaM) Then
				cos2SigmaM = 0
			End If
			c = spheroid.GetFlattening() / 16 * cosSqAlpha * (4 + spheroid.GetFlattening() * (4 - 3 * cosSqAlpha))
			lambdaPrevious = lambda
			' λ is recomputed from the fixed longitude difference plus the ellipsoid correction;
			' the loop ends once two successive values differ by no more than 1e-12 radians.
			lambda = lambdaStart + (1 - c) * spheroid.GetFlattening() * sinAlpha * (sigma + c * sinSigma * (cos2SigmaM + c * cosSigma * (-1 + 2 * cos2SigmaM * cos2SigmaM)))
		Loop

		If iterationLimit = 0 Then
			Return Double.NaN
		End If

		' u² scales (a²−b²)/b² by cos²α, and A and B turn the auxiliary-sphere arc into ellipsoid
		' length.
		Dim uSquared As Double = cosSqAlpha * (Math.Pow(spheroid.GetSemiMajorAxis(), 2) - Math.Pow(spheroid.GetSemiMinorAxis(), 2)) / Math.Pow(spheroid.GetSemiMinorAxis(), 2)
		Dim coefficientA As Double = 1 + uSquared / 16384 * (4096 + uSquared * (-768 + uSquared * (320 - 175 * uSquared)))
		Dim coefficientB As Double = uSquared / 1024 * (256 + uSquared * (-128 + uSquared * (74 - 47 * uSquared)))
		Dim deltaSigma As Double = coefficientB * sinSigma * (cos2SigmaM + coefficientB / 4 * (cosSigma * (-1 + 2 * cos2SigmaM * cos2SigmaM) - coefficientB / 6 * cos2SigmaM * (-3 + 4 * sinSigma * sinSigma) * (-3 + 4 * cos2SigmaM * cos2SigmaM)))
		Dim distance As Double = spheroid.GetSemiMinorAxis() * coefficientA * (sigma - deltaSigma)
		' The long path is the rest of the full circle: 2π minus the corrected short arc, with the
		' same coefficient.
		longPathDistance = spheroid.GetSemiMinorAxis() * coefficientA * (2 * Math.PI + deltaSigma - sigma)
		forwardAzimuth = AngleHelper.ToDegrees(Math.Atan2(cosU2 * sinLambda, cosU1 * sinU2 - sinU1 * cosU2 * cosLambda))
		' reverseAzimuth is the direction of travel as the path arrives at point2, not the bearing
		' back toward point1.
		reverseAzimuth = AngleHelper.ToDegrees(Math.Atan2(cosU1 * sinLambda, -sinU1 * cosU2 + cosU1 * sinU2 * cosLambda))
		Return distance
	End Function

	''' <summary>
	''' Distance must be in the spheroid's length unit and bearing in degrees; finalBearing is the
	''' direction of travel at the end point. This loop has no iteration cap.
	''' </summary>
	Public Function SolveDirect(ByVal start As Geo.Coordinate, ByVal bearing As Double, ByVal distance As Double, ByVal spheroid As Ellipsoids.Ellipsoid, <Out()> ByRef finalBearing As Double) As Geo.Coordinate
		Dim arcDistance As Double = distance
		Dim alpha1 As Double = AngleHelper.ToRadians(bearing)
		Dim sinAlpha1 As Double = Math.Sin(alpha1)
		Dim cosAlpha1 As Double = Math.Cos(alpha1)
		Dim tanU1 As Double = (1.0 - spheroid.GetFlattening()) * Math.Tan(AngleHelper.ToRadians(start.GetLatitude().GetDegrees()))
		Dim cosU1 As Double = 1 / Math.Sqrt(1 + tanU1 * tanU1)
		Dim sinU1 As Double = tanU1 * cosU1
		' σ1 is the angular distance on the auxiliary sphere from the equator to the start point
		' along the geodesic.
		Dim sigma1 As Double = Math.Atan2(tanU1, cosAlpha1)
		Dim sinAlpha As Double = cosU1 * sinAlpha1
		Dim cosSqAlpha As Double = 1 - sinAlpha * sinAlpha
		Dim uSquared As Double = cosSqAlpha * (Math.Pow(spheroid.GetSemiMajorAxis(), 2) - Math.Pow(spheroid.GetSemiMinorAxis(), 2)) / Math.Pow(spheroid.GetSemiMinorAxis(), 2)
		Dim coefficientA As Double = 1 + uSquared / 16384 * (4096 + uSquared * (-768 + uSquared * (320 - 175 * uSquared)))
		Dim coefficientB As Double = uSquared / 1024 * (256 + uSquared * (-128 + uSquared * (74 - 47 * uSquared)))
		' The first guess ignores Δσ; each pass adds the Δσ computed from the previous σ until σ
		' changes by no more than 1e-12.
		Dim sigma As Double = arcDistance / (spheroid.GetSemiMinorAxis() * coefficientA)
		Dim sigmaPrevious As Double = 2 * Math.PI
		Dim cos2SigmaM As Double = 0
		Dim sinSigma As Double = 0
		Dim cosSigma As Double = 0
		Dim deltaSigma As Double

		Do While Math.Abs(sigma - sigmaPrevious) > 1.0E-12
			cos2SigmaM = Math.Cos(2 * sigma1 + sigma)
			sinSigma = Math.Sin(sigma)
			cosSigma = Math.Cos(sigma)
			deltaSigma = coefficientB * sinSigma * (cos2SigmaM + coefficientB / 4 * (cosSigma * (-1 + 2 * cos2SigmaM * cos2SigmaM) - coefficientB / 6 * cos2SigmaM * (-3 + 4 * sinSigma * sinSigma) * (-3 + 4 * cos2SigmaM * cos2SigmaM)))
			sigmaPrevious = sigma
			sigma = arcDistance / (spheroid.GetSemiMinorAxis() * coefficientA) + deltaSigma
		Loop

		Dim temp As Double = sinU1 * sinSigma - cosU1 * cosSigma * cosAlpha1
		Dim latitude2 As Double = Math.Atan2(sinU1 * cosSigma + cosU1 * sinSigma * cosAlpha1, (1 - spheroid.GetFlattening()) * Math.Sqrt(sinAlpha * sinAlpha + temp * temp))
		Dim lambda As Double = Math.Atan2(sinSigma * sinAlpha1, cosU1 * cosSigma - sinU1 * sinSigma * cosAlpha1)
		Dim c As Double = spheroid.GetFlattening() / 16 * cosSqAlpha * (4 + spheroid.GetFlattening() * (4 - 3 * cosSqAlpha))
		Dim longitudeDifference As Double = lambda - (1 - c) * spheroid.GetFlattening() * sinAlpha * (sigma + c * sinSigma * (cos2SigmaM + c * cosSigma * (-1 + 2 * cos2SigmaM * cos2SigmaM)))
		finalBearing = AngleHelper.ToDegrees(Math.Atan2(sinAlpha, -temp))
		' The longitude offset is added to the start longitude and wrapped by
		' NormalizeSignedDegrees.
		Return New Geo.Coordinate(AngleHelper.ToDegrees(latitude2), AngleHelper.NormalizeSignedDegrees(start.GetLongitude().GetDegrees() + AngleHelper.ToDegrees(longitudeDifference)))
	End Function

End Module
