' Part of the options user control that moves option values between the on-screen controls and the
' ASAOptions store, and that loads, edits and saves a list of thermals. The Update routines copy
' stored values into sliders, labels and check boxes, and the Set routines copy control states
' back. Apply_Action runs the Set routines in a fixed order before ASAOptions.SaveOptions persists
' them. Thermals live in the ThermalData array: Load_Thermal_File fills it from a delimited text
' file and Pop_Thermal_DataGrid shows it in the grid. Apply_Thermal_Edits folds grid edits back
' into the array, and Save_Thermal_File writes them out. Changing the simulator version
' re-resolves paths and, if that simulator's data file exists, saves the config and flags the
' application to restart.
#Region "Imports"
Imports System
Imports System.Math
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Globalization
Imports System.Runtime.InteropServices

Imports Microsoft
Imports Microsoft.Win32

Imports AS2012.ASA_Updates
Imports AS2012.ASA_Data
Imports AS2012.ASA_Paths
Imports AS2012.ASA_Text
Imports AS2012.ASA_Utility
Imports AS2012.ASA_Constants
Imports AS2012.ASA_Options
Imports AS2012.ASA_Synthesis
Imports PeldaTo
Imports PeldaTo.DraroFen_Utilities
Imports PeldaTo.DraroFen_Logging
Imports ElbeVel.FSXE_Engine
Imports WorldData.Weather

Imports ZalnoBex
Imports User_FlightPlan.DraroFenTypes
Imports User_FlightPlan.FlightPlanOptions
Imports User_FlightPlan.FlightPlanManagement
Imports User_FlightPlan.FlightPlanConstants
Imports User_FlightPlan.FlightPlanMain
#End Region

