' Provides shared latitude/longitude helpers for navigation. They project a point along a bearing
' and distance, find great-circle distance and initial bearing, correct ground speed and heading
' for wind, take coordinate differences and offsets with wrap-around at the poles and the 180°
' meridian, and convert between decimal degrees and direction-letter degree/minute strings. Angles
' arrive in decimal degrees and are turned to radians inside each method. Distances use one unit
' per arc-minute of great circle. ConvertFromDecimal writes the same layout that convertToDecimal
' splits back, and both follow the current culture's decimal separator.
Imports System.Globalization

Public Class LLFuncs
    ''' <summary>
    ''' Position in decimal degrees, as returned by Calculate_RNAVCoords and used for both operands
    ''' and the result of LatLonAdd.
    ''' </summary>
    Structure LLCoords
        Dim latitude As Single
        Dim longitude As Single
    End Structure
    ''' <summary>
    ''' Projects a point along a great circle. Distance is in arc-minutes of central angle (π/10800
    ''' radians each), and bearing is in whole degrees clockwise from north. Example: from 0,0 with
    ''' distance 60 and bearing 90, the angular distance is 1°, tmpLat stays 0, and the result is
    ''' latitude 0, longitude +1.
    ''' </summary>
    Public Shared Function Calculate_RNAVCoords(ByVal lat As Single, ByVal lon As Single, ByVal distance As Single, ByVal bearing As Integer) As LLCoords
        Dim LatDest, AngularDistance, LongDest As Single
        Dim tmpLat, tmpLon As Single

        LatDest = Conversion.LLDecimalToRadians(lat)
        LongDest = Conversion.LLDecimalToRadians(lon)
        AngularDistance = (Math.PI / (60 * 180)) * distance
        ' Negating the bearing flips the sign of the atan2 result in tmpLon, and natDeg subtracts
        ' tmpLon from LongDest, so the two cancel and eastward bearings raise longitude. The
        ' latitude formula uses only the cosine, which the sign does not change.
        bearing = 0 - bearing
        Dim bearing_radians As Single
        bearing_radians = Conversion.LLDecimalToRadians(bearing)

        tmpLat = Math.Asin(Math.Sin(LatDest) * Math.Cos(AngularDistance) _
                     + Math.Cos(LatDest) * Math.Sin(AngularDistance) * Math.Cos(bearing_radians))

        ' Atan2 keeps the correct quadrant; with the negated bearing the change comes out
        ' westward-positive, e.g. about -1° in the 1° east example.
        tmpLon = Math.Atan2(Math.Sin(bearing_radians) * Math.Sin(AngularDistance) * Math.Cos(LatDest), _
                    Math.Cos(AngularDistance) - Math.Sin(LatDest) * Math.Sin(tmpLat))

        Dim natDeg As Single
        ' Shifting by 3*pi before Mod keeps the dividend positive, and shifting back by pi after
        ' wraps a longitude across 180°: a result of 181° becomes (721 Mod 360) - 180 = -179°.
        natDeg = (LongDest - tmpLon + 3 * Math.PI) Mod (2 * Math.PI) - Math.PI

        Dim retCoords As New LLCoords
        retCoords.latitude = Conversion.LLRadiansToDecimal(tmpLat)
        retCoords.longitude = Conversion.LLRadiansToDecimal(natDeg)
        Return retCoords

    End Function
    ''' <summary>
    ''' Turns every '.' into ',' whatever the culture; a string with no '.' is returned unchanged.
    ''' </summary>
    Public Shared Function UnFixRegionalDecimal(ByVal value As String) As String
        Dim returnValue As String
        If InStr(1, value, ".", 1) > 0 Then
            returnValue = Replace(value, ".", ",")
        Else
            returnValue = value
        End If
        Return returnValue
    End Function
    ''' <summary>
    ''' Replaces every comma with the current culture's decimal separator so later CSng calls can
    ''' parse the text. On a '.' culture '12,5' becomes '12.5'; on a ',' culture nothing changes.
    ''' </summary>
    Public Shared Function FixRegionalDecimal(ByVal value As String) As String
        Dim commaPos As Integer
        Dim numformat As NumberFormatInfo
        ' Passing True makes CultureInfo honour the user's overrides, so the separator is the one
        ' the user has set.
        numformat = New CultureInfo(CultureInfo.CurrentCulture.Name, True).NumberFormat

        commaPos = InStr(1, value, ",", 1)
        Dim workval As String
        If commaPos > 0 Then
            workval = Replace(value, ",", numformat.NumberDecimalSeparator)
        Else
            workval = value
        End If
        Return workval

    End Function
    ''' <summary>
    ''' Parses a string such as "S33°52.5'" into signed decimal degrees. The first character is the
    ''' direction letter, the degrees run up to the degree sign (Chr(176)), and the minutes follow
    ''' with their last character dropped. Example: 33 + 52.5/60 = 33.875, negated for S to -33.875.
    ''' </summary>
    Public Shared Function convertToDecimal(ByVal value As String) As Single

        If InStr(value, String.Empty, CompareMethod.Binary) > 0 Then
            value = Replace(value, String.Empty, String.Empty)
        End If
        ' ConvertFromDecimal output holds two degree signs, so it splits into three parts, of
        ' which only the first two are read.
        Dim parts As String() = Split(value, Chr(176))
        ' A two-part string with text after the minute mark (Chr(39)) gets a degree sign inserted
        ' right after the mark. "N47°30'15" becomes "N47°30'°15" and re-splits into "N47", "30'"
        ' and "15"; the seconds part is then not read.
        If Not parts Is Nothing AndAlso parts.Length = 2 Then
            If value.Contains(Chr(39)) Then
                Dim minLoc As Integer = InStr(value, Chr(39))
                If value.Length > minLoc + 2 AndAlso value.Substring(minLoc, 1) <> Chr(176) Then
                    value = value.Substring(0, minLoc) + Chr(176) + value.Substring(minLoc)
                    parts = Split(value, Chr(176))
                End If
            End If
        End If
        Dim dirpart As String
        dirpart = Left(parts(0), 1)
        Dim degpart, minpart, fixminpart As String
        ' Drops the leading direction letter.
        degpart = Mid(parts(0), 2, Len(parts(0)) - 1)
        ' The minutes are put into the culture's separator before CSng, and the trailing
        ' character, normally the minute mark, is cut off.
        fixminpart = FixRegionalDecimal(parts(1))
        If fixminpart = String.Empty Then
            minpart = Mid(parts(1), 1, Len(parts(1)) - 1)
        Else
            minpart = Mid(fixminpart, 1, Len(fixminpart) - 1)
        End If

        Dim deg As Single
        deg = CSng(degpart) + (CSng(minpart) / 60)
        ' The sum goes back into the string so the sign can be prepended as text and parsed again
        ' by CSng.
        value = deg

        ' Only W and S make the value negative; any other first character leaves it positive.
        If dirpart = "W" Or dirpart = "S" Then
            value = Chr(45) + value
        End If
        If Not value = String.Empty Then
            convertToDecimal = CSng(value)
        Else
            convertToDecimal = 0
        End If
    End Function
    ''' <summary>
    ''' Builds the string that convertToDecimal reads: type "crosslon" gives E/W, and any other type
    ''' gives N/S. Example: -122.5 with "crosslon" splits to "-122", giving W122, minutes (122.5 -
    ''' 122) × 60 = 30 and seconds 0. The result is W122°30'°0', which convertToDecimal turns back
    ''' into -122.5.
    ''' </summary>
    Public Shared Function ConvertFromDecimal(ByVal value As Single, ByVal type As String, Optional ByVal fsxformat As Boolean = False) As String
        Dim parts As String()
        Dim newDeg As Single
        Dim NewDir As String
        Dim numformat As NumberFormatInfo
        numformat = New CultureInfo(CultureInfo.CurrentCulture.Name, True).NumberFormat
        ' parts(0) is the signed whole-degree text. A value with no fraction yields a single part,
        ' and that is all that is read.
        parts = Split(value.ToString, numformat.NumberDecimalSeparator)
        If type = "crosslon" Then
            If Left(parts(0), 1) = Chr(45) Then
                parts(0) = CInt(parts(0)) * -1
                NewDir = Chr(87) + Mid(parts(0), 1)

                newDeg = value * -1
            Else
                NewDir = Chr(69) + Mid(parts(0), 1)
                newDeg = value
            End If
        Else
            If Left(parts(0), 1) = Chr(45) Then
                parts(0) = CInt(parts(0)) * -1

                NewDir = Chr(83) + Mid(parts(0), 1)

                newDeg = value * -1
            Else
                NewDir = Chr(78) + Mid(parts(0), 1)

                newDeg = value
            End If
        End If
        ' With fsxformat, Chr(194) and Chr(176) are added after the degrees, ahead of the usual
        ' degree sign, and Chr(34) is added after the seconds.
        If fsxformat Then
            NewDir = NewDir + Chr(194) + Chr(176)
        End If

        Dim minutes As Single
        ' Minutes and seconds are cut at the decimal separator, so they are truncated, not
        ' rounded.
        minutes = (newDeg - CSng(parts(0))) * 60
        Dim mParts As String()
        mParts = Split(minutes.ToString, numformat.NumberDecimalSeparator)
        NewDir = NewDir + Chr(176) + mParts(0) + Chr(39)
        Dim Seconds As String()
        Seconds = Split(((minutes - CSng(mParts(0))) * 60).ToString, numformat.NumberDecimalSeparator)
        NewDir = NewDir + Chr(176) + Seconds(0)
        If fsxformat Then
            NewDir = NewDir + Chr(34)
        End If
        NewDir = NewDir + Chr(39)
        Return NewDir
    End Function
    ''' <summary>
    ''' Haversine distance: 2·Atan(del/√(1 - del²)) equals 2·Asin(del). The factor 3438.1 is close
    ''' to the arc-minutes per radian (10800/π ≈ 3437.7), so 1° of separation on the equator gives
    ''' about 60.
    ''' </summary>
    Public Shared Function Calculate_Distance(ByVal worklat As Single, ByVal worklon As Single, ByVal reflat As Single, ByVal reflon As Single) As Single

        Dim lat1r, lon1r, lat2r, lon2r As Double
        lat1r = Conversion.LLDecimalToRadians(worklat)
        lon1r = Conversion.LLDecimalToRadians(worklon)
        lat2r = Conversion.LLDecimalToRadians(reflat)
        lon2r = Conversion.LLDecimalToRadians(reflon)
        Try
            Dim del As Double = Math.Sqrt(Math.Pow(Math.Sin((lat1r - lat2r) / 2), 2) _
                    + Math.Cos(lat1r) * Math.Cos(lat2r) * Math.Pow(Math.Sin((lon1r - lon2r) / 2), 2))
            Dim angle As Double = 2 * Math.Atan(del / Math.Sqrt(-del * del + 1))
            Calculate_Distance = angle * 3438.1
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Initial bearing in degrees clockwise from north, from the work point to the ref point. The
    ''' signs of the latitude and longitude differences choose the quadrant, and Atan(Y / X) gives
    ''' the magnitude.
    ''' </summary>
    Public Shared Function Calculate_Bearing(ByVal worklat As Single, ByVal worklon As Single, ByVal reflat As Single, ByVal reflon As Single) As Single
        Dim lat1, lng1, lat2, lng2 As Double
        Dim NSdiff, WEDiff As Double
        NSdiff = 0
        WEDiff = 0

        lat1 = worklat / 57.29577951
        lat2 = reflat / 57.29577951
        lng1 = worklon / 57.29577951
        lng2 = reflon / 57.29577951

        NSdiff = lat2 - lat1 'N-Sポイント間の差
        WEDiff = lng2 - lng1 'E-W間の差
        Dim linedegree As Boolean = False
        ' When the points lie on opposite sides of the 180° meridian (one below -90, the other
        ' above 90), the east-west difference is flipped so the shorter way across that meridian
        ' is used.
        If worklon < 0 And reflon > 0 Then
            If worklon < -90 And reflon > 90 Then
                linedegree = True
            End If
        End If
        If worklon > 0 And reflon < 0 Then
            If worklon > 90 And reflon < -90 Then
                linedegree = True
            End If
        End If
        If linedegree = True Then
            WEDiff = WEDiff * -1

        End If
        ' Once nudged off zero, every pair falls into one of the strictly signed quadrant branches
        ' below.
        If NSdiff = 0 Then
            NSdiff = 0.00001
        End If
        If WEDiff = 0 Then
            WEDiff = 0.00001
        End If


        Dim ang, Y, X As Double
        Y = Math.Atan(Math.Sin(lng1 - lng2) * Math.Cos(lat2))
        X = Math.Cos(lat1) * Math.Sin(lat2) - Math.Sin(lat1) * Math.Cos(lat2) * Math.Cos(lng1 - lng2)

        ' Keeps Atan(Y / X) from 0 / 0; a lone zero X gives infinity, which Atan maps to 90°.
        If (Y = 0 And X = 0) Then
            Y = 0.1
            X = 0.1
        End If


        'ラジアンを度に変換
        ang = Math.Atan(Y / X) * 57.29577951

        '象限補正 
        If NSdiff < 0 Then
            ' Mapping from |ang|: south and west gives 180 + |ang|, south and east 180 - |ang|,
            ' north and west 360 - |ang|, north and east 360 + |ang|, wrapped later. With |ang| =
            ' 45 this gives SE 135, SW 225, NW 315, and NE 405 → 45.
            If WEDiff < 0 Then
                ang = 180 + Math.Abs(ang)
            End If
            If WEDiff > 0 Then
                ang = 180 - Math.Abs(ang)
            End If
            If WEDiff = 0 Then
                ang = 180
            End If
        End If

        If NSdiff > 0 Then
            If WEDiff < 0 Then
                ang = 360 - Math.Abs(ang)
            End If
            If WEDiff > 0 Then
                ang = 360 + Math.Abs(ang)
            End If
            If WEDiff = 0 Then
                ang = 0
            End If
        End If

        If NSdiff = 0 Then
            If WEDiff < 0 Then
                ang = 90
            End If
            If WEDiff > 0 Then
                ang = 270
            End If
            If WEDiff = 0 Then
                ang = 0
            End If
        End If

        ' Anything above 359 loses 360, and if that goes negative the next step adds it back. So
        ' 359.5 stays 359.5 and 360 becomes 0.
        If ang > 359 Then
            ang = ang - 360
        End If
        If ang < 0 Then
            ang = ang + 360
        End If

        Calculate_Bearing = ang


    End Function
    ''' <summary>
    ''' Ground speed along Course with wind from WindDir. The crosswind ratio compVal shrinks the
    ''' along-track share of TAS, and the wind's head or tail component is subtracted. Example:
    ''' course 0, TAS 100, wind from 0 at 20 gives compVal 0 and 100 - 20 = 80.
    ''' </summary>
    Public Shared Function Calculate_GroundSpeed(ByVal Course As Double, ByVal TAS As Integer, ByVal WindDir As Double, ByVal WindSpeed As Integer) As Single
        'note:  value order matters when integer vs. single vs. double
        Dim OutVal As Double
        ' Raising TAS to at least 50 and above WindSpeed keeps |compVal| below 1, so the square
        ' root never gets a negative argument.
        If TAS < 50 Then TAS = 50
        If TAS < WindSpeed + 1 Then TAS = WindSpeed + 1

        Dim pival As Double = 3.14159265358979
        WindDir = WindDir * pival / 180
        Course = Course * pival / 180

        Dim compVal As Double = (CDbl(WindSpeed) / CDbl(TAS)) * Math.Sin(WindDir - Course)
        OutVal = (TAS * Math.Sqrt(1 - Math.Pow(compVal, 2))) - (WindSpeed * Math.Cos(WindDir - Course))


        Return OutVal
    End Function
    ''' <summary>
    ''' Returns the heading that holds Course against the wind, in degrees. The term 2·Atan(c/(1 +
    ''' √(1 - c²))) is the half-angle form of Asin(c), the wind correction angle. Example: course 0,
    ''' TAS 100, wind from 90 at 20 gives c = 0.2 and a heading of about 11.5.
    ''' </summary>
    Public Shared Function Calculate_HTF(ByVal Course As Double, ByVal TAS As Integer, ByVal WindDir As Double, ByVal WindSpeed As Integer) As Single
        Dim OutVal As Double
        If TAS < 50 Then TAS = 50
        If TAS < WindSpeed + 1 Then TAS = WindSpeed + 1

        Dim pival As Double = 3.14159265358979
        WindDir = WindDir * pival / 180
        Course = Course * pival / 180

        Dim compVal As Double = (CDbl(WindSpeed) / CDbl(TAS)) * Math.Sin(WindDir - Course)
        If 1 + Math.Sqrt(1 - compVal * compVal) = 0 Then
            OutVal = Course
        Else
            OutVal = Course + (2 * Math.Atan(compVal / (1 + Math.Sqrt(1 - compVal * compVal))))
        End If
        ' The heading is wrapped into 0..2π before the conversion back to degrees.
        If OutVal < 0 Then
            OutVal = OutVal + (2 * pival)
        End If
        If OutVal > (2 * pival) Then
            OutVal = OutVal - (2 * pival)
        End If

        Return OutVal * 57.29577951

    End Function
    ''' <summary>
    ''' Returns inlat1 - inlat2; a difference of 90 or more either way is moved 180 toward zero, so
    ''' 60 - (-40) = 100 becomes -80.
    ''' </summary>
    Public Shared Function LatDif(ByVal inlat1 As Single, ByVal inlat2 As Single) As Single
        'Latの差を求める
        Dim rval As Single = 0
        If inlat1 - inlat2 >= 90 Or inlat1 - inlat2 <= -90 Then
            If inlat1 > inlat2 Then
                rval = inlat1 - inlat2 - 180
            Else
                rval = inlat1 - inlat2 + 180
            End If

        Else
            rval = inlat1 - inlat2
        End If
        Return rval
    End Function
    ''' <summary>
    ''' Returns the longitude difference the shorter way round: 170 - (-170) = 340 becomes -20, and
    ''' exactly +180 becomes -180.
    ''' </summary>
    Public Shared Function LonDif(ByVal inlon1 As Single, ByVal inlon2 As Single) As Single
        'Lonの差を求める
        Dim rval As Single = 0
        If inlon1 - inlon2 >= 180 Or inlon1 - inlon2 <= -180 Then
            If inlon1 > inlon2 Then
                rval = inlon1 - inlon2 - 360
            Else
                rval = inlon1 - inlon2 + 360
            End If

        Else
            rval = inlon1 - inlon2
        End If
        Return rval

    End Function
    ''' <summary>
    ''' Applies an offset and folds the result back onto the globe. Passing a pole reflects the
    ''' latitude and moves the longitude by 180, then the longitude is wrapped. Example: 80 - (-15)
    ''' = 95 becomes 85, and longitude 10 becomes -170.
    ''' </summary>
    Public Shared Function LatLonAdd(ByVal inpos1 As LLCoords, ByVal inpos2 As LLCoords) As LLCoords
        Dim workLL As LLCoords
        ' The second latitude is subtracted: the map click passes an offset that grows downward.
        workLL.latitude = inpos1.latitude - inpos2.latitude
        workLL.longitude = inpos1.longitude + inpos2.longitude
        If workLL.latitude >= 90 Then
            If workLL.longitude < 0 Then
                workLL.longitude = workLL.longitude + 180
            Else
                workLL.longitude = workLL.longitude - 180
            End If
            workLL.latitude = 90 - (workLL.latitude - 90)
        ElseIf workLL.latitude <= -90 Then
            If workLL.longitude < 0 Then
                workLL.longitude = workLL.longitude + 180
            Else
                workLL.longitude = workLL.longitude - 180
            End If
            workLL.latitude = -90 - (workLL.latitude + 90)
        End If

        ' This wrap runs after the pole step because that step can push longitude past ±180;
        ' exactly 180 maps to -180.
        If workLL.longitude >= 180 Then
            workLL.longitude = workLL.longitude - 360
        ElseIf workLL.longitude <= -180 Then
            workLL.longitude = workLL.longitude + 360
        End If
        Return workLL
    End Function
End Class
