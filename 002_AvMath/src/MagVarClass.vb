''' <summary>
''' Computes magnetic declination at a latitude/longitude from spherical-harmonic coefficient lines
''' passed in WMMLineArray. getMagVar drives the work: Geomag parses the lines into Shared
''' coefficient arrays and rescales them from Schmidt-normalised to unnormalised form. Geomag1 then
''' evaluates the field at one point and decimal year, returning declination, inclination, total
''' intensity and grid variation through ByRef arguments. All working data sits in Shared arrays, so
''' Geomag must run before Geomag1, and each call overwrites what the last one left. Geomag1 also
''' reuses snorm to hold its Legendre functions.
''' </summary>
Public Class MagVarClass
    ''' <summary>
    ''' Limits the missing-coefficients log message to the first lookup that finds no lines.
    ''' </summary>
    Private Shared bWarned As Boolean = False
    ''' <summary>
    ''' Ellipsoid semi-axes and mean radius in km, with their squares and fourth powers, set by
    ''' Geomag for Geomag1's geodetic-to-geocentric step. They are typed Object, so arithmetic on
    ''' them is late-bound.
    ''' </summary>
    Public Shared SemiMajorAxis, SemiMinorAxis, EarthMeanRadius As Object
    Public Shared SemiMajorSquared, SemiMinorSquared, AxisSquaresDifference As Object
    Public Shared SemiMajorToFourth, SemiMinorToFourth, AxisFourthsDifference As Object
    ''' <summary>
    ''' Highest degree evaluated; Geomag copies it from maxDeg, and Geomag1 loops up to it.
    ''' </summary>
    Public Shared maxOrd As Integer
    ''' <summary>
    ''' Flat table indexed as n + m*13 over degree n and order m. Geomag fills it with normalisation
    ''' factors, and Geomag1 then overwrites it with Legendre function values.
    ''' </summary>
    Public Shared snorm(169) As Single
    ''' <summary>
    ''' Two coefficient sets share one square array: g(n,m) sits at (m, n), on or above the
    ''' diagonal, and h(n,m) at (n, m - 1), below it. SecularCoefficients and
    ''' TimeAdjustedCoefficients use the same layout.
    ''' </summary>
    Public Shared GaussCoefficients(13, 13) As Single
    Public Shared SecularCoefficients(13, 13) As Single
    Public Shared TimeAdjustedCoefficients(13, 13) As Single
    Public Shared DerivativeFunctions(13, 13) As Single
    ''' <summary>
    ''' Recurrence factors ((n - 1)² - m²)/((2n - 1)(2n - 3)), indexed (m, n).
    ''' </summary>
    Public Shared RecurrenceFactors(13, 13) As Single
    ''' <summary>
    ''' sin(mλ) and cos(mλ) for the current longitude, indexed by order m.
    ''' </summary>
    Public Shared SinMultiples(13) As Single
    Public Shared CosMultiples(13) As Single
    ''' <summary>
    ''' DegreeFactors(n) = n + 1 weights the radial sum, and OrderFactors(m) = m weights the east
    ''' sum.
    ''' </summary>
    Public Shared DegreeFactors(13) As Single
    Public Shared OrderFactors(13) As Single
    Public Shared LegendreTerms(13) As Single
    ''' <summary>
    ''' Returns declination in degrees for the point at the current UTC time, or 0 when no lines are
    ''' supplied. iAlt is never assigned, so the field is evaluated at altitude 0.
    ''' </summary>
    Public Shared Function getMagVar(ByVal sLat As Single, ByVal sLong As Single, ByVal WMMLineArray As String(), ByVal AppPath As String) As Single
        'returns magvar value for given coordinates
        Dim dec As Single 'declination
        Dim dip As Single 'inclination
        Dim ti As Single 'total intensity
        Dim gv As Single 'grid variation
        Dim bx1, by1, bz1, bh1 As Single
        Dim bx2, by2, bz2, bh2 As Single
        Dim dbx, dby, dbz, dbh, dti, ddip, ddec As Single
        Dim xDeg, xMin As Single
        Dim iAlt, iTime As Single
        Dim maxDeg As Integer
        Dim DatLine() As String
        Dim workval1, workval2 As Single
        Dim dip1, dip2, ti1, ti2 As Single
        Dim dtr As Single
        If WMMLineArray Is Nothing Then
            If Not bWarned Then
                PeldaTo.HiFi_Logging.LogMessage(AppPath, "WMM.cof に問題があるため、磁差が使用できません ", "AvMath.log", False, True)
                bWarned = True
            End If
            Return 0
        End If
        dtr = 0.017453292
        ReDim DatLine(5)
        Dim SubLine() As String
        ReDim SubLine(5)
        Dim Line() As String
        ReDim Line(81)
        Dim LinePart() As String
        ReDim LinePart(20)

        'Calculate mag var
        Dim tVar As Single
        tVar = 0
        Dim tYears As Single
        tYears = 0
        ' Nudging zero coordinates to 0.01 makes them differ from Geomag1's zero-initialised olat
        ' and olon, so the geocentric and longitude-multiple steps are computed.
        If sLat = 0 Then
            sLat = 0.01
        End If
        If sLong = 0 Then
            sLong = 0.01
        End If
        Dim slat1, slong1 As Single
        ' Moving exactly ±90 to ±89.5 keeps st non-zero in Geomag1, so the east component goes
        ' through the ordinary division by st.
        If sLat = 90 Or sLat = -90 Then
            sLat = Math.Sign(sLat) * (90 - 0.5)
            slat1 = sLat
            slong1 = sLong
        Else
            slat1 = sLat
            slong1 = sLong
        End If

        ' A maximum of 12 keeps every n + m*13 index within snorm's 170 entries and every (m, n)
        ' within the 14-by-14 arrays.
        maxDeg = 12

        Call Geomag(maxDeg, WMMLineArray)

        ' Decimal year is the year plus month/12, so month 6 adds 0.5; December would add exactly
        ' 1 and is held at 0.99 so the whole-year part does not change.
        tYears = Year(Now.ToUniversalTime)
        iTime = Month(Now.ToUniversalTime) / 12

        If iTime = 1 Then
            iTime = 0.99
        End If
        tYears += iTime
        ' The field is evaluated now and again one year later; dec, dip and ti come back through
        ' ByRef and are copied out before the second run replaces them.
        Geomag1(iAlt, slat1, slong1, tYears, dec, dip, ti, gv)
        Dim ttime As Single
        ttime = tYears
        workval1 = dec
        dip1 = dip
        ti1 = ti
        tYears = ttime + 1
        Geomag1(iAlt, slat1, slong1, tYears, dec, dip, ti, gv)
        iTime = tYears
        workval2 = dec
        dip2 = dip
        ti2 = ti
        ' North, east, vertical and horizontal components of each run and their one-year
        ' differences, using dtr to turn degrees into radians.
        bx1 = ti1 * (Math.Cos(workval1 * dtr) * Math.Cos(dip1 * dtr))
        bx2 = ti2 * (Math.Cos(workval2 * dtr) * Math.Cos(dip2 * dtr))
        by1 = ti1 * (Math.Cos(dip1 * dtr) * Math.Sin(workval1 * dtr))
        by2 = ti2 * (Math.Cos(dip2 * dtr) * Math.Sin(workval2 * dtr))
        bz1 = ti1 * Math.Sin(dip1 * dtr)
        bz2 = ti2 * Math.Sin(dip2 * dtr)
        bh1 = ti1 * Math.Cos(dip1 * dtr)
        bh2 = ti2 * Math.Cos(dip2 * dtr)
        dti = ti2 - ti1
        ddip = (dip2 - dip1) * 60
        ddec = (workval2 - workval1) * 60
        dbx = bx2 - bx1
        dby = by2 - by1
        dbz = bz2 - bz1
        dbh = bh2 - bh1
        ' Splitting into whole degrees and minutes and adding them back returns the first
        ' declination: -3.4 gives xDeg -3, xMin -24, and -3 + (-24/60) = -3.4.
        If IsNumeric(workval1) Then
            xDeg = CInt(workval1)
        End If
        xMin = (workval1 - xDeg) * 60
        getMagVar = xDeg + (xMin / 60)
        Return getMagVar

    End Function

    ''' <summary>
    ''' Reads lines of comma-separated fields n, m, g, h, dg, dh into the packed arrays and sets the
    ''' ellipsoid constants. It then scales the coefficients by the normalisation factors and fills
    ''' the recurrence and degree/order tables.
    ''' </summary>
    Public Shared Sub Geomag(ByRef maxDeg As Integer, ByVal WMMLineArray As String())
        Dim workline As String
        Dim ln2array As String()
        Dim n, m, j As Integer
        Dim gnm, hnm, dgnm, dhnm, flnm As Single
        Dim otime, oalt, olat, olon As Single
        maxOrd = maxDeg

        SinMultiples(0) = 0.0
        CosMultiples(0) = 1.0
        snorm(0) = 1.0
        LegendreTerms(0) = 1.0
        DerivativeFunctions(0, 0) = 0.0
        SemiMajorAxis = 6378.137
        SemiMinorAxis = 6356.7523142
        EarthMeanRadius = 6371.2
        SemiMajorSquared = SemiMajorAxis * SemiMajorAxis
        SemiMinorSquared = SemiMinorAxis * SemiMinorAxis
        AxisSquaresDifference = SemiMajorSquared - SemiMinorSquared
        SemiMajorToFourth = SemiMajorSquared * SemiMajorSquared
        SemiMinorToFourth = SemiMinorSquared * SemiMinorSquared
        AxisFourthsDifference = SemiMajorToFourth - SemiMinorToFourth
        GaussCoefficients(0, 0) = 0.0
        SecularCoefficients(0, 0) = 0.0
        Dim LineCount As Integer
        'read coef's
        For LineCount = 0 To UBound(WMMLineArray)
            workline = WMMLineArray(LineCount)
            ln2array = workline.Split(Chr(44))
            n = ln2array(0).Trim
            m = ln2array(1).Trim
            gnm = LLFuncs.FixRegionalDecimal(ln2array(2).Trim)
            hnm = LLFuncs.FixRegionalDecimal(ln2array(3).Trim)
            dgnm = LLFuncs.FixRegionalDecimal(ln2array(4).Trim)
            dhnm = LLFuncs.FixRegionalDecimal(ln2array(5).Trim)
            ' g goes to (m, n) and h to (n, m - 1); order 0 has no h term, and lines with m
            ' greater than n are ignored.
            If m <= n Then
                GaussCoefficients(m, n) = gnm
                SecularCoefficients(m, n) = dgnm
                If m <> 0 Then
                    GaussCoefficients(n, m - 1) = hnm
                    SecularCoefficients(n, m - 1) = dhnm
                End If
            End If

        Next
        'convert schmidt normalized gauss coefs to unnormalized
        snorm(0) = 1
        Dim n1, m1, D3, D4 As Integer
        D3 = 1
        D4 = maxOrd
        ' The order-0 factor follows snorm(n - 1)·(2n - 1)/n, giving 1, 1, 1.5 for n = 0, 1, 2.
        ' Each higher order multiplies the previous one by √((n - m + 1)·j/(n + m)), with j = 2
        ' only for m = 1; for n = 2, m = 1 that is √(4/3), about 1.732.
        For n1 = D3 To D4
            snorm(n1) = snorm(n1 - 1) * (2 * n1 - 1) / n1
            j = 2
            For m1 = 0 To n1
                ' Example: n = 2, m = 0 gives (1 - 0)/(3·1) = 1/3, while n = 1, m = 1 gives (0 -
                ' 1)/(1·(-1)) = 1.
                RecurrenceFactors(m1, n1) = (((n1 - 1) * (n1 - 1)) - (m1 * m1)) / _
                            ((2 * n1 - 1) * (2 * n1 - 3))
                If m1 > 0 Then
                    flnm = ((n1 - m1 + 1) * j) / (n1 + m1)
                    snorm((n1 + m1 * 13)) = snorm(n1 + (m1 - 1) * 13) * Math.Sqrt(flnm)
                    j = 1
                    ' The g and h entries of a pair are scaled in place by the same factor, so
                    ' this relies on the values just read in the loop above.
                    GaussCoefficients(n1, m1 - 1) = snorm((n1 + m1 * 13)) * GaussCoefficients(n1, m1 - 1)
                    SecularCoefficients(n1, m1 - 1) = snorm((n1 + m1 * 13)) * SecularCoefficients(n1, m1 - 1)
                End If
                GaussCoefficients(m1, n1) = snorm((n1 + m1 * 13)) * GaussCoefficients(m1, n1)
                SecularCoefficients(m1, n1) = snorm((n1 + m1 * 13)) * SecularCoefficients(m1, n1)
            Next
            DegreeFactors(n1) = (n1 + 1)
            OrderFactors(n1) = n1
        Next
        ' Cancels the factor of 1 produced for n = 1, m = 1, so the recurrence adds no n - 2 term
        ' there.
        RecurrenceFactors(1, 1) = 0.0
        otime = -1000
        oalt = -1000
        olat = -1000
        olon = -1000

    End Sub


    ''' <summary>
    ''' Evaluates the field at a geodetic latitude/longitude in degrees, altitude alt in km and a
    ''' decimal year. It returns dec and dip in degrees, total intensity ti, and grid variation gv.
    ''' It overwrites snorm, DerivativeFunctions, LegendreTerms, the longitude multiples and
    ''' TimeAdjustedCoefficients.
    ''' </summary>
    Public Shared Sub Geomag1(ByVal alt As Single, ByVal glat As Single, ByVal glon As Single, _
                                     ByVal time As Single, ByRef dec As Single, _
                                     ByRef dip As Single, ByRef ti As Single, ByRef gv As Single)
        Dim aor, ar, bh, bp, bpp, br, bt, bx, by, bz As Single
        Dim ca, sa, ct, st, d, temp1, temp2, par, parp As Single
        Dim m, n As Integer
        Dim dt, dtr As Single
        Dim epoch As Single = 2005
        ' Coefficients drift linearly from the 2005 epoch, so a time 2.5 years later uses g +
        ' 2.5·dg.
        dt = time - epoch
        Dim oalt, olat, olon, otime As Single
        Dim pi As Single = 3.1415927
        dtr = pi / 180.0
        Dim q, q1, q2, r, r2 As Single
        Dim rlon, rlat As Single
        rlon = glon * dtr
        rlat = glat * dtr
        Dim srlat, srlon, srlat2, crlat, crlon, crlat2 As Single

        ' -------calculate sin and cos of latitude and longitude-----------

        srlon = Math.Sin(rlon)
        srlat = Math.Sin(rlat)
        crlon = Math.Cos(rlon)
        crlat = Math.Cos(rlat)
        srlat2 = srlat * srlat
        crlat2 = crlat * crlat
        SinMultiples(1) = srlon
        CosMultiples(1) = crlon

        ' -------convert from geodetic to geocentric coordinates---------
        ' -----(using a spheroid rather than a sphere for the earth)------

        If alt <> oalt Or glat <> olat Then
            ' ct and st are the cosine and sine of geocentric colatitude, and r is the distance
            ' from the centre. ca and sa are the cosine and sine of the angle between the geodetic
            ' and geocentric frames, used later to rotate the field back.
            q = Math.Sqrt(SemiMajorSquared - AxisSquaresDifference * srlat2)
            q1 = alt * q
            q2 = ((q1 + SemiMajorSquared) / (q1 + SemiMinorSquared)) * ((q1 + SemiMajorSquared) / (q1 + SemiMinorSquared))
            ct = srlat / Math.Sqrt(q2 * crlat2 + srlat2)
            st = Math.Sqrt(1.0 - ct * ct)
            r2 = alt * alt + 2.0 * q1 + (SemiMajorToFourth - AxisFourthsDifference * srlat2) / (q * q)
            r = Math.Sqrt(r2)
            d = Math.Sqrt(SemiMajorSquared * crlat2 + SemiMinorSquared * srlat2)
            ca = (alt + d) / r
            sa = AxisSquaresDifference * crlat * srlat / (r * d)
        End If

        If glon <> olon Then
            ' Angle addition builds each multiple from the one before: sin(mλ) = sinλ·cos((m -
            ' 1)λ) + cosλ·sin((m - 1)λ).
            For m = 2 To maxOrd
                SinMultiples(m) = SinMultiples(1) * CosMultiples(m - 1) + CosMultiples(1) * SinMultiples(m - 1)
                CosMultiples(m) = CosMultiples(1) * CosMultiples(m - 1) - SinMultiples(1) * SinMultiples(m - 1)
            Next
        End If

        ' ar starts at (a/r)² and gains one factor of a/r per degree, so degree n uses
        ' (a/r)^(n+2).
        aor = EarthMeanRadius / r
        ar = aor * aor
        br = 0
        bt = 0
        bp = 0
        bpp = 0
        For n = 1 To maxOrd
            ar = ar * aor
            For m = 0 To n
                If alt <> oalt Or glat <> olat Then
                    ' The diagonal comes from the (n - 1, m - 1) term times st, and n = 1, m = 0
                    ' from the degree-0 term times ct. All other terms use the three-term
                    ' recurrence with RecurrenceFactors.
                    If n = m Then
                        snorm(n + m * 13) = st * snorm(n - 1 + (m - 1) * 13)
                        DerivativeFunctions(m, n) = st * DerivativeFunctions(m - 1, n - 1) + ct * snorm(n - 1 + (m - 1) * 13)
                    ElseIf n = 1 And m = 0 Then
                        snorm(n + m * 13) = ct * snorm(n - 1 + m * 13)
                        DerivativeFunctions(m, n) = ct * DerivativeFunctions(m, n - 1) - st * snorm(n - 1 + m * 13)
                    ElseIf n > 1 And n <> m Then
                        ' For m > n - 2 the n - 2 term does not exist; zeroing it lets the same
                        ' recurrence serve n = m + 1.
                        If m > n - 2 Then
                            snorm(n - 2 + m * 13) = 0
                        End If
                        If m > n - 2 Then
                            DerivativeFunctions(m, n - 2) = 0
                        End If
                        snorm(n + m * 13) = ct * snorm(n - 1 + m * 13) - RecurrenceFactors(m, n) * snorm(n - 2 + m * 13)
                        DerivativeFunctions(m, n) = ct * DerivativeFunctions(m, n - 1) - st * snorm(n - 1 + m * 13) - RecurrenceFactors(m, n) * DerivativeFunctions(m, n - 2)
                    End If
                End If

                ' -----time adjust the gauss coefficients-----
                If time <> otime Then
                    ' Applies the linear drift to both the g slot and the h slot of this degree
                    ' and order.
                    TimeAdjustedCoefficients(m, n) = GaussCoefficients(m, n) + dt * SecularCoefficients(m, n)
                    If m <> 0 Then
                        TimeAdjustedCoefficients(n, m - 1) = GaussCoefficients(n, m - 1) + dt * SecularCoefficients(n, m - 1)
                    End If
                End If

                ' -----accumulate terms of the spherical harmonic expansions-----
                par = ar * snorm(n + m * 13)
                ' Order 0 has no h term, and sin(0) = 0, so only g contributes.
                If m = 0 Then
                    temp1 = TimeAdjustedCoefficients(m, n) * CosMultiples(m)
                    temp2 = TimeAdjustedCoefficients(m, n) * SinMultiples(m)
                Else
                    temp1 = TimeAdjustedCoefficients(m, n) * CosMultiples(m) + TimeAdjustedCoefficients(n, m - 1) * SinMultiples(m)
                    temp2 = TimeAdjustedCoefficients(m, n) * SinMultiples(m) - TimeAdjustedCoefficients(n, m - 1) * CosMultiples(m)
                End If
                ' bt, bp and br sum the colatitude, east and radial parts; bp is divided by st
                ' afterwards.
                bt -= ar * temp1 * DerivativeFunctions(m, n)
                bp += OrderFactors(m) * temp2 * par
                br += DegreeFactors(n) * temp1 * par

                ' -----special case: north/south geographic poles-----
                If st = 0.0 And m = 1 Then
                    If n = 1 Then
                        LegendreTerms(n) = LegendreTerms(n - 1)
                    Else
                        LegendreTerms(n) = ct * LegendreTerms(n - 1) - RecurrenceFactors(m, n) * LegendreTerms(n - 2)
                    End If
                    parp = ar * LegendreTerms(n)
                    bpp += OrderFactors(m) * temp2 * parp
                End If
            Next
        Next

        If st = 0.0 Then
            bp = bpp
        Else
            bp = bp / st
        End If

        ' -----rotate magnetic vector components from spherical to geodetic coordinates-----
        bx = -bt * ca - br * sa
        by = bp
        bz = bt * sa - br * ca

        ' -----compute declination, inclination and total intensity-----
        bh = Math.Sqrt(bx * bx + by * by)
        ti = Math.Sqrt(bh * bh + bz * bz)
        dec = Math.Atan2(by, bx) / dtr
        dip = Math.Atan2(bz, bh) / dtr

        ' -----compute grid variation in polar regions-----
        gv = -999
        If Math.Abs(glat) >= 55.0 Then
            If glat > 0.0 And glon >= 0.0 Then
                gv = dec - glon
            End If
            If glat > 0.0 And glon < 0.0 Then
                gv = dec + Math.Abs(glon)
            End If
            If glat < 0.0 And glon >= 0.0 Then
                gv = dec + glon
            End If
            If glat < 0.0 And glon < 0.0 Then
                gv = dec - Math.Abs(glon)
            End If
            If gv > 180.0 Then
                gv = gv - 360.0
            End If
            If gv < -180.0 Then
                gv = gv + 360.0
            End If
        End If
        otime = time
        oalt = alt
        olat = glat
        olon = glon

    End Sub
End Class
