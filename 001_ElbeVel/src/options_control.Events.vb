' Handles the options control's user events. Two tab buttons switch panels, and other buttons run
' backup, restore, log viewing, file validation, weather-based install and bulk encryption. Radio
' buttons and checkboxes write the chosen texture sizes, output formats and install flags into
' shared fields, but every setting handler first checks bLoading, so values assigned while the
' control is being filled don't rewrite settings or counters. Each install checkbox also moves
' installConfigTrueCount up or down, and that count alone decides whether this control's install
' button and the main form's install button are enabled. Backup, restore, validation and install
' each end by refreshing the log combo so it lists the current log files.
Imports System.IO
Imports FSImaging

Partial Public Class options_control
	Inherits UserControl

#Region " Private Functions "

	' Helper function used to check/uncheck all boxes on the advanced save panel
	Private Sub selectCheckboxes(ByVal value As Boolean)
		' Only direct children of pnl_AdvancedSaveTab are visited, because a Controls collection
		' holds no nested controls, so a box inside a child container would be skipped. Setting
		' Checked raises CheckedChanged only when the value actually changes, so boxes already in
		' the target state leave installConfigTrueCount alone, while each changed box runs its own
		' handler, which updates its install flag and the count.
		Dim c As Control
		Dim b As CheckBox

		For Each c In Me.pnl_AdvancedSaveTab.Controls
			If TypeOf c Is CheckBox Then
				b = DirectCast(c, CheckBox)
				changeCheckVal(value, b)
			End If
		Next c
		Return
	End Sub

	' Helper function to change the value of a checkbox
	Private Sub changeCheckVal(ByVal value As Boolean, ByVal ctlChk As CheckBox)
		ctlChk.Checked = value
	End Sub

	' Helper function to track whether there is anything to install or not and enable/disable the button accordingly
	Private Sub InstallConfigCountAdjust(ByVal value As Boolean)
		' Each true adds one and each false removes one, so the count equals the number of ticked
		' install boxes as long as it started at that number and every change arrives through a
		' handler outside bLoading. Example: ticking Sun, Moon and Flare gives 3; unticking two
		' leaves 1 and the buttons stay enabled; unticking the last gives 0 and both are disabled.
		If value = True Then
			installConfigTrueCount += 1
		Else
			installConfigTrueCount -= 1
		End If
		btn_InstallWxInfluenced.Enabled = IIf(installConfigTrueCount > 0, True, False)
		' The main form's install button mirrors the local one, so both go on and off together
		' from the same count.
		mainForm.btn_install.Enabled = IIf(installConfigTrueCount > 0, True, False)
	End Sub
#End Region

#Region " Tab System Event Functions "


	Private Sub btn_optionsTab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_optionsTab.Click
		' Index 0 selects the options tab; both calls get the same index so the tab buttons and
		' the visible panel stay in step.
		EnableTabButtons(0)
		EnablePanels(0)
	End Sub

	Private Sub btn_AdvancedSaveTab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_AdvancedSaveTab.Click
		' Index 1 selects the advanced save tab.
		EnableTabButtons(1)
		EnablePanels(1)
	End Sub

#End Region

