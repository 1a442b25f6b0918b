''' <summary>
''' Filters the loaded station weather reports by precipitation type and intensity, wind speed,
''' visibility, ceiling and thunderstorm level, lists the matches, and moves the map to a station
''' picked from the list. Each combo box's SelectedIndexChanged handler copies its index into a
''' field, and Get_Matches reads only those fields, so the combos built by Set_Combos and the fields
''' must stay in step. PopWxFinder must run once before use to fill the combos and the result limit.
''' The find buttons preset combo indexes and then call Get_Matches, and the list double-click
''' handler uses the ICAO IDs that Get_Matches stored to locate the chosen station.
''' </summary>
Public Class Wx_Finder_Control

#Region " Data Store "
    Private ready_for_searches As Boolean
    ''' <summary>
    ''' Saved combo indexes, where 0 means no filter; the combo fill routines reselect from these
    ''' after rebuilding their items.
    ''' </summary>
    Private cbo_wx_finder_precip_type_last_index As Integer = 0
    Private cbo_wx_finder_precip_intensity_last_index As Integer = 0
    Private cbo_wx_finder_wind_spd_last_index As Integer = 0
    Private cbo_wx_finder_visibility_last_index As Integer = 0
    Private cbo_wx_finder_ceiling_last_index As Integer = 0
    Private cbo_wx_finder_thunderstorms_last_index As Integer = 0
    ''' <summary>
    ''' ICAO ID of each match in the order found, plus one trailing empty slot, so Length - 1 is the
    ''' match count and entry k pairs with list line k.
    ''' </summary>
    Private matching_results As String()
    ''' <summary>
    ''' ID taken from matching_results for the row last double-clicked.
    ''' </summary>
    Private lst_box_selection As String
#End Region

#Region " Initialisation "

    Public Sub PopWxFinder()
        'Call this once, to set up initial values and conditions before showing the control.
        txt_max_results.Text = g.av(1018872559)
        Set_Combos()
    End Sub

#End Region

