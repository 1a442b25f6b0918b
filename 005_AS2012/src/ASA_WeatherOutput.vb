' Builds the weather for one station and queues it for injection into the simulator, using either
' a stored per-station snapshot or freshly interpolated weather. SendStation is the entry point.
' It picks the source, runs cloud adjustments on interpolated data and records the result through
' StoreFS9History. When injection is due, it fills an ASA_SCAccess queue entry and sets a wind
' lock taken from a station near the destination or the aircraft. The snapshot store is three
' shared parallel arrays: StoreFS9History appends to or overwrites them, GetFS9History reads them
' and CleanFS9History trims them to a radius around the aircraft. The lock-wind fields persist
' between calls, so a new lock is only computed after a distance or altitude trigger clears the
' old one.
Imports WorldData.Station
Imports AvMath
Imports WorldData.Weather
Imports PeldaTo



Public Class ASA_WeatherOutput
    ''' <summary>
    ''' Stored weather per station, found by a linear search on ICAOID. Entry i pairs with
    ''' histLat(i) and histLon(i), and the array is Nothing while the store is empty.
    ''' </summary>
    Public Shared histWx() As WeatherType
    ''' <summary>
    ''' Station latitude recorded when the entry was first appended. Replacing the weather of an
    ''' existing ICAOID leaves it unchanged.
    ''' </summary>
    Public Shared histLat() As Single
    Public Shared histLon() As Single
    ''' <summary>
    ''' Locked wind direction taken from the surface layer of a chosen station. The value -1 means
    ''' no lock, and the next injection then computes a new one.
    ''' </summary>
    Public Shared LockWindDir As Integer = -1
    ''' <summary>
    ''' Locked wind speed, raised to at least 6 when set and only assigned together with
    ''' LockWindDir.
    ''' </summary>
    Public Shared LockWindSpeed As Integer = -1
    ''' <summary>
    ''' Set once ground altitude goes above 3000. Dropping below 3000 while it is set clears it and
    ''' the wind lock, unless overridingalttrigger is True.
    ''' </summary>
    Public Shared LockWindAltitudeTrigger As Boolean = False
    ''' <summary>
    ''' Set while the flight plan destination is more than 128 from the aircraft. Coming back under
    ''' 128 clears it, clears the wind lock once and sets overridingalttrigger.
    ''' </summary>
    Public Shared LockWindRangeTrigger As Boolean = False
    ''' <summary>
    ''' While True, descending below 3000 no longer clears the wind lock. It goes back to False
    ''' whenever the destination distance exceeds 128.
    ''' </summary>
    Public Shared overridingalttrigger As Boolean = False



    ''' <summary>
    ''' Exits without queuing when not connected, when the point data slot is empty or when the
    ''' station is unknown. SendGlobal marks the entry global and skips the LastWriteUpdate stamp,
    ''' OverrideGlobal sets SingleData2 to 2, ForcePriority passes to Add_To_Queue, and ForceClone
    ''' interpolates at the aircraft position instead of at the station.
    ''' </summary>
    Public Shared Sub SendStation(ByVal stationID As String, ByVal seconds As Integer, Optional ByVal SendGlobal As Boolean = False, Optional ByVal OverrideGlobal As Boolean = False, Optional ByVal ForcePriority As Boolean = False, Optional ByVal ForceClone As Boolean = False)
        Dim Log4FS8 As Boolean = False

        If Not FS_Connected Then Exit Sub

        If WorldData.Weather.IndexedPointData(104).PointData Is Nothing Then Exit Sub
        Dim ICAOFoundInRange As Boolean = False
        Dim stationdata As StationStruct = WorldData.Station.StationLookup(stationID, False)

        If stationdata.ICAOID Is Nothing Then
            Exit Sub
        End If

        Dim stationlat As Single = stationdata.Latitude
        Dim stationlon As Single = stationdata.Longitude
        Dim newwx As WeatherType = Nothing

        Dim curlat As Single = FS_Latitude
        Dim curlon As Single = FS_Longitude
        ' Station-to-aircraft distance, used only to decide whether the stored snapshot may be
        ' used.
        Dim rge As Single = WorldData.Station.GetRangeFromStation(stationlat, stationlon, curlat, curlon)
        Dim XCPriorityRange As Single
        XCPriorityRange = ASAOptions("XCPriorityRange")
        ' The option is capped, so a setting of 200 acts as 150.
        If XCPriorityRange > 150 Then XCPriorityRange = 150

        ' VB's And binds tighter than Or, so the version test means fs2004, or fs9 with
        ' W2004SyntheticMode equal to "True". The snapshot path also needs HistogramEnabled and
        ' the station within the capped range.
        If rge <= XCPriorityRange And (ASAOptions("HistogramEnabled") And (fsVersion = "fs2004" Or fsVersion = "fs9" And ASAOptions("W2004SyntheticMode") = "True")) Then
            ' On the ground with ground speed under 10, the snapshot is used only if
            ' OverrideSyntheticOnGround is set. Once moving or airborne, it is always used within
            ' range.
            If ASA_Data.FS_SimOnGround And ASA_Data.FS_GroundSpeed < 10 Then
                If ASAOptions("OverrideSyntheticOnGround") Then
                    ICAOFoundInRange = True
                Else
                    ICAOFoundInRange = False

                End If
            Else
                ICAOFoundInRange = True
            End If
        End If

        Dim ClosestID As String
        If ICAOFoundInRange Then  'athis range we write historically based on nearest

            newwx = GetFS9History(stationdata.ICAOID)
            If newwx.ICAOID Is Nothing Then 'if icao does not exist in histogram use interpolated wx
                newwx = ASA_Interpolation.GetInterpolatedWx(stationdata.Latitude, stationdata.Longitude, 0, True, stationdata.ICAOID, False, False, False)
                ' Clearing the flag sends this fallback through the cloud adjustments and the
                ' injection path like any other interpolated weather.
                ICAOFoundInRange = False
            End If
        Else
            ' Weather is interpolated at the aircraft position with the nearest station's ID, then
            ' relabelled with stationID so it is sent under the requested station.
            If ForceClone = True Then 'for all other cases we use interpolated stuff - but we need to clone through gisresults
                ClosestID = WorldData.Station.ClosestStations.Closest.ICAOID

                newwx = ASA_Interpolation.GetInterpolatedWx(FS_Latitude, FS_Longitude, 0, True, ClosestID, False, False, False)
                newwx.ICAOID = stationID
            Else
                newwx = ASA_Interpolation.GetInterpolatedWx(stationdata.Latitude, stationdata.Longitude, 0, True, stationdata.ICAOID, False, False, False)


            End If
        End If

        If ICAOFoundInRange = False Then 'dont do any adjustments for fs9 historic wx

            ' The four adjustments run in a fixed order, each working on the previous result.
            newwx = ASA_Synthesis.Adjust_Cloud_Conflicts(newwx)
            newwx = ASA_Synthesis.Adjust_Cirrus_Doubling(newwx)
            newwx = ASA_Synthesis.Adjust_3DCloud_Doubling(newwx)
            newwx = ASA_Synthesis.Fine_Tune_High_Cloud_Types(newwx)
        End If

        ' Every result is stored, including a snapshot just read back, so the stored entry keeps
        ' its "Pullback" marker and refreshed weather.
        If (fsVersion = "fs2004" Or fsVersion = "fs9" And ASAOptions("W2004SyntheticMode") = "True") And ASAOptions("HistogramEnabled") Then

            StoreFS9History(newwx, XCPriorityRange, rge, stationlat, stationlon)
        End If



        ' For fs9, an "M2" ID gets its leading M replaced by "_V"; for example, "M2AB" becomes
        ' "_V2AB".
        If newwx.ICAOID.StartsWith("M2") And fsVersion = "fs9" Then
            newwx.ICAOID = "_V" & newwx.ICAOID.Substring(1)
        End If

        ' A three-character ID sets the flag, which here means the weather is not queued, although
        ' the station is still stamped as written below.
        If newwx.ICAOID.Length = 3 Then
            ICAOFoundInRange = True
        End If

        Dim i As Integer
        Try

            If newwx.ICAOID.StartsWith("_V") And Log4FS8 = True Then
                ICAOFoundInRange = True
                If Not ASA_VirtualStations.LocalRangeGapList Is Nothing Then

                    For i = 0 To UBound(ASA_VirtualStations.LocalRangeGapList)
                        If ASA_VirtualStations.LocalRangeGapList(i).ICAOID = newwx.ICAOID Then
                            ICAOFoundInRange = False
                            Exit For
                        End If

                    Next
                End If
            End If
            ' Only a False flag queues anything. Weather taken from the snapshot keeps the flag
            ' True and is stored but not re-sent.
            If ICAOFoundInRange = False Then
                HiFi_Logging.LogMessage(ASAAppData, "SendStationSc: Inject " & newwx.SourceStrings.METAR, msgcomp, False, True)
                Dim sendwx As New ASA_SCAccess.SCQueueStruct
                If SendGlobal Then sendwx.WriteGlobal = True 'for client 
                sendwx.QType = ASA_SCAccess.Qtypes.WriteWx

                ' In global mode, the last smoothed wind, temperature and pressure are copied into
                ' the connection. Visibility is copied only with FSXDVCOnAtHome; otherwise it is
                ' disabled.
                If bASASwitchtoGlobal Then
                    ASA_SimEvents.mConnect.FSXDWCDir = ASA_Smoothing.sLastWindDir
                    ASA_SimEvents.mConnect.FSXDWCSpeed = ASA_Smoothing.sLastWindSpeed
                    ASA_SimEvents.mConnect.FSXDWCTemp = ASA_Smoothing.sLastTemp
                    ASA_SimEvents.mConnect.FSXDWCBaroQNH = ASA_Smoothing.sLastBaroQNH
                    ASA_SimEvents.mConnect.FSXDWCEnabled = True
                    If ASAOptions("FSXDVCOnAtHome") Then

                        ASA_SimEvents.mConnect.FSXDVCEnabled = True
                        ASA_SimEvents.mConnect.FSXDVCVis = ASA_Smoothing.sLastVisSM
                    Else
                        ASA_SimEvents.mConnect.FSXDVCEnabled = False
                    End If


                Else
                    If Not ASA_SimEvents.mConnect Is Nothing Then
                        ASA_SimEvents.mConnect.FSXDWCEnabled = False
                        ASA_SimEvents.mConnect.FSXDVCEnabled = False
                    End If
                End If
                ' Both checks use the same distance, so exactly 128 changes neither trigger.
                If User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportICAO IsNot Nothing Then
                    If Not User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportICAO = String.Empty Then
                        Dim TmpFPLat As Single = FS_Latitude
                        Dim TmpFPLon As Single = FS_Longitude
                        Dim distance As Single = AvMath.LLFuncs.Calculate_Distance(TmpFPLat, TmpFPLon, User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportDecimalLat, User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportDecimalLon)
                        If distance > 128 Then
                            If Not LockWindRangeTrigger Then LockWindRangeTrigger = True

                            overridingalttrigger = False

                        End If
                        If distance < 128 Then
                            If LockWindRangeTrigger Then
                                LockWindRangeTrigger = False
                                LockWindDir = -1
                                If ASAOptions("DebuggingBlocks") Then HiFi_Logging.LogMessage(ASAAppData, "Resetting Lock Wind Dir and LockwindRangeTrigger", msgcomp, True, True)
                                overridingalttrigger = True
                            End If
                        End If
                    End If
                End If
                ' Exactly 3000 changes neither branch, so the altitude trigger keeps its state.
                If FS_GroundAltitude > 3000.0 AndAlso LockWindAltitudeTrigger = False Then

                    LockWindAltitudeTrigger = True
                End If
                If FS_GroundAltitude < 3000.0 AndAlso LockWindAltitudeTrigger AndAlso overridingalttrigger = False Then

                    LockWindAltitudeTrigger = False
                    LockWindDir = -1

                    If ASAOptions("DebuggingBlocks") Then HiFi_Logging.LogMessage(ASAAppData, "Resetting Lock Wind Dir and LockwindAltTrigger", msgcomp, True, True)

                End If
                ' The lock is rebuilt from the destination station when the destination is within
                ' 128. If that ICAO is unknown, the closest station within 120 of the destination
                ' coordinates is used instead. Failing both, the station nearest the aircraft is
                ' used.
                If LockWindDir = -1 Then
                    Dim TmpStationData As StationStruct = Nothing
                    If User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportICAO IsNot Nothing Then
                        If Not User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportICAO = String.Empty Then


                            Dim TmpFPLat As Single = FS_Latitude
                            Dim TmpFPLon As Single = FS_Longitude
                            Dim distance As Single = AvMath.LLFuncs.Calculate_Distance(TmpFPLat, TmpFPLon, User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportDecimalLat, User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportDecimalLon)
                            If distance < 128 Then
                                TmpStationData = StationLookup(User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportICAO, False)
                                If TmpStationData.ICAOID Is Nothing Then
                                    Dim RangeResults As ClosestStationStruct = WorldData.Station.ScanClosestStations(User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportDecimalLat, User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportDecimalLon, 120, 0)
                                    If RangeResults.WithinRange IsNot Nothing Then TmpStationData = IndexedStationData(RangeResults.Closest.StationLIndex).StationData(RangeResults.Closest.StationDataIndex)
                                End If
                            End If
                        End If
                    End If
                    If TmpStationData.ICAOID Is Nothing Then TmpStationData = StationLookup(ClosestStations.Closest.ICAOID, False)
                    If TmpStationData.ICAOID IsNot Nothing Then
                        Dim mywx As WeatherType = ASA_Interpolation.NewGetInterpolatedWx(TmpStationData.Latitude, TmpStationData.Longitude, TmpStationData.ICAOID, False, True) 'get nearest station wind locker
                        If mywx.Layers IsNot Nothing Then
                            ' Only the surface layer Layers(0) sets the lock, and a reported 3
                            ' knots becomes 6.
                            LockWindDir = mywx.Layers(0).DirectionT
                            LockWindSpeed = mywx.Layers(0).SpeedKT
                            If LockWindSpeed < 6 Then LockWindSpeed = 6
                            If ASAOptions("DebuggingBlocks") Then HiFi_Logging.LogMessage(ASAAppData, "Setting Lock Wind Direction to:" & LockWindDir.ToString("000") & " at Speed " & LockWindSpeed.ToString("000"), msgcomp, True, True)
                        End If
                    End If
                End If
                sendwx.WxData = newwx
                ' The reporting station is the nearest non-virtual station from GetClosestStation,
                ' which can be vbNullString.
                sendwx.StringData1 = GetClosestStation()
                If bASASwitchtoGlobal And Log4FS8 Then
                    sendwx.IntData1 = FS_Elevation
                Else
                    ' Elevation comes from the looked-up station record.
                    sendwx.IntData1 = stationdata.ElevationM
                End If


                sendwx.IntData2 = seconds

                ' A zero duration is only logged as a note; the entry is still queued with it.
                If seconds = 0 Then
                    HiFi_Logging.LogMessage(ASAAppData, "SendStationSc: Note - seconds = 0", msgcomp, False, True)
                End If
                sendwx.IntData3 = ASAOptions("RelativeHumidity")


                sendwx.IntData4 = FS_Altitude
                ' Magnetic variation is computed at the station position from the WMM line data.
                sendwx.SingleData1 = AvMath.MagVarClass.getMagVar(stationdata.Latitude, stationdata.Longitude, WMMObject.LineArray, ASAAppData)

                sendwx.DisableWindsAloft = ASAOptions("DisableWindsAloft")

                If ASA_Hurricanes.isclosetoeye(newwx.ICAOID) Then sendwx.ICAOCloseToEye = True Else sendwx.ICAOCloseToEye = False

                If OverrideGlobal Then
                    sendwx.SingleData2 = 2 'forceoverride
                Else
                    sendwx.SingleData2 = 0
                End If

                ' ForcePriority is forwarded unchanged to the queue.
                ASA_SCAccess.Add_To_Queue(sendwx, ForcePriority)
            End If
        Catch ex As Exception
            ' Any exception logs, closes the connection, sets ResetWriteFlag and returns before
            ' the station is stamped as written.
            HiFi_Logging.LogMessage(ASAAppData, "ASA_WeatherOutput.SendStationsc: " & ex.Message, msgcomp, False, True)
            If Not ASA_SimEvents.mConnect Is Nothing Then ASA_SimEvents.mConnect.FSClose()

            ResetWriteFlag = True

            Exit Sub
        End Try


        ' The stamp runs on both the queued and the non-queued paths, so a station served from the
        ' snapshot or skipped by the three-character rule still counts as written. SendGlobal
        ' calls never stamp.
        i = WorldData.Station.GetIndexBasedonICAOID(stationdata.ICAOID)
        If Not SendGlobal Then WorldData.Station.IndexedStationData(i).StationData(stationdata.Index).LastWriteUpdate = Now

    End Sub
    ''' <summary>
    ''' Returns the ID of the nearest station that is not virtual. It looks past the nearest station
    ''' only when that one has an "M0" or "_V" prefix.
    ''' </summary>
    Private Shared Function GetClosestStation() As String
        If Not WorldData.Station.ClosestStations.Closest.ICAOID Is Nothing Then
            If WorldData.Station.ClosestStations.Closest.ICAOID.StartsWith("M0") = True Or WorldData.Station.ClosestStations.Closest.ICAOID.StartsWith("_V") = True Then
                If Not WorldData.Station.ClosestStations.WithinRange Is Nothing Then

                    Dim stationrange() As Single
                    Dim rangelist() As ClosestStationStructPre = WorldData.Station.ClosestStations.WithinRange

                    ReDim stationrange(UBound(rangelist))
                    Dim i, j As Integer
                    For i = 0 To UBound(rangelist)
                        stationrange(i) = rangelist(i).RangeNM
                    Next
                    ' Array.Sort with keys orders rangelist by RangeNM, nearest first. Because
                    ' rangelist is the same array as ClosestStations.WithinRange, the shared list
                    ' is reordered in place.
                    Array.Sort(stationrange, rangelist)
                    For j = 0 To UBound(rangelist)

                        ' The first entry that is neither "_F" nor "_V" wins; if every entry is
                        ' excluded, the loop falls through.
                        If Not rangelist(j).ICAOID.StartsWith("_F") = True And Not rangelist(j).ICAOID.StartsWith("_V") Then
                            Return rangelist(j).ICAOID
                        End If
                    Next

                End If
            Else

                Return WorldData.Station.ClosestStations.Closest.ICAOID
            End If
        End If
        ' Reached when there is no closest station, no WithinRange list or no acceptable entry in
        ' it.
        Return vbNullString
    End Function


    ''' <summary>
    ''' Inserts or updates the snapshot for WxStruct.ICAOID and keeps the weather, latitude and
    ''' longitude arrays index-aligned.
    ''' </summary>
    Public Shared Sub StoreFS9History(ByVal WxStruct As WeatherType, ByVal suppressionRge As Single, ByVal stationRge As Single, ByVal stationlat As Single, ByVal stationlon As Single)
        Dim i As Integer

        Dim ICAOExists As Boolean
        Dim count As Integer
        Try
            If Not histWx Is Nothing Then
                count = 0

                ICAOExists = False
                Dim X As Integer = 0
                For i = 0 To histWx.Length - 1
                    If WxStruct.ICAOID = histWx(i).ICAOID Then
                        ICAOExists = True
                        X = i
                        Exit For
                    End If
                Next
                If ICAOExists = False Then
                    ' VB's string = treats Nothing and "" as equal, so neither a null nor an empty
                    ' ID is appended.
                    If WxStruct.ICAOID <> vbNullString Then 'dont add null weather to histogram

                        ' Grows the array by one: length n becomes upper bound n, giving n+1
                        ' elements, with the new entry at the last index.
                        ReDim Preserve histWx(histWx.Length)
                        histWx(histWx.Length - 1) = WxStruct

                        ReDim Preserve histLat(histWx.Length)
                        ReDim Preserve histLon(histWx.Length)
                        ' Latitude and longitude are written at the same index as the weather, so
                        ' entries stay paired.
                        histLat(histWx.Length - 1) = stationlat
                        histLon(histWx.Length - 1) = stationlon

                    End If
                Else
                    ' For an existing ICAOID only the weather is replaced; the recorded position
                    ' stays.
                    histWx(X) = WxStruct
                End If
            Else

                ' The first entry creates all three arrays with one element each.
                ReDim histWx(0)
                histWx(0) = WxStruct
                ReDim histLat(0)
                ReDim histLon(0)
                histLat(0) = stationlat
                histLon(0) = stationlon
            End If
        Catch ex As Exception
            ' Errors are logged and the arrays are left as far as the update got.
            HiFi_Logging.LogMessage(ASAAppData, "WeatherOutput.StoreFS9History: " & ex.Message, msgcomp, False, True)


            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the store, keeping only entries whose recorded position lies within maxrange of the
    ''' aircraft's current position, in their original order.
    ''' </summary>
    Public Shared Sub CleanFS9History(ByVal maxrange As Single)
        If Not histWx Is Nothing Then
            Dim histnew() As WeatherType
            Dim histLatnew() As Single
            Dim histLonnew() As Single
            histnew = Nothing
            histLatnew = Nothing
            histLonnew = Nothing
            Dim i As Integer
            Dim range As Single
            For i = 0 To UBound(histWx)
                range = AvMath.LLFuncs.Calculate_Distance(FS_Latitude, FS_Longitude, histLat(i), histLon(i))
                If range <= maxrange Then

                    If histnew Is Nothing Then
                        ReDim histnew(0)
                        ReDim histLatnew(0)
                        ReDim histLonnew(0)
                        histnew(0) = histWx(i)
                        histLatnew(0) = histLat(i)
                        histLonnew(0) = histLon(i)
                    Else
                        ReDim Preserve histnew(UBound(histnew) + 1) 'dont worry about trashing data weve already copied to gisnew since garbage collector handles it
                        ReDim Preserve histLatnew(UBound(histnew) + 1)
                        ReDim Preserve histLonnew(UBound(histnew) + 1)
                        histnew(UBound(histnew)) = histWx(i)
                        histLatnew(UBound(histnew)) = histLat(i)
                        histLonnew(UBound(histnew)) = histLon(i)
                    End If
                End If
            Next
            ' If nothing is in range, all three arrays become Nothing, so the next StoreFS9History
            ' starts a fresh store.
            histWx = histnew
            histLat = histLatnew
            histLon = histLonnew

        End If


    End Sub
    ''' <summary>
    ''' Returns the stored snapshot for ICAO, or the unmatched default, which SendStation detects by
    ''' testing ICAOID Is Nothing.
    ''' </summary>
    Private Shared Function GetFS9History(ByVal ICAO As String) As WeatherType
        Dim i As Integer
        Dim validwx As New WeatherType
        Try
            If Not histWx Is Nothing Then
                For i = 0 To histWx.Length - 1

                    If histWx(i).ICAOID = ICAO Then

                        validwx = histWx(i)
                        ' The "Pullback" marker is added to the METAR at most once; an entry that
                        ' already contains it is returned as is.
                        If validwx.SourceStrings.METAR.Contains("Pullback") Then Exit For
                        validwx.SourceStrings.METAR = validwx.SourceStrings.METAR & "Pullback"
                        Exit For


                    End If

                Next


            End If
        Catch ex As Exception
            ' On an error the log entry is written and whatever validwx holds at that point is
            ' still returned.
            HiFi_Logging.LogMessage(ASAAppData, "WeatherOutput.GetFS9History: " & ex.Message, msgcomp, False, True)

        End Try
        Return validwx
    End Function

End Class
