Public Class DirectionFuncs

	' Compute difference of two angles, accounting for all special cases
	Public Shared Function HeadingDiff(ByVal head1 As Integer, ByVal head2 As Integer)
		Dim AngleA, AngleB, AngleDiff As Integer
		AngleDiff = 0
		AngleA = head1 - 180
		AngleB = head2 - 180
		AngleDiff = Math.Abs(AngleA - AngleB)
		If AngleDiff > 180 Then AngleDiff = 360 - AngleDiff
		Return AngleDiff
	End Function


	' Convert Direction and Speed to U and V Components
    Public Shared Function DirectionSpeed_to_UVector(ByVal dir As Integer, ByVal speed As Integer) As Double
        ' 0.5148 converts knots to m/s. The negation makes a wind from 270 at 10 knots give U =
        ' +5.148.
        Return (-(speed * 0.5148 * Math.Sin(dir * Math.PI / 180.0)))
    End Function

    Public Shared Function DirectionSpeed_to_VVector(ByVal dir As Integer, ByVal speed As Integer) As Double
        Return (-(speed * 0.5148 * Math.Cos(dir * Math.PI / 180.0)))
    End Function


    ' Convert U and V Components of Motion back to Direction and Speed String 
    Public Shared Function UV_to_DirSpeedString(ByVal diru As Double, ByVal dirv As Double) As String

        Dim diruL As Double = diru
        Dim dirvL As Double = dirv
        Return (UV_to_DirSpeedString2(diru, dirv))

    End Function

    Public Shared Function UV_to_DirSpeedString2(ByVal diru As Double, ByVal dirv As Double) As String
        Dim sDirSpeed As String = Nothing

        Try
            ' Negation gives back the direction the wind comes from, and negative angles are
            ' wrapped into 0 to 360.
            Dim d As Double = Math.Atan2(-diru, -dirv) * 180 / Math.PI
            If (d < 0) Then d += 360

            Dim s As Double = Math.Sqrt(diru * diru + dirv * dirv) / 0.514444
            sDirSpeed = d.ToString("0") & "/" & s.ToString("0")

        Catch ex As Exception
            sDirSpeed = Nothing
        End Try
        Return sDirSpeed

    End Function

End Class