#Region " Routines "

    Private Sub Set_Combos()
        'Set all combo boxes in the WX Find Control to values to get a best or all record search...
        Set_CBO_WX_Finder_Precip_Type()
        CBO_WX_Finder_Precip_Intensity()
        CBO_WX_Finder_Wind_Spd()
        CBO_WX_Finder_Visibility()
        CBO_WX_Finder_Ceiling()
        CBO_WX_Finder_Thunderstorms()

    End Sub

    ''' <summary>
    ''' Item order matters because Get_Matches tests the saved position: 1 keeps reports with no
    ''' precipitation type, 2 keeps only type 1, 3 keeps only type 2 and 4 keeps any type above
    ''' zero.
    ''' </summary>
    Private Sub Set_CBO_WX_Finder_Precip_Type()
        With cbo_precip_type
            .Items.Clear()
            .Items.Add(g.av(1018926190))
            .Items.Add(g.av(1018881736))
            .Items.Add(g.av(1018845086))
            .Items.Add(g.av(1018845073))
            .Items.Add(g.av(1018931666))
            .SelectedIndex = cbo_wx_finder_precip_type_last_index
        End With
    End Sub

    ''' <summary>
    ''' Applied only when a precipitation type is chosen; position 1 keeps rates 1 and 2, position 2
    ''' keeps only rate 3, position 3 keeps rates above 3.
    ''' </summary>
    Private Sub CBO_WX_Finder_Precip_Intensity()
        With cbo_precip_intensity
            .Items.Clear()
            .Items.Add(g.av(1018926190))
            .Items.Add(g.av(1018902654))
            .Items.Add(g.av(1018902602))
            .Items.Add(g.av(1018924988))
            .SelectedIndex = cbo_wx_finder_precip_intensity_last_index
        End With
    End Sub

    ''' <summary>
    ''' Positions map to knot bands in Get_Matches: 1 keeps under 3, 2 keeps 3 to 9, 3 keeps 10 to
    ''' 19, 4 keeps above 30.
    ''' </summary>
    Private Sub CBO_WX_Finder_Wind_Spd()
        With cbo_wind_speed
            .Items.Clear()
            .Items.Add(g.av(1018926190))
            .Items.Add(g.av(1018931495))
            .Items.Add(g.av(1018931508))
            .Items.Add(g.av(1018931464))
            .Items.Add(g.av(1018931552))
            .SelectedIndex = cbo_wx_finder_wind_spd_last_index
        End With
    End Sub

    ''' <summary>
    ''' Positions map to visibility in statute miles: 1 under 1, 2 under 3, 3 from 1 to 3, 4 above 3
    ''' up to 5, 5 above 5 up to 7, 6 above 7.
    ''' </summary>
    Private Sub CBO_WX_Finder_Visibility()
        With cbo_visibility
            .Items.Clear()
            .Items.Add(g.av(1018926190))
            .Items.Add(g.av(1018931581))
            .Items.Add(g.av(1018931537))
            .Items.Add(g.av(1018931365))
            .Items.Add(g.av(1018931383))
            .Items.Add(g.av(1018931335))
            .Items.Add(g.av(1018931351))
            .SelectedIndex = cbo_wx_finder_visibility_last_index
        End With
    End Sub

    ''' <summary>
    ''' Positions map to the base of the first layer with coverage above 4: 1 keeps 0 to under 215
    ''' ft, 2 above 215 to 550, 3 above 550 to 1050, 4 above 1050 to 3050, 5 above 3050 or no such
    ''' layer, 6 above 5050 or none, 7 from 0 to under 1000.
    ''' </summary>
    Private Sub CBO_WX_Finder_Ceiling()
        With cbo_cloud_ceiling
            .Items.Clear()
            .Items.Add(g.av(1018926190))
            .Items.Add(g.av(1018931432))
            .Items.Add(g.av(1018931454))
            .Items.Add(g.av(1018931406))
            .Items.Add(g.av(1018931421))
            .Items.Add(g.av(1018931251))
            .Items.Add(g.av(1018931211))
            .Items.Add(g.av(1018931299))
            .SelectedIndex = cbo_wx_finder_ceiling_last_index
        End With
    End Sub

    ''' <summary>
    ''' Positions map to the tstorms level set in Get_Matches: 1 keeps level 0, 2 to 4 keep levels 1
    ''' to 3 exactly, 5 keeps any level above 0.
    ''' </summary>
    Private Sub CBO_WX_Finder_Thunderstorms()
        With cbo_thunderstorms
            .Items.Clear()
            .Items.Add(g.av(1018926190))
            .Items.Add(g.av(1018881736))
            .Items.Add(g.av(1018902654))
            .Items.Add(g.av(1018902602))
            .Items.Add(g.av(1018924988))
            .Items.Add(g.av(1018931318))
            .SelectedIndex = cbo_wx_finder_thunderstorms_last_index
        End With
    End Sub

    ''' <summary>
    ''' Scans every report, derives six values from each, applies the saved filters, then fills the
    ''' list and matching_results; it reads the saved index fields, not the combos themselves.
    ''' </summary>
    Private Sub Get_Matches()
        Dim cloudbase As Long
        Dim clouds As Integer
        Dim precip As Integer
        Dim windspeed As Integer
        Dim vis As Single
        Dim tstorms As Integer
        Dim matchfound As Boolean
        Dim index As Integer
        Dim port_icao As Integer
        Dim cld_Count As Integer
        Dim METAR As String
        Dim metar_data As WorldData.Weather.WeatherType = Nothing
        Dim max_count As Integer 'Maximum searches.

        ' A limit above 500 is replaced in the box by a stored value; a non-numeric box is left as
        ' it is, and Val then reads it as 0 at the list check below, so matches are still counted
        ' but none are listed.
        If IsNumeric(txt_max_results.Text) Then
            If Val(txt_max_results.Text) > 500 Then
                txt_max_results.Text = g.av(1018887470)
            End If
            max_count = CInt(txt_max_results.Text)
        End If

        Dim port_list As String = String.Empty
        matching_results = Nothing
        ' Starts with one empty slot, which each match fills before the array grows by one.
        ReDim matching_results(0)

        lbl_message.Text = g.av(1018931287)
        lbl_message.Refresh()
        lst_Results.Items.Clear()
        lst_Results.Refresh()
        ' Status and list are refreshed by hand because the scan runs inside the click handler, so
        ' no repaint would happen until it ends.
        Me.Cursor = Cursors.WaitCursor

        Try

            ' Walks a fixed range of IndexedPointData buckets and skips any bucket with no
            ' PointData.
            For port_list_index As Integer = 0 To 146
                If WorldData.Weather.IndexedPointData(port_list_index).PointData IsNot Nothing Then
                    For index = 0 To UBound(WorldData.Weather.IndexedPointData(port_list_index).PointData)

                        ' Reset for each report so values from the previous report never carry
                        ' over.
                        clouds = 0
                        precip = 0
                        windspeed = 0
                        vis = 0
                        cloudbase = 0
                        tstorms = 0
                        matchfound = False

                        ' Only reports that have a METAR string and whose station is found by
                        ' StationLookup are tested.
                        If WorldData.Weather.IndexedPointData(port_list_index).PointData(index).SourceStrings.METAR IsNot Nothing _
                                And WorldData.Station.StationLookup(WorldData.Weather.IndexedPointData(port_list_index).PointData(index).ICAOID, True).ICAOID IsNot Nothing Then

                            METAR = WorldData.Weather.IndexedPointData(port_list_index).PointData(index).SourceStrings.METAR

                            '##########    Limits searching by ICAO Start of ##############
                            If txt_limit_to_id_prefix.Text.Length > 4 Then txt_limit_to_id_prefix.Text = Strings.Left(txt_limit_to_id_prefix.Text, 4)
                            ' The prefix box is cut to 4 characters and upper-cased, then compared
                            ' with the start of the METAR text, which is not upper-cased; an empty
                            ' box passes every report. Reports whose METAR equals one stored
                            ' string are skipped.
                            If ((txt_limit_to_id_prefix.Text.Length = 0) _
                            Or (Strings.Left(METAR, txt_limit_to_id_prefix.Text.Length) = Strings.Left(txt_limit_to_id_prefix.Text, txt_limit_to_id_prefix.Text.Length).ToUpper)) _
                            And METAR <> g.av(1018823738) Then

                                '########################################################################
                                metar_data = WorldData.Weather.IndexedPointData(port_list_index).PointData(index)
                                If metar_data.ICAOID = g.av(1018932148) Then port_icao = 0 'DEBUG for id search here
                                tstorms = 0

                                ' PrecipType and PrecipRate are read only when the report has
                                ' cloud layers, so a report with no Clouds array counts as no
                                ' precipitation. Each layer of type 10 sets thunderstorm level 3,
                                ' lowered to 2 below coverage 5 and to 1 below coverage 3, and a
                                ' later such layer overrides an earlier one; for example, coverage
                                ' 4 gives 2.
                                If metar_data.Clouds IsNot Nothing Then
                                    For cld_Count = 1 To metar_data.Clouds.Length
                                        If metar_data.PrecipType > 0 Then
                                            clouds = metar_data.PrecipType
                                        End If
                                        If metar_data.PrecipRate > 0 Then
                                            precip = metar_data.PrecipRate
                                        End If
                                        If metar_data.Clouds(cld_Count - 1).TypeCloud = 10 Then
                                            tstorms = 3
                                            If metar_data.Clouds(cld_Count - 1).Coverage < 5 Then tstorms = 2
                                            If metar_data.Clouds(cld_Count - 1).Coverage < 3 Then tstorms = 1
                                        End If
                                    Next
                                End If
                                ' Wind comes from the first layer only; with no Layers it stays 0
                                ' and falls in the under 3 knots band.
                                If metar_data.Layers IsNot Nothing Then windspeed = metar_data.Layers(0).SpeedKT
                                vis = metar_data.VisibilitySM
                                ' -1 marks that no layer has coverage above 4; otherwise the base
                                ' of the first such layer in array order is used, so layers of
                                ' coverage 3 at 800 ft and 6 at 2000 ft give 2000.
                                cloudbase = -1
                                If metar_data.Clouds IsNot Nothing Then
                                    For cld_Count = 1 To metar_data.Clouds.Length
                                        If metar_data.Clouds(cld_Count - 1).Coverage > 4 Then
                                            cloudbase = metar_data.Clouds(cld_Count - 1).BaseAltitudeFT
                                            Exit For
                                        End If
                                    Next
                                End If

                                ' Each test below sets matchfound when the report falls outside
                                ' the chosen band, so a report is listed only if matchfound is
                                ' still False after all of them; index 0 sets nothing and so
                                ' filters nothing.
                                If cbo_wx_finder_precip_type_last_index = 1 And clouds > 0 Then matchfound = True
                                If cbo_wx_finder_precip_type_last_index = 2 And clouds <> 1 Then matchfound = True
                                If cbo_wx_finder_precip_type_last_index = 3 And clouds <> 2 Then matchfound = True
                                If cbo_wx_finder_precip_type_last_index = 4 And clouds <= 0 Then matchfound = True

                                ' Intensity is ignored while precipitation type is on its first
                                ' item.
                                If cbo_wx_finder_precip_type_last_index > 0 Then

                                    If cbo_wx_finder_precip_intensity_last_index = 1 And Not (precip > 0 And precip < 3) Then matchfound = True
                                    If cbo_wx_finder_precip_intensity_last_index = 2 And precip <> 3 Then matchfound = True
                                    If cbo_wx_finder_precip_intensity_last_index = 3 And precip <= 3 Then matchfound = True

                                End If

                                If cbo_wx_finder_wind_spd_last_index = 1 And windspeed >= 3 Then matchfound = True
                                If cbo_wx_finder_wind_spd_last_index = 2 And Not (windspeed >= 3 And windspeed < 10) Then matchfound = True
                                If cbo_wx_finder_wind_spd_last_index = 3 And Not (windspeed >= 10 And windspeed < 20) Then matchfound = True
                                If cbo_wx_finder_wind_spd_last_index = 4 And windspeed <= 30 Then matchfound = True

                                If cbo_wx_finder_visibility_last_index = 1 And Not (vis < 1) Then matchfound = True
                                If cbo_wx_finder_visibility_last_index = 2 And Not (vis < 3) Then matchfound = True
                                If cbo_wx_finder_visibility_last_index = 3 And Not (vis >= 1 And vis <= 3) Then matchfound = True
                                If cbo_wx_finder_visibility_last_index = 4 And Not (vis > 3 And vis <= 5) Then matchfound = True
                                If cbo_wx_finder_visibility_last_index = 5 And Not (vis > 5 And vis <= 7) Then matchfound = True
                                If cbo_wx_finder_visibility_last_index = 6 And Not (vis > 7) Then matchfound = True

                                ' A cloudbase of -1 fails ceiling choices 1 to 4 and 7 and passes
                                ' 5 and 6, so reports without a ceiling appear only under those
                                ' two.
                                If cbo_wx_finder_ceiling_last_index = 1 And (cloudbase >= 215 Or cloudbase < 0) Then matchfound = True
                                If cbo_wx_finder_ceiling_last_index = 2 And Not (cloudbase > 215 And cloudbase <= 550) Then matchfound = True
                                If cbo_wx_finder_ceiling_last_index = 3 And Not (cloudbase > 550 And cloudbase <= 1050) Then matchfound = True
                                If cbo_wx_finder_ceiling_last_index = 4 And Not (cloudbase > 1050 And cloudbase <= 3050) Then matchfound = True
                                If cbo_wx_finder_ceiling_last_index = 5 And (cloudbase <= 3050 And cloudbase >= 0) Then matchfound = True
                                If cbo_wx_finder_ceiling_last_index = 6 And (cloudbase <= 5050 And cloudbase >= 0) Then matchfound = True
                                If cbo_wx_finder_ceiling_last_index = 7 And (cloudbase >= 1000 Or cloudbase < 0) Then matchfound = True

                                If cbo_wx_finder_thunderstorms_last_index = 1 And tstorms <> 0 Then matchfound = True
                                If cbo_wx_finder_thunderstorms_last_index = 2 And tstorms <> 1 Then matchfound = True
                                If cbo_wx_finder_thunderstorms_last_index = 3 And tstorms <> 2 Then matchfound = True
                                If cbo_wx_finder_thunderstorms_last_index = 4 And tstorms <> 3 Then matchfound = True
                                If cbo_wx_finder_thunderstorms_last_index = 5 And tstorms <= 0 Then matchfound = True

                                If matchfound = False Then
                                    ' The list stops at the limit, but IDs are still stored so the
                                    ' final count covers every match. The number shown is
                                    ' matching_results.Length before the store, which is 1 for the
                                    ' first match because the array starts with one slot.
                                    If lst_Results.Items.Count < Val(txt_max_results.Text) Then
                                        lst_Results.Items.Add(Str(matching_results.Length) & g.av(1018827912) & METAR)
                                        lst_Results.Refresh()
                                    End If

                                    ' Fills the trailing empty slot, then grows the array to add a
                                    ' new empty one.
                                    matching_results(matching_results.Length - 1) = metar_data.ICAOID
                                    ReDim Preserve matching_results(matching_results.Length)

                                End If

                            End If

                        End If
                    Next
                End If
            Next
            lbl_message.Text = String.Empty
            lbl_message.Refresh()
            ' A length below 2 means only the initial empty slot remains, so nothing matched.
            If matching_results.Length < 2 Then
                lbl_message.Text = g.av(1018932097)
            Else
                ' When more reports matched than the limit, the message gives both the total and
                ' the limit.
                If matching_results.Length - 1 > Val(txt_max_results.Text) Then
                    lbl_message.Text = Format(matching_results.Length - 1, g.av(1018823603)) & g.av(1018932162) & Format(Val(txt_max_results.Text), g.av(1018823603)) & g.av(1018932007)
                Else
                    lbl_message.Text = Format(matching_results.Length - 1, g.av(1018823603)) & g.av(1018932031)
                End If
            End If
            lbl_message.Text &= g.av(1018931993)
            lbl_message.Refresh()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Any failure during the scan shows the exception text and restores the cursor; list
            ' lines added before the failure stay.
            lbl_message.Text = ex.Message
            lbl_message.Refresh()
            Me.Cursor = Cursors.Default
        End Try

    End Sub

