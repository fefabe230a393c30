''' <summary>
''' All results assume a spherical earth of radius 6372797.6 m. Angles come in as degrees and are
''' converted to radians.
''' </summary>
Friend Module GeoCalculator

    Public Function DistanceAndComplement( _
            ByVal startLoc As Geo.Coordinate, ByVal TargetLoc As Geo.Coordinate, <System.Runtime.InteropServices.Out()> ByRef ComplementDistance As Double) As Double
        'Returns the distance in metres from the startLoc to the TargetLoc
        'ComplementDistance returns the distance in metres the other way round the great circle

        Const Radius As Double = 6372797.6
        Dim dLon As Double = AngleHelper.ToRadians(TargetLoc.GetLongitude().GetDegrees() - startLoc.GetLongitude().GetDegrees())
        Dim lat1 As Double = AngleHelper.ToRadians(startLoc.GetLatitude().GetDegrees())
        Dim lat2 As Double = AngleHelper.ToRadians(TargetLoc.GetLatitude().GetDegrees())

        ' sqrt(y) is sin c and x is cos c, so Atan2 gives the central angle c from 0 to π and
        ' stays accurate for very short and near-antipodal distances.
        Dim y As Double = (Math.Cos(lat2) * Math.Sin(dLon)) ^ 2 + (Math.Cos(lat1) * Math.Sin(lat2) - Math.Sin(lat1) * Math.Cos(lat2) * Math.Cos(dLon)) ^ 2
        Dim x As Double = Math.Sin(lat1) * Math.Sin(lat2) + Math.Cos(lat1) * Math.Cos(lat2) * Math.Cos(dLon)
        Dim c As Double = Math.Atan2(Math.Sqrt(y), x)

        ' 2π minus c is the long way round. For c = π/2 the distance is about 10,010,367 m and the
        ' complement about 30,031,101 m.
        ComplementDistance = Radius * (6.283185307179586 - c)
        Return Radius * c

    End Function

    Public Function SphericalLawDistance( _
            ByVal startLoc As Geo.Coordinate, ByVal TargetLoc As Geo.Coordinate, <System.Runtime.InteropServices.Out()> ByRef ComplementDistance As Double) As Double
        'Returns the distance in metres from the startLoc to the TargetLoc
        'ComplementDistance returns the distance in metres the other way round the great circle

        Const Radius As Double = 6372797.6
        Dim dLon As Double = AngleHelper.ToRadians(TargetLoc.GetLongitude().GetDegrees() - startLoc.GetLongitude().GetDegrees())
        Dim lat1 As Double = AngleHelper.ToRadians(startLoc.GetLatitude().GetDegrees())
        Dim lat2 As Double = AngleHelper.ToRadians(TargetLoc.GetLatitude().GetDegrees())

        'Spherical Law of Cosines Method
        Dim dist As Double = System.Math.Acos(System.Math.Max(-1.0, System.Math.Min(1.0, System.Math.Sin(lat1) * System.Math.Sin(lat2) + System.Math.Cos(lat1) * System.Math.Cos(lat2) * System.Math.Cos(dLon))))
        ' Acos yields 0 to π, so dist is the short way round in radians and 2π minus it the long
        ' way.
        ComplementDistance = Radius * (6.283185307179586 - dist)

        Return Radius * dist

    End Function

    Public Function InitialBearing(ByVal startLoc As Geo.Coordinate, ByVal destLoc As Geo.Coordinate) As Double
        'Returns the initial bearing between the two points (in degrees, 0 to 360)

        Dim dLon As Double = AngleHelper.ToRadians(destLoc.GetLongitude().GetDegrees() - startLoc.GetLongitude().GetDegrees())         'Difference in longitude
        Dim lat1 As Double = AngleHelper.ToRadians(startLoc.GetLatitude().GetDegrees())                              'Current lat point converted to radians
        Dim lat2 As Double = AngleHelper.ToRadians(destLoc.GetLatitude().GetDegrees())                               'Destination lat point converted to radians

        Dim y As Double = Math.Sin(dLon) * Math.Cos(lat2)
        Dim x As Double = Math.Cos(lat1) * Math.Sin(lat2) - Math.Sin(lat1) * Math.Cos(lat2) * Math.Cos(dLon)

        ' Atan2 returns -180 to 180 degrees, so due west comes out as -90 before normalization.
        Return AngleHelper.NormalizeDegrees(AngleHelper.ToDegrees(System.Math.Atan2(y, x)))

    End Function

    ''' <summary>
    ''' The arrival bearing is the reverse of the initial bearing from the target back to the start,
    ''' e.g. 45 from the target gives 225 here.
    ''' </summary>
    Public Function FinalBearing(ByVal startLoc As Geo.Coordinate, ByVal TargetLoc As Geo.Coordinate) As Double
        'Returns the bearing on arrival at the TargetLoc

        Return AngleHelper.NormalizeDegrees(InitialBearing(TargetLoc, startLoc) + 180)
    End Function

    Public Function IntermediatePoint(ByVal startLoc As Geo.Coordinate, ByVal TargetLoc As Geo.Coordinate) As Geo.Coordinate
        'Returns the point half way along the great circle between the two points

        Dim dLon As Double = AngleHelper.ToRadians(TargetLoc.GetLongitude().GetDegrees() - startLoc.GetLongitude().GetDegrees())
        Dim lat1 As Double = AngleHelper.ToRadians(startLoc.GetLatitude().GetDegrees())
        Dim lon1 As Double = AngleHelper.ToRadians(startLoc.GetLongitude().GetDegrees())
        Dim lat2 As Double = AngleHelper.ToRadians(TargetLoc.GetLatitude().GetDegrees())

        Dim bx As Double = Math.Cos(lat2) * Math.Cos(dLon)
        Dim by As Double = Math.Cos(lat2) * Math.Sin(dLon)

        Dim lat3 As Double = Math.Atan2(Math.Sin(lat1) + Math.Sin(lat2), Math.Sqrt((Math.Cos(lat1) + bx) * (Math.Cos(lat1) + bx) + by * by))
        ' lon3 is lon1 plus an offset within ±180 degrees and is not wrapped.
        Dim lon3 As Double = lon1 + Math.Atan2(by, Math.Cos(lat1) + bx)

        Return New Geo.Coordinate(AngleHelper.ToDegrees(lat3), AngleHelper.ToDegrees(lon3))

    End Function

    Public Function DestinationPoint(ByVal startLoc As Geo.Coordinate, ByVal InitialBearing As Double, ByVal DistanceInMetres As Double) As Geo.Coordinate
        'Returns the destination point from the starting point, given the initial bearing and distance
        'Bearing is in degrees, distance is in metres

        'Radius of earth is in metres
        Const Radius As Double = 6372797.6         'Radius of mean earth (in metres)

        Dim lat1 As Double = AngleHelper.ToRadians(startLoc.GetLatitude().GetDegrees())
        Dim lon1 As Double = AngleHelper.ToRadians(startLoc.GetLongitude().GetDegrees())

        InitialBearing = AngleHelper.ToRadians(AngleHelper.NormalizeDegrees(InitialBearing))

        ' DistanceInMetres / Radius is the angular distance in radians: 1,000,000 m gives about
        ' 0.157 rad, roughly 9 degrees.
        Dim lat As Double = System.Math.Asin(System.Math.Sin(lat1) * System.Math.Cos(DistanceInMetres / (Radius)) + System.Math.Cos(lat1) * System.Math.Sin(DistanceInMetres / (Radius)) * System.Math.Cos(InitialBearing))
        Dim lon As Double = lon1 + System.Math.Atan2((System.Math.Sin(InitialBearing) * System.Math.Sin(DistanceInMetres / (Radius)) * System.Math.Cos(lat1)), (System.Math.Cos(DistanceInMetres / Radius) - (System.Math.Sin(lat1) * System.Math.Sin(lat))))

        lon = AngleHelper.NormalizeSignedRadians(lon)

        ' A NaN distance makes lat NaN, and callers then get Nothing and must check for it.
        If Double.IsNaN(lat) OrElse Double.IsNaN(lon) Then
            'There is some bad math being performed somewhere
            Return Nothing
        Else
            'No problems with the math
            Return New Geo.Coordinate(New Geo.Latitude(AngleHelper.ToDegrees(lat)), New Geo.Longitude(AngleHelper.ToDegrees(lon)))
        End If

    End Function

End Module
