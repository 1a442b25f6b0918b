' Merges incoming station records into the station edit grid, lists the saved options files and
' copies stored option values into the form's controls. UpdateFile drives the merge: it settles
' any unsaved grid edits, hands each record to a Merge overload, then saves the grid, writes the
' DAT file and reloads the edit file. Merge looks a station up in dg_station_edit, compares its
' fields and calls EditRow to update that row or add a new one, following the row's
' avoid-overwrite flag and the MergeData setting. MergingData stays set for the whole merge run,
' and selectedEditFile decides which file is processed.
Imports System.IO
Imports ElbeVel
Imports PeldaTo.HiFi_INIFile
Imports PeldaTo.HiFi_Util_Msg
Imports WorldData.Station
Imports WorldData.Thermals
Imports WorldData.Stratos
Imports HiFiSimControls
Imports AvMath.Conversion
Imports PeldaTo

Partial Public Class Options_Control
    Inherits System.Windows.Forms.UserControl

    '-----------------------------------------------------------------------------------------------
    ' Force DAT file update
    '-----------------------------------------------------------------------------------------------
    Public Sub UpdateFile(ByVal datFileArray() As VORNDBStruct)
        ' A null array ends the call before MergingData, the cursor or the wait label are touched.
        If (datFileArray Is Nothing) Then
            Exit Sub
        Else
            Dim fileId As Byte
            Dim thisFreq As Single
            Dim thisElev As Single
            Dim thisLat As Single
            Dim thisLon As Single
            Dim thisIdent As String
            Dim thisName As String
            Dim thisType As String

            ' Set before any grid change and cleared only after the merged file is written and
            ' reloaded, so other code can tell that a merge run is in progress.
            MergingData = True

            ' Save edit changes before merge
            '-------------------------------
            If (btn_save_edit.Enabled = True) Then
                ' Unsaved grid edits must be settled first, because the merge edits the same grid
                ' rows and saves them afterwards. Yes saves them; No reloads the edit file and
                ' drops them. Either way the edit buttons are turned off.
                Dim msg As New HiFi_Util_Msg(autoScaleSize)
                msg.StartPosition = FormStartPosition.CenterScreen
                msg.Message = "You currently have edit display changes that need to be saved before proceeding with the data merge." & _
                              vbNewLine & vbNewLine & "Do you wish to save these changes before merging data?"
                msg.Title = "ASA Options - Merge Update"
                msg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.ButtonYesNo_Style
                msg.MessageIcon = HiFi_Util_Msg.eMessageIcon.QuestionIcon
                msg.ShowDialog()
                If (msg.ButtonDialogResult = HiFi_Util_Msg.eResult.Yes) Then
                    saveStationEditChanges()
                    enableStationEditButtons(False)
                Else
                    LoadEditFile()
                    enableStationEditButtons(False)
                End If
                If Not msg Is Nothing Then
                    msg.Dispose()
                    msg = Nothing
                End If
            End If

            ' Refresh repaints the label right away, because the merge loop runs on the UI thread
            ' and would otherwise hold off painting until it ends.
            lbl_wait_msg.Text = "Pre-merging " & selectedEditFile & " file..."
            lbl_wait_msg.Refresh()

            Me.Cursor = Cursors.WaitCursor

            For c As Integer = 0 To datFileArray.Length - 1

                thisIdent = datFileArray(c).Ident
                thisLat = datFileArray(c).Lat
                thisLon = datFileArray(c).Lon
                thisElev = datFileArray(c).Elev
                thisName = datFileArray(c).Name
                thisFreq = datFileArray(c).Freq
                thisType = datFileArray(c).Type

                ' The file id depends only on selectedEditFile, so every record in one run gets
                ' the same value: 0 for "nav" and 1 for any other file.
                If (selectedEditFile = "nav") Then
                    fileId = 0
                Else
                    fileId = 1
                End If

                ' Calls the ten-argument overload, which matches on both ident and name. Passing c
                ' + 1 gives 1-based progress, so the first of 250 records shows as "1 of 250".
                Merge(thisIdent, thisLat, thisLon, thisElev, thisName, thisFreq, thisType, fileId, c + 1, datFileArray.Length)
            Next c

            ' Saves the grid as the merge left it, then writes the new DAT file and reloads the
            ' edit file so the grid shows what was written. This order means the written file
            ' includes every row added or edited above.
            saveStationEditChanges()

            lbl_wait_msg.Text = "Merge completed on " & selectedEditFile & ".  Preparing to write merged file to hard drive..."
            lbl_wait_msg.Refresh()

            WriteNewDatFile()

            LoadEditFile()

            MergingData = False

            lbl_wait_msg.Text = selectedEditFile & " file successfully updated."
            lbl_wait_msg.Refresh()

            Me.Cursor = Cursors.Default

            lbl_wait_msg.Text = String.Empty
            lbl_wait_msg.Refresh()
        End If
    End Sub
    '-----------------------------------------------------------------------------------------------
    ' Merge data
    '-----------------------------------------------------------------------------------------------

    Private Sub Merge(ByVal id As String, ByVal Latitude As Single, ByVal Longitude As Single, ByVal Elevation As Single, ByVal station As String, ByVal posn As Integer, ByVal fileLen As Integer)
        ' exists and changed start as False and are set only when a matching row is found, so no
        ' match leads to the new-station branch.
        Dim exists As Boolean
        Dim changed As Boolean
        Dim disabled As Boolean
        Dim xRow As Integer
        Dim avoidOverWrite As Boolean
        Dim mergeMsg As PeldaTo.HiFi_Util_Msg

        lbl_wait_msg.Text = "Examining station " & id & " (" & posn & " of " & fileLen & ")..."
        lbl_wait_msg.Refresh()

        ' The first row whose Ident equals id wins, and the loop exits there. In this overload the
        ' name plays no part in the match.
        For xRow = 0 To dg_station_edit.RowCount - 1
            If id = dg_station_edit.Rows(xRow).Cells("colIdent").Value Then
                exists = True
                changed = id <> dg_station_edit.Rows(xRow).Cells("colIdent").Value
                If changed = False Then changed = Latitude <> dg_station_edit.Rows(xRow).Cells("colLat").Value
                If changed = False Then changed = Longitude <> dg_station_edit.Rows(xRow).Cells("colLon").Value
                ' The grid's Elev cell is rounded to a whole number by CInt before FeetToMeters
                ' converts it. CInt rounds halves to even, so 1000.5 becomes 1000 and 1001.5
                ' becomes 1002, and only then is the result compared with the incoming Elevation.
                If changed = False Then changed = Elevation <> FeetToMeters(CInt(dg_station_edit.Rows(xRow).Cells("colElev").Value))
                ' For the "vor" file a differing name does not count as a change; for every other
                ' file it does.
                If selectedEditFile <> "vor" Then
                    If changed = False Then changed = station <> dg_station_edit.Rows(xRow).Cells("colName").Value
                End If
                ' The row's Restore cell is read here and passed on to EditRow, so editing a row
                ' keeps its existing disabled state.
                disabled = dg_station_edit.Rows(xRow).Cells("colRestore").Value
                Exit For
            End If
        Next xRow

        ' A matching row with no field differences is left as it is; EditRow runs only for changed
        ' rows or new stations.
        If exists = True Then
            If changed = True Then
                ' When the row's AvoidOverride cell is set, MergeData decides: OVERWRITE_ALL edits
                ' the row, OVERWRITE_ASK asks the user, and any other value leaves the row
                ' untouched. When the cell is not set, the row is edited at once.
                avoidOverWrite = dg_station_edit.Rows(xRow).Cells("colAvoidOverride").Value
                If avoidOverWrite = True Then
                    Select Case MergeData
                        Case UpdateMergeAction.OVERWRITE_ALL
                            lbl_wait_msg.Text = "Editing station " & id & "..."
                            lbl_wait_msg.Refresh()
                            EditRow(id, Latitude, Longitude, Elevation, station, False, xRow, disabled)

                        Case UpdateMergeAction.OVERWRITE_ASK
                            ' Each prompt builds its own dialog and disposes of it straight after
                            ' the answer, so a long merge can show many prompts one after another.
                            mergeMsg = New PeldaTo.HiFi_Util_Msg(autoScaleSize)
                            mergeMsg.StartPosition = FormStartPosition.CenterScreen
                            mergeMsg.Message = "Edits have been made to station " & id & " and have not be marked for." & vbNewLine & _
                                               "avoid overwrite.  If you wish to overwrite these edits click 'Yes',   Clicking" & vbNewLine & _
                                               "'No' will bypass this station."
                            mergeMsg.Title = "Data Merge - Overwrite Edit"
                            mergeMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.ButtonYesNo_Style
                            mergeMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.QuestionIcon
                            mergeMsg.ShowDialog()
                            If (mergeMsg.ButtonDialogResult = HiFi_Util_Msg.eResult.Yes) Then
                                lbl_wait_msg.Text = "Editing station " & id & "..."
                                lbl_wait_msg.Refresh()
                                EditRow(id, Latitude, Longitude, Elevation, station, False, xRow, disabled)
                            End If
                            If Not IsNothing(mergeMsg) Then
                                mergeMsg.Dispose()
                                mergeMsg = Nothing
                            End If
                    End Select
                    avoidOverWrite = False
                Else
                    lbl_wait_msg.Text = "Editing station " & id & "..."
                    lbl_wait_msg.Refresh()
                    EditRow(id, Latitude, Longitude, Elevation, station, False, xRow, disabled)
                End If
            End If
        Else
            ' When the loop finds no match it runs to completion, which leaves xRow equal to
            ' RowCount. With 5 rows, EditRow gets index 5 and the add flag True, and the new row
            ' is never marked disabled.
            lbl_wait_msg.Text = "New station " & id & " - writing data..."
            lbl_wait_msg.Refresh()
            EditRow(id, Latitude, Longitude, Elevation, station, True, xRow, False)
        End If

        exists = False
        changed = False
    End Sub

    Private Sub Merge(ByVal id As String, ByVal Latitude As Single, ByVal Longitude As Single, ByVal Elevation As Single, ByVal stationName As String, ByVal frequency As Single, _
                      ByVal stationType As String, ByVal baseType As Byte, ByVal posn As Integer, ByVal fileLen As Integer)
        ' Same flow as the seven-argument overload, with frequency, type and a file id carried
        ' through to EditRow for the nav and non-nav files that UpdateFile merges.
        Dim exists As Boolean
        Dim changed As Boolean
        Dim disabled As Boolean
        Dim xRow As Integer
        Dim avoidOverWrite As Boolean
        Dim mergeMsg As PeldaTo.HiFi_Util_Msg

        lbl_wait_msg.Text = "Examining station " & id & " (" & posn & " of " & fileLen & ")..."
        lbl_wait_msg.Refresh()

        For xRow = 0 To dg_station_edit.RowCount - 1
            ' A row matches only when both ident and name agree, so a known ident under a new name
            ' is handled as a new station. Both sides of And are evaluated for every row.
            If (id = dg_station_edit.Rows(xRow).Cells("colIdent").Value) And _
               stationName = dg_station_edit.Rows(xRow).Cells("colName").Value Then
                exists = True
                changed = id <> dg_station_edit.Rows(xRow).Cells("colIdent").Value
                If changed = False Then changed = Latitude <> dg_station_edit.Rows(xRow).Cells("colLat").Value
                If changed = False Then changed = Longitude <> dg_station_edit.Rows(xRow).Cells("colLon").Value
                If changed = False Then changed = Elevation <> FeetToMeters(CInt(dg_station_edit.Rows(xRow).Cells("colElev").Value))
                If changed = False Then changed = stationName <> dg_station_edit.Rows(xRow).Cells("colName").Value
                ' The incoming Single frequency is compared with the grid's Freq cell value, so
                ' any difference in that value marks the row as changed.
                If changed = False Then changed = frequency <> dg_station_edit.Rows(xRow).Cells("colFreq").Value
                disabled = dg_station_edit.Rows(xRow).Cells("colRestore").Value
                Exit For
            End If
        Next xRow

        If exists = True Then
            If changed = True Then
                ' The AvoidOverride cell and MergeData decide the outcome exactly as in the other
                ' overload: edit, ask, or skip.
                avoidOverWrite = dg_station_edit.Rows(xRow).Cells("colAvoidOverride").Value
                If avoidOverWrite = True Then
                    Select Case MergeData
                        Case UpdateMergeAction.OVERWRITE_ALL
                            lbl_wait_msg.Text = "Editing station " & id & "..."
                            lbl_wait_msg.Refresh()
                            EditRow(id, Latitude, Longitude, Elevation, stationName, frequency, stationType, baseType, False, xRow, disabled)

                        Case UpdateMergeAction.OVERWRITE_ASK
                            mergeMsg = New PeldaTo.HiFi_Util_Msg(autoScaleSize)
                            mergeMsg.StartPosition = FormStartPosition.CenterScreen
                            mergeMsg.Message = "Edits have been made to station " & id & " and have not be marked for." & vbNewLine & _
                                               "avoid overwrite.  If you wish to overwrite these edits click 'Yes',   Clicking" & vbNewLine & _
                                               "'No' will bypass this station."
                            mergeMsg.Title = "Data Merge - Overwrite Edit"
                            mergeMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.ButtonYesNo_Style
                            mergeMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.QuestionIcon
                            mergeMsg.ShowDialog()
                            If (mergeMsg.ButtonDialogResult = HiFi_Util_Msg.eResult.Yes) Then
                                lbl_wait_msg.Text = "Editing station " & id & "..."
                                lbl_wait_msg.Refresh()
                                EditRow(id, Latitude, Longitude, Elevation, stationName, frequency, stationType, baseType, False, xRow, disabled)
                            End If
                            If Not IsNothing(mergeMsg) Then
                                mergeMsg.Dispose()
                                mergeMsg = Nothing
                            End If
                    End Select
                    avoidOverWrite = False
                Else
                    lbl_wait_msg.Text = "Editing station " & id & "..."
                    lbl_wait_msg.Refresh()
                    EditRow(id, Latitude, Longitude, Elevation, stationName, frequency, stationType, baseType, False, xRow, disabled)
                End If
            End If
        Else
            lbl_wait_msg.Text = "New station " & id & " - writing data..."
            lbl_wait_msg.Refresh()
            ' On no match xRow equals RowCount, which EditRow receives together with the add flag
            ' True and disabled False.
            EditRow(id, Latitude, Longitude, Elevation, stationName, frequency, stationType, baseType, True, xRow, False)
        End If

        exists = False
        changed = False
    End Sub
    '-----------------------------------------------------------------------------------------------
    ' Pop options files into combobox
    '-----------------------------------------------------------------------------------------------
    Public Sub PopOptionsFiles()
        Dim X As Integer
        Dim dInfo As DirectoryInfo
        Dim checkFile As Boolean
        Dim viewFile As String

        X = 0
        ' The list is cleared first, so if the options folder is missing the combo box is left
        ' empty.
        cbo_options_files.Items.Clear()
        If Directory.Exists(ASAAppData & "\options") Then
            dInfo = New DirectoryInfo(ASAAppData & "\options")
            For Each fInfo As FileInfo In dInfo.GetFiles()
                ' EndsWith here is case-sensitive, so only names ending in lower-case ".opt" are
                ' listed, and the four characters of the extension are cut off for display.
                If fInfo.Name.EndsWith(".opt") Then
                    viewFile = Mid(fInfo.Name, 1, fInfo.Name.Length - 4)
                    'Only load if the fsVersion matches
                    checkFile = IIf(ReadIni(fInfo.FullName, "Options Header", "fsVersion", False, Nothing, Nothing) = fsVersion Or ReadIni(fInfo.FullName, "Options Header", "fsVersion", False, Nothing, Nothing) = "ASE Options", True, False)
                    If checkFile = True Then
                        cbo_options_files.Items.Add(viewFile)
                    End If
                End If
            Next fInfo

            ' Selects the entry that matches currOptionsFile. If none matches, SelectedIndex is
            ' left as it was after the list was cleared.
            For X = 0 To cbo_options_files.Items.Count - 1
                If cbo_options_files.Items(X) = currOptionsFile Then
                    cbo_options_files.SelectedIndex = X
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub ShowPanels()
        ' Only the panel whose index equals tabCurrIndex is shown, and only its button is
        ' disabled. For index 4, and for any index outside 0 to 3, 5 and 6, every panel here is
        ' hidden and every button enabled.
        pnl_general.Visible = IIf(tabCurrIndex = 0, True, False)
        btn_general_options.Enabled = IIf(tabCurrIndex <> 0, True, False)
        pnl_clouds.Visible = IIf(tabCurrIndex = 1, True, False)
        btn_cloud_options.Enabled = IIf(tabCurrIndex <> 1, True, False)
        pnl_wind.Visible = IIf(tabCurrIndex = 2, True, False)
        btn_wind_options.Enabled = IIf(tabCurrIndex <> 2, True, False)
        pnl_visibility.Visible = IIf(tabCurrIndex = 3, True, False)
        btn_visibility_options.Enabled = IIf(tabCurrIndex <> 3, True, False)
        pnl_station_edits.Visible = IIf(tabCurrIndex = 5, True, False)
        btn_station_edits.Enabled = IIf(tabCurrIndex <> 5, True, False)
        pnl_thermals.Visible = IIf(tabCurrIndex = 6, True, False)
        btn_thermals.Enabled = IIf(tabCurrIndex <> 6, True, False)
    End Sub

    Private Sub EnableButtons(ByVal value As Boolean)
        btn_cancel.Enabled = value
        btn_create_new.Enabled = value
        btn_load_options.Enabled = value
        btn_save.Enabled = value
        cbo_options_files.Enabled = value
        ' When enabling, the Delete button is not switched on directly; DisableDelete sets its
        ' state. When disabling, it is forced off together with the other controls.
        If value = True Then
            DisableDelete()
        Else
            btn_Delete.Enabled = value
        End If
    End Sub
    '--------------------------------------------------------------------------------------------
    ' Update Panels
    '------------------
    Public Sub Update_Form()
        ' Refreshes every option panel, followed by the simulator-specific and DAT file settings,
        ' from the stored option values.
        UpdateGeneral()
        UpdateClouds()
        UpdateWind()
        UpdateVisibility()
        UpdateFSX()
        UpdateFS9()
        UpdateDatFileOptions()
    End Sub

    Private Sub UpdateGeneral()
        ' Each control is loaded from its matching ASAOptions key. Values are assigned as read,
        ' with no range check here.
        chk_automatic_downloads.Checked = ASAOptions("CheckGE")
        chk_Msgs.Checked = ASAOptions("MSGS")
        chk_Vatsim_Weather.Checked = ASAOptions("VATSIM_WX")
        chk_AutoRefreshAI.Checked = ASAOptions("AutoRefreshAI")
        oc_ForceHighPriority.Checked = ASAOptions("FORCE_HIGH_PRIORITY")
        os_AutomaticDownloadInterval.Value = ASAOptions("DOWNLOAD_TIMER")
        ' The label is built from the slider's Value after assignment, so it shows the value the
        ' control holds, with the unit text appended.
        ol_AutomaticDownloadInterval.Text = os_AutomaticDownloadInterval.Value.ToString & " Hours"
        os_DynamicRateofChange.Value = ASAOptions("DynamicRateOfChange")
        ol_DynamicRateofChange.Text = os_DynamicRateofChange.Value.ToString & " Mins"
        chk_disable_ground_updates.Checked = ASAOptions("ENABLE_GND_UPDATE")
        chk_local_Range_Suppression.Checked = ASAOptions("LOCALRANGESUPP")
        os_suppressionRange.Value = ASAOptions("SUPP_RANGE")
        ol_suppressionRange.Text = os_suppressionRange.Value.ToString & " Miles"
        chk_play_startup_sound.Checked = ASAOptions("Play_Sound")
        ' The startup-sound option also switches the engine's sound effects at once, not only the
        ' check box.
        If chk_play_startup_sound.Checked = True Then
            FSXE_Engine.SoundEffectsEnabled = True
        Else
            FSXE_Engine.SoundEffectsEnabled = False
        End If
        chk_force_destination_wx_zone.Checked = ASAOptions("Destination_Forcing")
        oc_ForceWindLock.Checked = ASAOptions("Force_Wind_Lock")
        chk_voice_atis.Checked = ASAOptions("Voice_ATIS")
        chk_selSim.Checked = ShowSimSelectionAtStartup
        ' A Station_Display_Method value other than Standard, Smooth or DWC leaves all three radio
        ' buttons as they were.
        Select Case ASAOptions("Station_Display_Method")
            Case "Standard"
                radio_depict_standard.Checked = True
            Case "Smooth"
                radio_depict_smooth.Checked = True
            Case "DWC"
                radio_depict_dwc.Checked = True
        End Select
        txt_suppression_ceiling.Text = ASAOptions("Suppression_Ceiling")
        oc_PostPlanGraphics.Checked = ASAOptions("PostPlanGraphics")
        oc_LocalWriteswithDWC.Checked = ASAOptions("LocalWriteswithDWC")
        chk_HideProfileAtStart.Checked = HideOptionsProfileAtStartup
    End Sub

    Private Sub UpdateClouds()
        ' Every slider in this group is followed by its label update, with "Km" appended to each
        ' value except the cloud-layer count, which has no unit.
        os_CAVOKCloudGeneration.Value = ASAOptions("CAVOK_Generation")
        ol_CAVOKCloudGeneration.Text = os_CAVOKCloudGeneration.Value.ToString & " Km"
        os_NoDataCloudGeneration.Value = ASAOptions("NoDataCloudGeneration")
        ol_NoDataCloudGeneration.Text = os_NoDataCloudGeneration.Value.ToString & " Km"
        os_CirrusCloudGeneration.Value = ASAOptions("CIRR_Generation")
        ol_CirrusCloudGeneration.Text = os_CirrusCloudGeneration.Value.ToString & " Km"
        os_stratuscloudoccurrence.Value = ASAOptions("Stratus_Generation")
        ol_stratuscloudoccurrence.Text = os_stratuscloudoccurrence.Value.ToString & " Km"
        os_MaximumCloudLayers.Value = ASAOptions("Max_Cloud_Layers")
        ol_MaximumCloudLayers.Text = os_MaximumCloudLayers.Value.ToString
        os_MinimumCloudTurbulence.Value = ASAOptions("Min_Cloud_Turbulence")
        ol_MinimumCloudTurbulence.Text = os_MinimumCloudTurbulence.Value.ToString & " Km"
        os_MaximumCloudTurbulence.Value = ASAOptions("Max_Cloud_Turbulence")
        ol_MaximumCloudTurbulence.Text = os_MaximumCloudTurbulence.Value.ToString & " Km"
        os_MinimumCloudIcing.Value = ASAOptions("Min_Cloud_Icing")
        ol_MinimumCloudIcing.Text = os_MinimumCloudIcing.Value.ToString & " Km"
        os_MaximumCloudIcing.Value = ASAOptions("Max_Cloud_Icing")
        ol_MaximumCloudIcing.Text = os_MaximumCloudIcing.Value.ToString & " Km"
        cb_PreventCloudRedraws.Checked = ASAOptions("Prevent_Cloud_Redraws")
        cb_Depict_Tstorms_with_CB.Checked = ASAOptions("Depict_Tstorms_with_CB")
        cb_StratoCumulus.Checked = ASAOptions("StratoCumulus")
        chk_OvercastEnhancement.Checked = ASAOptions("OVC_ENHANCEMENT")
    End Sub

    Private Sub UpdateWind()
        chk_disable_winds_aloft.Checked = ASAOptions("DisableWindsAloft")
        ' Each slider's label gets its unit: knots for surface wind, Km for the turbulence, shear,
        ' thermal and draft settings, and ft/min for the updraft and downdraft rates.
        os_MaximumSurfaceWind.Value = ASAOptions("GND_WIND")
        ol_MaximumSurfaceWind.Text = os_MaximumSurfaceWind.Value.ToString & " Kts"
        os_MinimumWindTurbulence.Value = ASAOptions("Min_Wind_Turbulence")
        ol_MinimumWindTurbulence.Text = os_MinimumWindTurbulence.Value.ToString & " Km"
        os_MaximumWindTurbulence.Value = ASAOptions("Max_Wind_Turbulence")
        ol_MaximumWindTurbulence.Text = os_MaximumWindTurbulence.Value.ToString & " Km"
        os_MinimumWindShear.Value = ASAOptions("Min_Wind_Shear")
        ol_MinimumWindShear.Text = os_MinimumWindShear.Value.ToString & " Km"
        os_MaximumWindShear.Value = ASAOptions("Max_Wind_Shear")
        ol_MaximumWindShear.Text = os_MaximumWindShear.Value.ToString & " Km"
        os_Thermal_Generation.Value = ASAOptions("Thermal_Generation")
        ol_thermal_generation.Text = os_Thermal_Generation.Value.ToString & " Km"
        os_Draft_Generation.Value = ASAOptions("Draft_Generation")
        ol_draft_generation.Text = os_Draft_Generation.Value.ToString & " Km"
        os_Maximum_Downdraft_Rate.Value = ASAOptions("Max_Downdraft_Rate")
        ol_Maximum_Downdraft_Rate.Text = os_Maximum_Downdraft_Rate.Value.ToString & " ft/min"
        os_Maximum_Updraft_Thermal_Rate.Value = ASAOptions("Max_Updraft_Thermal_Rate")
        ol_Maximum_Updraft_Thermal_Rate.Text = os_Maximum_Updraft_Thermal_Rate.Value.ToString & " ft/min"
        chk_enable_direct_wind_control.Checked = ASAOptions("Enable_Direct_Wind_Control")
        ' WakeStrength is the only slider here that has no label update alongside it.
        os_WakeStrength.Value = ASAOptions("WakeStrength")
    End Sub

End Class
