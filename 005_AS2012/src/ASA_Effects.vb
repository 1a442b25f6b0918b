' Generates synthetic lift and wake effects around the user aircraft and passes them to the
' simulator as items on the ASA_SCAccess queue. Generate_Thermal and Generate_Draft build a
' ThermalType centred on the aircraft from interpolated weather, recent ground-elevation samples
' and the ASAOptions strengths, then append it to the shared TempThermalData buffer, which holds
' at most eleven entries. Activate_VAS scales a thermal's strength by the aircraft's height within
' it and queues a SendThermal item. ResetThermalGeneratedFlags clears the Generated flags so the
' FS9 path can send thermals again. Three shared timestamps throttle generation and activation,
' and Activate_Wake_Effect blocks its calling thread while it queues rotation nudges.
Imports PeldaTo.HiFi_Logging
Imports System.Threading
Imports WorldData
Imports WorldData.Weather
Imports AvMath
Imports AvMath.LLFuncs


Public Class ASA_Effects
  ''' <summary>
  ''' These timestamps start at the default Date value, so the first call of each throttled method
  ''' goes through. Each is stamped only at the end of a successful run, so an early exit lets the
  ''' next call try again.
  ''' </summary>
  Public Shared LastThermalGenTime As Date
  Public Shared LastDraftGenTime As Date
  Public Shared LastVasActivateTime As Date

  Public Shared Sub Activate_Wake_Effect(ByVal strength As Integer)
    LogMessage(ASAAppData, "Activate_Wake_Effect: Strength = " & strength.ToString, "Info", True, True)
    Dim thischoice As Integer
    Dim thisrotation, thisintensity As Double
    Dim thisrandom As New Random

    ' Next(1, 11) returns 1 to 10, and the six values 5 to 10 give a positive rotation, so the
    ' direction leans slightly positive.
    thischoice = thisrandom.Next(1, 11)
    thisrotation = 0
    If thischoice >= 5 Then
      thisrotation = strength / 3
    Else
      thisrotation = -strength / 3
    End If

    ' For example, strength 3 with multiplier 50 gives a rotation of plus or minus 0.5.
    thisintensity = ASAOptions("multiplier") / 100 'multiplier option can be from 0 => 100
    thisrotation = thisrotation * thisintensity
    Dim thisduration As Integer = strength * thisintensity

    ' Queues strength times four identical rotations, 100 ms apart. Strength 3 queues 12 items
    ' over about 1.2 seconds on the calling thread, and zero or negative strength queues nothing.
    For i As Integer = 1 To strength
      For j As Integer = 1 To 4
        Dim newqueueitem As ASA_SCAccess.SCQueueStruct
        newqueueitem.QType = ASA_SCAccess.Qtypes.SendRotation
        newqueueitem.SingleData1 = thisrotation
        ASA_SCAccess.Add_To_Queue(newqueueitem, True)
        Thread.Sleep(100)
      Next
    Next

  End Sub

  Public Shared Sub Generate_Thermal()
    Dim thisweather As WeatherType
    Dim staleness As Single
    Dim thisthermal As ThermalType

    ' Allows at most one thermal per 60 seconds.
    If DateDiff(DateInterval.Second, LastThermalGenTime, Now) < 60 Then
      Exit Sub
    End If

    ' Skips generation while any buffered thermal lies within distance 2 of the aircraft, the same
    ' value given to new thermals as Range.
    If Not TempThermalData Is Nothing Then
      For Each thisthermal In TempThermalData
        staleness = Calculate_Distance(thisthermal.Lat, thisthermal.Lon, FS_Latitude, FS_Longitude)
        If staleness < 2 Then
          Exit Sub
        End If
      Next
    End If

    thisweather = NewGetInterpolatedWx(FS_Latitude, FS_Longitude, Nothing, False, False)

    ' Returns without stamping LastThermalGenTime, so the next call retries.
    If thisweather.Layers Is Nothing Then
      Exit Sub
    End If

    Dim thistemp As Single
    thistemp = thisweather.Layers(0).Temperature
    Dim thisalt As Integer

    Dim lowerbound As Integer = 0
    Dim upperbound As Integer = ASAOptions("thermal_strength_c")

    ' thisalt holds the lift rate later stored in FPM, not an altitude. It is rolled from 0 up to,
    ' but not including, thermal_strength_c.
    thisalt = SynRand.Next(lowerbound, upperbound)

    ' Colder surface air weakens the lift and warmer air strengthens it, and storing the result in
    ' an Integer rounds it. With a limit of 500 and a roll of 400, 5 degrees gives 200, while 25
    ' degrees gives 600, which is clamped to 500 below.
    Select Case thistemp
      Case Is <= 0
        thisalt = thisalt * 0.2
      Case Is <= 10
        thisalt = thisalt * 0.5
      Case Is <= 20
        thisalt = thisalt * 1
      Case Else
        thisalt = thisalt * 1.5
    End Select

    ' Only the 1.5 band can push the value past the option limit.
    If thisalt > upperbound Then
      thisalt = upperbound
    End If

    If thisalt < lowerbound Then
      thisalt = lowerbound
    End If

    Dim thisnewthermal As ThermalType
    thisnewthermal = Nothing
    'set the lat/long to centre at the user aircraft
    thisnewthermal.Lat = FS_Latitude
    thisnewthermal.Lon = FS_Longitude
    'set the base altitude of the thermal
    thisnewthermal.FPM = thisalt
    thisnewthermal.Decay = 1.0
    thisnewthermal.Range = 2

    ' The base sits 400 to 999 above ground elevation, and the depth is 1000 to 9999 before the
    ' temperature scaling below. For example, a depth of 4000 at -5 degrees shrinks to 800.
    thisnewthermal.BaseAlt = FS_Elevation + SynRand.Next(400, 1000)
    thisnewthermal.UpperAlt = thisnewthermal.BaseAlt + SynRand.Next(1000, 10000)

    ' The temperature factor scales only the depth above BaseAlt.
    Select Case thistemp
      Case Is <= 0
        thisnewthermal.UpperAlt = thisnewthermal.BaseAlt + (thisnewthermal.UpperAlt - thisnewthermal.BaseAlt) * 0.2
      Case Is <= 10
        thisnewthermal.UpperAlt = thisnewthermal.BaseAlt + (thisnewthermal.UpperAlt - thisnewthermal.BaseAlt) * 0.5
      Case Is <= 20
        thisnewthermal.UpperAlt = thisnewthermal.BaseAlt + (thisnewthermal.UpperAlt - thisnewthermal.BaseAlt) * 1
      Case Else
        thisnewthermal.UpperAlt = thisnewthermal.BaseAlt + (thisnewthermal.UpperAlt - thisnewthermal.BaseAlt) * 1.5
    End Select

    ' Rolling buffer: once it holds eleven entries (UBound 10), every entry shifts down one,
    ' dropping the oldest, and is re-indexed so that Index matches its array position, as
    ' Activate_VAS relies on.
    If Not TempThermalData Is Nothing Then
      If UBound(TempThermalData) > 9 Then
        For i As Integer = 0 To UBound(TempThermalData) - 1
          TempThermalData(i) = TempThermalData(i + 1)
          TempThermalData(i).Index = i
        Next
        thisnewthermal.Index = 10
        TempThermalData(10) = thisnewthermal
      Else
        ReDim Preserve TempThermalData(UBound(TempThermalData) + 1)
        thisnewthermal.Index = UBound(TempThermalData)
        TempThermalData(UBound(TempThermalData)) = thisnewthermal
      End If
    Else
      ReDim TempThermalData(0)
      thisnewthermal.Index = 0
      TempThermalData(0) = thisnewthermal
    End If

    LogMessage(ASAAppData, "Thermal generated! Thermal Strength = " & thisnewthermal.FPM.ToString & "fpm; Temperature = " & thistemp.ToString, "Info", True, True)

    LastThermalGenTime = Now

  End Sub

  Public Shared Sub Generate_Draft()
    'This sub was created due to difficulty in creating VAS drafts...
    'so, it uses the existing 3D generation to make "line thermals" to approximate a draft.
    If DateDiff(DateInterval.Second, LastDraftGenTime, Now) < 20 Then
      Exit Sub
    End If

    Dim slope As Integer
    Dim thistemp As Integer
    Dim upperbound As Long
    Dim isdowndraft As Boolean
    Dim lowerbound As Long
    Dim thisradius As Single
    Dim airspeed As Single
    Dim thisnewthermal As ThermalType
    Dim thisweather As WeatherType
    Dim thisspeed As Integer
    Dim thisstrength As Single
    Dim thisdifference As Single
    Dim thisthermal As ThermalType
    Dim calctrk As Integer

    If Not TempThermalData Is Nothing Then
      For Each thisthermal In TempThermalData
        thisdifference = Calculate_Distance(thisthermal.Lat, thisthermal.Lon, FS_Latitude, FS_Longitude)
        If thisdifference < 2 Then
          Exit Sub
        End If
      Next
    End If

    thisnewthermal = Nothing
    thistemp = 0

    thisnewthermal.Lat = FS_Latitude
    thisnewthermal.Lon = FS_Longitude
    thisnewthermal.Decay = 1
    thisnewthermal.Range = 2

    Dim windspeed As Integer = 0
    Dim windtrack As Integer = 0
    thisweather = NewGetInterpolatedWx(thisnewthermal.Lat, thisnewthermal.Lon, Nothing, False, False)

    ' At least twelve layers are needed because altindex can reach 11.
    If thisweather.Layers Is Nothing OrElse thisweather.Layers.Length < 12 Then
      Exit Sub
    End If

    Dim altindex As Integer = 0

    ' Select Case takes the first matching band, so 45001 to 47500 falls in band 10, and index 11
    ' is reached only above 47500.
    Select Case FS_Altitude
      Case Is < 4500
        altindex = 1
      Case 4501 To 7500
        altindex = 2
      Case 7501 To 10500
        altindex = 3
      Case 10501 To 15000
        altindex = 4
      Case 15001 To 22000
        altindex = 5
      Case 22001 To 27500
        altindex = 6
      Case 27501 To 32000
        altindex = 7
      Case 32001 To 37500
        altindex = 8
      Case 37501 To 41500
        altindex = 9
      Case 41501 To 47500
        altindex = 10
      Case Is > 45000
        altindex = 11
    End Select

    windtrack = thisweather.Layers(altindex).DirectionT
    windspeed = thisweather.Layers(altindex).SpeedKT
    isdowndraft = False
    thisspeed = windspeed
    ' For example, a 30 kt wind gives a strength of 2.
    thisstrength = thisspeed / 15

    Dim elevdifference As Long = 0

    ' MonitoredGroundAlt needs at least 11 samples. The differences telescope to sample 0 minus
    ' sample 10. Example: 1000 and 1500 give -500, so slope is 50.
    For i As Integer = 0 To 9
      elevdifference += ASA_Data.MonitoredGroundAlt(i) - ASA_Data.MonitoredGroundAlt(i + 1)
    Next

    ' The slope is the average per-sample change, stored as an Integer.
    slope = Math.Abs(elevdifference / 10)
    If elevdifference < 0 Then 'upslope or downslope?
      ' Computes the angle between the heading and the wind direction, folded into 0 to 180. For
      ' example, heading 350 with wind 10 gives 340, which folds to 20. A negative difference
      ' means sample 0 is lower than sample 10. With an angle of 90 or less, that gives an
      ' updraft, and a positive difference gives a downdraft. Angles above 90 reverse both cases.
      calctrk = Math.Abs(FS_True_Heading - 180 - (windtrack - 180)) 'use all -180 in order to make the up/down vertical decision easier to read (not required though)
      If calctrk > 180 Then calctrk = 360 - calctrk
      If calctrk <= 90 Then 'if the aircraft heading is between 180 and 90 of the wind heading, then its a downslope
        isdowndraft = False
      Else
        isdowndraft = True
      End If
    Else
      calctrk = Math.Abs(FS_True_Heading - 180 - (windtrack - 180))
      If calctrk > 180 Then calctrk = 360 - calctrk
      If calctrk <= 90 Then
        isdowndraft = True
      Else 'otherwise its an updraft
        isdowndraft = False
      End If
    End If

    ' For example, slope 50 gives a radius of 5, and combined with a strength of 2, airspeed is
    ' 3.5.
    thisradius = slope / 10

    'strength from 0-1
    'radius from 0-X
    airspeed = (thisradius + thisstrength) / 2

    ' With airspeed 3.5 this gives -400, clamped to 100, so the base lands 100 to 299 above
    ' ground. Airspeed 0 gives 300 to 899.
    lowerbound = 100 + 200 * (1 - airspeed)

    If lowerbound < 100 Then
      lowerbound = 100
    End If

    upperbound = (lowerbound + (lowerbound * 2))
    'randomise between the base of wave damping and the base altitude
    thisnewthermal.BaseAlt = FS_Elevation + SynRand.Next(lowerbound, upperbound)

    ' The depth range grows with airspeed. At 3.5 the bounds are 1125 and 18625.
    lowerbound = (250 + 250 * airspeed)
    upperbound = (lowerbound + (5000 * airspeed))

    thisnewthermal.UpperAlt = (thisnewthermal.BaseAlt + SynRand.Next(lowerbound, upperbound))

    ' At airspeed 3.5 the lower bound is 90. Both bounds are capped at the relevant option, and if
    ' lower still exceeds upper it is set one below, so Next receives an ordered pair.
    lowerbound = 20 + (20 * airspeed)
    'take geometry into account here.
    If Not isdowndraft Then
      upperbound = (ASAOptions("thermal_strength_c") * airspeed)
      If lowerbound > ASAOptions("thermal_strength_c") Then
        lowerbound = ASAOptions("thermal_strength_c")
      End If
      If upperbound > ASAOptions("thermal_strength_c") Then
        upperbound = ASAOptions("thermal_strength_c")
      End If
      If lowerbound > upperbound Then
        lowerbound = upperbound - 1
      End If
      thistemp = SynRand.Next(lowerbound, upperbound)
    Else
      upperbound = (ASAOptions("thermal_strength_s") * airspeed)
      If lowerbound > ASAOptions("thermal_strength_s") Then
        lowerbound = ASAOptions("thermal_strength_s")
      End If
      If upperbound > ASAOptions("thermal_strength_s") Then
        upperbound = ASAOptions("thermal_strength_s")
      End If
      If lowerbound > upperbound Then
        lowerbound = upperbound - 1
      End If
      ' Negated so that downdrafts carry a negative FPM.
      thistemp = 0 - SynRand.Next(lowerbound, upperbound)
    End If

    thisnewthermal.FPM = thistemp

    'UPDATED THERMAL HANDLING - Place the new deprecating thermal into the temp thermal array.
    If Not TempThermalData Is Nothing Then
      If UBound(TempThermalData) > 9 Then
        For i As Integer = 0 To UBound(TempThermalData) - 1
          TempThermalData(i) = TempThermalData(i + 1)
          TempThermalData(i).Index = i
        Next
        thisnewthermal.Index = 10
        TempThermalData(10) = thisnewthermal
      Else
        ReDim Preserve TempThermalData(UBound(TempThermalData) + 1)
        thisnewthermal.Index = UBound(TempThermalData)
        TempThermalData(UBound(TempThermalData)) = thisnewthermal
      End If
    Else
      ReDim TempThermalData(0)
      thisnewthermal.Index = 0
      TempThermalData(0) = thisnewthermal
    End If

    LogMessage(ASAAppData, "Draft generated! Draft FPM = " & thisnewthermal.FPM.ToString & "; Are the draft winds downdraft? " & isdowndraft.ToString & "; Wind direction = " & windtrack.ToString & "; Wind Speed = " & windspeed.ToString & "; Airspeed modifier = " & airspeed.ToString, "Info", True, True)

    LastDraftGenTime = Now

  End Sub

  ''' <summary>
  ''' Arrays that are Nothing are skipped. Clearing the flags lets the FS9 branch of Activate_VAS
  ''' queue each thermal again.
  ''' </summary>
  Public Shared Sub ResetThermalGeneratedFlags()
    If Not ThermalData Is Nothing Then
      For i As Integer = 0 To UBound(ThermalData)
        ThermalData(i).Generated = False
      Next
    End If

    If Not TempThermalData Is Nothing Then
      For i As Integer = 0 To UBound(TempThermalData)
        TempThermalData(i).Generated = False
      Next
    End If

    LogMessage(ASAAppData, "All Generated Thermal flags reset!", "Info", True, True)

  End Sub

  ''' <summary>
  ''' temptype chooses whether thisthermal.Index refers to TempThermalData or ThermalData.
  ''' </summary>
  Public Shared Sub Activate_VAS(ByVal thisthermal As ThermalType, Optional ByVal temptype As Boolean = True)
    Dim relAlt, radPoint, stopPoint As Integer
    Dim newthermstrength As Integer

    ' A zero-depth thermal would divide by zero in relAlt, so it is widened to 250.
    If thisthermal.UpperAlt = thisthermal.BaseAlt Then
      thisthermal.UpperAlt = thisthermal.BaseAlt + 250
    End If

    ' relAlt is the aircraft's position through the thermal as a percentage. For example, a base
    ' of 1000, a top of 3000 and an altitude of 1500 give 25.
    relAlt = 100 * ((FS_Altitude - thisthermal.BaseAlt) / (thisthermal.UpperAlt - thisthermal.BaseAlt))

    newthermstrength = thisthermal.FPM
    ' With Decay 1, radPoint is 11 and stopPoint is 80.
    radPoint = 1 + 10 * thisthermal.Decay
    stopPoint = 100 - 20 * thisthermal.Decay

    ' Below radPoint, strength is multiplied by relAlt times radPoint over 100, so relAlt 5 gives
    ' 55 percent. Between radPoint and stopPoint it is unchanged. Above stopPoint it tapers
    ' linearly to zero at 100, so relAlt 90 gives half. Outside 0 to 100 it is zero.
    Select Case relAlt
      Case Is < 0
        newthermstrength = 0
      Case 0 To radPoint
        newthermstrength = newthermstrength * ((relAlt * radPoint) / 100)
      Case stopPoint To 100
        newthermstrength = newthermstrength * (1 - ((relAlt - stopPoint) * (100 / (100 - stopPoint))) / 100)
      Case Is > 100
        newthermstrength = 0
    End Select

    'newthermstrength now holds the altered strength, so now let's send it to Flight Simulator
    If fsVersion = "FS10" Then
      thisthermal.FPM = newthermstrength
    End If

    If fsVersion = "FS9" Then
      ' Sends the full geometry once per thermal until the flags are reset.
      If Not thisthermal.Generated Then
        'send the thermal details to SimConnect in the OnTimerEvent handler.  This event handler and the OnPeriodEvent handler are running constantly.
        'Create a simconnect queue item to send through to the aircraft
        ASA_SCAccess.Add_To_Queue(New ASA_SCAccess.SCQueueStruct With {.QType = ASA_SCAccess.Qtypes.SendThermal, .IntData1 = thisthermal.FPM, .SingleData1 = thisthermal.Range, .IntData2 = thisthermal.BaseAlt, .IntData3 = thisthermal.UpperAlt, .SingleData2 = thisthermal.Decay, .SingleData3 = thisthermal.Lat, .SingleData4 = thisthermal.Lon}, True)
        thisthermal.Generated = True
        ' Setting Generated on the parameter does not reach the stored thermal, so the matching
        ' array entry is marked as well, keeping later calls from resending it.
        If temptype Then
          TempThermalData(thisthermal.Index).Generated = True
        Else
          ThermalData(thisthermal.Index).Generated = True
        End If
        LastVasActivateTime = Now
      End If
    Else
      ' Other versions are limited to one send per 10 seconds and pass only the strength.
      If DateDiff(DateInterval.Second, LastVasActivateTime, Now) < 10 Then
        Exit Sub
      End If
      ASA_SCAccess.Add_To_Queue(New ASA_SCAccess.SCQueueStruct With {.QType = ASA_SCAccess.Qtypes.SendThermal, .IntData1 = thisthermal.FPM}, True)
      LastVasActivateTime = Now
    End If


  End Sub

End Class
