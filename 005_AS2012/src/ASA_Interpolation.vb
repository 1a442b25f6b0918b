' Builds a weather record for any latitude and longitude from station observations already loaded
' into the shared Weather and Station tables, reading the flight-plan destination and ASA_Data
' options along the way. NewGetInterpolatedWx scans every indexed point and returns the requested
' station's own record when it carries altimeter, temperature and visibility. Otherwise it keeps
' the nearest station in each 90-degree bearing sector and blends them with distance-based integer
' weights. GetInterpolatedWx sends callers there unless ForceOldInterp is set, which is how
' NewGetInterpolatedWx falls back to an outward nearest-station search after an exception.
' SetNonSpecific trims a result on request, and CreateMetarString renders a record as METAR-style
' text.
Imports PeldaTo.HiFi_Logging
Imports AvMath
Imports System.Threading
Imports WorldData
Imports User_FlightPlan.FlightPlan
''' <summary>
''' Every member is Shared and no field is declared, so each call works only from the Weather,
''' Station, flight-plan and ASA_Data state it reads and from its own arguments.
''' </summary>
Public Class ASA_Interpolation
    ''' <summary>
    ''' Holds the candidates for one bearing sector, with three independent nearest picks. Aloft
    ''' takes any candidate station. Surface also needs a METAR longer than ten characters. Extended
    ''' needs the altimeter, temperature and visibility flags. Each Range is the CLng-rounded
    ''' distance of its pick, and 99999 means no pick was found.
    ''' </summary>
    Structure quadwxtype
        Dim AloftData As Weather.WeatherType
        Dim AloftRange As Long
        Dim SurfaceData As Weather.WeatherType
        Dim SurfaceRange As Long
        Dim ExtendedData As Weather.WeatherType
        Dim ExtendedRange As Long
    End Structure

    ''' <summary>
    ''' Takes the record ByVal, edits that parameter and returns it, so callers must use the return
    ''' value. Clouds with a base below 20000 ft are counted. With none, the whole list is dropped
    ''' and CloudsAbove20K is set. Otherwise the array is cut to that count.
    ''' </summary>
    Public Shared Function SetNonSpecific(ByVal tempwx As Weather.WeatherType) As Weather.WeatherType
        'Suppress Asterisk on low clouds
        If tempwx.Clouds IsNot Nothing Then
            Dim foundlow As Integer = 0
            For i As Integer = 0 To UBound(tempwx.Clouds)
                If tempwx.Clouds(i).BaseAltitudeFT < 20000 Then 'low cloud (20,000 ft defined as low)
                    foundlow += 1
                End If
            Next
            If foundlow = 0 Then
                tempwx.Clouds = Nothing
                tempwx.CloudsAbove20K = True
            ElseIf UBound(tempwx.Clouds) > foundlow - 1 Then
                ReDim Preserve tempwx.Clouds(foundlow - 1)
            End If
        End If

        'Suppress Asterisk on low visibility
        If tempwx.VisibilitySM > 10 Then tempwx.VisibilitySM = 10.1

        ' Visibility above 10 was just pinned to 10.1, which still exceeds 10, so
        ' CreateMetarString renders it through its more-than-10 branch rather than as a number.
        Return tempwx
    End Function

    ''' <summary>
    ''' Has three possible results. If the scan finds the requested station with altimeter,
    ''' temperature and visibility, that record is returned, or a stored hurricane record when one
    ''' is in range. Otherwise the result is blended from up to four sector stations. StationID both
    ''' identifies the direct record and gates all surface blending; without it, only the twelve
    ''' layers are synthesized. slowflag adds 1 ms sleeps during the scan. With the destination
    ''' override active, the result can instead be the destination's stored surface data carrying
    ''' the blended layers.
    ''' </summary>
    Public Shared Function NewGetInterpolatedWx(ByVal Latitude As Single, _
              ByVal Longitude As Single, _
              Optional ByVal StationID As String = Nothing, _
              Optional ByVal NonSpecific As Boolean = False, _
              Optional ByVal slowflag As Boolean = False _
              ) As Weather.WeatherType


        ' Any exception anywhere in the synthesis lands in the Catch at the end, which logs and
        ' reruns the request through the older search in GetInterpolatedWx.
        Try
            ' Collects a readable trail of how the result was chosen. It is stored in
            ' InterpolationInformation on whichever record is returned.
            Dim InterpInfo As String = String.Empty
            Dim usesource As Boolean = False
            'Override for Destination Airport Interpolation from departure Interpolation
            If User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportICAO IsNot Nothing Then
                If ASA_Data.ASAOptions("UseDestinationAsInterpolationSource") Then
                    Dim tdistance As Single = LLFuncs.Calculate_Distance(Latitude, Longitude, User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportDecimalLat, User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportDecimalLon)
                    ' Both conditions must hold: the point is within 128 of the destination (in
                    ' LLFuncs.Calculate_Distance units), and the requested station is not the
                    ' destination. VB compares a Nothing StationID as an empty string, so a
                    ' request without an ID counts as a different station.
                    If tdistance <= 128 And StationID <> User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportICAO Then
                        usesource = True
                    End If
                End If
            End If

            If usesource Then
                ' Station coordinates from the lookup are preferred. A lookup with no ICAOID falls
                ' back to the flight plan's decimal coordinates. From here on, every distance and
                ' bearing is measured from the destination rather than from the requested point.
                Dim tempstat As Station.StationStruct = Station.StationLookup(User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportICAO, False)
                If tempstat.ICAOID Is Nothing Then
                    Latitude = User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportDecimalLat
                    Longitude = User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportDecimalLon
                Else
                    Latitude = tempstat.Latitude
                    Longitude = tempstat.Longitude
                End If
                InterpInfo &= "With Interpolation based on coordinates for " & User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportICAO & " Airport"
            End If

            ' Bearing sectors from the interpolation point: index 0 takes bearings below 90, index
            ' 1 takes 90 to 180 inclusive, index 2 takes above 180 up to 270, and index 3 takes
            ' above 270.
            Dim quadwx(3) As quadwxtype  ' 0=N, clockwise in 90 degree sectors
            ' closestmetaridstr ends up holding the TAF text of the nearest station with a TAF,
            ' and closestmetarasstr the METAR text of the nearest station with a METAR. Both
            ' distances start at 99999, so the first real candidate replaces them.
            Dim closestmetaridstr As String = Nothing
            Dim closestmetardistance As Long = 99999
            Dim closestmetarasstr As String = Nothing
            Dim closestmetardistanceas As Long = 99999
            Dim closestqnh As Boolean = False
            Dim closestsm As Boolean = False
            ' These defaults survive only when no station with a METAR longer than five characters
            ' is seen before a direct match: synthesis time becomes now, and source time 20
            ' seconds earlier.
            Dim closestmetartime As DateTime = Now
            Dim closestmetarsourcetime As DateTime = DateAdd(DateInterval.Second, -20, closestmetartime)
            Dim InterpVals As New Weather.WeatherType

            'Initialize
            For i As Integer = 0 To 3
                ' 99999 makes any real distance smaller, so the first station in a sector fills
                ' each role. An untouched sector keeps 99999, which the weight formula later turns
                ' negative and the clamps raise to 1.
                quadwx(i).AloftRange = 99999
                quadwx(i).SurfaceRange = 99999
                quadwx(i).ExtendedRange = 99999

            Next

            ' Tracks the elevation of the nearest candidate station of any kind. Cloud bases of a
            ' direct match are later re-referenced to this elevation.
            Dim tempclosestrange As Long = 99999
            Dim ElevM As Single = 0
            ' Visits buckets 0 to 146 of IndexedPointData and skips empty ones. There is no early
            ' exit, so every record is examined even after a direct match.
            For f As Integer = 0 To 146
                If Weather.IndexedPointData(f).PointData IsNot Nothing Then
                    Dim LastRelease As Integer = 0
                    ' LastRelease climbs to 100 and then resets on the next record, so with
                    ' slowflag the scan sleeps 1 ms once per 101 records. Without slowflag, the
                    ' counter still runs but never sleeps.
                    Dim ReleaseFactor As Integer = 100  'how often to trigger Full Release of Thread in Long Loop
                    For r As Integer = 0 To UBound(Weather.IndexedPointData(f).PointData)
                        If LastRelease >= ReleaseFactor Then 'allow other processes to run
                            If slowflag Then Thread.Sleep(1)
                            LastRelease = 0
                        Else
                            LastRelease += 1
                        End If

                        Dim sdata As Weather.WeatherType = Weather.IndexedPointData(f).PointData(r)

                        'Check for Station itself, but only if the direct request has no METAR at all
                        If sdata.ICAOID = StationID AndAlso sdata.SourceStrings.METAR_Includes_Altimeter And sdata.SourceStrings.METAR_Includes_Temperature And sdata.SourceStrings.METAR_Includes_Visibility AndAlso Not usesource Then
                            InterpVals = sdata
                        End If

                        ' Only records with an ICAOID and at least seven layers (UBound above 5)
                        ' become candidates. The station table must also reach the record's
                        ' SIndex.
                        If Not sdata.ICAOID Is Nothing AndAlso Not sdata.Layers Is Nothing AndAlso UBound(sdata.Layers) > 5 AndAlso Station.IndexedStationData(f).StationData IsNot Nothing AndAlso UBound(Station.IndexedStationData(f).StationData) >= sdata.SIndex Then

                            Dim sta As Station.StationStruct = Station.IndexedStationData(sdata.LIndex).StationData(sdata.SIndex)

                            ' Distance and elevation tracking happen before any METAR or TAF test,
                            ' so ElevM comes from the nearest candidate even if it reports
                            ' nothing.
                            Dim tempdist As Single = LLFuncs.Calculate_Distance(Latitude, Longitude, sta.Latitude, sta.Longitude)
                            If tempdist < tempclosestrange Then
                                tempclosestrange = CLng(tempdist)
                                ElevM = sta.ElevationM
                            End If
                            ' Any candidate with TAF text longer than five characters competes for
                            ' nearest TAF. That text is later copied onto the result, whichever
                            ' path returns.
                            If sdata.SourceStrings.TAF IsNot Nothing AndAlso sdata.SourceStrings.TAF.Length > 5 Then
                                If tempdist < closestmetardistance Then
                                    closestmetardistance = CLng(tempdist)
                                    closestmetaridstr = sdata.SourceStrings.TAF
                                End If
                            End If
                            ' After a direct match fills InterpVals, later records skip the METAR
                            ' and sector bookkeeping but still update ElevM and the nearest TAF
                            ' above. The direct path returns before any blending, so the partially
                            ' filled sectors are never used.
                            If InterpVals.ICAOID Is Nothing Then  'we haven't gotten a Source Station yet
                                Dim CandidateAngletoPoint As Single = LLFuncs.Calculate_Bearing(Latitude, Longitude, sta.Latitude, sta.Longitude)
                                If sdata.SourceStrings.METAR IsNot Nothing AndAlso sdata.SourceStrings.METAR.Length > 5 Then
                                    If tempdist < closestmetardistanceas Then
                                        closestmetardistanceas = CLng(tempdist)
                                        closestmetarasstr = sdata.SourceStrings.METAR
                                        closestqnh = sdata.AltimeterReportingAsQNH
                                        closestmetartime = sdata.LastSynthesisUpdate
                                        closestmetarsourcetime = sdata.LastSourceUpdate
                                        ' Looks for a statute-mile visibility token among the
                                        ' first seven whitespace-separated tokens of the nearest
                                        ' METAR. Example: in a report whose fourth token is 10SM,
                                        ' tt reaches 3, closestsm becomes True and
                                        ' CreateMetarString later writes visibility in statute
                                        ' miles.
                                        Dim blank() As String = Split(closestmetarasstr)
                                        If blank IsNot Nothing Then
                                            Dim maxtokens As Integer = 6
                                            ' Caps the token scan at the last index for short
                                            ' reports. A four-token METAR has UBound 3, so tt runs
                                            ' 0 to 3.
                                            If maxtokens > UBound(blank) Then maxtokens = UBound(blank)
                                            For tt As Integer = 0 To maxtokens
                                                If blank(tt).EndsWith("SM") Then
                                                    closestsm = True
                                                    Exit For
                                                End If
                                            Next

                                        End If
                                    End If
                                End If

                                ' Within a sector, the three roles are picked independently. The
                                ' nearest station overall may be the Aloft pick while a farther
                                ' one with a longer METAR becomes the Surface pick.
                                If CandidateAngletoPoint < 90 Then  'Northeast
                                    If tempdist < quadwx(0).AloftRange Then
                                        quadwx(0).AloftRange = CLng(tempdist)
                                        quadwx(0).AloftData = sdata
                                    End If
                                    ' And binds tighter than AndAlso, so the distance test and
                                    ' null test combine first. The Length read is then reached
                                    ' only when the METAR text exists.
                                    If tempdist < quadwx(0).SurfaceRange And sdata.SourceStrings.METAR IsNot Nothing AndAlso sdata.SourceStrings.METAR.Length > 10 Then
                                        quadwx(0).SurfaceRange = CLng(tempdist)
                                        quadwx(0).SurfaceData = sdata
                                    End If
                                    ' Extended picks are the fallback source for visibility,
                                    ' altimeter, temperature and precipitation when a sector's
                                    ' Surface pick lacks the matching flag.
                                    If tempdist < quadwx(0).ExtendedRange And sdata.SourceStrings.METAR_Includes_Altimeter And sdata.SourceStrings.METAR_Includes_Temperature And sdata.SourceStrings.METAR_Includes_Visibility Then
                                        quadwx(0).ExtendedRange = CLng(tempdist)
                                        quadwx(0).ExtendedData = sdata
                                    End If
                                End If
                                ' Bearings of exactly 90 and 180 land in sector 1 and exactly 270
                                ' in sector 2, so each bearing falls in exactly one of the four
                                ' tests.
                                If CandidateAngletoPoint >= 90 And CandidateAngletoPoint <= 180 Then  'Southeast
                                    If tempdist < quadwx(1).AloftRange Then
                                        quadwx(1).AloftRange = CLng(tempdist)
                                        quadwx(1).AloftData = sdata
                                    End If
                                    If tempdist < quadwx(1).SurfaceRange And sdata.SourceStrings.METAR IsNot Nothing AndAlso sdata.SourceStrings.METAR.Length > 10 Then
                                        quadwx(1).SurfaceRange = CLng(tempdist)
                                        quadwx(1).SurfaceData = sdata
                                    End If
                                    If tempdist < quadwx(1).ExtendedRange And sdata.SourceStrings.METAR_Includes_Altimeter And sdata.SourceStrings.METAR_Includes_Temperature And sdata.SourceStrings.METAR_Includes_Visibility Then
                                        quadwx(1).ExtendedRange = CLng(tempdist)
                                        quadwx(1).ExtendedData = sdata
                                    End If
                                End If
                                If CandidateAngletoPoint > 180 And CandidateAngletoPoint <= 270 Then  'Southwest
                                    If tempdist < quadwx(2).AloftRange Then
                                        quadwx(2).AloftRange = CLng(tempdist)
                                        quadwx(2).AloftData = sdata
                                    End If
                                    If tempdist < quadwx(2).SurfaceRange And sdata.SourceStrings.METAR IsNot Nothing AndAlso sdata.SourceStrings.METAR.Length > 10 Then
                                        quadwx(2).SurfaceRange = CLng(tempdist)
                                        quadwx(2).SurfaceData = sdata
                                    End If
                                    If tempdist < quadwx(2).ExtendedRange And sdata.SourceStrings.METAR_Includes_Altimeter And sdata.SourceStrings.METAR_Includes_Temperature And sdata.SourceStrings.METAR_Includes_Visibility Then
                                        quadwx(2).ExtendedRange = CLng(tempdist)
                                        quadwx(2).ExtendedData = sdata
                                    End If
                                End If
                                If CandidateAngletoPoint > 270 Then  'Northwest
                                    If tempdist < quadwx(3).AloftRange Then
                                        quadwx(3).AloftRange = CLng(tempdist)
                                        quadwx(3).AloftData = sdata
                                    End If
                                    If tempdist < quadwx(3).SurfaceRange And sdata.SourceStrings.METAR IsNot Nothing AndAlso sdata.SourceStrings.METAR.Length > 10 Then
                                        quadwx(3).SurfaceRange = CLng(tempdist)
                                        quadwx(3).SurfaceData = sdata
                                    End If
                                    If tempdist < quadwx(3).ExtendedRange And sdata.SourceStrings.METAR_Includes_Altimeter And sdata.SourceStrings.METAR_Includes_Temperature And sdata.SourceStrings.METAR_Includes_Visibility Then
                                        quadwx(3).ExtendedRange = CLng(tempdist)
                                        quadwx(3).ExtendedData = sdata
                                    End If
                                End If
                            End If

                        End If


                    Next
                End If
            Next

            ' Direct path, taken when the requested station reported a complete METAR itself. No
            ' blending happens; only the hurricane override, NonSpecific trim, TAF copy and
            ' cloud-base adjustment apply.
            If Not InterpVals.ICAOID Is Nothing Then 'Closest Station within Range was Actual Reporting Station
                'Hurricane checks
                Dim decimalheading As Integer = ASA_Hurricanes.IndexToHurricaneWithinRange(Latitude, Longitude, 150)
                ' A return of 15 or less selects a stored landfall record keyed by that value
                ' padded to two digits (3 gives suffix H03). That record replaces the station's
                ' own data, and the TAF and cloud steps below then run on it.
                If decimalheading <= 15 Then
                    InterpVals = Weather.GetPointData("ASA_Hurricane_Landfall_H" & decimalheading.ToString("00"))
                End If
                If NonSpecific Then InterpVals = SetNonSpecific(InterpVals)

                InterpVals.SourceStrings.TAF = closestmetaridstr
                ' Converts cloud bases from the record's own station elevation to the nearest
                ' candidate's elevation. Example: a 3000 ft base at a 100 m station, with ElevM 0,
                ' becomes about 3328 ft. When the record's station is also the nearest, the two
                ' offsets cancel.
                Dim htoffset As Integer = CInt(Station.IndexedStationData(InterpVals.LIndex).StationData(InterpVals.SIndex).ElevationM)
                If (Not InterpVals.Clouds Is Nothing) Then
                    ' Clones the array first, so the loop writes into a copy rather than into the
                    ' array InterpVals was read with.
                    InterpVals.Clouds = CType(InterpVals.Clouds.Clone(), Weather.CloudType())
                    For c As Integer = 0 To UBound(InterpVals.Clouds)
                        Dim bfl As Integer = InterpVals.Clouds(c).BaseAltitudeFT + AvMath.Conversion.MetersToFeet(htoffset)
                        Dim bagl As Integer = bfl - AvMath.Conversion.MetersToFeet(ElevM)
                        InterpVals.Clouds(c).BaseAltitudeFT = bagl
                    Next
                End If
                InterpInfo &= "Actual Reporting Station selected at Inteprolation Point"
                InterpVals.InterpolationInformation = InterpInfo
                Return InterpVals
            End If

            ' Appends one entry per sector to InterpInfo, labelled N, E, S, W in index order. An
            ' empty sector shows range 99999 and no METAR text.
            Dim surfaceinterp As String = String.Empty
            For qq As Integer = 0 To 3
                Select Case qq
                    Case 0
                        surfaceinterp = "N"
                    Case 1
                        surfaceinterp = "E"
                    Case 2
                        surfaceinterp = "S"
                    Case 3
                        surfaceinterp = "W"
                End Select
                surfaceinterp &= " interpolated from "
                InterpInfo &= surfaceinterp & "Surface Range=" & quadwx(qq).SurfaceRange.ToString(My.Resources.FormatTwoDigitInteger)
                InterpInfo &= " " & quadwx(qq).SurfaceData.SourceStrings.METAR & " Airport"
            Next

            ' Starts from a fresh record. Fields not assigned below keep their defaults, including
            ' Clouds and the surface values when StationID is Nothing.
            Dim newwx As New Weather.WeatherType

            'Synthesize new Wx object
            Dim RANGEFACTOR As Integer = 10
            ' The nearest Surface range in any sector later gets a fixed weight of 10 and the
            ' farthest a weight of 1. An empty sector's 99999 becomes the farthest, so real
            ' stations keep their formula weights.
            Dim closementarst As Integer = 9999999
            Dim farmetarst As Integer = 0
            For mm As Integer = 0 To 3
                If quadwx(mm).SurfaceRange < closementarst Then closementarst = CInt(quadwx(mm).SurfaceRange)
                If quadwx(mm).SurfaceRange > farmetarst Then farmetarst = CInt(quadwx(mm).SurfaceRange)
            Next
            ' Same closest and farthest search over Extended ranges. It feeds the weights of
            ' sectors that fall back to their Extended pick.
            Dim closementarex As Integer = 9999999
            Dim farmetarex As Integer = 0
            For mm As Integer = 0 To 3
                If quadwx(mm).ExtendedRange < closementarex Then closementarex = CInt(quadwx(mm).ExtendedRange)
                If quadwx(mm).ExtendedRange > farmetarex Then farmetarex = CInt(quadwx(mm).ExtendedRange)
            Next
            ' The length test repeats the one applied during the scan, so any nearest TAF found
            ' there is carried onto the blended record.
            If closestmetaridstr IsNot Nothing AndAlso closestmetaridstr.Length > 5 Then newwx.SourceStrings.TAF = closestmetaridstr
            newwx.ZuluValidTime = DateAdd(DateInterval.Minute, -20, ASA_Data.StoreActiveTime) 'subtract 20 minutes to remove possibilty of old METAR, TAF, and Cloud data being used

            Dim layerindex As Integer = 0
            ' Builds twelve layers, indexes 0 to 11. Each sector's Aloft or Surface record is read
            ' at the same indexes, so blending needs those records to hold at least twelve layers.
            newwx.Layers = New Weather.LayerType(11) {}
            For ulayer As Integer = 0 To 11

                ' Layer altitudes are copied from the first record of bucket 104, so that bucket
                ' must be populated or the exception sends the call to the fallback.
                newwx.Layers(ulayer).AltitudeFT = Weather.IndexedPointData(104).PointData(0).Layers(ulayer).AltitudeFT
                Dim summationu As Double = 0
                Dim summationv As Double = 0
                Dim summationuhigh As Double = 0
                Dim summationvhigh As Double = 0
                Dim summationulow As Double = 0
                Dim summationvlow As Double = 0
                Dim summationturb As Integer = 0
                Dim summationacl As Integer = 0
                Dim summationtadj As Single = 0
                Dim summationt As Single = 0
                Dim summationtt As Single = 0
                Dim tcount As Integer = 0
                layerindex = 0
                ' Sectors whose Aloft pick has no Layers add nothing to any sum or to layerindex.
                ' Empty sectors therefore drop out of the layer averages instead of pulling them
                ' toward zero.
                For n As Integer = 0 To 3
                    'This is the Point where the weighting occurs, if it occurs
                    Dim multiplier As Integer = CInt(10 - quadwx(n).AloftRange / RANGEFACTOR)
                    If quadwx(n).AloftRange < 3 Then multiplier *= 10
                    If multiplier < 1 Then multiplier = 1
                    If quadwx(n).AloftData.Layers IsNot Nothing Then
                        ' Layer 0 uses the sector's Surface pick when it has layers, weighted by
                        ' Surface range with the nearest and farthest overrides applied before the
                        ' x10 boost. A nearest station within 4 therefore gets 100. Here only
                        ' negative weights are raised to 1, so a weight of exactly 0 leaves that
                        ' sector out of the layer-0 average.
                        If ulayer = 0 And quadwx(n).SurfaceData.Layers IsNot Nothing Then
                            multiplier = CInt(10 - quadwx(n).SurfaceRange / RANGEFACTOR)
                            If quadwx(n).SurfaceRange = closementarst Then multiplier = 10
                            If quadwx(n).SurfaceRange = farmetarst Then multiplier = 1
                            If quadwx(n).SurfaceRange < 4 Then multiplier *= 10
                            If multiplier < 0 Then multiplier = 1
                            ' Winds are summed as weighted U and V components and converted back
                            ' after the loop, which avoids averaging raw headings. Example: 350
                            ' and 010 at equal speed and weight cancel east-west and average to
                            ' north, not to 180.
                            summationu += DirectionFuncs.DirectionSpeed_to_UVector(quadwx(n).SurfaceData.Layers(ulayer).DirectionT, quadwx(n).SurfaceData.Layers(ulayer).SpeedKT) * multiplier
                            summationv += DirectionFuncs.DirectionSpeed_to_VVector(quadwx(n).SurfaceData.Layers(ulayer).DirectionT, quadwx(n).SurfaceData.Layers(ulayer).SpeedKT) * multiplier
                            ' Variable-wind bounds are averaged as separate vectors. Non-variable
                            ' sectors add zero vectors but keep their weight in layerindex, which
                            ' shortens the averaged bound vectors; only their directions are used.
                            If quadwx(n).SurfaceData.Layers(ulayer).IsVariable Then
                                summationuhigh += DirectionFuncs.DirectionSpeed_to_UVector(quadwx(n).SurfaceData.Layers(ulayer).VariableTHigh, quadwx(n).SurfaceData.Layers(ulayer).SpeedKT) * multiplier
                                summationvhigh += DirectionFuncs.DirectionSpeed_to_VVector(quadwx(n).SurfaceData.Layers(ulayer).VariableTHigh, quadwx(n).SurfaceData.Layers(ulayer).SpeedKT) * multiplier
                                summationulow += DirectionFuncs.DirectionSpeed_to_UVector(quadwx(n).SurfaceData.Layers(ulayer).VariableTLow, quadwx(n).SurfaceData.Layers(ulayer).SpeedKT) * multiplier
                                summationvlow += DirectionFuncs.DirectionSpeed_to_VVector(quadwx(n).SurfaceData.Layers(ulayer).VariableTLow, quadwx(n).SurfaceData.Layers(ulayer).SpeedKT) * multiplier

                            Else
                                summationuhigh += 0
                                summationvhigh += 0
                                summationulow += 0
                                summationvlow += 0
                            End If
                            summationturb += quadwx(n).SurfaceData.Layers(ulayer).Turbulence * multiplier
                            summationacl += quadwx(n).SurfaceData.Layers(ulayer).GustingToKT * multiplier
                            summationtadj += (quadwx(n).SurfaceData.Layers(ulayer).Temperature * multiplier)
                            ' summationt is an unweighted sum counted by tcount. Its plain mean is
                            ' compared with the weighted temperature in the profile check below.
                            summationt += quadwx(n).SurfaceData.Layers(ulayer).Temperature
                            tcount += 1
                            summationtt += quadwx(n).SurfaceData.Layers(ulayer).Dewpoint * multiplier
                            layerindex += multiplier
                        Else
                            summationu += DirectionFuncs.DirectionSpeed_to_UVector(quadwx(n).AloftData.Layers(ulayer).DirectionT, _
                                                                    quadwx(n).AloftData.Layers(ulayer).SpeedKT) * multiplier
                            summationv += DirectionFuncs.DirectionSpeed_to_VVector(quadwx(n).AloftData.Layers(ulayer).DirectionT, _
                                                                    quadwx(n).AloftData.Layers(ulayer).SpeedKT) * multiplier
                            If quadwx(n).AloftData.Layers(ulayer).IsVariable Then
                                summationuhigh += DirectionFuncs.DirectionSpeed_to_UVector(quadwx(n).AloftData.Layers(ulayer).VariableTHigh, _
                                                                    quadwx(n).AloftData.Layers(ulayer).SpeedKT) * multiplier
                                summationvhigh += DirectionFuncs.DirectionSpeed_to_VVector(quadwx(n).AloftData.Layers(ulayer).VariableTHigh, _
                                                                        quadwx(n).AloftData.Layers(ulayer).SpeedKT) * multiplier
                                summationulow += DirectionFuncs.DirectionSpeed_to_UVector(quadwx(n).AloftData.Layers(ulayer).VariableTLow, _
                                                                    quadwx(n).AloftData.Layers(ulayer).SpeedKT) * multiplier
                                summationvlow += DirectionFuncs.DirectionSpeed_to_VVector(quadwx(n).AloftData.Layers(ulayer).VariableTLow, _
                                                                        quadwx(n).AloftData.Layers(ulayer).SpeedKT) * multiplier
                            Else
                                summationuhigh += 0
                                summationvhigh += 0
                                summationulow += 0
                                summationvlow += 0
                            End If
                            summationturb += quadwx(n).AloftData.Layers(ulayer).Turbulence * multiplier
                            summationacl += quadwx(n).AloftData.Layers(ulayer).GustingToKT * multiplier
                            summationtadj += (quadwx(n).AloftData.Layers(ulayer).Temperature * multiplier)
                            summationt += quadwx(n).AloftData.Layers(ulayer).Temperature
                            tcount += 1
                            summationtt += quadwx(n).AloftData.Layers(ulayer).Dewpoint * multiplier
                            layerindex += multiplier
                        End If
                    End If
                Next
                ' layerindex is the total weight of contributing sectors, so each sum divided by
                ' it gives a weighted mean.
                Dim avgu As Double = summationu / layerindex
                Dim avgv As Double = summationv / layerindex

                ' UV_to_DirSpeedString returns "direction/speed", which is split on "/" into
                ' direction (token 0) and speed (token 1). Val reads only the leading number of
                ' each token.
                Dim tokens() As String = Split(DirectionFuncs.UV_to_DirSpeedString(avgu, avgv), "/")
                newwx.Layers(ulayer).DirectionT = CInt(Val(Trim(tokens(0))))
                ' Rounds layer 0's direction to the nearest 10 degrees by rounding hundreds to one
                ' decimal. Example: 247 becomes 2.47, rounds to 2.5, and gives 250.
                newwx.Layers(0).DirectionT = CInt(Math.Round(newwx.Layers(0).DirectionT / 100, 1) * 100)
                newwx.Layers(ulayer).SpeedKT = CInt(Val(Trim(tokens(1))))
                ' Clamps the parsed direction into 0 to 359, so a converted heading of 360 is
                ' written as 359.
                If newwx.Layers(ulayer).DirectionT < 0 Then newwx.Layers(ulayer).DirectionT = 0
                If newwx.Layers(ulayer).DirectionT > 359 Then newwx.Layers(ulayer).DirectionT = 359
                ' Variability is judged on the U sums alone. When both high and low U sums are
                ' zero, the layer is marked steady and both bounds are set to 0.
                If summationuhigh = 0 And summationulow = 0 Then
                    newwx.Layers(ulayer).VariableTHigh = 0
                    newwx.Layers(ulayer).VariableTLow = 0
                    newwx.Layers(ulayer).IsVariable = False
                Else
                    avgu = summationuhigh / layerindex
                    avgv = summationvhigh / layerindex
                    tokens = Split(DirectionFuncs.UV_to_DirSpeedString(avgu, avgv), "/")
                    newwx.Layers(ulayer).VariableTHigh = CInt(Val(Trim(tokens(0))))
                    avgu = summationulow / layerindex
                    avgv = summationvlow / layerindex
                    tokens = Split(DirectionFuncs.UV_to_DirSpeedString(avgu, avgv), "/")
                    newwx.Layers(ulayer).VariableTLow = CInt(Val(Trim(tokens(0))))
                    newwx.Layers(ulayer).IsVariable = True
                End If

                ' Turbulence and gust are weighted means. CByte and CInt round the result, and a
                ' turbulence mean above 255 would throw into the fallback.
                newwx.Layers(ulayer).Turbulence = CByte(summationturb / layerindex)
                newwx.Layers(ulayer).GustingToKT = CInt(summationacl / layerindex)
                Dim avgtadj As Single = summationtadj / layerindex
                Dim avgtt As Single = summationt / tcount
                ' Above layer 2, the weighted temperature is capped at 25% warmer than the plain
                ' mean. Example: plain mean -20 and weighted -10 give 1 - 0.5 = 0.5 > 0.25, so the
                ' weighted value becomes -20 + 5 = -15. If the plain mean is positive, a larger
                ' weighted value makes the ratio exceed 1, so the cap only triggers when the plain
                ' mean is below zero.
                Dim clprofiletest As Single = 0.25
                If avgtadj > avgtt And ulayer > 2 Then
                    If 1.0F - avgtadj / avgtt > clprofiletest Then
                        avgtadj = avgtt - (avgtt * clprofiletest)
                        If 1.0F - avgtadj / avgtt > clprofiletest * 2 Then
                            LogMessage(ASA_Data.ASAAppData, "Station=" & StationID & ",Layer=" & ulayer.ToString & _
                           ",Temp Adjust=" & avgtadj.ToString("0.0") & _
                           ",Tempbayband=" & (summationtadj / layerindex).ToString("0.0"), My.Resources.ReflectionRelatedTerms, False, True)
                        End If
                    End If
                End If
                newwx.Layers(ulayer).Temperature = avgtadj
                newwx.Layers(ulayer).Dewpoint = summationtt / layerindex

                ' Every layer's gust is compared with the surface layer's speed, and gusts not
                ' above it are written as 0, so no gust shows when it adds nothing.
                If newwx.Layers(ulayer).GustingToKT <= newwx.Layers(0).SpeedKT Then newwx.Layers(ulayer).GustingToKT = 0

            Next

            ' Visibility, altimeter, surface temperature, precipitation and clouds are blended
            ' only for a named station. Without StationID they stay at their defaults.
            If StationID IsNot Nothing Then

                Dim summationvis As Single = 0
                layerindex = 0
                ' Each sector uses its Surface pick's visibility when that METAR reports it,
                ' otherwise the Extended pick's, with weights from the matching range set. The x10
                ' boost tests Surface range in both cases.
                For uvis As Integer = 0 To 3
                    Dim visweight As Single = 0
                    Dim multiplier As Integer = 0
                    If quadwx(uvis).SurfaceData.SourceStrings.METAR_Includes_Visibility Then
                        visweight = quadwx(uvis).SurfaceData.VisibilitySM
                        multiplier = CInt(10 - quadwx(uvis).SurfaceRange / RANGEFACTOR)
                        If quadwx(uvis).SurfaceRange = closementarst Then multiplier = 10
                        If quadwx(uvis).SurfaceRange = farmetarst Then multiplier = 1
                    Else
                        visweight = quadwx(uvis).ExtendedData.VisibilitySM
                        multiplier = CInt(10 - quadwx(uvis).ExtendedRange / RANGEFACTOR)
                        If quadwx(uvis).ExtendedRange = closementarex Then multiplier = 10
                        If quadwx(uvis).ExtendedRange = farmetarex Then multiplier = 1
                    End If
                    If quadwx(uvis).SurfaceRange < 4 Then multiplier *= 10
                    If multiplier < 1 Then multiplier = 1
                    summationvis += visweight * multiplier
                    layerindex += multiplier
                Next
                newwx.VisibilitySM = summationvis / layerindex

                ' Altimeter blend with the same Surface-or-Extended choice as visibility. Values
                ' are millibars, since CreateMetarString converts them with MillibarsToInches.
                Dim summationqnh As Single = 0
                layerindex = 0
                For uqnh As Integer = 0 To 3
                    Dim qnhweight As Single = 0
                    Dim multiplier As Integer = 0
                    If quadwx(uqnh).SurfaceData.SourceStrings.METAR_Includes_Altimeter Then
                        qnhweight = quadwx(uqnh).SurfaceData.AltimeterQNH
                        multiplier = CInt(10 - quadwx(uqnh).SurfaceRange / RANGEFACTOR)
                        If quadwx(uqnh).SurfaceRange = closementarst Then multiplier = 10
                        If quadwx(uqnh).SurfaceRange = farmetarst Then multiplier = 1
                    Else
                        ' When the Extended pick has no altimeter either, the sector borrows
                        ' sector 0's Surface value, or standard 1013 if that is also zero. An
                        ' empty sector therefore still contributes a plausible pressure at weight
                        ' 1.
                        If quadwx(uqnh).ExtendedData.AltimeterQNH = 0 Then
                            If quadwx(0).SurfaceData.AltimeterQNH = 0 Then
                                qnhweight = 1013
                            Else
                                qnhweight = quadwx(0).SurfaceData.AltimeterQNH
                            End If
                        Else
                            qnhweight = quadwx(uqnh).ExtendedData.AltimeterQNH
                        End If
                        multiplier = CInt(10 - quadwx(uqnh).ExtendedRange / RANGEFACTOR)
                        If quadwx(uqnh).ExtendedRange = closementarex Then multiplier = 10
                        If quadwx(uqnh).ExtendedRange = farmetarex Then multiplier = 1
                    End If
                    If quadwx(uqnh).SurfaceRange < 4 Then multiplier *= 10
                    If multiplier < 1 Then multiplier = 1
                    summationqnh += qnhweight * multiplier
                    layerindex += multiplier
                Next
                newwx.AltimeterQNH = summationqnh / layerindex

                Dim summationtemp As Single = 0
                Dim summationtempdew As Single = 0
                layerindex = 0
                For itemp As Integer = 0 To 3
                    Dim tempdewweight As Single = 0
                    Dim tempweight As Single = 0
                    Dim multiplier As Integer = 0
                    ' Only picks within 500 contribute their measured surface temperature and
                    ' dewpoint; farther ones contribute 15 and 12. The weight still comes from the
                    ' actual range.
                    If quadwx(itemp).SurfaceData.SourceStrings.METAR_Includes_Temperature Then
                        If quadwx(itemp).SurfaceRange < 500 Then
                            tempweight = quadwx(itemp).SurfaceData.Layers(0).Temperature
                            tempdewweight = quadwx(itemp).SurfaceData.Layers(0).Dewpoint
                        Else
                            tempweight = 15 'International Standard Atmosphere day at Sea Level
                            tempdewweight = 12
                        End If
                        multiplier = CInt(10 - quadwx(itemp).SurfaceRange / RANGEFACTOR)
                        If quadwx(itemp).SurfaceRange = closementarst Then multiplier = 10
                        If quadwx(itemp).SurfaceRange = farmetarst Then multiplier = 1
                    Else
                        If quadwx(itemp).ExtendedRange < 500 Then
                            tempweight = quadwx(itemp).ExtendedData.Layers(0).Temperature
                            tempdewweight = quadwx(itemp).ExtendedData.Layers(0).Dewpoint
                        Else
                            tempweight = 15 'International Standard Atmosphere day at Sea Level
                            tempdewweight = 12
                        End If
                        multiplier = CInt(10 - quadwx(itemp).ExtendedRange / RANGEFACTOR)
                        If quadwx(itemp).ExtendedRange = closementarex Then multiplier = 10
                        If quadwx(itemp).ExtendedRange = farmetarex Then multiplier = 1
                    End If
                    ' Here the clamp to 1 comes before the x10 boost, the reverse of the
                    ' visibility and altimeter blocks. A close sector's weight is at least 10
                    ' either way.
                    If multiplier < 1 Then multiplier = 1

                    If quadwx(itemp).SurfaceRange < 4 Then multiplier *= 10
                    summationtemp += tempweight * multiplier
                    summationtempdew += tempdewweight * multiplier
                    layerindex += multiplier
                Next
                ' Overwrites the layer-0 temperature and dewpoint computed in the layer loop with
                ' this METAR-based blend.
                newwx.Layers(0).Dewpoint = summationtempdew / layerindex
                newwx.Layers(0).Temperature = summationtemp / layerindex


                ' Sectors whose Surface pick reports precipitation use it; all others use the
                ' Extended pick, whose rate may itself be 0. Type codes are averaged as numbers.
                Dim sumptype As Integer = 0
                Dim sumprate As Integer = 0
                layerindex = 0
                For iprecip As Integer = 0 To 3
                    Dim preciptype As Byte = 0
                    Dim precipirate As Byte = 0
                    Dim multiplier As Integer = 0
                    If quadwx(iprecip).SurfaceData.PrecipRate > 0 Then
                        preciptype = quadwx(iprecip).SurfaceData.PrecipType
                        precipirate = quadwx(iprecip).SurfaceData.PrecipRate
                        multiplier = CInt(10 - quadwx(iprecip).SurfaceRange / RANGEFACTOR)
                        If quadwx(iprecip).SurfaceRange = closementarst Then multiplier = 10
                        If quadwx(iprecip).SurfaceRange = farmetarst Then multiplier = 1
                    Else
                        preciptype = quadwx(iprecip).ExtendedData.PrecipType
                        precipirate = quadwx(iprecip).ExtendedData.PrecipRate
                        multiplier = CInt(10 - quadwx(iprecip).ExtendedRange / RANGEFACTOR)
                        If quadwx(iprecip).ExtendedRange = closementarex Then multiplier = 10
                        If quadwx(iprecip).ExtendedRange = farmetarex Then multiplier = 1
                    End If
                    If quadwx(iprecip).SurfaceRange < 4 Then multiplier *= 10
                    If multiplier < 1 Then multiplier = 1
                    sumptype += preciptype * multiplier
                    sumprate += precipirate * multiplier
                    layerindex += multiplier
                Next
                ' Example: type 1 at weight 10 and type 2 at weight 1 give 12 / 11 = 1.09, which
                ' CByte rounds to 1. Mixed types thus resolve toward the heavier side.
                newwx.PrecipType = CByte(sumptype / layerindex)
                newwx.PrecipRate = CByte(sumprate / layerindex)

                ' Type 1 becomes type 2 when the blended surface temperature is below zero.
                ' CreateMetarString renders type 1 with the RA resources and any other non-zero
                ' type with the SN resources.
                If newwx.PrecipType = 1 And newwx.Layers(0).Temperature < 0.0F Then newwx.PrecipType = 2

                ' Target layer count is the weighted mean of each sector's cloud count, with
                ' sectors without clouds counting as zero. Example: counts 3, 2, 0, 0 at weights
                ' 10, 5, 1, 1 give 40 / 17 = 2.35, rounded to 2.
                Dim summationclcount As Integer = 0
                layerindex = 0
                For icloud As Integer = 0 To 3
                    Dim multiplier As Integer = CInt(10 - quadwx(icloud).SurfaceRange / RANGEFACTOR)
                    If quadwx(icloud).SurfaceRange = closementarst Then multiplier = 10
                    If quadwx(icloud).SurfaceRange = farmetarst Then multiplier = 1
                    If multiplier < 1 Then multiplier = 1
                    If quadwx(icloud).SurfaceRange < 4 Then multiplier *= 10
                    If quadwx(icloud).SurfaceData.Clouds IsNot Nothing Then
                        summationclcount += ((UBound(quadwx(icloud).SurfaceData.Clouds) + 1) * multiplier)
                    End If
                    layerindex += multiplier
                Next
                Dim startingcount As Integer = CInt(summationclcount / layerindex)
                ' Resamples each sector's cloud list to exactly startingcount entries so layers
                ' can be blended index by index. A sector without clouds gets entries left at
                ' their default values.
                Dim partialclouds(3) As Weather.WeatherType
                If startingcount > 0 Then
                    For part As Integer = 0 To 3
                        Dim newstruct As New Weather.WeatherType
                        ReDim newstruct.Clouds(startingcount - 1)
                        If quadwx(part).SurfaceData.Clouds Is Nothing Then
                            partialclouds(part).Clouds = newstruct.Clouds
                        Else
                            ' workinghead is the group size, and each output averages source
                            ' indexes from workinghead*z to workinghead*z+workinghead inclusive,
                            ' clamped to the last index. Example: 4 clouds into 2 give windows 0
                            ' to 2 and 2 to 3. One cloud into 3 gives workinghead 0, so each
                            ' output copies cloud 0.
                            Dim workinghead As Integer = CInt((UBound(quadwx(part).SurfaceData.Clouds) + 1) / startingcount)
                            For z As Integer = 0 To startingcount - 1
                                Dim baseforheadleft As Integer = workinghead * z
                                If baseforheadleft > UBound(quadwx(part).SurfaceData.Clouds) Then baseforheadleft = UBound(quadwx(part).SurfaceData.Clouds)
                                Dim baseforheadright As Integer = baseforheadleft + workinghead
                                If baseforheadright > UBound(quadwx(part).SurfaceData.Clouds) Then baseforheadright = UBound(quadwx(part).SurfaceData.Clouds)
                                Dim htsum As Integer = 0
                                Dim thicksum As Integer = 0
                                Dim covsum As Integer = 0
                                Dim turbsum As Integer = 0
                                Dim icingsum As Integer = 0
                                Dim shearsum As Integer = 0
                                Dim typeoftype As Integer = 0
                                ' When the sector already has exactly startingcount clouds, each
                                ' output copies the cloud at the same index instead of averaging a
                                ' window.
                                If UBound(quadwx(part).SurfaceData.Clouds) = startingcount - 1 Then
                                    baseforheadleft = z
                                    baseforheadright = z
                                End If
                                layerindex = 0
                                For fillvalues As Integer = baseforheadleft To baseforheadright
                                    htsum += quadwx(part).SurfaceData.Clouds(fillvalues).BaseAltitudeFT / 100
                                    thicksum += quadwx(part).SurfaceData.Clouds(fillvalues).ThicknessFT / 100
                                    covsum += quadwx(part).SurfaceData.Clouds(fillvalues).Coverage
                                    turbsum += quadwx(part).SurfaceData.Clouds(fillvalues).Turbulence
                                    icingsum += quadwx(part).SurfaceData.Clouds(fillvalues).IcingRate
                                    shearsum += quadwx(part).SurfaceData.Clouds(fillvalues).Shear
                                    layerindex += 1
                                    ' Cloud types are scored, with 1 scoring 7 and 8, 9 and 10
                                    ' scoring themselves. Any other code scores 9. Example: types
                                    ' 1 and 10 average (7 + 10) / 2 = 8.5, which CInt rounds to 8.
                                    Select Case quadwx(part).SurfaceData.Clouds(fillvalues).TypeCloud
                                        Case 1 'Cumulonimbus
                                            typeoftype += 7
                                        Case 8 'Vertically Developed (Congestus)
                                            typeoftype += 8
                                        Case 9 'Cumulus (Vertically Developing)
                                            typeoftype += 9
                                        Case 10 'THunderstorm
                                            typeoftype += 10
                                        Case Else
                                            typeoftype += 9
                                    End Select
                                Next
                                ' A mean score below 8 maps back to type 1; any other score is
                                ' used as the type code itself.
                                Dim localctype As Integer = CInt(typeoftype / layerindex)
                                If localctype < 8 Then localctype = 1
                                ' Heights and thicknesses were summed in hundreds of feet and are
                                ' scaled back here, so the result is a multiple of 100 ft.
                                Dim localht As Integer = CInt((htsum / layerindex) * 100)
                                Dim localthick As Integer = CInt((thicksum / layerindex) * 100)
                                Dim localcov As Integer = CInt(covsum / layerindex)
                                Dim localturb As Integer = CInt(turbsum / layerindex)
                                Dim localice As Integer = CInt(icingsum / layerindex)
                                Dim localshear As Integer = CInt(shearsum / layerindex)
                                newstruct.Clouds(z).TypeCloud = CByte(localctype)
                                newstruct.Clouds(z).BaseAltitudeFT = localht
                                newstruct.Clouds(z).ThicknessFT = localthick
                                newstruct.Clouds(z).Coverage = CByte(localcov)
                                newstruct.Clouds(z).Turbulence = CByte(localturb)
                                newstruct.Clouds(z).IcingRate = CByte(localice)
                                newstruct.Clouds(z).Shear = CByte(localshear)


                            Next
                            partialclouds(part).Clouds = newstruct.Clouds
                        End If
                    Next
                End If

                ' partialclouds(0) has startingcount entries whenever any sector does, so its size
                ' sets the final layer count. A target of zero leaves every partial empty and
                ' Clouds ends as Nothing.
                If partialclouds(0).Clouds IsNot Nothing Then
                    ReDim newwx.Clouds(UBound(partialclouds(0).Clouds))
                    For cl As Integer = 0 To UBound(partialclouds(0).Clouds)
                        Dim typeoftype As Integer = 0
                        Dim htsum As Integer = 0
                        Dim thicksum As Integer = 0
                        Dim covsum As Integer = 0
                        Dim turbsum As Integer = 0
                        Dim icingsum As Integer = 0
                        Dim shearsum As Integer = 0
                        layerindex = 0
                        Dim usehurr As Integer = -1
                        Dim usectype As Integer = 0
                        ' Blends layer cl across all four sectors with the same range weights,
                        ' using the same type scoring as the resampling step.
                        For clweight As Integer = 0 To 3
                            Dim HurricaneWinner As Boolean = False
                            If Not HurricaneWinner Then
                                Dim multiplier As Integer = CInt(10 - quadwx(clweight).SurfaceRange / RANGEFACTOR)
                                If quadwx(clweight).SurfaceRange = closementarst Then multiplier = 10
                                If quadwx(clweight).SurfaceRange = farmetarst Then multiplier = 1
                                ' A sector within 4 records itself in usehurr. If several do, the
                                ' last index wins, and that sector's clouds replace the blend
                                ' below.
                                If quadwx(clweight).SurfaceRange < 4 Then
                                    multiplier *= 10
                                    usehurr = clweight
                                    usectype = cl
                                End If
                                If multiplier < 1 Then multiplier = 1
                                Select Case partialclouds(clweight).Clouds(cl).TypeCloud
                                    Case 1 'Cumulonimbus
                                        typeoftype += 7 * multiplier
                                    Case 8 'Vertically Developed (Congestus)
                                        typeoftype += 8 * multiplier
                                    Case 9 'Cumulus (Vertically Developing)
                                        typeoftype += 9 * multiplier
                                    Case 10 'THunderstorm
                                        typeoftype += 10 * multiplier
                                    Case Else
                                        typeoftype += 9 * multiplier
                                End Select
                                htsum += partialclouds(clweight).Clouds(cl).BaseAltitudeFT / 100 * multiplier
                                thicksum += partialclouds(clweight).Clouds(cl).ThicknessFT / 100 * multiplier
                                covsum += partialclouds(clweight).Clouds(cl).Coverage * multiplier
                                turbsum += partialclouds(clweight).Clouds(cl).Turbulence * multiplier
                                icingsum += partialclouds(clweight).Clouds(cl).IcingRate * multiplier
                                shearsum += partialclouds(clweight).Clouds(cl).Shear * multiplier
                                layerindex += multiplier
                            End If
                        Next
                        Dim localctype As Integer = CInt(typeoftype / layerindex)
                        If localctype < 8 Then localctype = 1
                        Dim localht As Integer = CInt(htsum / layerindex * 100)
                        Dim localthick As Integer = CInt(thicksum / layerindex * 100)
                        Dim localcov As Integer = CInt(covsum / layerindex)
                        Dim localturb As Integer = CInt(turbsum / layerindex)
                        Dim localice As Integer = CInt(icingsum / layerindex)
                        Dim localshear As Integer = CInt(shearsum / layerindex)
                        Dim elevft As Single = AvMath.Conversion.MetersToFeet(ElevM)
                        Dim htstart As Integer = CInt(Int(elevft / 100) * 100)
                        ' With a close sector, the first pass copies that station's full cloud
                        ' list, cloned, over newwx.Clouds, and later passes write nothing. The
                        ' copied list can differ in length from the blend, which the bound check
                        ' below allows for. An exception during the copy is caught and the loop
                        ' continues.
                        If usehurr > -1 Then
                            Try
                                If cl = 0 Then
                                    newwx.Clouds = quadwx(usehurr).SurfaceData.Clouds 'EXPERIMENTAL
                                    If newwx.Clouds IsNot Nothing Then newwx.Clouds = CType(newwx.Clouds.Clone(), Weather.CloudType())
                                End If
                            Catch ex As Exception
                                Dim tempss As Integer = 0
                            End Try

                        Else
                            newwx.Clouds(cl).TypeCloud = CByte(localctype)
                            ' Logs a blended base below 1 ft with the station ID before storing
                            ' it. The value is kept, and the cloud rebuild near the end raises a 0
                            ' base to 1.
                            If localht < 1 Then LogMessage(ASA_Data.ASAAppData, "Station=" & StationID & ",Htzero=" & localht.ToString & _
                                                            ",Quad=" & quadwx.ToString, My.Resources.ReflectionRelatedTerms, True, True)
                            newwx.Clouds(cl).BaseAltitudeFT = localht
                            newwx.Clouds(cl).ThicknessFT = localthick
                            newwx.Clouds(cl).Coverage = CByte(localcov)
                            newwx.Clouds(cl).Turbulence = CByte(localturb)
                            newwx.Clouds(cl).IcingRate = CByte(localice)
                            newwx.Clouds(cl).Shear = CByte(localshear)
                        End If

                        ' Guards the post-rules because a copied close-station list may be shorter
                        ' than the blended count.
                        If cl <= UBound(newwx.Clouds) Then
                            ' Type 8 is downgraded to 9 when the UseTowering option is off and
                            ' TowerFactor is below 25.
                            If newwx.Clouds(cl).TypeCloud = 8 And Not ASA_Data.ASAOptions("UseTowering") Then 'downgrade Towering
                                Dim toweringfactor As Integer = ASA_Data.ASAOptions("TowerFactor")
                                If toweringfactor < 25 Then newwx.Clouds(cl).TypeCloud = 9
                            End If
                            ' Type 9 with a base above 24000 ft becomes type 1.
                            If newwx.Clouds(cl).TypeCloud = 9 AndAlso newwx.Clouds(cl).BaseAltitudeFT > 24000 Then newwx.Clouds(cl).TypeCloud = 1
                            ' Bases above 10000 ft round to the nearest 1000 ft, and lower bases
                            ' to the nearest 100 ft. Example: 12345 gives 1.2345, rounds to 1.2,
                            ' and becomes 12000, while 4567 gives 4.567, rounds to 4.6, and
                            ' becomes 4600.
                            If newwx.Clouds(cl).BaseAltitudeFT > 10000 Then
                                newwx.Clouds(cl).BaseAltitudeFT = CInt(Math.Round(newwx.Clouds(cl).BaseAltitudeFT / 10000, 1) * 10000)
                            Else
                                newwx.Clouds(cl).BaseAltitudeFT = CInt(Math.Round(newwx.Clouds(cl).BaseAltitudeFT / 1000, 1) * 1000)
                            End If

                        End If

                    Next
                Else
                    newwx.Clouds = Nothing
                End If
                ' Any type-10 layer sets ThunderStorms. CreateMetarString then uses the first
                ' layer's coverage to choose its TS text.
                If newwx.Clouds IsNot Nothing Then
                    For clcheck As Integer = 0 To UBound(newwx.Clouds)
                        If newwx.Clouds(clcheck).TypeCloud = 10 Then
                            newwx.ThunderStorms = True
                            Exit For
                        End If
                    Next
                End If

                ' Runs the conflict adjustment before type assignment on the finished list, after
                ' the thunderstorm flag has been set.
                newwx = ASA_Synthesis.Adjust_Cloud_Conflicts(newwx)
                newwx = ASA_Synthesis.Apply_Cloud_Types(newwx)

            End If

            ' Times come from the nearest METAR station seen during the scan, or from the defaults
            ' set before it.
            newwx.LastSynthesisUpdate = closestmetartime
            newwx.LastSourceUpdate = closestmetarsourcetime
            ' All content flags are set so consumers treat the synthesized record as complete,
            ' whether or not the surface blends ran.
            newwx.SourceStrings.METAR_Includes_Altimeter = True
            newwx.SourceStrings.METAR_Includes_Clouds = True
            newwx.SourceStrings.METAR_Includes_Dewpoint = True
            newwx.SourceStrings.METAR_Includes_SurfaceWinds = True
            newwx.SourceStrings.METAR_Includes_Temperature = True
            newwx.SourceStrings.METAR_Includes_Visibility = True

            ' The hurricane override runs after synthesis and replaces the whole record, including
            ' the flags and times just set. Its radius is 150 here.
            Dim decimalheading2 As Integer = ASA_Hurricanes.IndexToHurricaneWithinRange(Latitude, Longitude, 150)
            If decimalheading2 <= 15 Then
                newwx = Weather.GetPointData("ASA_Hurricane_Landfall_H" & decimalheading2.ToString("00"))
            End If
            ' NonSpecific trimming follows the hurricane override, so a stored hurricane record is
            ' trimmed too.
            If NonSpecific Then newwx = SetNonSpecific(newwx)
            If closestqnh Then newwx.AltimeterReportingAsQNH = True
            ' The result carries the requested ID, which is Nothing when none was given.
            newwx.ICAOID = StationID
            ' Rebuilds the cloud list. A base of exactly 0 becomes 1, and the adjusted value is
            ' what gets appended. Negative bases are dropped, and if every base is negative,
            ' Clouds ends as Nothing.
            If newwx.Clouds IsNot Nothing Then
                Dim actualclouds As New Weather.WeatherType
                For Each cl As Weather.CloudType In newwx.Clouds
                    If cl.BaseAltitudeFT = 0 Then cl.BaseAltitudeFT = 1
                    If cl.BaseAltitudeFT >= 0 Then
                        If actualclouds.Clouds Is Nothing Then
                            ReDim actualclouds.Clouds(0)
                        Else
                            ReDim Preserve actualclouds.Clouds(UBound(actualclouds.Clouds) + 1)
                        End If
                        actualclouds.Clouds(UBound(actualclouds.Clouds)) = cl
                    End If
                Next
                newwx.Clouds = actualclouds.Clouds
            End If


            'finally if user selected to interpolate from destination, override
            If usesource Then
                ' In destination-override mode, the destination's stored record supplies the
                ' surface values. It is used only if it exists and its METAR is not the
                ' manual-interpolation marker; otherwise the blended record is returned.
                Dim actualwx As WorldData.Weather.WeatherType = Weather.GetPointData(User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportICAO)
                If actualwx.ICAOID IsNot Nothing Then
                    If StationID IsNot Nothing Then actualwx.ICAOID = StationID
                    If actualwx.SourceStrings.METAR IsNot Nothing AndAlso actualwx.SourceStrings.METAR <> My.Resources.ManualInterpolation Then
                        ' ZuluValidTime must be set before CreateMetarString, which formats the
                        ' report time from it.
                        Dim stillts As DateTime = newwx.ZuluValidTime
                        actualwx.ZuluValidTime = stillts
                        actualwx.SourceStrings.METAR = CreateMetarString(actualwx, closestqnh, closestsm)
                        ' Replaces the first four characters of the rendered text with the ICAOID.
                        ' This swaps the ID exactly when the rendered ID is four characters long.
                        actualwx.SourceStrings.METAR = actualwx.ICAOID & actualwx.SourceStrings.METAR.Substring(4)
                        actualwx.SourceStrings.METAR &= " from Interpolation Sources"
                        actualwx.InterpolationInformation = InterpInfo
                        ' Keeps the destination's surface fields but takes layers, TAF, indexes
                        ' and times from the blended record.
                        actualwx.Layers = newwx.Layers
                        actualwx.SourceStrings.TAF = newwx.SourceStrings.TAF
                        actualwx.StationIndex = newwx.StationIndex
                        actualwx.LIndex = newwx.LIndex
                        actualwx.Index = newwx.Index
                        actualwx.LastSourceUpdate = newwx.LastSourceUpdate
                        actualwx.LastSynthesisUpdate = newwx.LastSynthesisUpdate

                        Return actualwx
                    End If
                End If
            End If

            ' Renders the blended record as METAR text with a fixed suffix marking it as
            ' synthesized. A further note is added when destination coordinates drove the
            ' interpolation.
            newwx.SourceStrings.METAR = CreateMetarString(newwx, closestqnh, closestsm) & " end of ASA-AS2-2012"
            If usesource Then newwx.SourceStrings.METAR &= " with Interpolation based on Destination coordinates"
            newwx.InterpolationInformation = InterpInfo
            Return newwx
        Catch ex As Exception
            ' Logs and falls back to the nearest-station search. The fallback runs with Type 0,
            ' Slow off and NonSpecific off; ForceOldInterp True stops it from calling back into
            ' this method.
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Station=" & StationID & ": Defaulting to Old Interpolation Logic", My.Resources.ReflectionRelatedTerms, False, True)
            Return GetInterpolatedWx(Latitude, Longitude, 0, False, StationID, False, False, True)
        End Try

    End Function

    ''' <summary>
    ''' Without ForceOldInterp, this simply returns NewGetInterpolatedWx. With it, the method checks
    ''' for a hurricane, then the direct station, then widens a nearest-station search from 100,
    ''' doubling each pass. It then fills any surface field the chosen METAR lacks. Only Type 0 runs
    ''' the search.
    ''' </summary>
    Public Shared Function GetInterpolatedWx(ByVal Latitude As Single,
                                      ByVal longitude As Single,
                                      ByVal Type As Integer,
                                      Optional ByVal Slow As Boolean = False,
                                      Optional ByVal DirectID As String = Nothing,
                                      Optional ByVal forceupdate As Boolean = False,
                                      Optional ByVal NonSpecific As Boolean = False,
                                      Optional ByVal ForceOldInterp As Boolean = False _
                                      ) As Weather.WeatherType

        If Not ForceOldInterp Then
            Dim Ipoint As New Weather.WeatherType
            Ipoint = NewGetInterpolatedWx(Latitude, longitude, DirectID, NonSpecific, Slow)
            Return Ipoint
        End If

        Dim returnobject As New Weather.WeatherType
        Dim testobject As New Weather.WeatherType
        Dim StationID As String = Nothing
        Dim searchrange As Long = 100
        ' GetIDWx means the direct station has usable data of its own. HaveIDWx then turns False,
        ' so the " from Interpolation Sources" suffix is not added.
        Dim GetIDWx As Boolean = False
        Dim HaveIDWx As Boolean = True

        'Check if within a Hurricane Data Range
        Dim decimalheading As Integer = ASA_Hurricanes.IndexToHurricaneWithinRange(Latitude, longitude, 100)
        ' Hurricane check with a radius of 100. A stored landfall record found there is returned
        ' with the requested ID written into both ICAOID and the first four characters of its
        ' METAR.
        If decimalheading <= 15 Then
            testobject = Weather.GetPointData("ASA_Hurricane_Landfall_H" & decimalheading.ToString("00"))
            If testobject.ICAOID IsNot Nothing Then
                If DirectID IsNot Nothing Then testobject.ICAOID = DirectID
                testobject.SourceStrings.METAR = testobject.ICAOID & testobject.SourceStrings.METAR.Substring(4)
                Return testobject
            End If
        End If

        If DirectID IsNot Nothing Then
            testobject = Weather.GetPointData(DirectID)
            ' The direct station counts as usable when it has layers and a METAR other than the
            ' manual-interpolation marker. It then skips the search, but still gets the
            ' missing-field fill below.
            If testobject.Layers IsNot Nothing AndAlso testobject.SourceStrings.METAR IsNot Nothing And testobject.SourceStrings.METAR <> My.Resources.ManualInterpolation Then
                GetIDWx = True
                HaveIDWx = False
            End If
        End If
        If Not GetIDWx Then
            Dim ClosestData As Station.ClosestStationStruct = Station.ScanClosestStations(Latitude, longitude, searchrange, 0)
            Dim closestarrayid As Long = ClosestData.Closest.StationDataIndex
            If Type = 0 Then
                testobject = Weather.GetPointData(ClosestData.Closest.ICAOID)
                StationID = ClosestData.Closest.ICAOID
                ' returnobject, which later supplies layers 1 and up, starts as the nearest
                ' station only if it has real Aloft text and is not a synthetic ASA_Hurricane or
                ' ASA_AntiHurricane record.
                If testobject.SourceStrings.Aloft IsNot Nothing AndAlso testobject.SourceStrings.Aloft <> My.Resources.ManualInterpolation Then
                    If testobject.ICAOID IsNot Nothing AndAlso Not testobject.ICAOID.StartsWith("ASA_Hurricane") And Not testobject.ICAOID.StartsWith("ASA_AntiHurricane") Then
                        returnobject = testobject
                    End If
                End If
                ' Synthetic hurricane records get the manual-interpolation marker in both source
                ' strings, so the loop below treats them as unusable.
                If Not testobject.ICAOID Is Nothing Then
                    If testobject.ICAOID.StartsWith("ASA_Hurricane") Or testobject.ICAOID.StartsWith("ASA_AntiHurricane") Then
                        testobject.SourceStrings.METAR = My.Resources.ManualInterpolation
                        testobject.SourceStrings.Aloft = My.Resources.ManualInterpolation
                    End If
                End If

                ' Loops until a usable METAR is held and returnobject has layers. Each pass sorts
                ' the stations found, tries them in distance order, then doubles searchrange and
                ' scans again.
                While testobject.SourceStrings.METAR Is Nothing Or testobject.SourceStrings.METAR = My.Resources.ManualInterpolation Or returnobject.Layers Is Nothing
                    If ClosestData.WithinRange IsNot Nothing Then

                        StationID = ClosestData.Closest.ICAOID
                        Dim r(UBound(ClosestData.WithinRange)) As Single
                        For rc As Integer = 0 To UBound(ClosestData.WithinRange)
                            r(rc) = ClosestData.WithinRange(rc).RangeNM
                        Next
                        ' Array.Sort with a key array reorders WithinRange in place by ascending
                        ' RangeNM, so the stations are tried nearest first.
                        Array.Sort(r, ClosestData.WithinRange)
                        ' Starts at index 1, skipping the nearest entry after sorting. The first
                        ' tested record with layers becomes returnobject when it has none yet.
                        For cc As Integer = 1 To UBound(ClosestData.WithinRange)
                            testobject = Weather.GetPointData(ClosestData.WithinRange(cc).ICAOID)
                            If returnobject.Layers Is Nothing Then returnobject = testobject
                            If testobject.ICAOID IsNot Nothing AndAlso (testobject.ICAOID.StartsWith("ASA_Hurricane") Or testobject.ICAOID.StartsWith("ASA_AntiHurricane")) Then
                                testobject.SourceStrings.METAR = My.Resources.ManualInterpolation
                            End If
                            ' Exits only when the current record has a real METAR and a layer
                            ' source is already held.
                            If Not testobject.SourceStrings.METAR Is Nothing And testobject.SourceStrings.METAR <> My.Resources.ManualInterpolation And Not returnobject.Layers Is Nothing Then Exit While
                            If Slow Then Thread.Sleep(1)
                        Next
                    End If
                    searchrange *= 2
                    ClosestData = Station.ScanClosestStations(Latitude, longitude, searchrange, 0)
                    If Slow Then Thread.Sleep(100)
                End While
                ' The result is labelled with the nearest station's ID, even when its METAR came
                ' from a farther station.
                testobject.ICAOID = StationID

                ' Layer 0 stays from the METAR station while layers 1 and up come from
                ' returnobject. The top is capped at index 11 with a log entry.
                If testobject.Layers IsNot Nothing And returnobject.Layers IsNot Nothing Then
                    Dim toplayer As Integer = UBound(returnobject.Layers)
                    If toplayer > 11 Then
                        LogMessage(ASA_Data.ASAAppData, "Level Drill", My.Resources.ReflectionRelatedTerms, False, True)
                        toplayer = 11
                    End If
                    ReDim Preserve testobject.Layers(toplayer)
                    If UBound(returnobject.Layers) > 0 Then
                        For s As Integer = 1 To toplayer
                            testobject.Layers(s) = returnobject.Layers(s)
                        Next
                    End If
                End If
            End If

        End If

        ' The missing-field fill begins. A record without layers gets a single surface layer so
        ' the writes below have a target.
        If testobject.Layers Is Nothing Then ReDim testobject.Layers(0)
        If Not testobject.SourceStrings.METAR_Includes_SurfaceWinds Then
            testobject.Layers(0).DirectionT = 0
            testobject.Layers(0).SpeedKT = 0
        End If
        If Not testobject.SourceStrings.METAR_Includes_Visibility Then testobject.VisibilitySM = 10
        ' For a METAR lacking temperature, the search keeps widening from the current searchrange
        ' until a station reports temperature. After the sixth widening it gives up and uses 15.
        If Not testobject.SourceStrings.METAR_Includes_Temperature Then
            Dim workingcount As Integer = 0
            Dim ClosestData As Station.ClosestStationStruct = Station.ScanClosestStations(Latitude, longitude, searchrange, 0)
            Dim closesttest As Weather.WeatherType = Weather.GetPointData(ClosestData.Closest.ICAOID)
            ' If the first nearest station already reports temperature, the loop is skipped,
            ' workingcount stays 0 and its value is used.
            While Not closesttest.SourceStrings.METAR_Includes_Temperature
                If ClosestData.WithinRange IsNot Nothing Then
                    Dim r(UBound(ClosestData.WithinRange)) As Single
                    For rc As Integer = 0 To UBound(ClosestData.WithinRange)
                        r(rc) = ClosestData.WithinRange(rc).RangeNM
                    Next
                    Array.Sort(r, ClosestData.WithinRange)
                    For cc As Integer = 0 To UBound(ClosestData.WithinRange)
                        closesttest = Weather.GetPointData(ClosestData.WithinRange(cc).ICAOID)
                        If closesttest.SourceStrings.METAR_Includes_Temperature Then Exit While
                        If Slow Then Thread.Sleep(1)
                    Next
                End If
                searchrange *= 2
                ClosestData = Station.ScanClosestStations(Latitude, longitude, searchrange, 0)
                workingcount += 1
                If workingcount > 5 Then
                    testobject.Layers(0).Temperature = 15
                    Exit While
                End If
                If Slow Then Thread.Sleep(10)
            End While

            If workingcount <= 5 Then testobject.Layers(0).Temperature = closesttest.Layers(0).Temperature
        End If

        ' A missing dewpoint is set 7 degrees below the temperature just settled.
        If Not testobject.SourceStrings.METAR_Includes_Dewpoint Then testobject.Layers(0).Dewpoint = testobject.Layers(0).Temperature - 7

        ' Same widening search for an altimeter. After six widenings it falls back to 1013 and
        ' marks the value as not reported as QNH.
        If Not testobject.SourceStrings.METAR_Includes_Altimeter Then
            Dim workingcount As Integer = 0
            Dim ClosestData As Station.ClosestStationStruct = Station.ScanClosestStations(Latitude, longitude, searchrange, 0)
            Dim closesttest As Weather.WeatherType = Weather.GetPointData(ClosestData.Closest.ICAOID)
            While Not closesttest.SourceStrings.METAR_Includes_Altimeter
                If ClosestData.WithinRange IsNot Nothing Then
                    Dim r(UBound(ClosestData.WithinRange)) As Single
                    For rc As Integer = 0 To UBound(ClosestData.WithinRange)
                        r(rc) = ClosestData.WithinRange(rc).RangeNM
                    Next
                    Array.Sort(r, ClosestData.WithinRange)
                    For cc As Integer = 0 To UBound(ClosestData.WithinRange)
                        closesttest = Weather.GetPointData(ClosestData.WithinRange(cc).ICAOID)
                        If closesttest.SourceStrings.METAR_Includes_Altimeter Then Exit While
                        If Slow Then Thread.Sleep(1)
                    Next
                End If
                searchrange *= 2
                ClosestData = Station.ScanClosestStations(Latitude, longitude, searchrange, 0)
                workingcount += 1
                If workingcount > 5 Then
                    testobject.AltimeterQNH = 1013
                    testobject.AltimeterReportingAsQNH = False
                    Exit While
                End If
                If Slow Then Thread.Sleep(10)
            End While
            If workingcount <= 5 Then
                testobject.AltimeterQNH = closesttest.AltimeterQNH
                testobject.AltimeterReportingAsQNH = closesttest.AltimeterReportingAsQNH
            End If
        End If

        ' Writes the chosen ID over the first four characters of the METAR. This needs METAR text
        ' to be present.
        If testobject.SourceStrings.METAR.Length >= 4 Then testobject.SourceStrings.METAR = testobject.ICAOID & testobject.SourceStrings.METAR.Substring(4)

        If NonSpecific Then testobject = SetNonSpecific(testobject)

        ' Only a result that did not come from the direct station is marked as coming from
        ' interpolation sources.
        If HaveIDWx Then testobject.SourceStrings.METAR &= " from Interpolation Sources"
        Return testobject
    End Function

    ''' <summary>
    ''' Runs a nearest-station search with a cache. A usable direct record is returned at once, and
    ''' otherwise the interpolation cache for DirectID is consulted unless forceupdate is set. Type
    ''' 0 searches for METAR and aloft data and Type 9 for a METAR only. The result is written to
    ''' the cache before NonSpecific trimming, so the cache holds the untrimmed record.
    ''' </summary>
    Public Shared Function GetInterpolatedWxBack(ByVal Latitude As Single, ByVal longitude As Single, _
                      ByVal Type As Integer, Optional ByVal Slow As Boolean = False, _
                      Optional ByVal DirectID As String = Nothing, _
                      Optional ByVal forceupdate As Boolean = False, _
                      Optional ByVal NonSpecific As Boolean = False) As Weather.WeatherType

        Dim returnobject As New Weather.WeatherType
        Dim testobject As New Weather.WeatherType
        Dim StationID As String = Nothing
        Dim searchrange As Long = 100

        'Check if within a Hurricane Data Range
        Dim decimalheading As Integer = ASA_Hurricanes.IndexToHurricaneWithinRange(Latitude, longitude, 100)
        ' Any index of 15 or less returns the stored landfall record. Unlike the newer path, this
        ' does not first test whether that record exists.
        If decimalheading <= 15 Then
            testobject = Weather.GetPointData("ASA_Hurricane_Landfall_H" & decimalheading.ToString("00"))
            If DirectID IsNot Nothing Then testobject.ICAOID = DirectID
            testobject.SourceStrings.METAR = testobject.ICAOID & testobject.SourceStrings.METAR.Substring(4)
            Return testobject
        End If

        If DirectID IsNot Nothing Then
            testobject = Weather.GetPointData(DirectID)
            If testobject.Layers IsNot Nothing AndAlso testobject.SourceStrings.METAR IsNot Nothing And testobject.SourceStrings.METAR <> My.Resources.ManualInterpolation Then
                If NonSpecific Then testobject = SetNonSpecific(testobject)
                Return testobject
            ElseIf Not forceupdate Then
                testobject = Weather.GetInterpData(DirectID)
                If testobject.Layers IsNot Nothing And testobject.SourceStrings.METAR IsNot Nothing And testobject.SourceStrings.METAR <> My.Resources.ManualInterpolation Then
                    If NonSpecific Then testobject = SetNonSpecific(testobject)
                    Return testobject
                End If
            End If
        End If

        Dim ClosestData As Station.ClosestStationStruct = Station.ScanClosestStations(Latitude, longitude, searchrange, 0)
        If Type = 0 Then
            testobject = Weather.GetPointData(ClosestData.Closest.ICAOID)
            StationID = ClosestData.Closest.ICAOID
            If testobject.SourceStrings.Aloft IsNot Nothing AndAlso testobject.SourceStrings.Aloft <> My.Resources.ManualInterpolation Then
                If testobject.ICAOID IsNot Nothing AndAlso Not testobject.ICAOID.StartsWith("ASA_Hurricane") And Not testobject.ICAOID.StartsWith("ASA_AntiHurricane") Then
                    returnobject = testobject
                End If
            End If
            If Not testobject.ICAOID Is Nothing Then
                If testobject.ICAOID.StartsWith("ASA_Hurricane") Or testobject.ICAOID.StartsWith("ASA_AntiHurricane") Then
                    testobject.SourceStrings.METAR = My.Resources.ManualInterpolation
                    testobject.SourceStrings.Aloft = My.Resources.ManualInterpolation
                End If
            End If
            ' Keeps widening while the METAR or the Aloft text is missing or marked manual. On
            ' each pass, returnobject is reset to the nearest station of the new scan.
            While testobject.SourceStrings.METAR Is Nothing Or testobject.SourceStrings.METAR = My.Resources.ManualInterpolation Or (testobject.SourceStrings.Aloft Is Nothing Or testobject.SourceStrings.Aloft = My.Resources.ManualInterpolation)
                If Slow Then Thread.Sleep(10)
                If ClosestData.WithinRange IsNot Nothing Then
                    returnobject = Weather.GetPointData(ClosestData.Closest.ICAOID)
                    StationID = ClosestData.Closest.ICAOID

                    Dim r(UBound(ClosestData.WithinRange)) As Single
                    For rc As Integer = 0 To UBound(ClosestData.WithinRange)
                        r(rc) = ClosestData.WithinRange(rc).RangeNM
                    Next
                    Array.Sort(r, ClosestData.WithinRange)
                    For cc As Integer = 0 To UBound(ClosestData.WithinRange)
                        testobject = Weather.GetPointData(ClosestData.WithinRange(cc).ICAOID)
                        If testobject.ICAOID IsNot Nothing AndAlso (testobject.ICAOID.StartsWith("ASA_Hurricane") Or testobject.ICAOID.StartsWith("ASA_AntiHurricane")) Then
                            testobject.SourceStrings.METAR = My.Resources.ManualInterpolation
                        End If
                        ' The inner exit tests only the METAR, so the loop can end on a record
                        ' without Aloft text; its upper layers then come from returnobject.
                        If Not testobject.SourceStrings.METAR Is Nothing And testobject.SourceStrings.METAR <> My.Resources.ManualInterpolation Then Exit While
                        If Slow Then Thread.Sleep(10)
                    Next
                End If
                searchrange *= 2
                ClosestData = Station.ScanClosestStations(Latitude, longitude, searchrange, 0)
            End While
            testobject.ICAOID = StationID
            If testobject.Layers IsNot Nothing And returnobject.Layers IsNot Nothing Then
                ' A modal message box appears when either record has more than 13 layers. The
                ' layer count is then resized to match returnobject.
                If UBound(returnobject.Layers) > 12 Then MsgBox("Level Drill")
                If UBound(testobject.Layers) > 12 Then MsgBox("Level Drill")
                ReDim Preserve testobject.Layers(UBound(returnobject.Layers))

                If UBound(returnobject.Layers) > 0 Then
                    For s As Integer = 1 To UBound(returnobject.Layers)
                        testobject.Layers(s) = returnobject.Layers(s)
                    Next
                End If
            End If
        End If

        ' Type 9 restarts at range 100, using the nearest station from the first scan. It rescans
        ' before each pass until any station has a usable METAR, and aloft data is not required.
        If Type = 9 Then
            searchrange = 100
            testobject = Weather.GetPointData(ClosestData.Closest.ICAOID)
            StationID = ClosestData.Closest.ICAOID

            While testobject.SourceStrings.METAR Is Nothing Or testobject.SourceStrings.METAR = My.Resources.ManualInterpolation

                ClosestData = Station.ScanClosestStations(Latitude, longitude, searchrange, 0)
                If Slow Then Thread.Sleep(10)
                If ClosestData.WithinRange IsNot Nothing Then
                    Dim r(UBound(ClosestData.WithinRange)) As Single
                    For rc As Integer = 0 To UBound(ClosestData.WithinRange)
                        r(rc) = ClosestData.WithinRange(rc).RangeNM
                    Next
                    Array.Sort(r, ClosestData.WithinRange)
                    For cc As Integer = 0 To UBound(ClosestData.WithinRange)
                        testobject = Weather.GetPointData(ClosestData.WithinRange(cc).ICAOID)
                        If Not testobject.SourceStrings.METAR Is Nothing And testobject.SourceStrings.METAR <> My.Resources.ManualInterpolation Then Exit While
                        If Slow Then Thread.Sleep(10)
                    Next
                End If
                searchrange *= 2
            End While
            testobject.ICAOID = StationID
        End If    'type=9

        If testobject.Layers Is Nothing Then ReDim testobject.Layers(0)
        If Not testobject.SourceStrings.METAR_Includes_SurfaceWinds Then
            testobject.Layers(0).DirectionT = 0
            testobject.Layers(0).SpeedKT = 0
        End If
        If Not testobject.SourceStrings.METAR_Includes_Visibility Then testobject.VisibilitySM = 10
        If Not testobject.SourceStrings.METAR_Includes_Temperature Then
            Dim workingcount As Integer = 0
            ClosestData = Station.ScanClosestStations(Latitude, longitude, searchrange, 0)
            Dim closesttest As Weather.WeatherType = Weather.GetPointData(ClosestData.Closest.ICAOID)
            While Not closesttest.SourceStrings.METAR_Includes_Temperature
                If Slow Then Thread.Sleep(10)
                If ClosestData.WithinRange IsNot Nothing Then
                    Dim r(UBound(ClosestData.WithinRange)) As Single
                    For rc As Integer = 0 To UBound(ClosestData.WithinRange)
                        r(rc) = ClosestData.WithinRange(rc).RangeNM
                    Next
                    Array.Sort(r, ClosestData.WithinRange)
                    For cc As Integer = 0 To UBound(ClosestData.WithinRange)
                        closesttest = Weather.GetPointData(ClosestData.WithinRange(cc).ICAOID)
                        If closesttest.SourceStrings.METAR_Includes_Temperature Then Exit While
                        If Slow Then Thread.Sleep(10)
                    Next
                End If
                searchrange *= 2
                ClosestData = Station.ScanClosestStations(Latitude, longitude, searchrange, 0)
                workingcount += 1
                If workingcount > 5 Then
                    testobject.Layers(0).Temperature = 15
                    Exit While
                End If
            End While
            If workingcount <= 5 Then testobject.Layers(0).Temperature = closesttest.Layers(0).Temperature
        End If
        If Not testobject.SourceStrings.METAR_Includes_Dewpoint Then testobject.Layers(0).Dewpoint = testobject.Layers(0).Temperature - 7
        If Not testobject.SourceStrings.METAR_Includes_Altimeter Then
            Dim workingcount As Integer = 0
            ClosestData = Station.ScanClosestStations(Latitude, longitude, searchrange, 0)
            Dim closesttest As Weather.WeatherType = Weather.GetPointData(ClosestData.Closest.ICAOID)
            While Not closesttest.SourceStrings.METAR_Includes_Altimeter
                If Slow Then Thread.Sleep(10)
                If ClosestData.WithinRange IsNot Nothing Then
                    Dim r(UBound(ClosestData.WithinRange)) As Single
                    For rc As Integer = 0 To UBound(ClosestData.WithinRange)
                        r(rc) = ClosestData.WithinRange(rc).RangeNM
                    Next
                    Array.Sort(r, ClosestData.WithinRange)
                    For cc As Integer = 0 To UBound(ClosestData.WithinRange)
                        closesttest = Weather.GetPointData(ClosestData.WithinRange(cc).ICAOID)
                        If closesttest.SourceStrings.METAR_Includes_Altimeter Then Exit While
                        If Slow Then Thread.Sleep(10)
                    Next
                End If
                searchrange *= 2
                ClosestData = Station.ScanClosestStations(Latitude, longitude, searchrange, 0)
                workingcount += 1
                If workingcount > 5 Then
                    testobject.AltimeterQNH = 1013
                    testobject.AltimeterReportingAsQNH = False
                    Exit While
                End If
            End While
            If workingcount <= 5 Then
                testobject.AltimeterQNH = closesttest.AltimeterQNH
                testobject.AltimeterReportingAsQNH = closesttest.AltimeterReportingAsQNH
            End If
        End If
        If testobject.SourceStrings.METAR.Length >= 4 Then testobject.SourceStrings.METAR = testobject.ICAOID & testobject.SourceStrings.METAR.Substring(4)

        ' Caches the finished record for later calls before the optional trim.
        Weather.SetInterpData(testobject)
        If NonSpecific Then testobject = SetNonSpecific(testobject)
        Return testobject
    End Function

    ''' <summary>
    ''' Joins ID, day-hour-minute time, surface wind, visibility, obscuration, clouds,
    ''' precipitation, temperature and dewpoint, and altimeter with Space resources, then collapses
    ''' double spaces left by empty pieces. Needs Layers with at least a surface entry, and needs
    ''' Clouds(0) when ThunderStorms and a precipitation type are both set.
    ''' </summary>
    Public Shared Function CreateMetarString(ByVal inwx As Weather.WeatherType, ByVal qnh As Boolean, ByVal sm As Boolean) As String
        Dim newmetar As String = Nothing
        If inwx.ICAOID Is Nothing Then inwx.ICAOID = My.Resources.Unknown
        Dim baseid As String = inwx.ICAOID.ToUpper
        Dim cloudstr As String
        Dim vis As String
        Dim turb As String
        Dim timestr As String = inwx.ZuluValidTime.ToString(My.Resources.ddHHmmZ) & " "

        Dim sfcdata As String
        ' Direction is rounded to 10 degrees, as in the blend: 247 gives 2.47, rounds to 2.5, and
        ' becomes 250.
        Dim direction As Integer = CInt(Math.Round((inwx.Layers(0).DirectionT / 100), 1) * 100)
        sfcdata = direction.ToString(My.Resources.FormatThreeDigitInteger) & _
                     inwx.Layers(0).SpeedKT.ToString("00")
        ' A gust is appended only when positive; the blend has already zeroed gusts not above the
        ' surface speed.
        If inwx.Layers(0).GustingToKT > 0 Then sfcdata &= My.Resources.g & inwx.Layers(0).GustingToKT.ToString("00")
        sfcdata &= My.Resources.KTS
        If inwx.Layers(0).IsVariable Then sfcdata &= " " & inwx.Layers(0).VariableTLow.ToString(My.Resources.FormatThreeDigitInteger) & My.Resources.v & inwx.Layers(0).VariableTHigh.ToString(My.Resources.FormatThreeDigitInteger)

        Dim vartemp As Single
        Dim wholevis As Integer

        vis = Nothing
        ' Without the statute-mile flag, visibility above 10 uses the v10KM resource, and anything
        ' else is converted to meters. For example, 2.5 becomes about 4023.
        If Not sm Then
            If inwx.VisibilitySM > 10 Then
                vis = My.Resources.v10KM
            Else

                vis = AvMath.Conversion.SMToMeters(inwx.VisibilitySM).ToString(My.Resources.FormatFourDigitInteger)
            End If
        Else
            If inwx.VisibilitySM > 10 Then
                vis = My.Resources.SM10
            Else
                ' Fractional visibilities below 3 are written as an optional whole part and a
                ' fraction resource. Example: 1.75 gives whole 1 and remainder 0.75, which selects
                ' vSM34. Remainders between the listed ranges, such as 0.35, fall to vSM12.
                If (inwx.VisibilitySM Mod 1) > 0 And inwx.VisibilitySM < 3 Then
                    wholevis = CInt(Math.Truncate(inwx.VisibilitySM))
                    If wholevis > 0 Then vis &= wholevis.ToString(My.Resources.FormatTwoDigitInteger) & " "
                    vartemp = inwx.VisibilitySM Mod 1
                    Select Case vartemp

                        Case Is < 0.2F
                            vis &= My.Resources.vSM04
                        Case 0.2F To 0.3F
                            vis &= My.Resources.vSM14
                        Case 0.45F To 0.55F
                            vis &= My.Resources.vSM12
                        Case 0.7F To 0.8F
                            vis &= My.Resources.vSM34
                        Case Else
                            vis &= My.Resources.vSM12
                    End Select
                Else
                    vis &= inwx.VisibilitySM.ToString(My.Resources.FormatTwoDigitInteger)
                End If
                vis &= My.Resources.SM
            End If
        End If
        turb = String.Empty
        ' Obscuration depends on the temperature-dewpoint spread. Below 3 degrees, visibility
        ' under 3 gives BR and under 1 gives FG. Otherwise visibility under 5 with wind under 4
        ' knots gives HZ.
        If inwx.Layers(0).Temperature - inwx.Layers(0).Dewpoint < 3.0F Then
            If inwx.VisibilitySM < 3 Then turb = My.Resources.BR
            If inwx.VisibilitySM < 1 Then turb = My.Resources.FG
        Else
            If inwx.VisibilitySM < 5 And inwx.Layers(0).SpeedKT < 4 Then turb = My.Resources.HZ
        End If

        Dim precip As String = String.Empty
        ' With thunderstorms, intensity follows the first cloud layer's coverage: below 3, 3 to 5,
        ' or above 5. Otherwise the precipitation rate picks the intensity, below 2, exactly 2, or
        ' above 2, within the RA or SN resources.
        If inwx.PrecipType > 0 Then
            If inwx.ThunderStorms Then
                Select Case inwx.Clouds(0).Coverage
                    Case Is < 3
                        precip = My.Resources.m_s_TS
                    Case 3 To 5
                        precip = My.Resources.TS
                    Case Is > 5
                        precip = My.Resources.p_TS
                End Select
            Else
                If inwx.PrecipType = 1 Then
                    Select Case inwx.PrecipRate
                        Case Is < 2
                            precip = My.Resources.m_s_RA
                        Case 2
                            precip = My.Resources.RA
                        Case Is > 2
                            precip = My.Resources.p_RA
                    End Select
                Else
                    Select Case inwx.PrecipRate
                        Case Is < 2
                            precip = My.Resources.m_s_SN
                        Case 2
                            precip = My.Resources.SN
                        Case Is > 2
                            precip = My.Resources.p_SN
                    End Select
                End If
            End If
        End If


        ' Each layer's base is rounded as in the blend and written in hundreds of feet. Example:
        ' 4567 becomes 4600, written as 046, and coverage 6 selects BKN. Coverage above 8 writes
        ' nothing for that layer.
        cloudstr = String.Empty
        If inwx.Clouds IsNot Nothing Then
            Dim cc As Integer
            Dim height As Integer
            For cc = 0 To UBound(inwx.Clouds)
                height = 0
                If inwx.Clouds(cc).BaseAltitudeFT > 10000 Then
                    height = CInt(Math.Round((inwx.Clouds(cc).BaseAltitudeFT / 10000), 1) * 10000)
                Else
                    height = CInt(Math.Round((inwx.Clouds(cc).BaseAltitudeFT / 1000), 1) * 1000)
                End If
                height = CInt(height / 100)
                Select Case inwx.Clouds(cc).Coverage
                    Case Is < 3
                        cloudstr &= My.Resources.FEW & height.ToString(My.Resources.FormatThreeDigitInteger)
                    Case 3 To 4
                        cloudstr &= My.Resources.SCT & height.ToString(My.Resources.FormatThreeDigitInteger)
                    Case 5 To 7
                        cloudstr &= My.Resources.BKN & height.ToString(My.Resources.FormatThreeDigitInteger)
                    Case 8
                        cloudstr &= My.Resources.OVC & height.ToString(My.Resources.FormatThreeDigitInteger)
                End Select
                ' Type 10 layers get the CB resource appended after their height.
                If inwx.Clouds(cc).TypeCloud = 10 Then cloudstr &= My.Resources.CB
            Next
            cloudstr = Trim(cloudstr)
        Else
            cloudstr = My.Resources.CLR
        End If

        ' Temperature and dewpoint are written as two-digit values. A minus resource precedes
        ' negatives, and the PointZero resource text is stripped out.
        Dim tempstr As String = String.Empty
        If inwx.Layers(0).Temperature < 0 Then tempstr &= My.Resources.minus
        tempstr &= Replace(inwx.Layers(0).Temperature.ToString("00") _
                     , My.Resources.PointZero, String.Empty) & My.Resources.s
        If inwx.Layers(0).Dewpoint < 0 Then tempstr &= My.Resources.minus
        tempstr &= Replace(inwx.Layers(0).Dewpoint.ToString("00"), My.Resources.PointZero, String.Empty)
        Dim altimeter As String = String.Empty
        ' With the QNH flag, the millibar value is written after the Q resource. Otherwise it is
        ' converted to inches at two decimals, with the PointZero and period resources stripped,
        ' and written after the a resource.
        If qnh Then
            altimeter = My.Resources.Q & inwx.AltimeterQNH.ToString(My.Resources.FormatThreeDigitInteger)
        Else
            Dim tempalt As String = AvMath.Conversion.MillibarsToInches(inwx.AltimeterQNH).ToString(My.Resources.TwoDPrecision)
            tempalt = Replace(tempalt, My.Resources.PointZero, String.Empty)
            tempalt = Replace(tempalt, My.Resources.period, String.Empty)
            altimeter &= My.Resources.a & tempalt
        End If
        ' Even slots hold the pieces and odd slots hold separators, so an empty piece leaves two
        ' adjacent separators for the replacement below to collapse.
        Dim stringarray(16) As String
        stringarray(0) = baseid
        stringarray(1) = My.Resources.Space
        stringarray(2) = timestr
        stringarray(3) = My.Resources.Space
        stringarray(4) = sfcdata
        stringarray(5) = My.Resources.Space
        stringarray(6) = vis
        stringarray(7) = My.Resources.Space
        stringarray(8) = turb
        stringarray(9) = My.Resources.Space
        stringarray(10) = cloudstr
        stringarray(11) = My.Resources.Space
        stringarray(12) = precip
        stringarray(13) = My.Resources.Space
        stringarray(14) = tempstr
        stringarray(15) = My.Resources.Space
        stringarray(16) = altimeter
        newmetar = String.Concat(stringarray)
        newmetar = Replace(newmetar, My.Resources.DoubleSpace, My.Resources.Space)

        Return newmetar
    End Function



End Class
