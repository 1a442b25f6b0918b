' Builds grids of smoothing stations along a flight plan, and eases the simulator's wind,
' temperature, pressure and visibility toward interpolated weather one step per call.
' CreateRouteStations walks each leg and stores its rounded bearing and length in shared fields.
' createStations then places points no more than ten nautical miles apart along the leg, and
' createLeftStation and createRightStation add points ten miles to either side; each leg's record
' goes to ASA_VirtualStations.addSmoothingStations. DWC_Process and DVC_Process are called
' repeatedly: each refreshes the shared snapshot thiswx on a counter, derives targets and moves
' the sLast values toward the sTarg values by a bounded rate before writing them to ASA_SCAccess.
' The firstset and firstsetv flags make the first pass of each snap or seed its outputs.
Imports System.Math
Imports AvMath
Imports WorldData
Imports DraroFenSimControls
Imports User_FlightPlan
Public Class ASA_Smoothing
    ''' <summary>
    ''' True only while CreateRouteStations is adding stations for a plan; it is cleared again
    ''' before that method returns.
    ''' </summary>
    Public Shared RouteStationsActive As Boolean
    Private Shared currFPData As FlightPlan.FPStruct
    Private Shared fpForm As Main_UI
    ''' <summary>
    ''' Whole-degree bearing of the current leg. getNextCourse writes it and createStations and both
    ''' side-station helpers read it, so it must be set before they run.
    ''' </summary>
    Private Shared courseReq As Integer
    ''' <summary>
    ''' Length of the current leg; createStations divides it into the station spacing.
    ''' </summary>
    Private Shared waypointDist As Single
    ''' <summary>
    ''' Scratch record for the leg being built. It is refilled for every leg and handed to
    ''' addSmoothingStations by value.
    ''' </summary>
    Private Shared mRouteStations As routeStations
    ''' <summary>
    ''' Scratch point: each station helper writes its result here, and the caller copies it into an
    ''' array before the next helper overwrites it.
    ''' </summary>
    Private Shared mStation As station
    '/// kind of new stuff ///
    Public Shared sLastVisSM As Single = 30.0
    Public Shared sTargVisSM As Single
    Private Shared pi As Double = Acos(-1.0)
    ''' <summary>
    ''' Wind output (sLast) and wind target (sTarg): direction in degrees true and speed in knots,
    ''' as read from the weather layers.
    ''' </summary>
    Public Shared sLastWindDir, sLastWindSpeed, sTargWindDir, sTargWindSpeed As Single
    ''' <summary>
    ''' Counts DWC_Process calls since the last weather fetch. When it reaches slmt the snapshot is
    ''' fetched again, so a refresh happens every sixth call.
    ''' </summary>
    Private Shared sctr As Integer = 0
    Private Shared slmt As Integer = 5
    ''' <summary>
    ''' vctr and vlmt do the same job for DVC_Process.
    ''' </summary>
    Private Shared vctr As Integer = 0
    Private Shared vlmt As Integer = 5
    ''' <summary>
    ''' Weather snapshot shared by DWC_Process and DVC_Process; a fetch in either one replaces the
    ''' data the other reads.
    ''' </summary>
    Private Shared thiswx As New Weather.WeatherType
    ''' <summary>
    ''' While True, the next DWC_Process pass that has layer data copies every target straight to
    ''' its output instead of easing. DVC_Process uses firstsetv the same way to seed visibility.
    ''' </summary>
    Public Shared firstset As Boolean = True
    Public Shared firstsetv As Boolean = True

    Public Shared sTargTemp As Single
    Public Shared sLastTemp As Single
    Private Shared debug_previous_temp As Single = 0.0
    Public Shared sTargBaroQNH As Single
    ''' <summary>
    ''' Pressure output starts at 1013 until the first DWC pass with layer data copies the target
    ''' over it.
    ''' </summary>
    Public Shared sLastBaroQNH As Single = 1013
    Private Shared debug_previous_baroqnh As Single = 0.0
    Private Shared inDebugAlarm As Boolean = False
    Private Shared dtatcounter As Integer = 0
    ''' <summary>
    ''' Makes a layerless hurricane snapshot trigger only one synthetic refresh; it is reset once
    ''' layers come back.
    ''' </summary>
    Private Shared hurricanesynthrefresh As Boolean = False
    ''' <summary>
    ''' variableCounter counts calls since the last random direction pick, variableDelay is how many
    ''' calls that pick is held, and variableTarget is the held direction. A value of -1 forces a
    ''' new pick.
    ''' </summary>
    Private Shared variableCounter As Integer = -1
    Private Shared variableTarget As Integer = 0
    Private Shared variableDelay As Integer = 0
    ''' <summary>
    ''' Builds and registers one routeStations record for each leg from waypoint i to i + 1. The
    ''' loop stops at Length - 2 so that i + 1 stays in range, so a plan with fewer than two
    ''' waypoints adds nothing. A leg that starts at a waypoint whose ICAO matches the destination
    ''' airport is skipped. Within a leg, waypointDist and courseReq must be set before
    ''' createStations reads them. The parameter shadows the shared currFPData field.
    ''' </summary>
    Public Shared Sub CreateRouteStations(ByVal currFPData As FlightPlan.FPStruct)
        If Not currFPData.Waypoints Is Nothing Then
            RouteStationsActive = True
            For i As Integer = 0 To currFPData.Waypoints.Length - 2
                If Not currFPData.Waypoints(i).ICAO = currFPData.Destination.AirportICAO Then
                    Dim currLat, currLon, nextLat, nextLon As Single
                    currLat = currFPData.Waypoints(i).DecLat
                    currLon = currFPData.Waypoints(i).DecLon
                    nextLat = currFPData.Waypoints(i + 1).DecLat
                    nextLon = currFPData.Waypoints(i + 1).DecLon
                    waypointDist = LLFuncs.Calculate_Distance(currLat, currLon, nextLat, nextLon)
                    getNextCourse(currLat, currLon, nextLat, nextLon)
                    createStations(currLat, currLon)
                    mRouteStations.waypoint = currFPData.Waypoints(i).ICAO
                    ' The record is a structure, so the call receives a copy. ReDim Preserve for
                    ' the next leg allocates new arrays rather than resizing these in place.
                    ASA_VirtualStations.addSmoothingStations(mRouteStations)
                End If
            Next
            RouteStationsActive = False
        End If
    End Sub
    Private Shared Sub getNextCourse(ByVal currlat As Single, ByVal currlon As Single, ByVal nextlat As Single, ByVal nextlon As Single)
        courseReq = CInt(LLFuncs.Calculate_Bearing(currlat, currlon, nextlat, nextlon))
    End Sub
    ''' <summary>
    ''' Places stationcount evenly spaced points along the leg. Each point is advanced from the
    ''' previous one by the spacing on the leg's starting bearing, so the advances add up to the leg
    ''' length. For each point it also stores a right point and a left point ten miles abeam.
    ''' </summary>
    Private Shared Sub createStations(ByVal currLat As Single, ByVal currLon As Single)
        Dim lat1 As Single
        Dim lon1 As Single
        Dim d As Single
        Dim brng As Single
        Dim lat2 As Single
        Dim lon2 As Single
        Dim startstationDist As Integer
        Dim stationcount As Integer = CInt(waypointDist / 10.0F)
        Dim modulus As Single

        ' A leg over ten with a remainder gets an extra station so spacing stays at or under ten,
        ' because CInt can round down. For 34, CInt gives 3, plus 1 makes 4 stations 8.5 apart.
        ' For 25, CInt(2.5) rounds to even 2, plus 1 makes 3 stations about 8.33 apart. Exactly 30
        ' gives 3 stations 10 apart.
        If waypointDist > 10.0F And waypointDist Mod 10.0F > 0.0F Then
            stationcount = stationcount + 1
        End If
        ' A leg that rounds to 0 stations, e.g. 4, still gets one station at its far end.
        If stationcount < 1 Then stationcount = 1
        modulus = waypointDist / stationcount

        ' Spacing converted to radians of arc, treating one unit as one arc-minute (pi radians =
        ' 10800 minutes), i.e. nautical miles.
        d = CSng(modulus * (pi / 10800.0))
        brng = CSng(pi / 180.0 * courseReq)

        For startstationDist = 0 To stationcount - 1
            ' Both branches negate the longitude, so the formulas below work on the opposite sign;
            ' the flip after the computation restores it.
            If currLon < 1 Then currLon = currLon * -1 Else currLon = currLon / -1
            lat1 = CSng(currLat / 57.29577951)
            lon1 = CSng(currLon / 57.29577951)
            Try
                ' Spherical destination-point formula for the new latitude, from the start
                ' latitude, angular distance and bearing.
                lat2 = CSng(Asin(Sin(lat1) * Cos(d) + Cos(lat1) * Sin(d) * Cos(brng)))
                Dim a As Single = CSng(Atan2(Sin(brng) * Sin(d) * Cos(lat1), Cos(d) - Sin(lat1) * Sin(lat2)))
                ' Mod binds tighter than + and -, so pi Mod (2.0 * pi) is pi and the expression
                ' reduces to lon1 - a. With the longitude negated before and after, this equals
                ' adding a to the real longitude, the usual destination-point step.
                lon2 = CSng(lon1 - a + pi Mod (2.0 * pi) - pi)
            Catch ex As Exception
            End Try
            ' The results become the start of the next pass, so each station is measured from the
            ' previous one.
            currLat = CSng(lat2 * 57.29577951)
            currLon = CSng(lon2 * 57.29577951)
            If currLon < 1 Then currLon = currLon * -1 Else currLon = currLon / -1
            mStation.lat = currLat
            mStation.lon = currLon
            ' ReDim Preserve to index startstationDist also trims arrays that a longer previous
            ' leg left behind, so each array ends with exactly stationcount entries. It allocates
            ' a new array, so records already handed off keep their own arrays.
            ReDim Preserve mRouteStations.centerStations(startstationDist)
            ' station is a structure, so this stores a copy before createRightStation overwrites
            ' mStation.
            mRouteStations.centerStations(startstationDist) = mStation
            ' The side points are offset from the center point just stored, not from the start of
            ' the leg.
            createRightStation(currLat, currLon)
            ReDim Preserve mRouteStations.rightStations(startstationDist)
            mRouteStations.rightStations(startstationDist) = mStation
            createLeftStation(currLat, currLon)
            ReDim Preserve mRouteStations.leftStations(startstationDist)
            mRouteStations.leftStations(startstationDist) = mStation
        Next startstationDist
    End Sub
    ''' <summary>
    ''' Computes the point ten arc-minutes from the given point, on the bearing 90 degrees
    ''' counterclockwise of courseReq, and leaves it in mStation for the caller to copy. It uses the
    ''' same negated-longitude destination formula as createStations.
    ''' </summary>
    Private Shared Sub createLeftStation(ByVal currlat As Single, ByVal currlon As Single)
        Dim lat1 As Single
        Dim lon1 As Single
        Dim d As Single
        Dim rightOffset As Single
        Dim brng As Single
        Dim lat2 As Single
        Dim lon2 As Single
        If currlon < 1 Then currlon = currlon * -1 Else currlon = currlon / -1
        d = CSng(10.0 * pi / 10800.0)
        ' Keeps the bearing within 1 to 360. Course 30 gives 300, and course 90 gives 360 rather
        ' than 0, which points the same way.
        If courseReq - 90 > 0 Then
            rightOffset = courseReq - 90
        Else
            rightOffset = courseReq + 270
        End If
        brng = CSng(pi / 180.0 * rightOffset)
        lat1 = CSng(currlat / 57.29577951)
        lon1 = CSng(currlon / 57.29577951)

        lat2 = CSng(Asin(Sin(lat1) * Cos(d) + Cos(lat1) * Sin(d) * Cos(brng)))
        Dim tempval As Single = CSng(Atan2(Sin(brng) * Sin(d) * Cos(lat1), Cos(d) - Sin(lat1) * Sin(lat2)))
        lon2 = CSng(lon1 - tempval + pi Mod (2.0 * pi) - pi)
        currlat = CSng(lat2 * 57.29577951)
        currlon = CSng(lon2 * 57.29577951)
        If currlon < 1 Then currlon = currlon * -1 Else currlon = currlon / -1
        mStation.lat = currlat
        mStation.lon = currlon
    End Sub
    ''' <summary>
    ''' Same as createLeftStation, but the bearing is 90 degrees clockwise of courseReq.
    ''' </summary>
    Private Shared Sub createRightStation(ByVal currlat As Single, ByVal currlon As Single)
        Dim lat1 As Single
        Dim lon1 As Single
        Dim d As Single
        Dim leftoffset As Single
        Dim lat2 As Single
        Dim lon2 As Single
        Dim brng As Single
        If currlon < 1 Then currlon = currlon * -1 Else currlon = currlon / -1
        d = CSng(10.0 * pi / 10800.0)
        ' Wraps the bearing into 0 to 359: course 300 gives 30, and course 270 gives 0.
        If courseReq + 90 < 360 Then
            leftoffset = courseReq + 90
        Else
            leftoffset = courseReq - 270
        End If
        brng = CSng(pi / 180.0 * leftoffset)
        lat1 = CSng(currlat / 57.29577951)
        lon1 = CSng(currlon / 57.29577951)

        lat2 = CSng(Asin(Sin(lat1) * Cos(d) + Cos(lat1) * Sin(d) * Cos(brng)))
        Dim a As Single = CSng(Atan2(Sin(brng) * Sin(d) * Cos(lat1), Cos(d) - Sin(lat1) * Sin(lat2)))
        lon2 = CSng(lon1 - a + pi Mod (2.0 * pi) - pi)
        currlat = CSng(lat2 * 57.29577951)
        currlon = CSng(lon2 * 57.29577951)
        If currlon < 1 Then currlon = currlon * -1 Else currlon = currlon / -1
        mStation.lat = currlat
        mStation.lon = currlon
    End Sub
    ''' <summary>
    ''' Runs one easing step for wind, temperature and pressure. With the option off, it disables
    ''' the override and returns. Otherwise it refreshes thiswx on the sctr counter, picks a layer
    ''' by altitude and derives targets, with gust, variable-direction, temperature and lock
    ''' adjustments. Each output then moves toward its target by at most a fixed rate, and direction
    ''' and speed are published. When the snapshot has no layers, nothing is published and EnableDWC
    ''' keeps its previous value.
    ''' </summary>
    Public Shared Sub DWC_Process()
        If Not ASAOptions("ASAEnableDWC") Then
            ASA_SCAccess.EnableDWC = False
            Exit Sub
        End If
        Dim Is_HighSpeed As Boolean = False
        Dim do_cloudyturbdet As Boolean
        ' Per-call step sizes: knots of speed, degrees of temperature, pressure units and degrees
        ' of direction.
        Dim windspeed_rateplus As Single = 1.0
        Dim windspeed_rateminus As Single = 1.0
        Dim windtemp_taper As Single = 0.4
        Dim windbaro_taper As Single = 0.25
        Dim windir_rate As Single = 1.0

        ' Pressure converges quickly on the ground (10 per call) and slowly in the air (0.1 per
        ' call).
        If FS_SimOnGround Then
            windbaro_taper = 10.0
        Else
            windbaro_taper = 0.1
        End If
        ' In global mode, wind speed and temperature change more slowly.
        If bASASwitchtoGlobal Then
            windspeed_rateplus = 0.5
            windspeed_rateminus = 0.5
            windtemp_taper = 0.3
        End If

        Is_HighSpeed = False
        do_cloudyturbdet = False
        ' thiswx.ICAOID is Nothing before any fetch, which forces a fetch on the first call.
        If sctr >= slmt Or thiswx.ICAOID Is Nothing = True Then
            sctr = 0
            thiswx = ASA_Interpolation.NewGetInterpolatedWx(FS_Latitude, FS_Longitude, WorldData.Station.ClosestStations.Closest.ICAOID, False, False)
        Else
            sctr += 1
        End If
        If thiswx.Layers Is Nothing Then
            ' A layerless snapshot whose ICAOID starts with HURR triggers one synthetic weather
            ' refresh and ends this call.
            If thiswx.ICAOID.StartsWith("HURR") And hurricanesynthrefresh = False Then
                hurricanesynthrefresh = True
                ASA_Synthesis.RefreshWx(False)
                PeldaTo.DraroFen_Logging.LogMessage(ASAAppData, "Refreshed Synthetic Wx due to hurricane end", "ASA Message: ", True, True)
                Exit Sub
            End If
        Else
            hurricanesynthrefresh = False
            Dim Ceilyr As Integer = 0
            Dim duffilsim As Boolean = False
            'target winds and wx altitude levels
            Select Case CInt(FS_Altitude)
                Case 0 To 1500
                    Ceilyr = 0
                    duffilsim = True
                Case 1501 To 4500
                    Ceilyr = 1
                Case 4501 To 7500
                    Ceilyr = 2
                Case 7501 To 10500
                    Ceilyr = 3
                Case 10501 To 15000
                    Ceilyr = 4
                Case 15001 To 21000
                    Ceilyr = 5
                Case 21001 To 26000
                    Ceilyr = 6
                Case 26001 To 32000
                    Ceilyr = 7
                Case 32001 To 36000
                    Ceilyr = 8
                Case 36001 To 40000
                    Ceilyr = 9
                Case 40001 To 46000
                    Ceilyr = 10
                Case 46001 To 99999
                    Ceilyr = 11
                Case Else
                    Ceilyr = 0
                    duffilsim = True
            End Select
            If Not WorldData.Station.ClosestStations.WithinRange Is Nothing Then
                ' Within 4000 of the nearest station's field elevation (converted from meters),
                ' the surface layer is used whatever the band. For example, at 5200 over a 1500 m
                ' field (about 4921), the difference is about 279, so layer 0 is used.
                If FS_Altitude - AvMath.Conversion.MetersToFeet(WorldData.Station.IndexedStationData(WorldData.Station.ClosestStations.Closest.StationLIndex).StationData(WorldData.Station.ClosestStations.Closest.StationDataIndex).ElevationM) < 4000 Then
                    Ceilyr = 0
                    duffilsim = True
                End If
            End If

            sTargWindDir = thiswx.Layers(Ceilyr).DirectionT
            sTargWindSpeed = thiswx.Layers(Ceilyr).SpeedKT
            sTargTemp = thiswx.Layers(Ceilyr).Temperature
            sTargBaroQNH = thiswx.AltimeterQNH

            'gusts
            If thiswx.Layers(Ceilyr).GustingToKT > 0 Then
                ' A gust replaces the target speed with a random integer from the steady speed to
                ' the gust value inclusive; Random.Next excludes its upper bound, hence the + 1. A
                ' gust value not above the steady speed is treated as an increment, so 15 gusting
                ' 5 gives 15 to 20.
                Dim gustmin, gustmax, gustrand As Integer
                gustmin = thiswx.Layers(Ceilyr).SpeedKT
                gustmax = thiswx.Layers(Ceilyr).GustingToKT
                If gustmax <= gustmin Then
                    gustmax = gustmin + gustmax
                End If

                gustrand = ASA_Synthesis.SynRand.Next(gustmin, gustmax + 1)

                sTargWindSpeed = gustrand
            End If
            '***VARIABLES***
            If thiswx.Layers(Ceilyr).IsVariable Then
                If variableCounter >= variableDelay Or variableCounter < 0 Then
                    variableDelay = ASA_Synthesis.SynRand.Next(5, 50)
                    Dim varl0 As Integer
                    Dim varh0 As Integer
                    Dim actualhighdiff As Integer
                    Dim highdiff As Integer
                    Dim highrand0 As Integer

                    ' Bounds over 180 are shifted down by 360 so that a range across north is
                    ' measured the short way. For example, 340 to 020 becomes -20 to 20, a span of
                    ' 40 and a half of 20, so the offset is drawn from -20 to 20.
                    If thiswx.Layers(Ceilyr).VariableTLow > 180 Then
                        varl0 = thiswx.Layers(Ceilyr).VariableTLow - 360
                    Else
                        varl0 = thiswx.Layers(Ceilyr).VariableTLow
                    End If
                    If thiswx.Layers(Ceilyr).VariableTHigh > 180 Then
                        varh0 = thiswx.Layers(Ceilyr).VariableTHigh - 360
                    Else
                        varh0 = thiswx.Layers(Ceilyr).VariableTHigh
                    End If

                    actualhighdiff = CInt(Abs(varh0 - varl0))
                    highdiff = CInt(actualhighdiff / 2.0)

                    highrand0 = ASA_Synthesis.SynRand.Next(0 - highdiff, highdiff + 1)
                    sTargWindDir = sTargWindDir + highrand0
                    If sTargWindDir > 359.0 Then sTargWindDir -= 360
                    If sTargWindDir < 0.0 Then sTargWindDir += 360

                    variableTarget = CInt(sTargWindDir)

                    variableCounter = 0
                Else
                    variableCounter += 1
                    sTargWindDir = variableTarget
                End If
            Else
                variableCounter = -1
            End If

            'reduce winds in turbulence
            If FS_GroundAltitude < 3000 Then
                If thiswx.Layers(Ceilyr).IsVariable = True Or thiswx.Layers(Ceilyr).GustingToKT > 0 Then
                    do_cloudyturbdet = True
                End If
            End If
            If do_cloudyturbdet = True Then
                Dim wturb_min As Integer = CInt(ASAOptions("ASAWindsTurbMin") / 10)
                Dim wturb_max As Integer = CInt(ASAOptions("ASAWindsTurbRatio") / 10)
                Dim windx_diff As Integer = ASA_Synthesis.SynRand.Next(wturb_min, wturb_max + 1)
                If windx_diff > 0 Then
                    windir_rate *= (windx_diff * 2)

                End If
            End If
            ' With surface winds disabled, above 2000 the target becomes calm from 0.
            If ASAOptions("ASAWindsDisableSurface") = True And FS_GroundAltitude > 2000 Then
                sTargWindSpeed = 0.0
                sTargWindDir = 0.0
            End If

            '***Temp calculation between two layers***
            If Ceilyr > 0 And Ceilyr < 11 Then
                Dim lowayr As Integer = 2
                Dim hiayr As Integer = 1
                Select Case CInt(FS_Altitude)
                    Case 0 To 3000
                        hiayr = 0
                        lowayr = 1
                    Case 3001 To 6000
                        hiayr = 1
                        lowayr = 2
                    Case 6001 To 9000
                        hiayr = 2
                        lowayr = 3
                    Case 9001 To 12000
                        hiayr = 3
                        lowayr = 4
                    Case 12001 To 18000
                        hiayr = 4
                        lowayr = 5
                    Case 18001 To 24000
                        hiayr = 5
                        lowayr = 6
                    Case 24001 To 30000
                        hiayr = 6
                        lowayr = 7
                    Case 30001 To 34000
                        hiayr = 7
                        lowayr = 8
                    Case 34001 To 39000
                        hiayr = 8
                        lowayr = 9
                    Case 39001 To 44000
                        hiayr = 9
                        lowayr = 10
                    Case 44001 To 49000
                        hiayr = 10
                        lowayr = 11
                    Case Else
                        hiayr = 10
                        lowayr = 11
                End Select

                Dim UpperT = thiswx.Layers(hiayr).Temperature
                Dim LowerT = thiswx.Layers(lowayr).Temperature
                Dim LayerdiffA = thiswx.Layers(hiayr).AltitudeFT - thiswx.Layers(lowayr).AltitudeFT
                Dim LayerRateofChangeT = (UpperT - LowerT) / LayerdiffA
                Dim LocalT = UpperT + LayerRateofChangeT * Abs(FS_Altitude - thiswx.Layers(hiayr).AltitudeFT)
                sTargTemp = LocalT
            End If

            'temperature offset in upper layers
            If FS_Altitude > 10000 And FS_Altitude < 50000 And sTargTemp > 0 Then
                Dim tempsafetaper As Single = 0.6
                Dim safetemp As Single
                Dim templayeradj As Single
                templayeradj = thiswx.Layers(0).Temperature
                safetemp = templayeradj - (FS_Altitude / 1000 * (2.2 * tempsafetaper))
                If sTargTemp > safetemp Then sTargTemp = safetemp
            End If
            ' Above 52000 the target follows layer 11, falling one degree per thousand above
            ' 52000, clamped to between -72 and -20.
            If FS_Altitude > 52000 Then
                Dim maxlayertemp As Single = -72
                Dim minlayertemp As Single = -20
                Dim upperlayeradj As Single
                upperlayeradj = thiswx.Layers(11).Temperature
                upperlayeradj = upperlayeradj - ((FS_Altitude - 52000) / 1000 * 1)
                If upperlayeradj > minlayertemp Then upperlayeradj = minlayertemp
                If upperlayeradj < maxlayertemp Then upperlayeradj = maxlayertemp
                sTargTemp = upperlayeradj
            End If
            ' Above 66000 this replaces the result of the previous block: layer 11 less 9.8,
            ' rising 0.5 per thousand above 66000, clamped to between -75 and -10.
            If FS_Altitude > 66000 Then
                Dim absolutetoptemp As Single = -75
                Dim minuppertemp As Single = -10
                Dim sontopTemp As Single
                sontopTemp = thiswx.Layers(11).Temperature - 9.8
                sontopTemp = sontopTemp + ((FS_Altitude - 66000) / 1000 * 0.5)
                If sontopTemp > minuppertemp Then sontopTemp = minuppertemp
                If sontopTemp < absolutetoptemp Then sontopTemp = absolutetoptemp
                sTargTemp = sontopTemp
            End If
            'locked winds in PUA
            If ASAOptions("ASAEnablePUALock") = True Then
                If Ceilyr = 0 Then
                    sTargWindDir = ASA_WeatherOutput.LockWindDir
                    sTargWindSpeed = ASA_WeatherOutput.LockWindSpeed
                Else
                    If Not FlightPlan.FlightPlanData.Destination.AirportICAO Is Nothing And bASASwitchtoGlobal = True Then
                        Dim currLat As Single = CSng(FS_Latitude)
                        Dim currLon As Single = CSng(FS_Longitude)
                        Dim desLat As Single = FlightPlan.FlightPlanData.Destination.AirportDecimalLat
                        Dim desLon As Single = FlightPlan.FlightPlanData.Destination.AirportDecimalLon
                        Dim distDes As Single = LLFuncs.Calculate_Distance(currLat, currLon, desLat, desLon)
                        If distDes < 120 Then
                            sTargWindDir = ASA_WeatherOutput.LockWindDir
                        End If
                    End If
                End If
            End If

            'do the smooth winds etc
            If sLastTemp <> sTargTemp Then

                If sLastTemp < sTargTemp Then
                    sLastTemp += windtemp_taper
                    If sLastTemp > sTargTemp Then sLastTemp = sTargTemp
                Else
                    sLastTemp -= windtemp_taper
                    If sLastTemp < sTargTemp Then sLastTemp = sTargTemp
                End If
            End If
            If sLastBaroQNH <> sTargBaroQNH Then

                If sLastBaroQNH < sTargBaroQNH Then
                    sLastBaroQNH += windbaro_taper
                    If sLastBaroQNH > sTargBaroQNH Then sLastBaroQNH = sTargBaroQNH
                Else
                    sLastBaroQNH -= windbaro_taper
                    If sLastBaroQNH < sTargBaroQNH Then sLastBaroQNH = sTargBaroQNH
                End If
            End If
            ' Speed gaps under one knot snap to the target; larger gaps step by the rate and are
            ' clamped at the target.
            If Abs(sLastWindSpeed - sTargWindSpeed) >= 1.0 Then
                If sLastWindSpeed < sTargWindSpeed Then
                    sLastWindSpeed += windspeed_rateplus
                    If sLastWindSpeed > sTargWindSpeed Then sLastWindSpeed = sTargWindSpeed
                Else
                    sLastWindSpeed -= windspeed_rateminus
                    If sLastWindSpeed < sTargWindSpeed Then sLastWindSpeed = sTargWindSpeed
                End If
            Else
                sLastWindSpeed = sTargWindSpeed
            End If
            ' Normalizes the target to 0 to 359 before the turn direction is chosen.
            If sTargWindDir > 359.0 Then sTargWindDir -= 360.0
            If sTargWindDir < 0.0 Then sTargWindDir += 360.0
            If Abs(sLastWindDir - sTargWindDir) >= 1.0 Then
                ' Acw is the counterclockwise gap and Cw the clockwise gap, both folded into 0 to
                ' 359; the smaller one wins, and ties go clockwise. For example, with last 350 and
                ' target 10, Acw is 340 and Cw is 20, so the direction rises 351, 352 and so on to
                ' 359, then 360 wraps to 0.
                Dim Acw As Integer = CInt(sLastWindDir - sTargWindDir)
                If Acw < 0 Then Acw += 360
                If Acw > 359 Then Acw -= 360
                Dim Cw As Integer = CInt(sTargWindDir - sLastWindDir)
                If Cw < 0 Then Cw += 360
                If Cw > 359 Then Cw -= 360
                Dim Go_CC As Boolean = False
                If Acw < Cw Then
                    Go_CC = True
                End If
                Dim deltawind As Single
                deltawind = sLastWindDir
                If Go_CC = True Then
                    deltawind = deltawind - windir_rate
                Else
                    deltawind = deltawind + windir_rate
                End If
                If deltawind < 0.0 Then deltawind += 360.0
                If deltawind > 359.0 Then deltawind -= 360.0
                sLastWindDir = deltawind
            Else
                sLastWindDir = sTargWindDir
            End If
            ' At layer 0, the smoothed speed is capped at the configured maximum after easing.
            If duffilsim And sLastWindSpeed > CSng(ASAOptions("ASADownloadWindsMaxLayerWindspeed")) Then
                sLastWindSpeed = ASAOptions("ASADownloadWindsMaxLayerWindspeed")
            End If
            ' On the first pass with layer data, the outputs jump to the targets instead of easing
            ' in from their start-up values.
            If firstset = True Then
                firstset = False
                sLastWindDir = sTargWindDir
                sLastWindSpeed = sTargWindSpeed
                sLastTemp = sTargTemp
                sLastBaroQNH = sTargBaroQNH
            End If
            ' Outputs are rounded to whole degrees and knots.
            ASA_SCAccess.DWC_Dir = CInt(sLastWindDir)
            ASA_SCAccess.DWC_Speed = CInt(sLastWindSpeed)
            ASA_SCAccess.EnableDWC = True
        End If
    End Sub
    ''' <summary>
    ''' Runs one easing step for visibility in statute miles. With the option off, it disables the
    ''' override and returns. On refresh calls it fetches weather into the shared thiswx and builds
    ''' a target from reported visibility, blended by altitude and limited by an in-cloud cap. On
    ''' every call it steps sLastVisSM toward the target and publishes it in meters.
    ''' </summary>
    Public Shared Sub DVC_Process()
        If ASAOptions("ASAEnableDVC") = False Then
            ASA_SCAccess.EnableDVC = False
            Exit Sub
        End If

        Dim windiv_rate As Single = 0.5
        Dim clouddet_alt As Integer
        Dim layer As Single
        Dim taper, modtaper As Boolean

        'set the attitude change approach and rate
        If sLastVisSM < 5 Then
            windiv_rate = 0.4
        ElseIf sLastVisSM >= 5 And sLastVisSM <= 10 Then
            windiv_rate = 0.5
        ElseIf sLastVisSM >= 10.1 And sLastVisSM <= 20 Then
            windiv_rate = 1.7
        ElseIf sLastVisSM >= 20.1 And sLastVisSM <= 50 Then
            windiv_rate = 2.2
        ElseIf sLastVisSM >= 50.1 And sLastVisSM <= 100 Then
            windiv_rate = 4.2
        ElseIf sLastVisSM > 100 Then
            windiv_rate = 10
        Else
            windiv_rate = 0.7
        End If
        ' The target is refreshed on the first call and on every sixth call, once vctr reaches
        ' vlmt. Between refreshes the easing below still runs.
        If vctr >= vlmt Or firstsetv = True Then
            vctr = 0
            thiswx = ASA_Interpolation.NewGetInterpolatedWx(FS_Latitude, FS_Longitude, WorldData.Station.ClosestStations.Closest.ICAOID, False, False)
            '***
            Dim layer5 As Single = 8
            Dim layer4 As Single = 5
            Dim layer3 As Single = 3
            Dim layer2 As Single = 0.25
            taper = False
            Dim dvc_maxvisinfeet As Single = 5
            If ASAOptions("ASAEnableDVC") = True Then
                modtaper = False
                ' In-cloud cap: an overcast layer (coverage 8) within 9000 above the chosen cloud
                ' base sets modtaper. The second cloud is chosen instead of the first when the fog
                ' bypass option is on, visibility is at most 2.9 and that second layer is
                ' overcast.
                If ASAOptions("ASAEnableInCloudAdjustments") = True Then
                    If thiswx.Clouds Is Nothing = False AndAlso thiswx.Clouds.Length > 1 Then
                        Dim cloudpointer As Integer = 0
                        If ASAOptions("ASADisableCloudBypassFG") = True And thiswx.VisibilitySM <= 2.9 And thiswx.Clouds(1).Coverage = 8 Then
                            cloudpointer = 1
                        Else
                            cloudpointer = 0
                        End If
                        If FS_GroundAltitude >= thiswx.Clouds(cloudpointer).BaseAltitudeFT And FS_GroundAltitude <= thiswx.Clouds(cloudpointer).BaseAltitudeFT + 9000 And thiswx.Clouds(cloudpointer).Coverage = 8 Then
                            modtaper = True
                        End If
                    End If
                    If FS_InCloud = True Or modtaper = True Then
                        If Not thiswx.Clouds Is Nothing Then
                            Dim i, ii As Integer
                            ii = 0
                            ' ii ends as the last cloud in the array whose base is at or below
                            ' FS_GroundAltitude, or 0 if there is none.
                            For i = 0 To UBound(thiswx.Clouds)
                                If FS_GroundAltitude >= thiswx.Clouds(i).BaseAltitudeFT Then
                                    ii = i
                                End If
                            Next i

                            ' Coverage picks the visibility cap: 0 to 2 gives 8, 3 to 4 gives 5, 5
                            ' to 7 gives 3 and overcast gives 0.25. modtaper forces 0.25.
                            Select Case thiswx.Clouds(ii).Coverage
                                Case 0 To 2
                                    dvc_maxvisinfeet = layer5
                                Case 3 To 4
                                    dvc_maxvisinfeet = layer4
                                Case 5 To 7
                                    dvc_maxvisinfeet = layer3
                                Case 8
                                    dvc_maxvisinfeet = layer2
                            End Select
                            'special if FG scattered indicator
                            If modtaper = True Then dvc_maxvisinfeet = layer2
                            ' Cloud type sets how far above the base the cap applies, 500 by
                            ' default. taper is on only inside that band. modtaper forces it on,
                            ' the fog option forces it off inside the first layer's thickness, and
                            ' coverage below 5 turns it off.
                            clouddet_alt = 500
                            Select Case thiswx.Clouds(ii).TypeCloud
                                Case 1
                                    clouddet_alt = 100
                                Case 8
                                    clouddet_alt = 1000
                                    If modtaper = True Then clouddet_alt = 2000
                                Case 9
                                    clouddet_alt = 4000
                                Case 10
                                    clouddet_alt = 7000
                            End Select
                            If FS_GroundAltitude >= thiswx.Clouds(ii).BaseAltitudeFT And FS_GroundAltitude <= thiswx.Clouds(ii).BaseAltitudeFT + clouddet_alt Then
                                taper = True
                            Else
                                taper = False
                            End If
                            If modtaper = True Then taper = True
                            If ASAOptions("ASADisableCloudBypassFG") = True And thiswx.VisibilitySM <= 2.9 And FS_GroundAltitude >= thiswx.Clouds(0).BaseAltitudeFT And FS_GroundAltitude <= thiswx.Clouds(0).BaseAltitudeFT + thiswx.Clouds(0).ThicknessFT Then
                                taper = False
                            End If
                            If thiswx.Clouds(ii).Coverage < 5 Then taper = False
                        End If
                    End If
                End If
            End If 'enableDVC

            'end Of DVC***
            Dim thisvis As Single
            thisvis = thiswx.VisibilitySM
            ' Reported visibility is first clamped to the configured range.
            If thisvis < CSng(ASAOptions("ASADownloadVisibilityAdjustmentMin")) Then thisvis = CSng(ASAOptions("ASADownloadVisibilityAdjustmentMin"))
            If thisvis > CSng(ASAOptions("ASADownloadVisibilityAdjustmentMax")) Then thisvis = CSng(ASAOptions("ASADownloadVisibilityAdjustmentMax"))
            Dim layer0 As Single = CSng(ASAOptions("ASADownloadVisibilityFromEndNear"))
            Dim layern As Single = 0.0
            layer = CSng(FS_Altitude - FS_GroundAltitude)
            Dim upgradeto As Integer = 7000
            ' Val turns a non-numeric setting into 0, which the clamp below raises to 5000; the
            ' result always stays within 5000 to 90000.
            Try
                upgradeto = CInt(Val(ASAOptions("ASADownloadVisibilityUpgradeTo")))
            Catch ex As Exception
                upgradeto = 7000
            End Try
            If upgradeto < 5000 Then upgradeto = 5000
            If upgradeto > 90000 Then upgradeto = 90000
            ' Below 3000, the target is the clamped visibility. From 3000 to upgradeto it rises
            ' linearly to layer0, and above that it is layer0. For example, with visibility 5,
            ' layer0 60 and upgradeto 7000, at 5000 the slope is 55 / 4000 = 0.01375 and the
            ' target is 5 + 2000 * 0.01375 = 32.5.
            Select Case CInt(FS_GroundAltitude)
                Case Is < 3000
                    layern = thisvis
                Case 3000 To upgradeto
                    Dim layerdiff, layeralt As Single
                    layerdiff = (layer0 - thisvis) / (upgradeto - 3000)
                    layeralt = CSng(FS_GroundAltitude)
                    layern = thisvis + (layeralt - 3000.0) * layerdiff
                Case Is > upgradeto
                    layern = layer0
            End Select
            sTargVisSM = layern
            ' The in-cloud cap applies only when taper was set on this refresh.
            If taper = True And sTargVisSM > dvc_maxvisinfeet Then
                sTargVisSM = dvc_maxvisinfeet
            End If
            '***
        Else
            vctr += 1
        End If
        ' Steps toward the target by windiv_rate without passing it; visibility never drops below
        ' 0.125.
        If sLastVisSM < sTargVisSM Then
            sLastVisSM += windiv_rate
            If sLastVisSM > sTargVisSM Then sLastVisSM = sTargVisSM
        ElseIf sLastVisSM > sTargVisSM Then
            sLastVisSM -= windiv_rate
            If sLastVisSM < sTargVisSM Then sLastVisSM = sTargVisSM
        End If
        If sLastVisSM < 0.125 Then sLastVisSM = 0.125
        ' On the first call, visibility starts at the configured value clamped to 1 to 100,
        ' overriding the step just taken; later calls ease from there.
        If firstsetv = True Then
            firstsetv = False
            Dim vtaper As Integer = CInt(ASAOptions("ASADownloadVisibilityLayer00"))
            If vtaper < 1 Then vtaper = 1
            If vtaper > 100 Then vtaper = 100
            sLastVisSM = vtaper
        End If
        ' Published in meters.
        ASA_SCAccess.DVC_Vis = AvMath.Conversion.SMToMeters(sLastVisSM)
        ASA_SCAccess.EnableDVC = True
    End Sub
    ''' <summary>
    ''' Stations for one leg: three arrays of equal length, where index k is the k-th point along
    ''' the leg and its two points ten miles to either side. waypoint holds the ICAO of the leg's
    ''' first waypoint.
    ''' </summary>
    Structure routeStations
        Dim leftStations As station()
        Dim rightStations As station()
        Dim centerStations As station()
        Dim waypoint As String
    End Structure
    ''' <summary>
    ''' One point in decimal degrees.
    ''' </summary>
    Structure station
        Dim lat As Single
        Dim lon As Single
    End Structure
End Class
