' Handles the change, leave and click events of the options pane's controls. Every CheckedChanged
' and TextChanged handler calls Reset_Save before doing anything else. The depiction radio buttons
' and the direct-wind and visibility-graduation check boxes set one another's Checked and Enabled
' states, so a single click can fire a chain of these handlers. While StartedInject is set, the
' depiction handlers also call SaveOptions and show a restart notice. The ceiling text boxes are
' clamped to fixed ranges when focus leaves them, and two buttons export the log and setting files
' into one text file or restore the default options.
Option Explicit On

Imports System.IO

Partial Public Class Options_Control
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Three named merge choices with fixed integer values: 0 overwrites everything, 1 overwrites
    ''' nothing, and 2 asks.
    ''' </summary>
    Public Enum UpdateMergeAction
        OVERWRITE_ALL = 0
        OVERWRITE_NONE = 1
        OVERWRITE_ASK = 2

    End Enum

    ''' <summary>
    ''' Writes "Enable Direct Wind Control" to ASAOptions only when fsVersion is FSX_Steam, and
    ''' keeps bASASwitchtoGlobal in step with that stored value. For any other version the stored
    ''' option is left as it was, and only the haze warning below can run. The handler also runs
    ''' when radio_depict_dwc or the graduation handler sets this box in code.
    ''' </summary>
    Private Sub chk_enable_direct_wind_control_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_enable_direct_wind_control.CheckedChanged

        Dim Send_MSG As Boolean = False

        Reset_Save()

        ' VB's And evaluates both operands, so Checked and fsVersion are both always read. Both
        ' must hold for this branch to run.
        If chk_enable_direct_wind_control.Checked = True And (fsVersion = FSX_Steam) Then
            ' A checked box stores True only when activation is "Global". For example, "Global"
            ' sets bASASwitchtoGlobal True and stores CStr(True), which is "True". Any other
            ' activation value stores False even though the box stays checked.
            If ASAOptions.Item("Activate when FSX is running") = "Global" Then
                bASASwitchtoGlobal = True
                ASAOptions.SetOption("Enable Direct Wind Control", CStr(True))

                ' The restart notice needs both StartedInject and the local Send_MSG flag to be
                ' True.
                If (StartedInject And Send_MSG) = True Then
                    Dim hifi_form1 As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                    hifi_form1.StartPosition = FormStartPosition.CenterScreen
                    hifi_form1.Message = "You have selected Direct Wind control in this option pane. Since FSX is running re-start FSX and / or ASA must be re-loaded, please select File-->Reload Options-->Load and restart your Sim and reselect a destination airport (made easier now with the AS2012 direct dialog)"
                    hifi_form1.Title = "Direct 3D Wind control in FSX selected for injection and depiction"
                    hifi_form1.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
                    hifi_form1.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Information
                    hifi_form1.ShowDialog()
                    hifi_form1.Close()
                End If
            Else
                bASASwitchtoGlobal = False
                ASAOptions.SetOption("Enable Direct Wind Control", CStr(False))
            End If
        ElseIf (fsVersion = FSX_Steam) And (chk_enable_direct_wind_control.Checked = False) Then
            bASASwitchtoGlobal = False
            ASAOptions.SetOption("Enable Direct Wind Control", CStr(False))
        End If

        ' This check is independent of the block above and runs on every toggle. It is keyed on
        ' FSXSE_Vers rather than FSX_Steam. Because = binds tighter than And, the test reads
        ' "StartedInject And (fsVersion = FSXSE_Vers)". The warning appears only while haze is
        ' disabled and graduation is off.
        If (StartedInject And fsVersion = FSXSE_Vers) And chk_disable_haze_layer.Checked = True And chk_enable_visibility_graduation.Checked = False Then
            Dim hifi_form As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            hifi_form.StartPosition = FormStartPosition.CenterScreen
            hifi_form.Message = "You are using the FSUIPC haze injection, ASA's Haze Layer works best with Graduation if you turn off the FSUIPC haze you will need to quit the sim relaunch weather injection and reselect your destination airport."
            hifi_form.Title = "Use FSUIPC Haze Only?"
            hifi_form.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
            hifi_form.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Warning
            hifi_form.ShowDialog()
            hifi_form.Close()
        End If

    End Sub

    Private Sub chk_AutoRefreshAI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_AutoRefreshAI.CheckedChanged
        Reset_Save()

    End Sub

    Private Sub chk_Msgs_CheckedChanged_1(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Msgs.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub chk_voice_atis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_voice_atis.CheckedChanged
        Reset_Save()

    End Sub

    Private Sub chk_force_destination_wx_zone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_force_destination_wx_zone.CheckedChanged
        Reset_Save()

    End Sub

    Private Sub oc_DepictHurricanes_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oc_DepictHurricanes.CheckedChanged

        Reset_Save()

    End Sub

    Private Sub oc_CreateVirtualStations_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oc_CreateVirtualStations.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub oc_EnhanceRouteCoverage_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oc_EnhanceRouteCoverage.CheckedChanged

        Reset_Save()
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if it is attached elsewhere with
    ''' AddHandler.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Reset_Save()
    End Sub

    Private Sub chk_local_Range_Suppression_CheckedChanged_1(ByVal sender As Object, ByVal e As EventArgs) Handles chk_local_Range_Suppression.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub chk_fog_layer_generation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_fog_layer_generation.CheckedChanged

        Reset_Save()
    End Sub

    Private Sub cb_UseStratusforFog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_UseStratusforFog.CheckedChanged
        Reset_Save()

    End Sub

    ''' <summary>
    ''' Besides calling Reset_Save, this handler keeps chk_ReduceVisInCloud usable only while
    ''' graduation is checked. It can also switch direct wind control on.
    ''' </summary>
    Private Sub chk_enable_visibility_graduation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_enable_visibility_graduation.CheckedChanged

        Dim Send_MSG As Boolean = False
        Reset_Save()

        ' The prompt branch needs Send_MSG to be True, on top of graduation being checked and
        ' fsVersion being FSX_Steam.
        If chk_enable_visibility_graduation.Checked = True And (fsVersion = FSX_Steam) And Send_MSG = True Then
            If chk_enable_direct_wind_control.Checked = False And StartedInject = True Then
                Dim hifi_form1 As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                hifi_form1.StartPosition = FormStartPosition.CenterScreen
                hifi_form1.Message = "You have selected Visibility Graduation in this option pane. It is required for this mode and recommended under other conditions to use Enhance Direct 3D Wind Control with FSX and this also requires FSX or ASA or the Option-File to be reloaded when making this selection, No; for FSX you may continue without the selection of Enhance Direct 3D Wind Control, Yes; if this is injection for FSX the option will be checked and turned on until you choose it off or change motors."
                hifi_form1.Title = "Enhance Direct 3D Wind Control with FSX in this mode?"
                hifi_form1.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
                hifi_form1.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Information
                hifi_form1.ShowDialog()
                hifi_form1.Close()
                ' Setting Checked here raises chk_enable_direct_wind_control_CheckedChanged. On
                ' FSX_Steam, that handler then writes the direct wind option.
                chk_enable_direct_wind_control.Checked = True
            End If
        End If

        ' This runs on every change, including the ones radio_depict_dwc makes in code. Clearing
        ' graduation there therefore also disables chk_ReduceVisInCloud.
        If chk_enable_visibility_graduation.Checked = True Then
            chk_ReduceVisInCloud.Enabled = True
        Else
            chk_ReduceVisInCloud.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' A radio button raises CheckedChanged both when it becomes checked and when it is cleared,
    ''' which is why there is an Else branch. GroupBox3 follows this button's state, but only under
    ''' FSX_Steam. Under other versions, only Reset_Save runs.
    ''' </summary>
    Private Sub radio_depict_standard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radio_depict_standard.CheckedChanged
        Reset_Save()
        If fsVersion = FSX_Steam Then
            If radio_depict_standard.Checked = True Then
                GroupBox3.Enabled = True
                If StartedInject = True Then
                    ' The options are saved before the notice is shown, and only while
                    ' StartedInject is set.
                    SaveOptions()
                    Dim hifi_form As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                    hifi_form.StartPosition = FormStartPosition.CenterScreen
                    hifi_form.Message = "In FSX Steam you must exit weather injection an re select a destination airport or quit FSX reload solstice and reselect a destination airport for the change in weather depiction to take effect"
                    hifi_form.Title = "Depiction Mode has been changed"
                    hifi_form.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
                    hifi_form.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Information
                    hifi_form.ShowDialog()
                    hifi_form.Close()
                End If
            Else
                GroupBox3.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the standard handler, this one is not gated on fsVersion. Selecting it forces direct
    ''' wind control and visibility graduation on, and leaving it forces both off.
    ''' </summary>
    Private Sub radio_depict_dwc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radio_depict_dwc.CheckedChanged
        Reset_Save()
        If radio_depict_dwc.Checked = True Then
            ' Each assignment raises that control's own CheckedChanged handler. Checking direct
            ' wind writes its option on FSX_Steam, and checking graduation enables
            ' chk_ReduceVisInCloud. Each guard skips the assignment when the box already has the
            ' target value.
            If chk_enable_direct_wind_control.Checked = False Then chk_enable_direct_wind_control.Checked = True
            If chk_enable_visibility_graduation.Enabled = False Then chk_enable_visibility_graduation.Enabled = True
            If chk_enable_visibility_graduation.Checked = False Then chk_enable_visibility_graduation.Checked = True
            If StartedInject = True Then
                SaveOptions()
                Dim hifi_form As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                hifi_form.StartPosition = FormStartPosition.CenterScreen
                hifi_form.Message = "In FSX Steam you must exit weather injection an re select a destination airport or quit FSX reload solstice and reselect a destination airport for the change in weather depiction to take effect"
                hifi_form.Title = "Depiction Mode has been changed"
                hifi_form.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
                hifi_form.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Information
                hifi_form.ShowDialog()
                hifi_form.Close()
            End If
        Else
            ' Steps run in reverse when leaving this mode. Graduation is cleared first, so its
            ' handler disables chk_ReduceVisInCloud, then graduation is disabled, and finally
            ' direct wind is cleared, which stores False on FSX_Steam.
            If chk_enable_visibility_graduation.Checked = True Then chk_enable_visibility_graduation.Checked = False
            If chk_enable_visibility_graduation.Enabled = True Then chk_enable_visibility_graduation.Enabled = False
            If chk_enable_direct_wind_control.Checked = True Then chk_enable_direct_wind_control.Checked = False
        End If
    End Sub

    Private Sub radio_depict_smooth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radio_depict_smooth.CheckedChanged
        Reset_Save()
        ' There is no Else branch, so leaving smooth mode does nothing beyond Reset_Save. The
        ' handler of the newly selected button does the remaining work.
        If radio_depict_smooth.Checked = True Then
            If StartedInject = True Then
                SaveOptions()
                Dim hifi_form As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                hifi_form.StartPosition = FormStartPosition.CenterScreen
                hifi_form.Message = "In FSX Steam you must exit weather injection an re select a destination airport or quit FSX reload solstice and reselect a destination airport for the change in weather depiction to take effect"
                hifi_form.Title = "Depiction Mode has been changed"
                hifi_form.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
                hifi_form.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Information
                hifi_form.ShowDialog()
                hifi_form.Close()
            End If

        End If
    End Sub

    Private Sub txt_suppression_ceiling_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_suppression_ceiling.TextChanged
        Reset_Save()

    End Sub

    ''' <summary>
    ''' Validation runs only when focus leaves the box. While typing, TextChanged only calls
    ''' Reset_Save.
    ''' </summary>
    Private Sub txt_suppression_ceiling_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_suppression_ceiling.Leave
        Validate_suppression_ceiling()
    End Sub

    Private Sub txt_GraduationCeiling_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_GraduationCeiling.Leave

        Validate_graduation_ceiling()
    End Sub

    ''' <summary>
    ''' Clamps a nonzero suppression ceiling into 500..20000 by rewriting the text box. A value of
    ''' zero leaves the text untouched, and a conversion failure resets the box to 6000.
    ''' </summary>
    Private Sub Validate_suppression_ceiling()

        Try

            ' Val reads leading digits and stops at the first character it cannot parse. For
            ' example, "1200ft" gives 1200, which is accepted, and the text keeps "1200ft". The
            ' Double result is rounded into Integer, and a value beyond Integer's range throws
            ' OverflowException.
            Dim suppression_ceiling As Integer = Val(txt_suppression_ceiling.Text)

            ' Empty text, "0" or text with no leading number (Val gives 0) exits here, and the box
            ' keeps whatever it holds.
            If suppression_ceiling = 0 Then
                Exit Sub
            End If

            ' For example, "300" becomes "500", and so does "-50". Writing Text raises
            ' TextChanged, which calls Reset_Save again.
            If suppression_ceiling < 500 Then
                txt_suppression_ceiling.Text = "500"
            End If

            If suppression_ceiling > 20000 Then
                txt_suppression_ceiling.Text = "20000"
            End If

        Catch ex As System.Exception

            ' This is reached when the conversion overflows. For example, "9999999999" exceeds
            ' Integer's range, so the box becomes "6000".
            txt_suppression_ceiling.Text = "6000"

        End Try

    End Sub

    ''' <summary>
    ''' Unlike the suppression ceiling, there is no zero exit here. Empty or non-numeric text gives
    ''' 0, which is below 5000, so it becomes "5000". Values are clamped into 5000..90000, and an
    ''' Integer overflow falls back to "18000".
    ''' </summary>
    Private Sub Validate_graduation_ceiling()
        Try

            Dim graduation_ceiling As Integer = Val(txt_GraduationCeiling.Text)
            If graduation_ceiling < 5000 Then
                txt_GraduationCeiling.Text = "5000"
            End If

            If graduation_ceiling > 90000 Then
                txt_GraduationCeiling.Text = "90000"
            End If

        Catch ex As System.Exception
            txt_GraduationCeiling.Text = "18000"
        End Try
    End Sub

    Private Sub txt_GraduationCeiling_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_GraduationCeiling.TextChanged
        Reset_Save()

    End Sub

    ''' <summary>
    ''' Only turning the lock on has an effect. If ground updates are disabled at that moment, the
    ''' box is cleared and the user is told. Turning the lock off changes nothing else.
    ''' </summary>
    Private Sub oc_ForceWindLock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oc_ForceWindLock.CheckedChanged
        Reset_Save()
        If oc_ForceWindLock.Checked = True Then
            If chk_disable_ground_updates.Checked = True Then
                ' Clearing the box raises that control's own CheckedChanged handler before the
                ' message is shown.
                chk_disable_ground_updates.Checked = False
                Dim msg1 As New ElbeVel.FSXE_Msg
                msg1.MessageIcon = ElbeVel.FSXE_Msg.eMessageIcon.Information
                msg1.Title = "Depict Wind Lock with Ground Updates Turned OFF"
                msg1.Message = "You can not Depict Surface Wind with Ground Updates turned off. Ground updates have been turned on."
                msg1.ButtonStyle = ElbeVel.FSXE_Msg.eButtonStyle.OK
                msg1.ShowDialog()
                msg1.Close()
                msg1 = Nothing
            End If

        End If
    End Sub

    ''' <summary>
    ''' Gathers text from the fs9 folder under the user's application data into one in-memory list.
    ''' It reads as2012*.log, *.ovl, *.cld and *.ini files, then AS_User_Log.ASL if present. Each
    ''' file's lines are preceded by a "Contents of" header. The list is written out only if the
    ''' user confirms a save location.
    ''' </summary>
    Private Sub btn_ExportLogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ExportLogs.Click
        Dim data As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
        Dim sFS9_LOG As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\fs9"

        Dim FS9Dirinfo As DirectoryInfo = New DirectoryInfo(sFS9_LOG)

        Dim flInf As FileInfo

        For Each flInf In FS9Dirinfo.GetFiles("as2012*.log")

            ' String.Contains is case-sensitive, so only log names holding lowercase "parameters"
            ' are skipped.
            If flInf.Name.Contains("parameters") = True Then
            Else
                data.Add("Contents of " & flInf.Name & " :")

                ' FreeFile returns an unused file number. Each file is read with LineInput until
                ' EOF and closed before the next FreeFile, so the same number can come back on the
                ' next pass.
                Dim fTemp As Integer = FreeFile()
                FileOpen(fTemp, flInf.FullName, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

                Do While Not EOF(fTemp)
                    Dim sLine As String = LineInput(fTemp)

                    data.Add(sLine)

                Loop
                FileClose(fTemp)
            End If

        Next

        Dim file1 As FileInfo

        For Each file1 In FS9Dirinfo.GetFiles("*.ovl")

            data.Add("Contents of " & file1.Name & " :")

            Dim fTemp As Integer = FreeFile()
            FileOpen(fTemp, file1.FullName, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

            Do While Not EOF(fTemp)
                Dim sLine As String = LineInput(fTemp)

                data.Add(sLine)
            Loop
            FileClose(fTemp)

        Next

        Dim file2 As FileInfo

        For Each file2 In FS9Dirinfo.GetFiles("*.cld")

            data.Add("Contents of " & file2.Name & " :")

            Dim fTemp As Integer = FreeFile()
            FileOpen(fTemp, file2.FullName, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

            Do While Not EOF(fTemp)
                Dim sLine As String = LineInput(fTemp)

                data.Add(sLine)
            Loop
            FileClose(fTemp)

        Next

        Dim file3 As FileInfo

        For Each file3 In FS9Dirinfo.GetFiles("*.ini")

            data.Add("Contents of " & file3.Name & " :")

            Dim fTemp As Integer = FreeFile()
            FileOpen(fTemp, file3.FullName, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

            Do While Not EOF(fTemp)
                Dim sLine As String = LineInput(fTemp)

                data.Add(sLine)
            Loop
            FileClose(fTemp)

        Next

        ' The header for this file uses its full path, whereas the other headers use only the file
        ' name.
        Dim sLog As String = sFS9_LOG & "\AS_User_Log.ASL"

        If File.Exists(sLog) Then
            data.Add("Contents of " & sLog & " :")
            Dim fTemp As Integer = FreeFile()
            FileOpen(fTemp, sLog, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

            Do While Not EOF(fTemp)
                Dim sLine As String = LineInput(fTemp)

                data.Add(sLine)
            Loop
            FileClose(fTemp)
        End If

        Dim sf As SaveFileDialog

        sf = New SaveFileDialog()

        sf.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
        sf.FileName = "ASA_Logs_Export"
        sf.Title = "Please select export filename for logs"
        sf.Filter = "ASL Files |*.log;*.ovl;*.cld;*.ini;*.ASL"
        ' If the user cancels, the collected lines are discarded and nothing is written.
        If sf.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim fTemp As Integer = FreeFile()
            If (File.Exists(sf.FileName)) Then
                ' An existing target is deleted first, then reopened for Output and rewritten one
                ' line at a time with PrintLine.
                Kill(sf.FileName)
            End If
            FileOpen(fTemp, sf.FileName, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)

            For Each line As String In data
                PrintLine(fTemp, line)

            Next
            FileClose(fTemp)

            Dim msg1 As New ElbeVel.FSXE_Msg
            msg1.MessageIcon = ElbeVel.FSXE_Msg.eMessageIcon.Information
            msg1.Title = "Log File Exported successfully"
            msg1.Message = "Logs file exported to " & sf.FileName & " Successfully."
            msg1.ButtonStyle = ElbeVel.FSXE_Msg.eButtonStyle.OK
            msg1.ShowDialog()
            msg1.Close()
            msg1 = Nothing
            sf.Dispose()
            sf = Nothing
            data.Clear()
            data = Nothing

        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation with Cancel and OK buttons. Only OK resets the options.
    ''' </summary>
    Private Sub btn_LoadDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_LoadDefaults.Click

        Dim msg As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
        msg.StartPosition = FormStartPosition.CenterScreen
        msg.Message = "WARNING LOADING DEFAULTS WILL ERASE ALL YOUR CUSTOMIZED LOGIC TREES AND CAN ONLY BE UNDONE IF YOU RE-LOAD YOUR SAVED OPTIONS FILE.  IF YOU WISH TO PERMINENTLY LOAD the default ASA Options-File USE FILE-->RELOAD OPTIONS-->SAVE."
        msg.Title = "Warning before loading defaults."
        msg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.Cancel_OK
        msg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Information
        msg.ShowDialog()
        If msg.ButtonDialogResult = PeldaTo.HiFi_Util_Msg.eResult.OK Then

            ' These run in a fixed order: DefaultOptions, then LoadOptions, then Update_Form,
            ' which refreshes the controls from the reloaded values.
            ASAOptions.DefaultOptions()
            ASAOptions.LoadOptions()
            Update_Form()

        End If

        ' The dialog is disposed whichever button the user chose.
        msg.Dispose()
        msg = Nothing

    End Sub

    Private Sub cb_StratoCumulus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_StratoCumulus.CheckedChanged
        Reset_Save()
    End Sub


    Private Sub oc_PostPlanGraphics_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oc_PostPlanGraphics.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub cb_PreventCloudRedraws_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_PreventCloudRedraws.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub cb_Depict_Tstorms_with_CB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_Depict_Tstorms_with_CB.CheckedChanged
        Reset_Save()

    End Sub

    Private Sub oc_LocalWriteswithDWC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oc_LocalWriteswithDWC.CheckedChanged
        Reset_Save()

    End Sub

    Private Sub chk_OvercastEnhancement_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_OvercastEnhancement.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub chk_ReduceVisInCloud_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_ReduceVisInCloud.CheckedChanged
        Reset_Save()
    End Sub

    Private Sub chk_HideProfileAtStart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_HideProfileAtStart.CheckedChanged
        Reset_Save()
        ' Unlike the other check boxes, this one copies its state into ASA_Data straight away.
        ASA_Data.HideOptionsProfileAtStartup = chk_HideProfileAtStart.Checked
    End Sub
End Class
