Imports WorldData

Partial Public Class ASA_Decoding

    ''' <summary>
    ''' Writes one METAR group, already classified by Identify_Element, into the weather record:
    ''' station, time, surface wind (KT, MPS or KMH; gusts; VRB), wind variability, CAVOK,
    ''' visibility (statute miles with fractions, or metres; 9999 and CAVOK are "10 or more", 10.1),
    ''' sky condition (FEW/SCT/BKN/OVC/VV in oktas 2/4/6/8, base in hundreds of feet, CB and TCU),
    ''' present weather (intensity and type of precipitation, thunderstorms, the group kept in
    ''' METAR_Conditions), temperature/dewpoint (M for minus) and altimeter (A inches or Q hPa,
    ''' stored as hPa). Groups that carry nothing the record holds (report type, COR, NIL, RVR) are
    ''' passed over.
    ''' </summary>
    Public Shared Function Decode_Element(ByVal Element As String, ByVal kind As ElementType, ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        ' Layers(0) holds the surface values (wind, temperature, dewpoint), so it must exist
        ' before any of those cases write to it.
        If inwx.Layers Is Nothing Then ReDim inwx.Layers(0)
        Select Case kind
            Case ElementType.StationID
                ' Only the first station group is kept; later ones are ignored.
                If inwx.ICAOID Is Nothing Then inwx.ICAOID = Element

            Case ElementType.AUTO
                inwx.SourceStrings.METAR_IsAuto = True

            Case ElementType.ValidTime
                ' For "281650Z", t becomes "281650", dd = 28, then t = "1650", hh = 16, mm = 50; a
                ' four-digit "1650Z" keeps today's day.
                Dim t As String = Element.TrimEnd("Z"c, "z"c)
                Dim now As Date = Date.UtcNow
                Dim dd As Integer = now.Day, hh As Integer, mm As Integer
                If t.Length >= 6 Then
                    dd = CInt(t.Substring(0, 2)) : t = t.Substring(2)
                End If
                hh = CInt(t.Substring(0, 2)) : mm = CInt(t.Substring(2, 2))
                Dim valid As New Date(now.Year, now.Month, 1, 0, 0, 0, DateTimeKind.Utc)
                ' A day later than today means last month: with today on the 2nd and dd = 28,
                ' valid moves to the 1st of the previous month, and AddDays(27) gives the 28th.
                If dd > now.Day Then valid = valid.AddMonths(-1)
                ' A day past the month's length, such as 31 in a 30-day month, leaves
                ' ZuluValidTime unchanged.
                If dd <= Date.DaysInMonth(valid.Year, valid.Month) Then inwx.ZuluValidTime = valid.AddDays(dd - 1).AddHours(hh).AddMinutes(mm)

            Case ElementType.SurfaceWinds
                Dim unitFactor As Single = 1.0F
                Dim body As String = Element
                If body.EndsWith("KT") Then
                    body = body.Substring(0, body.Length - 2)
                ElseIf body.EndsWith("MPS") Then
                    ' 1.943844 knots per m/s; KMH divides by 1.852 km per nautical mile, and a
                    ' group with no known suffix keeps a factor of 1.
                    body = body.Substring(0, body.Length - 3) : unitFactor = 1.943844F
                ElseIf body.EndsWith("KMH") Then
                    body = body.Substring(0, body.Length - 3) : unitFactor = 1 / 1.852F
                End If
                Dim gust As Integer = 0
                ' "27015G25KT" gives gust 25, and body is cut back to "27015" so the speed parse
                ' below stops before the G.
                If body.Contains("G") Then
                    gust = CInt(Val(body.Substring(body.IndexOf("G"c) + 1)) * unitFactor)
                    body = body.Substring(0, body.IndexOf("G"c))
                End If
                With inwx.Layers(0)
                    ' VRB winds get direction 0 and the full 0 to 359 range.
                    If body.StartsWith("VRB") Then
                        .DirectionT = 0
                        .IsVariable = True
                        .VariableTLow = 0
                        .VariableTHigh = 359
                    Else
                        .DirectionT = CInt(Val(body.Substring(0, 3)))
                    End If
                    ' The speed is read from character 3 on: "27008MPS" gives 8 × 1.943844 =
                    ' 15.55, which CInt rounds to 16.
                    .SpeedKT = CInt(Val(body.Substring(3)) * unitFactor)
                    .GustingToKT = gust
                End With
                inwx.SourceStrings.METAR_Includes_SurfaceWinds = True

            Case ElementType.SurfaceWindsVariability
                With inwx.Layers(0)
                    .IsVariable = True
                    ' For "180V240", character 3 is the V, so low = 180 and high = 240.
                    .VariableTLow = CInt(Val(Element.Substring(0, 3)))
                    .VariableTHigh = CInt(Val(Element.Substring(4, 3)))
                End With

            Case ElementType.CAVOK
                inwx.SourceStrings.METAR_IsCAVOK = True
                inwx.SourceStrings.METAR_Includes_Visibility = True
                ' 10.1 is the "10 or more" value; any cloud layers decoded earlier are dropped.
                inwx.VisibilitySM = 10.1F
                inwx.Clouds = Nothing

            Case ElementType.Visibility
                inwx.VisibilitySM = DecodeVisibility(Element)
                inwx.SourceStrings.METAR_Includes_Visibility = True

            Case ElementType.SkyConditions, ElementType.PartialObscuration
                DecodeSky(Element, inwx)

            Case ElementType.PresentConditions
                ' Each condition group is appended, growing the array by one.
                If inwx.SourceStrings.METAR_Conditions Is Nothing Then ReDim inwx.SourceStrings.METAR_Conditions(0) Else ReDim Preserve inwx.SourceStrings.METAR_Conditions(UBound(inwx.SourceStrings.METAR_Conditions) + 1)
                inwx.SourceStrings.METAR_Conditions(UBound(inwx.SourceStrings.METAR_Conditions)) = Element
                ' Recent (RE) or vicinity (VC) groups are stored but do not change the
                ' precipitation fields.
                If Element.StartsWith("RE") Or Element.StartsWith("VC") Then Exit Select ' recent or nearby only
                ' With no prefix the rate is MODERATE (4); "-" gives LIGHT (2) and "+" gives HEAVY
                ' (5).
                Dim rate As Byte = Weather.RainRateConst.MODERATE
                If Element.StartsWith("-") Then rate = Weather.RainRateConst.LIGHT
                If Element.StartsWith("+") Then rate = Weather.RainRateConst.HEAVY
                If Element.Contains("TS") Then inwx.ThunderStorms = True
                ' Frozen types always set SNOW, but rain sets RAIN only when no type is set yet,
                ' so "-RA" followed by "SN" ends as snow. Math.Max keeps the strongest rate seen
                ' across groups.
                If Element.Contains("SN") Or Element.Contains("SG") Or Element.Contains("PL") Or Element.Contains("IC") Or Element.Contains("GR") Or Element.Contains("GS") Then
                    inwx.PrecipType = Weather.PrecipTypeConst.SNOW
                    inwx.PrecipRate = Math.Max(inwx.PrecipRate, rate)
                ElseIf Element.Contains("RA") Or Element.Contains("DZ") Or Element.Contains("UP") Then
                    If inwx.PrecipType = 0 Then inwx.PrecipType = Weather.PrecipTypeConst.RAIN
                    inwx.PrecipRate = Math.Max(inwx.PrecipRate, rate)
                End If

            Case ElementType.Temperature
                Dim parts() As String = Element.Split("/"c)
                ' "M05/M10" gives -5 and -10; an empty or non-numeric half, as in "12/", skips
                ' only that value and its flag.
                If parts(0).Length > 0 AndAlso IsNumeric(parts(0).Replace("M", "")) Then
                    inwx.Layers(0).Temperature = TempValue(parts(0))
                    inwx.SourceStrings.METAR_Includes_Temperature = True
                End If
                If parts.Length > 1 AndAlso parts(1).Length > 0 AndAlso IsNumeric(parts(1).Replace("M", "")) Then
                    inwx.Layers(0).Dewpoint = TempValue(parts(1))
                    inwx.SourceStrings.METAR_Includes_Dewpoint = True
                End If

            Case ElementType.Altimeter
                ' "Q1013" stores 1013 hPa directly; "A2992" is 2992 / 100 = 29.92 inches,
                ' converted to millibars.
                Dim v As Single = CSng(Val(Element.Substring(1)))
                If Element.StartsWith("Q") Then
                    inwx.AltimeterQNH = v
                    inwx.AltimeterReportingAsQNH = True
                Else
                    inwx.AltimeterQNH = CSng(AvMath.Conversion.InchesToMillibars(v / 100))
                    inwx.AltimeterReportingAsQNH = False
                End If
                inwx.SourceStrings.METAR_Includes_Altimeter = True
        End Select
        Return inwx
    End Function

    Private Shared Function TempValue(ByVal s As String) As Single
        If s.StartsWith("M") Then Return -CSng(Val(s.Substring(1)))
        Return CSng(Val(s))
    End Function

    ''' <summary>"10SM", "1/2SM", "1 1/2SM", "M1/4SM", "P6SM", "10km", or metres ("0800", "9999").</summary>
    Private Shared Function DecodeVisibility(ByVal e As String) As Single
        If e.EndsWith("SM") Then
            ' The M and P markers are stripped for the sum; P is tested again on the untrimmed e
            ' below.
            Dim s As String = e.Substring(0, e.Length - 2).TrimStart("M"c, "P"c)
            Dim total As Single = 0
            ' "1 1/2SM" splits into "1" and "1/2", giving 1.5; a fraction with a zero denominator
            ' adds nothing.
            For Each part As String In s.Split(" "c)
                If part.Contains("/") Then
                    Dim nd() As String = part.Split("/"c)
                    If Val(nd(1)) <> 0 Then total += CSng(Val(nd(0)) / Val(nd(1)))
                Else
                    total += CSng(Val(part))
                End If
            Next
            ' Anything above 10 miles, or any P group, is returned as the 10.1 "10 or more" value.
            If e.StartsWith("P") Or total > 10 Then Return 10.1F
            Return total
        End If
        Dim metres As Single
        If e.ToLower.EndsWith("km") Then
            metres = CSng(Val(e.Substring(0, e.Length - 2)) * 1000)
        Else
            ' A metre group is read from its first four characters: "0800" gives 800, and 9999 or
            ' more returns 10.1.
            metres = CSng(Val(e.Substring(0, 4)))
        End If
        If metres >= 9999 Then Return 10.1F
        Return CSng(AvMath.Conversion.MetersToSM(metres))
    End Function

    Private Shared Sub DecodeSky(ByVal e As String, ByRef inwx As Weather.WeatherType)
        ' Clear-sky codes mark clouds as reported without adding a layer.
        If e = "CLR" Or e = "SKC" Or e = "NSC" Or e = "CAVOK" Then
            inwx.SourceStrings.METAR_Includes_Clouds = True
            Exit Sub
        End If
        Dim cover As Byte
        Dim rest As String
        If e.StartsWith("VV") Then
            ' Vertical visibility (VV) counts as full cover, 8 oktas, with its height as the base.
            cover = 8 : rest = e.Substring(2)
        Else
            Select Case e.Substring(0, 3)
                Case "FEW" : cover = 2
                Case "SCT" : cover = 4
                Case "BKN" : cover = 6
                Case "OVC" : cover = 8
                Case Else : Exit Sub
            End Select
            rest = e.Substring(3)
        End If
        ' Groups without a three-digit height, such as "BKN///", are ignored and no layer is
        ' added.
        If rest.Length < 3 OrElse Not IsNumeric(rest.Substring(0, 3)) Then Exit Sub
        Dim layer As Weather.CloudType
        layer.Coverage = cover
        ' "BKN025CB" gives 6 oktas, base 25 × 100 = 2500 ft, and type cumulonimbus; without CB or
        ' TCU, TypeCloud keeps its default of 0.
        layer.BaseAltitudeFT = CInt(rest.Substring(0, 3)) * 100
        If rest.EndsWith("CB") Then layer.TypeCloud = Weather.CloudTypes.ctCumulonimbus
        If rest.EndsWith("TCU") Then layer.TypeCloud = Weather.CloudTypes.ctCumulus
        ' Layers are appended in report order, one slot at a time.
        If inwx.Clouds Is Nothing Then ReDim inwx.Clouds(0) Else ReDim Preserve inwx.Clouds(UBound(inwx.Clouds) + 1)
        inwx.Clouds(UBound(inwx.Clouds)) = layer
        inwx.SourceStrings.METAR_Includes_Clouds = True
    End Sub
End Class
