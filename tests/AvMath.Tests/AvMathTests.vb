Imports AvMath

Public Class AvMathTests

    ' Boston Logan and New York JFK: about 162 NM apart, initial true course 231.2 degrees (49.4 back).
    Private Const BosLat As Single = 42.3643F, BosLon As Single = -71.0052F
    ''' <summary>
    ''' Degrees, with west longitudes negative.
    ''' </summary>
    Private Const JfkLat As Single = 40.6398F, JfkLon As Single = -73.7789F

    <Fact>
    Public Sub DistanceAndBearing_BetweenTwoAirports()
        ' Each check allows about one unit either side of the value in the comment above.
        Assert.InRange(LLFuncs.Calculate_Distance(BosLat, BosLon, JfkLat, JfkLon), 161.5F, 163.5F)
        Assert.InRange(LLFuncs.Calculate_Bearing(BosLat, BosLon, JfkLat, JfkLon), 230.7F, 231.7F)
        Assert.InRange(LLFuncs.Calculate_Bearing(JfkLat, JfkLon, BosLat, BosLon), 48.9F, 49.9F)
    End Sub

    <Fact>
    Public Sub RNAVPoint_LiesAtTheGivenDistanceAndBearing()
        ' One bearing per quadrant, so each sign combination of the latitude and longitude offsets
        ' is exercised.
        For Each brg In {45, 135, 235, 315}
            Dim p = LLFuncs.Calculate_RNAVCoords(BosLat, BosLon, 100, brg)
            Assert.InRange(LLFuncs.Calculate_Distance(BosLat, BosLon, p.latitude, p.longitude), 99.5F, 100.5F)
            Assert.InRange(LLFuncs.Calculate_Bearing(BosLat, BosLon, p.latitude, p.longitude), brg - 1.0F, brg + 1.0F)
        Next
    End Sub

    <Fact>
    Public Sub Bearing_AlongOneMeridian_IsNorthOrSouth()
        ' The lower bound is 0, so a northward result given as 359.9 instead of 0 would fail.
        Assert.InRange(LLFuncs.Calculate_Bearing(40.0F, -73.0F, 41.0F, -73.0F), 0.0F, 0.5F)
        Assert.InRange(LLFuncs.Calculate_Bearing(41.0F, -73.0F, 40.0F, -73.0F), 179.5F, 180.5F)
    End Sub

    <Fact>
    Public Sub WindComponents_RoundTripToDirectionAndSpeed()
        ' Direction 270 at speed 10 must come back from its two components as the string "270/10".
        Dim u = DirectionFuncs.DirectionSpeed_to_UVector(270, 10)
        Dim v = DirectionFuncs.DirectionSpeed_to_VVector(270, 10)
        Assert.Equal("270/10", DirectionFuncs.UV_to_DirSpeedString(u, v))
        Assert.Equal("45/20", DirectionFuncs.UV_to_DirSpeedString(DirectionFuncs.DirectionSpeed_to_UVector(45, 20), DirectionFuncs.DirectionSpeed_to_VVector(45, 20)))
    End Sub

    <Fact>
    Public Sub WindTriangle_GroundSpeedAndHeading()
        ' The two zero angles put the wind in line with the track, so the speeds subtract: 100 −
        ' 20 = 80, checked to two decimal places.
        Assert.Equal(80.0F, LLFuncs.Calculate_GroundSpeed(0, 100, 0, 20), 2)
        ' A 20-knot wind square to a 90° course at 100 knots needs a correction of asin(20/100) ≈
        ' 11.5°, giving a heading near 78.5.
        Assert.InRange(LLFuncs.Calculate_HTF(90, 100, 0, 20), 78.0F, 79.0F)
    End Sub

End Class