#Region " Main Functional Event Functions "

	Private Sub btn_create_backup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_create_backup.Click
		Dim msg As New FSXE_Msg
		Dim msgIcon As FSXE_Msg.eMessageIcon
		' createBackup reports success as the string "True"; any other string is treated as error
		' text and handed to LogError with its own title.
		Dim success As String = createBackup(False)
		If success = "True" Then
			' MsgBoxActive is raised only while the modal dialog is open and cleared once
			' ShowDialog returns.
			MsgBoxActive = True
			Dim msgText As String = "Your FSX files have been successfully backed up"
			msgIcon = FSXE_Msg.eMessageIcon.msgInformation
			Dim title As String = "Backup Complete"
			With msg
				.Title = title
				.Message = msgText
				.MessageIcon = msgIcon
				.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
				.ShowDialog()
			End With
			MsgBoxActive = False

		Else
			LogError(success, "Backup Failed")
		End If
		' Both lists are repopulated whether the backup succeeded or failed, so a new backup entry
		' or log file appears at once.
		popBackupsCombo()
		popLogsCombo()
	End Sub

	Private Sub btn_restore_backup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_restore_backup.Click
		Dim msg As New FSXE_Msg
		Dim msgIcon As FSXE_Msg.eMessageIcon
		' The backup name comes from the combo's selected item and goes straight to restoreBackup,
		' which uses the same "True"-or-error-text result as createBackup.
		Dim bkupToRestore As String = CType(cbo_backup.Items(cbo_backup.SelectedIndex), String)
		Dim success As String = restoreBackup(bkupToRestore)
		If success = "True" Then

			Dim msgText As String = bkupToRestore & " files have been successfully restored"
			msgIcon = FSXE_Msg.eMessageIcon.msgInformation
			Dim title As String = "Restore Complete"
			With msg
				.Title = title
				.Message = msgText
				.MessageIcon = msgIcon
				.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
				.ShowDialog()
			End With

		Else
			LogError(success, "Restore Backup Failed")
		End If
		' Only the log list is refreshed after a restore, unlike after a backup.
		popLogsCombo()
	End Sub

	Private Sub btn_DeslectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_DeslectAll.Click
		selectCheckboxes(False)
	End Sub

	Private Sub btn_SelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_SelectAll.Click
		selectCheckboxes(True)
	End Sub

	Private Sub btn_viewLog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_viewLog.Click
		' Trim drops any leading or trailing spaces in the combo entry before it is joined onto
		' FSXEAppData.
		Dim logToShow As String = CType(cbo_logs.Items(cbo_logs.SelectedIndex), String)
		' Process.Start with a file path opens the file in the program the shell associates with
		' its type and returns without waiting for it.
		Process.Start(FSImaging.FilePath.Local(FSXEAppData & "\" & logToShow.Trim))
	End Sub

	Private Sub btn_ValidateFiles_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ValidateFiles.Click
		Dim msg As New FSXE_Msg
		' The wait cursor covers only the CheckFiles call, which returns the number of missing
		' files; the default cursor is back before any dialog appears.
		Cursor.Current = Cursors.WaitCursor
		Dim totalMissing As Integer = CheckFiles()
		Cursor.Current = Cursors.Default
		Dim msgText As String
		Dim title As String
		Dim msgIcon As FSXE_Msg.eMessageIcon
		' Any count above zero selects the warning text and exclamation icon, e.g. 12 yields
		' "There are 12 files missing"; zero selects the no-errors message and information icon.
		If totalMissing > 0 Then
			msgText = "The file validation process is now complete.  There are " & totalMissing & " files missing from your installation of Graphics" & vbCrLf & vbCrLf & _
			"Please see the missingFileListLog.txt for full details of the missing files"
			title = "Process Complete - Files Missing From Graphics!"
			msgIcon = FSXE_Msg.eMessageIcon.msgExclamation
		Else
			msgText = "The file validation process is now complete.  There are no errors in your installation"
			title = "Process Complete - No Errors"
			msgIcon = FSXE_Msg.eMessageIcon.msgInformation
		End If
		' The log list is refreshed before the modal dialog opens, so it is already current when
		' the user closes the dialog.
		popLogsCombo()
		MsgBoxActive = True
		With msg
			.Title = title
			.Message = msgText
			.MessageIcon = msgIcon
			.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
			.ShowDialog()
		End With
		MsgBoxActive = False
	End Sub

	Private Sub btn_InstallWxInfluenced_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_InstallWxInfluenced.Click
		Dim b As Boolean
		Dim msg As New FSXE_Msg
		' lastFileUpdate holds whole minutes from ASXFileDate to now; data stamped 10:00 and
		' checked at 10:45 gives 45.
		lastFileUpdate = DateDiff(DateInterval.Minute, ASXFileDate, Now)
		'This next bit is in in case we are currently live. it recognizes that and just queries  over 60 minutes old
		If ASXFileDate = currFiledate And lastFileUpdate < 60 Then
			' Both conditions must hold to skip the prompt: with ASXFileDate equal to currFiledate
			' and 45 minutes elapsed the install runs at once, while 90 minutes elapsed or
			' differing dates lead to the Yes/No question showing the age.
			b = True
		Else
			Dim title As String = "Use Current Wx Data?"
			Dim msgText As String = "The weather data retrieved is " & lastFileUpdate & " minutes old." & vbCrLf & _
			"Do you still want to install textures using these values?"
			Dim msgIcon As FSXE_Msg.eMessageIcon = FSXE_Msg.eMessageIcon.msgQuestion

			With msg
				.Title = title
				.Message = msgText
				.MessageIcon = msgIcon
				.ButtonStyle = FSXE_Msg.eButtonStyle.YesNo
				.ShowDialog()

				' Only a result equal to eResult.OK sets b; any other result leaves the install
				' skipped.
				If .ButtonDialogResult = FSXE_Msg.eResult.OK Then
					b = True
				Else
					b = False
				End If
			End With
		End If
		If b Then
			' The install and log refresh run only when b is set, either by the fresh-data test or
			' by the user's answer.
			InstallASXWxInfluenced()
			popLogsCombo()
		End If
	End Sub

#End Region

#Region " Radio Button Group Functions "

	Private Sub option_4096_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_4096.CheckedChanged
		' Each size option writes its fixed value into the shared cloudSize, and nothing is
		' written while bLoading is set, so filling the control doesn't overwrite the stored
		' choice.
		If Not bLoading Then cloudSize = 4096
	End Sub

	Private Sub option_2048_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_2048.CheckedChanged
		If Not bLoading Then cloudSize = 2048
	End Sub

	Private Sub option_1024_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_1024.CheckedChanged
		If Not bLoading Then cloudSize = 1024
	End Sub

	Private Sub option_512_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_512.CheckedChanged
		If Not bLoading Then cloudSize = 512
	End Sub

	Private Sub option_2048cirrus_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_2048cirrus.CheckedChanged
		' Cirrus, watercolor and waves sizes follow the same pattern, each group writing only its
		' own shared field.
		If Not bLoading Then cirrusSize = 2048
	End Sub

	Private Sub option_1024cirrus_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_1024cirrus.CheckedChanged
		If Not bLoading Then cirrusSize = 1024
	End Sub

	Private Sub option_512cirrus_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_512cirrus.CheckedChanged
		If Not bLoading Then cirrusSize = 512
	End Sub

	Private Sub option_1024watercolor_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_1024watercolor.CheckedChanged
		If Not bLoading Then watercolorSize = 1024
	End Sub

	Private Sub option_512watercolor_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_512watercolor.CheckedChanged
		If Not bLoading Then watercolorSize = 512
	End Sub

	Private Sub option_256watercolor_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_256watercolor.CheckedChanged
		If Not bLoading Then watercolorSize = 256
	End Sub

	Private Sub option_1024waterwaves_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_1024waterwaves.CheckedChanged
		If Not bLoading Then wavesSize = 1024
	End Sub

	Private Sub option_512waterwaves_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_512waterwaves.CheckedChanged
		If Not bLoading Then wavesSize = 512
	End Sub

	Private Sub option_32bit_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_32bit.CheckedChanged
		' Output format options choose between eFSXEOutput.ABGR8888 and eFSXEOutput.DXT5
		' separately for clouds, waves and runway features.
		If Not bLoading Then cloudOutput = eFSXEOutput.ABGR8888
	End Sub

	Private Sub option_dxt5_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_dxt5.CheckedChanged
		If Not bLoading Then cloudOutput = eFSXEOutput.DXT5
	End Sub

	Private Sub option_32bitwaves_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_32bitwaves.CheckedChanged
		If Not bLoading Then wavesOutput = eFSXEOutput.ABGR8888
	End Sub

	Private Sub option_DXTwaves_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_DXTwaves.CheckedChanged
		If Not bLoading Then wavesOutput = eFSXEOutput.DXT5
	End Sub

	Private Sub option_32bitrunwayfeatures_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_32bitrunwayfeatures.CheckedChanged
		If Not bLoading Then runwayOutput = eFSXEOutput.ABGR8888
	End Sub

	Private Sub option_dxtrunwayfeatures_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles option_dxtrunwayfeatures.CheckedChanged
		If Not bLoading Then runwayOutput = eFSXEOutput.DXT5
	End Sub

#End Region

#Region " Advanced Tab Based Checkbox Functions "

	Private Sub chk_ignoreSave_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_ignoreSave.CheckedChanged
		' ignoreSave copies the box state but, unlike the install boxes, doesn't feed
		' installConfigTrueCount, so it never affects whether install is enabled.
		If Not bLoading Then ignoreSave = chk_ignoreSave.Checked
	End Sub

	Private Sub chk_Cirrus_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Cirrus.CheckedChanged
		If Not bLoading Then
			' Each install box sets its own flag to its checked state and then adjusts the shared
			' count; both steps sit under the same bLoading guard, so the flag and the count
			' always change together.
			InstallCirrus = IIf(chk_Cirrus.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Cirrus.Checked)
		End If
	End Sub

	Private Sub chk_Clouds3D_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Clouds3D.CheckedChanged
		If Not bLoading Then
			InstallClouds3D = IIf(chk_Clouds3D.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Clouds3D.Checked)
		End If
	End Sub

	Private Sub chk_SkyDawn_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_SkyDawn.CheckedChanged
		If Not bLoading Then
			InstallSkyDawn = IIf(chk_SkyDawn.Checked = True, True, False)
			InstallConfigCountAdjust(chk_SkyDawn.Checked)
		End If
	End Sub

	Private Sub chk_SkyDay_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_SkyDay.CheckedChanged
		If Not bLoading Then
			InstallSkyDay = IIf(chk_SkyDay.Checked = True, True, False)
			InstallConfigCountAdjust(chk_SkyDay.Checked)
		End If
	End Sub

	Private Sub chk_SkyDusk_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_SkyDusk.CheckedChanged
		If Not bLoading Then
			InstallSkyDusk = IIf(chk_SkyDusk.Checked = True, True, False)
			InstallConfigCountAdjust(chk_SkyDusk.Checked)
		End If
	End Sub

	Private Sub chk_SkyNight_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_SkyNight.CheckedChanged
		If Not bLoading Then
			InstallSkyNight = IIf(chk_SkyNight.Checked = True, True, False)
			InstallConfigCountAdjust(chk_SkyNight.Checked)
		End If
	End Sub

	Private Sub chk_Sun_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Sun.CheckedChanged
		If Not bLoading Then
			InstallSun = IIf(chk_Sun.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Sun.Checked)
		End If
	End Sub

	Private Sub chk_Moon_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Moon.CheckedChanged
		If Not bLoading Then
			InstallMoon = IIf(chk_Moon.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Moon.Checked)
		End If
	End Sub

	Private Sub chk_Water_Waves_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Water_Waves.CheckedChanged
		If Not bLoading Then
			InstallWaterWaves = IIf(chk_Water_Waves.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Water_Waves.Checked)
		End If
	End Sub

	Private Sub chk_Water_Color_Inland_blue_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Water_Color_Inland_blue.CheckedChanged
		If Not bLoading Then
			InstallWaterColorInlandBlue = IIf(chk_Water_Color_Inland_blue.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Water_Color_Inland_blue.Checked)
		End If
	End Sub

	Private Sub chk_Water_Color_Inland_brown_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Water_Color_Inland_brown.CheckedChanged
		If Not bLoading Then
			InstallWaterColorInlandBrown = IIf(chk_Water_Color_Inland_brown.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Water_Color_Inland_brown.Checked)
		End If
	End Sub

	Private Sub chk_Water_Color_Ocean_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Water_Color_Ocean.CheckedChanged
		If Not bLoading Then
			InstallWaterColorOcean = IIf(chk_Water_Color_Ocean.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Water_Color_Ocean.Checked)
		End If
	End Sub

	Private Sub chk_Water_Color_Tropical_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Water_Color_Tropical.CheckedChanged
		If Not bLoading Then
			InstallWaterColorTropical = IIf(chk_Water_Color_Tropical.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Water_Color_Tropical.Checked)
		End If
	End Sub

	Private Sub chk_Roads_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Roads.CheckedChanged
		If Not bLoading Then
			InstallRoads = IIf(chk_Roads.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Roads.Checked)
		End If
	End Sub

	Private Sub chk_Roads_Hw_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Roads_Hw.CheckedChanged
		If Not bLoading Then
			InstallRoadsHw = IIf(chk_Roads_Hw.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Roads_Hw.Checked)
		End If
	End Sub

	Private Sub chk_Rail_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Rail.CheckedChanged
		If Not bLoading Then
			InstallRail = IIf(chk_Rail.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Rail.Checked)
		End If
	End Sub

	Private Sub chk_halo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_halo.CheckedChanged
		If Not bLoading Then
			InstallHalo = IIf(chk_halo.Checked = True, True, False)
			InstallConfigCountAdjust(chk_halo.Checked)
		End If
	End Sub

	Private Sub chk_strobe_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_strobe.CheckedChanged
		If Not bLoading Then
			InstallStrobe = IIf(chk_strobe.Checked = True, True, False)
			InstallConfigCountAdjust(chk_strobe.Checked)
		End If
	End Sub

	Private Sub chk_spot_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_spot.CheckedChanged
		If Not bLoading Then
			InstallSpot = IIf(chk_spot.Checked = True, True, False)
			InstallConfigCountAdjust(chk_spot.Checked)
		End If
	End Sub

	Private Sub chk_cockpit_precip_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_cockpit_precip.CheckedChanged
		If Not bLoading Then
			InstallCockpitPrecip = IIf(chk_cockpit_precip.Checked = True, True, False)
			' Precipitation, thunderstorm and the airport boxes below use the same flag-then-count
			' pair as the sky and water boxes above.
			InstallConfigCountAdjust(chk_cockpit_precip.Checked)
		End If
	End Sub

	Private Sub chk_external_precip_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_external_precip.CheckedChanged
		If Not bLoading Then
			InstallExternalPrecip = IIf(chk_external_precip.Checked = True, True, False)
			InstallConfigCountAdjust(chk_external_precip.Checked)
		End If
	End Sub

	Private Sub chk_thunderstorms_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_thunderstorms.CheckedChanged
		If Not bLoading Then
			InstallThunderstorm = IIf(chk_thunderstorms.Checked = True, True, False)
			InstallConfigCountAdjust(chk_thunderstorms.Checked)
		End If
	End Sub

	Private Sub chk_Parking_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Parking.CheckedChanged
		If Not bLoading Then
			InstallParking = IIf(chk_Parking.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Parking.Checked)
		End If
	End Sub

	Private Sub chk_Asphalt_Features_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Asphalt_Features.CheckedChanged
		If Not bLoading Then
			InstallAsphaltRwyFeatures = IIf(chk_Asphalt_Features.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Asphalt_Features.Checked)
		End If
	End Sub

	Private Sub chk_Concrete_Features_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Concrete_Features.CheckedChanged
		If Not bLoading Then
			InstallConcreteRwyFeatures = IIf(chk_Concrete_Features.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Concrete_Features.Checked)
		End If
	End Sub

	Private Sub chk_Asphalt_Rwy_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Asphalt_Rwy.CheckedChanged
		If Not bLoading Then
			InstallAsphaltRwy = IIf(chk_Asphalt_Rwy.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Asphalt_Rwy.Checked)
		End If
	End Sub

	Private Sub chk_Asphalt_Rwy_HW_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Asphalt_Rwy_HW.CheckedChanged
		If Not bLoading Then
			InstallAsphaltRwyHw = IIf(chk_Asphalt_Rwy_HW.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Asphalt_Rwy_HW.Checked)
		End If
	End Sub

	Private Sub chk_Concrete_Rwy_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Concrete_Rwy.CheckedChanged
		If Not bLoading Then
			InstallConcreteRwy = IIf(chk_Concrete_Rwy.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Concrete_Rwy.Checked)
		End If
	End Sub

	Private Sub chk_Concrete_Rwy_HW_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Concrete_Rwy_HW.CheckedChanged
		If Not bLoading Then
			InstallConcreteRwyHw = IIf(chk_Concrete_Rwy_HW.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Concrete_Rwy_HW.Checked)
		End If
	End Sub

	Private Sub chk_Rwy_Markings_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Rwy_Markings.CheckedChanged
		If Not bLoading Then
			InstallRwyMarkings = IIf(chk_Rwy_Markings.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Rwy_Markings.Checked)
		End If
	End Sub

	Private Sub chk_Rwy_Bump_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Rwy_Bump.CheckedChanged
		If Not bLoading Then
			InstallRwyBump = IIf(chk_Rwy_Bump.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Rwy_Bump.Checked)
		End If
	End Sub

	Private Sub chk_Asphalt_Twy_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Asphalt_Twy.CheckedChanged
		If Not bLoading Then
			InstallAsphaltTwy = IIf(chk_Asphalt_Twy.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Asphalt_Twy.Checked)
		End If
	End Sub

	Private Sub chk_Concrete_Twy_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Concrete_Twy.CheckedChanged
		If Not bLoading Then
			InstallConcreteTwy = IIf(chk_Concrete_Twy.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Concrete_Twy.Checked)
		End If
	End Sub

	Private Sub chk_Taxiway_Markings_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Taxiway_Markings.CheckedChanged
		If Not bLoading Then
			InstallTwyMarkings = IIf(chk_Taxiway_Markings.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Taxiway_Markings.Checked)
		End If
	End Sub

	Private Sub chk_Airport_Signs_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Airport_Signs.CheckedChanged
		If Not bLoading Then
			InstallAirportSigns = IIf(chk_Airport_Signs.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Airport_Signs.Checked)
		End If
	End Sub

	Private Sub chk_Lightning_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Lightning.CheckedChanged
		If Not bLoading Then
			InstallLightning = IIf(chk_Lightning.Checked = True, True, False)
			InstallConfigCountAdjust(chk_Lightning.Checked)
		End If
	End Sub

	Private Sub chk_Flare_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Flare.CheckedChanged
		If Not bLoading Then
			InstallFlare = IIf(chk_Flare.Checked = True, True, False)
			' A new install box needs both steps in its handler, or the count drifts away from the
			' number of ticked boxes and the install buttons get the wrong state.
			InstallConfigCountAdjust(chk_Flare.Checked)
		End If
	End Sub


#End Region

#Region " Miscellanous Other Control Event Functions "

	Private Sub chk_LaunchFSXAfterThemeInstall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_LaunchFSXAfterThemeInstall.CheckedChanged
		' This flag is copied straight from the box and, like ignoreSave, has no effect on the
		' install count.
		If Not bLoading Then bLaunchFSXAfterThemeInstall = Me.chk_LaunchFSXAfterThemeInstall.Checked
	End Sub

	Private Sub btn_Crypt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Crypt.Click
		' log this action
		LogMessage("Encryption of All Content Beginning", "EncryptallLog.txt")

		' All scanning starts at AppPath\Data, and only a child folder named Sky is entered.
		Dim thePath As String = AppPath + "\Data"

		Dim DataDir As New DirectoryInfo(thePath)
		' scan the Data directory looking for Sky folders
		For Each subdir As DirectoryInfo In DataDir.GetDirectories()
			' Only work with the Sky folder
			If subdir.Name = "Sky" Then
				LogMessage("Encryption Scanning: " & subdir.FullName, "EncryptallLog.txt")
				' scan through every folder in the Sky folder
				Dim skydir = New DirectoryInfo(subdir.FullName)
				' Every child folder of Sky is logged and searched one level deeper.
				For Each skysub As DirectoryInfo In skydir.GetDirectories()
					LogMessage("Encryption Scanning: " & skysub.FullName, "EncryptallLog.txt")
					If skysub.Name = "airport_parking_space" Or 1 = 1 Then
						' Iterate through the subfolders compfreqICAO folders
						Dim folderDir = New DirectoryInfo(skysub.FullName)
						' Each next-level folder is logged; only those holding a Screenshots
						' subfolder have their files processed.
						For Each icaoSub As DirectoryInfo In folderDir.GetDirectories()
							LogMessage("Encryption Scanning: " & icaoSub.FullName, "EncryptallLog.txt")
							' ONLY look in folders that hold a screenshots folder
							If Directory.Exists(icaoSub.FullName & "\Screenshots") Then
								' ok, now is no other dir to look in so load up the files
								Dim theDir As DirectoryInfo = New DirectoryInfo(icaoSub.FullName)
								' GetFiles returns the whole file list up front, so deleting files
								' inside the loop doesn't disturb the iteration; only files
								' directly in the folder are visited, not those under Screenshots.
								For Each FI As FileInfo In theDir.GetFiles()
									' Names ending in gfx or .db are skipped and logged as already
									' encrypted; every other file goes through
									' Crypt.CryptFileProcess.
									If Not FI.Name.EndsWith("gfx") And Not FI.Name.EndsWith(".db") Then
										Crypt.CryptFileProcess(FI.FullName)
										' If the original file still exists after processing it is
										' deleted with Kill, so the unencrypted original doesn't
										' remain in the folder.
										If File.Exists(FI.FullName) Then
											Kill(FI.FullName)
										End If
										' The Encrypted entry is written after the delete, once
										' for every processed file.
										LogMessage("Encrypted: " & FI.FullName, "EncryptallLog.txt")
									Else
										LogMessage("Already Encrypted: " & FI.FullName, "EncryptallLog.txt")
									End If
								Next
							End If
						Next
					End If
				Next
			End If
		Next
		' log this action
		LogMessage("Encryption of All Content Completed", "EncryptallLog.txt")

	End Sub

#End Region
End Class
