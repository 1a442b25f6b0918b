' Creates airport-type station records for the weather engine in three ways: from real nearby
' airports, at fixed offsets around the flight plan, and in empty grid cells around the aircraft.
' GenStations walks the indexed station data and queues a CreateStation request for each
' qualifying airport. The route, smoothing and gap builders add generated Z-prefixed records to
' WorldData.Station. Add_Hurricanes parses tropical-cyclone remarks out of point METARs and passes
' them to ASA_Hurricanes. The gap builders copy elevation from WorldData.Station.ClosestStations,
' so Update_ClosestStation must have filled it first. Smoothing and gap codes share the
' Runningtotalforcode counter.
Imports AvMath

Public Class ASA_VirtualStations
    Public Shared LocalRangeGapList() As WorldData.Station.StationStruct

    ''' <summary>
    ''' Shared counter behind the smoothing and gap station codes. Smoothing adds stations only
    ''' while the counter is at most 3000, and the gap builders only while it is at most 4000. Codes
    ''' therefore stay within three hex digits; 4000 is FA0.
    ''' </summary>
    Public Shared Runningtotalforcode As Integer = 0


    ''' <summary>
    ''' Becomes True once GenStations has requested a connection reset for a TZ station; after that,
    ''' GenStations skips the reset.
    ''' </summary>
    Public Shared addedcanes As Boolean = False

    Public Shared Sub killall()

        If Not mConnect Is Nothing Then
            If FS_Connected Then

                Exit Sub
            End If
        End If

    End Sub


    Public Shared Sub GenStations()
        ' Returns at once when the "Off" option reads False or bASASwitchtoGlobal is set. The same
        ' guard heads the route, smoothing and gap builders.
        If ASAOptions("Off") = False Or bASASwitchtoGlobal Then Exit Sub


        Try

            If Not mConnect Is Nothing Then
                If FS_Connected Then

                    Dim scanrange As Single

                    Dim haskibc As Boolean

                    scanrange = ASA_Data.ForcedScanRange

                    haskibc = False
                    ' Walks buckets 0 to 146 and every station in each. With a 1 ms sleep per
                    ' station plus a 200 ms or longer sleep per queued request, one pass can take
                    ' a long time.
                    For a = 0 To 146

                        If Not WorldData.Station.IndexedStationData(a).StationData Is Nothing Then
                            For b = 0 To UBound(WorldData.Station.IndexedStationData(a).StationData)
                                'keep this for station refs somewhere else in your code
                                System.Threading.Thread.Sleep(1)
                                If WorldData.Station.IndexedStationData(a).StationData(b).StationType = WorldData.Station.StationTypes.AirPort Then

                                    ' Records flagged Generated are skipped here.
                                    If WorldData.Station.IndexedStationData(a).StationData(b).Generated = False Then

                                        Dim distance As Single

                                        distance = LLFuncs.Calculate_Distance(WorldData.Station.IndexedStationData(a).StationData(b).Latitude, WorldData.Station.IndexedStationData(a).StationData(b).Longitude, FS_Latitude, FS_Longitude)

                                        ' Selects airports within ForcedScanRange, or within 1000
                                        ' when the ID begins with K. The K test reads the ID
                                        ' before the renaming below.
                                        If distance <= scanrange Or (distance <= 1000 And WorldData.Station.IndexedStationData(a).StationData(b).ICAOID.StartsWith("K")) Then

                                            Dim tAptstruct As WorldData.Station.StationStruct

                                            tAptstruct = WorldData.Station.IndexedStationData(a).StationData(b)
                                            ' Renaming examples: KXYZ becomes OXYZ, a three-letter
                                            ' ID such as ABC becomes ABCA, and KAB becomes OAB and
                                            ' then OABA.
                                            If tAptstruct.ICAOID.StartsWith("K") Then tAptstruct.ICAOID = "O" & tAptstruct.ICAOID.Substring(1)
                                            If tAptstruct.ICAOID.Length = 3 Then tAptstruct.ICAOID = tAptstruct.ICAOID & "A"
                                            ' haskibc records whether any selected ID begins with
                                            ' TZ after renaming; it alone decides whether the
                                            ' reset at the end is requested.
                                            If tAptstruct.ICAOID.StartsWith("TZ") Then haskibc = True

                                            Dim temp As ASA_SCAccess.SCQueueStruct
                                            temp = New ASA_SCAccess.SCQueueStruct
                                            temp.QType = ASA_SCAccess.Qtypes.CreateStation
                                            temp.StringData1 = tAptstruct.ICAOID
                                            temp.StringData2 = tAptstruct.Name
                                            temp.SingleData1 = tAptstruct.Latitude
                                            temp.SingleData2 = tAptstruct.Longitude
                                            temp.SingleData3 = tAptstruct.ElevationM
                                            ' IntData1 and IntData2 carry the bucket and slot of
                                            ' the source record in IndexedStationData.
                                            temp.IntData1 = a
                                            temp.IntData2 = b

                                            If fsVersion = AS2012_FS_Version.V10 And ASAOptions("METAR_Selection") = "X" Then
                                                'On the FSX version and if X is selected we just arn't going to bother making a virt aircraft
                                                ASA_SCAccess.Add_To_Queue(temp, False)
                                                ' This branch passes False to Add_To_Queue and also
                                                ' calls SendStation directly. Every other case
                                                ' passes True.
                                                ASA_WeatherOutput.SendStation(tAptstruct.ICAOID, 0, False, False, False, False)
                                            Else
                                                ASA_SCAccess.Add_To_Queue(temp, True)
                                            End If


                                            ' Throttles the loop: a 3 s pause once more than 15
                                            ' requests wait in SCQueue, otherwise 200 ms.
                                            If ASA_SCAccess.SCQueue.Count > 15 Then
                                                Threading.Thread.Sleep(3000)
                                            Else
                                                Threading.Thread.Sleep(200)
                                            End If

                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next

                    ' The reset is requested at most once per run, only after a TZ station was
                    ' queued, and only while the link is still up.
                    If addedcanes Or haskibc = False Then Exit Sub

                    If Not mConnect Is Nothing Then
                        If FS_Connected Then
                            mConnect.ResetFlag = True
                            addedcanes = True
                        End If
                    End If

                End If
            End If
        Catch ex As Exception
            ' Any exception ends the whole pass and is logged. Requests already queued stay in
            ' SCQueue.
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Error Generating Airports " & ex.Message, AS2012_Data_Label, False, True)
        End Try

    End Sub

    Public Shared Sub Add_RouteExtraStations()
        Try
            If ASAOptions("Off") = False Or bASASwitchtoGlobal Then Exit Sub

            'First we get the Departure and Destination airports

            With User_FlightPlan.FlightPlan.FlightPlanData

                ' Only the departure ID is tested. Both airports are looked up, and four stations
                ' are built around each.
                If Not .Departure.AirportICAO Is Nothing Then

                    Dim deparpt As WorldData.Station.StationStruct
                    Dim destapt As WorldData.Station.StationStruct

                    deparpt = WorldData.Station.StationLookup(.Departure.AirportICAO, False)
                    destapt = WorldData.Station.StationLookup(.Destination.AirportICAO, False)


                    Dim tempstruct1(3) As WorldData.Station.StationStruct
                    Dim tempstruct2(3) As WorldData.Station.StationStruct

                    Dim switch As Integer

                    switch = 0
                    Dim distance As Single

                    ' Offset in degrees, so each generated point sits 0.05 degrees north or south
                    ' and 0.05 east or west of its airport.
                    distance = 0.05

                    For a = 0 To 3

                        Dim code As String
                        ' Fixed codes: 4050 to 4053 give FD2 to FD5, so the departure stations are
                        ' always ZFD2 to ZFD5. Three-digit hex needs none of the padding below.
                        code = Hex(4050 + a)
                        If code.Length = 1 Then code = "00" & code
                        If code.Length = 2 Then code = "0" & code

                        Dim lat As Single
                        Dim lon As Single

                        lat = 0
                        lon = 0


                        ' switch always equals a: 0 gives south-west, 1 north-west, 2 south-east,
                        ' 3 north-east.
                        Select Case switch
                            Case 0
                                lat = distance * -1
                                lon = distance * -1
                            Case 1
                                lat = distance
                                lon = distance * -1
                            Case 2
                                lat = distance * -1
                                lon = distance
                            Case 3
                                lat = distance
                                lon = distance

                        End Select

                        switch = switch + 1

                        ' Starts from the looked-up airport record, so fields not overwritten
                        ' here, such as elevation, come from that airport.
                        tempstruct1(a) = deparpt
                        tempstruct1(a).ICAOID = "Z" & code
                        tempstruct1(a).Latitude = tempstruct1(a).Latitude + lat
                        tempstruct1(a).Longitude = tempstruct1(a).Longitude + lon
                        tempstruct1(a).Name = "Generated " & tempstruct1(a).ICAOID
                        tempstruct1(a).StationType = WorldData.Station.StationTypes.AirPort

                    Next


                    switch = 0

                    For a = 0 To 3

                        Dim code As String
                        ' 4070 to 4073 give FE6 to FE9, so the destination stations are always
                        ' ZFE6 to ZFE9.
                        code = Hex(4070 + a)
                        If code.Length = 1 Then code = "00" & code
                        If code.Length = 2 Then code = "0" & code

                        Dim lat As Single
                        Dim lon As Single

                        lat = 0
                        lon = 0


                        Select Case switch
                            Case 0
                                lat = distance * -1
                                lon = distance * -1
                            Case 1
                                lat = distance
                                lon = distance * -1
                            Case 2
                                lat = distance * -1
                                lon = distance
                            Case 3
                                lat = distance
                                lon = distance

                        End Select

                        switch = switch + 1

                        tempstruct2(a) = destapt
                        tempstruct2(a).ICAOID = "Z" & code
                        tempstruct2(a).Latitude = tempstruct2(a).Latitude + lat
                        tempstruct2(a).Longitude = tempstruct2(a).Longitude + lon
                        tempstruct2(a).Name = "Generated " & tempstruct2(a).ICAOID
                        tempstruct2(a).StationType = WorldData.Station.StationTypes.AirPort
                    Next

                    ' Every call passes the same eight IDs to AddOrUpdateStation.
                    For a = 0 To 3

                        WorldData.Station.AddOrUpdateStation(tempstruct1(a))
                        WorldData.Station.AddOrUpdateStation(tempstruct2(a))

                    Next

                End If

            End With

        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Error Generating Extra Route Stations " & ex.Message, AS2012_Data_Label, False, True)
        End Try


    End Sub

    Public Shared Sub addSmoothingStations(ByVal virtStations As ASA_Smoothing.routeStations)

        If ASAOptions("Off") = False Or bASASwitchtoGlobal Then Exit Sub



        Dim stationsCenter() As WorldData.Station.StationStruct
        Dim stationsLeft() As WorldData.Station.StationStruct
        Dim stationsRight() As WorldData.Station.StationStruct


        If Not virtStations.centerStations Is Nothing Then 'if we are adding stations at all

            ' Each ReDim gives upper bound tSize, one slot more than centerStations has.
            ' leftStations and rightStations must be at least as long as centerStations, because
            ' index k is read from all three.
            Dim tSize As Integer = virtStations.centerStations.Length

            ReDim stationsCenter(tSize)
            ReDim stationsRight(tSize)
            ReDim stationsLeft(tSize)

            'loop through the stations generated and add the stations
            For k As Integer = 0 To virtStations.centerStations.Length - 1
                ' Each of the three placements tests the cap separately, so once
                ' Runningtotalforcode passes 3000 a triple can stop partway.
                If Runningtotalforcode <= 3000 Then
                    Dim code As String
                    ' The code is the counter plus one in hex, padded to three digits. For
                    ' example, counter 10 gives Hex(11) = B, padded to 00B, so the ID is Z00B.
                    code = Hex(Runningtotalforcode + 1)
                    If code.Length = 1 Then code = "00" & code
                    If code.Length = 2 Then code = "0" & code

                    stationsCenter(k).ICAOID = "Z" & code
                    stationsCenter(k).Latitude = virtStations.centerStations(k).lat
                    stationsCenter(k).Longitude = virtStations.centerStations(k).lon
                    ' Names join the prefix, the waypoint and k. For example, waypoint ABC with k
                    ' 2 gives SmoothCenter_ABC2.
                    stationsCenter(k).Name = "SmoothCenter_" & virtStations.waypoint & k
                    stationsCenter(k).StationType = WorldData.Station.StationTypes.AirPort
                    WorldData.Station.AddOrUpdateStation(stationsCenter(k))
                    Runningtotalforcode = Runningtotalforcode + 1
                End If

                'adding left stations
                If Runningtotalforcode <= 3000 Then
                    Dim code As String
                    code = Hex(Runningtotalforcode + 1)
                    If code.Length = 1 Then code = "00" & code
                    If code.Length = 2 Then code = "0" & code

                    stationsLeft(k).ICAOID = "Z" & code
                    stationsLeft(k).Latitude = virtStations.leftStations(k).lat
                    stationsLeft(k).Longitude = virtStations.leftStations(k).lon
                    stationsLeft(k).Name = "SmoothLeft_" & virtStations.waypoint & k
                    stationsLeft(k).StationType = WorldData.Station.StationTypes.AirPort
                    WorldData.Station.AddOrUpdateStation(stationsLeft(k))
                    Runningtotalforcode = Runningtotalforcode + 1
                End If

                'adding Right stations
                If Runningtotalforcode <= 3000 Then
                    Dim code As String
                    code = Hex(Runningtotalforcode + 1)
                    If code.Length = 1 Then code = "00" & code
                    If code.Length = 2 Then code = "0" & code

                    stationsRight(k).ICAOID = "Z" & code
                    stationsRight(k).Latitude = virtStations.rightStations(k).lat
                    stationsRight(k).Longitude = virtStations.rightStations(k).lon
                    stationsRight(k).Name = "SmoothRight_" & virtStations.waypoint & k
                    stationsRight(k).StationType = WorldData.Station.StationTypes.AirPort
                    WorldData.Station.AddOrUpdateStation(stationsRight(k))
                    Runningtotalforcode = Runningtotalforcode + 1
                End If

            Next


        End If

        ' Drops the local arrays. When centerStations is Nothing, the loop is skipped and only
        ' this cleanup runs.
        ReDim stationsCenter(0)
        If Not stationsCenter Is Nothing Then stationsCenter = Nothing
        ReDim stationsRight(0)
        If Not stationsRight Is Nothing Then stationsRight = Nothing
        ReDim stationsLeft(0)
        If Not stationsLeft Is Nothing Then stationsLeft = Nothing
    End Sub

    Public Shared Sub Add_LocalRangeGaps()
        If ASAOptions("Off") = False Or bASASwitchtoGlobal Then Exit Sub

        Try

            'check if connected
            If Not mConnect Is Nothing Then
                ' Skips the grid when the simulator reports position 0,0.
                If FS_Connected And Not (FS_Latitude = 0 And FS_Longitude = 0) Then
                    'Get the closest stations
                    Dim scanrange As Single
                    Dim latiStart As Single
                    Dim longiStart As Single
                    Dim latiEnd As Single
                    Dim longiEnd As Single
                    Dim latiSentinal As Single
                    Dim longiSentinal As Single
                    Dim increment As Single

                    scanrange = ASA_Data.ForcedScanRange

                    ' The square spans ForcedScanRange/60 degrees each way. A range of 120 gives
                    ' ±2 degrees; rows at +2, +0.34 and -1.32 then stop below -2, giving three
                    ' rows by three columns, nine probes in all.
                    latiStart = FS_Latitude + (scanrange / 60)
                    longiStart = FS_Longitude - (scanrange / 60)

                    latiEnd = FS_Latitude - (scanrange / 60)
                    longiEnd = FS_Longitude + (scanrange / 60)


                    latiSentinal = latiStart
                    longiSentinal = longiStart
                    increment = 1.66

                    Dim temparray As WorldData.Station.ClosestStationStruct
                    ' The outer loop walks latitude from north to south. The inner loop walks
                    ' longitude from west to east and restarts at longiStart after each row.
                    Do Until latiSentinal < latiEnd
                        System.Threading.Thread.Sleep(1)

                        Do Until longiSentinal > longiEnd

                            ' A probe with radius 100 that finds no station marks an empty cell,
                            ' and a station is placed at the probe point.
                            temparray = WorldData.Station.ScanClosestStations(latiSentinal, longiSentinal, 100, 0)

                            If temparray.WithinRange Is Nothing Then
                                ' The gap builders use the counter before incrementing it, so
                                ' counter 4000 gives ZFA0 and counter 5 gives Z005.
                                If Runningtotalforcode <= 4000 Then


                                    Dim hexcode As String = Nothing
                                    Dim TSIindex As Integer
                                    Dim cElementstruct As WorldData.Station.StationStruct

                                    cElementstruct = New WorldData.Station.StationStruct

                                    ' Elevation comes from the current closest station's record,
                                    ' found by bucket index and StationDataIndex. ClosestStations
                                    ' must therefore be populated before this runs.
                                    TSIindex = WorldData.Station.GetIndexBasedonICAOID(WorldData.Station.ClosestStations.Closest.ICAOID)
                                    cElementstruct.ElevationM = WorldData.Station.IndexedStationData(TSIindex).StationData(WorldData.Station.ClosestStations.Closest.StationDataIndex).ElevationM

                                    hexcode = Hex(Runningtotalforcode)
                                    If hexcode.Length = 1 Then hexcode = "00" & hexcode
                                    If hexcode.Length = 2 Then hexcode = "0" & hexcode

                                    cElementstruct.ICAOID = "Z" & hexcode
                                    Runningtotalforcode = Runningtotalforcode + 1

                                    cElementstruct.Latitude = latiSentinal
                                    cElementstruct.Longitude = longiSentinal
                                    cElementstruct.Name = "GapSkip_" & cElementstruct.ICAOID
                                    cElementstruct.StationType = WorldData.Station.StationTypes.AirPort
                                    WorldData.Station.AddStation(cElementstruct, False)
                                    System.Threading.Thread.Sleep(1)
                                End If
                            End If
                            longiSentinal = longiSentinal + increment
                        Loop
                        longiSentinal = longiStart
                        latiSentinal = latiSentinal - increment
                    Loop


                End If
            End If

        Catch ex As Exception
            ' Any exception abandons the rest of the grid and is logged. Stations already added
            ' remain.
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Error Generating Stations " & ex.Message, AS2012_Data_Label, False, True)
        End Try


    End Sub

    Public Shared Sub Add_ImmediateStations()
        If ASAOptions("Off") = False Or bASASwitchtoGlobal Then Exit Sub

        Try

            'check if connected
            If Not mConnect Is Nothing Then
                If FS_Connected And Not (FS_Latitude = 0 And FS_Longitude = 0) Then
                    'Get the closest stations
                    Dim scanrange As Single
                    Dim latiStart As Single
                    Dim longiStart As Single
                    Dim latiEnd As Single
                    Dim longiEnd As Single
                    Dim latiSentinal As Single
                    Dim longiSentinal As Single
                    Dim increment As Single

                    scanrange = ASA_Data.ForcedScanRange

                    ' Same grid walk as Add_LocalRangeGaps, but fixed at 0.1 degrees around the
                    ' aircraft with 0.01 steps: roughly 21 rows by 21 columns.
                    latiStart = FS_Latitude + 0.1
                    longiStart = FS_Longitude - 0.1

                    latiEnd = FS_Latitude - 0.1
                    longiEnd = FS_Longitude + 0.1


                    latiSentinal = latiStart
                    longiSentinal = longiStart
                    increment = 0.01

                    Dim temparray As WorldData.Station.ClosestStationStruct
                    Do Until latiSentinal < latiEnd
                        System.Threading.Thread.Sleep(1)

                        Do Until longiSentinal > longiEnd

                            ' A radius of 2 means a station close to the probe point leaves that
                            ' cell unfilled.
                            temparray = WorldData.Station.ScanClosestStations(latiSentinal, longiSentinal, 2, 0)

                            If temparray.WithinRange Is Nothing Then
                                ' Shares the 4000 cap and the counter with Add_LocalRangeGaps, so
                                ' the two together can place at most that many gap stations.
                                If Runningtotalforcode <= 4000 Then

                                    Dim hexcode As String = Nothing
                                    Dim TSIindex As Integer
                                    Dim cElementstruct As WorldData.Station.StationStruct

                                    cElementstruct = New WorldData.Station.StationStruct

                                    TSIindex = WorldData.Station.GetIndexBasedonICAOID(WorldData.Station.ClosestStations.Closest.ICAOID)
                                    cElementstruct.ElevationM = WorldData.Station.IndexedStationData(TSIindex).StationData(WorldData.Station.ClosestStations.Closest.StationDataIndex).ElevationM

                                    hexcode = Hex(Runningtotalforcode)
                                    If hexcode.Length = 1 Then hexcode = "00" & hexcode
                                    If hexcode.Length = 2 Then hexcode = "0" & hexcode

                                    cElementstruct.ICAOID = "Z" & hexcode
                                    Runningtotalforcode = Runningtotalforcode + 1

                                    cElementstruct.Latitude = latiSentinal
                                    cElementstruct.Longitude = longiSentinal
                                    cElementstruct.Name = "GapSkip_" & cElementstruct.ICAOID
                                    cElementstruct.StationType = WorldData.Station.StationTypes.AirPort
                                    WorldData.Station.AddStation(cElementstruct, False)
                                    System.Threading.Thread.Sleep(1)
                                End If
                            End If
                            longiSentinal = longiSentinal + increment
                        Loop
                        longiSentinal = longiStart
                        latiSentinal = latiSentinal - increment
                    Loop


                End If
            End If

        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Error Generating Stations " & ex.Message, AS2012_Data_Label, False, True)
        End Try


    End Sub

    Public Shared Sub Add_Hurricanes()
        ' Gated only by the Hurricanes option. Unlike the builders above, it does not test the Off
        ' option or the connection.
        If ASAOptions("Hurricanes") = False Then Exit Sub

        Try

            ' Checks the sixteen point IDs K00 to K15 for a METAR containing a TC remark.
            For b As Integer = 0 To 15
                Dim tpointstruct As WorldData.Weather.WeatherType
                Dim stormline As String

                tpointstruct = WorldData.Weather.GetPointData("K" & b.ToString("00"))

                If Not tpointstruct.SourceStrings.METAR Is Nothing Then

                    stormline = tpointstruct.SourceStrings.METAR

                    ' Any parse failure, such as a missing token making InStr return 0 and a
                    ' Substring length negative, is swallowed here so the remaining points are
                    ' still checked.
                    Try
                        If InStr(stormline, " TC ") Then
                            ' InStr is 1-based and Substring 0-based, so InStr + 3 skips the whole
                            ' " TC " token. For "X TC ANA AT 25.0 -80.0", InStr gives 2 and
                            ' Substring(5) starts at ANA.
                            stormline = stormline.Substring(InStr(stormline, " TC ") + 3)
                            Dim StormName As String
                            Dim lat As String
                            Dim lon As String
                            Dim speed As String

                            ' The name runs to the next space. The text after " AT " then supplies
                            ' latitude and longitude as space-separated tokens, parsed the same
                            ' way.
                            StormName = stormline.Substring(0, InStr(stormline, " ") - 1)

                            stormline = stormline.Substring(InStr(stormline, " AT ") + 3)

                            'read in the storm lat from the metar
                            lat = stormline.Substring(0, InStr(stormline, " ") - 1)

                            stormline = stormline.Substring(InStr(stormline, " "))

                            'read in the storm lon from the metar
                            lon = stormline.Substring(0, InStr(stormline, " ") - 1)

                            ' Adds 11 to skip the 12-character " KT MOVG AT " token. The remainder
                            ' is the speed, which Val reads up to its first non-numeric character,
                            ' so "12KT" gives 12.
                            stormline = stormline.Substring(InStr(stormline, " KT MOVG AT ") + 11)
                            'read in the speed from the metar
                            speed = stormline

                            Dim testall As WorldData.Station.StationStruct
                            testall = WorldData.Station.StationLookup(tpointstruct.ICAOID, False)
                            ' For a known station, a storm is generated with True only when the
                            ' station name does not already contain the storm name. An unknown
                            ' station always generates, with False.
                            If Not testall.ICAOID Is Nothing Then
                                If testall.Name.Contains(StormName) = False Then


                                    ' CInt(b.ToString("00")) equals b, so the storm index runs
                                    ' from 0 to 15.
                                    ASA_Hurricanes.Generate_Hurricane(CSng(Val(lat)), CSng(Val(lon)), StormName, ASA_Hurricanes.HurricaneType.Hurricane, CInt(Val(speed)), 300, CInt(b.ToString("00")), True)
                                    Dim index As Integer
                                    index = WorldData.Station.GetIndexBasedonICAOID(tpointstruct.ICAOID)
                                    ' StormLocAdded is set on the point only when a storm was
                                    ' generated for it.
                                    WorldData.Weather.IndexedPointData(index).PointData(tpointstruct.Index).StormLocAdded = True
                                End If
                            Else
                                ASA_Hurricanes.Generate_Hurricane(CSng(Val(lat)), CSng(Val(lon)), StormName, ASA_Hurricanes.HurricaneType.Hurricane, CInt(Val(speed)), 300, CInt(b.ToString("00")), False)
                                Dim index As Integer
                                index = WorldData.Station.GetIndexBasedonICAOID(tpointstruct.ICAOID)
                                WorldData.Weather.IndexedPointData(index).PointData(tpointstruct.Index).StormLocAdded = True
                            End If


                        End If
                    Catch ex As Exception
                    End Try
                End If
                ' Pauses 100 ms between points, whether or not the point had a METAR.
                System.Threading.Thread.Sleep(100)
            Next

        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Error Generating Hurricanes " & ex.Message, AS2012_Data_Label, False, True)

        End Try


    End Sub


End Class