Partial Class Options_Control
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Loads the stored visibility settings into the controls, with each label showing its slider
    ''' value followed by VIS_X_UNITS.
    ''' </summary>
    Private Sub UpdateVisibility()

        os_MinimumVisibility.Value = ASAOptions(VIS_M_VISIBILITY)
        ol_MinimumVisibility.Text = os_MinimumVisibility.Value.ToString + VIS_X_UNITS


        os_MaximumVisibility.Value = ASAOptions(VIS_X_VISIBILITY)
        ol_MaximumVisibility.Text = os_MaximumVisibility.Value.ToString + VIS_X_UNITS

        os_MaximumUpperVisibility.Value = ASAOptions(VIS_UP_VISIBILITY)
        ol_MaximumUpperVisibility.Text = os_MaximumUpperVisibility.Value.ToString + VIS_X_UNITS

        chk_enable_visibility_graduation.Checked = ASAOptions(CHK_VIS_GRADUATION)
        ' The reduce-in-cloud box is only usable while visibility graduation is on, so its Enabled
        ' state follows the graduation box as just loaded from the options.
        chk_ReduceVisInCloud.Enabled = chk_enable_visibility_graduation.Checked

        chk_disable_haze_layer.Checked = ASAOptions(ALLOW_NO_HAZE_LAYER)
        chk_fog_layer_generation.Checked = ASAOptions(ALLOW_SPECIAL_FOG_LAYER)
        txt_GraduationCeiling.Text = ASAOptions(HAZE_GRADUATION_CEILING)
        cb_UseStratusforFog.Checked = ASAOptions(USE_STRATUS_CLOUDS_FOR_LAYER)
        chk_ReduceVisInCloud.Checked = ASAOptions(REDUCE_VIS_IN_CLOUD)

    End Sub

    Private Sub UpdateFSX()

        ' The label shows the slider value with a percent suffix, e.g. a stored 75 displays as "75
        ' %".
        os_WakeStrength.Value = ASAOptions(WAKE_STRENGTH)
        ol_WakeStrength.Text = os_WakeStrength.Value.ToString + " %"

        oc_DepictHurricanes.Checked = ASAOptions(DEPICT_HURRICANE)

        oc_CreateVirtualStations.Checked = ASAOptions(CREATE_VIRTUAL_STATIONS)
        oc_EnhanceRouteCoverage.Checked = ASAOptions(ENHANCED_ROUTE_COVERAGE)
    End Sub

    Private Sub UpdateFS9()

    End Sub

    Private Sub UpdateDatFileOptions()

        ' MergeData is kept in a field so that SetDatFileOptions can write back whatever choice is
        ' current.
        MergeData = ASAOptions(DAT_FILE_MERGE)
        Select Case MergeData
            Case UpdateMergeAction.OVERWRITE_ALL
                opt_all.Checked = True
            Case UpdateMergeAction.OVERWRITE_ASK
                opt_ask.Checked = True
            Case UpdateMergeAction.OVERWRITE_NONE
                opt_none.Checked = True
            ' Any stored value that is not one of the three known actions falls back to the ask
            ' option.
            Case Else
                opt_ask.Checked = True
        End Select

    End Sub

    ''' <summary>
    ''' Copies the general tab's controls into ASAOptions, including the simulator version currently
    ''' in fsVersion.
    ''' </summary>
    Private Sub SetGeneralOptions()

        ASAOptions.SetOption(FS_VERSION_RUNNING, fsVersion)
        ASAOptions.SetOption(AUTOMATIC_DOWNLOADS, chk_automatic_downloads.Checked)
        ASAOptions.SetOption(SHOW_MESSAGES, chk_Msgs.Checked)
        ASAOptions.SetOption(USE_VATSIM_WX, chk_Vatsim_Weather.Checked)
        ASAOptions.SetOption(AUTO_REFRESH_AI, chk_AutoRefreshAI.Checked)
        ASAOptions.SetOption(LOCALWX_DOWNLOAD_INTERVAL, os_AutomaticDownloadInterval.Value)
        ASAOptions.SetOption(FORCE_HI_PRIORITY, oc_ForceHighPriority.Checked)

        ASAOptions.SetOption(REAL_WEATHER_MIN_STANDARD_RATE, os_DynamicRateofChange.Value)

        ASAOptions.SetOption(DISABLE_GROUND_UPDATES, chk_disable_ground_updates.Checked)

        ASAOptions.SetOption(LOCAL_RANGE_SUPPRESSION, chk_local_Range_Suppression.Checked)
        ASAOptions.SetOption(LOCAL_SUPPRESSION_RANGE, os_suppressionRange.Value)
        ASAOptions.SetOption(PLAY_STARTUP_SOUND, chk_play_startup_sound.Checked)
        ' SoundEffectsEnabled is kept in step with the startup-sound box at the moment options are
        ' applied.
        If chk_play_startup_sound.Checked Then
            SoundEffectsEnabled = True
        Else
            SoundEffectsEnabled = False
        End If
        ASAOptions.SetOption(FORCE_DESTINATION_WX_ZONE, chk_force_destination_wx_zone.Checked)

        ASAOptions.SetOption(FORCE_WIND_LOCK, oc_ForceWindLock.Checked)

        ASAOptions.SetOption(VOICE_ATIS, chk_voice_atis.Checked)

        ASAOptions.SetOption(SUPPRESSOR_CEILING, txt_suppression_ceiling.Text)

        ' Only one depiction radio button should be checked. If none is, the empty string is
        ' stored as the patching mode.
        Dim patchSelection As String = String.Empty

        If radio_depict_standard.Checked Then patchSelection = USE_STANDARD_DEPICTION
        If radio_depict_smooth.Checked Then patchSelection = USE_CUMULUS_FILLIN
        If radio_depict_dwc.Checked Then patchSelection = USE_DWC_INTERACTION

        ASAOptions.SetOption(WEATHER_PATCHING, patchSelection)

        ASAOptions.SetOption(USE_POSTPLAN_GRAPHICS, oc_PostPlanGraphics.Checked)
        ASAOptions.SetOption(ALLOW_SYNTHS_REAL_WX, oc_LocalWriteswithDWC.Checked)

    End Sub


    ''' <summary>
    ''' Copies the cloud generation, turbulence, icing and cloud-drawing settings from the controls
    ''' into ASAOptions.
    ''' </summary>
    Private Sub SetCloudOptions()

        ASAOptions.SetOption(CAVOK_GENERATION, os_CAVOKCloudGeneration.Value)
        ASAOptions.SetOption(NONE_GENERATION, os_NoDataCloudGeneration.Value)
        ASAOptions.SetOption(CIRRUS_GENERATION, os_CirrusCloudGeneration.Value)
        ASAOptions.SetOption(STRATUS_GENERATION, os_stratuscloudoccurrence.Value)
        ASAOptions.SetOption(CLOUD_LAYERS, os_MaximumCloudLayers.Value)

        ASAOptions.SetOption(CLOUD_TURBULENCE_MIN, os_MinimumCloudTurbulence.Value)
        ASAOptions.SetOption(CLOUD_TURBULENCE_MAX, os_MaximumCloudTurbulence.Value)

        ASAOptions.SetOption(CLOUD_ICING_MIN, os_MinimumCloudIcing.Value)
        ASAOptions.SetOption(CLOUD_ICING_MAX, os_MaximumCloudIcing.Value)


        ASAOptions.SetOption(PREVENT_CLOUD_REDRAWS, cb_PreventCloudRedraws.Checked)
        ASAOptions.SetOption(THUNDERSTORM_CB, cb_Depict_Tstorms_with_CB.Checked)
        ASAOptions.SetOption(STRATOCUMULUS_REPLACES_CUMULUS, cb_StratoCumulus.Checked)
        ASAOptions.SetOption(CHK_OVERCAST_ENHANCEMENT, chk_OvercastEnhancement.Checked)

    End Sub

    ''' <summary>
    ''' Copies the wind, shear and thermal/draft settings into ASAOptions; wake strength is stored
    ''' here as well as in SetFSXOptions.
    ''' </summary>
    Private Sub SetWindOptions()

        ASAOptions.SetOption(MAXIMUM_SURFACE_WIND, os_MaximumSurfaceWind.Value)


        ASAOptions.SetOption(DISABLE_WINDS_ALOFT, chk_disable_winds_aloft.Checked)

        ASAOptions.SetOption(WIND_TURBULENCE_MIN, os_MinimumWindTurbulence.Value)
        ASAOptions.SetOption(WIND_TURBULENCE_MAX, os_MaximumWindTurbulence.Value)

        ASAOptions.SetOption(WIND_SHEAR_MIN, os_MinimumWindShear.Value)
        ASAOptions.SetOption(WIND_SHEAR_MAX, os_MaximumWindShear.Value)

        ASAOptions.SetOption(THERMAL_GENERATION, os_Thermal_Generation.Value)
        ASAOptions.SetOption(DRAFT_GENERATION, os_Draft_Generation.Value)
        ASAOptions.SetOption(MAX_DOWNDRAFT_RATE, os_Maximum_Downdraft_Rate.Value)
        ASAOptions.SetOption(MAX_UPDRAFT_RATE, os_Maximum_Updraft_Thermal_Rate.Value)


        ASAOptions.SetOption(ENABLE_DIRECT_WIND_CONTROL, chk_enable_direct_wind_control.Checked)
        ASAOptions.SetOption(WAKE_STRENGTH, os_WakeStrength.Value)

    End Sub

    ''' <summary>
    ''' Copies the visibility controls into ASAOptions; the graduation ceiling is stored as the text
    ''' box's text, after Apply_Action has run its validation.
    ''' </summary>
    Private Sub SetVisibiltyOptions()

        ASAOptions.SetOption(VIS_M_VISIBILITY, os_MinimumVisibility.Value)
        ASAOptions.SetOption(VIS_X_VISIBILITY, os_MaximumVisibility.Value)
        ASAOptions.SetOption(VIS_UP_VISIBILITY, os_MaximumUpperVisibility.Value)
        ASAOptions.SetOption(CHK_VIS_GRADUATION, chk_enable_visibility_graduation.Checked)
        ASAOptions.SetOption(ALLOW_NO_HAZE_LAYER, chk_disable_haze_layer.Checked)
        ASAOptions.SetOption(ALLOW_SPECIAL_FOG_LAYER, chk_fog_layer_generation.Checked)
        ASAOptions.SetOption(HAZE_GRADUATION_CEILING, txt_GraduationCeiling.Text)
        ASAOptions.SetOption(USE_STRATUS_CLOUDS_FOR_LAYER, cb_UseStratusforFog.Checked)

        ASAOptions.SetOption(REDUCE_VIS_IN_CLOUD, chk_ReduceVisInCloud.Checked)

    End Sub

    ''' <summary>
    ''' Called by Apply_Action only when fsVersion matches FSX; it runs after SetWindOptions and
    ''' writes the same wake strength value again.
    ''' </summary>
    Private Sub SetFSXOptions()

        ASAOptions.SetOption(WAKE_STRENGTH, os_WakeStrength.Value)
        ASAOptions.SetOption(DEPICT_HURRICANE, oc_DepictHurricanes.Checked)

        ASAOptions.SetOption(CREATE_VIRTUAL_STATIONS, oc_CreateVirtualStations.Checked)
        ASAOptions.SetOption(ENHANCED_ROUTE_COVERAGE, oc_EnhanceRouteCoverage.Checked)
        ASAOptions.SetOption(FORCE_HI_PRIORITY, oc_ForceHighPriority.Checked)

    End Sub

    Private Sub SetFS9Options()


    End Sub

    ''' <summary>
    ''' Stores the merge action as its integer value, the form UpdateDatFileOptions reads back
    ''' through the Select Case.
    ''' </summary>
    Private Sub SetDatFileOptions()

        ASAOptions.SetOption(DAT_FILE_MERGE, CInt(MergeData))

    End Sub

    ''' <summary>
    ''' Validates the two free-text ceilings first, because SetGeneralOptions and
    ''' SetVisibiltyOptions copy those text boxes as they stand. Then every option group is written
    ''' and the whole set is saved once at the end.
    ''' </summary>
    Private Sub Apply_Action()

        Validate_suppression_ceiling()
        Validate_graduation_ceiling()

        SetGeneralOptions()
        SetCloudOptions()
        SetWindOptions()
        SetVisibiltyOptions()

        ' Only the version-specific group for the running simulator is written; a version that is
        ' neither FSX nor FS9 skips both.
        Select Case fsVersion
            Case FSX
                SetFSXOptions()
            Case FS9
                SetFS9Options()
        End Select
        SetDatFileOptions()

        ASAOptions.SaveOptions()

        ' Save and cancel are disabled once the values are persisted; Reset_Save turns them back
        ' on.
        btn_save.Enabled = False
        btn_cancel.Enabled = False

    End Sub

    Private Sub Reset_Save()

        btn_save.Enabled = True
        btn_cancel.Enabled = True
    End Sub

    ''' <summary>
    ''' Applies and saves the options, logs the save, then calls RefreshWx(False) so the new
    ''' settings take effect.
    ''' </summary>
    Private Sub SaveOptions()

        Apply_Action()
        LogMessage(ASAAppData, "Options saved to ASA Config File.", MESSAGE_CAPTION, True, True)
        RefreshWx(False)

    End Sub

    ''' <summary>
    ''' The active options file, the FSX and FS9 default configs and the scripted file cannot be
    ''' deleted. Any other selected file enables the delete button.
    ''' </summary>
    Private Sub DisableDelete()

        Select Case selectedFile
            Case currOptionsFile, FSX_OPTIONS_CONFIG, FS9_OPTIONS_CONFIG, SCRIPTED_FILENAME
                btn_Delete.Enabled = False
            Case Else
                btn_Delete.Enabled = True
        End Select

    End Sub

    ''' <summary>
    ''' Reads the thermals file from the application data folder into ThermalData and refreshes the
    ''' grid. If the file is missing, the grid is rebuilt from whatever ThermalData already holds.
    ''' </summary>
    Public Sub Load_Thermal_File()

        Dim fName As String = ASAAppData + ASA_THERMALS_FILENAME

        If Dir(fName, FileAttribute.Normal) = String.Empty Then
            LogMessage(ASAAppData, "No Thermals file found, no data will be loaded.", MESSAGE_CAPTION, True, True)
            Pop_Thermal_DataGrid()
            Exit Sub
        End If

        ' Clearing the array first means the file's contents replace any thermals loaded earlier
        ' instead of being appended to them.
        ThermalData = Nothing

        Dim f As Integer = FreeFile()
        FileOpen(f, fName, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

        Dim nCount As Integer = 0
        Do Until EOF(f)

            Dim Line_In As String = LineInput(f)

            ' Blank or very short lines (three characters or fewer), remark lines and lines
            ' without the delimiter are skipped.
            If Line_In Is Nothing OrElse Line_In.Length <= 3 OrElse _
            Line_In.StartsWith(REMARK_CHAR) Then Continue Do
            If Not Line_In.Contains(PARAM_DELIM) Then Continue Do

            Dim parts() As String = Split(Line_In, PARAM_DELIM)

            ' A record needs exactly seven fields in the order Lat, Lon, BaseAlt, UpperAlt, Decay,
            ' FPM, Range. UBound of 6 means seven parts, and any other count drops the line.
            If parts Is Nothing OrElse UBound(parts) <> 6 Then Continue Do

            Dim aThermal As New ThermalType

            ' Val reads the leading number with a period as the decimal separator, whatever the
            ' culture. A field with no leading number becomes 0.
            aThermal.Lat = Val(parts(0))
            aThermal.Lon = Val(parts(1))
            aThermal.BaseAlt = Val(parts(2))
            aThermal.UpperAlt = Val(parts(3))
            aThermal.Decay = Val(parts(4))
            aThermal.FPM = Val(parts(5))
            aThermal.Range = Val(parts(6))

            ' The array grows by one slot per accepted line, so each thermal's Index is its
            ' position. The first accepted line gets Index 0 and the third gets Index 2.
            If ThermalData Is Nothing Then
                ReDim ThermalData(0)
            Else
                ReDim Preserve ThermalData(UBound(ThermalData) + 1)
            End If

            aThermal.Index = UBound(ThermalData)
            ThermalData(UBound(ThermalData)) = aThermal

            nCount += 1
        Loop

        FileClose(f)

        LogMessage(ASAAppData, "Thermal File with " + nCount.ToString + " thermals loaded.", MESSAGE_CAPTION, True, True)


        Pop_Thermal_DataGrid()

    End Sub

    ''' <summary>
    ''' Writes the grid's current rows to the thermals file and shows a confirmation dialog. The
    ''' file is opened for output, so it is replaced each time.
    ''' </summary>
    Public Sub Save_Thermal_File()

        ' Edits and rows added in the grid only reach ThermalData through this call, so it must
        ' run before writing.
        Apply_Thermal_Edits()

        Dim fName As String = ASAAppData + ASA_THERMALS_FILENAME

        Dim f As Integer = FreeFile()
        FileOpen(f, fName, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)

        ' With an empty grid, ThermalData is Nothing and the file is left empty.
        If ThermalData IsNot Nothing Then
            For Each val As ThermalType In ThermalData
                ' Fields are written in the same order and with the same delimiter that
                ' Load_Thermal_File expects. Lat, Lon, Decay and Range use invariant culture, so
                ' Val can read their decimal points back.
                Dim line As String = _
                  val.Lat.ToString(CultureInfo.InvariantCulture) + PARAM_DELIM + _
                  val.Lon.ToString(CultureInfo.InvariantCulture) + PARAM_DELIM + _
                  val.BaseAlt.ToString + PARAM_DELIM + _
                  val.UpperAlt.ToString + PARAM_DELIM + _
                  val.Decay.ToString(CultureInfo.InvariantCulture) + PARAM_DELIM + _
                  val.FPM.ToString + PARAM_DELIM + _
                  val.Range.ToString(CultureInfo.InvariantCulture)

                PrintLine(f, line)
            Next
        End If

        FileClose(f)

        LogMessage(ASAAppData, "Thermal file written.", MESSAGE_CAPTION, True, True)

        Dim umsg As New DraroFen_Util_Msg(autoScaleSize)
        umsg.Message = "The Thermals data have been saved."
        umsg.Title = "Thermals Saved"
        umsg.ButtonStyle = 0
        umsg.MessageIcon = 0
        umsg.ShowDialog()
        umsg.Close()
        umsg.Dispose()

    End Sub

    ''' <summary>
    ''' Rebuilds the grid's columns and rows from ThermalData. The column order must match the cell
    ''' indexes used by Apply_Thermal_Edits and the field order of the file.
    ''' </summary>
    Public Sub Pop_Thermal_DataGrid()

        DataGridViewThermals.Columns.Clear()
        DataGridViewThermals.Rows.Clear()

        DataGridViewThermals.Columns.Add("Lat", "Lat")
        DataGridViewThermals.Columns.Add("Lon", "Lon")
        DataGridViewThermals.Columns.Add("BaseAlt", "Base-ft")
        DataGridViewThermals.Columns.Add("UpperAlt", "Upper-ft")
        DataGridViewThermals.Columns.Add("Decay", "Decay")
        DataGridViewThermals.Columns.Add("FPM", "FPM")
        DataGridViewThermals.Columns.Add("Range", "Range")
        ' Widths scale with autoScaleSize. At 1.25, 110 becomes 137.5, which the integer Width
        ' property stores as 138.
        DataGridViewThermals.Columns(0).Width = 110.0F * autoScaleSize
        DataGridViewThermals.Columns(1).Width = 110.0F * autoScaleSize
        DataGridViewThermals.Columns(2).Width = 110.0F * autoScaleSize
        DataGridViewThermals.Columns(3).Width = 110.0F * autoScaleSize
        DataGridViewThermals.Columns(4).Width = 110.0F * autoScaleSize
        DataGridViewThermals.Columns(5).Width = 110.0F * autoScaleSize
        DataGridViewThermals.Columns(6).Width = 105.0F * autoScaleSize


        If ThermalData IsNot Nothing Then
            For Each val As ThermalType In ThermalData
                DataGridViewThermals.Rows.Add(val.Lat, val.Lon, _
                  val.BaseAlt, val.UpperAlt, val.Decay, val.FPM, val.Range)
            Next
        End If

        DataGridViewThermals.Update()

    End Sub

    ''' <summary>
    ''' Rebuilds ThermalData from the grid rows, reading cells 0 to 6 in the grid's column order.
    ''' Indexes are reassigned from 0 in row order, so deleted rows leave no gaps.
    ''' </summary>
    Public Sub Apply_Thermal_Edits()

        ThermalData = Nothing

        ' With no rows, ThermalData stays Nothing, which Save_Thermal_File and
        ' Pop_Thermal_DataGrid both treat as an empty list.
        If DataGridViewThermals.Rows.Count < 1 Then Exit Sub

        For Each row As DataGridViewRow In DataGridViewThermals.Rows

            Dim aThermal As New ThermalType

            aThermal.Lat = row.Cells(0).Value
            aThermal.Lon = row.Cells(1).Value
            aThermal.BaseAlt = row.Cells(2).Value
            aThermal.UpperAlt = row.Cells(3).Value
            aThermal.Decay = row.Cells(4).Value
            aThermal.FPM = row.Cells(5).Value
            aThermal.Range = row.Cells(6).Value

            If ThermalData Is Nothing Then
                ReDim ThermalData(0)
            Else
                ReDim Preserve ThermalData(UBound(ThermalData) + 1)
            End If

            aThermal.Index = UBound(ThermalData)
            ThermalData(UBound(ThermalData)) = aThermal

        Next

    End Sub

    ''' <summary>
    ''' Adds a default thermal at the simulator's current position to the grid only; it reaches
    ''' ThermalData when Apply_Thermal_Edits runs.
    ''' </summary>
    Public Sub Create_Thermal()


        Dim aThermal As New ThermalType

        aThermal.Lat = FS_Latitude
        aThermal.Lon = FS_Longitude
        ' The base sits 200 ft above the current elevation and the top 10000 ft higher. At an
        ' elevation of 500 ft that gives a base of 700 and a top of 10700.
        aThermal.BaseAlt = FS_Elevation + 200.0
        aThermal.UpperAlt = aThermal.BaseAlt + 10000
        aThermal.Decay = 1.0
        aThermal.FPM = 200
        aThermal.Range = 1.0

        DataGridViewThermals.Rows.Add(aThermal.Lat, aThermal.Lon, _
                  aThermal.BaseAlt, aThermal.UpperAlt, aThermal.Decay, aThermal.FPM, aThermal.Range)

        DataGridViewThermals.Update()

    End Sub
    ''' <summary>
    ''' Removes every selected row from the grid; ThermalData is not touched until the next
    ''' Apply_Thermal_Edits.
    ''' </summary>
    Public Sub Delete_Thermals()

        If DataGridViewThermals.Rows.Count < 1 Then Exit Sub

        If DataGridViewThermals.SelectedRows IsNot Nothing Then
            For Each row As DataGridViewRow In DataGridViewThermals.SelectedRows
                DataGridViewThermals.Rows.Remove(row)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Empties the grid only; saving afterwards writes an empty thermals file.
    ''' </summary>
    Public Sub Clear_Thermals()
        DataGridViewThermals.Rows.Clear()
    End Sub
    ''' <summary>
    ''' After loading, a version change re-resolves the simulator paths and checks for that
    ''' simulator's data file. On success it switches the options file, saves the config and sets
    ''' the restart and shutdown flags; otherwise it restores the previous version, options file and
    ''' paths. During loading it only enables or disables dependent controls.
    ''' </summary>
    Private Sub cbo_FSVersion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_FSVersion.SelectedIndexChanged

        If bLoading = False Then
            Dim mUtilMsg As New DraroFen_Util_Msg(autoScaleSize)
            Dim bOK As Boolean = False
            ' The current version and options file are captured before fsVersion changes, so the
            ' denied branch can restore both.
            Dim currentFS As String = fsVersion
            Dim currentOptions As String = cbo_options_files.Items(cbo_options_files.SelectedIndex)

            fsVersion = cbo_FSVersion.Items(cbo_FSVersion.SelectedIndex)

            Me.Cursor = Cursors.WaitCursor
            Try

                PopFSPaths()

            Catch ex As Exception
                Me.Cursor = Cursors.Default
                LogMessage(ASAAppData, "Simulator paths could not be set for " + fsVersion + ": " + ex.Message, MESSAGE_CAPTION, True, True)
                ' On a path error the combo flips to the other of its first two entries. Setting
                ' SelectedIndex raises this handler again for that entry.
                If cbo_FSVersion.SelectedIndex = 0 Then
                    cbo_FSVersion.SelectedIndex = 1
                Else
                    cbo_FSVersion.SelectedIndex = 0
                End If
                Exit Sub
            End Try
            Select Case fsVersion
                Case FSX
                    If System.IO.File.Exists(FSXPath + FSX_DAT_FILENAME) Then
                        ' bFSNonLocal is set by comparing the first two characters of the
                        ' simulator path with currentDrive.
                        bFSNonLocal = IIf(Mid(FSXPath, 1, 2) = currentDrive, True, False)
                        bOK = True
                    End If
                Case FS9
                    If System.IO.File.Exists(FS9Path + FS9_DAT_FILENAME) Then
                        bFSNonLocal = IIf(Mid(FS9Path, 1, 2) = currentDrive, True, False)
                        bOK = True
                    End If
            End Select

            If bOK Then

                mMainUI.lbl_synth_prog.Visible = False
                mMainUI.lbl_depict_prog.Visible = False
                mMainUI.lbl_download_prog.Visible = False
                mMainUI.lbl_debug.Text = "Running with: " + fsVersion + " add-ons"
                mMainUI.lbl_debug.ForeColor = Color.LightSkyBlue
                mMainUI.lbl_debug.Visible = True


                Select Case fsVersion
                    Case FSX
                        currOptionsFile = FSX_OPTIONS_CONFIG
                    Case FS9
                        currOptionsFile = FS9_OPTIONS_CONFIG
                End Select

                ' The config is saved with the new options file before the restart flags are set,
                ' so the next start uses the selected simulator's options.
                ASAOptions.SaveConfigFile()

                ASARestart = True
                ForceShutDown = True
                ASA_ShuttingDown = True
            Else
                fsVersion = currentFS

                currOptionsFile = currentOptions

                PopFSPaths()
                Me.Cursor = Cursors.Default
                mMainUI.lbl_debug.Text = String.Empty
                mMainUI.lbl_debug.Refresh()

                LogMessage(ASAAppData, "Option change request denied. No FS files found in path", MESSAGE_CAPTION, True, True)
            End If
        Else
            ' While loading, the first combo entry enables GroupBox1. Visibility graduation and
            ' direct wind control then follow the DWC depiction radio button: they are enabled and
            ' checked when it is on, and cleared when it is off.
            If cbo_FSVersion.SelectedIndex = 0 Then
                GroupBox1.Enabled = True
                If radio_depict_dwc.Checked Then
                    chk_enable_visibility_graduation.Enabled = True
                    chk_enable_direct_wind_control.Checked = True
                Else
                    chk_enable_visibility_graduation.Checked = False
                    chk_enable_visibility_graduation.Enabled = False
                    chk_enable_direct_wind_control.Checked = False
                End If

            Else
                GroupBox1.Enabled = False
                chk_enable_direct_wind_control.Visible = True
            End If
        End If

    End Sub

    Private Sub chk_AutoFS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Selecting the general options button shows the first tab's panels and enables the buttons.
    ''' </summary>
    Private Sub btn_general_options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_general_options.Click

        tabCurrIndex = 0
        ShowPanels()
        EnableButtons(True)

    End Sub

End Class