#End Region

#Region " Event Handlers "

    Private Sub btn_find_now_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_find_now.Click
        ' Searches with whatever filters are currently saved in the index fields.
        Get_Matches()
    End Sub

    Private Sub btn_find_rain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_find_rain.Click
        ' Setting SelectedIndex fires the change handlers, which update the saved indexes before
        ' Get_Matches reads them. Precipitation item 2 keeps only PrecipType 1, and the ID prefix
        ' is left as it is.
        cbo_precip_type.SelectedIndex = 2
        cbo_precip_intensity.SelectedIndex = 0
        cbo_wind_speed.SelectedIndex = 0
        cbo_visibility.SelectedIndex = 0
        cbo_cloud_ceiling.SelectedIndex = 0
        cbo_thunderstorms.SelectedIndex = 0
        Get_Matches()
    End Sub

    Private Sub btn_find_snow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_find_snow.Click
        ' Item 3 keeps only PrecipType 2, with every other filter cleared.
        cbo_precip_type.SelectedIndex = 3
        cbo_precip_intensity.SelectedIndex = 0
        cbo_wind_speed.SelectedIndex = 0
        cbo_visibility.SelectedIndex = 0
        cbo_cloud_ceiling.SelectedIndex = 0
        cbo_thunderstorms.SelectedIndex = 0
        Get_Matches()
    End Sub

    Private Sub btn_find_cbs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_find_cbs.Click
        cbo_precip_type.SelectedIndex = 0
        cbo_precip_intensity.SelectedIndex = 0
        cbo_wind_speed.SelectedIndex = 0
        cbo_visibility.SelectedIndex = 0
        cbo_cloud_ceiling.SelectedIndex = 0
        ' Thunderstorm item 5 keeps any report that has a type 10 cloud layer.
        cbo_thunderstorms.SelectedIndex = 5
        Get_Matches()
    End Sub

    Private Sub btn_find_imc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_find_imc.Click
        cbo_precip_type.SelectedIndex = 0
        cbo_precip_intensity.SelectedIndex = 0
        cbo_wind_speed.SelectedIndex = 0
        ' Combines visibility under 3 statute miles with a ceiling from 0 to under 1000 ft, and a
        ' report must pass both.
        cbo_visibility.SelectedIndex = 2
        cbo_cloud_ceiling.SelectedIndex = 7
        cbo_thunderstorms.SelectedIndex = 0
        Get_Matches()
    End Sub

    Private Sub cbo_precip_type_ChangeIndex(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_precip_type.SelectedIndexChanged
        ' Each of these handlers mirrors its combo into the field read by Get_Matches and by the
        ' combo fill routines.
        cbo_wx_finder_precip_type_last_index = cbo_precip_type.SelectedIndex
    End Sub

    Private Sub CBO_WX_Finder_Precip_Intensity_ChangeIndex(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_precip_intensity.SelectedIndexChanged
        cbo_wx_finder_precip_intensity_last_index = cbo_precip_intensity.SelectedIndex
    End Sub

    Private Sub CBO_WX_Finder_Wind_Spd_ChangeIndex(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_wind_speed.SelectedIndexChanged
        cbo_wx_finder_wind_spd_last_index = cbo_wind_speed.SelectedIndex
    End Sub

    Private Sub CBO_WX_Finder_Visibility_ChangeIndex(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_visibility.SelectedIndexChanged
        cbo_wx_finder_visibility_last_index = cbo_visibility.SelectedIndex
    End Sub

    Private Sub CBO_WX_Finder_Ceiling_ChangeIndex(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_cloud_ceiling.SelectedIndexChanged
        cbo_wx_finder_ceiling_last_index = cbo_cloud_ceiling.SelectedIndex
    End Sub

    Private Sub CBO_WX_Finder_Thunderstorms_ChangeIndex(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_thunderstorms.SelectedIndexChanged
        cbo_wx_finder_thunderstorms_last_index = cbo_thunderstorms.SelectedIndex
    End Sub

    Private Sub btn_reset_filters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_reset_filters.Click
        ' The fields are zeroed before Set_Combos because the rebuild reselects from them; the
        ' limit box and the current list are left alone.
        cbo_wx_finder_precip_type_last_index = 0
        cbo_wx_finder_precip_intensity_last_index = 0
        cbo_wx_finder_wind_spd_last_index = 0
        cbo_wx_finder_visibility_last_index = 0
        cbo_wx_finder_ceiling_last_index = 0
        cbo_wx_finder_thunderstorms_last_index = 0
        txt_limit_to_id_prefix.Text = String.Empty
        Set_Combos()
    End Sub

    Private Sub lst_Results_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Results.DoubleClick
        ' The list never holds more lines than stored IDs and keeps their order, so the selected
        ' row index points at that match's ID in matching_results.
        If matching_results IsNot Nothing Then
            If matching_results.Length >= 1 And lst_Results.SelectedIndex >= 0 Then
                lst_box_selection = matching_results(lst_Results.SelectedIndex)
                ' IDs of two characters or fewer are ignored, and the station must also resolve
                ' through StationLookup before the map is moved.
                If lst_box_selection.Length > 2 Then
                    Dim Sta As WorldData.Station.StationStruct = WorldData.Station.StationLookup(lst_box_selection.ToUpper, True)
                    If Sta.ICAOID IsNot Nothing Then
                        ' Sets the map reference position to the station and records it as the
                        ' sought ID, then loads and refreshes the map control with that ID shown
                        ' in its search box.
                        AS2012.ASA_Data.ASAMapImage.RefLat = Sta.Latitude
                        AS2012.ASA_Data.ASAMapImage.RefLon = Sta.Longitude
                        AS2012.ASA_Data.SeekStation = lst_box_selection.ToUpper
                        AS2012.ASA_Engine.LoadMapControl(False)
                        AS2012.ASA_Data.mMap.txtSearchID.Text = AS2012.ASA_Data.SeekStation
                        AS2012.ASA_Data.mMap.Refresh_Map()
                        AS2012.ASA_Engine.HideControls(2)
                        AS2012.ASA_Data.mMainUI.EnableButtons(2)
                    End If
                End If
            End If
        End If
    End Sub

#End Region

End Class
