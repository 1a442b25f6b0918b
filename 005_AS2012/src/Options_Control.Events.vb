' Handles user actions on the options panel, which has three working areas. Tab buttons set
' tabCurrIndex and call ShowPanels. Most sliders and checkboxes write their value, with a unit,
' into a paired label and then call Reset_Save. The options-file buttons load, save, cancel,
' create and delete named files ending in .asa2k14_cfg in an Options folder under the app data
' path. The station-edit grid handlers all branch on the shared selectedEditFile name, and the
' thermal editor keeps its own save and cancel buttons.
Option Strict Off
Imports System.IO
Imports System.Threading
Imports HiFi_AS_Interface
Imports PeldaTo

Partial Public Class Options_Control
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each tab button follows the same three steps: set tabCurrIndex, let ShowPanels pick the
    ''' visible panel from it, then set the shared save and cancel buttons. Index 1 is the cloud
    ''' options page.
    ''' </summary>
    Private Sub btn_cloud_options_Click(sender As Object, e As System.EventArgs) Handles btn_cloud_options.Click

        tabCurrIndex = 1
        ShowPanels()
        ' The cloud, wind and visibility pages pass True to EnableButtons. The station-edit and
        ' thermal pages pass False because they have their own save and cancel buttons.
        EnableButtons(True)
    End Sub

    Private Sub btn_wind_options_Click(sender As Object, e As System.EventArgs) Handles btn_wind_options.Click

        tabCurrIndex = 2
        ShowPanels()
        EnableButtons(True)

    End Sub

    Private Sub btn_visibility_options_Click(sender As Object, e As System.EventArgs) Handles btn_visibility_options.Click

        tabCurrIndex = 3
        ShowPanels()
        EnableButtons(True)

    End Sub

    ''' <summary>
    ''' Opens tab index 5. Index 4 is not used by any button in this file.
    ''' </summary>
    Private Sub btn_station_edits_Click(sender As Object, e As System.EventArgs) Handles btn_station_edits.Click

        tabCurrIndex = 5
        ShowPanels()
        EnableButtons(False)

        ' The station combo is filled only while no edit file has been chosen. Coming back to this
        ' tab after a choice keeps the current selection instead of refilling the list.
        If selectedEditFile = vbNullString Then
            PopStationCombo()
        End If
    End Sub

    Private Sub btn_thermals_Click(sender As Object, e As System.EventArgs) Handles btn_thermals.Click

        tabCurrIndex = 6
        ShowPanels()
        EnableButtons(False)

    End Sub

    Private Sub btn_load_options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_load_options.Click

        ' Builds the full file path from selectedFile, which
        ' cbo_options_files_SelectedIndexChanged sets, plus the .asa2k14_cfg extension.
        Dim apPath As String = ASA_FilesDB.Get_ASA_AppData_Folder & "Options\"

        ' Dir returns an empty string when no file matches. In that case the click is ignored and
        ' no message is shown.
        If Dir(apPath & selectedFile & ".asa2k14_cfg", FileAttribute.Normal) = String.Empty Then
            Exit Sub
        End If

        ' currOptionsFile must be set before LoadOptions is called so the load reads the chosen
        ' file. Update_Form then copies the loaded values onto the controls.
        currOptionsFile = selectedFile
        ASAOptions.LoadOptions()
        Update_Form()

        LogMessage(ASAAppData, currOptionsFile & " options load.", "Information", True, True)
        ' After the load is logged, SaveOptions is called while the newly loaded file is current.
        SaveOptions()

        ' The dialog is a modal form. A form shown with ShowDialog is not disposed when it closes,
        ' so each message box in this file is closed and disposed explicitly after it returns.
        Dim msg As New HiFi_Util_Msg(autoScaleSize)
        msg.StartPosition = FormStartPosition.CenterScreen
        msg.Message = currOptionsFile & " options successfully loaded"
        msg.Title = "Options Load"
        msg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OK
        msg.MessageIcon = HiFi_Util_Msg.eMessageIcon.None
        msg.TextboxRequired = False
        msg.ShowDialog()

        msg.Close()
        msg.Dispose()

        ' DisableDelete runs after a load and after every change of selection in the file combo.
        DisableDelete()

    End Sub

    ''' <summary>
    ''' Saves whatever the form currently holds, through the form's SaveOptions.
    ''' </summary>
    Private Sub btn_save_Click(sender As Object, e As System.EventArgs) Handles btn_save.Click

        SaveOptions()


    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As System.EventArgs) Handles btn_cancel.Click

        ' Cancel discards unsaved edits by reloading the current options file and pushing its
        ' values back onto the controls. With nothing left to save or revert, both buttons are
        ' disabled.
        ASAOptions.LoadOptions()
        Update_Form()
        btn_save.Enabled = False
        btn_cancel.Enabled = False

    End Sub

    Private Sub btn_create_new_Click(sender As Object, e As System.EventArgs) Handles btn_create_new.Click

        ' Asks the user for a name in a text box. A result other than OK disposes the dialog and
        ' stops before any file is touched. In that case NewName stays Nothing.
        Dim M As New HiFi_Util_Msg(autoScaleSize)
        Dim NewName As String = Nothing

        M.StartPosition = FormStartPosition.CenterScreen
        M.Message = "Specify a name for the new options file. Once entered, click OK"
        M.Title = "ASA Options Create New"
        M.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OKCancel
        M.MessageIcon = HiFi_Util_Msg.eMessageIcon.None
        M.TextboxRequired = True

        M.ShowDialog()

        If M.ButtonDialogResult = HiFi_Util_Msg.eResult.OK Then
            NewName = M.NewName
            M.Close()
            M.Dispose()
        Else
            M.Close()
            M.Dispose()
            Exit Sub
        End If

        Dim Exists As Boolean = False

        ' The duplicate check runs only if the Options folder exists. With no folder, Exists stays
        ' False and the new file is saved without a prompt.
        If Directory.Exists(ASAAppData & "\Options\") Then

            Dim diR As New DirectoryInfo(ASAAppData & "\Options\")
            Dim f As FileInfo
            Dim oName As String
            For Each f In diR.GetFiles()
                If f.Name.EndsWith(".asa2k14_cfg") Then
                    ' Removes the 12-character ".asa2k14_cfg" suffix to get the bare options name.
                    ' For example, "Default.asa2k14_cfg" is 19 characters, so the first 7 are
                    ' kept, giving "Default", which is then compared to the typed name.
                    oName = Mid(f.Name, 1, f.Name.Length - 12)
                    If oName = NewName Then
                        Exists = True
                        Exit For
                    End If
                End If
            Next
        End If

        If Exists Then
            Dim M2 As New HiFi_Util_Msg(autoScaleSize)
            M2.StartPosition = FormStartPosition.CenterScreen
            M2.Message = "An options file with the provided name already exists. Do you wish to overwrite it?"
            M2.Title = "Options Exists"
            M2.ButtonStyle = HiFi_Util_Msg.eButtonStyle.YesNo
            M2.MessageIcon = HiFi_Util_Msg.eMessageIcon.Information
            M2.TextboxRequired = False

            M2.ShowDialog()

            ' Only eResult.OK continues on to overwrite. Any other result closes the prompt and
            ' leaves the existing file alone.
            If M2.ButtonDialogResult = HiFi_Util_Msg.eResult.OK Then
                M2.Close()
                M2.Dispose()
            Else
                M2.Close()
                M2.Dispose()
                Exit Sub
            End If
        End If

        ' Making the new name current before calling ASAOptions.SaveOptions sends the present
        ' settings into the new file. Apply_Action then runs, and PopOptionsFiles rebuilds the
        ' file list so the new name appears.
        ASA_Data.currOptionsFile = NewName
        ASAOptions.SaveOptions()

        Apply_Action()
        PopOptionsFiles()

    End Sub

    ''' <summary>
    ''' Every settings handler below calls Reset_Save after a change, so any edit to a setting goes
    ''' through it.
    ''' </summary>
    Private Sub chk_play_startup_sound_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_play_startup_sound.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub chk_automatic_downloads_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_automatic_downloads.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub chk_disable_ground_updates_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_disable_ground_updates.CheckedChanged

        Reset_Save()
        ' Disabling ground updates also clears oc_ForceWindLock if it was checked, and a warning
        ' is shown only in that case. Clearing the box raises the wind-lock control's own change
        ' event as well.
        If chk_disable_ground_updates.Checked = True Then
            If oc_ForceWindLock.Checked = True Then
                oc_ForceWindLock.Checked = False
                Dim m As New ElbeVel.FSXE_Msg
                m.MessageIcon = ElbeVel.FSXE_Msg.eMessageIcon.Warning
                m.Title = "Warning"
                m.Message = "Surface wind manipulation disabled."
                m.ButtonStyle = ElbeVel.FSXE_Msg.eButtonStyle.OK
                m.ShowDialog()
                m.Close()
                m.Dispose()
                m = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' This handler is wired to Click rather than CheckedChanged. The suppression range slider is
    ''' usable only while the box is checked.
    ''' </summary>
    Private Sub chk_local_Range_Suppression_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_local_Range_Suppression.Click
        os_suppressionRange.Enabled = chk_local_Range_Suppression.Checked
        Reset_Save()
    End Sub

    Private Sub os_suppressionRange_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_suppressionRange.ValueChanged
        ' Shows the slider value with its unit. For example, a value of 50 displays as "50
        ' nautical miles".
        ol_suppressionRange.Text = os_suppressionRange.Value.ToString & " nautical miles"
        Reset_Save()
    End Sub

    Private Sub os_AutomaticDownloadInterval_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_AutomaticDownloadInterval.ValueChanged
        ol_AutomaticDownloadInterval.Text = os_AutomaticDownloadInterval.Value.ToString & " hours"
        Reset_Save()
    End Sub


    Private Sub os_DynamicRateofChange_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_DynamicRateofChange.ValueChanged
        ol_DynamicRateofChange.Text = os_DynamicRateofChange.Value.ToString & " %"
        Reset_Save()
    End Sub

    Private Sub chk_Vatsim_Weather_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Vatsim_Weather.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub chk_Msgs_CheckedChanged(sender As System.Object, e As System.EventArgs)
        Reset_Save()
    End Sub

    ''' <summary>
    ''' The cloud-layer count is shown as a bare number with no unit.
    ''' </summary>
    Private Sub os_MaximumCloudLayers_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_MaximumCloudLayers.ValueChanged
        ol_MaximumCloudLayers.Text = os_MaximumCloudLayers.Value.ToString
        Reset_Save()
    End Sub

    Private Sub os_MinimumCloudTurbulence_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_MinimumCloudTurbulence.ValueChanged
        ol_MinimumCloudTurbulence.Text = os_MinimumCloudTurbulence.Value.ToString & " %"
        Reset_Save()
    End Sub

    Private Sub os_MaximumCloudTurbulence_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_MaximumCloudTurbulence.ValueChanged
        ol_MaximumCloudTurbulence.Text = os_MaximumCloudTurbulence.Value.ToString & " %"
        Reset_Save()
    End Sub

    Private Sub os_MinimumCloudIcing_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_MinimumCloudIcing.ValueChanged
        ol_MinimumCloudIcing.Text = os_MinimumCloudIcing.Value.ToString & " %"
        Reset_Save()
    End Sub

    Private Sub os_MaximumCloudIcing_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_MaximumCloudIcing.ValueChanged
        ol_MaximumCloudIcing.Text = os_MaximumCloudIcing.Value.ToString & " %"
        Reset_Save()
    End Sub

    Private Sub os_CAVOKCloudGeneration_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_CAVOKCloudGeneration.ValueChanged
        ol_CAVOKCloudGeneration.Text = os_CAVOKCloudGeneration.Value.ToString & " %"
        Reset_Save()
    End Sub

    Private Sub os_NoDataCloudGeneration_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_NoDataCloudGeneration.ValueChanged
        ol_NoDataCloudGeneration.Text = os_NoDataCloudGeneration.Value.ToString & " %"
        Reset_Save()
    End Sub

    Private Sub os_CirrusCloudGeneration_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_CirrusCloudGeneration.ValueChanged
        ol_CirrusCloudGeneration.Text = os_CirrusCloudGeneration.Value.ToString & " %"
        Reset_Save()
    End Sub
    Private Sub os_stratuscloudoccurrence_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_stratuscloudoccurrence.ValueChanged
        ol_stratuscloudoccurrence.Text = os_stratuscloudoccurrence.Value.ToString & " %"
        Reset_Save()
    End Sub


    Private Sub os_MaximumSurfaceWind_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_MaximumSurfaceWind.ValueChanged
        ol_MaximumSurfaceWind.Text = os_MaximumSurfaceWind.Value.ToString & " kts"
        Reset_Save()
    End Sub

    Private Sub os_MinimumWindTurbulence_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_MinimumWindTurbulence.ValueChanged
        ol_MinimumWindTurbulence.Text = os_MinimumWindTurbulence.Value.ToString & " %"
        Reset_Save()
    End Sub

    Private Sub os_MaximumWindTurbulence_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_MaximumWindTurbulence.ValueChanged
        ol_MaximumWindTurbulence.Text = os_MaximumWindTurbulence.Value.ToString & " %"
        Reset_Save()
    End Sub

    Private Sub chk_disable_winds_aloft_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_disable_winds_aloft.CheckedChanged
        Reset_Save()
    End Sub
    Private Sub os_MinimumWindShear_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_MinimumWindShear.ValueChanged
        ol_MinimumWindShear.Text = os_MinimumWindShear.Value.ToString & " %"
        Reset_Save()
    End Sub

    Private Sub os_MaximumWindShear_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_MaximumWindShear.ValueChanged
        ol_MaximumWindShear.Text = os_MaximumWindShear.Value.ToString & " %"
        Reset_Save()
    End Sub

    Private Sub os_Thermal_Generation_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_Thermal_Generation.ValueChanged
        ol_thermal_generation.Text = os_Thermal_Generation.Value.ToString & " %"
        Reset_Save()
    End Sub

    Private Sub os_Draft_Generation_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_Draft_Generation.ValueChanged
        ol_draft_generation.Text = os_Draft_Generation.Value.ToString & " %"
        Reset_Save()
    End Sub

    Private Sub os_Maximum_Downdraft_Rate_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_Maximum_Downdraft_Rate.ValueChanged
        ' Downdraft and updraft rates are labelled in feet per minute, and the visibility sliders
        ' below are labelled in feet.
        ol_Maximum_Downdraft_Rate.Text = os_Maximum_Downdraft_Rate.Value.ToString & " fpm"
        Reset_Save()
    End Sub
    Private Sub os_Maximum_Updraft_Thermal_Rate_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_Maximum_Updraft_Thermal_Rate.ValueChanged
        ol_Maximum_Updraft_Thermal_Rate.Text = os_Maximum_Updraft_Thermal_Rate.Value.ToString & " fpm"
        Reset_Save()
    End Sub

    Private Sub os_MinimumVisibility_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_MinimumVisibility.ValueChanged
        ol_MinimumVisibility.Text = os_MinimumVisibility.Value.ToString & " feet"
        Reset_Save()
    End Sub

    Private Sub os_MaximumVisibility_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_MaximumVisibility.ValueChanged
        ol_MaximumVisibility.Text = os_MaximumVisibility.Value.ToString & " feet"
        Reset_Save()
    End Sub

    Private Sub os_MaximumUpperVisibility_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_MaximumUpperVisibility.ValueChanged
        ol_MaximumUpperVisibility.Text = os_MaximumUpperVisibility.Value.ToString & " feet"
        Reset_Save()
    End Sub

    Private Sub os_WakeStrength_ValueChanged(sender As System.Object, value As System.Decimal) Handles os_WakeStrength.ValueChanged
        ol_WakeStrength.Text = os_WakeStrength.Value.ToString & " %"
        Reset_Save()
    End Sub

    Private Sub oc_DepictHurricanes_CheckedChanged(sender As System.Object, e As System.EventArgs)
        Reset_Save()
    End Sub

    Private Sub oc_CreateVirtualStations_CheckedChanged(sender As System.Object, e As System.EventArgs)
        Reset_Save()
    End Sub

    Private Sub oc_EnhanceRouteCoverage_CheckedChanged(sender As System.Object, e As System.EventArgs)
        Reset_Save()
    End Sub

    Private Sub oc_EnableSkyScapeMode_CheckedChanged(sender As System.Object, e As System.EventArgs)
        Reset_Save()
    End Sub

    Private Sub oc_SkyScapeStratus_CheckedChanged(sender As System.Object, e As System.EventArgs)
        Reset_Save()
    End Sub
    Private Sub oc_ForceHighPriority_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles oc_ForceHighPriority.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub cbo_options_files_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbo_options_files.SelectedIndexChanged

        ' Saves the chosen options name for the load and delete buttons, then DisableDelete runs
        ' for the new selection.
        selectedFile = CStr(cbo_options_files.Items(cbo_options_files.SelectedIndex))
        DisableDelete()

    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click

        ' Builds the path from ASAAppData with no separator added, so the stored folder value is
        ' expected to end in one for this path to resolve.
        Dim apPath As String = ASAAppData & "Options\"

        ' If the selected options file is not on disk, nothing happens and no message is shown.
        If System.IO.File.Exists(apPath & selectedFile & ".asa2k14_cfg") Then
            Dim m As New PeldaTo.HiFi_Util_Msg(autoScaleSize)
            m.StartPosition = FormStartPosition.CenterScreen
            m.Message = "No longer require " & selectedFile & "? Selecting OK will delete this options file."
            m.Title = "Options Delete"
            m.ButtonStyle = HiFi_Util_Msg.eButtonStyle.YesNo
            m.MessageIcon = HiFi_Util_Msg.eMessageIcon.Warning
            m.TextboxRequired = False
            m.ShowDialog()
            ' Only eResult.OK deletes the file. PopOptionsFiles then rebuilds the combo so the
            ' deleted name disappears.
            If m.ButtonDialogResult = PeldaTo.HiFi_Util_Msg.eResult.OK Then
                Kill(apPath & selectedFile & ".asa2k14_cfg")
                PopOptionsFiles()
                m.Close()
                m.Dispose()
            Else
                m.Close()
                m.Dispose()

            End If
        End If
    End Sub


    Private Sub cbo_station_edits_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbo_station_edits.SelectedIndexChanged
        Try

            ' Maps the displayed list entry to the data file name that every station-edit handler
            ' branches on. An entry matching none of these cases leaves selectedEditFile
            ' unchanged, yet LoadEditFile still runs.
            Select Case cbo_station_edits.Items(cbo_station_edits.SelectedIndex)
                Case "Airports"
                    selectedEditFile = "airports.Weather.Txt"
                Case "Airports Downloads"
                    selectedEditFile = "downloadedstations.Weather.txt"
                Case "VOR Stations"
                    selectedEditFile = "vorstations.txt"
                Case "NDB Stations"
                    selectedEditFile = "ndbstations.Txt"
                Case "Wx Mapping"
                    selectedEditFile = "wx.mapping.txt"
            End Select

            ' Any exception from the lookup or the load is caught and ignored, so a failed load
            ' leaves the grid as it was, with no message.
            LoadEditFile()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub dg_station_edit_CellValidating(sender As System.Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dg_station_edit.CellValidating

        ' The placeholder new row is skipped, so an empty row being typed into is not rejected
        ' before it is filled.
        If dg_station_edit.Rows(e.RowIndex).IsNewRow Then Exit Sub

        ' Column 0 is never checked. Airport, downloaded-station and wx-mapping files require
        ' numbers in columns 1 to 3, and VOR and NDB files in columns 1 to 4.
        Select Case selectedEditFile
            Case "airports.Weather.Txt", "downloadedstations.Weather.txt", "wx.mapping.txt"
                Select Case e.ColumnIndex
                    Case 1, 2, 3
                        Dim sng As Single

                        ' A value such as "12.5" passes and clears the row's error text. A value
                        ' such as "abc" sets e.Cancel, which keeps the user in the cell and shows
                        ' the error on the row.
                        If Not Single.TryParse(e.FormattedValue.ToString(), sng) Then
                            e.Cancel = True
                            dg_station_edit.Rows(e.RowIndex).ErrorText = "The value cannot be converted to a floating point number"
                        Else
                            dg_station_edit.Rows(e.RowIndex).ErrorText = String.Empty
                        End If
                End Select
            Case "vorstations.txt", "ndbstations.Txt"
                Select Case e.ColumnIndex
                    Case 1, 2, 3, 4
                        Dim sng As Single

                        If Not Single.TryParse(e.FormattedValue.ToString(), sng) Then
                            e.Cancel = True
                            dg_station_edit.Rows(e.RowIndex).ErrorText = "The value cannot be converted to a floating point number"
                        Else
                            dg_station_edit.Rows(e.RowIndex).ErrorText = String.Empty
                        End If
                End Select
        End Select

    End Sub

    Private Sub dg_station_edit_CellValueChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg_station_edit.CellValueChanged


        ' A change in the Lock checkbox column repaints the grid so the new lock state is drawn at
        ' once.
        If dg_station_edit.Columns(e.ColumnIndex).Name = "Lock" Then
            Dim cb As DataGridViewCheckBoxCell = dg_station_edit.Rows(e.RowIndex).Cells("Lock")
            dg_station_edit.Invalidate()

        End If

        ' While MergingData is set, value changes come from a programmatic merge rather than the
        ' user, so rows are not flagged in the Updated column.
        If MergingData = False Then
            dg_station_edit.Rows(e.RowIndex).Cells("Updated").Value = True
        End If
    End Sub


    Private Sub dg_station_edit_CurrentCellDirtyStateChanged(sender As System.Object, e As System.EventArgs) Handles dg_station_edit.CurrentCellDirtyStateChanged

        If MergingData = False Then
            ' Committing as soon as a cell becomes dirty makes checkbox clicks raise
            ' CellValueChanged straight away, instead of only when the cell loses focus. It also
            ' turns on the station-edit save and cancel buttons.
            If dg_station_edit.IsCurrentCellDirty Then
                dg_station_edit.CommitEdit(DataGridViewDataErrorContexts.Commit)
                enableStationEditButtons(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancel reloads the selected file from disk, dropping any unsaved grid edits.
    ''' </summary>
    Private Sub btn_cancel_edit_Click(sender As System.Object, e As System.EventArgs) Handles btn_cancel_edit.Click
        LoadEditFile()
        enableStationEditButtons(False)

    End Sub

    Private Sub btn_save_edit_Click(sender As System.Object, e As System.EventArgs) Handles btn_save_edit.Click
        saveStationEditChanges()
        enableStationEditButtons(False)
    End Sub

    Private Sub btn_create_dat_file_Click(sender As System.Object, e As System.EventArgs)
        WriteNewDatFile()
    End Sub

    ''' <summary>
    ''' Each case ends with the cached array for the selected file set to Nothing before
    ''' LoadEditFile runs again. With no file selected, nothing is reloaded.
    ''' </summary>
    Private Sub btn_refresh_Click(sender As System.Object, e As System.EventArgs) Handles btn_refresh.Click

        Select Case selectedEditFile
            Case "airports.Weather.Txt"
                airportsStructArray = New airportsStruct(0) {}
                airportsStructArray = Nothing
                LoadEditFile()
            Case "downloadedstations.Weather.txt"
                downloadedStationsStructArray = New downloadedStationsStruct(0) {}
                downloadedStationsStructArray = Nothing
                LoadEditFile()
            Case "vorstations.txt"
                vorStationsStructArray = New VORNDBStationsStruct(0) {}
                vorStationsStructArray = Nothing
                LoadEditFile()
            Case "ndbstations.Txt"
                ndbStationsStructArray = New VORNDBStationsStruct(0) {}
                ndbStationsStructArray = Nothing
                LoadEditFile()
            Case "wx.mapping.txt"
                wxMappingStructArray = New wxMappingStruct(0) {}
                wxMappingStructArray = Nothing
                LoadEditFile()
        End Select


    End Sub

    Private Sub btn_updatefile_Click(sender As System.Object, e As System.EventArgs) Handles btn_updatefile.Click
        DownloadDataFileFromServer(True, selectedEditFile, True)
    End Sub

    Private Sub btn_deleteEditFile_Click(sender As System.Object, e As System.EventArgs) Handles btn_deleteEditFile.Click

        ' The file is removed only if it exists. The prompt that follows appears either way.
        Dim fPath As String = ASAAppData & "\Data files\" & selectedEditFile

        If System.IO.File.Exists(fPath) Then
            Kill(fPath)
        End If

        ' Files other than wx.mapping.txt are used for automated station downloads, so the user
        ' can fetch them again from the server. Declining, like any wx.mapping delete, calls
        ' CreateEditFile instead.
        If selectedEditFile <> "wx.mapping.txt" Then
            Dim m As New PeldaTo.HiFi_Util_Msg(autoScaleSize)
            m.StartPosition = FormStartPosition.CenterScreen
            m.Message = "The " & selectedEditFile & " file is used by ASA to perform the automated downloads of station data. Do you want to have this file re-downloaded from ASDN?"
            m.Title = "Delete " & selectedEditFile & "?"
            m.ButtonStyle = HiFi_Util_Msg.eButtonStyle.YesNo
            m.MessageIcon = HiFi_Util_Msg.eMessageIcon.Warning
            m.ShowDialog()
            If m.ButtonDialogResult = HiFi_Util_Msg.eResult.OK Then
                DownloadDataFileFromServer(True, selectedEditFile, False)
            Else
                CreateEditFile()
            End If
            m.Dispose()
        Else
            CreateEditFile()
        End If


    End Sub

    Private Sub opt_ask_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opt_ask.CheckedChanged
        ' bLoading guards these radio handlers, so setting the buttons while the form loads does
        ' not overwrite MergeData.
        If Not bLoading Then
            MergeData = UpdateMergeAction.OVERWRITE_ASK
        End If
    End Sub

    Private Sub opt_all_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opt_all.CheckedChanged
        If Not bLoading Then
            MergeData = UpdateMergeAction.OVERWRITE_ALL
        End If
    End Sub

    Private Sub opt_none_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opt_none.CheckedChanged
        If Not bLoading Then
            MergeData = UpdateMergeAction.OVERWRITE_NONE
        End If
    End Sub

    ''' <summary>
    ''' Cancel reloads the thermal file and disables both thermal buttons until the next edit.
    ''' </summary>
    Private Sub but_Cancel_Thermal_Edits_Click(sender As System.Object, e As System.EventArgs) Handles but_Cancel_Thermal_Edits.Click

        Load_Thermal_File()
        but_Cancel_Thermal_Edits.Enabled = False
        btn_Save_Thermal_Edits.Enabled = False

    End Sub

    Private Sub btn_Create_New_Thermal_Click(sender As System.Object, e As System.EventArgs) Handles btn_Create_New_Thermal.Click

        ' Creating, deleting or clearing thermals, or starting a cell edit, leaves unsaved
        ' changes, so each one enables the thermal save and cancel buttons.
        Create_Thermal()
        but_Cancel_Thermal_Edits.Enabled = True
        btn_Save_Thermal_Edits.Enabled = True


    End Sub

    Private Sub btn_Delete_Selected_Thermals_Click(sender As System.Object, e As System.EventArgs) Handles btn_Delete_Selected_Thermals.Click
        Delete_Thermals()
        but_Cancel_Thermal_Edits.Enabled = True
        btn_Save_Thermal_Edits.Enabled = True

    End Sub

    Private Sub btn_Clear_All_Thermals_Click(sender As System.Object, e As System.EventArgs) Handles btn_Clear_All_Thermals.Click
        Clear_Thermals()
        but_Cancel_Thermal_Edits.Enabled = True
        btn_Save_Thermal_Edits.Enabled = True

    End Sub

    Private Sub btn_Save_Thermal_Edits_Click(sender As System.Object, e As System.EventArgs) Handles btn_Save_Thermal_Edits.Click

        ' After saving, both thermal buttons are disabled until the thermal data changes again.
        Save_Thermal_File()
        but_Cancel_Thermal_Edits.Enabled = False
        btn_Save_Thermal_Edits.Enabled = False


    End Sub

    Private Sub DataGridViewThermals_CellBeginEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridViewThermals.CellBeginEdit

        but_Cancel_Thermal_Edits.Enabled = True
        btn_Save_Thermal_Edits.Enabled = True

    End Sub

    ''' <summary>
    ''' ShowSimSelectionAtStartup always matches the checkbox state, and the change also goes
    ''' through Reset_Save.
    ''' </summary>
    Private Sub chk_chooseFS_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_selSim.CheckedChanged

        If chk_selSim.Checked Then
            ShowSimSelectionAtStartup = True
        Else
            ShowSimSelectionAtStartup = False
        End If
        Reset_Save()

    End Sub

    Private Sub chk_disable_haze_layer_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_disable_haze_layer.CheckedChanged

        Reset_Save()
        ' The texture changes and prompts happen only while StartedInject is True. Otherwise the
        ' change is just recorded for saving.
        If StartedInject Then
            ' For FSX, checking the box installs the haze-disabling texture and asks for a
            ' restart, and unchecking restores the texture. Any other fsVersion skips both
            ' branches.
            If chk_disable_haze_layer.Checked = True And fsVersion = "FSX" Then

                InstallFSXDisableHazeLayerTexture()
                Dim m As New HiFi_Util_Msg(autoScaleSize)
                m.StartPosition = FormStartPosition.CenterScreen
                m.Message = "Restart FSX to load the haze layer selection."
                m.Title = "Restart FSX"
                m.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OK
                m.MessageIcon = HiFi_Util_Msg.eMessageIcon.None
                m.ShowDialog()
                m.Close()
                m.Dispose()
            ElseIf fsVersion = "FSX" Then
                RestoreFSXDisableHazeLayerTexture()
                Dim m As New HiFi_Util_Msg(autoScaleSize)
                m.StartPosition = FormStartPosition.CenterScreen
                m.Message = "Restart FSX to restore the haze layer texture. The original texture was saved to ASN.dll\ASN-Custom-textures\ASN Extreme Tex\1050asx.bgl"
                m.Title = "Restore Haze Layer Texture"
                m.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OK
                m.MessageIcon = HiFi_Util_Msg.eMessageIcon.None
                m.ShowDialog()
                m.Close()
                m.Dispose()

            End If
            ' For P3D no texture is touched. A hint is shown only when the haze option is checked
            ' and visibility graduation is unchecked.
            If fsVersion = "P3D" And chk_disable_haze_layer.Checked = True And chk_enable_visibility_graduation.Checked = False Then
                Dim m As New HiFi_Util_Msg(autoScaleSize)
                m.StartPosition = FormStartPosition.CenterScreen
                m.Message = "Disable the haze layer within P3D for best results."
                m.Title = "Disable Haze Layer"
                m.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OK
                m.MessageIcon = HiFi_Util_Msg.eMessageIcon.None
                m.ShowDialog()
                m.Close()
                m.Dispose()
            End If
        End If

    End Sub


End Class
