' Weather-configuration control logic that shows one station's weather in editable fields and then
' writes a user-edited observation out to many stations. Typing a station ID looks the station up
' and reloads weather, while FullWxDisplay and UpdateControlsToWx fill the fields and save the
' visibility and altimeter baselines that the reset buttons restore. Display units follow
' cb_vis_switch and txt_altswitch, and the Get*Visibility and Get*Altimeter pairs convert between
' shown text and stored values. cmd_getdrt reads the fields back into myPointMetar and calls
' GetData, which stamps that METAR body under each target station's ID and then turns automatic
' METAR updates off. BOOLice, shared by the handlers, keeps a TextChanged raised during
' loadCurrWeather from calling it again.
Imports AvMath.LLFuncs
Imports AvMath.Conversion
Imports PeldaTo.HiFi_Logging
Imports WorldData.Station
Imports WorldData.Weather

Partial Public Class Wx_Config_Control
  Inherits System.Windows.Forms.UserControl

  ''' <summary>
  ''' Backing store for WxConfigCurrStation.
  ''' </summary>
  Private myCurrStation As String
  Private myWindMETAR As String
  Private myWindDir As String
  ''' <summary>
  ''' Visibility in stored units, saved by FullWxDisplay; cmd_reset_turb converts it back for
  ''' display.
  ''' </summary>
  Private myVisibility As String
  ''' <summary>
  ''' UpdateControlsToWx puts the precipitation rate string here and the type string in
  ''' myCurrTurbulance.
  ''' </summary>
  Private myCurrGusts As String
  Private myCurrTurbulance As String
  ''' <summary>
  ''' Altimeter baseline saved by FullWxDisplay for cmd_reset_alt; in QNH mode below 1000 it keeps
  ''' the "MB" prefix.
  ''' </summary>
  Private myAltimeter As String
  Private myCurrStationStruct As StationStruct
  ''' <summary>
  ''' Working weather record shared by cmd_getdrt and every GetData iteration; any field not
  ''' overwritten in a pass carries over from its previous use.
  ''' </summary>
  Private myPointMetar As WeatherType
  Private myClosest_LAT As String
  Private myClosest_LONG As String
  Private myClosest_ELEV As String
  Private myClosest_ID As String
  Private myClosest_NAME As String
  ''' <summary>
  ''' Re-entry flag set around loadCurrWeather, so a TextChanged raised meanwhile skips the station
  ''' reset and a nested reload.
  ''' </summary>
  Private BOOLice As Boolean
  ''' <summary>
  ''' When True, a found station does not reset WxConfigCurrStation or the winds list.
  ''' </summary>
  Private BOOLLoad As Boolean
  Private myMeterToFeet As Double
  ''' <summary>
  ''' When True, FullWxDisplay shows and saves a visibility of 1 whatever the record holds.
  ''' </summary>
  Private USER_SHIFTED_INSTRUMENTS As Boolean

  ''' <summary>
  ''' Selects the combo items whose text matches the record's precipitation type and rate, ignoring
  ''' case; with no match a combo keeps its current selection. A type of "none" forces the rate to
  ''' "none" without the rate lookup.
  ''' </summary>
  Private Sub UpdateControlsToWx(ByVal WxToDisplay As WeatherType)
    Dim myPrecipType As String = GetFSStrings(WxToDisplay.PrecipType)
    Dim myPrecipRate As String
    If myPrecipType = "none" Then
      myPrecipRate = "none"
    Else
      myPrecipRate = GetFSRateStrings(WxToDisplay.PrecipRate)
    End If
    Dim I As Integer
    ' cmd_getdrt reads type and rate back from these same two combos.
    For I = 0 To (cb_InCloudTurbulance.Items.Count - 1)
      If (CStr(cb_InCloudTurbulance.Items.Item(I)).ToLower = myPrecipType.ToLower) Then
        Me.cb_InCloudTurbulance.SelectedIndex = I
        Exit For
      End If
    Next
    For I = 0 To (cb_ClearTurbulance.Items.Count - 1)
      If (CStr(cb_ClearTurbulance.Items.Item(I)).ToLower = myPrecipRate.ToLower) Then
        Me.cb_ClearTurbulance.SelectedIndex = I
        Exit For
      End If
    Next
    myCurrTurbulance = myPrecipType
    myCurrGusts = myPrecipRate
  End Sub
  ''' <summary>
  ''' Fills the station, visibility, altimeter and wind fields from a record, then saves baselines
  ''' by converting the shown text back to stored units.
  ''' </summary>
  Private Sub FullWxDisplay(ByVal WxToDisplay As WeatherType)

    txt_StationID.Text = WxToDisplay.ICAOID
    If USER_SHIFTED_INSTRUMENTS = True Then WxToDisplay.VisibilitySM = 1.0!
    ' Val drops any non-numeric tail of the converted text before it is shown.
    txt_visibility.Text = Val(GetMetricVisibility(WxToDisplay.VisibilitySM)).ToString
    myVisibility = GetEnglishVisibility(txt_visibility.Text.Trim)

    ' Index 1 shows QNH as a whole number: 998.6 rounds to 999 and is shown as "MB999", while
    ' 1013.2 becomes "1013".
    If Me.txt_altswitch.SelectedIndex = 1 Then
      If CInt(WxToDisplay.AltimeterQNH) < 1000 Then
        Me.txt_altimeter.Text = "MB" & CInt(WxToDisplay.AltimeterQNH).ToString
      Else
        Me.txt_altimeter.Text = CInt(WxToDisplay.AltimeterQNH).ToString
      End If
    Else
      Me.txt_altimeter.Text = (GetMetricAltimeter(WxToDisplay.AltimeterQNH.ToString)).ToString
    End If

    myAltimeter = GetEnglishAltimeter(Me.txt_altimeter.Text.Trim)

    Dim myWinds() As String
    ' Split() with no arguments splits on whitespace; the METAR needs at least two tokens or
    ' myWinds(1) throws.
    myWinds = WxToDisplay.SourceStrings.METAR.Split()

    ' The second token is cut into its first two characters and the next four: "27015KT" gives
    ' "27" and "015K".
    Dim sTime As String = Mid(myWinds(1), 1, 2)
    Dim sDir As String = Mid(myWinds(1), 3, 4)
    myWindDir = sTime & sDir

    txt_winddir.Text = sDir

    Dim t As Integer

    ' No matching cb_dir item leaves its selection unchanged.
    For t = 0 To (cb_dir.Items.Count - 1)
      If cb_dir.Items.Item(t) = sTime Then
        cb_dir.SelectedIndex = t
        Exit For
      End If
    Next

  End Sub
  ''' <summary>
  ''' Index 0 shows the stored value as is; any other index converts it with SMToMeters and rounds
  ''' to whole units.
  ''' </summary>
  Private Function GetMetricVisibility(ByVal vEnglish As String) As String
    If cb_vis_switch.SelectedIndex = 0 Then         'english
      GetMetricVisibility = vEnglish
    Else
      GetMetricVisibility = SMToMeters(Val(vEnglish)).ToString("0")
    End If
  End Function
  ''' <summary>
  ''' Inverse of GetMetricVisibility, from displayed text back to stored units, kept to one decimal.
  ''' </summary>
  Private Function GetEnglishVisibility(ByVal vMetric As String) As String
    If cb_vis_switch.SelectedIndex = 0 Then         'english
      GetEnglishVisibility = vMetric
    Else
      GetEnglishVisibility = MetersToSM(Val(vMetric)).ToString("0.0")
    End If
  End Function
  ''' <summary>
  ''' Index 0 reads the text as inches and returns millibars with two decimals; index 1 returns the
  ''' text unchanged, so an "MB" prefix survives.
  ''' </summary>
  Private Function GetEnglishAltimeter(ByVal ImperalAlt As String) As String
    If txt_altswitch.SelectedIndex = 0 Then
      GetEnglishAltimeter = InchesToMillibars(Val(ImperalAlt)).ToString("0.00")
    Else
      GetEnglishAltimeter = ImperalAlt
    End If
  End Function
  ''' <summary>
  ''' Index 0 turns a stored millibar value into inches for display; index 1 returns it unchanged.
  ''' </summary>
  Private Function GetMetricAltimeter(ByVal EnglishAlt As String) As String
    If txt_altswitch.SelectedIndex = 0 Then
      GetMetricAltimeter = MillibarsToInches(Val(EnglishAlt)).ToString("0.00")
    Else
      GetMetricAltimeter = EnglishAlt
    End If
  End Function


  ''' <summary>
  ''' Copies the METAR body held in myPointMetar onto other stations, replacing only its first token
  ''' with each station's ID, then turns off automatic METAR updates, clears write times for the
  ''' closest stations and shows a completion message.
  ''' </summary>
  Private Sub GetData()

    Dim dis As ClosestStationStruct
    dis = New ClosestStationStruct

    Dim wxCountX, i, j As Integer

    wxCountX = 0

    Dim msgDialog As PeldaTo.HiFi_Util_Msg
    msgDialog = New PeldaTo.HiFi_Util_Msg(autoScaleSize)
    Dim ctime As DateTime = Now

    ' Needs a selection; any item other than "Single Station" is parsed as a station count, and a
    ' non-numeric item makes CInt throw.
    If cb_closeststations.Items(cb_closeststations.SelectedIndex).ToString <> "Single Station" Then

      Dim station_count As Integer = CInt(cb_closeststations.Items(cb_closeststations.SelectedIndex))
      dis = WorldData.Station.ScanClosestStations(myCurrStationStruct.Latitude, myCurrStationStruct.Longitude, station_count, 0)

      ' Each pass reuses myPointMetar, so the METAR split here is the one rebuilt in the previous
      ' pass: "ABCD 27015KT" becomes "WXYZ 27015KT " for station WXYZ, trailing space kept.
      For i = 0 To UBound(dis.WithinRange)

        myPointMetar.ICAOID = dis.WithinRange(i).ICAOID
        Dim validatedMETAR As String = String.Empty
        Dim elements As String() = myPointMetar.SourceStrings.METAR.Split(" ")

        For j = 0 To UBound(elements)

          If j = 0 Then
            validatedMETAR = myPointMetar.ICAOID & " "
          Else
            validatedMETAR = validatedMETAR & elements(j) & " "
          End If

        Next

        myPointMetar.SourceStrings.METAR = validatedMETAR
        ' TAF is blanked to a single space, and the METAR_Includes flags mark every listed field
        ' as present.
        validatedMETAR = " "
        myPointMetar.SourceStrings.TAF = validatedMETAR
        myPointMetar.LastSynthesisUpdate = Now
        myPointMetar.SourceStrings.METAR_Includes_Altimeter = True
        myPointMetar.SourceStrings.METAR_Includes_Dewpoint = True
        myPointMetar.SourceStrings.METAR_Includes_SurfaceWinds = True
        myPointMetar.SourceStrings.METAR_Includes_Temperature = True
        myPointMetar.SourceStrings.METAR_Includes_Visibility = True

        SetPointData(myPointMetar)
      Next
    Else
      ' The indexed store is rewritten only when bucket 104 holds data; otherwise this branch does
      ' nothing.
      If IndexedPointData(104).PointData Is Nothing = False Then
        wxCountX = 0
        Dim WxStride As Integer = 100
        Dim currStride As Integer = 0
        Dim g As Integer
        ' Walks buckets 0 to 146, stamping the same METAR body onto every stored station and
        ' writing the record back to its slot.
        For g = 0 To 146
          If IndexedPointData(g).PointData Is Nothing = False Then
            For i = 0 To UBound(IndexedPointData(g).PointData)

              wxCountX = wxCountX + 1

              ' The label refreshes every 101 entries: currStride counts up to 100 and the next
              ' entry resets it. Its first figure is the index within the current bucket plus one,
              ' the second the running total.
              If currStride >= WxStride Then
                currStride = 0
                lbl_closest2.Text = "Valid stations: " & i + 1 & " / " & wxCountX & " total processed."
                lbl_closest2.Refresh()
              Else
                currStride = currStride + 1
              End If

              myPointMetar.ICAOID = IndexedPointData(g).PointData(i).ICAOID
              Dim validatedMETAR As String = String.Empty
              Dim elements As String() = myPointMetar.SourceStrings.METAR.Split(" ")
              For j = 0 To UBound(elements)

                If j = 0 Then
                  validatedMETAR = myPointMetar.ICAOID & " "
                Else
                  validatedMETAR = validatedMETAR & elements(j) & " "
                End If

              Next

              ' Unlike the nearby-stations branch, the rebuilt METAR is trimmed here, and Index
              ' records the slot within the bucket.
              validatedMETAR = validatedMETAR.Trim
              myPointMetar.SourceStrings.METAR = validatedMETAR

              validatedMETAR = " "
              myPointMetar.SourceStrings.TAF = validatedMETAR
              myPointMetar.Index = i
              myPointMetar.LastSynthesisUpdate = Now
              myPointMetar.SourceStrings.METAR_Includes_Altimeter = True
              myPointMetar.SourceStrings.METAR_Includes_Dewpoint = True
              myPointMetar.SourceStrings.METAR_Includes_SurfaceWinds = True
              myPointMetar.SourceStrings.METAR_Includes_Temperature = True
              myPointMetar.SourceStrings.METAR_Includes_Visibility = True

              IndexedPointData(g).PointData(i) = myPointMetar

            Next
          End If
        Next
        ' Gets the time captured when GetData started, not the finish time.
        WorldData.Weather.LastUpdate = ctime
        lbl_closest2.Text = "Download Process Complete."
      End If
    End If

    SeekStation = WxConfigCurrStation
    ' Option and checkbox are both cleared so the stored setting and the options screen agree.
    ASAOptions.SetOption("Auto Update METAR", False)
    mOptions.chk_automatic_downloads.Checked = False

    Dim wlat, wlong As Single
    Dim wstation As String

    wlat = myCurrStationStruct.Latitude
    wlong = myCurrStationStruct.Longitude
    wstation = WxConfigCurrStation

    'now go back to our weather checkpoint.
    SeekStation = WxConfigCurrStation
    lockstorage = False

    ' Clears LastWriteUpdate on each closest station's stored entry; skipped when there is no
    ' closest list.
    If ClosestStations.WithinRange Is Nothing = False Then
      For j = 0 To UBound(ClosestStations.WithinRange)
        IndexedStationData(ClosestStations.WithinRange(j).StationLIndex). _
          StationData(ClosestStations.WithinRange(j).StationDataIndex). _
          LastWriteUpdate = Nothing
      Next
    End If

    ' And evaluates both sides here; either condition on this or the next line sets ClearFlag.
    If fsVersion = "2002" And ASAOptions("SeekStationType") = "Airport" Then ClearFlag = True
    If bASASwitchtoGlobal = True Then ClearFlag = True
    UserOverride = True
    ' The dialog has no buttons and is disposed once ShowDialog returns.
    With msgDialog
      .Message = "Download complete.  Click select On-The-Ground to resume."
      .Title = "ASA Operations Menu"
      .ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.NoButtons
      .MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.None
      .ShowDialog()
      .Dispose()
    End With

  End Sub
  ''' <summary>
  ''' Forces upper case and, for 3- or 4-character IDs, looks up the station, shows its position and
  ''' elevation, and reloads weather.
  ''' </summary>
  Private Sub txt_StationID_TextChanged(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles txt_StationID.TextChanged

    ' Assigning Text raises this handler again, which runs the lookup for the uppercased text
    ' before this call continues with the same text; the caret is moved to the end because the
    ' assignment moves it to the start.
    If txt_StationID.Text <> txt_StationID.Text.ToUpper Then
      Me.txt_StationID.Text = txt_StationID.Text.ToUpper
      Me.txt_StationID.SelectionStart = txt_StationID.Text.Length
      Me.txt_StationID.ScrollToCaret()
    End If

    ' This routine provides automatic update of the station information
    '  fields as the user types

    If txt_StationID.Text.Length >= 3 And txt_StationID.Text.Length <= 4 Then
      ' Shorter or longer text leaves the labels as they were.
      WxConfigCurrStation = txt_StationID.Text.ToUpper
      myCurrStationStruct = StationLookup(WxConfigCurrStation, True)
      ' A Nothing ICAOID is treated as not found.
      If myCurrStationStruct.ICAOID Is Nothing = False Then
        myClosest_ID = myCurrStationStruct.ICAOID
        myClosest_NAME = myCurrStationStruct.Name

        myClosest_LAT = ConvertFromDecimal(myCurrStationStruct.Latitude, "LAT", False)
        myClosest_LONG = ConvertFromDecimal(myCurrStationStruct.Longitude, "LONG", False)

        ' ElevationM is scaled by myMeterToFeet and rounded to a whole number.
        myClosest_ELEV = CInt(myCurrStationStruct.ElevationM * myMeterToFeet).ToString

        lbl_stationdistance.Text = "Closest LAT: " & myClosest_ID & _
                                        " LAT: " & myClosest_LAT & " LONG: " & myClosest_LONG & _
                                        " Elev: " & myClosest_ELEV & " MSL."

        lbl_full_name.Text = myClosest_NAME

        ' Skipped while loading or while loadCurrWeather runs, so a reload does not reset the
        ' station or the winds list.
        If BOOLLoad = False Then
          If BOOLice = False Then
            WxConfigCurrStation = myClosest_ID
            ' Item 0 of cb_winds is overwritten, or created, as "Single Station".
            If cb_winds.Items.Count > 0 Then
              cb_winds.Items(0) = "Single Station"
            Else
              cb_winds.Items.Add("Single Station")
            End If

            ValidateControls()
          End If
        End If
      Else
        lbl_stationdistance.Text = "Station ID not found."
        lbl_full_name.Text = String.Empty
      End If

      ' Runs for any 3- or 4-character ID, found or not.
      If BOOLice = False Then
        BOOLice = True
        loadCurrWeather()
        BOOLice = False
      End If

    End If

  End Sub
  ''' <summary>
  ''' Reads the edited fields into myPointMetar and hands it to GetData for copying to other
  ''' stations.
  ''' </summary>
  Private Sub cmd_getdrt_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) _
                              Handles cmd_getdrt.Click
    myPointMetar.ICAOID = WxConfigCurrStation
    Dim bVisibility As Single
    Try

      If Me.txt_visibility.Text Is Nothing Then  'If no data in current field, set to unlimited
        txt_visibility.Text = "Unlimited"
      End If
      bVisibility = 0

      ' Numbers are rounded to whole units before conversion, so "2.6" is shown and stored as "3".
      If IsNumeric(txt_visibility.Text) Then
        bVisibility = CSng(Val(txt_visibility.Text))
        Dim t As String = bVisibility.ToString("0")
        txt_visibility.Text = t
        myPointMetar.VisibilitySM = GetEnglishVisibility(t)
      Else
        ' A fraction is divided and rounded the same way: "3/4" gives 0.75 and then "1". A zero
        ' denominator yields infinity or NaN, not an exception.
        If txt_visibility.Text.Contains("/") = True Then
          Dim v() As String = txt_visibility.Text.Split("/")
          If v Is Nothing = False Then
            If v.Length = 2 Then
              Dim n1 As String = v(0)
              Dim n2 As String = v(1)
              Dim f1 As Single = (Val(n1) / Val(n2))
              Dim f2 As Single = f1
              Dim t1 As String = f1.ToString("0")
              txt_visibility.Text = t1
              myPointMetar.VisibilitySM = GetEnglishVisibility(t1)
            Else
              txt_visibility.Text = "Unlimited"
              myPointMetar.VisibilitySM = GetEnglishVisibility(txt_visibility.Text)
            End If
          Else
            txt_visibility.Text = "Unlimited"
            myPointMetar.VisibilitySM = GetEnglishVisibility(txt_visibility.Text)
          End If

        Else
          ' Any other text is replaced by "Unlimited" and passed through the unit conversion.
          txt_visibility.Text = "Unlimited"
          myPointMetar.VisibilitySM = GetEnglishVisibility(txt_visibility.Text)
        End If

      End If

    Catch ex As Exception
      ' On this path Val turns "Unlimited" into 0.
      txt_visibility.Text = "Unlimited"
      myPointMetar.VisibilitySM = Val(GetEnglishVisibility(txt_visibility.Text))
    End Try


    ' Strips the "MB" prefix that FullWxDisplay adds below 1000, so the conversion sees a number.
    myPointMetar.AltimeterQNH = GetEnglishAltimeter(Me.txt_altimeter.Text.Replace("MB", ""))

    If Me.txt_altswitch.SelectedIndex = 1 Then
      myPointMetar.AltimeterReportingAsQNH = True
    Else
      myPointMetar.AltimeterReportingAsQNH = False
    End If
    ' Today gives midnight of the current local date.
    myPointMetar.LastSourceUpdate = Today
    myPointMetar.LastSynthesisUpdate = Today
    ' Both combos need a selection, since Items(-1) throws; rate and type come from the same
    ' combos UpdateControlsToWx sets.
    myPointMetar.PrecipRate = GetWeatherPrimitiveRate(CStr(cb_ClearTurbulance.Items(cb_ClearTurbulance.SelectedIndex)))
    myPointMetar.PrecipType = GetFSStrings(CStr(cb_InCloudTurbulance.Items(cb_InCloudTurbulance.SelectedIndex)))
    myPointMetar.ThunderStorms = False
    ' Built from the UTC time of day only, so the date part is DateTime's minimum date.
    myPointMetar.ZuluValidTime = New DateTime(DateTime.UtcNow.TimeOfDay.Ticks)
    ' This text becomes the body GetData stamps onto each station.
    myPointMetar.SourceStrings.METAR = myWindMETAR

    If Me.cb_cloud.Items.Count > 0 Then
      myPointMetar.SourceStrings.METAR_Includes_Clouds = True
    End If

    If Me.cb_winds.Items.Count > 0 Then
      myPointMetar.SourceStrings.METAR_Includes_SurfaceWinds = True
    End If

    ' GetData runs outside the Try, so its exceptions reach the caller; the button is re-enabled
    ' and the save logged only if it returns.
    GetData()

    Me.cmd_getdrt.Enabled = True
    LogMessage(ASAAppData, "Live Weather Save", "Live Weather Save", False, True)

  End Sub
  Public Property WxConfigCurrStation() As String
    Get
      Return myCurrStation
    End Get
    Set(ByVal value As String)
      myCurrStation = value
    End Set
  End Property
  ''' <summary>
  ''' Passes the typed ID to the map control and jumps to it; the same index goes to HideControls
  ''' and EnableButtons.
  ''' </summary>
  Private Sub cmd_gotomap_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                              Handles cmd_gotomap.Click
    LoadMapControl(False)
    mMap.txt_Code.Text = txt_StationID.Text
    mMap.Go_ID()
    ASA_Engine.HideControls(2)
    mMainUI.EnableButtons(2)

  End Sub
  ''' <summary>
  ''' As with the map button, one index goes to both UI calls.
  ''' </summary>
  Private Sub cmd_gotodwld_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                              Handles cmd_gotodwld.Click
    LoadDownloadControl()
    ASA_Engine.HideControls(7)
    mMainUI.EnableButtons(7)
  End Sub
  ''' <summary>
  ''' Same BOOLice guard as the TextChanged handler, so text changes raised by the reload neither
  ''' reset the station nor reload again.
  ''' </summary>
  Private Sub cmd_get_cur_wx_Click(ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                     Handles cmd_get_cur_wx.Click
    BOOLice = True
    loadCurrWeather()
    BOOLice = False

  End Sub
  ''' <summary>
  ''' Restores the visibility field from the baseline saved by FullWxDisplay, in current display
  ''' units as a whole number, then revalidates.
  ''' </summary>
  Private Sub cmd_reset_turb_click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) _
                                Handles cmd_reset_turb.Click

    Me.txt_visibility.Text = Val(GetMetricVisibility(myVisibility)).ToString("0")

    Me.ValidateControls()

  End Sub
  ''' <summary>
  ''' In QNH mode the baseline already holds the shown text, "MB" prefix included.
  ''' </summary>
  Private Sub cmd_reset_alt_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) _
                               Handles cmd_reset_alt.Click

    Me.txt_altimeter.Text = GetMetricAltimeter(myAltimeter)

    Me.ValidateControls()

  End Sub


  ''' <summary>
  ''' Draws a tooltip with its default background, border and text; with no Handles clause it runs
  ''' only if attached with AddHandler.
  ''' </summary>
  Private Sub WxControl_DrawItem(ByVal sender As Object, _
                               ByVal e As System.Windows.Forms.DrawToolTipEventArgs)
    e.DrawBackground()
    e.DrawBorder()
    e.DrawText()
  End Sub

End Class
