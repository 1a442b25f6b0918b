Public Class ASA_WakeSimulation
    Public Shared WakeData() As AllType = Nothing
    Public Shared tempwakedata() As AllType = Nothing
    Private Shared LastSinkTime As Date

    Public Structure WWPtype

        Public Latitude As Single
        Public Longitude As Single
        Public Altitude As Single

        Public SampleTime As Date

    End Structure
    Public Structure AllType

        Public Points() As WWPtype

        Public ATCID As String
        Public Weight As Single

        Public GenTime As Date

    End Structure

    Public Shared Sub Check_Encounter()
        'Called once per second during sim update to see if
        'we have encountered any wake data

        'Only check if we have a connection and we are in the air...
        If ASA_SimEvents.mConnect Is Nothing Then Exit Sub
        If ASA_Data.FS_Connected = False Then Exit Sub
        If ASA_Data.FS_SimOnGround = True Then Exit Sub

        'Check for proximity alert
        Dim distance_threshold_deviation_multiplier As Single = 0.025
        Dim altitude_threshold_deviation_multiplier As Single = 50


        'make a temp copy (minimize thread collision issues)
        tempwakedata = Nothing
        ' Only the array reference is copied, so reassigning WakeData during the loop does not
        ' change the array walked here.
        tempwakedata = WakeData

        Dim carone As Integer
        If tempwakedata Is Nothing Then Exit Sub 'nothing to avoid!

        For carone = 0 To UBound(tempwakedata)
            If tempwakedata(carone).Points Is Nothing Then
            Else
                Dim pointsone As Integer
                For pointsone = 0 To UBound(tempwakedata(carone).Points)

                    'First do the lat/lon test - then do the altitude test (for a warning)
                    Dim DistanceAway As Single = AvMath.LLFuncs.Calculate_Distance(tempwakedata(carone).Points(pointsone).Latitude, tempwakedata(carone).Points(pointsone).Longitude, ASA_Data.FS_Latitude, ASA_Data.FS_Longitude)
                    'Compare to the MOST recent altitude datapoint:
                    Dim altitude_Away As Single = Math.Abs(ASA_Data.FS_Altitude - tempwakedata(carone).Points(pointsone).Altitude)


                    ' Freshness runs from 10 for a new point down to 0 at 120 s or older. A point
                    ' 60 s old gives (120 - 60) / 12 = 5.
                    Dim numminconst As Integer = (120 - (DateDiff(DateInterval.Second, tempwakedata(carone).Points(pointsone).SampleTime, Date.Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))) / 12 'Will range from 0 to 10
                    If numminconst < 0 Then numminconst = 0
                    If numminconst > 10 Then numminconst = 10

                    ' Older points get a wider zone. Distance goes from 0.025 at freshness 10 up
                    ' to 0.15 at freshness 0, and altitude goes from 50 up to about 217.
                    Dim warningzonedistance As Single = distance_threshold_deviation_multiplier + (distance_threshold_deviation_multiplier * (10 - numminconst) / 2)
                    Dim warningzonealtitude As Single = altitude_threshold_deviation_multiplier + (altitude_threshold_deviation_multiplier * (10 - numminconst) / 3)
                    Dim IsFromSameAircraft As Boolean = False

                    ' The user's own points under 30 s old are ignored, so the aircraft does not
                    ' fly into its own fresh wake.
                    If tempwakedata(carone).ATCID = ASA_Data.FS_ATCID And (DateDiff(DateInterval.Second, tempwakedata(carone).Points(pointsone).SampleTime, Date.Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 30) Then
                        'Our own very recent wake does not count
                        IsFromSameAircraft = True
                    End If

                    If DistanceAway <= warningzonedistance And (altitude_Away <= warningzonealtitude) And IsFromSameAircraft = False Then 'is within the zone of concern, so ALERT!

                        'Assign intensity based on the weight difference
                        Dim weightdiff As Single = WakeData(carone).Weight - ASA_Data.FS_Weight
                        Dim intgrp As Integer = 1 'lowest default

                        ' A weight difference that falls between the whole-number ranges, such as
                        ' 0.5, keeps the default group 1.
                        Select Case weightdiff
                            Case Is < -1000
                                intgrp = 0
                            Case -1000 To 0
                                intgrp = 1
                            Case 1 To 1000
                                intgrp = 2
                            Case 1001 To 5000
                                intgrp = 3
                            Case 5001 To 20000
                                intgrp = 4
                            Case 20001 To 100000
                                intgrp = 5
                            Case 100001 To 300000
                                intgrp = 6

                            Case 300001 To 500000
                                intgrp = 7

                            Case 500001 To 700000
                                intgrp = 8
                            Case Is > 700000
                                intgrp = 9
                        End Select

                        ' A heavier generator and a fresher point give a stronger hit. Group 5 at
                        ' freshness 6 gives 3. Group 0 or freshness 0 gives 0.
                        Dim intensity As Integer = CInt(intgrp * (numminconst / 10))
                        If intensity < 0 Then intensity = 0
                        If intensity > 10 Then intensity = 10

                        ' A point inside the zone with intensity 0 is skipped, so the other
                        ' points are still tried on this pass.
                        If intensity > 0 Then
                            ASA_Effects.Activate_Wake_Effect(intensity)

                            Exit Sub 'Only one hit needed :)
                        End If
                    End If

                Next
            End If

        Next


        tempwakedata = Nothing 'clear the temp "copy"
    End Sub
    Public Shared Sub Synth_WakeData()

        'Adds a wake point for each local aircraft and ages/removes the old ones

        Dim templocal() As WorldData.Weather.LocalACType = Nothing
        templocal = ASA_Data.LocalAC

        Dim carone As Integer
        If templocal Is Nothing Then Exit Sub 'nothing to add!

        'Loop through each aircraft to see if we have a wake stack for it.
        'If we do add a "wake point" of its position NOW to the ATCID stack

        For carone = 0 To UBound(templocal)
            ' Entries are matched by ATCID, and -1 means no entry was found.
            Dim foundexisting As Integer = -1
            If WakeData Is Nothing = False Then
                Dim wakeatc As Integer
                For wakeatc = 0 To UBound(WakeData)
                    'compare aircraft ids:
                    If templocal(carone).ATCID = WakeData(wakeatc).ATCID Then
                        foundexisting = wakeatc
                        Exit For
                    End If
                Next
            End If

            If foundexisting = -1 Then
                'ADD A NEW REF FOR THE ROOT OBJECT (in this case our new ATCID!)

                If WakeData Is Nothing = False Then
                    ReDim Preserve WakeData(UBound(WakeData) + 1)
                Else
                    ReDim WakeData(0)
                End If
                ' GenTime is set only when the entry is created. ATCID and Weight below are
                ' refreshed on every pass.
                WakeData(UBound(WakeData)).GenTime = Date.Now
                foundexisting = UBound(WakeData)
            End If

            'FILL IN all the root object stuff
            WakeData(foundexisting).ATCID = templocal(carone).ATCID
            WakeData(foundexisting).Weight = templocal(carone).Weight

            If WakeData(foundexisting).Points Is Nothing Then
                ReDim WakeData(foundexisting).Points(0)
            Else
                ReDim Preserve WakeData(foundexisting).Points(UBound(WakeData(foundexisting).Points) + 1)
            End If
            'should ALWAYS be AT THE NEW ARRAY location NOW

            WakeData(foundexisting).Points(UBound(WakeData(foundexisting).Points)).SampleTime = Date.Now
            ' New points always go at the end, so Points stays oldest first.
            WakeData(foundexisting).Points(UBound(WakeData(foundexisting).Points)).Latitude = templocal(carone).Latitude
            WakeData(foundexisting).Points(UBound(WakeData(foundexisting).Points)).Longitude = templocal(carone).Longitude
            WakeData(foundexisting).Points(UBound(WakeData(foundexisting).Points)).Altitude = templocal(carone).Altitude

            'WAKE POINT HAS BEEN ADDED!!!
        Next

        'Keep only the recent points and let them sink

        Dim secsincesink As Long = DateDiff(DateInterval.Second, LastSinkTime, Date.Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
        LastSinkTime = Date.Now
        Dim conedr As Integer
        If WakeData Is Nothing = False Then
            For conedr = 0 To UBound(WakeData)
                If WakeData(conedr).Points Is Nothing = False Then
                    Dim newwake() As WWPtype = Nothing
                    Dim confour As Integer
                    For confour = 0 To UBound(WakeData(conedr).Points)
                        ' Points whose DateDiff is more than 2 minutes are dropped. An entry with
                        ' no points left gets Points = Nothing.
                        If DateDiff(DateInterval.Minute, WakeData(conedr).Points(confour).SampleTime, Date.Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) <= 2 Then
                            'Keep It
                            If newwake Is Nothing Then
                                ReDim newwake(0)
                            Else
                                ReDim Preserve newwake(UBound(newwake) + 1)
                            End If
                            With newwake(UBound(newwake))
                                .Latitude = WakeData(conedr).Points(confour).Latitude
                                .Longitude = WakeData(conedr).Points(confour).Longitude
                                .Altitude = WakeData(conedr).Points(confour).Altitude
                                .SampleTime = WakeData(conedr).Points(confour).SampleTime
                            End With
                            Dim sectimepassed As Integer = DateDiff(DateInterval.Second, newwake(UBound(newwake)).SampleTime, Date.Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                            Dim mintimepassed As Single = Math.Min(sectimepassed, secsincesink) / 60

                            'Sink rate scales with the aircraft weight
                            Dim maxlen As Single = (WakeData(conedr).Weight / 500000) * 300

                            Dim newalt As Single = (newwake(UBound(newwake)).Altitude - maxlen * mintimepassed)

                            ' Points never sink below FS_Elevation plus 15.
                            If newalt < ASA_Data.FS_Elevation + 15 Then newalt = ASA_Data.FS_Elevation + 15

                            newwake(UBound(newwake)).Altitude = newalt


                        End If
                    Next
                    WakeData(conedr).Points = newwake
                End If
            Next
        End If


        'Now do the same thing over again for the wakedata itself and remove the "zero entries"
        If WakeData Is Nothing = False Then
            ' Entries whose points have all aged out are removed, so an aircraft no longer in
            ' LocalAC disappears once its last point expires.
            Dim newwakedata() As AllType = Nothing
            For conedr = 0 To UBound(WakeData)
                If WakeData(conedr).Points Is Nothing = False Then
                    If newwakedata Is Nothing Then
                        ReDim newwakedata(0)
                    Else
                        ReDim Preserve newwakedata(UBound(newwakedata) + 1)
                    End If
                    newwakedata(UBound(newwakedata)) = WakeData(conedr)
                End If
            Next
            WakeData = newwakedata
        End If

    End Sub
End Class
